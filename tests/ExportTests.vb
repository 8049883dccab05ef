''' <summary>
''' Exports the transactions to .xls, .xlsx and .csv files, then reads each file back with the
''' matching library to check the header row and the data rows. ExportTransactions chooses the
''' format from the file extension and takes a WHERE clause, which is empty here for all rows or
''' comes from frmTransactionExport's date pickers. It returns False and reports when nothing
''' matches.
''' </summary>
Public Class ExportTests

    <Fact>
    Public Sub EachFileTypeGetsTheHeaderAndEveryRow()
        FreshWorkFolder()
        ' The reference contains a comma, to test CSV quoting; the last argument is Elapsed, 300
        ' here and 60 on the next row.
        AddTransaction("", "Lot 5, A", "OP1", "", "", "", #1/1/2026 8:00:00 AM#, #1/1/2026 8:00:00 AM#, 300)
        AddTransaction("", "B", "OP1", "", "", "", #1/2/2026 8:00:00 AM#, #1/2/2026 8:00:00 AM#, 60)
        For Each ext In {".xls", ".xlsx", ".csv"}
            Dim file = Path.Combine(Path.GetTempPath, "export" & ext)
            Using boxes As New MsgBoxAnswers
                Assert.True(ExportTransactions(file, ""))
                Assert.Equal("2 records exported successfully", boxes.All)
            End Using
            Select Case ext
                Case ".xls"
                    Dim ws = New NPOI.HSSF.UserModel.HSSFWorkbook(New MemoryStream(IO.File.ReadAllBytes(file))).GetSheet("Transactions")
                    ' NPOI counts rows from zero, so LastRowNum 2 means the header plus two data
                    ' rows; cell 9 is the tenth column.
                    Assert.Equal(2, ws.LastRowNum)
                    Assert.Equal("ManualEdit", ws.GetRow(0).GetCell(9).StringCellValue)
                    Assert.Equal("Lot 5, A", ws.GetRow(1).GetCell(0).StringCellValue)
                    Assert.Equal(60.0, ws.GetRow(2).GetCell(7).NumericCellValue)
                Case ".xlsx"
                    Using pkg As New OfficeOpenXml.ExcelPackage(New FileInfo(file))
                        Dim ws = pkg.Workbook.Worksheets("Transactions")
                        ' EPPlus counts from one, so the last row is 3 and ManualEdit is in column
                        ' 10.
                        Assert.Equal(3, ws.Dimension.End.Row)
                        Assert.Equal("ManualEdit", ws.Cells(1, 10).Value)
                        Assert.Equal("Lot 5, A", ws.Cells(2, 1).Value)
                        Assert.Equal(60, CInt(ws.Cells(3, 8).Value))
                    End Using
                Case Else
                    Dim lines = IO.File.ReadAllLines(file)
                    Assert.Equal(3, lines.Length)
                    Assert.StartsWith("Reference,OpID,", lines(0))
                    ' The comma in the reference makes the field quoted.
                    Assert.StartsWith("""Lot 5, A"",OP1,", lines(1))
                    Assert.StartsWith("B,OP1,", lines(2))
            End Select
        Next
    End Sub

    <Fact>
    Public Sub NoMatchingRowsSaysSo()
        FreshWorkFolder()
        Using boxes As New MsgBoxAnswers
            Assert.False(ExportTransactions(Path.Combine(Path.GetTempPath, "none.csv"), ""))
            Assert.Equal("No records to export!", boxes.All)
        End Using
    End Sub

    <Fact>
    Public Sub TheDialogsDatesNarrowTheRows()
        FreshWorkFolder()
        For d = 1 To 3
            ' One transaction at noon on each of three consecutive days, with Elapsed 1, 2 and 3.
            AddTransaction("", "R" & d, "OP1", "", "", "", New Date(2026, 1, d, 12, 0, 0), New Date(2026, 1, d, 12, 0, 0), d)
        Next
        Dim file = Path.Combine(Path.GetTempPath, "narrow.csv")
        Using frm As New frmTransactionExport, boxes As New MsgBoxAnswers
            frm.Show()
            Raise(frm, "btnOK_Click")
            ' With neither picker checked, OK builds an empty clause, which means no filter.
            Assert.Equal("", frm.WHERE_CLAUSE)
            frm.dtpStart.Value = #1/2/2026#
            frm.dtpStart.Checked = True
            ' The bounds cover all of the second day, so only R2 is exported.
            frm.dtpFinish.Value = #1/2/2026 11:59:59 PM#
            frm.dtpFinish.Checked = True
            Raise(frm, "btnOK_Click")
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.True(ExportTransactions(file, frm.WHERE_CLAUSE))
            Assert.Equal("1 record exported successfully", boxes.All)
        End Using
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("R2,", lines(1))
    End Sub

End Class
