Module DBStuff

    Public cn_SQLCE As SqlCe.SqlCeConnection
    Public cn_SQL As SqlClient.SqlConnection

    ''' <summary>
    ''' The tables as the program's SQL names them. IDX is a GUID kept as text, and a second OPID,
    ''' LocationCode or StatusCode is refused by its unique index (native error 25016).
    ''' </summary>
    Private ReadOnly Schema As String() = {
        "CREATE TABLE XLink ([IDX] nvarchar(36) NOT NULL PRIMARY KEY, OPID nvarchar(50) NOT NULL UNIQUE, Name nvarchar(100), Team nvarchar(50), SerialNo nvarchar(50))",
        "CREATE TABLE Locations ([IDX] nvarchar(36) NOT NULL PRIMARY KEY, LocationCode nvarchar(50) NOT NULL UNIQUE, Description nvarchar(100), AF1 nvarchar(100), AF2 nvarchar(100), AF3 nvarchar(100), AF4 nvarchar(100))",
        "CREATE TABLE Routes ([IDX] nvarchar(36) NOT NULL PRIMARY KEY, RouteCode nvarchar(50) NOT NULL, Description nvarchar(100), LocationCode nvarchar(50), RouteOrder int NOT NULL)",
        "CREATE TABLE Status ([IDX] nvarchar(36) NOT NULL PRIMARY KEY, StatusCode nvarchar(50) NOT NULL UNIQUE, Description nvarchar(100))",
        "CREATE TABLE Transactions ([IDX] nvarchar(36) NOT NULL PRIMARY KEY, Reference nvarchar(100), OPID nvarchar(50), SerialNo nvarchar(50), LocationCode nvarchar(50), StatusCode nvarchar(50), StartDTS datetime, FinishDTS datetime, Elapsed int NOT NULL DEFAULT 0, ManualEntry bit NOT NULL DEFAULT 0, ManualEdit bit NOT NULL DEFAULT 0)"}

    ''' <summary>
    ''' Opens the connection of the configured server type, if it is not open yet. The SQL CE
    ''' database file in the work folder is created with its tables when it is missing.
    ''' </summary>
    Public Function OpenDB() As Boolean
        Try
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    If cn_SQLCE Is Nothing Then
                        Dim file As String = WorkPath() & "\" & My.Application.Info.AssemblyName & ".sdf"
                        Dim cs As String = "Data Source=" & file
                        Dim create As Boolean = Not IO.File.Exists(file)
                        If create Then
                            CreateFileWorkspace()
                            Call New SqlCe.SqlCeEngine(cs).CreateDatabase()
                        End If
                        cn_SQLCE = New SqlCe.SqlCeConnection(cs)
                        cn_SQLCE.Open()
                        If create Then
                            For Each q As String In Schema
                                Execute(q)
                            Next
                        End If
                    End If
                    If cn_SQLCE.State <> ConnectionState.Open Then cn_SQLCE.Open()
                Case ServerTypes.DBENGINE
                    If cn_SQL Is Nothing Then cn_SQL = New SqlClient.SqlConnection(config.SQLConnectionString)
                    If cn_SQL.State <> ConnectionState.Open Then cn_SQL.Open()
            End Select
            Return True
        Catch ex As Exception
            MsgBox("Cannot open the database!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Database error")
            CloseDB()
            Return False
        End Try
    End Function

    Public Sub CloseDB()
        Try
            If cn_SQLCE IsNot Nothing Then cn_SQLCE.Dispose()
            If cn_SQL IsNot Nothing Then cn_SQL.Dispose()
        Catch ex As Exception
        End Try
        cn_SQLCE = Nothing
        cn_SQL = Nothing
    End Sub

    ''' <summary>
    ''' Creates on SQL Server whichever of the tables is missing.
    ''' </summary>
    Public Sub UpdateDBStructure()
        For Each q As String In Schema
            Execute("IF OBJECT_ID('" & q.Split(" "c)(2) & "') IS NULL " & q)
        Next
    End Sub

    ''' <summary>
    ''' A command on the open connection of the configured server type, with the values as its
    ''' parameters @p0, @p1... Nothing is sent as NULL.
    ''' </summary>
    Private Function NewCommand(ByVal sql As String, ByVal values As Object()) As System.Data.Common.DbCommand
        Dim cm As System.Data.Common.DbCommand
        If config.ServerType = ServerTypes.DBENGINE Then
            cm = New SqlClient.SqlCommand(sql, cn_SQL)
        Else
            cm = New SqlCe.SqlCeCommand(sql, cn_SQLCE)
        End If
        For i As Integer = 0 To values.Length - 1
            Dim p As System.Data.Common.DbParameter = cm.CreateParameter
            p.ParameterName = "@p" & i.ToString
            p.Value = If(values(i), DBNull.Value)
            cm.Parameters.Add(p)
        Next
        Return cm
    End Function

    ''' <summary>
    ''' Runs a statement; returns the rows it touched, or -1 after showing the error.
    ''' </summary>
    Private Function Execute(ByVal sql As String, ByVal ParamArray values As Object()) As Integer
        Try
            If Not OpenDB() Then Return -1
            Using cm As System.Data.Common.DbCommand = NewCommand(sql, values)
                Return cm.ExecuteNonQuery
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database error")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The rows a SELECT gives; none after showing the error.
    ''' </summary>
    Private Function Query(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
        Dim dt As New DataTable
        Try
            If OpenDB() Then
                Using cm As System.Data.Common.DbCommand = NewCommand(sql, values), rd As IDataReader = cm.ExecuteReader
                    dt.Load(rd)
                End Using
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database error")
        End Try
        Return dt
    End Function

    Public Function ClearTable(ByVal Table As String) As Boolean
        Return Execute("DELETE FROM " & Table) <> -1
    End Function

    Public Function DeleteIDX(ByVal IDX As String, ByVal Table As String) As Boolean
        Return Execute("DELETE FROM " & Table & " WHERE [IDX] = @p0", IDX) <> -1
    End Function

    ''' <summary>
    ''' Runs a DELETE built by the caller; returns the rows deleted, or -1 after showing the error.
    ''' </summary>
    Public Function DeleteQuery(ByVal sql As String) As Integer
        Return Execute(sql)
    End Function

    ''' <summary>
    ''' Inserts an operator under a new IDX, which is handed back to the caller.
    ''' </summary>
    Public Function AddOperator(ByRef IDX As String, ByVal OperatorID As String, ByVal Name As String, ByVal SerialNo As String, ByVal Team As String) As Boolean
        IDX = Guid.NewGuid.ToString
        Return Execute("INSERT INTO XLink ([IDX],OPID,Name,Team,SerialNo) VALUES (@p0,@p1,@p2,@p3,@p4)", IDX, OperatorID, Name, Team, SerialNo) = 1
    End Function

    Public Function UpdateOperator(ByVal IDX As String, ByVal OperatorID As String, ByVal Name As String, ByVal SerialNo As String, ByVal Team As String) As Boolean
        Return Execute("UPDATE XLink SET OPID = @p1, Name = @p2, Team = @p3, SerialNo = @p4 WHERE [IDX] = @p0", IDX, OperatorID, Name, Team, SerialNo) = 1
    End Function

    ''' <summary>
    ''' Inserts a location under a new IDX, which is handed back to the caller.
    ''' </summary>
    Public Function AddLocation(ByRef IDX As String, ByVal LocationCode As String, ByVal Description As String, ByVal AF1 As String, ByVal AF2 As String, ByVal AF3 As String, ByVal AF4 As String) As Boolean
        IDX = Guid.NewGuid.ToString
        Return Execute("INSERT INTO Locations ([IDX],LocationCode,Description,AF1,AF2,AF3,AF4) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6)", IDX, LocationCode, Description, AF1, AF2, AF3, AF4) = 1
    End Function

    Public Function UpdateLocation(ByVal IDX As String, ByVal LocationCode As String, ByVal Description As String, ByVal AF1 As String, ByVal AF2 As String, ByVal AF3 As String, ByVal AF4 As String) As Boolean
        Return Execute("UPDATE Locations SET LocationCode = @p1, Description = @p2, AF1 = @p3, AF2 = @p4, AF3 = @p5, AF4 = @p6 WHERE [IDX] = @p0", IDX, LocationCode, Description, AF1, AF2, AF3, AF4) = 1
    End Function

    ''' <summary>
    ''' Inserts a status under a new IDX, which is handed back to the caller.
    ''' </summary>
    Public Function AddStatus(ByRef IDX As String, ByVal StatusCode As String, ByVal Description As String) As Boolean
        IDX = Guid.NewGuid.ToString
        Return Execute("INSERT INTO Status ([IDX],StatusCode,Description) VALUES (@p0,@p1,@p2)", IDX, StatusCode, Description) = 1
    End Function

    Public Function UpdateStatus(ByVal IDX As String, ByVal StatusCode As String, ByVal Description As String) As Boolean
        Return Execute("UPDATE Status SET StatusCode = @p1, Description = @p2 WHERE [IDX] = @p0", IDX, StatusCode, Description) = 1
    End Function

    Public Function RouteExists(ByVal RouteCode As String) As Boolean
        Return Query("SELECT RouteCode FROM Routes WHERE RouteCode = @p0", RouteCode).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Writes a row for each location in the grid's first column, numbered from 1 in grid order.
    ''' </summary>
    Public Function AddRoute(ByVal RouteCode As String, ByVal Description As String, ByVal LocationCodes As DataGridView) As Boolean
        Dim order As Integer = 0
        For Each r As DataGridViewRow In LocationCodes.Rows
            If Not r.IsNewRow AndAlso Trim(r.Cells(0).Value & "") <> "" Then
                order += 1
                If Execute("INSERT INTO Routes ([IDX],RouteCode,Description,LocationCode,RouteOrder) VALUES (@p0,@p1,@p2,@p3,@p4)", Guid.NewGuid.ToString, RouteCode, Description, Trim(r.Cells(0).Value), order) <> 1 Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Replaces the rows of the route OldRouteCode with those of the grid, under RouteCode.
    ''' </summary>
    Public Function UpdateRoute(ByVal OldRouteCode As String, ByVal RouteCode As String, ByVal Description As String, ByVal LocationCodes As DataGridView) As Boolean
        If Execute("DELETE FROM Routes WHERE RouteCode = @p0", OldRouteCode) = -1 Then Return False
        Return AddRoute(RouteCode, Description, LocationCodes)
    End Function

    ''' <summary>
    ''' The insert of every transaction; @p9 (ManualEntry) is True for one keyed in by hand.
    ''' </summary>
    Private Const InsertTransaction As String = "INSERT INTO Transactions ([IDX],Reference,OPID,SerialNo,LocationCode,StatusCode,StartDTS,FinishDTS,Elapsed,ManualEntry,ManualEdit) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,0)"

    ''' <summary>
    ''' Inserts a manually entered transaction under a new IDX, handed back to the caller.
    ''' Date.MinValue stands for no date and is stored as NULL.
    ''' </summary>
    Public Function AddTransaction(ByRef IDX As String, ByVal Reference As String, ByVal OpID As String, ByVal SerialNo As String, ByVal LocationCode As String, ByVal StatusCode As String, ByVal StartDTS As Date, ByVal FinishDTS As Date, ByVal Elapsed As Integer) As Boolean
        IDX = Guid.NewGuid.ToString
        Return Execute(InsertTransaction, IDX, Reference, OpID, SerialNo, LocationCode, StatusCode, NoDate(StartDTS), NoDate(FinishDTS), Elapsed, True) = 1
    End Function

    ''' <summary>
    ''' Saves an edited transaction and marks it as manually edited.
    ''' </summary>
    Public Function UpdateTransaction(ByVal IDX As String, ByVal Reference As String, ByVal OpID As String, ByVal SerialNo As String, ByVal LocationCode As String, ByVal StatusCode As String, ByVal StartDTS As Date, ByVal FinishDTS As Date, ByVal Elapsed As Integer) As Boolean
        Return Execute("UPDATE Transactions SET Reference = @p1, OPID = @p2, SerialNo = @p3, LocationCode = @p4, StatusCode = @p5, StartDTS = @p6, FinishDTS = @p7, Elapsed = @p8, ManualEdit = 1 WHERE [IDX] = @p0",
                       IDX, Reference, OpID, SerialNo, LocationCode, StatusCode, NoDate(StartDTS), NoDate(FinishDTS), Elapsed) = 1
    End Function

    Private Function NoDate(ByVal d As Date) As Object
        Return If(d = Date.MinValue, Nothing, CObj(d))
    End Function

    ''' <summary>
    ''' Fills the combo with the distinct values of its column, found from its name (cbRef,
    ''' cbTeam, cbOPID, cbSerialNo, cbLocation, cbStatus, cbRoute, cbAF1 to cbAF4), read from Table
    ''' or, when that is empty, from the table the column belongs to.
    ''' </summary>
    Public Sub LoadCombo(ByVal cb As ComboBox, ByVal Where As String, ByVal Table As String)
        Dim column As String
        Dim home As String
        Select Case cb.Name.Substring(2).ToUpper
            Case "REF" : column = "Reference" : home = "Transactions"
            Case "TEAM" : column = "Team" : home = "XLink"
            Case "OPID" : column = "OPID" : home = "XLink"
            Case "SERIALNO" : column = "SerialNo" : home = "XLink"
            Case "LOCATION" : column = "LocationCode" : home = "Locations"
            Case "STATUS" : column = "StatusCode" : home = "Status"
            Case "ROUTE" : column = "RouteCode" : home = "Routes"
            Case Else : column = cb.Name.Substring(2) : home = "Locations"
        End Select
        Dim sql As String = "SELECT DISTINCT " & column & " FROM " & IIf(Table = "", home, Table) & " WHERE " & column & " IS NOT NULL"
        cb.Items.Clear()
        For Each r As DataRow In Query(sql & " ORDER BY " & column).Rows
            cb.Items.Add(r(0).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Lists "All" and then every route code, in the one column of the detail view.
    ''' </summary>
    Public Sub LoadListview(ByVal lv As ListView)
        lv.Clear()
        lv.Columns.Add("Route Code", lv.ClientSize.Width - SystemInformation.VerticalScrollBarWidth)
        lv.Items.Add("All")
        For Each r As DataRow In Query("SELECT DISTINCT RouteCode FROM Routes ORDER BY RouteCode").Rows
            lv.Items.Add(r(0).ToString)
        Next
    End Sub

    ''' <summary>
    ''' The operator whose XLink row holds this scanner serial number, or "".
    ''' </summary>
    Public Function LookupOperatorID(ByVal SerialNo As String) As String
        Dim dt As DataTable = Query("SELECT OPID FROM XLink WHERE SerialNo = @p0", SerialNo)
        If dt.Rows.Count > 0 Then Return dt.Rows(0)(0).ToString
        Return ""
    End Function

    ''' <summary>
    ''' Inserts the paired records of a download or a remote file (lines of Ref|OpID|SerialNo|
    ''' Location|Status|StartDTS|FinishDTS|Elapsed after a header line; an empty date is NULL)
    ''' into Transactions, with progress on frm (frmDataTransfer_VALVONIA or frmVALVONIAImport).
    ''' </summary>
    Public Function VALVONIA_ProcessDownloadedData(ByVal frm As Object, ByVal filename As String) As Boolean
        Try
            Dim lines As String() = Split(IO.File.ReadAllText(filename).Replace(vbCr, ""), vbLf)
            Dim count As Integer = 0
            frm.pb1.Maximum = lines.Length
            frm.pb1.Value = 0
            frm.pb1.Visible = True
            frm.Message = "Saving records..."
            For Each l As String In lines.Skip(1)
                Dim f As String() = Split(l, "|")
                If f.Length = 8 Then
                    If Execute(InsertTransaction, Guid.NewGuid.ToString, f(0), f(1), f(2), f(3), f(4), ScanDate(f(5)), ScanDate(f(6)), CInt(f(7)), False) <> 1 Then Return False
                    count += 1
                End If
                frm.pb1.Increment(1)
                Application.DoEvents()
            Next
            frm.Message = count & " record" & IIf(count <> 1, "s", "") & " saved"
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "VALVONIA data processing error")
            Return False
        End Try
    End Function

    Private Function ScanDate(ByVal s As String) As Object
        If s = "" Then Return Nothing
        Return Date.ParseExact(s, "dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.CurrentCulture)
    End Function

End Module
