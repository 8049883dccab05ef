<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbNames = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbAF1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbAF2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbAF3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbAF4 = New System.Windows.Forms.TextBox()
        Me.gbDatabase = New System.Windows.Forms.GroupBox()
        Me.rbSQLCE = New System.Windows.Forms.RadioButton()
        Me.rbDBENGINE = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbSQLConnectionString = New System.Windows.Forms.TextBox()
        Me.ckbAsk4Ref = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbPrinterPort = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbNames.SuspendLayout()
        Me.gbDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbNames
        '
        Me.gbNames.Controls.Add(Me.Label1)
        Me.gbNames.Controls.Add(Me.tbAF1)
        Me.gbNames.Controls.Add(Me.Label2)
        Me.gbNames.Controls.Add(Me.tbAF2)
        Me.gbNames.Controls.Add(Me.Label3)
        Me.gbNames.Controls.Add(Me.tbAF3)
        Me.gbNames.Controls.Add(Me.Label4)
        Me.gbNames.Controls.Add(Me.tbAF4)
        Me.gbNames.Location = New System.Drawing.Point(12, 12)
        Me.gbNames.Name = "gbNames"
        Me.gbNames.Size = New System.Drawing.Size(360, 136)
        Me.gbNames.TabIndex = 0
        Me.gbNames.Text = "Additional field names"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "AF1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF1
        '
        Me.tbAF1.Location = New System.Drawing.Point(92, 22)
        Me.tbAF1.Name = "tbAF1"
        Me.tbAF1.Size = New System.Drawing.Size(250, 20)
        Me.tbAF1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "AF2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF2
        '
        Me.tbAF2.Location = New System.Drawing.Point(92, 49)
        Me.tbAF2.Name = "tbAF2"
        Me.tbAF2.Size = New System.Drawing.Size(250, 20)
        Me.tbAF2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "AF3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF3
        '
        Me.tbAF3.Location = New System.Drawing.Point(92, 76)
        Me.tbAF3.Name = "tbAF3"
        Me.tbAF3.Size = New System.Drawing.Size(250, 20)
        Me.tbAF3.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "AF4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF4
        '
        Me.tbAF4.Location = New System.Drawing.Point(92, 103)
        Me.tbAF4.Name = "tbAF4"
        Me.tbAF4.Size = New System.Drawing.Size(250, 20)
        Me.tbAF4.TabIndex = 3
        '
        'gbDatabase
        '
        Me.gbDatabase.Controls.Add(Me.rbSQLCE)
        Me.gbDatabase.Controls.Add(Me.rbDBENGINE)
        Me.gbDatabase.Controls.Add(Me.Label5)
        Me.gbDatabase.Controls.Add(Me.tbSQLConnectionString)
        Me.gbDatabase.Location = New System.Drawing.Point(12, 154)
        Me.gbDatabase.Name = "gbDatabase"
        Me.gbDatabase.Size = New System.Drawing.Size(360, 100)
        Me.gbDatabase.TabIndex = 1
        Me.gbDatabase.Text = "Database"
        '
        'rbSQLCE
        '
        Me.rbSQLCE.AutoSize = True
        Me.rbSQLCE.Location = New System.Drawing.Point(12, 19)
        Me.rbSQLCE.Name = "rbSQLCE"
        Me.rbSQLCE.Size = New System.Drawing.Size(330, 17)
        Me.rbSQLCE.TabIndex = 0
        Me.rbSQLCE.Text = "SQL Server Compact (local database file)"
        '
        'rbDBENGINE
        '
        Me.rbDBENGINE.AutoSize = True
        Me.rbDBENGINE.Location = New System.Drawing.Point(12, 42)
        Me.rbDBENGINE.Name = "rbDBENGINE"
        Me.rbDBENGINE.Size = New System.Drawing.Size(330, 17)
        Me.rbDBENGINE.TabIndex = 1
        Me.rbDBENGINE.Text = "SQL Server"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Connection"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbSQLConnectionString
        '
        Me.tbSQLConnectionString.Location = New System.Drawing.Point(92, 68)
        Me.tbSQLConnectionString.Name = "tbSQLConnectionString"
        Me.tbSQLConnectionString.Size = New System.Drawing.Size(250, 20)
        Me.tbSQLConnectionString.TabIndex = 2
        '
        'ckbAsk4Ref
        '
        Me.ckbAsk4Ref.AutoSize = True
        Me.ckbAsk4Ref.Location = New System.Drawing.Point(18, 264)
        Me.ckbAsk4Ref.Name = "ckbAsk4Ref"
        Me.ckbAsk4Ref.Size = New System.Drawing.Size(300, 17)
        Me.ckbAsk4Ref.TabIndex = 2
        Me.ckbAsk4Ref.Text = "Ask for a reference when data is downloaded"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 294)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Label printer port"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbPrinterPort
        '
        Me.tbPrinterPort.Location = New System.Drawing.Point(122, 291)
        Me.tbPrinterPort.Name = "tbPrinterPort"
        Me.tbPrinterPort.Size = New System.Drawing.Size(250, 20)
        Me.tbPrinterPort.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(180, 327)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(93, 33)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(279, 327)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 33)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 372)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.tbPrinterPort)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ckbAsk4Ref)
        Me.Controls.Add(Me.gbDatabase)
        Me.Controls.Add(Me.gbNames)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.gbNames.ResumeLayout(False)
        Me.gbNames.PerformLayout()
        Me.gbDatabase.ResumeLayout(False)
        Me.gbDatabase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbNames As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbAF1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbAF2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbAF3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbAF4 As System.Windows.Forms.TextBox
    Friend WithEvents gbDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents rbSQLCE As System.Windows.Forms.RadioButton
    Friend WithEvents rbDBENGINE As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbSQLConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents ckbAsk4Ref As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbPrinterPort As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
