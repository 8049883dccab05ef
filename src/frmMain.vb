' Main window of the application: on load it reads the licence, shows the about box as a timed
' splash, loads INI settings, updates the database structure for one server type, then sets up the
' menu from the licence module bits. Most menu and button handlers open a modal form in a Using
' block, or pick a text file and pass it to an import routine. The clear-all commands empty a
' whole table only after two Yes answers. Handlers share state through config and LicenceInfo, and
' WriteINIfile stores the maximized state. Me.Tag keeps the original caption so SetupMainMenu can
' rebuild the title each time it runs.
Imports System.IO
Imports System.Data.SqlServerCe

Public Class frmMain

    ''' <summary>
    ''' Opens the about box modally with its continue button shown, because the load sequence hides
    ''' that button and closes the box itself. On Error Resume Next skips any error raised while
    ''' showing it.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        On Error Resume Next
        AboutBox1.cmdContinue.Visible = True
        AboutBox1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closing the main window closes the database connection through CloseDB.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseDB()
    End Sub

    ''' <summary>
    ''' The order of steps matters: the licence is read before the splash, and the INI file is read
    ''' before config.ServerType is tested. UpdateDBStructure runs with the server type from the
    ''' INI, before the licence check can force SQLCE. SetupMainMenu comes last because it reads
    ''' LicenceInfo.Demo and LicenceInfo.Modules.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' Saves the designer caption so SetupMainMenu can add " - DEMO" to a fixed base and never
        ' stack the suffix on repeated calls.
        Me.Tag = Me.Text

        ' If the licence cannot be read, the program runs in demo mode.
        If Not ReadLicence() Then
            LicenceInfo.Demo = True
        End If

        ' The about box is shown non-modally with its continue button hidden, and its timer is
        ' started.
        AboutBox1.Show()
        AboutBox1.cmdContinue.Visible = False
        AboutBox1.Timer1.Enabled = True

        ' Pumps window messages so the splash can paint and its timer can tick. Loading carries on
        ' only once Timer1.Enabled becomes False.
        While AboutBox1.Timer1.Enabled
            Application.DoEvents()
        End While

        AboutBox1.Close()

        ReadINIfile()

        ' The structure update runs only for the DBENGINE server type.
        If config.ServerType = ServerTypes.DBENGINE Then
            UpdateDBStructure()
        End If

        If config.Maximized Then Me.WindowState = FormWindowState.Maximized

        ' When bit value 1 is absent from Modules, the server type is forced to SQLCE whatever the
        ' INI says. For example, Modules = 6 gives 6 And 1 = 0, so SQLCE is used. Modules = 17
        ' gives 1, so the INI choice is kept.
        If (LicenceInfo.Modules And 1) <> 1 Then config.ServerType = ServerTypes.SQLCE

        SetupMainMenu()

    End Sub

    ''' <summary>
    ''' Shows the default Options form instance modally, then closes it once the dialog returns.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        On Error Resume Next
        frmOptions.ShowDialog()
        frmOptions.Close()
    End Sub

    ''' <summary>
    ''' Runs SetupMainMenu again after the licence dialog, so a changed demo state or module mask
    ''' updates the title, the visible items and the form size.
    ''' </summary>
    Private Sub LicenceManagementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenceManagementToolStripMenuItem.Click

        Dim frm As New frmLicence

        frm.ShowDialog()

        'recheck licence status as it might have been updated

        SetupMainMenu()

        frm.Close()
        frm.Dispose()
        frm = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds the caption from Me.Tag, shows or hides the data import, edit and transfer controls
    ''' by licence bit 16, then sizes the menu group box and the form to fit.
    ''' </summary>
    Private Sub SetupMainMenu()

        If LicenceInfo.Demo Then
            ' Tag is an Object, so + joins it to the suffix at run time.
            Me.Text = Me.Tag + " - DEMO"
        Else
            Me.Text = CStr(Me.Tag)
        End If

        ' Bit value 16 hides the import, data and edit menus, the transfer button and pnl4. For
        ' example, Modules = 18 gives 18 And 16 = 16, so they are hidden. Modules = 3 gives 0, so
        ' they are shown.
        If (LicenceInfo.Modules And 16) = 16 Then
            ImportToolStripMenuItem1.Visible = False
            ToolStripMenuItem5.Visible = False
            DataToolStripMenuItem.Visible = False
            ToolStripMenuItem2.Visible = False
            EditToolStripMenuItem.Visible = False
            btnTransferData.Visible = False
            pnl4.Visible = False
        Else
            ImportToolStripMenuItem1.Visible = True
            ToolStripMenuItem5.Visible = True
            DataToolStripMenuItem.Visible = True
            ToolStripMenuItem2.Visible = True
            EditToolStripMenuItem.Visible = True
            btnTransferData.Visible = True
            pnl4.Visible = True
        End If

        ' The group box ends 20 pixels below the bottom edge of btnReports.
        gbMainMenu.Height = btnReports.Top + btnReports.Height + 20

        ' Form height is the group box bottom, plus the menu strip, caption bar and two border
        ' heights, less 5. For example, Top 40, Height 300, menu 24, caption 23 and border 1 give
        ' 40+300+24+23+2-5 = 384. The width keeps the current minimum. Setting Size as well
        ' resizes the form to exactly that minimum on every call.
        Dim minSize As Size = New Size(MinimumSize.Width, gbMainMenu.Top + gbMainMenu.Height + MenuStrip1.Height + SystemInformation.CaptionHeight + (SystemInformation.BorderSize.Height * 2) - 5)
        MinimumSize = minSize
        Size = minSize

    End Sub

    ''' <summary>
    ''' The starting location comes from config.LocationPath. If it is a folder, the dialog opens
    ''' there with no file name; otherwise it opens in the parent folder with the file preselected.
    ''' IIf evaluates both branches, so GetDirectoryName and GetFileName always run, and any
    ''' exception goes to the Catch below.
    ''' </summary>
    Private Sub LocationsDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationsDataToolStripMenuItem.Click

        Try
            With OpenFileDialog1
                .Title = "Select the LOCATIONS file you wish to import."

                .InitialDirectory = IIf(IsDirectory(config.LocationPath), config.LocationPath, Path.GetDirectoryName(config.LocationPath))
                .FileName = IIf(IsDirectory(config.LocationPath), "", Path.GetFileName(config.LocationPath))

                .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
                .FilterIndex = 1

                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

                ' The file is checked again after the dialog because a name can be typed in by
                ' hand. The extension is lowercased, so ".CSV" is accepted too.
                Dim fi As FileInfo = New FileInfo(.FileName)
                If fi.Exists = False Then
                    MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation, " Import error")
                    Exit Sub
                End If

                Dim sFileExt As String = fi.Extension.ToLower
                If sFileExt = ".txt" OrElse sFileExt = ".csv" Then
                    ' Any exception thrown by ImportLocations also ends up in the message box
                    ' below.
                    ImportLocations(fi)
                Else
                    MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation, " Import error")
                End If

            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, " Import error")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the locations import, using config.OperatorPath and ImportOperators.
    ''' </summary>
    Private Sub OperatorSerialNoImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperatorSerialNoImportToolStripMenuItem.Click
        Try
            With OpenFileDialog1
                .Title = "Select the OPERATORS file you wish to import."

                .InitialDirectory = IIf(IsDirectory(config.OperatorPath), config.OperatorPath, Path.GetDirectoryName(config.OperatorPath))
                .FileName = IIf(IsDirectory(config.OperatorPath), "", Path.GetFileName(config.OperatorPath))

                .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
                .FilterIndex = 1

                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

                Dim fi As FileInfo = New FileInfo(.FileName)
                If fi.Exists = False Then
                    MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation, " Import error")
                    Exit Sub
                End If

                Dim sFileExt As String = fi.Extension.ToLower
                If sFileExt = ".txt" OrElse sFileExt = ".csv" Then
                    ImportOperators(fi)
                Else
                    MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation, " Import error")
                End If

            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, " Import error")
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The edit form is centred on the main window and disposed when the Using block ends.
    ''' </summary>
    Private Sub OperatorSerialNoEditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperatorSerialNoEditToolStripMenuItem.Click
        Using frm As New frmEditOperators
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub LocationEditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationEditToolStripMenuItem.Click
        Using frm2 As New frmEditLocations
            frm2.StartPosition = FormStartPosition.CenterParent
            frm2.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Centres the menu group box on the whole form size, caption and borders included. The INI
    ''' file is written only when the maximized state actually changes, not on every resize. A
    ''' minimized window leaves config.Maximized as it was.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With gbMainMenu
            ' The division gives a Double, which is converted to Integer on assignment.
            .Left = Me.Width / 2 - .Width / 2
            .Top = Me.Height / 2 - .Height / 2
        End With

        Select Case Me.WindowState
            Case FormWindowState.Maximized
                If config.Maximized = False Then
                    config.Maximized = True
                    WriteINIfile()
                End If
            Case FormWindowState.Normal
                If config.Maximized = True Then
                    config.Maximized = False
                    WriteINIfile()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Warns about licence expiry once the window is first shown; demo mode skips the check. Any
    ''' exception ends the check without a message.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try
            If Not LicenceInfo.Demo Then
                ' Expired is compared as the string "0". Any other value counts as expired.
                If LicenceInfo.Expired = "0" Then
                    ' DateDiff counts calendar-day boundaries from now to the expiry date. For
                    ' example, an expiry 10 days ahead shows "10 days" and 1 shows "1 day". A
                    ' value of 0 shows the expires-today message. Negative values, or 30 and
                    ' above, show nothing.
                    Dim days As Integer = DateDiff(DateInterval.Day, Now, LicenceInfo.ExpiryDate)
                    If days < 30 And days > 0 Then
                        MsgBox("Your licence is due to expire in " & days.ToString & " day" & IIf(days = 1, "", "s"), MsgBoxStyle.Exclamation, "Licence Management")
                    ElseIf days = 0 Then
                        MsgBox("Your licence expires today!", MsgBoxStyle.Critical, "Licence Management")
                    End If
                Else
                    MsgBox("Your licence has expired!", MsgBoxStyle.Exclamation, "Licence Management")
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the data transfer form modally and disposes it afterwards.
    ''' </summary>
    Private Sub btnTransferData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransferData.Click

        Using frm As New frmDataTransfer_VALVONIA
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog()
        End Using

    End Sub

    Private Sub TransactionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionsToolStripMenuItem.Click

        Using frm As New frmEditTransactions
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Two Yes answers in a row are needed before ClearTable empties the XLink table. A No at
    ''' either prompt leaves the data untouched.
    ''' </summary>
    Private Sub ClearAllOperatorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllOperatorsToolStripMenuItem.Click
        If MsgBox("Clear ALL Operator/Serial No links from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Operator/SerialNo links") = MsgBoxResult.Yes Then
            If MsgBox("Continuing will clear ALL Operator/Serial No links from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Operator/SerialNo links") = MsgBoxResult.Yes Then
                ClearTable("XLink")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same two-step confirmation, here for the Locations table.
    ''' </summary>
    Private Sub ClearAllLocationsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllLocationsToolStripMenuItem1.Click
        If MsgBox("Clear ALL locations from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Locations") = MsgBoxResult.Yes Then
            If MsgBox("Continuing will clear ALL locations from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Locations") = MsgBoxResult.Yes Then
                ClearTable("Locations")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same two-step confirmation, here for the Transactions table.
    ''' </summary>
    Private Sub ClearAllTRX_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllTRX_ToolStripMenuItem.Click

        If MsgBox("Clear ALL transactions from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Transactions") = MsgBoxResult.Yes Then
            If MsgBox("Continuing will clear ALL transactions from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Transactions") = MsgBoxResult.Yes Then
                ClearTable("Transactions")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selective deletion of transactions is handled entirely by frmClearTransactions.
    ''' </summary>
    Private Sub ClearSelectedTRX_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedTRX_ToolStripMenuItem.Click

        Using frm As New frmClearTransactions
            frm.ShowDialog()
        End Using

    End Sub

    Private Sub ClearSelectedLocationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedLocationsToolStripMenuItem.Click

        Using frm As New frmClearLocations
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' The busy cursor is set before the reports form is built and restored once its dialog closes.
    ''' </summary>
    Private Sub btnReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReports.Click
        Hourglass(True)

        Using frm As New frmReports
            frm.ShowDialog()
        End Using
        Hourglass(False)

    End Sub

    ''' <summary>
    ''' Writes the report schema file on demand through CreateCrystalSchema.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CreateCrystalSchema()
    End Sub

    ''' <summary>
    ''' Opens the database, fills a DataSet table named "Transactions" from the query, and writes
    ''' its XML schema as Transactions.xsd in the application folder. The query always uses the SQL
    ''' CE connection, whatever config.ServerType is.
    ''' </summary>
    Public Sub CreateCrystalSchema()
        Dim strSQL As String
        Dim dat As SqlCeDataAdapter
        Dim ds As DataSet

        OpenDB()
        ds = New DataSet

        strSQL = "SELECT "
        strSQL &= "t.Reference,"
        strSQL &= "t.OPID,"
        strSQL &= "t.SerialNo,"
        strSQL &= "t.LocationCode,"
        strSQL &= "l.Description,"
        strSQL &= "l.AF1,"
        strSQL &= "l.AF2,"
        strSQL &= "l.AF3,"
        strSQL &= "l.AF4,"
        strSQL &= "t.StartDTS,"
        strSQL &= "t.FinishDTS,"
        strSQL &= "t.Elapsed,"
        strSQL &= "t.ManualEntry,"
        strSQL &= "t.ManualEdit "
        strSQL &= "FROM Transactions t "
        ' LEFT JOIN keeps transactions that have no matching location, with the location columns
        ' left null, so those columns are typed as nullable in the schema.
        strSQL &= "LEFT JOIN Locations l ON l.LocationCode = t.LocationCode "

        dat = New SqlCeDataAdapter(strSQL, cn_SQLCE)

        ' Fill loads the matching rows too, although only the schema is written out.
        dat.Fill(ds, "Transactions")

        ds.WriteXmlSchema(My.Application.Info.DirectoryPath & "\Transactions.xsd")

        CloseDB()

    End Sub

    ''' <summary>
    ''' Selective deletion of operator links is handled by frmClearOperators.
    ''' </summary>
    Private Sub SelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedToolStripMenuItem.Click

        Using frm As New frmClearOperators
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub BarcodePrintingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarcodePrintingToolStripMenuItem.Click

        Using frm As New frmBarcodePrinting
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Export is a two-step flow. frmTransactionExport builds the row filter, then the save dialog
    ''' picks the target file. Cancelling either one ends the export with nothing written.
    ''' </summary>
    Private Sub TransactionsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionsToolStripMenuItem1.Click

        Using frm As New frmTransactionExport

            If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' The WHERE clause is read while the form is still inside its Using block, before it
            ' is disposed.
            Dim sql As String = frm.WHERE_CLAUSE

            With SaveFileDialog1
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .FileName = ""

                .Filter = "MS Excel 97 Files (*.xls)|*.xls|MS Excel 2007+ Files (*.xlsx)|*.xlsx|Text Files (*.txt)|*.txt|Comma Separated Value Files (*.csv)|*.csv"
                ' FilterIndex is 1-based, so 2 preselects the .xlsx filter.
                .FilterIndex = 2

                .OverwritePrompt = True

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim extSaved As String = Path.GetExtension(.FileName).ToLower

                    ' The extension is checked because a typed name can bypass the filter. Only
                    ' the four listed types go on to ExportTransactions.
                    If extSaved = ".xls" OrElse extSaved = ".xlsx" _
                        OrElse extSaved = ".txt" OrElse extSaved = ".csv" Then
                        ExportTransactions(.FileName, sql)
                    Else
                        MsgBox("Selected export file type is unsupported!", MsgBoxStyle.Exclamation, " Export error")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

            End With
        End Using

    End Sub

    ''' <summary>
    ''' Opens the VALVONIA import form modally and disposes it afterwards.
    ''' </summary>
    Private Sub ImportVALVONIADataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportVALVONIADataToolStripMenuItem.Click

        Using frm As New frmVALVONIAImport
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Same flow as the locations import, using config.RoutePath and ImportRoutes.
    ''' </summary>
    Private Sub RoutesDataFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutesDataFileToolStripMenuItem.Click
        Try
            With OpenFileDialog1
                .Title = "Select the ROUTES file you wish to import."

                .InitialDirectory = IIf(IsDirectory(config.RoutePath), config.RoutePath, Path.GetDirectoryName(config.RoutePath))
                .FileName = IIf(IsDirectory(config.RoutePath), "", Path.GetFileName(config.RoutePath))

                .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
                .FilterIndex = 1

                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

                Dim fi As FileInfo = New FileInfo(.FileName)
                If fi.Exists = False Then
                    MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation, " Import error")
                    Exit Sub
                End If

                Dim sFileExt As String = fi.Extension.ToLower
                If sFileExt = ".txt" OrElse sFileExt = ".csv" Then
                    ImportRoutes(fi)
                Else
                    MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation, " Import error")
                End If

            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, " Import error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the routes editor centred on the main window.
    ''' </summary>
    Private Sub RoutesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutesToolStripMenuItem.Click
        Using frm3 As New frmEditRoutes
            frm3.StartPosition = FormStartPosition.CenterParent
            frm3.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Same two-step confirmation, here for the Routes table.
    ''' </summary>
    Private Sub AllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem.Click
        If MsgBox("Clear ALL routes from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Routes") = MsgBoxResult.Yes Then
            If MsgBox("Continuing will clear ALL routes from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Routes") = MsgBoxResult.Yes Then
                ClearTable("Routes")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selective deletion of routes is handled by frmClearRoutes.
    ''' </summary>
    Private Sub SelectedToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedToolStripMenuItem1.Click
        Using frm As New frmClearRoutes
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Same flow as the locations import, using config.StatusPath and ImportStatus.
    ''' </summary>
    Private Sub StatusDataFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusDataFileToolStripMenuItem.Click
        Try
            With OpenFileDialog1
                .Title = "Select the STATUS file you wish to import."

                .InitialDirectory = IIf(IsDirectory(config.StatusPath), config.StatusPath, Path.GetDirectoryName(config.StatusPath))
                .FileName = IIf(IsDirectory(config.StatusPath), "", Path.GetFileName(config.StatusPath))

                .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
                .FilterIndex = 1

                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

                Dim fi As FileInfo = New FileInfo(.FileName)
                If fi.Exists = False Then
                    MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation, " Import error")
                    Exit Sub
                End If

                Dim sFileExt As String = fi.Extension.ToLower
                If sFileExt = ".txt" OrElse sFileExt = ".csv" Then
                    ImportStatus(fi)
                Else
                    MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation, " Import error")
                End If

            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, " Import error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the status editor centred on the main window.
    ''' </summary>
    Private Sub StatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusToolStripMenuItem.Click
        Using frm As New frmEditStatus
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Same two-step confirmation, here for the Status table.
    ''' </summary>
    Private Sub ClearAllStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllStatusToolStripMenuItem.Click
        If MsgBox("Clear ALL status from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Status") = MsgBoxResult.Yes Then
            If MsgBox("Continuing will clear ALL status from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Status") = MsgBoxResult.Yes Then
                ClearTable("Status")
            End If
        End If
    End Sub

End Class
