' Lets the user pick a report type, set filters and view the result in a Crystal report. Choosing
' a type in the owner-drawn combo enables only the filters that type uses. The Run handler then
' builds SQL through CreateSELECTstring, which reads those enabled controls, fills a DataSet over
' SQL CE or SQL Server, and binds it to a report shown in a modal viewer. Several reports add
' placeholder rows so that unscanned operators, locations or route stops still print. The cs field
' and two static guards stop handlers from reacting to changes the code itself makes.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared.TableLogOnInfos

''' <summary>
''' The form keeps its state in its controls. Combo texts, Enabled flags, the DateTimePicker Checked
''' flags and the lvRoutes checks are all read when a report runs. The cs field near the end of the
''' class suppresses date-change handling during a reset.
''' </summary>
Public Class frmReports
    ''' <summary>
    ''' The values are the zero-based positions of the entries added to cbReportType in
    ''' frmReports_Load, and SelectedIndex and e.Index are compared directly against them. Adding,
    ''' removing or reordering a member needs the same change to the Items.Add list. Otherwise
    ''' report selection, separator drawing and separator skipping will act on the wrong entry.
    ''' </summary>
    Private Enum ReportTypes
        LIST_OPS
        LIST_LOCATIONS
        ''' <summary>
        ''' Separator members match the "-" entries in the combo. They are drawn as lines, measured
        ''' one pixel high and stepped over when selected, and the Run handler has no case for them.
        ''' </summary>
        SEPERATOR1
        SCANNED_LOCATIONS_BY_OPERATOR
        SCANNED_LOCATIONS_BY_LOCATION
        SCANNED_LOCATIONS_BY_ROUTE
        ELAPSED_BY_OPERATOR
        ELAPSED_BY_LOCATION
        SEPERATOR2
        ATTENDANCE_BY_ROUTE
        SEPERATOR3
        RAW_TRANSACTIONS
    End Enum

    ''' <summary>
    ''' Errors are ignored here, so a failure while closing the database connection or restoring the
    ''' cursor does not stop the form from closing.
    ''' </summary>
    Private Sub frmReports_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        'Close DB connection 
        CloseDB()

        'Reset mouse cursor
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Order matters here. The connection is opened before the combos are filled with existing
    ''' entries. The report type is set before CleanStart, so its DateTimePicker rule sees the
    ''' chosen type. CleanStart runs last and blanks whatever the fills put into the combo texts.
    ''' With On Error Resume Next, a failing step is skipped and loading continues.
    ''' </summary>
    Private Sub frmReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        'Open DB connection 
        If Not OpenDB() Then
            Me.Close()
        End If

        'Override additional fields labels
        If config.AF1.Trim <> "" Then lblAF1.Text = Mid(config.AF1.Trim, 1, 20)
        If config.AF2.Trim <> "" Then lblAF2.Text = Mid(config.AF2.Trim, 1, 20)
        If config.AF3.Trim <> "" Then lblAF3.Text = Mid(config.AF3.Trim, 1, 20)
        If config.AF4.Trim <> "" Then lblAF4.Text = Mid(config.AF4.Trim, 1, 20)

        'Populate report combo'
        With cbReportType
            ' Items must be added in ReportTypes order. Item 0 is then List Operators, and the
            ' three "-" entries sit at indexes 2, 8 and 10, matching SEPERATOR1 to SEPERATOR3.
            .Items.Clear()
            .Items.Add("List Operators")
            .Items.Add("List Locations")
            .Items.Add("-")
            .Items.Add("Scanned Locations [By Operator]")
            .Items.Add("Scanned Locations [By Location]")
            .Items.Add("Scanned Locations [By Route]")
            .Items.Add("Elapsed Time [By Operator]")
            .Items.Add("Elapsed Time [By Location]")
            .Items.Add("-")
            .Items.Add("Attendance [By Route]")
            .Items.Add("-")
            .Items.Add("Raw Transactions")
            ' Items.Clear left the index at -1, so setting it to 0 raises
            ' cbReportType_SelectedIndexChanged. That enables the List Operators filters before
            ' CleanStart runs.
            .SelectedIndex = ReportTypes.LIST_OPS
            ' With 12 entries this sets the limit to 13, one more than the list holds.
            .MaxDropDownItems = .Items.Count + 1
        End With
        'Populate all comboboxes with existing data entries'
        LoadCombo(cbRef, "", "")
        LoadCombo(cbTeam, "", "")
        LoadCombo(cbOPID, "", "")
        LoadCombo(cbSerialNo, "", "")
        LoadCombo(cbLocation, "", "")
        LoadCombo(cbStatus, "", "")

        ' lvRoutes is expected to hold an "All" entry at index 0. CleanStart checks item 0,
        ' lvRoutes_ItemChecked treats index 0 as All, and the route filters stop at an item whose
        ' text is "all".
        LoadListview(lvRoutes)

        'Populate Additional Fields combos with existing data entries'
        LoadCombo(cbAF1, "", "")
        LoadCombo(cbAF2, "", "")
        LoadCombo(cbAF3, "", "")
        LoadCombo(cbAF4, "", "")

        ' CleanStart runs after the report type is set, because its DateTimePicker rule depends on
        ' the selected type.
        CleanStart()

        'Reset mouse cursor
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Resets each control inside gb1 to a blank state: text and selection cleared, dates set to
    ''' now, check boxes cleared and the first list item checked. It is called after loading and
    ''' from Clear Selection. Errors are ignored, so a control lacking an expected member, such as a
    ''' list with no items, does not stop the reset of the rest.
    ''' </summary>
    Private Sub CleanStart()
        On Error Resume Next

        ' Raising cs makes dtp_ValueChanged ignore the Value changes made below. Only the Checked
        ' rule in this loop then decides the pickers' state.
        cs = True
        'Reset all controls
        For Each c As Object In gb1.Controls
            ' Controls are matched by their type name string, so a type not listed here, such as a
            ' Label, is left unchanged. Late binding on Object lets each case set members of that
            ' type.
            Select Case TypeName(c)
                Case "TextBox"
                    c.Text = ""
                Case "ComboBox"
                    c.Text = ""
                    ' Both text and selection are cleared, so neither typed text nor a list choice
                    ' remains as a filter value. CreateSELECTstring reads Text.
                    c.SelectedIndex = -1
                Case "DateTimePicker"
                    c.Value = Date.Now()
                    ' Pickers are unticked, so no date filter applies, except for Attendance by
                    ' Route. That report needs a full range, so both pickers are ticked. Because
                    ' this reads cbReportType, the report type must be chosen before the reset.
                    If cbReportType.SelectedIndex <> ReportTypes.ATTENDANCE_BY_ROUTE Then
                        c.Checked = False
                    Else
                        c.Checked = True
                    End If
                Case "CheckBox"
                    c.checked = False
                Case "ListView"
                    ' Checking item 0, the All entry, raises lvRoutes_ItemChecked, which unchecks
                    ' the other routes. The reset therefore leaves no route filter.
                    c.Items(0).Checked = True
            End Select
        Next
        ' Clearing cs lets later date changes by the user reach dtp_ValueChanged again.
        cs = False
    End Sub

    ''' <summary>
    ''' Clear Selection runs the same reset used at load, blanking the filters in gb1.
    ''' </summary>
    Private Sub btnClearSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelection.Click
        On Error Resume Next

        CleanStart()

        'Reset mouse cursor
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Owner-draws each entry of the report combo. Separator indexes become a light gray horizontal
    ''' line across the item, and the other indexes are drawn as their item text in bold 8-point
    ''' Arial.
    ''' </summary>
    Private Sub cbReportType_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cbReportType.DrawItem
        With cbReportType
            ' First determine what font to write in:
            Dim strFont As Font = .Font

            ' "e.Bounds" is the rectangle into which we need to draw the text.
            Dim rectangle As Rectangle = New Rectangle(2, e.Bounds.Top + 2, _
                                                      e.Bounds.Width, e.Bounds.Height - 2)

            ' The background and focus rectangle are painted first, so the line or text drawn
            ' afterwards sits on top of the highlight.
            e.DrawBackground()
            e.DrawFocusRectangle()

            ' Set the Brush to Foreground Color based on State
            Dim br As Brush
            ' Selected items get white text on the highlight; others get black. IIf returns
            ' Object, which late binding converts to Brush.
            br = IIf((e.State And DrawItemState.Selected) = DrawItemState.Selected, _
                                         Brushes.White, Brushes.Black)


            Select Case e.Index
                Case ReportTypes.SEPERATOR1, ReportTypes.SEPERATOR2, ReportTypes.SEPERATOR3
                    Dim lineFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    ' The line is drawn at the vertical middle of the item bounds. With the
                    ' one-pixel height from MeasureItem, Height \ 2 is 0, so the line falls on the
                    ' item's top row.
                    e.Graphics.DrawLine(Pens.LightGray, 0, (e.Bounds.Height \ 2) + e.Bounds.Top, e.Bounds.Width, (e.Bounds.Height \ 2) + e.Bounds.Top)
                    lineFont.Dispose()
                Case Else
                    ' Draw the text.
                    Dim txt As New Font("Arial", 8, FontStyle.Bold)
                    ' Text starts 2 pixels from the left and is centered vertically using the
                    ' combo's own font height. With a font height of 13 and an item height of 18
                    ' from MeasureItem, the offset is (18 - 13) \ 2 = 2 pixels below the top.
                    e.Graphics.DrawString(cbReportType.Items(e.Index).ToString, txt, br, 2, _
                                          ((e.Bounds.Height - cbReportType.Font.Height) \ 2) + e.Bounds.Top)
                    txt.Dispose()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Sets per-item heights: one pixel for separators, so they show as thin dividers, and the font
    ''' height plus 5 for reports. Windows Forms raises MeasureItem only when the combo's DrawMode
    ''' is OwnerDrawVariable.
    ''' </summary>
    Private Sub cbReportType_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles cbReportType.MeasureItem
        Select Case e.Index
            Case ReportTypes.SEPERATOR1, ReportTypes.SEPERATOR2, ReportTypes.SEPERATOR3
                e.ItemHeight = 1
            Case Else
                With cbReportType
                    ' A 13-pixel font gives 18-pixel rows, the height DrawItem centers its text
                    ' within.
                    e.ItemHeight = .Font.Height + 5
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Enables the filter controls the chosen report uses, disables the rest, and steps over
    ''' separator entries. CreateSELECTstring and the extra queries in btnRunReport_Click read the
    ''' Enabled flags set here to decide which filters apply. A new filter must therefore be enabled
    ''' here for each report meant to use it.
    ''' </summary>
    Private Sub cbReportType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbReportType.SelectedIndexChanged
        'Initialise previous report type to -1
        Static previous_report_type As Integer = -1

        'Disable all fields
        Select Case cbReportType.SelectedIndex
            Case ReportTypes.SEPERATOR1, ReportTypes.SEPERATOR2, ReportTypes.SEPERATOR3
                Dim previous As Boolean
                Try
                    ' Direction is judged against previous_report_type, the item chosen last, which
                    ' starts at -1. Setting SelectedIndex below raises
                    ' this event again, and that nested call configures the controls for the real
                    ' item.
                    previous = IIf(cbReportType.SelectedIndex >= previous_report_type, True, False)
                    ' From List Locations (1), choosing the first separator (2) gives 2 >= 1, so
                    ' the selection moves down to 3, Scanned Locations by Operator. From that item
                    ' (3), choosing the same separator gives 2 < 3, so it moves back up to 1.
                    If previous Then
                        'Moved down list
                        If (cbReportType.SelectedIndex + 1) <= cbReportType.Items.Count Then
                            previous_report_type = cbReportType.SelectedIndex + 1
                            cbReportType.SelectedIndex += 1
                        End If
                    Else
                        'Moved up list
                        If (cbReportType.SelectedIndex - 1) > -1 Then
                            previous_report_type = cbReportType.SelectedIndex - 1
                            cbReportType.SelectedIndex -= 1
                        End If
                    End If
                Catch ex As Exception

                End Try

            ' List Operators filters XLink alone, so only Team, Operator ID and Serial No are
            ' enabled. Dates, routes, status and the additional fields are off and cannot add
            ' clauses.
            Case ReportTypes.LIST_OPS
                lblRefNo.Enabled = False
                lblTeam.Enabled = True
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True

                lblLocationCode.Enabled = False
                lblStatusCode.Enabled = False
                lblRoutes.Enabled = False

                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False

                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbRef.Enabled = False
                cbTeam.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True

                cbLocation.Enabled = False
                cbStatus.Enabled = False
                lvRoutes.Enabled = False

                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False

                dtpStart.Enabled = False
                dtpEnd.Enabled = False

                ' cbExcludeWeekends is hidden and disabled outside Attendance by Route, and
                ' CreateSELECTstring skips it while disabled. A tick left over from that report
                ' therefore adds no weekend clause here.
                cbExcludeWeekends.Visible = False
                cbExcludeWeekends.Enabled = False
            ' List Locations reads the Locations table, so only the location code and the four
            ' additional fields are enabled.
            Case ReportTypes.LIST_LOCATIONS
                lblRefNo.Enabled = False
                lblTeam.Enabled = False
                lblOPID.Enabled = False
                lblSerialNo.Enabled = False

                lblLocationCode.Enabled = True
                lblStatusCode.Enabled = False
                lblRoutes.Enabled = False

                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True

                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbRef.Enabled = False
                cbTeam.Enabled = False
                cbOPID.Enabled = False
                cbSerialNo.Enabled = False

                cbLocation.Enabled = True
                cbStatus.Enabled = False
                lvRoutes.Enabled = False

                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True

                dtpStart.Enabled = False
                dtpEnd.Enabled = False

                cbExcludeWeekends.Visible = False
                cbExcludeWeekends.Enabled = False
            ' Both scanned-locations reports share one set: every field filter and both dates, but
            ' not routes.
            Case ReportTypes.SCANNED_LOCATIONS_BY_OPERATOR, ReportTypes.SCANNED_LOCATIONS_BY_LOCATION
                lblRefNo.Enabled = True
                lblTeam.Enabled = True
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True

                lblLocationCode.Enabled = True
                lblStatusCode.Enabled = True
                lblRoutes.Enabled = False

                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True

                lblStart.Enabled = True
                lblEnd.Enabled = True

                cbRef.Enabled = True
                cbTeam.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True

                cbLocation.Enabled = True
                cbStatus.Enabled = True
                lvRoutes.Enabled = False

                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True

                dtpStart.Enabled = True
                dtpEnd.Enabled = True

                cbExcludeWeekends.Visible = False
                cbExcludeWeekends.Enabled = False
            ' The elapsed-time reports enable the same controls as the scanned-locations ones;
            ' they differ only in what the Run handler does.
            Case ReportTypes.ELAPSED_BY_OPERATOR, ReportTypes.ELAPSED_BY_LOCATION
                lblRefNo.Enabled = True
                lblTeam.Enabled = True
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True

                lblLocationCode.Enabled = True
                lblStatusCode.Enabled = True
                lblRoutes.Enabled = False

                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True

                lblStart.Enabled = True
                lblEnd.Enabled = True

                cbRef.Enabled = True
                cbTeam.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True

                cbLocation.Enabled = True
                cbStatus.Enabled = True
                lvRoutes.Enabled = False

                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True

                dtpStart.Enabled = True
                dtpEnd.Enabled = True

                cbExcludeWeekends.Visible = False
                cbExcludeWeekends.Enabled = False
            ' The route-based reports also enable lvRoutes, so checked routes become an
            ' r.RouteCode clause.
            Case ReportTypes.SCANNED_LOCATIONS_BY_ROUTE
                lblRefNo.Enabled = True
                lblTeam.Enabled = True
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True

                lblLocationCode.Enabled = True
                lblStatusCode.Enabled = True
                lblRoutes.Enabled = True

                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True

                lblStart.Enabled = True
                lblEnd.Enabled = True

                cbRef.Enabled = True
                cbTeam.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True

                cbLocation.Enabled = True
                cbStatus.Enabled = True
                lvRoutes.Enabled = True

                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True

                dtpStart.Enabled = True
                dtpEnd.Enabled = True

                cbExcludeWeekends.Visible = False
                cbExcludeWeekends.Enabled = False
            Case ReportTypes.ATTENDANCE_BY_ROUTE
                lblRefNo.Enabled = True
                lblTeam.Enabled = True
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True

                lblLocationCode.Enabled = True
                lblStatusCode.Enabled = True
                lblRoutes.Enabled = True

                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True

                lblStart.Enabled = True
                lblEnd.Enabled = True

                cbRef.Enabled = True
                cbTeam.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True

                cbLocation.Enabled = True
                cbStatus.Enabled = True
                lvRoutes.Enabled = True

                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True

                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                ' Attendance needs a complete date range, so both pickers are ticked here.
                ' dtp_ValueChanged keeps them ticked, and btnRunReport_Click refuses to run if
                ' either is cleared.
                dtpStart.Checked = True
                dtpEnd.Checked = True

                ' The weekend option is shown and enabled only for Attendance by Route.
                cbExcludeWeekends.Visible = True
                cbExcludeWeekends.Enabled = True
            ' Raw Transactions leaves Team and the additional fields off. It also clears both date
            ' ticks, so the report starts with no date bound.
            Case ReportTypes.RAW_TRANSACTIONS
                lblRefNo.Enabled = True
                lblTeam.Enabled = False
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True

                lblLocationCode.Enabled = True
                lblStatusCode.Enabled = True
                lblRoutes.Enabled = False

                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False

                lblStart.Enabled = True
                lblEnd.Enabled = True

                cbRef.Enabled = True
                cbTeam.Enabled = False
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True

                cbLocation.Enabled = True
                cbStatus.Enabled = True
                lvRoutes.Enabled = False

                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False

                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                dtpStart.Checked = False
                dtpEnd.Checked = False

                cbExcludeWeekends.Visible = False
                cbExcludeWeekends.Enabled = False
        End Select
        ' This line also runs after a separator skip. By then the nested call has moved
        ' SelectedIndex to the real item, so that item is stored, not the separator.
        previous_report_type = cbReportType.SelectedIndex
    End Sub

    ''' <summary>
    ''' Runs the selected report. Each case builds its SQL and fills a DataSet through the SQL CE or
    ''' SQL Server adapter, chosen by config.ServerType. Some cases then add placeholder rows. The
    ''' data is bound to a Crystal report, its header text objects are filled, and the viewer is
    ''' shown modally. An empty result shows a message and skips the viewer, and an exception is
    ''' reported in a Reporting Error box.
    ''' </summary>
    Private Sub btnRunReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunReport.Click
        Hourglass(True)

        ' WhereConditionText and HRconditionText go ByRef to CreateSELECTstring, which appends the
        ' SQL WHERE clause and the readable criteria printed on the report. Several cases then
        ' reuse WhereConditionText to build their padding queries.
        Dim WhereConditionText As String = ""
        Dim HRconditionText As String = ""
        Dim rptconditiontext As String = ""

        Try
            ' The Using block disposes the viewer form after ShowDialog returns. It also does so
            ' when the handler leaves early through Exit Try, Exit Sub or an exception.
            Using crystalForm As New frmCrystal

                Select Case cbReportType.SelectedIndex

                    Case ReportTypes.LIST_OPS

                        Dim ds As New DataSet
                        ' No seed condition is given, so WHERE comes from CreateSELECTstring only
                        ' when a filter is set. With no filters, every XLink row is listed in OPID
                        ' order.
                        Dim sql As String = "SELECT x.OPID, x.Name, x.SerialNo, x.Team FROM XLink x "
                        CreateSELECTstring(WhereConditionText, HRconditionText)
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY x.OPID ASC"
                        ' Only the adapter class and the connection differ between the two server
                        ' types; the SQL text is the same.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                ' The table name passed to Fill is the same name the report table
                                ' is looked up by in SetDataSource below.
                                da.Fill(ds, "Operators")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(ds, "Operators")
                                da.Dispose()
                        End Select
                        ' A filter that matches no operators ends here with a message instead of
                        ' an empty report.
                        If ds.Tables("Operators").Rows.Count > 0 Then
                            Dim Report As New OperatorsCER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Operators").SetDataSource(ds)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                ' The report definition must contain text objects named txtTitle,
                                ' txtPrintedDate, txtReportCriteria and txtProducedBy. If one is
                                ' missing, TryCast yields Nothing, setting Text throws, and the
                                ' Catch at the end reports it.
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                ' The pattern prints the weekday name, a two-digit day, the full
                                ' month name and a four-digit year.
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                ' The criteria line is the readable text from CreateSELECTstring,
                                ' with the wildcards and quotes as the user typed them.
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            ' The viewer shows a fixed view: no refresh, close or group tree
                            ' buttons, and no drill-down.
                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With

                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' Exit Try skips ShowDialog, so no empty viewer appears. Using still
                            ' disposes the form, and the cursor reset after End Try still runs.
                            Exit Try
                        End If

                    Case ReportTypes.LIST_LOCATIONS

                        Dim ds As New DataSet
                        Dim sql As String = "SELECT l.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4 FROM Locations l "
                        ' With no table prefix, the location clause is an unqualified
                        ' LocationCode, which is unambiguous because Locations is the only table.
                        ' The additional-field clauses use the l. alias declared in this query.
                        CreateSELECTstring(WhereConditionText, HRconditionText)
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY l.LocationCode ASC"
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(ds, "Locations")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(ds, "Locations")
                                da.Dispose()
                        End Select
                        If ds.Tables("Locations").Rows.Count > 0 Then
                            Dim Report As New LocationsCER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Locations").SetDataSource(ds)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                                'Overrides Locationss Additional Fields headings
                                For AF As Integer = 1 To 4
                                    txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtAF" & AF.ToString), TextObject)
                                    Select Case AF
                                        Case 1
                                            txtBox.Text = IIf(config.AF1.Trim <> "", Mid(config.AF1.Trim, 1, 20), "AF1")
                                        Case 2
                                            txtBox.Text = IIf(config.AF2.Trim <> "", Mid(config.AF2.Trim, 1, 20), "AF2")
                                        Case 3
                                            txtBox.Text = IIf(config.AF3.Trim <> "", Mid(config.AF3.Trim, 1, 20), "AF3")
                                        Case 4
                                            txtBox.Text = IIf(config.AF4.Trim <> "", Mid(config.AF4.Trim, 1, 20), "AF4")
                                    End Select
                                Next
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With

                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.SCANNED_LOCATIONS_BY_OPERATOR

                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet
                        ' The LEFT JOINs keep every transaction even without a matching location,
                        ' status or operator, leaving those columns null. The status join matches
                        ' when the transaction's code begins with a status code, so code AB1
                        ' matches status AB. A transaction matching two status codes therefore
                        ' yields two rows.
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,s.Description AS [StatusDescription],t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID "
                        ' The seed drops transactions with no start time. Because it already
                        ' begins with WHERE, CreateSELECTstring appends its filters with AND and
                        ' adds no second WHERE.
                        WhereConditionText = "WHERE t.StartDTS IS NOT NULL "
                        ' The t. prefix qualifies OPID, SerialNo, LocationCode and StatusCode,
                        ' names that also exist in the joined tables.
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY OPID ASC, StartDTS ASC, SerialNo ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                        End Select

                        'Get all operators that did not do any scan
                        Dim tv As New System.Data.DataView(dsTransactions.Tables("Transactions"))

                        'Get any missing operators and add them to the Transactions table
                        'such that UNSCANNED operators are included in the report results
                        sql = "SELECT OPID,Name,SerialNo,Team FROM XLink "
                        ' The padding query filters XLink by the same operator, team and serial
                        ' text as the main query, but not by date or status. An operator who
                        ' matches those fields but has no transaction in the result still gets a
                        ' row. The clauses are unprefixed because XLink is the only table.
                        WhereConditionText = ""
                        With cbOPID
                            If .Enabled Then
                                If .Text <> "" Then
                                    ' Text containing an asterisk switches the comparison to Like;
                                    ' otherwise equality is used.
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "OPID " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbTeam
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "Team " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbSerialNo
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "SerialNo " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With

                        ' Length converts to Boolean, so any nonzero length adds the WHERE.
                        If WhereConditionText.Length Then sql &= "WHERE " & WhereConditionText

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsOperators, "Operators")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsOperators, "Operators")
                                da.Dispose()
                        End Select

                        ' Each operator is checked against the fetched transactions through the
                        ' DataView's RowFilter, and one with no rows gets one placeholder row. If
                        ' XLink holds A, B and C and only A scanned, two rows are added, for B and
                        ' C.
                        For Each OPID As DataRow In dsOperators.Tables("Operators").Rows
                            tv.RowFilter = "OPID = '" & OPID("OPID").ToString & "'"
                            If tv.Count = 0 Then
                                'Add blank row
                                Dim row As DataRow = dsTransactions.Tables("Transactions").NewRow
                                row("Reference") = DBNull.Value
                                row("OPID") = OPID("OPID")
                                row("Name") = OPID("Name")
                                row("SerialNo") = DBNull.Value
                                row("Team") = OPID("Team")
                                row("LocationCode") = DBNull.Value
                                row("Description") = DBNull.Value
                                row("StatusCode") = DBNull.Value
                                row("StatusDescription") = DBNull.Value
                                row("AF1") = DBNull.Value
                                row("AF2") = DBNull.Value
                                row("AF3") = DBNull.Value
                                row("AF4") = DBNull.Value
                                row("StartDTS") = DBNull.Value
                                row("FinishDTS") = DBNull.Value
                                ' Placeholder rows carry the operator's ID, name and team, with
                                ' nulls elsewhere and zero in both manual flags.
                                row("ManualEntry") = 0
                                row("ManualEdit") = 0
                                dsTransactions.Tables("Transactions").Rows.Add(row)
                            End If
                        Next

                        ' After padding, this count is zero only when both the transaction query
                        ' and the operator query returned nothing.
                        If dsTransactions.Tables("Transactions").Rows.Count > 0 Then
                            Dim Report As New ScannedLocationsByOPID_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Transactions").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.SCANNED_LOCATIONS_BY_LOCATION

                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet
                        ' The query is the same as the by-operator report. Only the ordering, by
                        ' location code, and the padding source differ.
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,S.Description AS [StatusDescription],t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID "
                        WhereConditionText = "WHERE t.StartDTS IS NOT NULL "
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY t.LocationCode ASC, StartDTS ASC, SerialNo ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                        End Select

                        'Get all locations that were not scanned
                        Dim tv As New System.Data.DataView(dsTransactions.Tables("Transactions"))
                        'Get any missing locations and add them to the Transactions table
                        'such that UNSCANNED locations are included in the report results
                        sql = "SELECT LocationCode,Description,AF1,AF2,AF3,AF4 FROM Locations "
                        ' Locations are padded using the location code and additional-field
                        ' filters, unprefixed because this query reads Locations alone.
                        WhereConditionText = ""
                        With cbLocation
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "LocationCode " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF1
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF1 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF2
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF2 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF3
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF3 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF4
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF4 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With

                        If WhereConditionText.Length Then sql &= "WHERE " & WhereConditionText

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                        End Select

                        ' A location with no fetched transaction gains one row holding its code,
                        ' description and additional fields, with the operator and scan columns
                        ' null.
                        For Each Location As DataRow In dsLocations.Tables("Locations").Rows
                            tv.RowFilter = "LocationCode = '" & Location("LocationCode").ToString & "'"
                            If tv.Count = 0 Then
                                'Add blank row
                                Dim row As DataRow = dsTransactions.Tables("Transactions").NewRow
                                row("Reference") = DBNull.Value
                                row("OPID") = DBNull.Value
                                row("SerialNo") = DBNull.Value
                                row("LocationCode") = Location("LocationCode")
                                row("Description") = Location("Description")
                                row("StatusCode") = DBNull.Value
                                row("StatusDescription") = DBNull.Value
                                row("AF1") = Location("AF1")
                                row("AF2") = Location("AF2")
                                row("AF3") = Location("AF3")
                                row("AF4") = Location("AF4")
                                row("StartDTS") = DBNull.Value
                                row("FinishDTS") = DBNull.Value
                                row("ManualEntry") = 0
                                row("ManualEdit") = 0
                                dsTransactions.Tables("Transactions").Rows.Add(row)
                            End If
                        Next

                        If dsTransactions.Tables("Transactions").Rows.Count > 0 Then
                            Dim Report As New ScannedLocationsByLocation_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Transactions").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.SCANNED_LOCATIONS_BY_ROUTE

                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet
                        ' Joining Routes on LocationCode yields one row per route that includes
                        ' the transaction's location, so a location on two routes appears under
                        ' both.
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,S.Description AS [StatusDescription],r.RouteCode,r.Description AS [RouteDescription],r.RouteOrder,t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID LEFT JOIN [Routes] R ON R.LocationCode = t.LocationCode "
                        ' r.RouteCode IS NOT NULL drops transactions at locations that belong to
                        ' no route, which the LEFT JOIN would otherwise keep.
                        WhereConditionText = "WHERE t.StartDTS IS NOT NULL AND r.RouteCode IS NOT NULL"
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY r.RouteCode ASC, StartDTS ASC, SerialNo ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                ' This DataSet table is named Routes to match the report's table,
                                ' and the padding below adds to the same table.
                                da.Fill(dsTransactions, "Routes")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "Routes")
                                da.Dispose()
                        End Select

                        'Get all locations that were not scanned
                        Dim tv As New System.Data.DataView(dsTransactions.Tables("Routes"))

                        'Get any missing routes/locations and add them to the Transactions table
                        'such that UNSCANNED locations/routes are included in the report results
                        sql = "SELECT r.RouteCode,r.Description AS [RouteDescription],r.RouteOrder,r.LocationCode,l.Description,AF1,AF2,AF3,AF4 FROM Routes r LEFT JOIN Locations l ON l.LocationCode = r.LocationCode "
                        ' The padding query lists the route stops in Routes with their location
                        ' details, filtered by the checked routes, location code and additional
                        ' fields.
                        WhereConditionText = ""
                        With lvRoutes
                            If .Enabled Then
                                Dim RouteText As String = ""
                                ' Checked routes are ORed inside parentheses so they combine with
                                ' the other filters by AND. Reaching the All item stops the loop.
                                ' lvRoutes_ItemChecked unchecks All whenever a route is checked,
                                ' so All being checked means no route clause.
                                For Each lvItem As ListViewItem In .CheckedItems
                                    If lvItem.Text.ToLower = "all" Then Exit For
                                    If RouteText.Length > 0 Then RouteText &= " OR "
                                    RouteText &= "r.RouteCode = '" & lvItem.Text.Replace("'", "''") & "'"
                                Next
                                If RouteText.Length > 0 Then
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "(" & RouteText & ")"
                                End If
                            End If
                        End With
                        With cbLocation
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "r.LocationCode " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF1
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF1 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF2
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF2 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF3
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF3 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF4
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF4 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With

                        If WhereConditionText.Length Then sql &= "WHERE " & WhereConditionText

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                        End Select

                        For Each Location As DataRow In dsLocations.Tables("Locations").Rows
                            ' Matching is on the route and location pair. A route stop with no
                            ' fetched row gets one placeholder, so a route with three stops and
                            ' one scanned stop gains two rows.
                            tv.RowFilter = "RouteCode = '" & Location("RouteCode").ToString & "' AND LocationCode = '" & Location("LocationCode").ToString & "'"
                            If tv.Count = 0 Then
                                'Add blank row
                                Dim row As DataRow = dsTransactions.Tables("Routes").NewRow
                                row("Reference") = DBNull.Value
                                row("OPID") = DBNull.Value
                                row("SerialNo") = DBNull.Value
                                row("LocationCode") = Location("LocationCode")
                                row("Description") = Location("Description")
                                row("StatusCode") = DBNull.Value
                                row("StatusDescription") = DBNull.Value
                                row("RouteCode") = Location("RouteCode")
                                row("RouteDescription") = Location("RouteDescription")
                                row("RouteOrder") = Location("RouteOrder")
                                row("AF1") = Location("AF1")
                                row("AF2") = Location("AF2")
                                row("AF3") = Location("AF3")
                                row("AF4") = Location("AF4")
                                row("StartDTS") = DBNull.Value
                                row("FinishDTS") = DBNull.Value
                                row("ManualEntry") = 0
                                row("ManualEdit") = 0
                                dsTransactions.Tables("Routes").Rows.Add(row)
                            End If
                        Next

                        If dsTransactions.Tables("Routes").Rows.Count > 0 Then
                            Dim Report As New ScannedRoutes_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Routes").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.ELAPSED_BY_OPERATOR

                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet
                        ' There is no StartDTS seed here, so transactions without a start time are
                        ' included. WHERE comes from CreateSELECTstring only when a filter is set.
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,S.Description AS [StatusDescription],t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID "
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY t.OPID ASC, StartDTS ASC, SerialNo ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                        End Select

                        'Get all operators that were not scanned
                        Dim tv As New System.Data.DataView(dsTransactions.Tables("Transactions"))
                        'Get any missing operators and add them to the Transactions table
                        'such that UNSCANNED operators are included in the report results
                        sql = "SELECT OPID,Name,SerialNo,Team FROM XLink "
                        WhereConditionText = ""
                        With cbOPID
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "OPID " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbTeam
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "Team " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbSerialNo
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "SerialNo " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With

                        If WhereConditionText.Length Then sql &= "WHERE " & WhereConditionText

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsOperators, "Operators")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsOperators, "Operators")
                                da.Dispose()
                        End Select

                        ' Padding works as in Scanned Locations by Operator: one row per filtered
                        ' operator absent from the fetched transactions.
                        For Each OPID As DataRow In dsOperators.Tables("Operators").Rows
                            tv.RowFilter = "OPID = '" & OPID("OPID").ToString & "'"
                            If tv.Count = 0 Then
                                'Add blank row
                                Dim row As DataRow = dsTransactions.Tables("Transactions").NewRow
                                row("Reference") = DBNull.Value
                                row("OPID") = OPID("OPID")
                                row("Name") = OPID("Name")
                                row("SerialNo") = DBNull.Value
                                row("Team") = OPID("Team")
                                row("LocationCode") = DBNull.Value
                                row("Description") = DBNull.Value
                                row("StatusCode") = DBNull.Value
                                row("StatusDescription") = DBNull.Value
                                row("AF1") = DBNull.Value
                                row("AF2") = DBNull.Value
                                row("AF3") = DBNull.Value
                                row("AF4") = DBNull.Value
                                row("StartDTS") = DBNull.Value
                                row("FinishDTS") = DBNull.Value
                                ' Unlike the scanned-locations padding, Elapsed is set to 0 on
                                ' these rows instead of being left null.
                                row("Elapsed") = 0
                                row("ManualEntry") = 0
                                row("ManualEdit") = 0
                                dsTransactions.Tables("Transactions").Rows.Add(row)
                            End If
                        Next

                        'Don't run report if no data was returned
                        If dsTransactions.Tables("Transactions").Rows.Count > 0 Then
                            Dim Report As New ElapsedTimeByOPID_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Transactions").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.ELAPSED_BY_LOCATION

                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet
                        ' This is the same query as Elapsed Time by Operator, ordered by location
                        ' code and padded from Locations.
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,s.Description AS [StatusDescription],t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID "
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY t.LocationCode ASC, StartDTS ASC, SerialNo ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "Transactions")
                                da.Dispose()
                        End Select

                        'Get all locations that were not scanned
                        Dim tv As New System.Data.DataView(dsTransactions.Tables("Transactions"))
                        'Get any missing locations and add them to the Transactions table
                        'such that UNSCANNED locations are included in the report results
                        sql = "SELECT LocationCode,Description,AF1,AF2,AF3,AF4 FROM Locations "
                        WhereConditionText = ""
                        With cbLocation
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "LocationCode " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF1
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF1 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF2
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF2 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF3
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF3 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF4
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF4 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With

                        If WhereConditionText.Length Then sql &= "WHERE " & WhereConditionText

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                        End Select

                        ' Each filtered location with no fetched transaction gains one placeholder
                        ' row.
                        For Each Location As DataRow In dsLocations.Tables("Locations").Rows
                            tv.RowFilter = "LocationCode = '" & Location("LocationCode").ToString & "'"
                            If tv.Count = 0 Then
                                'Add blank row
                                Dim row As DataRow = dsTransactions.Tables("Transactions").NewRow
                                row("Reference") = DBNull.Value
                                row("OPID") = DBNull.Value
                                row("SerialNo") = DBNull.Value
                                row("LocationCode") = Location("LocationCode")
                                row("Description") = Location("Description")
                                row("StatusCode") = DBNull.Value
                                row("StatusDescription") = DBNull.Value
                                row("AF1") = Location("AF1")
                                row("AF2") = Location("AF2")
                                row("AF3") = Location("AF3")
                                row("AF4") = Location("AF4")
                                row("StartDTS") = DBNull.Value
                                row("FinishDTS") = DBNull.Value
                                row("ManualEntry") = 0
                                row("ManualEdit") = 0
                                dsTransactions.Tables("Transactions").Rows.Add(row)
                            End If
                        Next

                        'Don't run report if no data was returned
                        If dsTransactions.Tables("Transactions").Rows.Count > 0 Then
                            Dim Report As New ElapsedTimeByLocation_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Transactions").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.ATTENDANCE_BY_ROUTE

                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet

                        ' Attendance needs both bounds because it adds rows per day in the range.
                        ' The cursor is reset here because Exit Sub skips the reset at the end of
                        ' the handler; Using still disposes the viewer form.
                        If Not dtpStart.Checked Or Not dtpEnd.Checked Then
                            Hourglass(False)
                            MsgBox("You MUST specify a start & finish date range to run this report!", MsgBoxStyle.Exclamation, "Report Error")
                            Exit Sub
                        End If

                        ' The constant 0 AS AutoInserted creates the column in the filled table,
                        ' so the placeholder rows below can set it to 1. Real scans carry 0 and
                        ' inserted rows carry 1.
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,S.Description AS [StatusDescription],r.RouteCode,r.Description AS [RouteDescription],r.RouteOrder,t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit,0 AS AutoInserted FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID LEFT JOIN [Routes] R ON R.LocationCode = t.LocationCode "
                        WhereConditionText = "WHERE t.StartDTS IS NOT NULL AND r.RouteCode IS NOT NULL "
                        'Add exclude weekends to SQL string'
                        If cbExcludeWeekends.Checked Then WhereConditionText &= " AND DATENAME (dw, t.StartDTS) NOT IN ('Saturday', 'Sunday') "
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY r.RouteCode ASC, StartDTS ASC, SerialNo ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                ' The table is named Attendance to match the report table bound
                                ' below.
                                da.Fill(dsTransactions, "Attendance")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "Attendance")
                                da.Dispose()
                        End Select

                        'Get all routes/Locations that were scanned
                        Dim tv As New System.Data.DataView(dsTransactions.Tables("Attendance"))

                        'Get any missing routes/locations and add them to the Transactions table
                        'such that UNSCANNED locations/routes are included in the report results
                        sql = "SELECT r.RouteCode,r.Description AS [RouteDescription],r.RouteOrder,r.LocationCode,l.Description,AF1,AF2,AF3,AF4 FROM Routes r LEFT JOIN Locations l ON l.LocationCode = r.LocationCode "
                        ' The padding query is the same route-stop query as in Scanned Locations
                        ' by Route, built from the same checked routes, location code and
                        ' additional fields.
                        WhereConditionText = ""
                        With lvRoutes
                            If .Enabled Then
                                Dim RouteText As String = ""
                                For Each lvItem As ListViewItem In .CheckedItems
                                    If lvItem.Text.ToLower = "all" Then Exit For
                                    If RouteText.Length > 0 Then RouteText &= " OR "
                                    RouteText &= "r.RouteCode = '" & lvItem.Text.Replace("'", "''") & "'"
                                Next
                                If RouteText.Length > 0 Then
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "(" & RouteText & ")"
                                End If
                            End If
                        End With
                        With cbLocation
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "r.LocationCode " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF1
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF1 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF2
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF2 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF3
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF3 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With
                        With cbAF4
                            If .Enabled Then
                                If .Text <> "" Then
                                    Dim [Operator] As String = IIf(Not .Text.Contains("*"), "=", "Like")
                                    If WhereConditionText.Length > 0 Then WhereConditionText &= " AND "
                                    WhereConditionText &= "AF4 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"
                                End If
                            End If
                        End With

                        If WhereConditionText.Length Then sql &= "WHERE " & WhereConditionText

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsLocations, "Locations")
                                da.Dispose()
                        End Select


                        ' CalculateStartDate walks the range one day at a time for each route
                        ' stop, and dow holds that day's weekday number.
                        Dim CalculateStartDate As Date
                        Dim TodaysDate As Date = Now()
                        Dim Rand As New Random(TodaysDate.Millisecond)
                        Dim dow As Integer

                        'Include any missing route/location for each server/location during the date range selected by the user
                        For Each Location As DataRow In dsLocations.Tables("Locations").Rows
                            'For each date in the required date range
                            CalculateStartDate = dtpStart.Value.Date
                            ' The loop runs once per calendar day, including the end day, while
                            ' the running value (midnight of dtpStart's day, then of each next day) has not
                            ' passed dtpEnd.Value. Start Monday and end Wednesday of the same week
                            ' gives three passes, or fewer when weekends are excluded.
                            Do Until CalculateStartDate > dtpEnd.Value
                                'Check exclude WEEKEND days, if requried
                                If cbExcludeWeekends.Checked Then
                                    ' Weekday counted from Sunday returns 1 for Sunday and 7 for
                                    ' Saturday. These are the same numbers as
                                    ' FirstDayOfWeek.Sunday and FirstDayOfWeek.Saturday, so the
                                    ' comparison picks out weekends.
                                    dow = Weekday(CalculateStartDate, FirstDayOfWeek.Sunday)
                                    If dow = FirstDayOfWeek.Saturday Or dow = FirstDayOfWeek.Sunday Then
                                        'Increment date by 1 & check for next
                                        CalculateStartDate = CalculateStartDate.AddDays(1)
                                        ' Continue Do skips the increment at the bottom, so the
                                        ' date is advanced first. Without that, the loop would
                                        ' test the same weekend day again.
                                        Continue Do
                                    End If
                                End If

                                ' The filter matches rows for this route stop whose StartDTS falls
                                ' on the current day, between midnight and 23:59:59. Take stops
                                ' R1/L1 and R1/L2 over Monday to Wednesday, with one scan at L1 on
                                ' Tuesday: that is 2 x 3 = 6 stop-days, minus 1 scanned, so five
                                ' placeholder rows are added.
                                tv.RowFilter = "RouteCode = '" & Location("RouteCode").ToString & "' AND LocationCode = '" & Location("LocationCode").ToString & "' AND StartDTS >= '" & Format(CalculateStartDate, "yyyy-MM-dd") & " 00:00:00' AND StartDTS <= '" & Format(CalculateStartDate, "yyyy-MM-dd") & " 23:59:59'"
                                If tv.Count = 0 Then
                                    'Add BLANK row
                                    Dim row As DataRow = dsTransactions.Tables("Attendance").NewRow
                                    row("Reference") = DBNull.Value
                                    row("OPID") = DBNull.Value
                                    row("SerialNo") = DBNull.Value
                                    row("LocationCode") = Location("LocationCode")
                                    row("Description") = Location("Description")
                                    row("StatusCode") = DBNull.Value
                                    row("StatusDescription") = DBNull.Value
                                    row("RouteCode") = Location("RouteCode")
                                    row("RouteDescription") = Location("RouteDescription")
                                    row("RouteOrder") = Location("RouteOrder")
                                    row("AF1") = Location("AF1")
                                    row("AF2") = Location("AF2")
                                    row("AF3") = Location("AF3")
                                    row("AF4") = Location("AF4")
                                    ' The placeholder's StartDTS is the day's midnight, written as
                                    ' text that the DataRow converts to the column's type, so the
                                    ' gap falls on the right day.
                                    row("StartDTS") = Format(CalculateStartDate, "yyyy-MM-dd") & " 00:00:00"
                                    row("FinishDTS") = DBNull.Value
                                    row("ManualEntry") = 0
                                    row("ManualEdit") = 0
                                    ' Marks the row as inserted by this loop; rows from the query
                                    ' carry 0.
                                    row("AutoInserted") = 1
                                    dsTransactions.Tables("Attendance").Rows.Add(row)
                                End If

                                'Increment date by 1 & check for next'
                                CalculateStartDate = CalculateStartDate.AddDays(1)
                                tv.RowFilter = ""
                            Loop
                        Next

                        'Don't run report if no data was returned
                        If dsTransactions.Tables("Attendance").Rows.Count > 0 Then
                            Dim Report As New AttendanceByRoute_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("Attendance").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If

                    Case ReportTypes.RAW_TRANSACTIONS
                        Dim dsTransactions As New DataSet
                        Dim dsOperators As New DataSet
                        Dim dsLocations As New DataSet
                        Dim sql As String = "SELECT t.Reference,t.OPID,x.Name,t.SerialNo,x.Team,t.LocationCode,l.Description,l.AF1,l.AF2,l.AF3,l.AF4,t.StatusCode,s.Description AS [StatusDescription],t.StartDTS,t.FinishDTS,t.Elapsed,t.ManualEntry,t.ManualEdit FROM Transactions t LEFT JOIN Locations l ON l.LocationCode = t.LocationCode LEFT JOIN Status s ON t.StatusCode LIKE s.StatusCode +'%' LEFT JOIN XLink x ON x.OPID = t.OPID "
                        ' Starting from an empty string means WHERE is added only when
                        ' CreateSELECTstring appends a filter. With no filters and no date ticks,
                        ' every transaction is listed, including ones without a StartDTS.
                        WhereConditionText = ""
                        CreateSELECTstring(WhereConditionText, HRconditionText, "t.")
                        If WhereConditionText.Length > 0 Then sql &= WhereConditionText
                        sql &= " ORDER BY t.StartDTS ASC"

                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                                da.Fill(dsTransactions, "RAWTransactions")
                                da.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim da As New SqlDataAdapter(sql, cn_SQL)
                                da.Fill(dsTransactions, "RAWTransactions")
                                da.Dispose()
                        End Select

                        If dsTransactions.Tables("RAWTransactions").Rows.Count > 0 Then
                            Dim Report As New RAWTransactions_CER
                            With Report
                                'Logon information for crystal reports
                                .Database.Tables("RAWTransactions").SetDataSource(dsTransactions)
                                Dim txtBox As CrystalDecisions.CrystalReports.Engine.TextObject
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                                txtBox.Text = cbReportType.Items(cbReportType.SelectedIndex)
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                                txtBox.Text = "Printed on " & Format(Now(), "dddd dd MMMM yyyy")
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                                txtBox.Text = HRconditionText
                                txtBox = TryCast(Report.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                                txtBox.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            End With

                            With crystalForm.CrystalReportViewer1
                                .ReportSource = Report
                                .ShowRefreshButton = False
                                .ShowCloseButton = False
                                .ShowGroupTreeButton = False
                                .EnableDrillDown = False
                            End With
                            crystalForm.Text = cbReportType.Items(cbReportType.SelectedIndex)
                        Else
                            Hourglass(False)
                            MsgBox("No records found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            Exit Try
                        End If
                End Select

                ' Reached when the selected case did not leave through Exit Try. The handler waits
                ' here until the viewer closes, and Using then disposes it.
                crystalForm.ShowDialog()
            End Using
        Catch ex As Exception
            ' A failure from a query, a missing report text object or the data binding lands here
            ' and is shown by its message.
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Reporting Error!")
        End Try

        ' Runs on every path except the Attendance date check's Exit Sub, which resets the cursor
        ' itself.
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Appends a WHERE clause to sql and a readable criteria line to hr for each enabled control
    ''' with a value. The order is fixed: reference, team, operator, serial, location, additional
    ''' fields, status, routes, dates, weekends. Clauses join with AND in sql and with commas in hr.
    ''' table_prefix qualifies Transactions columns, while team, additional fields and routes use
    ''' fixed x., l. and r. aliases that the calling query must define.
    ''' </summary>
    Private Function CreateSELECTstring(ByRef sql As String, ByRef hr As String, Optional ByVal table_prefix As String = "") As Boolean
        ' With On Error Resume Next, a failing statement is skipped and the text built so far is
        ' kept.
        On Error Resume Next

        ' Operator is a Visual Basic keyword, hence the brackets. The value is recomputed for each
        ' control.
        Dim [Operator] As String = ""

        With cbRef
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    ' Apostrophes in the value are doubled to keep it inside the SQL literal.
                    ' Reference text O'B* with prefix t. gives t.Reference Like 'O''B%' once the
                    ' asterisk replacement at the end runs.
                    sql &= table_prefix & "Reference " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    ' hr receives the raw text, with quotes and asterisks as typed, because it is
                    ' only printed on the report.
                    hr &= "Reference " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With
        With cbTeam
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    ' Team lives in XLink, so it is written with the x. alias whatever
                    ' table_prefix is. List Operators and the transaction queries both alias XLink
                    ' as x.
                    sql &= "x.Team " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= "Team " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With
        With cbOPID
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    ' OPID takes the prefix because the transaction queries also join XLink, which
                    ' has its own OPID column.
                    sql &= table_prefix & "OPID " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= "Operator ID " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With
        With cbSerialNo
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    sql &= table_prefix & "SerialNo " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= "SerialNo " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With


        With cbLocation
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    ' Location code is qualified by the prefix, so the transaction queries filter
                    ' on t.LocationCode rather than the joined Locations column.
                    sql &= table_prefix & "LocationCode " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= "Location Code " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With

        With cbAF1
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    ' Additional fields come from Locations through the l. alias. List Locations,
                    ' the one caller that enables them without a prefix, aliases Locations as l.
                    sql &= "l.AF1 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    ' The criteria use the label caption, which frmReports_Load may have replaced
                    ' with the configured field name.
                    hr &= lblAF1.Text & " " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With
        With cbAF2
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    sql &= "l.AF2 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= lblAF2.Text & " " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With
        With cbAF3
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    sql &= "l.AF3 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= lblAF3.Text & " " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With
        With cbAF4
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    sql &= "l.AF4 " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= lblAF4.Text & " " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With

        With cbStatus
            If .Enabled Then
                If .Text <> "" Then
                    [Operator] = IIf(Not .Text.Contains("*"), "=", "Like")

                    If sql <> "" Then sql &= " AND "
                    ' Status filters on the transaction's own code through the prefix, not on the
                    ' joined Status table.
                    sql &= table_prefix & "StatusCode " & [Operator] & " '" & .Text.Replace("'", "''") & "'"

                    If hr <> "" Then hr &= ", "
                    hr &= "Status Code " & [Operator] & " '" & .Text & "'"
                End If
            End If
        End With

        With lvRoutes
            If .Enabled Then
                Dim RouteClause As String = ""
                Dim RouteCodeText As String = ""
                ' Checked route items become RouteCode comparisons ORed together in parentheses,
                ' and the readable text joins the codes with "or". Checking R1 and R2 adds
                ' (r.RouteCode = 'R1' OR r.RouteCode = 'R2') to sql and RouteCode = 'R1' or 'R2'
                ' to hr.
                For Each lvItem As ListViewItem In .CheckedItems
                    If lvItem.Text.ToLower = "all" Then Exit For
                    If RouteClause.Length > 0 Then RouteClause &= " OR "
                    RouteClause &= "r.RouteCode = '" & lvItem.Text.Replace("'", "''") & "'"
                    If RouteCodeText <> "" Then RouteCodeText &= " or "
                    RouteCodeText &= "'" & lvItem.Text & "'"
                Next
                If RouteCodeText.Length > 0 Then
                    If hr <> "" Then hr &= ", "
                    hr &= "RouteCode = " & RouteCodeText
                End If
                If RouteClause.Length > 0 Then
                    If sql <> "" Then sql &= " AND "
                    sql &= "(" & RouteClause & ")"
                End If
            End If
        End With

        ' Dates apply only when both pickers are enabled. Each ticked picker then adds its own
        ' bound, so a single tick gives an open-ended range.
        If dtpStart.Enabled And dtpEnd.Enabled Then
            If dtpStart.Checked And dtpEnd.Checked Then
                If hr <> "" Then hr &= ", "
                ' DateValue drops the time of day, so the readable range spans whole days from
                ' midnight to 23:59:59.
                hr &= "Start datetime stamps between '" & Format(DateValue(dtpStart.Value), "dd/MM/yyyy ") & " 00:00:00' and '" & Format(DateValue(dtpEnd.Value), "dd/MM/yyyy ") & " 23:59:59'"
            Else
                ' Only a start tick produces "from" text, only an end tick produces "upto" text,
                ' and no tick adds nothing.
                If dtpStart.Checked And Not dtpEnd.Checked Then
                    If hr <> "" Then hr &= ", "
                    hr &= "Start datetime stamps from '" & Format(DateValue(dtpStart.Value), "dd/MM/yyyy ") & " 00:00:00'"
                Else
                    If Not dtpStart.Checked And dtpEnd.Checked Then
                        If hr <> "" Then hr &= ", "
                        hr &= "Start datetime stamps upto '" & Format(DateValue(dtpEnd.Value), "dd/MM/yyyy ") & " 23:59:59'"
                    End If
                End If
            End If
            If dtpStart.Checked Then
                If sql <> "" Then sql &= " AND "
                ' The start bound is midnight of the start day and the end bound below is 11:59:59
                ' PM, so the whole end day is included. StartDTS is left unqualified.
                sql &= "StartDTS >= '" & Format(DateValue(dtpStart.Value), "yyyy-MM-dd ") & " 00:00:00 AM'"
            End If
            If dtpEnd.Checked Then
                If sql <> "" Then sql &= " AND "
                sql &= "StartDTS <= '" & Format(DateValue(dtpEnd.Value), "yyyy-MM-dd ") & " 11:59:59 PM'"
            End If
        End If
        ' The check box is read only while enabled, which cbReportType_SelectedIndexChanged allows
        ' for Attendance by Route alone.
        With cbExcludeWeekends
            If .Enabled Then
                If .Checked Then
                    If sql <> "" Then sql &= " AND "
                    sql &= "DATENAME(dw,StartDTS) NOT IN ('Saturday', 'Sunday')"

                    If hr <> "" Then hr &= ", "
                    hr &= "Exclude Weekend Start Dates"
                End If
            End If
        End With

        'Convert any wildcard characters (*) to SQL wildcards (%)
        sql = sql.Replace("*", "%")

        ' The replacement above runs over the whole clause, so an asterisk typed in any value
        ' becomes %. WHERE is added only if the text does not already start with it. A seeded
        ' "WHERE t.StartDTS IS NOT NULL ..." is kept as is, while an unseeded "t.OPID = 'A1'"
        ' becomes "WHERE t.OPID = 'A1'". Empty text stays empty.
        If sql.Length > 0 Then If Not sql.ToUpper.StartsWith("WHERE ") Then sql = "WHERE " & sql

        Return True
    End Function

    ''' <summary>
    ''' True while CleanStart resets the controls; dtp_ValueChanged reads it to ignore changes made
    ''' by code.
    ''' </summary>
    Private cs As Boolean = False
    ''' <summary>
    ''' Keeps the All item at index 0 and the route items mutually exclusive. Checking All clears
    ''' the routes, checking a route clears All, and clearing the last route re-checks All. Checking
    ''' R1 while All is ticked unchecks All, which raises this handler again for item 0. That nested
    ''' call finds item 0 unchecked and a route checked, so it changes nothing.
    ''' </summary>
    Private Sub lvRoutes_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvRoutes.ItemChecked
        'Avoid recursive calls into this sub
        Static is_checked As Boolean = False

        ' is_checked is raised while this handler changes checks itself, so the events those
        ' changes raise return here.
        If is_checked Then Exit Sub

        'If ALL checkbox checked then
        'uncheck all listviewitems'
        If e.Item.Index = 0 Then
            If e.Item.Checked Then
                is_checked = True
                For Each lvItem As ListViewItem In lvRoutes.Items
                    If lvItem.Index <> 0 Then lvItem.Checked = False
                Next
                is_checked = False
            End If
        Else
            ' A change to any route item, checked or unchecked, leaves All unchecked.
            lvRoutes.Items(0).Checked = False
        End If

        'If no more listviewitems are checked then
        'check the ALL checkbox
        If lvRoutes.CheckedItems.Count = 0 Then
            ' The guard keeps the re-check of All from re-entering the handler and clearing route
            ' checks.
            is_checked = True
            lvRoutes.Items(0).Checked = True
            is_checked = False
        End If

        'Deselect ALL listviewiems so that RouteCodes can be checked'
        If lvRoutes.SelectedItems.Count > 0 Then
            For Each lvItem As ListViewItem In lvRoutes.Items
                If lvItem.Selected Then lvItem.Selected = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' For Attendance by Route, moving either date re-ticks both pickers, so the range stays
    ''' complete; the Run handler refuses that report without both. cs makes this handler ignore the
    ''' Value changes made by CleanStart.
    ''' </summary>
    Private Sub dtp_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.ValueChanged, dtpStart.ValueChanged
        If cs Then Exit Sub

        If cbReportType.SelectedIndex = ReportTypes.ATTENDANCE_BY_ROUTE Then
            dtpStart.Checked = True
            dtpEnd.Checked = True
        End If

    End Sub
End Class
