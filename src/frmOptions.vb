Public Class frmOptions

    ''' <summary>
    ''' Shows the settings a user sets. The server type can be changed only with licence module 1,
    ''' as frmMain forces SQL CE without it.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbAF1.Text = config.AF1
        tbAF2.Text = config.AF2
        tbAF3.Text = config.AF3
        tbAF4.Text = config.AF4
        rbSQLCE.Checked = (config.ServerType = ServerTypes.SQLCE)
        rbDBENGINE.Checked = (config.ServerType = ServerTypes.DBENGINE)
        tbSQLConnectionString.Text = config.SQLConnectionString
        gbDatabase.Enabled = ((LicenceInfo.Modules And 1) = 1)
        ckbAsk4Ref.Checked = config.Ask4Ref
        tbPrinterPort.Text = config.PrinterPort
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Keeps the settings and writes the INI file. The database is closed so that the next use
    ''' opens it with the server type and connection string chosen here.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        config.AF1 = tbAF1.Text.Trim
        config.AF2 = tbAF2.Text.Trim
        config.AF3 = tbAF3.Text.Trim
        config.AF4 = tbAF4.Text.Trim
        config.ServerType = IIf(rbDBENGINE.Checked, ServerTypes.DBENGINE, ServerTypes.SQLCE)
        config.SQLConnectionString = tbSQLConnectionString.Text.Trim
        config.Ask4Ref = ckbAsk4Ref.Checked
        config.PrinterPort = tbPrinterPort.Text.Trim
        CloseDB()
        WriteINIfile()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
