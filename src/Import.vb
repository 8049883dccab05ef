' Loads four kinds of reference data (operators, locations, routes and statuses) from
' comma-separated text files, replacing each target table's previous contents. Every public import
' follows the same path: reject an empty file, open the database, read the whole file, clear the
' table, split the text into lines, optionally cap it at five lines for the demonstration licence,
' then insert rows line by line while a progress form advances. Each insert runs as either a SQL
' Server Compact command or a SQL Server command, chosen by config.ServerType, with values bound
' by the AddParameters overloads as @p0, @p1 and so on. Afterwards the import shows a summary of
' inserted and skipped lines, stores the file path in config and persists it with WriteINIfile.
Imports System
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Math
Imports System.Collections.Generic

''' <summary>
''' The functions share no state of their own. They depend on OpenDB, ClearTable, config, the
''' DBStuff connections, LicenceInfo and the ProcessingAbort flag, which is read between lines.
''' </summary>
Module Import

    Private Sub AddParameters(ByVal cm As SqlCeCommand, ByVal Values As List(Of String))
        For i As Integer = 0 To Values.Count - 1
            cm.Parameters.AddWithValue("@p" & i.ToString, Values(i))
        Next
    End Sub

    ''' <summary>
    ''' Same binding for SQL Server commands. The overload is picked by the command type, so both
    ''' server branches in the imports use the same call.
    ''' </summary>
    Private Sub AddParameters(ByVal cm As SqlCommand, ByVal Values As List(Of String))
        For i As Integer = 0 To Values.Count - 1
            cm.Parameters.AddWithValue("@p" & i.ToString, Values(i))
        Next
    End Sub

    ''' <summary>
    ''' Replaces the Xlink table with one operator per line, in the form
    ''' OPID,Name[,Team[,SerialNo]]. It returns False when the file is empty, the database cannot be
    ''' opened, the table cannot be cleared or reading throws. It returns True once the loop ends,
    ''' even if the loop stopped early on an abort or a failed insert.
    ''' </summary>
    Public Function ImportOperators(ByVal fi As FileInfo) As Boolean
        Dim Content As String = ""
        Dim s As String()
        ' count is the number of non-blank lines seen, added is the number of rows inserted, and
        ' skipped is the number of lines rejected by the field checks. A line whose insert throws
        ' is in count but in neither of the others.
        Dim count As Integer = 0
        Dim added As Integer = 0
        Dim skipped As Integer = 0

        ' This runs before the database is opened, so an empty file never connects and never
        ' clears the table.
        If fi.Length = 0 Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        If OpenDB() = False Then
            Return False
        End If

        Try
            ' The bytes are decoded with Encoding.Default, the system's default code page.
            Content = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' Existing rows are removed once the file has been read, so the import replaces rather
            ' than merges and an unreadable file leaves them in place. Rows inserted before a stop
            ' stay in the table.
            If Not ClearTable("Xlink") Then
                Return False
            End If
            ' Carriage returns are removed before splitting on line feeds, so CRLF and LF files
            ' give the same lines. A trailing newline yields a final empty entry, which the loop
            ' treats as a blank line. Example: "7,Ann" plus a newline gives the entries "7,Ann"
            ' and "".
            s = Split(Content.Replace(vbCr, ""), vbLf)

            If s.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            If Licence.LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to " & (5).ToString & " operators only!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Demonstration Version")
                    ' An upper bound of 4 keeps the first five entries of s. The cap counts raw
                    ' lines, so a blank or rejected line among the first five still uses one of
                    ' the five slots.
                    ReDim Preserve s(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Return False
                End Try
            End If

            ' The form is shown modelessly with one bar step per entry in s, blank entries
            ' included. The bar therefore reaches its maximum only when the loop runs to the end.
            Using FrmP As New frmProgress
                With FrmP
                    .pb1.Maximum = s.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()
                End With

                For Each l As String In s
                    count += 1
                    FrmP.pb1.Increment(1)
                    ' Refresh repaints the bar and form at once instead of waiting for a later
                    ' paint message while the loop keeps working.
                    FrmP.pb1.Invalidate()
                    FrmP.pb1.Refresh()
                    FrmP.Refresh()
                    ' ProcessingAbort is polled once per line. Stopping this way keeps the rows
                    ' inserted so far, still shows the summary, records the path and returns True.
                    If ProcessingAbort Then
                        Exit For
                    End If
                    ' This is a plain comma split with no quoting, so a comma inside a name adds a
                    ' field and shifts every later field along.
                    Dim tmp As String() = Split(l, ",")
                    ' Two fields are the minimum. A fifth or later field is ignored.
                    If tmp.Length >= 2 Then
                        ' A blank operator ID counts as skipped. The test trims the value, but the
                        ' stored values keep any surrounding spaces.
                        If tmp(0).Trim.Length <> 0 Then
                            Dim Values As New List(Of String)
                            ' IDX gets a fresh GUID string for every row, never a value from the
                            ' file.
                            Values.Add(Guid.NewGuid.ToString)
                            Values.Add(tmp(0))
                            Values.Add(tmp(1))
                            ' Placeholders are appended in the same order as Values, so each @pN
                            ' matches Values(N). A missing Team or SerialNo is written as a
                            ' literal empty string, not NULL. Example: "7,Ann" builds VALUES
                            ' (@p0,@p1,@p2,'','') with three values, while "7,Ann,Red,X1" uses @p3
                            ' and @p4 with five values.
                            Dim Q As String = "INSERT INTO xlink ([IDX],OPID,Name,Team,SerialNo) VALUES (@p0,@p1,@p2,"
                            If tmp.Length >= 3 Then
                                Q = Q & "@p3,"
                                Values.Add(tmp(2))
                            Else
                                Q = Q & "'',"
                            End If
                            If tmp.Length >= 4 Then
                                Q = Q & "@p4"
                                Values.Add(tmp(3))
                            Else
                                Q = Q & "''"
                            End If
                            Q = Q & ")"
                            Try
                                ' With a ServerType other than these two, no command runs, yet
                                ' added still increases.
                                Select Case config.ServerType
                                    Case Common.ServerTypes.SQLCE
                                        Using cm As New SqlCeCommand(Q, DBStuff.cn_SQLCE)
                                            AddParameters(cm, Values)
                                            cm.ExecuteNonQuery()
                                        End Using
                                    Case Common.ServerTypes.DBENGINE
                                        Using cm As New SqlCommand(Q, DBStuff.cn_SQL)
                                            AddParameters(cm, Values)
                                            cm.ExecuteNonQuery()
                                        End Using
                                End Select
                                added += 1
                            Catch ex As SqlCeException
                                ' When the exception carries no error entries, nothing is shown:
                                ' the line is neither added nor skipped and the loop moves on.
                                If ex.Errors.Count > 0 Then
                                    Select Case ex.Errors.Item(0).NativeError
                                        Case 25016
                                            FrmP.Close()
                                            MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                        Case Else
                                            FrmP.Close()
                                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                    End Select
                                    Exit For
                                End If
                            Catch ex As SqlException
                                If ex.Errors.Count > 0 Then
                                    ' 2601 and 2627 are SQL Server's duplicate key errors, raised
                                    ' by a unique index and by a primary key or unique constraint
                                    ' respectively.
                                    Select Case ex.Errors.Item(0).Number
                                        Case 2601, 2627
                                            FrmP.Close()
                                            MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                        Case Else
                                            FrmP.Close()
                                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                    End Select
                                    Exit For
                                End If
                            Catch ex As Exception
                                ' Any other exception type also closes the form and stops the
                                ' import at this line. The summary still follows.
                                FrmP.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                Exit For
                            End Try
                        Else
                            skipped += 1
                        End If
                    Else
                        ' Only a completely empty line is left out of count. A line of spaces, or
                        ' a single field without a comma, is skipped. Example: the lines "7,Ann",
                        ' "" and "8" give count 2, added 1, skipped 1.
                        If tmp.Length = 1 Then
                            If tmp(0).Length = 0 Then
                                count -= 1
                            Else
                                skipped += 1
                            End If
                        Else
                            skipped += 1
                        End If
                    End If
                Next
                ' This runs even when an error handler has already closed the form, and the Using
                ' block disposes it again on exit.
                FrmP.Close()
                FrmP.Dispose()
                ' Example: count 3, added 2, skipped 1 shows "2 of 3 records inserted." and "1 of
                ' 3 records skipped.". The skipped sentence is left out when skipped is zero, and
                ' the singular "record" is used only when count is 1.
                MsgBox("Operator import complete." & vbCrLf & vbCrLf & added.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " inserted." & vbCrLf & IIf(skipped <> 0, skipped.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " skipped.", ""), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Import result")
                ' The path is saved and the settings file written only after the loop. An
                ' exception before this point keeps the previously stored path.
                config.OperatorPath = fi.FullName
                WriteINIfile()
            End Using
            ' True means the loop was reached, not that every line was inserted.
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import error!")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the Locations table from lines of the form
    ''' LocationCode,Description[,AF1[,AF2[,AF3[,AF4]]]]. Fields after the sixth are ignored. The
    ''' counts, error handling and return values work as in ImportOperators.
    ''' </summary>
    Public Function ImportLocations(ByVal fi As FileInfo) As Boolean
        Dim Content As String = ""
        Dim s As String()
        Dim count As Integer = 0
        Dim added As Integer = 0
        Dim skipped As Integer = 0

        If fi.Length = 0 Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        If OpenDB() = False Then
            Return False
        End If

        Try
            Content = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' Existing rows are removed once the file has been read, so an unreadable file leaves
            ' them in place, and rows inserted before a stop are all that remain.
            If Not ClearTable("Locations") Then
                Return False
            End If
            s = Split(Content.Replace(vbCr, ""), vbLf)

            If s.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            ' The limit is applied to raw lines before any field checks, as in the operator
            ' import.
            If LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to " & (5).ToString & " locations only!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Demonstration Version")
                    ReDim Preserve s(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Return False
                End Try
            End If

            Using FrmP As New frmProgress
                With FrmP
                    .pb1.Maximum = s.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()
                End With

                For Each l As String In s
                    count += 1
                    FrmP.pb1.Increment(1)
                    FrmP.pb1.Invalidate()
                    FrmP.pb1.Refresh()
                    FrmP.Refresh()
                    If ProcessingAbort Then
                        Exit For
                    End If
                    Dim tmp As String() = Split(l, ",")
                    ' Unlike the operator import, this does not check for an empty first field, so
                    ' ",Dock" is inserted with a blank LocationCode. Values are stored untrimmed.
                    If tmp.Length >= 2 Then
                        Dim Values As New List(Of String)
                        Values.Add(Guid.NewGuid.ToString)
                        Values.Add(tmp(0))
                        Values.Add(tmp(1))
                        ' Each optional field appends its own placeholder and value, which keeps
                        ' @pN aligned with Values(N). The last one has no comma because the
                        ' closing parenthesis follows. Example: "L1,Dock,X" builds VALUES
                        ' (@p0,@p1,@p2,@p3,'','','') with four values.
                        Dim Q As String = "INSERT INTO Locations ([IDX],LocationCode,Description,AF1,AF2,AF3,AF4) VALUES (@p0,@p1,@p2,"
                        If tmp.Length >= 3 Then
                            Q = Q & "@p3,"
                            Values.Add(tmp(2))
                        Else
                            Q = Q & "'',"
                        End If
                        If tmp.Length >= 4 Then
                            Q = Q & "@p4,"
                            Values.Add(tmp(3))
                        Else
                            Q = Q & "'',"
                        End If
                        If tmp.Length >= 5 Then
                            Q = Q & "@p5,"
                            Values.Add(tmp(4))
                        Else
                            Q = Q & "'',"
                        End If
                        If tmp.Length >= 6 Then
                            Q = Q & "@p6"
                            Values.Add(tmp(5))
                        Else
                            Q = Q & "''"
                        End If
                        Q = Q & ")"
                        Try
                            ' As with operators, an unrecognised ServerType runs nothing but still
                            ' counts the line as added.
                            Select Case config.ServerType
                                Case Common.ServerTypes.SQLCE
                                    Using cm As New SqlCeCommand(Q, DBStuff.cn_SQLCE)
                                        AddParameters(cm, Values)
                                        cm.ExecuteNonQuery()
                                    End Using
                                Case Common.ServerTypes.DBENGINE
                                    Using cm As New SqlCommand(Q, DBStuff.cn_SQL)
                                        AddParameters(cm, Values)
                                        cm.ExecuteNonQuery()
                                    End Using
                            End Select
                            added += 1
                        Catch ex As SqlCeException
                            ' An exception without error entries is passed over silently, and the
                            ' loop continues with the next line.
                            If ex.Errors.Count > 0 Then
                                Select Case ex.Errors.Item(0).NativeError
                                    Case 25016
                                        FrmP.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                    Case Else
                                        FrmP.Close()
                                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                End Select
                                Exit For
                            End If
                        Catch ex As SqlException
                            If ex.Errors.Count > 0 Then
                                Select Case ex.Errors.Item(0).Number
                                    ' Duplicate keys in either engine produce the same message,
                                    ' with count as the non-blank line number.
                                    Case 2601, 2627
                                        FrmP.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                    Case Else
                                        FrmP.Close()
                                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                End Select
                                Exit For
                            End If
                        Catch ex As Exception
                            FrmP.Close()
                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                            Exit For
                        End Try
                    Else
                        If tmp.Length = 1 Then
                            If tmp(0).Length = 0 Then
                                ' A completely empty line, including the one produced by a
                                ' trailing newline, is left out of count.
                                count -= 1
                            Else
                                skipped += 1
                            End If
                        Else
                            skipped += 1
                        End If
                    End If
                Next
                FrmP.Close()
                FrmP.Dispose()
                ' The figures count file lines, one row per inserted line.
                MsgBox("Location import complete." & vbCrLf & vbCrLf & added.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " inserted." & vbCrLf & IIf(skipped <> 0, skipped.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " skipped.", ""), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Import result")
                ' The path is saved only when the loop was reached, so it can be reused by a later
                ' import.
                config.LocationPath = fi.FullName
                WriteINIfile()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import error!")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the Routes table from lines of the form
    ''' RouteCode,Description,Location[,Location...], writing one row per location. added and
    ''' skipped count lines, not rows, so the summary does not show how many rows were written.
    ''' </summary>
    Public Function ImportRoutes(ByVal fi As FileInfo) As Boolean
        Dim Content As String = ""
        Dim s As String()
        Dim count As Integer = 0
        Dim added As Integer = 0
        Dim skipped As Integer = 0

        If fi.Length = 0 Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        If OpenDB() = False Then
            Return False
        End If

        Try
            ' The file is read before the table is cleared, in the same order as the other
            ' imports.
            Content = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' Existing rows are removed once the file has been read, so an unreadable file leaves
            ' them in place, and rows inserted before a stop are all that remain.
            If Not ClearTable("Routes") Then
                Return False
            End If
            s = Split(Content.Replace(vbCr, ""), vbLf)

            If s.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            If LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to " & (5).ToString & " locations only!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Demonstration Version")
                    ' Five raw lines are kept, however many location rows each one expands to.
                    ReDim Preserve s(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Return False
                End Try
            End If

            Using FrmP As New frmProgress
                With FrmP
                    .pb1.Maximum = s.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()
                End With

                For Each l As String In s
                    count += 1
                    FrmP.pb1.Increment(1)
                    FrmP.pb1.Invalidate()
                    FrmP.pb1.Refresh()
                    FrmP.Refresh()
                    If ProcessingAbort Then
                        Exit For
                    End If
                    Dim tmp As String() = Split(l, ",")
                    ' At least one location is required. A line with only a code and a description
                    ' is skipped.
                    If tmp.Length >= 3 Then
                        ' Code and description are trimmed and repeated on every row of the line.
                        ' Location codes are stored as they appear.
                        Dim CurRouteCode As String = tmp(0).Trim
                        Dim CurRouteDesc As String = tmp(1).Trim
                        ' added counts the line before any of its rows are written and drops by
                        ' one if an insert for the line fails. Rows already written for that line
                        ' stay in the table.
                        added += 1
                        ' Example: "R1,Main,L1,L2" writes (R1,Main,L1,1) and then (R1,Main,L2,2).
                        For i As Integer = 2 To tmp.Length - 1
                            Dim RouteOrder As Integer = i - 1   '2 fields at start of line, 1 zero based index

                            Dim Values As New List(Of String)
                            Values.Add(Guid.NewGuid.ToString)
                            Values.Add(CurRouteCode)
                            Values.Add(CurRouteDesc)
                            Values.Add(tmp(i))
                            ' RouteOrder is placed in the SQL text directly. It comes from the
                            ' loop index, not from the file.
                            Dim Q As String = "INSERT INTO Routes ([IDX],RouteCode,Description,LocationCode,RouteOrder) VALUES (@p0,@p1,@p2,@p3," + _
                                RouteOrder.ToString + ")"

                            Try
                                ' With an unrecognised ServerType, no row is written, but the line
                                ' stays counted as added.
                                Select Case config.ServerType
                                    Case Common.ServerTypes.SQLCE
                                        Using cm As New SqlCeCommand(Q, DBStuff.cn_SQLCE)
                                            AddParameters(cm, Values)
                                            cm.ExecuteNonQuery()
                                        End Using
                                    Case Common.ServerTypes.DBENGINE
                                        Using cm As New SqlCommand(Q, DBStuff.cn_SQL)
                                            AddParameters(cm, Values)
                                            cm.ExecuteNonQuery()
                                        End Using
                                End Select
                            Catch ex As SqlCeException
                                ' With no error entries, the exception is ignored: added keeps
                                ' this line, and the next location is still attempted.
                                If ex.Errors.Count > 0 Then
                                    Select Case ex.Errors.Item(0).NativeError
                                        Case 25016
                                            FrmP.Close()
                                            MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                            added -= 1
                                        Case Else
                                            FrmP.Close()
                                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                            added -= 1
                                    End Select
                                    ' This Exit For leaves only the inner loop over this line's
                                    ' locations. The outer loop continues with the next file line
                                    ' after the progress form has been closed.
                                    Exit For
                                End If
                            Catch ex As SqlException
                                If ex.Errors.Count > 0 Then
                                    Select Case ex.Errors.Item(0).Number
                                        Case 2601, 2627
                                            FrmP.Close()
                                            MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                            added -= 1
                                        Case Else
                                            FrmP.Close()
                                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                            added -= 1
                                    End Select
                                    ' Here too, only the inner loop is left, so later route lines
                                    ' are still processed.
                                    Exit For
                                End If
                            Catch ex As Exception
                                FrmP.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                ' An exception of any other type also takes back this line's count
                                ' and moves on to the next line.
                                added -= 1
                                Exit For
                            End Try
                        Next
                    Else
                        ' An empty line is left out of count. A line with one or two fields is
                        ' skipped.
                        If tmp.Length = 1 Then
                            If tmp(0).Length = 0 Then
                                count -= 1
                            Else
                                skipped += 1
                            End If
                        Else
                            skipped += 1
                        End If
                    End If
                Next
                FrmP.Close()
                FrmP.Dispose()
                ' "records" here means route lines, each of which may have produced several rows.
                MsgBox("Routes import complete." & vbCrLf & vbCrLf & added.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " inserted." & vbCrLf & IIf(skipped <> 0, skipped.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " skipped.", ""), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Import result")
                ' The routes path is stored and written to the settings file only when the loop
                ' has run.
                config.RoutePath = fi.FullName
                WriteINIfile()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import error!")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the Status table from lines of exactly StatusCode,Description. The counts, error
    ''' handling and return values work as in ImportOperators.
    ''' </summary>
    Public Function ImportStatus(ByVal fi As FileInfo) As Boolean
        Dim Content As String = ""
        Dim s As String()
        Dim count As Integer = 0
        Dim added As Integer = 0
        Dim skipped As Integer = 0

        If fi.Length = 0 Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        If OpenDB() = False Then
            Return False
        End If

        Try
            Content = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' Existing rows are removed once the file has been read, so an unreadable file leaves
            ' them in place, and rows inserted before a stop are all that remain.
            If Not ClearTable("Status") Then
                Return False
            End If
            s = Split(Content.Replace(vbCr, ""), vbLf)

            If s.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            ' The first five raw lines are kept, blank ones included.
            If LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to " & (5).ToString & " statuses only!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Demonstration Version")
                    ReDim Preserve s(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Return False
                End Try
            End If

            Using FrmP As New frmProgress
                With FrmP
                    .pb1.Maximum = s.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()
                End With

                For Each l As String In s
                    count += 1
                    FrmP.pb1.Increment(1)
                    FrmP.pb1.Invalidate()
                    FrmP.pb1.Refresh()
                    FrmP.Refresh()
                    If ProcessingAbort Then
                        Exit For
                    End If
                    Dim tmp As String() = Split(l, ",")
                    ' Exactly two fields are required. A line with a third field, such as a
                    ' description containing a comma, is skipped rather than cut short.
                    If tmp.Length = 2 Then
                        Dim Values As New List(Of String)
                        Values.Add(Guid.NewGuid.ToString())
                        Values.Add(tmp(0))
                        Values.Add(tmp(1))
                        ' The query text is fixed because this branch is reached only with both
                        ' values present. Values are stored untrimmed.
                        Dim Q As String = "INSERT INTO Status ([IDX],StatusCode,Description) VALUES (@p0,@p1,@p2)"
                        Try
                            Select Case config.ServerType
                                Case Common.ServerTypes.SQLCE
                                    Using cm As New SqlCeCommand(Q, DBStuff.cn_SQLCE)
                                        AddParameters(cm, Values)
                                        cm.ExecuteNonQuery()
                                    End Using
                                Case Common.ServerTypes.DBENGINE
                                    Using cm As New SqlCommand(Q, DBStuff.cn_SQL)
                                        AddParameters(cm, Values)
                                        cm.ExecuteNonQuery()
                                    End Using
                            End Select
                            added += 1
                        Catch ex As SqlCeException
                            ' An exception without error entries is passed over: the line is
                            ' neither added nor skipped.
                            If ex.Errors.Count > 0 Then
                                Select Case ex.Errors.Item(0).NativeError
                                    Case 25016
                                        FrmP.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                    Case Else
                                        FrmP.Close()
                                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                End Select
                                Exit For
                            End If
                        Catch ex As SqlException
                            If ex.Errors.Count > 0 Then
                                Select Case ex.Errors.Item(0).Number
                                    Case 2601, 2627
                                        FrmP.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & count.ToString & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                    Case Else
                                        FrmP.Close()
                                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                                End Select
                                Exit For
                            End If
                        Catch ex As Exception
                            FrmP.Close()
                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import INSERT error!")
                            Exit For
                        End Try
                    Else
                        If tmp.Length = 1 Then
                            If tmp(0).Length = 0 Then
                                ' An empty line, such as the one left by a trailing newline, is
                                ' not counted.
                                count -= 1
                            Else
                                skipped += 1
                            End If
                        Else
                            skipped += 1
                        End If
                    End If
                Next
                FrmP.Close()
                FrmP.Dispose()
                ' The summary uses the same singular and plural logic as the other imports.
                MsgBox("Status import complete." & vbCrLf & vbCrLf & added.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " inserted." & vbCrLf & IIf(skipped <> 0, skipped.ToString & " of " & count & " record" & IIf(count = 1, "", "s") & " skipped.", ""), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Import result")
                ' The statuses path is saved only after the loop, so the next import can start
                ' from it.
                config.StatusPath = fi.FullName
                WriteINIfile()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Import error!")
            Return False
        End Try

    End Function

End Module
