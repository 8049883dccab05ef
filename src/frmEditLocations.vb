''' <summary>
''' Lists the Locations table in a grid and lets the user add, edit and delete rows. PopulateGrid
''' reads the whole table afresh through the adapter that config.ServerType selects, and it is rerun
''' after every change so that the grid matches the database. Adds and edits pass values to and from
''' frmAddEditLocations through its Info structure, write them through DBStuff, then reselect the
''' row by IDX. dgGrid_Sorted records the user's sort in sortby and sortmode, so each refill sorts
''' the same way.
''' </summary>
Public Class frmEditLocations
    ''' <summary>
    ''' This must match a column alias in the SELECT in PopulateGrid, because it is used to look up
    ''' a grid column by name.
    ''' </summary>
    Private sortby As String = "Location Code"
    ''' <summary>
    ''' Set from the grid's sort order; any order other than descending is kept as ascending.
    ''' </summary>
    Private sortmode As System.ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending

    Private Sub frmEditLocations_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing 'try and force a memory release
        Common.Hourglass(False)
    End Sub

    Private Sub frmEditLocations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If the database cannot be opened, the form closes without querying, and the hourglass is
        ' reset here because PopulateGrid never runs.
        Common.Hourglass(True)
        If Not DBStuff.OpenDB Then
            Me.Close() : Common.Hourglass(False) : Exit Sub
        End If
        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        btnEdit.Enabled = IIf(dgGrid.SelectedRows.Count = 1, True, False)
        btnDelete.Enabled = IIf(dgGrid.SelectedRows.Count > 0, True, False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim msg As String = "Continuing will permanently delete the selected Location ! " & vbNewLine & vbNewLine
        Dim i As Integer = dgGrid.SelectedRows.Count
        If MsgBox(msg & i.ToString + " row" + IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") + " been selected" & vbNewLine & vbNewLine & "ARE YOU SURE?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "DELETE selected Location") = MsgBoxResult.No Then Exit Sub
        ' Rows are deleted one at a time by their hidden IDX. The first failure stops the loop,
        ' but rows already deleted stay deleted, and the refill below shows what is left.
        For Each row As DataGridViewRow In dgGrid.SelectedRows
            If DBStuff.DeleteIDX(row.Cells("IDX").Value.ToString, "Locations") = False Then Exit For
        Next
        PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Try
            If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing 'try and force a memory release
            Dim ds As New DataSet
            Dim sqlstr As String = "SELECT [IDX], LocationCode AS [Location Code], Description, AF1, AF2, AF3, AF4 FROM Locations"
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sqlstr, cn_SQLCE)
                    ' Maps the adapter's default table name to Locations, the DataMember the grid
                    ' binds to below.
                    da.TableMappings.Add("Table", "Locations")
                    da.Fill(ds)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sqlstr, cn_SQL)
                    da.TableMappings.Add("Table", "Locations")
                    da.Fill(ds)
                    da.Dispose()
            End Select

            dgGrid.DataSource = ds
            dgGrid.DataMember = "Locations"
            ' Restores the order recorded by dgGrid_Sorted, so a refill after an edit keeps the
            ' user's sort.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            dgGrid.ClearSelection()
            ' IDX stays in the bound data for deletes, edits and SelectIDX, but is not shown.
            dgGrid.Columns("IDX").Visible = False
            ' The AF columns are headed with the names set in Options.
            dgGrid.Columns("AF1").HeaderText = IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1")
            dgGrid.Columns("AF2").HeaderText = IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2")
            dgGrid.Columns("AF3").HeaderText = IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3")
            dgGrid.Columns("AF4").HeaderText = IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4")
            ' The hourglass set in Load is cleared on both the success and the error path.
            Common.Hourglass(False)
        Catch ex As Exception
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' A generated column's Name is its data column alias, so this value can be handed back
            ' to Columns in PopulateGrid. SortedColumn is Nothing when the grid is unsorted, and
            ' the empty Catch then keeps the previous values.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Descending
                    sortmode = ComponentModel.ListSortDirection.Descending
                Case Else
                    sortmode = ComponentModel.ListSortDirection.Ascending
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Using f As New frmAddEditLocations
            f.Info.opmode = mode.ADD
            ' SelectIDX below looks for whatever IDX holds after AddLocation returns, so the new
            ' row is reselected only if AddLocation fills it in.
            f.Info.IDX = ""
            ' Cancel, which is also the result of closing the dialog without OK, leaves the table
            ' untouched. Using still disposes the dialog on Exit Sub.
            If f.ShowDialog = DialogResult.Cancel Then Exit Sub
            If DBStuff.AddLocation(f.Info.IDX, f.Info.LocationCode, f.Info.Description, f.Info.AF1, f.Info.AF2, f.Info.AF3, f.Info.AF4) Then
                PopulateGrid()
                SelectIDX(f.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim row As DataGridViewRow = dgGrid.SelectedRows(0)
        Using f As New frmAddEditLocations
            f.Info.opmode = mode.EDIT
            ' Value.ToString turns a NULL cell (DBNull) into an empty string, so a missing AF
            ' value shows as an empty box and goes back to UpdateLocation as empty text if saved.
            f.Info.IDX = row.Cells("IDX").Value.ToString
            f.Info.LocationCode = row.Cells("Location Code").Value.ToString
            f.Info.Description = row.Cells("Description").Value.ToString
            f.Info.AF1 = row.Cells("AF1").Value.ToString
            f.Info.AF2 = row.Cells("AF2").Value.ToString
            f.Info.AF3 = row.Cells("AF3").Value.ToString
            f.Info.AF4 = row.Cells("AF4").Value.ToString
            If f.ShowDialog = DialogResult.Cancel Then Exit Sub
            If DBStuff.UpdateLocation(f.Info.IDX, f.Info.LocationCode, f.Info.Description, f.Info.AF1, f.Info.AF2, f.Info.AF3, f.Info.AF4) Then
                PopulateGrid()
                SelectIDX(f.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' RowIndex is -1 for a double-click on the header, which is ignored. btnEdit_Click
            ' then applies its own one-row check.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then btnEdit_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selects the first row whose hidden IDX equals idx, compared as text, and scrolls it to the
    ''' top. With no match, nothing is selected or scrolled.
    ''' </summary>
    Private Sub SelectIDX(ByVal idx As String)
        Dim rowidx As Integer = -1
        For Each row As DataGridViewRow In dgGrid.Rows
            If row.Cells("IDX").Value.ToString = idx Then
                rowidx = row.Index
                dgGrid.Rows(rowidx).Selected = True
                Exit For
            End If
        Next
        If rowidx <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = rowidx
    End Sub
End Class
