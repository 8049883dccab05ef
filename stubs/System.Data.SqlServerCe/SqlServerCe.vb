' Stand-in for System.Data.SqlServerCe (SQL Server Compact, Windows only). It keeps the database
' in an SQLite file through Mono.Data.Sqlite, with the members BRAVONIA calls, and rewrites the
' T-SQL that the program's SQL uses where SQLite reads it otherwise.
Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine
        Private ReadOnly cs As String

        Public Sub New(ByVal connectionString As String)
            cs = connectionString
        End Sub

        ''' <summary>Creates the empty database file.</summary>
        Public Sub CreateDatabase()
            ' Opening an existing file does not fail here, so CreateDatabase also runs on a
            ' database that is already there, unlike SQL Server Compact, whose CreateDatabase
            ' throws when the file already exists.
            Using cn As New SqlCeConnection(cs)
                cn.Open()
            End Using
        End Sub
    End Class

    Public Class SqlCeConnection
        Inherits DbConnection

        Friend ReadOnly Inner As New SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>The Data Source path may use backslashes, which SQLite takes literally here.</summary>
        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(ByVal value As String)
                ' Every backslash in the whole connection string becomes '/', not only those in
                ' the Data Source path; SQL Server Compact does no such rewriting.
                If IO.Path.DirectorySeparatorChar = "/"c Then value = value.Replace("\", "/")
                Inner.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits DbCommand

        Friend ReadOnly Inner As New SqliteCommand
        Private cn As SqlCeConnection
        Private text As String = ""

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return text
            End Get
            Set(ByVal value As String)
                text = value
                Inner.CommandText = ToSqlite(value)
            End Set
        End Property

        Public Shadows Property Connection As SqlCeConnection
            Get
                Return cn
            End Get
            Set(ByVal value As SqlCeConnection)
                cn = value
                Inner.Connection = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return cn
            End Get
            Set(ByVal value As DbConnection)
                Connection = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As New SqlCeParameterCollection(Inner.Parameters)

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Inner.Transaction
            End Get
            Set(ByVal value As DbTransaction)
                Inner.Transaction = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(ByVal value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(ByVal value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
            Get
                Return Inner.DesignTimeVisible
            End Get
            Set(ByVal value As Boolean)
                Inner.DesignTimeVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return Inner.UpdatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                Inner.UpdatedRowSource = value
            End Set
        End Property

        Public Overrides Sub Cancel()
            Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            Inner.Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Inner.CreateParameter
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Try
                Return Inner.ExecuteNonQuery
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Try
                Return Inner.ExecuteScalar
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Try
                Return Inner.ExecuteReader(behavior)
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Private Shared ReadOnly DateTimeLiteral As New Regex("^(\d{4}-\d{2}-\d{2})\s+(\d{1,2}):(\d{2}):(\d{2})\s*([AP]M)?$", RegexOptions.IgnoreCase)

        ''' <summary>
        ''' Rewrites, outside the quoted literals: DATENAME(dw, x) into the English day name, and a
        ''' "+" beside a text literal into "||". A literal that is a date-time, such as
        ''' '2026-12-15  11:59:59 PM', becomes 'yyyy-MM-dd HH:mm:ss', as date-times are stored.
        ''' </summary>
        Friend Shared Function ToSqlite(ByVal sql As String) As String
            ' SQL Server finds a bare ORDER BY name in the select list first, SQLite in the joined
            ' tables: a name that the select list takes from one table (t.OPID) is qualified so.
            Dim order As Match = Regex.Match(sql, "^\s*SELECT\s+(.*?)\s+FROM\s.*\sORDER\s+BY\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If order.Success Then
                Dim items As String = order.Groups(1).Value
                sql = sql.Substring(0, order.Groups(2).Index) & Regex.Replace(order.Groups(2).Value, "(?<![\w.\]])\w+\b(?!\.)",
                    Function(n)
                        Dim q As Match = Regex.Match(items, "\b\w+\." & n.Value & "\b(?!\s+AS\b)", RegexOptions.IgnoreCase)
                        Return If(q.Success, q.Value, n.Value)
                    End Function)
            End If
            Dim parts As String() = Regex.Split(sql, "('(?:[^']|'')*')")
            For i As Integer = 0 To parts.Length - 1
                Dim p As String = parts(i)
                If p.StartsWith("'") Then
                    Dim m As Match = DateTimeLiteral.Match(p.Trim("'"c))
                    If m.Success Then
                        Dim h As Integer = CInt(m.Groups(2).Value) Mod 24
                        If m.Groups(5).Value.ToUpper = "AM" AndAlso h = 12 Then h = 0
                        If m.Groups(5).Value.ToUpper = "PM" AndAlso h < 12 Then h += 12
                        parts(i) = "'" & m.Groups(1).Value & " " & h.ToString("00") & ":" & m.Groups(3).Value & ":" & m.Groups(4).Value & "'"
                    End If
                Else
                    p = Regex.Replace(p, "DATENAME\s*\(\s*dw\s*,\s*([^)]+?)\s*\)", "(CASE strftime('%w', $1) WHEN '0' THEN 'Sunday' WHEN '1' THEN 'Monday' WHEN '2' THEN 'Tuesday' WHEN '3' THEN 'Wednesday' WHEN '4' THEN 'Thursday' WHEN '5' THEN 'Friday' ELSE 'Saturday' END)", RegexOptions.IgnoreCase)
                    If i > 0 Then p = Regex.Replace(p, "^\s*\+", " ||")
                    If i < parts.Length - 1 Then p = Regex.Replace(p, "\+\s*$", "|| ")
                    parts(i) = p
                End If
            Next
            Return String.Concat(parts)
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly Inner As SqliteParameterCollection

        Friend Sub New(ByVal inner As SqliteParameterCollection)
            Me.Inner = inner
        End Sub

        ''' <summary>
        ''' This collection has only AddWithValue, and it returns a plain DbParameter, where SQL
        ''' Server Compact's SqlCeParameterCollection is a full parameter collection whose
        ''' AddWithValue returns an SqlCeParameter.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As DbParameter
            Return Inner.AddWithValue(parameterName, value)
        End Function
    End Class

    Public Class SqlCeDataAdapter
        Inherits DbDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As SqlCeConnection)
            SelectCommand = New SqlCeCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As SqlCeCommand
            Get
                Return MyBase.SelectCommand
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

    Public Class SqlCeError
        Public ReadOnly Property NativeError As Integer

        Friend Sub New(ByVal nativeError As Integer)
            Me.NativeError = nativeError
        End Sub
    End Class

    Public Class SqlCeErrorCollection
        Inherits ObjectModel.ReadOnlyCollection(Of SqlCeError)

        Friend Sub New(ByVal errors As SqlCeError())
            MyBase.New(errors)
        End Sub
    End Class

    ''' <summary>
    ''' A broken unique index gives native error 25016, as SQL Server Compact reports a duplicate;
    ''' any other failure keeps SQLite's own error code.
    ''' </summary>
    Public Class SqlCeException
        Inherits DbException

        Public ReadOnly Property Errors As SqlCeErrorCollection

        Friend Sub New(ByVal ex As SqliteException)
            MyBase.New(If(ex.ErrorCode = SQLiteErrorCode.Constraint AndAlso ex.Message.Contains("UNIQUE"), "A duplicate value cannot be inserted into a unique index. [ " & ex.Message & " ]", ex.Message), ex)
            Errors = New SqlCeErrorCollection({New SqlCeError(If(Message.StartsWith("A duplicate"), 25016, CInt(ex.ErrorCode)))})
        End Sub
    End Class

End Namespace
