''' <summary>
''' Modal dialog that edits one location's code, description and four AF values through the public
''' Info structure. The caller sets Info.opmode, and for EDIT the current values, before ShowDialog.
''' Load titles the form and fills the boxes from Info. OK writes the trimmed box text back into
''' Info, which the caller reads once ShowDialog returns OK. Info is a field, not a property, so
''' callers can assign its members in place.
''' </summary>
Public Class frmAddEditLocations
    Public Structure infostructure
        Dim opmode As Common.mode
        Dim IDX As String
        Dim LocationCode As String
        Dim Description As String
        Dim AF1 As String
        Dim AF2 As String
        Dim AF3 As String
        Dim AF4 As String
    End Structure

    Public Info As infostructure

    ''' <summary>
    ''' Win32 non-client hit-test message, and HTCAPTION, the answer it gives for a point on the
    ''' title bar.
    ''' </summary>
    Dim WM_NCHITTEST As Integer = &H84
    Dim HTCAPTION As Integer = &H2

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base call runs first, so m.Result holds the default hit-test answer before it is
        ' replaced.
        MyBase.WndProc(m)
        ' The window cannot be dragged by its title bar, as with the other add/edit dialogs.
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0) ' HTNOWHERE
            End If
        End If
    End Sub

    Private Sub frmAddEditLocations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The AF boxes are labelled with the names set in Options.
        lblAF1.Text = IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1")
        lblAF2.Text = IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2")
        lblAF3.Text = IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3")
        lblAF4.Text = IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4")
        ' In ADD mode the boxes stay empty. IDX is not shown in either mode.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Location"
            Case Common.mode.EDIT
                Me.Text = "EDIT Location"
                tbLocationCode.Text = Info.LocationCode
                tbDescription.Text = Info.Description
                tbAF1.Text = Info.AF1
                tbAF2.Text = Info.AF2
                tbAF3.Text = Info.AF3
                tbAF4.Text = Info.AF4
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Only the text fields are overwritten; opmode and IDX keep what the caller set.
        Info.LocationCode = tbLocationCode.Text.Trim
        Info.Description = tbDescription.Text.Trim
        Info.AF1 = tbAF1.Text.Trim
        Info.AF2 = tbAF2.Text.Trim
        Info.AF3 = tbAF3.Text.Trim
        Info.AF4 = tbAF4.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLocationCode.TextChanged
        ' OK stays disabled while the location code is blank.
        btnOk.Enabled = IIf(tbLocationCode.Text.Trim.Length = 0, False, True)
    End Sub
End Class
