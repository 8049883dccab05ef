''' <summary>
''' Keeps the program's shared settings and file helpers. config is the single settings object.
''' ReadINIfile parses the Name=Value lines of the INI file in the work folder and converts each
''' value through ReadValue. WriteINIfile creates the folder if needed and writes the same names
''' back under a [Settings] header, so the two lists of names must stay matched. WorkPath gives the
''' folder where the INI file and the other workspace files sit.
''' </summary>
Public Module Common

    ''' <summary>
    ''' These numbers are what the INI file stores for ServerType, so 0 reads back as SQLCE and 1 as
    ''' DBENGINE.
    ''' </summary>
    Public Enum ServerTypes
        SQLCE = 0
        DBENGINE = 1
    End Enum

    Public Enum mode
        ADD = 0
        EDIT = 1
    End Enum

    ''' <summary>
    ''' The settings kept in the INI file. VALVONIA_USB_COMport and BLP_Mode are set while the
    ''' program runs and are not stored.
    ''' </summary>
    Public Class ConfigStructure
        Public ServerType As ServerTypes = ServerTypes.SQLCE
        Public SQLConnectionString As String = ""
        Public Maximized As Boolean = False
        ''' <summary>
        ''' The four folder defaults are taken from the user's Documents folder when the object is
        ''' built, and are kept unless the INI file names other folders.
        ''' </summary>
        Public OperatorPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Public LocationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Public RoutePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Public StatusPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Public VALVONIA_TRX_Path As String = ""
        Public AF1 As String = "AF1"
        Public AF2 As String = "AF2"
        Public AF3 As String = "AF3"
        Public AF4 As String = "AF4"
        Public Ask4Ref As Boolean = False
        Public PrinterPort As String = ""
        ''' <summary>
        ''' -1 means that no scanner port is known yet.
        ''' </summary>
        Public VALVONIA_USB_COMport As Integer = -1
        Public BLP_Mode As String = "0"
    End Class

    Public config As New ConfigStructure

    ''' <summary>
    ''' Set by the abort button of frmProgress and checked between the rows of a long job.
    ''' </summary>
    Public ProcessingAbort As Boolean = False

    ''' <summary>
    ''' The work folder: CommonApplicationData\CompanyName\AssemblyName.
    ''' </summary>
    Public Function WorkPath() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString
    End Function

    Private Function INIfile() As String
        Return WorkPath() & "\" & My.Application.Info.AssemblyName & ".ini"
    End Function

    Public Sub CreateFileWorkspace()
        ' CreateDirectory also makes the missing company folder above the work folder.
        If Not IO.Directory.Exists(WorkPath()) Then IO.Directory.CreateDirectory(WorkPath())
    End Sub

    Public Sub Hourglass(ByVal Show As Boolean)
        Cursor.Current = IIf(Show, Cursors.WaitCursor, Cursors.Default)
    End Sub

    Public Function IsDirectory(ByVal Path As String) As Boolean
        Return IO.Directory.Exists(Path)
    End Function

    ''' <summary>
    ''' Reads the Name=Value lines of the INI file into config. A missing file or a missing or bad
    ''' value leaves the default in place.
    ''' </summary>
    Public Sub ReadINIfile()
        ' Names match without regard to case, so servertype=1 still sets ServerType.
        Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If IO.File.Exists(INIfile()) Then
            For Each l As String In IO.File.ReadAllLines(INIfile())
                ' p > 0 skips lines with no = or with an empty name, such as the [Settings]
                ' header. Only the name is trimmed, so the value keeps any spaces after the =, and
                ' a later line with the same name wins.
                Dim p As Integer = l.IndexOf("=")
                If p > 0 Then values(l.Substring(0, p).Trim) = l.Substring(p + 1)
            Next
        End If
        With config
            ' The enum is passed as its Integer so the text converts to a number, e.g.
            ' ServerType=1 gives 1 and so DBENGINE.
            .ServerType = ReadValue(values, "ServerType", CInt(.ServerType))
            .SQLConnectionString = ReadValue(values, "SQLConnectionString", .SQLConnectionString)
            .Maximized = ReadValue(values, "Maximized", .Maximized)
            .OperatorPath = ReadValue(values, "OperatorPath", .OperatorPath)
            .LocationPath = ReadValue(values, "LocationPath", .LocationPath)
            .RoutePath = ReadValue(values, "RoutePath", .RoutePath)
            .StatusPath = ReadValue(values, "StatusPath", .StatusPath)
            .VALVONIA_TRX_Path = ReadValue(values, "VALVONIA_TRX_Path", .VALVONIA_TRX_Path)
            .AF1 = ReadValue(values, "AF1", .AF1)
            .AF2 = ReadValue(values, "AF2", .AF2)
            .AF3 = ReadValue(values, "AF3", .AF3)
            .AF4 = ReadValue(values, "AF4", .AF4)
            .Ask4Ref = ReadValue(values, "Ask4Ref", .Ask4Ref)
            .PrinterPort = ReadValue(values, "PrinterPort", .PrinterPort)
        End With
    End Sub

    Private Function ReadValue(ByVal values As Dictionary(Of String, String), ByVal Name As String, ByVal DefaultValue As Object) As Object
        ' CTypeDynamic converts the text to the type of the default, e.g. "True" to a Boolean.
        ' Text that cannot convert, such as Maximized=yes, throws and falls through to the
        ' default.
        Try
            If values.ContainsKey(Name) Then Return CTypeDynamic(values(Name), DefaultValue.GetType)
        Catch ex As Exception
        End Try
        Return DefaultValue
    End Function

    Public Function WriteINIfile() As Boolean
        Try
            CreateFileWorkspace()
            With config
                ' WriteAllLines replaces the whole file. Booleans are written as True or False,
                ' which ReadValue reads back.
                IO.File.WriteAllLines(INIfile(), New String() {"[Settings]",
                    "ServerType=" & CInt(.ServerType),
                    "SQLConnectionString=" & .SQLConnectionString,
                    "Maximized=" & .Maximized,
                    "OperatorPath=" & .OperatorPath,
                    "LocationPath=" & .LocationPath,
                    "RoutePath=" & .RoutePath,
                    "StatusPath=" & .StatusPath,
                    "VALVONIA_TRX_Path=" & .VALVONIA_TRX_Path,
                    "AF1=" & .AF1,
                    "AF2=" & .AF2,
                    "AF3=" & .AF3,
                    "AF4=" & .AF4,
                    "Ask4Ref=" & .Ask4Ref,
                    "PrinterPort=" & .PrinterPort})
            End With
            Return True
        Catch ex As Exception
            MsgBox("Cannot write the settings file!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Settings error")
            Return False
        End Try
    End Function

End Module
