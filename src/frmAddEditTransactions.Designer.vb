<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditTransactions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditTransactions))
        Me.tbReference = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbOperatorID = New System.Windows.Forms.TextBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.label3 = New System.Windows.Forms.Label
        Me.tbSerialNo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbLocationCode = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker
        Me.dtpFinishDate = New System.Windows.Forms.DateTimePicker
        Me.tbElapsed = New System.Windows.Forms.TextBox
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker
        Me.dtpFinishTime = New System.Windows.Forms.DateTimePicker
        Me.btnClearStartDTS = New System.Windows.Forms.Button
        Me.btnClearFinishDTS = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.tbStatusCode = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'tbReference
        '
        Me.tbReference.Location = New System.Drawing.Point(126, 31)
        Me.tbReference.MaxLength = 50
        Me.tbReference.Name = "tbReference"
        Me.tbReference.Size = New System.Drawing.Size(169, 20)
        Me.tbReference.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Reference"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Operator ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbOperatorID
        '
        Me.tbOperatorID.Location = New System.Drawing.Point(126, 57)
        Me.tbOperatorID.MaxLength = 100
        Me.tbOperatorID.Name = "tbOperatorID"
        Me.tbOperatorID.Size = New System.Drawing.Size(169, 20)
        Me.tbOperatorID.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(159, 272)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(93, 33)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(258, 272)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 33)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(12, 86)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(108, 13)
        Me.label3.TabIndex = 7
        Me.label3.Text = "Serial No."
        Me.label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbSerialNo
        '
        Me.tbSerialNo.Location = New System.Drawing.Point(126, 83)
        Me.tbSerialNo.MaxLength = 50
        Me.tbSerialNo.Name = "tbSerialNo"
        Me.tbSerialNo.Size = New System.Drawing.Size(169, 20)
        Me.tbSerialNo.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Location Code"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbLocationCode
        '
        Me.tbLocationCode.Location = New System.Drawing.Point(126, 109)
        Me.tbLocationCode.MaxLength = 50
        Me.tbLocationCode.Name = "tbLocationCode"
        Me.tbLocationCode.Size = New System.Drawing.Size(169, 20)
        Me.tbLocationCode.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Start DTS"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 194)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Finish DTS"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 220)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(108, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Elapsed"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = ""
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(126, 165)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpStartDate.TabIndex = 5
        '
        'dtpFinishDate
        '
        Me.dtpFinishDate.CustomFormat = ""
        Me.dtpFinishDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFinishDate.Location = New System.Drawing.Point(126, 191)
        Me.dtpFinishDate.Name = "dtpFinishDate"
        Me.dtpFinishDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpFinishDate.TabIndex = 8
        '
        'tbElapsed
        '
        Me.tbElapsed.Cursor = System.Windows.Forms.Cursors.No
        Me.tbElapsed.Enabled = False
        Me.tbElapsed.Location = New System.Drawing.Point(126, 217)
        Me.tbElapsed.MaxLength = 50
        Me.tbElapsed.Name = "tbElapsed"
        Me.tbElapsed.Size = New System.Drawing.Size(169, 20)
        Me.tbElapsed.TabIndex = 11
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = ""
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartTime.Location = New System.Drawing.Point(226, 165)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(69, 20)
        Me.dtpStartTime.TabIndex = 6
        '
        'dtpFinishTime
        '
        Me.dtpFinishTime.CustomFormat = ""
        Me.dtpFinishTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFinishTime.Location = New System.Drawing.Point(226, 191)
        Me.dtpFinishTime.Name = "dtpFinishTime"
        Me.dtpFinishTime.ShowUpDown = True
        Me.dtpFinishTime.Size = New System.Drawing.Size(69, 20)
        Me.dtpFinishTime.TabIndex = 9
        '
        'btnClearStartDTS
        '
        Me.btnClearStartDTS.Location = New System.Drawing.Point(301, 165)
        Me.btnClearStartDTS.Name = "btnClearStartDTS"
        Me.btnClearStartDTS.Size = New System.Drawing.Size(50, 20)
        Me.btnClearStartDTS.TabIndex = 7
        Me.btnClearStartDTS.Text = "Clear"
        Me.btnClearStartDTS.UseVisualStyleBackColor = True
        '
        'btnClearFinishDTS
        '
        Me.btnClearFinishDTS.Location = New System.Drawing.Point(301, 191)
        Me.btnClearFinishDTS.Name = "btnClearFinishDTS"
        Me.btnClearFinishDTS.Size = New System.Drawing.Size(50, 20)
        Me.btnClearFinishDTS.TabIndex = 10
        Me.btnClearFinishDTS.Text = "Clear"
        Me.btnClearFinishDTS.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Status Code"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbStatusCode
        '
        Me.tbStatusCode.Location = New System.Drawing.Point(126, 135)
        Me.tbStatusCode.MaxLength = 50
        Me.tbStatusCode.Name = "tbStatusCode"
        Me.tbStatusCode.Size = New System.Drawing.Size(169, 20)
        Me.tbStatusCode.TabIndex = 4
        '
        'frmAddEditTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 323)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tbStatusCode)
        Me.Controls.Add(Me.btnClearFinishDTS)
        Me.Controls.Add(Me.btnClearStartDTS)
        Me.Controls.Add(Me.dtpFinishTime)
        Me.Controls.Add(Me.dtpStartTime)
        Me.Controls.Add(Me.tbElapsed)
        Me.Controls.Add(Me.dtpFinishDate)
        Me.Controls.Add(Me.dtpStartDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbLocationCode)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.tbSerialNo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbOperatorID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbReference)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddEditTransactions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add / Edit Transaction"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbReference As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbOperatorID As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents tbSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbLocationCode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinishDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbElapsed As System.Windows.Forms.TextBox
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFinishTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnClearStartDTS As System.Windows.Forms.Button
    Friend WithEvents btnClearFinishDTS As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbStatusCode As System.Windows.Forms.TextBox
End Class
