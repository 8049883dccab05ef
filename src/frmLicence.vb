''' <summary>
''' Shows the stored licence state in labels and lets the user enter a new release code, after which
''' the labels are read again from LicenceInfo.
''' </summary>
Public Class frmLicence

    Private Sub frmLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowLicence()
    End Sub

    ''' <summary>
    ''' Shows LicenceInfo: DEMO without a licence, otherwise the licence and whether it has expired.
    ''' </summary>
    Private Sub ShowLicence()
        ' A demo has no licence details, so every detail label is blanked.
        If LicenceInfo.Demo Then
            lblStatus.Text = "DEMO"
            lblKeyCode.Text = ""
            lblReleaseCode.Text = ""
            lblExpiryDate.Text = ""
            lblModules.Text = ""
        Else
            ' Expired is compared as text: only "0" reads as not expired.
            lblStatus.Text = IIf(LicenceInfo.Expired = "0", "Licensed", "Licensed - EXPIRED")
            lblKeyCode.Text = LicenceInfo.KeyCode
            lblReleaseCode.Text = LicenceInfo.TypedReleaseCode
            lblExpiryDate.Text = LicenceInfo.ExpiryDate.ToLongDateString
            Dim names As New List(Of String)
            ' Each module bit set in LicenceInfo.Modules adds its name, in this order.
            If (LicenceInfo.Modules And 1) = 1 Then names.Add("SQL Server")
            If (LicenceInfo.Modules And MODULE_REMOTE_VALVONIA) = MODULE_REMOTE_VALVONIA Then names.Add("Remote VALVONIA")
            If (LicenceInfo.Modules And 16) = 16 Then names.Add("Reports only")
            ' The raw number comes first, then the names. For example, Modules = 17 sets bits 1
            ' and 16 and shows "17 SQL Server, Reports only". With none of these bits set, only
            ' the number and a trailing space show.
            lblModules.Text = LicenceInfo.Modules.ToString & " " & String.Join(", ", names)
        End If
    End Sub

    ''' <summary>
    ''' frmNewReleaseCode checks the code and writes the licence; the new state is shown after.
    ''' </summary>
    Private Sub btnNewReleaseCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewReleaseCode.Click
        Using f As New frmNewReleaseCode
            f.ShowDialog()
        End Using
        ' Runs however the dialog was closed.
        ShowLicence()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
