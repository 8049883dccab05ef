<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransactionExport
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblBeginRange = New System.Windows.Forms.Label
        Me.lblEndRange = New System.Windows.Forms.Label
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.dtpFinish = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(271, 89)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(179, 89)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblBeginRange
        '
        Me.lblBeginRange.Location = New System.Drawing.Point(8, 22)
        Me.lblBeginRange.Name = "lblBeginRange"
        Me.lblBeginRange.Size = New System.Drawing.Size(107, 13)
        Me.lblBeginRange.TabIndex = 4
        Me.lblBeginRange.Text = "Started From"
        Me.lblBeginRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEndRange
        '
        Me.lblEndRange.Location = New System.Drawing.Point(8, 54)
        Me.lblEndRange.Name = "lblEndRange"
        Me.lblEndRange.Size = New System.Drawing.Size(107, 13)
        Me.lblEndRange.TabIndex = 5
        Me.lblEndRange.Text = "Started To"
        Me.lblEndRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpStart
        '
        Me.dtpStart.Checked = False
        Me.dtpStart.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.Location = New System.Drawing.Point(121, 19)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.ShowCheckBox = True
        Me.dtpStart.Size = New System.Drawing.Size(166, 20)
        Me.dtpStart.TabIndex = 0
        '
        'dtpFinish
        '
        Me.dtpFinish.Checked = False
        Me.dtpFinish.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpFinish.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFinish.Location = New System.Drawing.Point(121, 51)
        Me.dtpFinish.Name = "dtpFinish"
        Me.dtpFinish.ShowCheckBox = True
        Me.dtpFinish.Size = New System.Drawing.Size(166, 20)
        Me.dtpFinish.TabIndex = 1
        '
        'frmTransactionExport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(369, 129)
        Me.Controls.Add(Me.dtpFinish)
        Me.Controls.Add(Me.dtpStart)
        Me.Controls.Add(Me.lblEndRange)
        Me.Controls.Add(Me.lblBeginRange)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransactionExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export Transactions..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblBeginRange As System.Windows.Forms.Label
    Friend WithEvents lblEndRange As System.Windows.Forms.Label
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinish As System.Windows.Forms.DateTimePicker
End Class
