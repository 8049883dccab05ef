<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditRoutes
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditRoutes))
    Me.tbRouteCode = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.tbDescription = New System.Windows.Forms.TextBox
    Me.btnOk = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.dgvLocations = New System.Windows.Forms.DataGridView
    Me.LocationCode = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Label3 = New System.Windows.Forms.Label
    CType(Me.dgvLocations, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tbRouteCode
    '
    Me.tbRouteCode.Location = New System.Drawing.Point(126, 31)
    Me.tbRouteCode.MaxLength = 50
    Me.tbRouteCode.Name = "tbRouteCode"
    Me.tbRouteCode.Size = New System.Drawing.Size(169, 20)
    Me.tbRouteCode.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(12, 34)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(108, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Route Code"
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
    Me.tbDescription.Size = New System.Drawing.Size(319, 20)
    Me.tbDescription.TabIndex = 1
    '
    'btnOk
    '
    Me.btnOk.Enabled = False
    Me.btnOk.Location = New System.Drawing.Point(268, 408)
    Me.btnOk.Name = "btnOk"
    Me.btnOk.Size = New System.Drawing.Size(93, 33)
    Me.btnOk.TabIndex = 3
    Me.btnOk.Text = "OK"
    Me.btnOk.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Location = New System.Drawing.Point(367, 408)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(93, 33)
    Me.btnCancel.TabIndex = 4
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'dgvLocations
    '
    Me.dgvLocations.AllowUserToResizeColumns = False
    Me.dgvLocations.AllowUserToResizeRows = False
    Me.dgvLocations.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgvLocations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvLocations.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LocationCode})
    Me.dgvLocations.Location = New System.Drawing.Point(126, 98)
    Me.dgvLocations.Name = "dgvLocations"
    Me.dgvLocations.RowHeadersWidth = 25
    Me.dgvLocations.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.dgvLocations.Size = New System.Drawing.Size(235, 292)
    Me.dgvLocations.TabIndex = 2
    '
    'LocationCode
    '
    Me.LocationCode.HeaderText = "Location Code"
    Me.LocationCode.Name = "LocationCode"
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(12, 98)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(108, 13)
    Me.Label3.TabIndex = 9
    Me.Label3.Text = "Locations"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'frmAddEditRoutes
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(470, 453)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.dgvLocations)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOk)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.tbDescription)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.tbRouteCode)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAddEditRoutes"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Add / Edit Route"
    CType(Me.dgvLocations, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents tbRouteCode As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents tbDescription As System.Windows.Forms.TextBox
  Friend WithEvents btnOk As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents dgvLocations As System.Windows.Forms.DataGridView
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents LocationCode As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
