' Exports rows of the Transactions table to a file whose format is chosen by the file extension.
' The three formats are an Excel 8.0 workbook written through the Jet OLE DB provider, an .xlsx
' workbook built with the OfficeOpenXml package, or comma-separated text. ExportTransactions first
' deletes any existing target, opens the database through OpenDB, and fills a DataSet table named
' Export from SQL Server CE or SQL Server, depending on the configured server type. Each writer
' then walks the rows in time order while a progress form counts them. The shared ProcessingAbort
' flag, reset before each loop, lets the export stop early.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlServerCe

Module Export

    ''' <summary>
    ''' Returns True only when a writer finishes. It returns False when the target can't be deleted,
    ''' the database can't be opened, the query gives no rows, or the export is aborted.
    ''' where_clause is appended after WHERE as given, so an empty string exports every row. An
    ''' extension other than .xls, .xlsx, .txt or .csv, or a caught exception, falls through to
    ''' CloseDB and the Boolean default result, False.
    ''' </summary>
    Public Function ExportTransactions(ByVal filename As String, ByVal where_clause As String) As Boolean
        Dim sql As String
        Dim dr As DataRow
        Dim da_ce As SqlCeDataAdapter
        Dim da_sql As SqlClient.SqlDataAdapter
        Dim cmd As OleDb.OleDbCommand
        Dim dta As DataSet
        Dim f As frmProgress
        Dim table_name As String
        Dim cn As OleDb.OleDbConnection
        Dim fi As IO.FileInfo
        Dim xlPkg As OfficeOpenXml.ExcelPackage
        Dim ws As OfficeOpenXml.ExcelWorksheet
        Dim row As Integer
        Dim exported_count As Integer
        Dim values As String
        Dim f_txt As frmProgress
        Dim output As String
        Dim temp As String

        exported_count = 0
        dta = New DataSet

        ' Delete tyhe target if it already exists
        Try
            If System.IO.File.Exists(filename) Then
                ' A locked or read-only target lands in this Catch, which returns False before the
                ' hourglass is shown or the database is opened.
                Kill(filename)
            End If
        Catch ex As Exception
            MsgBox("Error trying to overwrite " & filename & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Export error!")
            Exit Function
        End Try

        Try
            Common.Hourglass(True)

            ' Read in the data table
            If Not OpenDB() Then
                Common.Hourglass(False)
                Return False
            End If

            ' These ten columns, in this order, are the ones each writer below emits. Adding a
            ' column means changing this SELECT, the .xls CREATE TABLE and INSERT, the .xlsx
            ' headers and cells, and the CSV header and line together.
            sql = "SELECT Reference,OpID,SerialNo,LocationCode,StatusCode,StartDTS,FinishDTS,Elapsed,ManualEntry,ManualEdit FROM Transactions "
            If where_clause.Length > 0 Then
                sql &= "WHERE " & where_clause
            End If
            ' Sorting by StartDTS and then FinishDTS fixes the row order in every output format.
            sql &= " ORDER BY StartDTS ASC, FinishDTS ASC"

            ' Both adapters map the default result table name "Table" to "Export", and the rest of
            ' the function reads the table by that name. With any other ServerType the DataSet
            ' gets no Export table, and the lookup below throws into the outer Catch.
            Select Case Common.config.ServerType
                Case Common.ServerTypes.SQLCE
                    da_ce = New SqlCeDataAdapter(sql, cn_SQLCE)
                    da_ce.TableMappings.Add("Table", "Export")
                    da_ce.Fill(dta)
                    da_ce.Dispose()
                Case Common.ServerTypes.DBENGINE
                    da_sql = New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    da_sql.TableMappings.Add("Table", "Export")
                    da_sql.Fill(dta)
                    da_sql.Dispose()
            End Select

            ' An empty result is reported to the user and returns False before any output file is
            ' created.
            If dta.Tables("Export").Rows.Count <= 0 Then
                Common.Hourglass(False)
                MsgBox("No records to export!", MsgBoxStyle.Exclamation, "Export error")
                Return False
            End If

            ' The extension is lowercased, so .XLSX and .xlsx take the same branch.
            Select Case IO.Path.GetExtension(filename).ToLower
                Case ".xls"
                    ' Create table in output file, open it's connection
                    table_name = "Transactions"
                    cn = New OleDb.OleDbConnection
                    ' With HDR=YES the first sheet row holds the column names. The CREATE TABLE
                    ' below therefore writes the header row, and each INSERT adds one data row
                    ' beneath it.
                    cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename & ";Extended Properties=""Excel 8.0;HDR=YES"""
                    cn.Open()

                    ' Create the main data table
                    sql = "CREATE TABLE " & table_name & " ([Reference] char(255), [OpID] char(255), [SerialNo] char(255)" & _
                        ", [LocationCode] char(255), [StatusCode] char(255), [StartDTS] char(255), [FinishDTS] char(255)" & _
                        ", [Elapsed] double, [ManualEntry] double, [ManualEdit] double )"
                    ' The seven text columns are char(255) and the three counts are double, so the
                    ' numeric columns land in the sheet as numbers rather than text.
                    cmd = New OleDb.OleDbCommand(sql, cn)
                    cmd.ExecuteNonQuery()

                    ' Create a progress form
                    f = New frmProgress
                    ' Maximum equals the row count, so the bar is full exactly when the last row
                    ' is written.
                    f.pb1.Maximum = dta.Tables("Export").Rows.Count
                    f.pb1.Value = 0
                    f.lblMessage.Text = "Exporting..."
                    f.Show()
                    ProcessingAbort = False

                    ' Step through source data and insert
                    For Each dr In dta.Tables("Export").Rows
                        ' ProcessingAbort is reset before the loop and checked before each row. On
                        ' abort the function returns False, and rows already inserted stay in the
                        ' file, which closing the connection writes.
                        If ProcessingAbort Then
                            f.Close()
                            cmd.Dispose()
                            cn.Dispose()
                            Common.Hourglass(False)
                            ExportTransactions = False
                            Exit Function
                        End If
                        ' One command object is reused for every row: its text is reset and its
                        ' parameters cleared on each pass. OLE DB binds ? markers by position, so
                        ' the order of the AddWithValue calls below must match the column list;
                        ' the @ names play no part in binding.
                        sql = "INSERT INTO " & table_name & " ([Reference], [OpID], [SerialNo]" & _
                            ", [LocationCode], [StatusCode], [StartDTS], [FinishDTS]" & _
                            ", [Elapsed], [ManualEntry], [ManualEdit] )" & _
                            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        ' The seven text columns go in as strings through ToString, which turns a
                        ' DBNull into an empty string. The three numeric columns go in as their
                        ' original values.
                        cmd.Parameters.AddWithValue("@Reference", dr("Reference").ToString)
                        cmd.Parameters.AddWithValue("@OpID", dr("OpID").ToString)
                        cmd.Parameters.AddWithValue("@SerialNo", dr("SerialNo").ToString)
                        cmd.Parameters.AddWithValue("@LocationCode", dr("LocationCode").ToString)
                        cmd.Parameters.AddWithValue("@StatusCode", dr("StatusCode").ToString)
                        cmd.Parameters.AddWithValue("@StartDTS", dr("StartDTS").ToString)
                        cmd.Parameters.AddWithValue("@FinishDTS", dr("FinishDTS").ToString)
                        cmd.Parameters.AddWithValue("@Elapsed", dr("Elapsed"))
                        cmd.Parameters.AddWithValue("@ManualEntry", dr("ManualEntry"))
                        cmd.Parameters.AddWithValue("@ManualEdit", dr("ManualEdit"))
                        cmd.ExecuteNonQuery()
                        exported_count += 1
                        ' The progress window
                        f.pb1.Increment(1)
                        f.pb1.Invalidate()
                        f.pb1.Refresh()
                        f.Refresh()
                    Next dr
                    f.Close()
                    f.Dispose()
                    cmd.Dispose()
                    dta.Dispose()
                    cn.Close()
                    cn.Dispose()
                    cn = Nothing
                    Common.Hourglass(False)
                    ' IIf adds the plural s for any count but 1. For example, 1 gives "1 record"
                    ' and 3 gives "3 records".
                    MsgBox(exported_count.ToString & " record" & IIf(exported_count = 1, "", "s") & " exported successfully", MsgBoxStyle.Information, "Export Transactions")
                    Return True
                Case ".xlsx"

                    ' Use OfficeOpenXml assembly
                    fi = New IO.FileInfo(filename)
                    ' The target was already deleted at the top of the function. A fresh FileInfo
                    ' is taken after any deletion, so the package sees the path as a new file.
                    If fi.Exists Then
                        fi.Delete()
                        fi = New IO.FileInfo(filename)
                    End If
                    ' An ExcelPackage built on a FileInfo that does not exist starts as an empty
                    ' workbook, which Save later writes to that path.
                    xlPkg = New OfficeOpenXml.ExcelPackage(fi)
                    Try
                        ws = xlPkg.Workbook.Worksheets.Add("Transactions")

                        ' First row is for the headers
                        ' Second row onwards data
                        row = 2

                        ' Create progress form
                        f = New frmProgress
                        f.pb1.Maximum = dta.Tables("Export").Rows.Count
                        f.pb1.Value = 0
                        f.lblMessage.Text = "Exporting..."
                        f.Show()
                        ProcessingAbort = False

                        ' Row 1 gets the ten header names in SELECT column order. The row counter
                        ' starts at 2, so record n lands on sheet row n+1; for example, the third
                        ' record goes on row 4.
                        ws.Cells(1, 1).Value = "Reference"
                        ws.Cells(1, 2).Value = "OpID"
                        ws.Cells(1, 3).Value = "SerialNo"
                        ws.Cells(1, 4).Value = "LocationCode"
                        ws.Cells(1, 5).Value = "StatusCode"
                        ws.Cells(1, 6).Value = "StartDTS"
                        ws.Cells(1, 7).Value = "FinishDTS"
                        ws.Cells(1, 8).Value = "Elapsed"
                        ws.Cells(1, 9).Value = "ManualEntry"
                        ws.Cells(1, 10).Value = "ManualEdit"

                        For Each dr In dta.Tables("Export").Rows
                            ' Exiting here still runs the Finally below, which disposes the
                            ' package without calling Save, so an aborted .xlsx export writes no
                            ' workbook.
                            If ProcessingAbort Then
                                f.Close()
                                Common.Hourglass(False)
                                ExportTransactions = False
                                Exit Function
                            End If
                            ' Cells are addressed in A1 form. Letters A through J match header
                            ' columns 1 through 10, and the numeric columns H to J keep their raw
                            ' values so the number format below applies to them.
                            ws.Cells("A" & row.ToString).Value = dr("Reference").ToString
                            ws.Cells("B" & row.ToString).Value = dr("OpID").ToString
                            ws.Cells("C" & row.ToString).Value = dr("SerialNo").ToString
                            ws.Cells("D" & row.ToString).Value = dr("LocationCode").ToString
                            ws.Cells("E" & row.ToString).Value = dr("StatusCode").ToString
                            ws.Cells("F" & row.ToString).Value = dr("StartDTS").ToString
                            ws.Cells("G" & row.ToString).Value = dr("FinishDTS").ToString
                            ws.Cells("H" & row.ToString).Value = dr("Elapsed")
                            ws.Cells("I" & row.ToString).Value = dr("ManualEntry")
                            ws.Cells("J" & row.ToString).Value = dr("ManualEdit")
                            row += 1
                            exported_count += 1
                            ' The progress window
                            f.pb1.Increment(1)
                            f.pb1.Invalidate()
                            f.pb1.Refresh()
                            f.Refresh()
                        Next dr
                        f.Close()
                        f.Dispose()
                        dta.Dispose()

                        ' Set the format for the numeric columns to comma seperated (no decimal)
                        ws.Column(8).Style.Numberformat.Format = "#,##0"
                        ' The format changes only the display: a stored 12345 shows as 12,345 and
                        ' 2.6 shows as 3, while the cell keeps its decimals.
                        ws.Column(9).Style.Numberformat.Format = "#,##0"
                        ws.Column(10).Style.Numberformat.Format = "#,##0"

                        ' Save XL file
                        With xlPkg
                            ' The title and company stored in the workbook's document properties
                            ' are fixed strings. Save writes to the FileInfo path given when the
                            ' package was built.
                            .Workbook.Properties.Title = "Transactions"
                            .Workbook.Properties.Company = "Contoso Instruments Inc"
                            .Save()
                        End With
                    Finally
                        ' Disposal happens on success, abort and exception alike. An exception
                        ' raised inside still reaches the outer Catch afterwards.
                        If xlPkg IsNot Nothing Then
                            xlPkg.Dispose()
                        End If
                    End Try
                    Common.Hourglass(False)
                    MsgBox(exported_count.ToString & " record" & IIf(exported_count = 1, "", "s") & " exported successfully", MsgBoxStyle.Information, "Export Transactions")
                    Return True

                ' The .txt and .csv extensions produce the same comma-separated text. The header
                ' and every record are collected in values, each line ending in CR LF, and written
                ' in one call after the loop, so an abort leaves no file.
                Case ".txt", ".csv"
                    ' Write out a .csv text file
                    values = "Reference,OpID,SerialNo,LocationCode,StatusCode,StartDTS,FinishDTS,Elapsed,ManualEntry,ManualEdit" & vbCrLf

                    ' Create progress form
                    f_txt = New frmProgress
                    f_txt.pb1.Maximum = dta.Tables("Export").Rows.Count
                    f_txt.pb1.Value = 0
                    f_txt.lblMessage.Text = "Exporting..."
                    f_txt.Show()
                    ProcessingAbort = False

                    output = ""
                    For Each dr In dta.Tables("Export").Rows
                        If ProcessingAbort Then
                            f_txt.Close()
                            Common.Hourglass(False)
                            ExportTransactions = False
                            Exit Function
                        End If
                        ' Reference - handle case were field contains a comma
                        temp = dr("Reference").ToString
                        ' Only Reference is escaped. Embedded quotes are doubled, and the field is
                        ' quoted and trimmed only when it contains a comma or a quote. For example,
                        ' Lot 5, "A" becomes "Lot 5, ""A""". Every other field is written as-is.
                        temp = temp.Replace("""", """""")
                        ' Need to enclose datain double quotes if it has commas or quotes inside it
                        If InStr(temp, ",") > 0 Or InStr(temp, """") > 0 Then
                            temp = """" & temp.Trim & """"
                        End If

                        ' The other nine fields are joined without quoting, in SELECT column
                        ' order. The three numeric values are converted to text by the & operator.
                        output = temp & "," & dr("OpID").ToString & "," & dr("SerialNo").ToString & "," & _
                            dr("LocationCode").ToString & "," & dr("StatusCode").ToString & "," & _
                            dr("StartDTS").ToString & "," & dr("FinishDTS").ToString & "," & _
                            dr("Elapsed") & "," & dr("ManualEntry") & "," & dr("ManualEdit") & ""
                        ' Write out this line
                        values &= output & vbCrLf
                        exported_count += 1
                        ' The progress window
                        f_txt.pb1.Increment(1)
                        f_txt.pb1.Invalidate()
                        f_txt.pb1.Refresh()
                        f_txt.Refresh()
                    Next dr
                    ' Passing False replaces any file at the path instead of appending to it.
                    My.Computer.FileSystem.WriteAllText(filename, values, False)
                    f_txt.Close()
                    f_txt.Dispose()
                    dta.Dispose()
                    Common.Hourglass(False)
                    MsgBox(exported_count.ToString & " record" & IIf(exported_count = 1, "", "s") & " exported successfully", MsgBoxStyle.Information, "Export Transactions")
                    Return True

            End Select
        Catch ex As Exception
            ' Any exception from the query, the Jet provider, the package or the file write is
            ' shown here. The function then goes on to CloseDB and returns False.
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Export error!")
        End Try
        ' CloseDB is reached only after a caught exception or an unmatched extension. Every
        ' finished or aborted export returns before this point.
        CloseDB()
        Common.Hourglass(False)
    End Function

End Module
