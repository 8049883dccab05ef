' Stand-in for Opticon.csp2 (the library of the Opticon CSP2 scanner that the program calls the
' VALVONIA; a device, not to be had here). The scanner's memory is a text file named by the
' environment variable CSP2_DEVICE_FILE, one Name=Value a line:
'   DeviceId=OPN2001-00123456
'   SwVersion=RBBV0171
'   Param4=01                          (a parameter's bytes as hex)
'   Time=2026-03-01 09:00:00           (its clock, as SetTime last set it)
'   Scan=2026-03-01 10:00:00|+A1       (one a scan, in the order scanned)
' While that file exists the scanner answers on port 3 (COM3); ClearData removes its Scan lines.

Public Class csp2

    Public Structure BarCodeDataPacket
        Public strBarData As String
        Public dtTimestamp As Date
    End Structure

    Public Const DEVICE_PORT As Integer = 3

    Private Const STATUS_OK As Integer = 0
    Private Const COMMUNICATIONS_ERROR As Integer = -1
    Private Const BAD_PARAM As Integer = -2
    Private Const STAMP As String = "yyyy-MM-dd HH:mm:ss"

    Private Shared openPort As Integer = -1
    Private Shared packets As New List(Of BarCodeDataPacket)

    ''' <summary>The memory's lines when the scanner answers on the port, else Nothing.</summary>
    Private Shared Function Memory(ByVal port As Integer) As List(Of String)
        Dim f As String = Environment.GetEnvironmentVariable("CSP2_DEVICE_FILE")
        If port <> DEVICE_PORT OrElse String.IsNullOrEmpty(f) OrElse Not IO.File.Exists(f) Then Return Nothing
        Return IO.File.ReadAllLines(f).ToList
    End Function

    Private Shared Function Value(ByVal lines As List(Of String), ByVal name As String) As String
        Dim l As String = lines.FirstOrDefault(Function(x) x.StartsWith(name & "="))
        Return If(l Is Nothing, Nothing, l.Substring(name.Length + 1))
    End Function

    ''' <summary>Replaces the Name= lines of the memory with the given values.</summary>
    Private Shared Function Store(ByVal name As String, ParamArray values As String()) As Integer
        Dim lines As List(Of String) = Memory(openPort)
        If lines Is Nothing Then Return COMMUNICATIONS_ERROR
        lines.RemoveAll(Function(x) x.StartsWith(name & "="))
        lines.AddRange(values.Select(Function(v) name & "=" & v))
        IO.File.WriteAllLines(Environment.GetEnvironmentVariable("CSP2_DEVICE_FILE"), lines)
        Return STATUS_OK
    End Function

    ''' <summary>STATUS_OK when a scanner answers on the port; the port stays as it was.</summary>
    Public Shared Function Detect(ByVal nComPort As Integer) As Integer
        Return If(Memory(nComPort) Is Nothing, COMMUNICATIONS_ERROR, STATUS_OK)
    End Function

    Public Shared Function Init(ByVal nComPort As Integer) As Integer
        openPort = If(Detect(nComPort) = STATUS_OK, nComPort, -1)
        Return If(openPort = -1, COMMUNICATIONS_ERROR, STATUS_OK)
    End Function

    Public Shared Function Restore() As Integer
        openPort = -1
        Return STATUS_OK
    End Function

    Public Shared Function WakeUp() As Integer
        Return Detect(openPort)
    End Function

    Public Shared Function Interrogate() As Integer
        Return Detect(openPort)
    End Function

    Public Shared Function GetDeviceId(ByRef szDeviceId As String) As Integer
        Dim lines As List(Of String) = Memory(openPort)
        If lines Is Nothing Then Return COMMUNICATIONS_ERROR
        szDeviceId = Value(lines, "DeviceId")
        Return STATUS_OK
    End Function

    Public Shared Function GetSwVersion(ByVal szSwVersion As System.Text.StringBuilder, ByVal nMaxLength As Integer) As Integer
        Dim lines As List(Of String) = Memory(openPort)
        If lines Is Nothing Then Return COMMUNICATIONS_ERROR
        szSwVersion.Append(Left(Value(lines, "SwVersion"), nMaxLength))
        Return STATUS_OK
    End Function

    ''' <summary>Copies up to nMaxLength bytes of the parameter into szString.</summary>
    Public Shared Function GetParam(ByVal nParam As Integer, ByVal szString As Byte(), ByVal nMaxLength As Integer) As Integer
        Dim lines As List(Of String) = Memory(openPort)
        If lines Is Nothing Then Return COMMUNICATIONS_ERROR
        Dim hex As String = Value(lines, "Param" & nParam)
        If hex Is Nothing Then Return BAD_PARAM
        For i As Integer = 0 To Math.Min(hex.Length \ 2, Math.Min(nMaxLength, szString.Length)) - 1
            szString(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
        Return STATUS_OK
    End Function

    Public Shared Function SetParam(ByVal nParam As Integer, ByVal szString As Byte(), ByVal nLength As Integer) As Integer
        Return Store("Param" & nParam, BitConverter.ToString(szString, 0, nLength).Replace("-", ""))
    End Function

    Public Shared Function SetTime(ByVal dtTime As Date) As Integer
        Return Store("Time", dtTime.ToString(STAMP))
    End Function

    ''' <summary>Reads the scans from the scanner; their count, or a status code below zero.</summary>
    Public Shared Function ReadData() As Integer
        Dim lines As List(Of String) = Memory(openPort)
        If lines Is Nothing Then Return COMMUNICATIONS_ERROR
        packets.Clear()
        For Each l As String In lines.Where(Function(x) x.StartsWith("Scan="))
            Dim p As New BarCodeDataPacket
            p.dtTimestamp = Date.ParseExact(Mid(l, 6, STAMP.Length), STAMP, Globalization.CultureInfo.InvariantCulture)
            p.strBarData = Mid(l, 7 + STAMP.Length)
            packets.Add(p)
        Next
        Return packets.Count
    End Function

    ''' <summary>The scan read by ReadData at that index; its length in characters.</summary>
    Public Shared Function GetPacket(ByRef aPacket As BarCodeDataPacket, ByVal nBarcodeNumber As Integer) As Integer
        If Detect(openPort) <> STATUS_OK Then Return COMMUNICATIONS_ERROR
        If nBarcodeNumber < 0 OrElse nBarcodeNumber >= packets.Count Then Return BAD_PARAM
        aPacket = packets(nBarcodeNumber)
        Return aPacket.strBarData.Length
    End Function

    Public Shared Function ClearData() As Integer
        packets.Clear()
        Return Store("Scan")
    End Function

End Class
