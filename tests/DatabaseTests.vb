Public Class DatabaseTests

    <Fact>
    Public Sub EachImportReplacesItsTable()
        FreshWorkFolder()
        LicenceInfo.Demo = False
        Sql("INSERT INTO XLink ([IDX],OPID,Name) VALUES ('x','OLD','Old')")
        Using boxes As New MsgBoxAnswers
            Assert.True(ImportOperators(TextFile("OP1,Ann,Red,100001", "OP2,Bob", ",Nobody", "")))
            Assert.True(ImportLocations(TextFile("L1,Front door,North,,,Gate", "L2,Back door")))
            Assert.True(ImportRoutes(TextFile("R1,Morning,L2,L1", "R2,Only code")))
            Assert.True(ImportStatus(TextFile("OK,Fine", "BAD,Broken,extra")))
            Assert.Contains("2 of 3 records inserted." & vbCrLf & "1 of 3 records skipped.", boxes.Texts(0))
        End Using
        Assert.Equal("OP1,OP2", Rows("SELECT OPID FROM XLink ORDER BY OPID"))
        Assert.Equal("100001,", Rows("SELECT SerialNo FROM XLink ORDER BY OPID"))
        Assert.Equal("Gate,", Rows("SELECT AF4 FROM Locations ORDER BY LocationCode"))
        Assert.Equal("L2,L1", Rows("SELECT LocationCode FROM Routes ORDER BY RouteOrder"))
        Assert.Equal("OK", Rows("SELECT StatusCode FROM Status"))
    End Sub

    <Fact>
    Public Sub DemoImportKeepsFiveLinesAndReportsADuplicateByLine()
        FreshWorkFolder()
        Using boxes As New MsgBoxAnswers
            ImportLocations(TextFile("A,1", "B,2", "C,3", "D,4", "E,5", "F,6", "G,7"))
            Assert.Equal("Import is limited to 5 locations only!", boxes.Texts(0))
            Assert.Equal("A,B,C,D,E", Rows("SELECT LocationCode FROM Locations ORDER BY LocationCode"))

            LicenceInfo.Demo = False
            ImportOperators(TextFile("OP1,Ann", "OP2,Bob", "OP1,Again", "OP3,Cy"))
            Assert.StartsWith("You have got a duplicate entry in your import file at line 3", boxes.Texts(2))
        End Using
        Assert.Equal("OP1,OP2", Rows("SELECT OPID FROM XLink ORDER BY OPID"))
    End Sub

    <Fact>
    Public Sub OperatorsAreAddedEditedAndDeleted()
        FreshWorkFolder()
        Using frm As New frmEditOperators, boxes As New MsgBoxAnswers(DialogResult.OK, DialogResult.Yes)
            frm.Show()
            Using New WhenShown(Of frmAddEditOperators)(Sub(f)
                                                            f.tbOperatorID.Text = "OP9"
                                                            f.tbName.Text = "Zoe"
                                                            f.tbSerialNo.Text = "123456"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnAddNew_Click")
                Assert.Equal("Zoe", frm.dgGrid.SelectedRows(0).Cells("Name").Value)
                Raise(frm, "btnEdit_Click")
            End Using
            Assert.Equal(1, frm.dgGrid.Rows.Count)
            Using New WhenShown(Of frmAddEditOperators)(Sub(f)
                                                            f.tbName.Text = "Zoe Two"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnEdit_Click")
            End Using
            Assert.Equal("OP9|Zoe Two", Rows("SELECT OPID || '|' || Name FROM XLink"))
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
End Class
