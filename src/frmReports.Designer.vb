<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.cbReportType = New System.Windows.Forms.ComboBox
        Me.gb1 = New System.Windows.Forms.GroupBox
        Me.cbExcludeWeekends = New System.Windows.Forms.CheckBox
        Me.lblStatusCode = New System.Windows.Forms.Label
        Me.cbStatus = New System.Windows.Forms.ComboBox
        Me.lvRoutes = New System.Windows.Forms.ListView
        Me.lblRoutes = New System.Windows.Forms.Label
        Me.cbTeam = New System.Windows.Forms.ComboBox
        Me.lblTeam = New System.Windows.Forms.Label
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.lblLocationCode = New System.Windows.Forms.Label
        Me.cbLocation = New System.Windows.Forms.ComboBox
        Me.cbSerialNo = New System.Windows.Forms.ComboBox
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.cbOPID = New System.Windows.Forms.ComboBox
        Me.lblOPID = New System.Windows.Forms.Label
        Me.lblAF1 = New System.Windows.Forms.Label
        Me.cbRef = New System.Windows.Forms.ComboBox
        Me.lblRefNo = New System.Windows.Forms.Label
        Me.lblAF4 = New System.Windows.Forms.Label
        Me.lblAF3 = New System.Windows.Forms.Label
        Me.lblAF2 = New System.Windows.Forms.Label
        Me.cbAF4 = New System.Windows.Forms.ComboBox
        Me.cbAF3 = New System.Windows.Forms.ComboBox
        Me.cbAF2 = New System.Windows.Forms.ComboBox
        Me.cbAF1 = New System.Windows.Forms.ComboBox
        Me.btnRunReport = New System.Windows.Forms.Button
        Me.btnClearSelection = New System.Windows.Forms.Button
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(215, 14)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(288, 29)
        Me.lblTitle.TabIndex = 89
        Me.lblTitle.Text = "Select Report"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbReportType
        '
        Me.cbReportType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cbReportType.DropDownHeight = 200
        Me.cbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbReportType.FormattingEnabled = True
        Me.cbReportType.IntegralHeight = False
        Me.cbReportType.Location = New System.Drawing.Point(141, 46)
        Me.cbReportType.MaxLength = 30
        Me.cbReportType.Name = "cbReportType"
        Me.cbReportType.Size = New System.Drawing.Size(437, 21)
        Me.cbReportType.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.cbExcludeWeekends)
        Me.gb1.Controls.Add(Me.lblStatusCode)
        Me.gb1.Controls.Add(Me.cbStatus)
        Me.gb1.Controls.Add(Me.lvRoutes)
        Me.gb1.Controls.Add(Me.lblRoutes)
        Me.gb1.Controls.Add(Me.cbTeam)
        Me.gb1.Controls.Add(Me.lblTeam)
        Me.gb1.Controls.Add(Me.dtpEnd)
        Me.gb1.Controls.Add(Me.dtpStart)
        Me.gb1.Controls.Add(Me.lblEnd)
        Me.gb1.Controls.Add(Me.lblStart)
        Me.gb1.Controls.Add(Me.lblLocationCode)
        Me.gb1.Controls.Add(Me.cbLocation)
        Me.gb1.Controls.Add(Me.cbSerialNo)
        Me.gb1.Controls.Add(Me.lblSerialNo)
        Me.gb1.Controls.Add(Me.cbOPID)
        Me.gb1.Controls.Add(Me.lblOPID)
        Me.gb1.Controls.Add(Me.lblAF1)
        Me.gb1.Controls.Add(Me.cbRef)
        Me.gb1.Controls.Add(Me.lblRefNo)
        Me.gb1.Controls.Add(Me.lblAF4)
        Me.gb1.Controls.Add(Me.lblAF3)
        Me.gb1.Controls.Add(Me.lblAF2)
        Me.gb1.Controls.Add(Me.cbAF4)
        Me.gb1.Controls.Add(Me.cbAF3)
        Me.gb1.Controls.Add(Me.cbAF2)
        Me.gb1.Controls.Add(Me.cbAF1)
        Me.gb1.Location = New System.Drawing.Point(12, 82)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(694, 417)
        Me.gb1.TabIndex = 90
        Me.gb1.TabStop = False
        '
        'cbExcludeWeekends
        '
        Me.cbExcludeWeekends.AutoSize = True
        Me.cbExcludeWeekends.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbExcludeWeekends.Location = New System.Drawing.Point(10, 383)
        Me.cbExcludeWeekends.Name = "cbExcludeWeekends"
        Me.cbExcludeWeekends.Size = New System.Drawing.Size(116, 17)
        Me.cbExcludeWeekends.TabIndex = 14
        Me.cbExcludeWeekends.Text = "Exclude weekends"
        Me.cbExcludeWeekends.UseVisualStyleBackColor = True
        '
        'lblStatusCode
        '
        Me.lblStatusCode.AutoSize = True
        Me.lblStatusCode.Location = New System.Drawing.Point(41, 306)
        Me.lblStatusCode.Name = "lblStatusCode"
        Me.lblStatusCode.Size = New System.Drawing.Size(65, 13)
        Me.lblStatusCode.TabIndex = 120
        Me.lblStatusCode.Text = "Status Code"
        Me.lblStatusCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbStatus
        '
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(112, 303)
        Me.cbStatus.MaxLength = 30
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(220, 21)
        Me.cbStatus.TabIndex = 11
        '
        'lvRoutes
        '
        Me.lvRoutes.CheckBoxes = True
        Me.lvRoutes.FullRowSelect = True
        Me.lvRoutes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvRoutes.Location = New System.Drawing.Point(459, 113)
        Me.lvRoutes.Name = "lvRoutes"
        Me.lvRoutes.Size = New System.Drawing.Size(220, 173)
        Me.lvRoutes.TabIndex = 6
        Me.lvRoutes.UseCompatibleStateImageBehavior = False
        Me.lvRoutes.View = System.Windows.Forms.View.Details
        '
        'lblRoutes
        '
        Me.lblRoutes.AutoSize = True
        Me.lblRoutes.Location = New System.Drawing.Point(412, 116)
        Me.lblRoutes.Name = "lblRoutes"
        Me.lblRoutes.Size = New System.Drawing.Size(41, 13)
        Me.lblRoutes.TabIndex = 118
        Me.lblRoutes.Text = "Routes"
        Me.lblRoutes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbTeam
        '
        Me.cbTeam.FormattingEnabled = True
        Me.cbTeam.Location = New System.Drawing.Point(459, 37)
        Me.cbTeam.MaxLength = 30
        Me.cbTeam.Name = "cbTeam"
        Me.cbTeam.Size = New System.Drawing.Size(220, 21)
        Me.cbTeam.TabIndex = 2
        '
        'lblTeam
        '
        Me.lblTeam.AutoSize = True
        Me.lblTeam.Location = New System.Drawing.Point(419, 40)
        Me.lblTeam.Name = "lblTeam"
        Me.lblTeam.Size = New System.Drawing.Size(34, 13)
        Me.lblTeam.TabIndex = 116
        Me.lblTeam.Text = "Team"
        Me.lblTeam.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpEnd
        '
        Me.dtpEnd.Checked = False
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(459, 352)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.ShowCheckBox = True
        Me.dtpEnd.Size = New System.Drawing.Size(165, 20)
        Me.dtpEnd.TabIndex = 13
        '
        'dtpStart
        '
        Me.dtpStart.Checked = False
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStart.Location = New System.Drawing.Point(112, 352)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.ShowCheckBox = True
        Me.dtpStart.Size = New System.Drawing.Size(165, 20)
        Me.dtpStart.TabIndex = 12
        Me.dtpStart.Value = New Date(2009, 9, 16, 0, 0, 0, 0)
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(401, 356)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(52, 13)
        Me.lblEnd.TabIndex = 114
        Me.lblEnd.Text = "End Date"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(51, 356)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(55, 13)
        Me.lblStart.TabIndex = 113
        Me.lblStart.Text = "Start Date"
        '
        'lblLocationCode
        '
        Me.lblLocationCode.AutoSize = True
        Me.lblLocationCode.Location = New System.Drawing.Point(30, 116)
        Me.lblLocationCode.Name = "lblLocationCode"
        Me.lblLocationCode.Size = New System.Drawing.Size(76, 13)
        Me.lblLocationCode.TabIndex = 110
        Me.lblLocationCode.Text = "Location Code"
        Me.lblLocationCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbLocation
        '
        Me.cbLocation.FormattingEnabled = True
        Me.cbLocation.Location = New System.Drawing.Point(112, 113)
        Me.cbLocation.MaxLength = 30
        Me.cbLocation.Name = "cbLocation"
        Me.cbLocation.Size = New System.Drawing.Size(220, 21)
        Me.cbLocation.TabIndex = 5
        '
        'cbSerialNo
        '
        Me.cbSerialNo.FormattingEnabled = True
        Me.cbSerialNo.Location = New System.Drawing.Point(459, 75)
        Me.cbSerialNo.MaxLength = 30
        Me.cbSerialNo.Name = "cbSerialNo"
        Me.cbSerialNo.Size = New System.Drawing.Size(220, 21)
        Me.cbSerialNo.TabIndex = 4
        '
        'lblSerialNo
        '
        Me.lblSerialNo.AutoSize = True
        Me.lblSerialNo.Location = New System.Drawing.Point(400, 78)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(53, 13)
        Me.lblSerialNo.TabIndex = 108
        Me.lblSerialNo.Text = "Serial No."
        Me.lblSerialNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbOPID
        '
        Me.cbOPID.FormattingEnabled = True
        Me.cbOPID.Location = New System.Drawing.Point(112, 75)
        Me.cbOPID.MaxLength = 30
        Me.cbOPID.Name = "cbOPID"
        Me.cbOPID.Size = New System.Drawing.Size(220, 21)
        Me.cbOPID.TabIndex = 3
        '
        'lblOPID
        '
        Me.lblOPID.AutoSize = True
        Me.lblOPID.Location = New System.Drawing.Point(44, 78)
        Me.lblOPID.Name = "lblOPID"
        Me.lblOPID.Size = New System.Drawing.Size(62, 13)
        Me.lblOPID.TabIndex = 107
        Me.lblOPID.Text = "Operator ID"
        Me.lblOPID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(8, 154)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(98, 13)
        Me.lblAF1.TabIndex = 102
        Me.lblAF1.Text = "Additional Field 1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbRef
        '
        Me.cbRef.FormattingEnabled = True
        Me.cbRef.Location = New System.Drawing.Point(112, 37)
        Me.cbRef.MaxLength = 30
        Me.cbRef.Name = "cbRef"
        Me.cbRef.Size = New System.Drawing.Size(220, 21)
        Me.cbRef.TabIndex = 1
        '
        'lblRefNo
        '
        Me.lblRefNo.AutoSize = True
        Me.lblRefNo.Location = New System.Drawing.Point(29, 40)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(77, 13)
        Me.lblRefNo.TabIndex = 106
        Me.lblRefNo.Text = "Reference No."
        Me.lblRefNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(11, 268)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(95, 13)
        Me.lblAF4.TabIndex = 105
        Me.lblAF4.Text = "Additional Field 4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(11, 230)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(95, 13)
        Me.lblAF3.TabIndex = 104
        Me.lblAF3.Text = "Additional Field 3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(11, 192)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(95, 13)
        Me.lblAF2.TabIndex = 103
        Me.lblAF2.Text = "Additional Field 2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAF4
        '
        Me.cbAF4.FormattingEnabled = True
        Me.cbAF4.Location = New System.Drawing.Point(112, 265)
        Me.cbAF4.MaxLength = 30
        Me.cbAF4.Name = "cbAF4"
        Me.cbAF4.Size = New System.Drawing.Size(220, 21)
        Me.cbAF4.TabIndex = 10
        '
        'cbAF3
        '
        Me.cbAF3.FormattingEnabled = True
        Me.cbAF3.Location = New System.Drawing.Point(112, 227)
        Me.cbAF3.MaxLength = 30
        Me.cbAF3.Name = "cbAF3"
        Me.cbAF3.Size = New System.Drawing.Size(220, 21)
        Me.cbAF3.TabIndex = 9
        '
        'cbAF2
        '
        Me.cbAF2.FormattingEnabled = True
        Me.cbAF2.Location = New System.Drawing.Point(112, 189)
        Me.cbAF2.MaxLength = 30
        Me.cbAF2.Name = "cbAF2"
        Me.cbAF2.Size = New System.Drawing.Size(220, 21)
        Me.cbAF2.TabIndex = 8
        '
        'cbAF1
        '
        Me.cbAF1.FormattingEnabled = True
        Me.cbAF1.Location = New System.Drawing.Point(112, 151)
        Me.cbAF1.MaxLength = 30
        Me.cbAF1.Name = "cbAF1"
        Me.cbAF1.Size = New System.Drawing.Size(220, 21)
        Me.cbAF1.TabIndex = 7
        '
        'btnRunReport
        '
        Me.btnRunReport.Location = New System.Drawing.Point(230, 517)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(114, 51)
        Me.btnRunReport.TabIndex = 14
        Me.btnRunReport.Text = "Run Report"
        Me.btnRunReport.UseVisualStyleBackColor = True
        '
        'btnClearSelection
        '
        Me.btnClearSelection.Location = New System.Drawing.Point(373, 517)
        Me.btnClearSelection.Name = "btnClearSelection"
        Me.btnClearSelection.Size = New System.Drawing.Size(114, 51)
        Me.btnClearSelection.TabIndex = 15
        Me.btnClearSelection.Text = "Clear Selection"
        Me.btnClearSelection.UseVisualStyleBackColor = True
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(719, 580)
        Me.Controls.Add(Me.btnRunReport)
        Me.Controls.Add(Me.btnClearSelection)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.cbReportType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReports"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reports"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cbReportType As System.Windows.Forms.ComboBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRunReport As System.Windows.Forms.Button
    Friend WithEvents btnClearSelection As System.Windows.Forms.Button
    Friend WithEvents lblLocationCode As System.Windows.Forms.Label
    Friend WithEvents cbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents cbSerialNo As System.Windows.Forms.ComboBox
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents cbOPID As System.Windows.Forms.ComboBox
    Friend WithEvents lblOPID As System.Windows.Forms.Label
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents cbRef As System.Windows.Forms.ComboBox
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents cbAF4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF1 As System.Windows.Forms.ComboBox
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents cbTeam As System.Windows.Forms.ComboBox
    Friend WithEvents lblTeam As System.Windows.Forms.Label
    Friend WithEvents lblRoutes As System.Windows.Forms.Label
    Friend WithEvents lvRoutes As System.Windows.Forms.ListView
    Friend WithEvents lblStatusCode As System.Windows.Forms.Label
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cbExcludeWeekends As System.Windows.Forms.CheckBox
End Class
