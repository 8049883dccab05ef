' Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports, a report renderer, not to
' be had here): a report is its layout (the data table it reads and the text objects of each
' section), read from the report's own embedded .rpt resource, plus the rows handed to it.
'
' Layout (.rpt) lines: "Table: name" names a data table; "Section: txtA, txtB = Column" lists a
' section's text objects, "= Column" making a text object the heading of that data column.
' Blank lines and lines starting with ' are skipped.

Namespace CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private _database As Database
        Private _definition As ReportDefinition

        Public ReadOnly Property Database() As Database
            Get
                If _database Is Nothing Then LoadLayout()
                Return _database
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                If _definition Is Nothing Then LoadLayout()
                Return _definition
            End Get
        End Property

        ''' <summary>The layout text; a plain document has none.</summary>
        Protected Overridable Function OpenLayout() As IO.Stream
            Return Nothing
        End Function

        Private Sub LoadLayout()
            _database = New Database
            _definition = New ReportDefinition
            Dim stream As IO.Stream = OpenLayout()
            If stream Is Nothing Then Exit Sub
            Using reader As New IO.StreamReader(stream)
                Do While reader.Peek >= 0
                    Dim line As String = reader.ReadLine.Trim
                    If line = "" OrElse line.StartsWith("'") Then Continue Do
                    Dim key As String = line.Split(":"c)(0).Trim
                    Dim rest As String = line.Substring(line.IndexOf(":"c) + 1)
                    If key = "Table" Then
                        _database.Tables.Add(New Table(rest.Trim))
                    Else
                        For Each item As String In rest.Split(","c)
                            If item.Trim = "" Then Continue For
                            Dim parts() As String = item.Split("="c)
                            _definition.ReportObjects.Add(New TextObject(parts(0).Trim, If(parts.Length > 1, parts(1).Trim, Nothing)))
                        Next
                        _definition.Sections.Add(New Section)
                    End If
                Loop
            End Using
        End Sub
    End Class

    ''' <summary>A report compiled into the program: its layout is the embedded resource named
    ''' ResourceName, beside the report class.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName() As String

        Protected Overrides Function OpenLayout() As IO.Stream
            Dim stream As IO.Stream = Me.GetType.Assembly.GetManifestResourceStream(Me.GetType, ResourceName)
            If stream Is Nothing Then Throw New IO.FileNotFoundException("Report resource not found: " & ResourceName)
            Return stream
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables() As New Tables
    End Class

    Public Class Tables
        Inherits List(Of Table)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Table
            Get
                Dim found As Table = Me.Find(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New ArgumentException("The report has no table named " & name)
                Return found
            End Get
        End Property
    End Class

    Public Class Table
        Public ReadOnly Property Name() As String
        ''' <summary>The rows the report shows.</summary>
        Friend Property Data() As DataTable

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>A DataTable, or a DataSet holding a table of this table's name.</summary>
        Public Sub SetDataSource(ByVal val As Object)
            If TypeOf val Is DataSet Then
                Data = DirectCast(val, DataSet).Tables(Name)
                If Data Is Nothing Then Throw New ArgumentException("The data set has no table named " & Name)
            Else
                Data = DirectCast(val, DataTable)
            End If
        End Sub
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections() As New List(Of Section)
        Public ReadOnly Property ReportObjects() As New ReportObjects
    End Class

    Public Class Section
    End Class

    Public Class ReportObjects
        Inherits List(Of ReportObject)

        ''' <summary>The object of that name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                Return Me.Find(Function(o) String.Equals(o.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class ReportObject
        Public ReadOnly Property Name() As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class TextObject
        Inherits ReportObject

        Public Property Text() As String = ""
        ''' <summary>The data column this text heads, or Nothing.</summary>
        Friend ReadOnly Property HeadsColumn() As String

        Public Sub New(ByVal name As String, ByVal headsColumn As String)
            MyBase.New(name)
            Me.HeadsColumn = headsColumn
        End Sub
    End Class

End Namespace
