<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditStatus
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditStatus))
    Me.tbStatusCode = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.tbDescription = New System.Windows.Forms.TextBox
    Me.btnOk = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'tbStatusCode
    '
    Me.tbStatusCode.Location = New System.Drawing.Point(126, 31)
    Me.tbStatusCode.MaxLength = 50
    Me.tbStatusCode.Name = "tbStatusCode"
    Me.tbStatusCode.Size = New System.Drawing.Size(169, 20)
    Me.tbStatusCode.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(12, 34)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(108, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Status Code"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(12, 60)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(108, 13)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "Description"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'tbDescription
    '
    Me.tbDescription.Location = New System.Drawing.Point(126, 57)
    Me.tbDescription.MaxLength = 100
    Me.tbDescription.Name = "tbDescription"
    Me.tbDescription.Size = New System.Drawing.Size(334, 20)
    Me.tbDescription.TabIndex = 1
    '
    'btnOk
    '
    Me.btnOk.Enabled = False
    Me.btnOk.Location = New System.Drawing.Point(268, 98)
    Me.btnOk.Name = "btnOk"
    Me.btnOk.Size = New System.Drawing.Size(93, 33)
    Me.btnOk.TabIndex = 6
    Me.btnOk.Text = "Ok"
    Me.btnOk.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Location = New System.Drawing.Point(367, 98)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(93, 33)
    Me.btnCancel.TabIndex = 7
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'frmAddEditStatus
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(472, 143)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOk)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.tbDescription)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.tbStatusCode)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAddEditStatus"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Add / Edit Status"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents tbStatusCode As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents tbDescription As System.Windows.Forms.TextBox
  Friend WithEvents btnOk As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
