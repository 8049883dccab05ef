''' <summary>
''' Runs a dialog that adds or edits a status code and its description. The caller sets Info.opmode
''' and, for EDIT, the existing values before showing it; Load copies them into the text boxes. OK
''' writes the trimmed code and description back to Info, and it stays disabled while the code is
''' blank. IDX travels in Info untouched.
''' </summary>
Public Class frmAddEditStatus

  Structure infostructure
    Dim opmode As Common.mode
    Dim IDX As String
    Dim StatusCode As String
    Dim Description As String
  End Structure
  Public Info As infostructure

#Region " Handle caption clicks "
  Dim WM_NCHITTEST As Integer = 132
  Dim HTCAPTION As Integer = 2

  ''' <summary>
  ''' The caption hit is replaced with 0 after the base handler runs, so the title bar cannot drag
  ''' the window.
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

  Private Sub frmAddEditStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                           Handles MyBase.Load
    Select Case Info.opmode
      Case Common.mode.ADD
        Me.Text = "ADD Status"
        tbStatusCode.Text = ""
        tbDescription.Text = ""

      Case Common.mode.EDIT
        Me.Text = "EDIT Status"
        tbStatusCode.Text = Info.StatusCode
        tbDescription.Text = Info.Description
    End Select
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                              Handles btnCancel.Click

    Me.DialogResult = DialogResult.Cancel

  End Sub

  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                                Handles btnOk.Click

    ' No existence check is made here, unlike the route dialog, so a duplicate code is accepted.
    Info.StatusCode = tbStatusCode.Text.Trim
    Info.Description = tbDescription.Text.Trim

    Me.DialogResult = DialogResult.OK

  End Sub

  Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                 Handles tbStatusCode.TextChanged
    ' A code made only of spaces counts as blank, because it is trimmed before the length test.
    btnOk.Enabled = IIf(tbStatusCode.Text.Trim.Length = 0, False, True)

  End Sub

End Class
