Public Class frmAddEditOperators
    Public Structure infostructure
        Dim opmode As Common.mode
        Dim IDX As String
        Dim OperatorID As String
        Dim Name As String
        Dim SerialNo As String
        Dim Team As String

    End Structure


    Public Info As infostructure

    Dim WM_NCHITTEST As Integer = &H84
    Dim HTCAPTION As Integer = &H2

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m) ' Must be called in order to respond to any Windows messages next.

        ' If the message type is WM_NCHITTEST and the result is HTCAPTION,
        ' change it to HTNOWHERE so the window cannot be dragged by its title bar.
        ' Otherwise, leave the result unchanged

        If m.Msg = WM_NCHITTEST Then ' WM_NCHITTEST
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0) ' HTNOWHERE
            End If
        End If
    End Sub


    Private Sub frmAddEditOperators_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load reads opmode, so the caller must set Info before ShowDialog; any other mode leaves
        ' the designer title and empty boxes.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Operator"
                tbOperatorID.Text = ""
                tbName.Text = ""
                tbSerialNo.Text = ""
                tbTeam.Text = ""
            Case Common.mode.EDIT
                Me.Text = "EDIT Operator"
                tbOperatorID.Text = Info.OperatorID
                tbName.Text = Info.Name
                tbSerialNo.Text = Info.SerialNo
                tbTeam.Text = Info.Team
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Info changes only on OK; Cancel leaves the caller's values, and opmode and IDX always
        ' pass through untouched.
        Info.OperatorID = tbOperatorID.Text.Trim
        Info.Name = tbName.Text.Trim()
        Info.Team = tbTeam.Text.Trim
        Info.SerialNo = tbSerialNo.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOperatorID.TextChanged, tbSerialNo.TextChanged, tbName.TextChanged, tbTeam.TextChanged
        ' Runs for every box, but only the trimmed ID decides, so a blank or spaces-only ID keeps
        ' OK disabled; in EDIT mode the Load assignments fire this and enable OK.
        btnOk.Enabled = IIf(tbOperatorID.Text.Trim.Length = 0, False, True)
    End Sub
End Class
