''' <summary>
''' Tests the database code by running the text imports, the add, edit and delete dialogs and the
''' clear-by-filter forms, then reading the tables back with Rows, which joins the first column of
''' each row with commas and shows NULL as empty. Every test begins with FreshWorkFolder, so the
''' tables hold only what the test inserts. Any call that can raise a message box runs inside a
''' MsgBoxAnswers block, which answers the boxes in the order queued and records their texts. Modal
''' add and edit dialogs are filled in by WhenShown while the list form's button handler, called
''' through Raise, waits in ShowDialog.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub EachImportReplacesItsTable()
        FreshWorkFolder()
        ' A row already in XLink before the import; the check after the imports finds only OP1 and
        ' OP2, so a successful import replaces the table rather than appending to it.
        Sql("INSERT INTO XLink ([IDX],OPID,Name) VALUES ('x','OLD','Old')")
        Using boxes As New MsgBoxAnswers
            ' Of the three non-empty operator lines, ",Nobody" has an empty code and is the one
            ' skipped. Only this file has three records, so the "of 3" counts checked below come
            ' from this import, shown as the second box in the block.
            Assert.True(ImportOperators(TextFile("OP1,Ann,Red,100001", "OP2,Bob", ",Nobody", "")))
            ' Fields are code, description, AF1 to AF4, so "North" lands in AF1 and "Gate", the
            ' sixth field, in AF4; L2 gives only a code and description.
            Assert.True(ImportLocations(TextFile("L1,Front door,North,,,Gate", "L2,Back door")))
            ' R1's trailing fields become its location rows, numbered by RouteOrder in file order,
            ' L2 then L1; "R2,Only code" names no location and adds no Routes row.
            Assert.True(ImportRoutes(TextFile("R1,Morning,L2,L1", "R2,Only code")))
            ' The third field on the BAD line is not stored, and only OK is found in Status
            ' afterwards.
            Assert.True(ImportStatus(TextFile("OK,Fine", "BAD,Broken,extra")))
            Assert.Contains("2 of 3 records inserted." & vbCrLf & "1 of 3 records skipped.", boxes.Texts(1))
        End Using
        Assert.Equal("OP1,OP2", Rows("SELECT OPID FROM XLink ORDER BY OPID"))
        ' OP2's line has no serial, and Rows turns the empty value into "", which gives "100001,".
        Assert.Equal("100001,", Rows("SELECT SerialNo FROM XLink ORDER BY OPID"))
        Assert.Equal("Gate,", Rows("SELECT AF4 FROM Locations ORDER BY LocationCode"))
        Assert.Equal("L2,L1", Rows("SELECT LocationCode FROM Routes ORDER BY RouteOrder"))
        Assert.Equal("OK", Rows("SELECT StatusCode FROM Status"))

        Dim locked As FileInfo = TextFile("OP3,Cy")
        ' FileShare.None keeps the import from opening the file. It must return False and, as the
        ' next check shows, leave the existing XLink rows in place.
        Using lock As New FileStream(locked.FullName, FileMode.Open, FileAccess.ReadWrite, FileShare.None), boxes As New MsgBoxAnswers
            Assert.False(ImportOperators(locked))
        End Using
        Assert.Equal("OP1,OP2", Rows("SELECT OPID FROM XLink ORDER BY OPID"))
    End Sub

    <Fact>
    Public Sub DemoImportKeepsFiveLinesAndReportsADuplicateByLine()
        FreshWorkFolder()
        Using boxes As New MsgBoxAnswers
            ' Seven lines against the five-location limit that holds while the licence is DEMO:
            ' the warning is the first box, and only A to E are stored.
            ImportLocations(TextFile("A,1", "B,2", "C,3", "D,4", "E,5", "F,6", "G,7"))
            Assert.Equal("Import is limited to 5 locations only!", boxes.Texts(0))
            Assert.Equal("A,B,C,D,E", Rows("SELECT LocationCode FROM Locations ORDER BY LocationCode"))

            ' OP1 repeats on the third line. The report of that line is the fourth box recorded in
            ' this block.
            ImportOperators(TextFile("OP1,Ann", "OP2,Bob", "OP1,Again", "OP3,Cy"))
            Assert.StartsWith("You have got a duplicate entry in your import file at line 3", boxes.Texts(3))
        End Using
        ' OP1 and OP2, read before the duplicate, stay; OP3, after it, is not stored.
        Assert.Equal("OP1,OP2", Rows("SELECT OPID FROM XLink ORDER BY OPID"))
    End Sub

    <Fact>
    Public Sub OperatorsAreAddedEditedAndDeleted()
        FreshWorkFolder()
        ' Answers are used in order: OK for the duplicate-index error box, then Yes for the delete
        ' confirmation.
        Using frm As New frmEditOperators, boxes As New MsgBoxAnswers(DialogResult.OK, DialogResult.Yes)
            frm.Show()
            ' The timer fires while btnAddNew_Click waits in ShowDialog, so the dialog is filled
            ' in and confirmed before the handler returns.
            Using New WhenShown(Of frmAddEditOperators)(Sub(f)
                                                            f.tbOperatorID.Text = "OP9"
                                                            f.tbName.Text = "Zoe"
                                                            f.tbSerialNo.Text = "123456"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnAddNew_Click")
                ' After an add, the grid selects the new row.
                Assert.Equal("Zoe", frm.dgGrid.SelectedRows(0).Cells("Name").Value)
            End Using
            ' The edit dialog opens on the selected row and changes only the name, so the OPID
            ' stays OP9.
            Using New WhenShown(Of frmAddEditOperators)(Sub(f)
                                                            f.tbName.Text = "Zoe Two"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnEdit_Click")
            End Using
            Assert.Equal("OP9|Zoe Two", Rows("SELECT OPID || '|' || Name FROM XLink"))
            ' A second OP9 breaks the unique index on OPID; that error box is the first one
            ' recorded and is answered with the queued OK.
            Using New WhenShown(Of frmAddEditOperators)(Sub(f)
                                                            f.tbOperatorID.Text = "OP9"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnAddNew_Click")
            End Using
            Assert.StartsWith("A duplicate value cannot be inserted into a unique index.", boxes.Texts(0))
            frm.dgGrid.Rows(0).Selected = True
            Raise(frm, "btnDelete_Click")
            Assert.Equal(0, frm.dgGrid.Rows.Count)
        End Using
        Assert.Equal("", Rows("SELECT OPID FROM XLink"))
    End Sub

    <Fact>
    Public Sub TransactionsAreAddedEditedAndDeleted()
        FreshWorkFolder()
        Using frm As New frmEditTransactions, boxes As New MsgBoxAnswers(DialogResult.Yes)
            frm.Show()
            Using New WhenShown(Of frmAddEditTransactions)(Sub(f)
                                                               f.tbReference.Text = "Ref 1"
                                                               f.tbLocationCode.Text = "L1"
                                                               ' The stored StartDTS takes its date from
                                                               ' dtpStartDate and its time from dtpStartTime.
                                                               f.dtpStartDate.Value = #12/1/2026#
                                                               f.dtpStartTime.Value = #12/1/2026 10:00:00 AM#
                                                               Raise(f, "btnOk_Click")
                                                           End Sub)
                Raise(frm, "btnAddNew_Click")
            End Using
            Assert.Equal("Ref 1", frm.dgGrid.SelectedRows(0).Cells("Reference").Value)
            ' A transaction added through the form has no finish, so IFNULL shows an empty value,
            ' with ManualEntry 1 and ManualEdit 0.
            Assert.Equal("2026-12-01 10:00:00||1|0", Rows("SELECT strftime('%Y-%m-%d %H:%M:%S', StartDTS) || '|' || IFNULL(FinishDTS, '') || '|' || ManualEntry || '|' || ManualEdit FROM Transactions"))
            Using New WhenShown(Of frmAddEditTransactions)(Sub(f)
                                                               f.dtpFinishDate.Value = #12/1/2026#
                                                               f.dtpFinishTime.Value = #12/1/2026 10:05:30 AM#
                                                               Raise(f, "btnOk_Click")
                                                           End Sub)
                Raise(frm, "btnEdit_Click")
            End Using
            ' Start 10:00:00 and finish 10:05:30 give Elapsed 330 seconds; the edit sets
            ' ManualEdit to 1.
            Assert.Equal("330|1", Rows("SELECT Elapsed || '|' || ManualEdit FROM Transactions"))
            ' The grid shows the 330 seconds as hours, minutes and seconds: 0h 5m 30s.
            Assert.Equal("0h 5m 30s", frm.dgGrid.Rows(0).Cells("Elapsed").Value)
            frm.dgGrid.Rows(0).Selected = True
            ' Empties the table so that the final check sees only the next transaction.
            Raise(frm, "btnDelete_Click")
            ' A click on the date picker that leaves its date as it was.
            Using New WhenShown(Of frmAddEditTransactions)(Sub(f)
                                                               f.tbLocationCode.Text = "L2"
                                                               ' The time picker's own date differs from today's;
                                                               ' the final check finds today's date stored, so only
                                                               ' its time of day is used.
                                                               f.dtpStartTime.Value = #12/1/2026 10:00:00 AM#
                                                               ' A click that leaves the date as it was must still
                                                               ' leave OK enabled.
                                                               ClickOn(f.dtpStartDate)
                                                               Assert.True(f.btnOk.Enabled)
                                                               Raise(f, "btnOk_Click")
                                                           End Sub)
                Raise(frm, "btnAddNew_Click")
            End Using
        End Using
        Assert.Equal(Today.ToString("yyyy-MM-dd"), Rows("SELECT date(StartDTS) FROM Transactions"))
    End Sub

    <Fact>
    Public Sub RouteIsAddedWithItsLocationsInOrder()
        FreshWorkFolder()
        Using frm As New frmEditRoutes, boxes As New MsgBoxAnswers
            frm.Show()
            Using New WhenShown(Of frmAddEditRoutes)(Sub(f)
                                                         f.tbRouteCode.Text = "R1"
                                                         f.tbDescription.Text = "Morning"
                                                         ' Grid order sets RouteOrder, so L3 is 1 and L1 is
                                                         ' 2.
                                                         f.dgvLocations.Rows.Add("L3")
                                                         f.dgvLocations.Rows.Add("L1")
                                                         Raise(f, "btnOk_Click")
                                                         ' When OK does not close the dialog, as on the
                                                         ' second add with a route code that already exists,
                                                         ' Cancel ends ShowDialog so the click handler can
                                                         ' return.
                                                         If f.DialogResult = DialogResult.None Then f.DialogResult = DialogResult.Cancel
                                                     End Sub)
                Raise(frm, "btnAddNew_Click")
                Assert.Equal("L3,L1", Rows("SELECT LocationCode FROM Routes WHERE RouteCode = 'R1' ORDER BY RouteOrder"))
                ' A new dialog instance, so WhenShown runs the same action again and tries R1 a
                ' second time.
                Raise(frm, "btnAddNew_Click")
            End Using
            ' Only the first line of the box text is compared, after splitting on line feeds and
            ' trimming.
            Assert.Equal("R1 route code already exists in the database!", boxes.Texts(0).Split(vbLf)(0).Trim)
            frm.dgGrid.Rows(0).Selected = True
            Using New WhenShown(Of frmAddEditRoutes)(Sub(f)
                                                         ' Renaming the route on edit moves both of its
                                                         ' location rows to R5, in their RouteOrder.
                                                         f.tbRouteCode.Text = "R5"
                                                         Raise(f, "btnOk_Click")
                                                     End Sub)
                Raise(frm, "btnEdit_Click")
            End Using
            Assert.Equal("R5 L3,R5 L1", Rows("SELECT RouteCode || ' ' || LocationCode FROM Routes ORDER BY RouteOrder"))
        End Using
    End Sub

    <Fact>
    Public Sub ClearSelectedDeletesOnlyMatchingRows()
        FreshWorkFolder()
        Sql("INSERT INTO XLink ([IDX],OPID,Team) VALUES ('1','A','Red'), ('2','B','Blue')")
        Sql("INSERT INTO Locations ([IDX],LocationCode,AF1) VALUES ('1','L1','North'), ('2','L2','South'), ('3','M1','North')")
        Sql("INSERT INTO Routes ([IDX],RouteCode,LocationCode,RouteOrder) VALUES ('1','R1','L1',1), ('2','R1','L2',2), ('3','R2','L1',1)")
        Sql("INSERT INTO Transactions ([IDX],LocationCode,StartDTS,FinishDTS) VALUES ('1','L1','2026-12-01 09:00:00','2026-12-01 14:00:00'), ('2','L2','2026-12-01 15:00:00','2026-12-01 15:30:00'), ('3','L1','2026-12-02 08:00:00','2026-12-02 09:00:00')")
        Using boxes As New MsgBoxAnswers
            Using frm As New frmClearOperators
                frm.Show()
                ' "R*" is a wildcard on Team; it matches Red, so only operator A goes.
                frm.cbTeam.Text = "R*"
                Raise(frm, "btnOK_Click")
            End Using
            Using frm As New frmClearLocations
                frm.Show()
                frm.cbLocation.Text = "L*"
                ' Both filters must match: L1 qualifies, M1 fails "L*" and L2 fails "North", so L2
                ' and M1 remain.
                frm.cbAF1.Text = "North"
                Raise(frm, "btnOK_Click")
            End Using
            Using frm As New frmClearRoutes
                frm.Show()
                frm.cbRoute.Text = "R1*"
                ' Route R1 with a location matching "L2*" is the single match; R1/L1 and R2/L1
                ' stay.
                frm.cbLocation.Text = "L2*"
                Raise(frm, "btnOK_Click")
            End Using
            Using frm As New frmClearTransactions
                frm.Show()
                frm.dtpStartDate.Value = #12/1/2026#
                frm.dtpStartTime.Value = #12/1/2026 9:00:00 AM#
                frm.dtpFinishDate.Value = #12/1/2026#
                ' The window runs from 09:00 to 14:00 on that day. Transaction 1 starts and
                ' finishes exactly on those bounds and is deleted, so both bounds count; 2 starts
                ' at 15:00 and 3 is on the next day.
                frm.dtpFinishTime.Value = #12/1/2026 2:00:00 PM#
                Raise(frm, "btnOK_Click")
            End Using
            ' Each clear reports its count in one box, so four boxes give four texts.
            Assert.Equal({"1 record deleted.", "1 record deleted.", "1 record deleted.", "1 record deleted."}, boxes.Texts)
        End Using
        Assert.Equal("B", Rows("SELECT OPID FROM XLink"))
        Assert.Equal("L2,M1", Rows("SELECT LocationCode FROM Locations ORDER BY LocationCode"))
        Assert.Equal("L1,L1", Rows("SELECT LocationCode FROM Routes ORDER BY RouteCode"))
        Assert.Equal("2,3", Rows("SELECT [IDX] FROM Transactions ORDER BY [IDX]"))

        ' From midnight of the date the picker already holds, today.
        Sql("INSERT INTO Transactions ([IDX],LocationCode,StartDTS) VALUES ('4','L1','" & Today.ToString("yyyy-MM-dd") & " 08:00:00')")
        Using frm As New frmClearTransactions, boxes As New MsgBoxAnswers
            frm.Show()
            ' Clicking the start picker without changing it keeps today's date and must enable OK;
            ' the time picker adds midnight.
            ClickOn(frm.dtpStartDate)
            frm.dtpStartTime.Value = #12/1/2026#
            Assert.True(frm.btnOK.Enabled)
            Raise(frm, "btnOK_Click")
        End Using
        ' Row 4, today at 08:00 with no finish, is deleted, while 2 and 3 remain.
        Assert.Equal("2,3", Rows("SELECT [IDX] FROM Transactions ORDER BY [IDX]"))
    End Sub

End Class
