' A Windows Forms screen that lists the rows of the Transactions table in a grid and lets the user
' add, edit and delete them. On load it opens the database, then PopulateGrid fills a DataSet
' through either a SQL CE or a SQL Server adapter, binds it, and reapplies the remembered sort.
' Sorting raises the grid's Sorted event, which saves the column and direction into sortby and
' sortmode and calls FormatGrid to set date formats and rebuild the Elapsed text. Add and edit
' pass values through frmAddEditTransactions.Info, save them, refill the grid and reselect the
' affected row. Option Strict Off lets the Object results of IIf and cell values be assigned and
' compared without explicit casts.
Option Strict Off
Public Class frmEditTransactions

    ''' <summary>
    ''' Must match a column alias in the query, because PopulateGrid looks the column up by this
    ''' name after every refill to keep the user's sort.
    ''' </summary>
    Private sortby As String = "Start DTS"
    Private sortmode As ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending


    ''' <summary>
    ''' Unbinds the grid from the DataSet before closing and makes sure the wait cursor is cleared.
    ''' </summary>
    Private Sub frmEditTransactions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not dgGrid.DataSource Is Nothing Then
            dgGrid.DataSource = Nothing
        End If
        Hourglass(False)
    End Sub

    Private Sub frmEditTransactions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Common.Hourglass(True)
        ' On a failed open the form closes at once; on success PopulateGrid resets the wait cursor
        ' itself, whether it succeeds or fails.
        If Not OpenDB() Then
            Me.Close()
            Common.Hourglass(False)
            Exit Sub
        End If
        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        ' Any error while reading the selection is ignored, which leaves the buttons as they were.
        On Error Resume Next
        ' Edit needs exactly one selected row, while delete accepts one or more.
        btnEdit.Enabled = IIf(dgGrid.SelectedRows.Count = 1, True, False)
        btnDelete.Enabled = IIf(dgGrid.SelectedRows.Count > 0, True, False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim selectedcount As Integer
        Dim msg As String = "Continuing will permanently delete the selected transactions ! " & vbCrLf & vbCrLf
        Dim r As DataGridViewRow

        selectedcount = dgGrid.SelectedRows.Count
        ' With 3 rows selected the prompt reads "3 rows have been selected"; with 1 it reads "1
        ' row has been selected".
        If MsgBox(msg & selectedcount.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") & " been selected" & vbCrLf & vbCrLf & _
                "ARE YOU SURE?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "DELETE selected transactions") = MsgBoxResult.No Then Exit Sub

        ' can have multiple selected rows, so process each of them
        For Each r In dgGrid.SelectedRows
            ' Stops at the first failed delete, but rows already deleted stay deleted, and the
            ' grid is refilled in either case.
            If DeleteIDX(r.Cells("IDX").Value.ToString, "Transactions") = False Then Exit For
        Next
        ' done, so repopulate the display grid
        PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Try

            If Not dgGrid.DataSource Is Nothing Then
                dgGrid.DataSource = Nothing
            End If

            Dim dsGrid As New DataSet
            Dim strsql As String = ""

            ' Elapsed is selected twice: as the raw integer intElapsed, which stays hidden and is
            ' read when editing and formatting, and as text, so FormatGrid can write an "h m s"
            ' string into it. Code elsewhere finds columns by these aliases, so renaming one
            ' breaks it.
            strsql = "SELECT [IDX], Reference, OpID as [Operator ID], SerialNo, LocationCode AS [Location], StatusCode as [Status]," & _
                    "StartDTS AS [Start DTS], FinishDTS AS [Finish DTS], Elapsed AS intElapsed, CAST(Elapsed AS nvarchar(50)) AS Elapsed FROM Transactions"

            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlCe.SqlCeDataAdapter(strsql, cn_SQLCE)
                    ' Maps the adapter's default table name to "Transactions" so that the
                    ' DataMember set below finds the filled table.
                    da.TableMappings.Add("Table", "Transactions")
                    da.Fill(dsGrid)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(strsql, cn_SQL)
                    da.TableMappings.Add("Table", "Transactions")
                    da.Fill(dsGrid)
                    da.Dispose()
            End Select

            dgGrid.DataSource = dsGrid
            dgGrid.DataMember = "Transactions"
            ' A programmatic Sort also raises the Sorted event, and that handler is what runs
            ' FormatGrid after every refill.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            dgGrid.ClearSelection()
            ' Hidden columns can still be read by code, as the edit and formatting code does.
            dgGrid.Columns("IDX").Visible = False
            dgGrid.Columns("intElapsed").Visible = False

            Common.Hourglass(False)
        Catch ex As Exception
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try

    End Sub

    Public Sub FormatGrid(ByVal dgv As DataGridView)

        ' A missing column or an unreadable cell skips only the failing statement, and formatting
        ' carries on.
        On Error Resume Next

        With dgv
            If .DataSource Is Nothing Then Exit Sub

            ' pause painting
            .SuspendLayout()

            ' datetime format for startdts
            With .Columns("Start DTS")
                .DefaultCellStyle.Format = "dd/MM/yyyy HH:mm:ss"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With

            ' datetime format for finishdts
            With .Columns("Finish DTS")
                .DefaultCellStyle.Format = "dd/MM/yyyy HH:mm:ss"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With

            Dim c As System.Drawing.Color
            c = Color.AliceBlue

            Dim r As DataGridViewRow
            For Each r In .Rows()
                ' Only rows that have both a start and a finish time get the AliceBlue tint on
                ' their time cells.
                If Not r.Cells("Start DTS").Value Is DBNull.Value And Not r.Cells("Finish DTS").Value Is DBNull.Value Then
                    ' set back colour to alternative
                    r.Cells("Start DTS").Style.BackColor = c
                    r.Cells("Finish DTS").Style.BackColor = c
                    r.Cells("Elapsed").Style.BackColor = c
                End If


                ' The text is rebuilt from the integer column, so running it again after each sort
                ' gives the same result. For example, 90061 seconds gives a TotalHours of about
                ' 25.02, which Fix truncates to 25, so the text is "25h 1m 1s"; hours do not roll
                ' over into days.
                Dim tspElapsed As TimeSpan = New TimeSpan(0, 0, CInt(r.Cells("intElapsed").Value))
                r.Cells("Elapsed").Value = CInt(Fix(tspElapsed.TotalHours)) & "h " & tspElapsed.Minutes & "m " & tspElapsed.Seconds & "s"

            Next

            .ClearSelection()

            ' resume painting
            .ResumeLayout()
        End With

    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' The column name is the query alias, so PopulateGrid can find the same column again
            ' through sortby.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Ascending
                    Me.sortmode = ComponentModel.ListSortDirection.Ascending
                Case SortOrder.Descending
                    Me.sortmode = ComponentModel.ListSortDirection.Descending
                ' An unsorted state is stored as ascending.
                Case SortOrder.None
                    Me.sortmode = ComponentModel.ListSortDirection.Ascending
                Case Else
                    Me.sortmode = ComponentModel.ListSortDirection.Ascending
            End Select
            Call FormatGrid(dgGrid)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        ' Using disposes the dialog however the handler exits.
        Using f As New frmAddEditTransactions
            With f
                With .Info
                    .opmode = mode.ADD
                    .IDX = ""
                    .Reference = ""
                    .OpID = ""
                    .SerialNo = ""
                    .LocationCode = ""
                    .StatusCode = ""
                    .StartDTS = Nothing
                    .FinishDTS = Nothing
                    .Elapsed = 0
                End With
                ' Only Cancel abandons the add; any other dialog result goes on to save.
                If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If AddTransaction(.Info.IDX, .Info.Reference, .Info.OpID, .Info.SerialNo, .Info.LocationCode, .Info.StatusCode, .Info.StartDTS, .Info.FinishDTS, .Info.Elapsed) Then
                    PopulateGrid()
                    ' Selects the row whose IDX matches the one held in Info after the dialog
                    ' returns.
                    SelectIDX(.Info.IDX)
                End If
            End With
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim r As DataGridViewRow
        r = dgGrid.SelectedRows.Item(0)
        Using f As New frmAddEditTransactions
            With f
                With .Info
                    .opmode = mode.EDIT
                    .IDX = r.Cells("IDX").Value.ToString
                    .Reference = r.Cells("Reference").Value.ToString
                    .OpID = r.Cells("Operator ID").Value.ToString
                    .SerialNo = r.Cells("SerialNo").Value.ToString
                    .LocationCode = r.Cells("Location").Value.ToString
                    .StatusCode = r.Cells("Status").Value.ToString


                    ' Database nulls become Nothing, the default Date, for the dialog.
                    If r.Cells("Start DTS").Value Is DBNull.Value Then
                        .StartDTS = Nothing
                    Else
                        .StartDTS = CDate(r.Cells("Start DTS").Value)
                    End If

                    If r.Cells("Finish DTS").Value Is DBNull.Value Then
                        .FinishDTS = Nothing
                    Else
                        .FinishDTS = CDate(r.Cells("Finish DTS").Value)
                    End If

                    ' Passes the raw seconds from the hidden column, not the formatted text.
                    .Elapsed = CInt(r.Cells("intElapsed").Value)

                End With

                If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

                If UpdateTransaction(.Info.IDX, .Info.Reference, .Info.OpID, .Info.SerialNo, .Info.LocationCode, .Info.StatusCode, .Info.StartDTS, .Info.FinishDTS, .Info.Elapsed) Then
                    PopulateGrid()
                    SelectIDX(.Info.IDX)
                End If
            End With
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' RowIndex is -1 for the header row, so double-clicking a header to sort does not open
            ' the editor; any error here is ignored.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then btnEdit_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scans the rows in order and compares IDX as strings; the first match is selected and
    ''' scrolled to the top. If nothing matches, the cleared selection left by PopulateGrid stays as
    ''' it is.
    ''' </summary>
    Private Sub SelectIDX(ByVal idx As String)
        Dim newidxposn As Integer = -1
        For Each r As DataGridViewRow In dgGrid.Rows
            If r.Cells("IDX").Value.ToString = idx Then
                newidxposn = r.Index
                dgGrid.Rows(newidxposn).Selected = True
                Exit For
            End If
        Next r
        If newidxposn <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = newidxposn
    End Sub
End Class
