Imports BRAVONIA.Licence

Public Class frmNewReleaseCode

    ''' <summary>
    ''' Set by GenerateKeycode when the form loads, and compared in btnOK_Click with the serial
    ''' number decoded from the typed release code.
    ''' </summary>
    Private rc As Integer = 0

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub frmNewReleaseCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        lblKeyCode.Text = GenerateKeycode()
        tbReleaseCode.Text = ""
        tbReleaseCode.Focus()
    End Sub

    Private Function GenerateKeycode() As String
        Dim rnd As Random
        Try
            ' The key code comes from a number between 1024 and 65535 that is kept in rc, and the
            ' label shows it in a scrambled form. For example, rc = 1024 gives 1024*7+12 = 7180,
            ' which is displayed as "0817".
            rnd = New Random(DateTime.Now.Millisecond)
            rc = rnd.Next(1024, 65535)
            Return StrReverse((rc * 7 + 12).ToString())
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Error generating KeyCode")
            Return ""
        End Try
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Dashes are optional separators. Whatever is left must be exactly 12 hex digits.
        Dim digits As String = tbReleaseCode.Text.Trim().Replace("-", "")
        If digits.Length <> 12 Then
            MsgBox("Invalid release code!", vbExclamation)
            tbReleaseCode.SelectAll()
            tbReleaseCode.Focus()
            Return
        End If


        '''SerialNo = RC (non-repeating)
        Dim SerialNo As Long
        Dim ExpiryDavte As Long
        Dim Modules As Long
        ' Each value is built from two scattered pairs of hex digits. The serial number takes
        ' digits 1-2 and 7-8, so rc = 1024 (hex 0400) needs "04" at positions 1-2 and "00" at
        ' positions 7-8. The expiry value takes digits 11-12 then 3-4, and the modules value takes
        ' digits 5-6 then 9-10.
        SerialNo = Long.Parse(Mid(digits, 1, 2) & Mid(digits, 7, 2), Globalization.NumberStyles.HexNumber)
        ExpiryDavte = Long.Parse(Mid(digits, 11, 2) & Mid(digits, 3, 2), Globalization.NumberStyles.HexNumber)
        Modules = Long.Parse(Mid(digits, 5, 2) & Mid(digits, 9, 2), Globalization.NumberStyles.HexNumber)

        If SerialNo <> rc Then
            MsgBox("Invalid release code!", vbExclamation)
            tbReleaseCode.SelectAll()
            tbReleaseCode.Focus()
            Return
        End If
        Dim NewExpiryDate As Date = Licence.Int2Date(CInt(ExpiryDavte))
        ' A negative day count means the expiry date is before today. A code that expires today
        ' gives 0 and is still accepted.
        If DateDiff(DateInterval.Day, Now, NewExpiryDate) < 0 Then
            MsgBox("Invalid release code. Already expired!", vbExclamation)
            tbReleaseCode.SelectAll()
            tbReleaseCode.Focus()
            Return
        End If

        LicenceInfo.Demo = False
        LicenceInfo.KeyCode = lblKeyCode.Text
        LicenceInfo.ReleaseCode = CStr(SerialNo)
        ' The code is stored in the fixed XXXX-XXXX-XXXX layout, whatever dashes the user typed.
        LicenceInfo.TypedReleaseCode = Mid(digits, 1, 4) & "-" & Mid(digits, 5, 4) & "-" & Mid(digits, 9, 4)
        LicenceInfo.ExpiryDate = NewExpiryDate
        LicenceInfo.Modules = CInt(Modules)
        ' The value returned by GetVolumeSerialNo is saved with the licence.
        LicenceInfo.HDDSerialNo = GetVolumeSerialNo()
        LicenceInfo.Expired = "0"

        ' If the write fails, the form stays open and DialogResult is not set.
        If Not WriteLicence(LicenceInfo) Then
            Return
        End If

        MsgBox("Release code has been accepted", vbOKOnly + vbInformation, "Change Licence")
        ' Setting DialogResult closes the dialog and reports OK to the caller of ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub tbReleaseCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbReleaseCode.KeyPress
        ' Keys are upper-cased first, so lower-case a-f are accepted as A-F. Any key other than a
        ' hex digit, dash or backspace is discarded.
        e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        Select Case Asc(e.KeyChar)
            Case 8 ' backspace
            Case 65 To 70 ' A-F
            Case 48 To 57 ' 0-9
            Case 45 ' -
            Case Else : e.Handled = True
        End Select

    End Sub
End Class
