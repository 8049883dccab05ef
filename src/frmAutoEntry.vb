''' <summary>
''' OK copies the typed reference into DL.Reference and g_DL.Reference, then closes with OK.
''' </summary>
Public Class frmAutoEntry

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DL.Reference = tbReference.Text
        g_DL.Reference = DL.Reference
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
