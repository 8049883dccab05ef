<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClearTransactions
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
        Me.btnClearFinishDTS = New System.Windows.Forms.Button
        Me.btnClearStartDTS = New System.Windows.Forms.Button
        Me.dtpFinishTime = New System.Windows.Forms.DateTimePicker
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker
        Me.dtpFinishDate = New System.Windows.Forms.DateTimePicker
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker
        Me.lblEndRange = New System.Windows.Forms.Label
        Me.lblBeginRange = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAF4 = New System.Windows.Forms.Label
        Me.lblAF3 = New System.Windows.Forms.Label
        Me.lblAF2 = New System.Windows.Forms.Label
        Me.lblAF1 = New System.Windows.Forms.Label
        Me.cbAF4 = New System.Windows.Forms.ComboBox
        Me.cbAF3 = New System.Windows.Forms.ComboBox
        Me.cbAF2 = New System.Windows.Forms.ComboBox
        Me.cbAF1 = New System.Windows.Forms.ComboBox
        Me.cbLocation = New System.Windows.Forms.ComboBox
        Me.cbRef = New System.Windows.Forms.ComboBox
        Me.cbOpID = New System.Windows.Forms.ComboBox
        Me.cbSerialNo = New System.Windows.Forms.ComboBox
        Me.cbStatus = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(271, 394)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(179, 394)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClearFinishDTS
        '
        Me.btnClearFinishDTS.Location = New System.Drawing.Point(296, 51)
        Me.btnClearFinishDTS.Name = "btnClearFinishDTS"
        Me.btnClearFinishDTS.Size = New System.Drawing.Size(50, 20)
        Me.btnClearFinishDTS.TabIndex = 5
        Me.btnClearFinishDTS.Text = "Clear"
        Me.btnClearFinishDTS.UseVisualStyleBackColor = True
        '
        'btnClearStartDTS
        '
        Me.btnClearStartDTS.Location = New System.Drawing.Point(296, 25)
        Me.btnClearStartDTS.Name = "btnClearStartDTS"
        Me.btnClearStartDTS.Size = New System.Drawing.Size(50, 20)
        Me.btnClearStartDTS.TabIndex = 2
        Me.btnClearStartDTS.Text = "Clear"
        Me.btnClearStartDTS.UseVisualStyleBackColor = True
        '
        'dtpFinishTime
        '
        Me.dtpFinishTime.CustomFormat = ""
        Me.dtpFinishTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFinishTime.Location = New System.Drawing.Point(221, 51)
        Me.dtpFinishTime.Name = "dtpFinishTime"
        Me.dtpFinishTime.ShowUpDown = True
        Me.dtpFinishTime.Size = New System.Drawing.Size(69, 20)
        Me.dtpFinishTime.TabIndex = 4
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = ""
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartTime.Location = New System.Drawing.Point(221, 25)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(69, 20)
        Me.dtpStartTime.TabIndex = 1
        '
        'dtpFinishDate
        '
        Me.dtpFinishDate.CustomFormat = ""
        Me.dtpFinishDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFinishDate.Location = New System.Drawing.Point(121, 51)
        Me.dtpFinishDate.Name = "dtpFinishDate"
        Me.dtpFinishDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpFinishDate.TabIndex = 3
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = ""
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(121, 25)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpStartDate.TabIndex = 0
        '
        'lblEndRange
        '
        Me.lblEndRange.Location = New System.Drawing.Point(8, 54)
        Me.lblEndRange.Name = "lblEndRange"
        Me.lblEndRange.Size = New System.Drawing.Size(107, 13)
        Me.lblEndRange.TabIndex = 30
        Me.lblEndRange.Text = "Dates To"
        Me.lblEndRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBeginRange
        '
        Me.lblBeginRange.Location = New System.Drawing.Point(8, 28)
        Me.lblBeginRange.Name = "lblBeginRange"
        Me.lblBeginRange.Size = New System.Drawing.Size(107, 13)
        Me.lblBeginRange.TabIndex = 29
        Me.lblBeginRange.Text = "Dates From"
        Me.lblBeginRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Location Code ="
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(11, 150)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(104, 13)
        Me.label3.TabIndex = 27
        Me.label3.Text = "Serial No. ="
        Me.label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Operator ID ="
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Reference ="
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(11, 297)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(104, 13)
        Me.lblAF4.TabIndex = 40
        Me.lblAF4.Text = "AF4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(11, 271)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(104, 13)
        Me.lblAF3.TabIndex = 39
        Me.lblAF3.Text = "AF3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(11, 245)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(104, 13)
        Me.lblAF2.TabIndex = 38
        Me.lblAF2.Text = "AF2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(11, 219)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(104, 13)
        Me.lblAF1.TabIndex = 37
        Me.lblAF1.Text = "AF1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAF4
        '
        Me.cbAF4.FormattingEnabled = True
        Me.cbAF4.Location = New System.Drawing.Point(121, 294)
        Me.cbAF4.Name = "cbAF4"
        Me.cbAF4.Size = New System.Drawing.Size(169, 21)
        Me.cbAF4.TabIndex = 13
        '
        'cbAF3
        '
        Me.cbAF3.FormattingEnabled = True
        Me.cbAF3.Location = New System.Drawing.Point(121, 268)
        Me.cbAF3.Name = "cbAF3"
        Me.cbAF3.Size = New System.Drawing.Size(169, 21)
        Me.cbAF3.TabIndex = 12
        '
        'cbAF2
        '
        Me.cbAF2.FormattingEnabled = True
        Me.cbAF2.Location = New System.Drawing.Point(121, 242)
        Me.cbAF2.Name = "cbAF2"
        Me.cbAF2.Size = New System.Drawing.Size(169, 21)
        Me.cbAF2.TabIndex = 11
        '
        'cbAF1
        '
        Me.cbAF1.FormattingEnabled = True
        Me.cbAF1.Location = New System.Drawing.Point(121, 216)
        Me.cbAF1.Name = "cbAF1"
        Me.cbAF1.Size = New System.Drawing.Size(169, 21)
        Me.cbAF1.TabIndex = 10
        '
        'cbLocation
        '
        Me.cbLocation.FormattingEnabled = True
        Me.cbLocation.Location = New System.Drawing.Point(121, 189)
        Me.cbLocation.Name = "cbLocation"
        Me.cbLocation.Size = New System.Drawing.Size(169, 21)
        Me.cbLocation.TabIndex = 9
        '
        'cbRef
        '
        Me.cbRef.FormattingEnabled = True
        Me.cbRef.Location = New System.Drawing.Point(121, 95)
        Me.cbRef.Name = "cbRef"
        Me.cbRef.Size = New System.Drawing.Size(169, 21)
        Me.cbRef.TabIndex = 6
        '
        'cbOpID
        '
        Me.cbOpID.FormattingEnabled = True
        Me.cbOpID.Location = New System.Drawing.Point(121, 121)
        Me.cbOpID.Name = "cbOpID"
        Me.cbOpID.Size = New System.Drawing.Size(169, 21)
        Me.cbOpID.TabIndex = 7
        '
        'cbSerialNo
        '
        Me.cbSerialNo.FormattingEnabled = True
        Me.cbSerialNo.Location = New System.Drawing.Point(121, 147)
        Me.cbSerialNo.Name = "cbSerialNo"
        Me.cbSerialNo.Size = New System.Drawing.Size(169, 21)
        Me.cbSerialNo.TabIndex = 8
        '
        'cbStatus
        '
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(121, 338)
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(169, 21)
        Me.cbStatus.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(11, 341)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Status Code ="
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmClearTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(369, 436)
        Me.Controls.Add(Me.cbStatus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbSerialNo)
        Me.Controls.Add(Me.cbOpID)
        Me.Controls.Add(Me.cbRef)
        Me.Controls.Add(Me.cbAF4)
        Me.Controls.Add(Me.cbAF3)
        Me.Controls.Add(Me.cbAF2)
        Me.Controls.Add(Me.cbAF1)
        Me.Controls.Add(Me.cbLocation)
        Me.Controls.Add(Me.lblAF4)
        Me.Controls.Add(Me.lblAF3)
        Me.Controls.Add(Me.lblAF2)
        Me.Controls.Add(Me.lblAF1)
        Me.Controls.Add(Me.btnClearFinishDTS)
        Me.Controls.Add(Me.btnClearStartDTS)
        Me.Controls.Add(Me.dtpFinishTime)
        Me.Controls.Add(Me.dtpStartTime)
        Me.Controls.Add(Me.dtpFinishDate)
        Me.Controls.Add(Me.dtpStartDate)
        Me.Controls.Add(Me.lblEndRange)
        Me.Controls.Add(Me.lblBeginRange)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClearTransactions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Clear..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClearFinishDTS As System.Windows.Forms.Button
    Friend WithEvents btnClearStartDTS As System.Windows.Forms.Button
    Friend WithEvents dtpFinishTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinishDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndRange As System.Windows.Forms.Label
    Friend WithEvents lblBeginRange As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents cbAF4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents cbRef As System.Windows.Forms.ComboBox
    Friend WithEvents cbOpID As System.Windows.Forms.ComboBox
    Friend WithEvents cbSerialNo As System.Windows.Forms.ComboBox
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
