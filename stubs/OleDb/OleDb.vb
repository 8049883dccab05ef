' Stand-in for System.Data.OleDb with the Jet provider writing an Excel 97 (.xls) workbook, which
' Mono does not have (its OleDb throws "not implemented"). It carries out the CREATE TABLE and
' INSERT ... VALUES (?, ...) that Export.vb sends, with NPOI, and writes the file on Close.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String
        Friend Book As NPOI.HSSF.UserModel.HSSFWorkbook
        ''' <summary>The columns created as double, as "sheet|column".</summary>
        Friend ReadOnly Doubles As New HashSet(Of String)
        Private file As String

        ''' <summary>Starts a new workbook, written to the file named by Data Source on Close.</summary>
        Public Sub Open()
            Dim cs As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            file = cs("Data Source")
            Book = New NPOI.HSSF.UserModel.HSSFWorkbook
        End Sub

        ''' <summary>Writes the workbook out.</summary>
        Public Sub Close()
            If Book Is Nothing Then Exit Sub
            Using s As IO.Stream = IO.File.Create(file)
                Book.Write(s)
            End Using
            Book = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        ''' <summary>Parameters bind by position, as "?" does; the name is not used.</summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection
        Private ReadOnly cn As OleDbConnection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            cn = connection
        End Sub

        ''' <summary>
        ''' CREATE TABLE t (cols) makes sheet t with the column names as its header row; a column
        ''' typed double takes numbers. INSERT INTO t (cols) VALUES (?, ...) adds a row with each
        ''' parameter under its column.
        ''' </summary>
        Public Function ExecuteNonQuery() As Integer
            Dim m = Text.RegularExpressions.Regex.Match(CommandText, "^\s*(CREATE TABLE|INSERT INTO)\s+\[?(\w+)\]?\s*\((.*?)\)\s*(VALUES|$)", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
            If Not m.Success Then Throw New NotSupportedException(CommandText)
            Dim cols = m.Groups(3).Value.Split(","c).Select(Function(c) c.Trim.Split({" "c}, 2)).ToList
            If m.Groups(1).Value.ToUpper = "CREATE TABLE" Then
                Dim sheet = cn.Book.CreateSheet(m.Groups(2).Value)
                Dim header = sheet.CreateRow(0)
                For i As Integer = 0 To cols.Count - 1
                    header.CreateCell(i).SetCellValue(cols(i)(0).Trim("["c, "]"c))
                    If cols(i)(1).Trim.ToLower = "double" Then cn.Doubles.Add(sheet.SheetName & "|" & i)
                Next
                Return 0
            End If
            Dim ws = cn.Book.GetSheet(m.Groups(2).Value)
            Dim names = ws.GetRow(0).Cells.Select(Function(c) c.StringCellValue).ToList
            Dim row = ws.CreateRow(ws.LastRowNum + 1)
            For i As Integer = 0 To cols.Count - 1
                Dim col = names.IndexOf(cols(i)(0).Trim("["c, "]"c))
                Dim v = Parameters(i)
                If IsDBNull(v) Then Continue For
                If cn.Doubles.Contains(ws.SheetName & "|" & col) Then
                    row.CreateCell(col).SetCellValue(CDbl(v))
                Else
                    row.CreateCell(col).SetCellValue(v.ToString)
                End If
            Next
            Return 1
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
