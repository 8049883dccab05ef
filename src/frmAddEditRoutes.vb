' Runs a dialog for adding or editing a route, which has a code, a description and an ordered list
' of location codes. Before showing the form, the caller fills Info: it sets opmode and, for EDIT,
' the existing code and description. Load fills the text boxes. When editing, Load also reads the
' route's locations from the Routes table, using SQL Server CE or SQL Server depending on the
' configured server type. On OK, the trimmed values and the grid are passed back through Info,
' after a check that the code is not already taken.
Imports System.Data.SqlServerCe

Public Class frmAddEditRoutes

  Structure infostructure
    Dim opmode As Common.mode
    Dim RouteCode As String
    Dim Description As String
    ''' <summary>
    ''' Holds a reference to the form's own grid, so the caller reads the rows from the live control
    ''' rather than from a copy.
    ''' </summary>
    Dim LocationCodes As DataGridView
  End Structure
  Public Info As infostructure

#Region " Handle caption clicks "
  Dim WM_NCHITTEST As Integer = 132
  Dim HTCAPTION As Integer = 2

  ''' <summary>
  ''' The base handler runs first. A hit on the caption is then reported as 0 (HTNOWHERE), so the
  ''' window cannot be dragged by its title bar.
  ''' </summary>
  Protected Overrides Sub WndProc(ByRef m As Message)
    MyBase.WndProc(m)
    If m.Msg = WM_NCHITTEST Then
      If m.Result.ToInt32 = HTCAPTION Then
        m.Result = New IntPtr(0)
      End If
    End If
  End Sub

#End Region

  Private Sub frmAddEditRoutes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                           Handles MyBase.Load
    Select Case Info.opmode
      Case Common.mode.ADD
        Me.Text = "ADD Route"
        tbRouteCode.Text = ""
        tbDescription.Text = ""

      Case Common.mode.EDIT
        Me.Text = "EDIT Route"
        tbRouteCode.Text = Info.RouteCode
        tbDescription.Text = Info.Description
        ' Only EDIT loads the grid from the database.
        Call PopulateGrid(Info.RouteCode)

    End Select
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                              Handles btnCancel.Click

    Me.DialogResult = DialogResult.Cancel

  End Sub

  ''' <summary>
  ''' The duplicate check applies to every ADD, but in EDIT only when the code was changed. For
  ''' example, editing R1 and keeping the code R1 passes even though R1 exists.
  ''' </summary>
  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                                Handles btnOk.Click

    'Check if route already exists in the database - in ADD mode, or in EDIT mode when the code was changed
    If RouteExists(tbRouteCode.Text.Trim) AndAlso _
                                            (Info.opmode = mode.ADD Or _
                                              (Info.opmode = mode.EDIT And _
                                               tbRouteCode.Text.Trim <> Info.RouteCode)) Then
      MsgBox(tbRouteCode.Text.Trim & " route code already exists in the database!" & vbNewLine & vbNewLine & _
             "Enter a unique route code", MsgBoxStyle.Exclamation, "Route code error")

      tbRouteCode.SelectAll()
      tbRouteCode.Focus()
      Exit Sub
    End If

    Info.RouteCode = tbRouteCode.Text.Trim
    Info.Description = tbDescription.Text.Trim

    ' This passes the grid control itself rather than a copy of its rows.
    Info.LocationCodes = dgvLocations

    Me.DialogResult = DialogResult.OK

  End Sub

  Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                  Handles tbRouteCode.TextChanged
    ' OK stays disabled while the trimmed code is empty or the grid holds one row or fewer. Two
    ' rows with a code entered enables it.
    btnOk.Enabled = IIf(tbRouteCode.Text.Trim.Length = 0 Or dgvLocations.Rows.Count <= 1, _
                                                              False, True)
  End Sub

  ''' <summary>
  ''' This repeats the OK-button rule, so adding rows can enable OK.
  ''' </summary>
  Private Sub RowsChanged(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvLocations.RowsAdded
    btnOk.Enabled = IIf(tbRouteCode.Text.Trim.Length = 0 Or dgvLocations.Rows.Count <= 1, _
                                                              False, True)
  End Sub

  ''' <summary>
  ''' This repeats the OK-button rule, so removing rows can disable OK again.
  ''' </summary>
  Private Sub dgvLocations_RowsRemoved(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgvLocations.RowsRemoved
    btnOk.Enabled = IIf(tbRouteCode.Text.Trim.Length = 0 Or dgvLocations.Rows.Count <= 1, _
                                                              False, True)
  End Sub

  Private Sub PopulateGrid(ByVal RouteCode As String)
    'copy the route's locations to the datagridview

    Try
      With dgvLocations
        ' The grid is unbound before its columns are changed and it is bound to the new DataSet.
        If Not .DataSource Is Nothing Then .DataSource = Nothing
        .Columns.Remove("LocationCode")

        Dim ds As DataSet = New DataSet
        Dim SQL As String = ""

        ' The field is aliased to Location Code, and the rows are sorted by RouteOrder, so the
        ' grid shows the route's stops in their stored order.
        SQL = "SELECT LocationCode AS [Location Code] "
        SQL = SQL & "FROM Routes "
        SQL = SQL & "WHERE RouteCode = @RouteCode "
        SQL = SQL & "ORDER By RouteOrder ASC"

        Select Case Common.config.ServerType
          Case ServerTypes.SQLCE
            Dim da As SqlCeDataAdapter = New SqlCeDataAdapter(SQL, cn_SQLCE)
            ' A Nothing route code is sent as an empty string, so the parameter always has a
            ' value.
            da.SelectCommand.Parameters.AddWithValue("@RouteCode", If(RouteCode, ""))
            ' This maps the adapter's default table name to Routes, which is the DataMember set
            ' below.
            da.TableMappings.Add("Table", "Routes")
            da.Fill(ds)
            da.Dispose()

          Case ServerTypes.DBENGINE
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(SQL, cn_SQL)
            da.SelectCommand.Parameters.AddWithValue("@RouteCode", If(RouteCode, ""))
            da.TableMappings.Add("Table", "Routes")
            da.Fill(ds)
            da.Dispose()
        End Select

        .DataSource = ds
        .DataMember = "Routes"
        .ClearSelection()
      End With


      ' Hourglass(False) runs on both the success path and the error path.
      Hourglass(False)

    Catch e As Exception
      Hourglass(False)

      MsgBox(e.Message, MsgBoxStyle.Critical, "Error creating dataset.")
    End Try


  End Sub

End Class
