''' <summary>
''' Fills the about box's caption and labels from the assembly's product name, version and company
''' when the form loads. Its timer switches itself off on the first tick, and Continue closes the
''' form.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format("About {0}", My.Application.Info.ProductName)
        lblProductName.Text = My.Application.Info.ProductName
        lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        lblCompanyName.Text = My.Application.Info.CompanyName
    End Sub

    ''' <summary>
    ''' Ends the startup splash: frmMain_Load waits while the timer is enabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Switching the timer off on the first tick makes it fire only once.
        Timer1.Enabled = False
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        Me.Close()
    End Sub

End Class
