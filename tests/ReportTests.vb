''' <summary>
''' Runs each report type in frmReports on one seeded data set and captures what the viewer form
''' would show, without rendering anything. Seeded resets the work folder, inserts two operators,
''' two locations, three route steps, one status and two scans, then opens the form. Shown selects
''' the report through the combo index set by the caller, raises btnRunReport_Click and, while the
''' viewer is open, reads its grid rows, labels and column headers before closing it. The texts
''' field keeps those labels so the test can check titles and filter text afterwards.
''' </summary>
Public Class ReportTests

    ' The positions of the report types in frmReports' combo.
    Const LIST_OPS = 0, LIST_LOCATIONS = 1, BY_OPERATOR = 3, BY_LOCATION = 4, BY_ROUTE = 5
    Const ELAPSED_BY_OPERATOR = 6, ELAPSED_BY_LOCATION = 7, ATTENDANCE = 9, RAW = 11

    ''' <summary>
    ''' Set by each call to Shown: the viewer's labels then its grid headers, joined by "|".
    ''' </summary>
    Private texts As String

    ''' <summary>
    ''' Two operators, two locations, routes R1 (L1, L2) and R2 (L2), and OP1's two scans at L1 on
    ''' Friday 1 and Saturday 2 March 2024; then frmReports opened.
    ''' </summary>
    Private Shared Function Seeded() As frmReports
        FreshWorkFolder()
        ' The AF1 label appears as the Floor column header in the locations list.
        config.AF1 = "Floor"
        Sql("INSERT INTO XLink ([IDX],OPID,Name,Team,SerialNo) VALUES ('x1','OP1','Ann','Red','100001'), ('x2','OP2','Bob','Blue','100002')")
        Sql("INSERT INTO Locations ([IDX],LocationCode,Description,AF1) VALUES ('l1','L1','Front door','North'), ('l2','L2','Back door','South')")
        Sql("INSERT INTO Routes ([IDX],RouteCode,Description,LocationCode,RouteOrder) VALUES ('r1','R1','Morning','L1',1), ('r2','R1','Morning','L2',2), ('r3','R2','Evening','L2',1)")
        Sql("INSERT INTO Status ([IDX],StatusCode,Description) VALUES ('s1','OK','Fine')")
        ' Elapsed matches each scan's span: 5 minutes is 300 seconds and 10 minutes is 600.
        AddTransaction("", "A-1", "OP1", "100001", "L1", "OK", #3/1/2024 9:00:00 AM#, #3/1/2024 9:05:00 AM#, 300)
        AddTransaction("", "B-1", "OP1", "100001", "L1", "OK", #3/2/2024 10:00:00 AM#, #3/2/2024 10:10:00 AM#, 600)
        Dim frm As New frmReports
        frm.Show()
        Return frm
    End Function

    ''' <summary>Runs the chosen report; the named columns of each row the viewer shows.</summary>
    Private Function Shown(frm As frmReports, ParamArray columns As String()) As String
        ' Stays Nothing when no viewer opens, as when no records match; the null checks rely on
        ' this.
        Dim rows As String = Nothing
        Using New WhenShown(Of frmCrystal)(Sub(f)
                                                Dim grid = f.CrystalReportViewer1.Controls.OfType(Of DataGridView).Single
                                                rows = String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", columns.Select(Function(c) r.Cells(c).FormattedValue))))
                                                texts = String.Join("|", f.CrystalReportViewer1.Controls.OfType(Of FlowLayoutPanel).Single.Controls.Cast(Of Control).Select(Function(c) c.Text)) &
                                                        "|" & String.Join("|", grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                                                ' Closing the viewer lets the run handler return.
                                                f.Close()
                                            End Sub)
            Raise(frm, "btnRunReport_Click")
        End Using
        Return rows
    End Function

    <Fact>
    Public Sub EachReportShowsItsRowsAndTheUnscannedOnes()
        Using frm = Seeded(), boxes As New MsgBoxAnswers
            frm.cbReportType.SelectedIndex = LIST_OPS
            Assert.Equal("OP1 Ann,OP2 Bob", Shown(frm, "OPID", "Name"))
            Assert.StartsWith("List Operators|Printed on ", texts)
            Assert.Contains("|Report produced by VALVONIA-JALVIRO - Contoso Instruments Inc|", texts)
            frm.cbReportType.SelectedIndex = LIST_LOCATIONS
            Assert.Equal("L1 North,L2 South", Shown(frm, "LocationCode", "AF1"))
            Assert.Contains("|Floor|AF2|", texts)
            frm.cbReportType.SelectedIndex = BY_OPERATOR
            ' Operators without scans are listed too: OP2 appears with an empty location.
            Assert.Equal("OP1 L1,OP1 L1,OP2 ", Shown(frm, "OPID", "LocationCode"))
            frm.cbReportType.SelectedIndex = BY_LOCATION
            ' L2 has no scans, so its OPID and status description are empty.
            Assert.Equal("L1 OP1 Fine,L1 OP1 Fine,L2  ", Shown(frm, "LocationCode", "OPID", "StatusDescription"))
            frm.cbReportType.SelectedIndex = BY_ROUTE
            ' R1 L1 appears once for each of its two scans; R1 L2 and R2 L2 have no scans and
            ' appear once each.
            Assert.Equal("R1 L1,R1 L1,R1 L2,R2 L2", Shown(frm, "RouteCode", "LocationCode"))
            frm.cbReportType.SelectedIndex = ELAPSED_BY_OPERATOR
            ' OP2, with no scans, shows Elapsed 0.
            Assert.Equal("OP1 300,OP1 600,OP2 0", Shown(frm, "OPID", "Elapsed"))
            frm.cbReportType.SelectedIndex = ELAPSED_BY_LOCATION
            Assert.Equal("L1 OP1,L1 OP1,L2 ", Shown(frm, "LocationCode", "OPID"))
            frm.cbReportType.SelectedIndex = RAW
            Assert.Equal("A-1 Ann,B-1 Ann", Shown(frm, "Reference", "Name"))
            frm.cbReportType.SelectedIndex = ATTENDANCE
            ' Each day counts whole, whatever time of day the pickers hold.
            frm.dtpStart.Value = #3/1/2024 6:00:00 PM#
            frm.dtpEnd.Value = #3/4/2024 9:00:00 AM#
            ' The picker times are ignored, so four whole days count. Three route steps over four
            ' days give 12 rows.
            Assert.Equal(12, Shown(frm, "RouteCode", "LocationCode", "AutoInserted").Split(","c).Length)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub FiltersNarrowTheRows()
        Using frm = Seeded(), boxes As New MsgBoxAnswers
            frm.cbReportType.SelectedIndex = RAW
            frm.cbRef.Text = "B*"
            Assert.Equal("B-1", Shown(frm, "Reference"))
            frm.cbRef.Text = "Z*"
            ' "Z*" matches no reference, so no viewer opens and Shown returns Nothing; "No records
            ' found" is the only box.
            Assert.Null(Shown(frm, "Reference"))
            Assert.Equal("No records found", boxes.Texts.Single)
            frm.cbRef.Text = ""
            frm.dtpStart.Value = #3/1/2024#
            frm.dtpEnd.Value = #3/1/2024#
            frm.dtpStart.Checked = True
            frm.dtpEnd.Checked = True
            ' Both pickers hold the same day, which keeps only that day's scan, A-1.
            Assert.Equal("A-1", Shown(frm, "Reference"))

            frm.cbReportType.SelectedIndex = BY_ROUTE
            frm.dtpStart.Checked = False
            frm.dtpEnd.Checked = False
            frm.lvRoutes.Items(2).Checked = True
            Assert.Equal("R2 L2", Shown(frm, "RouteCode", "LocationCode"))
            ' Only route R2 is checked, and the report's filter text names it.
            Assert.Contains("RouteCode = 'R2'", texts)

            frm.cbReportType.SelectedIndex = ATTENDANCE
            frm.lvRoutes.Items(0).Checked = True
            frm.dtpStart.Value = #3/1/2024#
            frm.dtpEnd.Value = #3/4/2024#
            frm.cbExcludeWeekends.Checked = True
            ' Items 0 and 2 are checked and weekends are left out, so the Friday and the Monday
            ' remain: three route steps each, six rows. Only R1 L1 on the Friday was scanned and
            ' has AutoInserted 0; the rest are inserted.
            Assert.Equal("R1 L1 0,R1 L1 1,R1 L2 1,R1 L2 1,R2 L2 1,R2 L2 1", Shown(frm, "RouteCode", "LocationCode", "AutoInserted"))
            frm.dtpEnd.Checked = False
            Assert.Null(Shown(frm, "RouteCode"))
            ' With no finish date, the report refuses to run; this is the second box of the test.
            Assert.Equal("You MUST specify a start & finish date range to run this report!", boxes.Texts(1))
        End Using
    End Sub
End Class
