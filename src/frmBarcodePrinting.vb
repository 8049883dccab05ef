Public Class frmBarcodePrinting

    Private Sub frmBarcodePrinting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not DBStuff.OpenDB Then Me.Close() : Exit Sub
        cbPrinter.Items.Add(PrinterTypes.Toshiba_EV4T_GS13_QM_R)
        cbMedia.Items.Add(MediaTypes.ZSelect_70x32)
        cbLabelType.Items.AddRange(New Object() {LabelTypes.LocationOnly, LabelTypes.LocationStartFinish, LabelTypes.GlobalStartFinish})
        cbMode.Items.AddRange(New Object() {ModeTypes.Location, ModeTypes.Status})
        cbPrinter.SelectedIndex = 0
        cbMedia.SelectedIndex = 0
        cbLabelType.SelectedIndex = 0
        cbMode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' BLP_Mode tells GetFieldName which code column lines 1 to 3 of the line combos read. Start
    ''' and finish labels read "Location Code", so statuses print plain labels only.
    ''' </summary>
    Private Sub cbMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMode.SelectedIndexChanged
        config.BLP_Mode = IIf(cbMode.Text = ModeTypes.Status, "1", "0")
        cbLabelType.Enabled = (cbMode.Text = ModeTypes.Location)
        PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Try
            Dim ds As New DataSet
            Dim sqlstr As String = IIf(cbMode.Text = ModeTypes.Status, "SELECT StatusCode AS [Status Code], Description FROM Status ORDER BY StatusCode", _
                                       "SELECT LocationCode AS [Location Code], Description, AF1, AF2, AF3, AF4 FROM Locations ORDER BY LocationCode")
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sqlstr, cn_SQLCE)
                    da.Fill(ds)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sqlstr, cn_SQL)
                    da.Fill(ds)
                    da.Dispose()
            End Select
            dgGrid.DataSource = ds.Tables(0)
            dgGrid.ClearSelection()

            ' Index 0 prints nothing, 1 to 3 print the code (text, EAN128, Code128), and the
            ' others are the names of the grid's other columns, which GetFieldName reads.
            For Each cb As ComboBox In New ComboBox() {cbLine1, cbLine2, cbLine3, cbLine4}
                cb.Items.Clear()
                cb.Items.AddRange(New Object() {"-nothing-", "Code", "Code as EAN128", "Code as Code128"})
                For i As Integer = 1 To ds.Tables(0).Columns.Count - 1
                    cb.Items.Add(ds.Tables(0).Columns(i).ColumnName)
                Next
            Next
            cbLine1.SelectedIndex = 1
            cbLine2.SelectedIndex = 3
            cbLine3.SelectedIndex = 4
            cbLine4.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    ''' <summary>The height in millimetres of the lines chosen, as the builders step them.</summary>
    Private Function RequiredHeight() As Integer
        Dim h As Integer = 0
        For Each cb As ComboBox In New ComboBox() {cbLine1, cbLine2, cbLine3, cbLine4}
            Select Case cb.SelectedIndex
                Case 0
                Case 2, 3
                    h += BARCODE_HEIGHT + GAP
                Case Else
                    h += TEXT_HEIGHT + GAP
            End Select
        Next
        Return h
    End Function

    ''' <summary>
    ''' Sends the labels of the selected rows, in grid order, to the printer port as one job. The
    ''' barcode prefixes are the tags the scanner download reads: plain location, "-" finish,
    ''' "/" and "$" group start and finish, "%" status. Finish labels have a fixed layout: the
    ''' code, its barcode and the footer.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If config.PrinterPort.Trim = "" Then
            MsgBox("No printer port has been set in Tools > Options!", MsgBoxStyle.Exclamation, "Barcode Printing")
            Exit Sub
        End If
        Dim h As Integer = RequiredHeight()
        Dim hFinish As Integer = (TEXT_HEIGHT + GAP) * 2 + BARCODE_HEIGHT + GAP
        Dim p As String = cbPrinter.Text, m As String = cbMedia.Text, n As Integer = nudCopies.Value
        Dim output As String = ""
        For Each r As DataGridViewRow In dgGrid.Rows
            If Not r.Selected Then Continue For
            If cbMode.Text = ModeTypes.Status Then
                output &= ConstructRAW(p, m, r, cbLine1, cbLine2, cbLine3, cbLine4, n, h, "%")
            Else
                Select Case cbLabelType.Text
                    Case LabelTypes.LocationOnly
                        output &= ConstructRAW(p, m, r, cbLine1, cbLine2, cbLine3, cbLine4, n, h)
                    Case LabelTypes.LocationStartFinish
                        output &= ConstructRAWStart(p, m, r, cbLine1, cbLine2, cbLine3, cbLine4, n, h)
                        output &= ConstructRAWFinish(p, m, r, cbLine1, cbLine2, cbLine3, cbLine4, n, hFinish, "-")
                    Case LabelTypes.GlobalStartFinish
                        output &= ConstructRAWGroupStart(p, m, r, cbLine1, cbLine2, cbLine3, cbLine4, n, h, "/")
                        output &= ConstructRAWGroupFinish(p, m, r, cbLine1, cbLine2, cbLine3, cbLine4, n, hFinish, "$")
                End Select
            End If
        Next
        If output = "" Then
            MsgBox("Select the rows to print!", MsgBoxStyle.Exclamation, "Barcode Printing")
            Exit Sub
        End If
        Try
            IO.File.AppendAllText(config.PrinterPort, output)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Printer error")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
