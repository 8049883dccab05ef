''' <summary>
''' Tests both ways into the transaction import. A pipe-separated remote file is read by
''' frmVALVONIAImport into paired transactions, and a transfer from a device file named by
''' CSP2_DEVICE_FILE must stop in DEMO mode or when the reference dialog is cancelled, leaving the
''' scans on the device.
''' </summary>
Public Class ScannerTests

    ''' <summary>The stand-in scanner's memory: serial 100001, these scans, plugged in.</summary>
    Private Function PlugInScanner(ParamArray scans As String()) As String
        Dim path As String = IO.Path.GetTempFileName
        ' A device ID line and a software version line come first, then one Scan line per
        ' argument, each prefixed with the same day.
        File.WriteAllLines(path, {"DeviceId=OPN2001-00100001", "SwVersion=RBBV0171"}.Concat(scans.Select(Function(s) "Scan=2026-03-01 " & s)))
        Environment.SetEnvironmentVariable("CSP2_DEVICE_FILE", path)
        Return path
    End Function

    <Fact>
    Public Sub RemoteFileImportsAsPairedTransactions()
        FreshWorkFolder()
        Sql("INSERT INTO XLink ([IDX],OPID,Name,SerialNo) VALUES ('x','OP1','Ann','100001')")
        ' Scans pair by location: the A1 lines span 10:00 to 10:05:30, which is 330 seconds, with
        ' status OK from the % line; G1 runs 11:00 to 11:10, which is 600 seconds. After ".OP7",
        ' B2 is stored for OP7 with no finish.
        Dim remote As FileInfo = TextFile("Reference|SerialNo|Location|Timestamp",
            "J1|100001|+A1|2026-03-01 10:00:00", "J1|100001|%OK|2026-03-01 10:01:00", "J1|100001|-A1|2026-03-01 10:05:30",
            "J1|100001|/G1|2026-03-01 11:00:00", "J1|100001|$G1|2026-03-01 11:10:00",
            "J1|100001|.OP7|2026-03-01 11:30:00", "J1|100001|B2|2026-03-01 12:00:00")
        Using frm As New frmVALVONIAImport
            ' The file name is a private field, which the Shown handler reads.
            GetType(frmVALVONIAImport).GetField("filename", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, remote.FullName)
            Raise(frm, "frmImport_Shown")
            Assert.Equal("3 records saved", frm.Message)
        End Using
        Assert.Equal("OP1|A1|OK|330|0,OP7|B2||0|1,OP1|G1||600|0",
                     Rows("SELECT OPID||'|'||LocationCode||'|'||StatusCode||'|'||Elapsed||'|'||(FinishDTS IS NULL) FROM Transactions ORDER BY LocationCode"))
        Assert.Equal(remote.FullName, config.VALVONIA_TRX_Path)
    End Sub

    <Fact>
    Public Sub TransferStopsInDemoAndOnCancel()
        FreshWorkFolder()
        Dim device As String = PlugInScanner("10:00:00|A1")
        Using frm As New frmDataTransfer_VALVONIA, boxes As New MsgBoxAnswers
            Raise(frm, "frmDataTransfer_Load")
            ' The tick starts processing, which DEMO mode refuses with one box.
            Raise(frm, "USBTimer_Tick")
            Assert.Equal({"Processing of downloaded transactions is not supported in DEMO mode!"}, boxes.Texts)

            config.Ask4Ref = True
            ' With Ask4Ref set, the reference dialog opens; cancelling it aborts the download.
            Using New WhenShown(Of frmAutoEntry)(Sub(f) f.btnCancel.PerformClick())
                DoVALVONIAComms(frm)
            End Using
            Assert.Equal("Download aborted!", frm.Message)
        End Using
        ' After the abort, no DATA.TRX exists and the scan is still in the device file.
        Assert.False(File.Exists(WorkPath() & "/DATA.TRX"))
        Assert.Contains("Scan=2026-03-01 10:00:00|A1", File.ReadAllLines(device))
    End Sub

End Class
