Module Licence

    ''' <summary>
    ''' Licence module bits: 1 allows SQL Server (frmMain), 16 hides the data menus (frmMain), and
    ''' this one makes a download check the scanner's own licence (VALVONIAComms).
    ''' </summary>
    Public Const MODULE_REMOTE_VALVONIA As Integer = 2

    Public Structure LicenceInfoStructure
        Dim Demo As Boolean
        Dim Modules As Integer
        ''' <summary>"0" while the licence runs, "1" once its expiry date has passed.</summary>
        Dim Expired As String
        Dim ExpiryDate As Date
        Dim KeyCode As String
        Dim ReleaseCode As String
        Dim TypedReleaseCode As String
        Dim HDDSerialNo As String
    End Structure

    Public LicenceInfo As LicenceInfoStructure

    Private Declare Auto Function GetVolumeInformation Lib "kernel32.dll" (ByVal RootPathName As String, ByVal VolumeNameBuffer As System.Text.StringBuilder, ByVal VolumeNameSize As Integer, ByRef VolumeSerialNumber As UInteger, ByRef MaximumComponentLength As UInteger, ByRef FileSystemFlags As UInteger, ByVal FileSystemNameBuffer As System.Text.StringBuilder, ByVal FileSystemNameSize As Integer) As Boolean

    Private Function LicenceFile() As String
        Return WorkPath() & "\" & My.Application.Info.AssemblyName & ".lic"
    End Function

    ''' <summary>
    ''' The serial number of the volume that holds the work folder, as 8 hex digits. Where the
    ''' system has no such call (not Windows) it is empty.
    ''' </summary>
    Public Function GetVolumeSerialNo() As String
        Try
            Dim serial As UInteger = 0
            If GetVolumeInformation(IO.Path.GetPathRoot(WorkPath()), Nothing, 0, serial, 0, 0, Nothing, 0) Then
                Return serial.ToString("X8")
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The expiry date of a release code: a 16-bit count of days from 1 January 2000.
    ''' </summary>
    Public Function Int2Date(ByVal Days As Integer) As Date
        Return New Date(2000, 1, 1).AddDays(Days)
    End Function

    ''' <summary>
    ''' Loads LicenceInfo from the encrypted licence file. A missing or unreadable file, or one
    ''' written for another volume, returns False and leaves LicenceInfo as it was.
    ''' </summary>
    Public Function ReadLicence() As Boolean
        Try
            Dim l As String() = Split(Crypto.decrypt(IO.File.ReadAllText(LicenceFile())), "|")
            If l.Length <> 6 OrElse l(5) <> GetVolumeSerialNo() Then Return False
            Dim li As LicenceInfoStructure = LicenceInfo
            li.KeyCode = l(0)
            li.ReleaseCode = l(1)
            li.TypedReleaseCode = l(2)
            li.ExpiryDate = Date.ParseExact(l(3), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            li.Modules = CInt(l(4))
            li.HDDSerialNo = l(5)
            li.Expired = IIf(DateDiff(DateInterval.Day, Now, li.ExpiryDate) < 0, "1", "0")
            LicenceInfo = li
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function WriteLicence(ByVal Info As LicenceInfoStructure) As Boolean
        Try
            CreateFileWorkspace()
            IO.File.WriteAllText(LicenceFile(), Crypto.encrypt(Join(New String() {Info.KeyCode, Info.ReleaseCode, Info.TypedReleaseCode, Info.ExpiryDate.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture), CStr(Info.Modules), Info.HDDSerialNo}, "|")))
            Return True
        Catch ex As Exception
            MsgBox("Cannot write the licence file!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Licence Management")
            Return False
        End Try
    End Function

End Module
