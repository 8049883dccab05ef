' Stand-in for CrystalDecisions.Windows.Forms (Crystal Reports, a report renderer, not to be had
' here): the report viewer control. It shows the report's text objects above a grid of the rows
' handed to the report; a text object that heads a column names that column. The zoom box scales
' the grid's text; Zoom(1) (page width) and Zoom(2) (whole page) show it at 100%.

Namespace Windows.Forms

    Public Class ZoomEventArgs
        Inherits EventArgs

        Public ReadOnly Property NewZoomFactor() As Integer

        Public Sub New(ByVal newZoomFactor As Integer)
            Me.NewZoomFactor = newZoomFactor
        End Sub
    End Class

    Public Class CrystalReportViewer
        Inherits UserControl

        Public Event ViewZoom(ByVal source As Object, ByVal e As ZoomEventArgs)

        ' Settings the project makes; this viewer has no such buttons, views or formulas.
        Public Property ActiveViewIndex() As Integer
        Public Property DisplayGroupTree() As Boolean
        Public Property SelectionFormula() As String
        Public Property ViewTimeSelectionFormula() As String
        Public Property ShowRefreshButton() As Boolean
        Public Property ShowCloseButton() As Boolean
        Public Property ShowGroupTreeButton() As Boolean
        Public Property EnableDrillDown() As Boolean

        Private ReadOnly zoomBox As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly texts As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
        Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
        Private ReadOnly zoomLevels() As Integer = {1, 2, 50, 75, 100, 150, 200}
        Private _zoom As Integer = 100
        Private _reportSource As Object

        Public Sub New()
            zoomBox.Items.AddRange(New Object() {"Page Width", "Whole Page", "50%", "75%", "100%", "150%", "200%"})
            zoomBox.SelectedIndex = 4
            AddHandler zoomBox.SelectedIndexChanged, Sub() Zoom(zoomLevels(zoomBox.SelectedIndex))
            AddHandler grid.DataBindingComplete, AddressOf NameColumns
            Padding = New Padding(4)
            Controls.Add(grid)
            Controls.Add(texts)
            Controls.Add(New ToolStrip(New ToolStripItem() {zoomBox}))
        End Sub

        ''' <summary>The report to show (a ReportDocument).</summary>
        Public Property ReportSource() As Object
            Get
                Return _reportSource
            End Get
            Set(ByVal value As Object)
                _reportSource = value
                texts.Controls.Clear()
                grid.DataSource = Nothing
                Dim report As CrystalReports.Engine.ReportDocument = TryCast(value, CrystalReports.Engine.ReportDocument)
                If report Is Nothing Then Exit Property
                For Each obj As CrystalReports.Engine.TextObject In report.ReportDefinition.ReportObjects.OfType(Of CrystalReports.Engine.TextObject)()
                    If obj.HeadsColumn Is Nothing Then texts.Controls.Add(New Label With {.Name = obj.Name, .Text = obj.Text, .AutoSize = True})
                Next
                If texts.Controls.Count > 0 Then texts.Controls(0).Font = New Font(Font.FontFamily, Font.Size * 1.5F, FontStyle.Bold)
                If report.Database.Tables.Count > 0 Then grid.DataSource = report.Database.Tables(0).Data
            End Set
        End Property

        Private Sub NameColumns(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs)
            Dim report As CrystalReports.Engine.ReportDocument = TryCast(_reportSource, CrystalReports.Engine.ReportDocument)
            If report Is Nothing Then Exit Sub
            For Each obj As CrystalReports.Engine.TextObject In report.ReportDefinition.ReportObjects.OfType(Of CrystalReports.Engine.TextObject)()
                If obj.HeadsColumn IsNot Nothing AndAlso grid.Columns.Contains(obj.HeadsColumn) Then grid.Columns(obj.HeadsColumn).HeaderText = obj.Text
            Next
        End Sub

        ''' <summary>1 = page width, 2 = whole page, otherwise a percentage. ViewZoom is raised when
        ''' the zoom changes.</summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
            If zoomLevel = _zoom Then Exit Sub
            _zoom = zoomLevel
            Dim percent As Integer = If(zoomLevel <= 2, 100, zoomLevel)
            grid.Font = New Font(Font.FontFamily, Font.Size * percent / 100)
            If Array.IndexOf(zoomLevels, zoomLevel) >= 0 Then zoomBox.SelectedIndex = Array.IndexOf(zoomLevels, zoomLevel)
            RaiseEvent ViewZoom(Me, New ZoomEventArgs(zoomLevel))
        End Sub
    End Class

End Namespace
