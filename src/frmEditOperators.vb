''' <summary>
''' Shows the operator records of the Xlink table in a grid and lets the user add, edit and delete
''' them. On load the database is opened and the grid is filled. Adds and edits go through
''' frmAddEditOperators, which receives and returns values through its Info object, and then through
''' DBStuff. After a successful add or edit, and after any delete, the grid is refilled, and adds
''' and edits reselect the affected row by its IDX. The sort column and direction live in two
''' fields, updated on every grid sort, so each refill restores the user's last ordering.
''' </summary>
Public Class frmEditOperators
    ''' <summary>
    ''' Holds a column name as the grid sees it, so it must match an alias in the SELECT used by
    ''' PopulateGrid.
    ''' </summary>
    Private sortby As String = "Operator ID"
    Private sortmode As System.ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending

    Private Sub frmEditOperators_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing 'try and force a memory release
        Common.Hourglass(False)
    End Sub

    Private Sub frmEditOperators_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Common.Hourglass(True)
        ' PopulateGrid normally clears the hourglass, so it is cleared here because that call is
        ' skipped when the database cannot be opened.
        If Not DBStuff.OpenDB Then
            Me.Close() : Common.Hourglass(False) : Exit Sub
        End If
        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Edit loads a single record into the dialog, so it needs exactly one selected row, while
        ' delete accepts any non-empty selection.
        btnEdit.Enabled = IIf(dgGrid.SelectedRows.Count = 1, True, False)
        btnDelete.Enabled = IIf(dgGrid.SelectedRows.Count > 0, True, False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim msg As String = "Continuing will permanently delete the selected Operator ! " & vbNewLine & vbNewLine
        Dim i As Integer = dgGrid.SelectedRows.Count
        ' With 3 rows selected the prompt reads "3 rows have been selected", and with 1 row it
        ' reads "1 row has been selected".
        If MsgBox(msg & i.ToString + " row" + IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") + " been selected" & vbNewLine & vbNewLine & "ARE YOU SURE?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "DELETE selected Operator") = MsgBoxResult.No Then Exit Sub
        For Each row As DataGridViewRow In dgGrid.SelectedRows
            ' Stops at the first failed delete, but rows already removed stay removed and the grid
            ' is refreshed either way.
            If DBStuff.DeleteIDX(row.Cells("IDX").Value.ToString, "Xlink") = False Then Exit For
        Next
        PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Try
            If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing 'try and force a memory release
            Dim ds As New DataSet
            Dim sqlstr As String = "SELECT [IDX], OPID AS [Operator ID], Name, Team, SerialNo AS [Serial No] FROM Xlink"
            ' The same query runs through whichever provider the configured server type picks; for
            ' any other type no adapter fills the dataset.
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sqlstr, cn_SQLCE)
                    ' Renames the default "Table" result so the DataMember assignment below can
                    ' find it by the name Xlink.
                    da.TableMappings.Add("Table", "Xlink")
                    da.Fill(ds)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sqlstr, cn_SQL)
                    da.TableMappings.Add("Table", "Xlink")
                    da.Fill(ds)
                    da.Dispose()
            End Select

            dgGrid.DataSource = ds
            dgGrid.DataMember = "Xlink"
            ' Reapplies the sort saved by dgGrid_Sorted so a refresh does not lose the user's
            ' ordering.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            ' Clearing the selection leaves Edit and Delete disabled through SelectionChanged
            ' until a row is picked, or until SelectIDX selects one.
            dgGrid.ClearSelection()
            ' IDX is the key for delete, edit and reselection, so it is hidden from view but must
            ' stay in the query.
            dgGrid.Columns("IDX").Visible = False
            Common.Hourglass(False)
        Catch ex As Exception
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' Any exception here is swallowed, so a failed read leaves the previous sort settings
            ' in place.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Ascending
                    sortmode = ComponentModel.ListSortDirection.Ascending
                Case SortOrder.Descending
                    sortmode = ComponentModel.ListSortDirection.Descending
                ' An unsorted or unexpected state falls back to ascending.
                Case SortOrder.None
                    sortmode = ComponentModel.ListSortDirection.Ascending
                Case Else
                    sortmode = ComponentModel.ListSortDirection.Ascending
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Using f As New frmAddEditOperators
            'set data to nothing
            f.Info.opmode = mode.ADD
            ' Blank values open the dialog as an empty record in ADD mode.
            f.Info.IDX = ""
            f.Info.OperatorID = ""
            f.Info.Name = ""
            f.Info.SerialNo = ""
            f.Info.Team = ""
            ' Cancelling leaves the database and the grid untouched, and Using still disposes the
            ' dialog on exit.
            If f.ShowDialog = DialogResult.Cancel Then Exit Sub
            If DBStuff.AddOperator(f.Info.IDX, f.Info.OperatorID, f.Info.Name, f.Info.SerialNo, f.Info.Team) Then
                PopulateGrid()
                SelectIDX(f.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim row As DataGridViewRow = dgGrid.SelectedRows(0)
        Using f As New frmAddEditOperators
            f.Info.opmode = mode.EDIT
            f.Info.IDX = row.Cells("IDX").Value.ToString
            f.Info.OperatorID = row.Cells("Operator ID").Value.ToString
            f.Info.Name = row.Cells("Name").Value.ToString
            f.Info.SerialNo = row.Cells("Serial No").Value.ToString
            f.Info.Team = row.Cells("Team").Value.ToString
            If f.ShowDialog = DialogResult.Cancel Then Exit Sub
            If DBStuff.UpdateOperator(f.Info.IDX, f.Info.OperatorID, f.Info.Name, f.Info.SerialNo, f.Info.Team) Then
                PopulateGrid()
                SelectIDX(f.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' A header double-click has RowIndex -1 and is ignored; btnEdit_Click itself exits
            ' unless exactly one row is selected.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then btnEdit_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SelectIDX(ByVal idx As String)
        Dim rowidx As Integer = -1
        For Each row As DataGridViewRow In dgGrid.Rows
            If row.Cells("IDX").Value.ToString = idx Then
                rowidx = row.Index
                dgGrid.Rows(rowidx).Selected = True
                Exit For
            End If
        Next
        ' Scrolls the matched row to the top; if no row has that IDX, nothing is selected or
        ' scrolled.
        If rowidx <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = rowidx
    End Sub
End Class
