' Lists routes in a grid, with one row per route code and description plus a count of its location
' codes, and lets the user add, edit or delete routes. Loading opens the database. PopulateGrid
' then fills a fresh DataSet from SQL CE or SQL Server, depending on the configured server type,
' and reapplies the remembered sort. The Sorted handler stores the user's column and direction in
' sortby and sortmode, so each refill keeps that order. Add and edit collect values through
' frmAddEditRoutes and save them with AddRoute or UpdateRoute, then refill the grid and reselect
' the saved route code.
Option Explicit On

Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frmEditRoutes

    ''' <summary>
    ''' Must match a grid column name: "Route Code" is the alias given in PopulateGrid's SELECT.
    ''' </summary>
    Dim sortby As String = "Route Code"
    Dim sortmode As ListSortDirection = ListSortDirection.Ascending

    Private Sub frmEditRoutes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If dgGrid.DataSource IsNot Nothing Then
            dgGrid.DataSource = Nothing
        End If
        Hourglass(False)
    End Sub

    Private Sub frmEditRoutes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Hourglass(True)
        ' PopulateGrid normally clears the hourglass, so it is cleared here because that call is
        ' skipped.
        If Not OpenDB() Then
            Me.Close()
            Hourglass(False)
            Exit Sub
        End If
        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Edit needs exactly one selected row, while delete accepts several.
        btnEdit.Enabled = IIf(dgGrid.SelectedRows.Count = 1, True, False)
        btnDelete.Enabled = IIf(dgGrid.SelectedRows.Count > 0, True, False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim msg As String = "Continuing will permanently delete the selected routes ! " & vbCrLf & vbCrLf
        Dim dgrow As DataGridViewRow
        Dim sql As String
        Dim n As Integer = dgGrid.SelectedRows.Count
        ' With three rows selected, the prompt reads "3 rows have been selected".
        If MsgBox(msg & n.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") & " been selected" & vbCrLf & vbCrLf & "ARE YOU SURE?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "DELETE selected routes") = MsgBoxResult.No Then Exit Sub
        For Each dgrow In dgGrid.SelectedRows
            ' Doubling single quotes keeps a code containing an apostrophe inside the SQL literal.
            ' Each grid row is a grouped route, so this removes every Routes row with that code,
            ' including all its locations.
            sql = "DELETE FROM Routes WHERE RouteCode = '" & dgrow.Cells("Route Code").Value.ToString.Replace("'", "''") & "'"
            ' The loop stops at the first delete that reports zero rows, leaving the remaining
            ' selected routes in place, but the grid is still refreshed.
            If DeleteQuery(sql) = 0 Then Exit For
        Next dgrow
        PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Try
            If dgGrid.DataSource IsNot Nothing Then
                dgGrid.DataSource = Nothing
            End If
            Dim ds As DataSet = New DataSet
            Dim sql As String = ""
            ' Routes holds one row per route and location, so grouping yields one grid row per
            ' route and the number of its locations.
            sql = "SELECT RouteCode AS [Route Code],Description, Count(LocationCode) AS Locations  "
            sql += "FROM Routes "
            sql += "GROUP BY RouteCode,Description"
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlCeDataAdapter(sql, cn_SQLCE)
                    ' Renames the adapter's default table name "Table" so that DataMember "Routes"
                    ' finds the filled table.
                    da.TableMappings.Add("Table", "Routes")
                    da.Fill(ds)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    da.TableMappings.Add("Table", "Routes")
                    da.Fill(ds)
                    da.Dispose()
            End Select
            dgGrid.DataSource = ds
            dgGrid.DataMember = "Routes"
            ' Reapplies the column and direction recorded by dgGrid_Sorted. Clearing the selection
            ' afterwards disables Edit and Delete through SelectionChanged.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            dgGrid.ClearSelection()
            Hourglass(False)
        Catch ex As Exception
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' The Try absorbs a grid with no sorted column. SortOrder.None and any other value
            ' fall back to ascending.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Ascending
                    sortmode = ListSortDirection.Ascending
                Case SortOrder.Descending
                    sortmode = ListSortDirection.Descending
                Case SortOrder.None
                    sortmode = ListSortDirection.Ascending
                Case Else
                    sortmode = ListSortDirection.Ascending
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Using form As New frmAddEditRoutes
            form.Info.opmode = mode.ADD
            form.Info.RouteCode = ""
            form.Info.Description = ""
            form.Info.LocationCodes = Nothing
            If form.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If AddRoute(form.Info.RouteCode, form.Info.Description, form.Info.LocationCodes) Then
                PopulateGrid()
                SelectRouteCode(form.Info.RouteCode)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim dgrow As DataGridViewRow
        dgrow = dgGrid.SelectedRows(0)
        Using form As New frmAddEditRoutes
            form.Info.opmode = mode.EDIT
            form.Info.RouteCode = dgrow.Cells("Route Code").Value.ToString
            form.Info.Description = dgrow.Cells("Description").Value.ToString
            form.Info.LocationCodes = Nothing
            If form.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' The original code comes from the grid row and the new code from the dialog, so a
            ' route can be renamed; the reselection uses the new code.
            If UpdateRoute(dgrow.Cells("Route Code").Value.ToString, form.Info.RouteCode, form.Info.Description, form.Info.LocationCodes) Then
                PopulateGrid()
                SelectRouteCode(form.Info.RouteCode)
            End If
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' A row index of -1 is the column header, so double-clicking a header does not open
            ' the editor.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then
                btnEdit_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelectRouteCode(ByVal RouteCode As String)
        Dim rowindex As Integer = -1
        For Each dgrow As DataGridViewRow In dgGrid.Rows
            ' Only the first matching row is selected and scrolled into view. If no row matches,
            ' nothing is selected or scrolled.
            If dgrow.Cells("Route Code").Value.ToString = RouteCode Then
                rowindex = dgrow.Index
                dgGrid.Rows(rowindex).Selected = True
                Exit For
            End If
        Next dgrow
        If rowindex <> -1 Then
            dgGrid.FirstDisplayedScrollingRowIndex = rowindex
        End If
    End Sub

End Class
