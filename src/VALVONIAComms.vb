' Downloads scan records from a VALVONIA device through the csp2 calls, or re-reads a text file of
' such records, and pairs each location's start and finish tags into pipe-separated activity rows.
' DoVALVONIAComms connects on the configured port, may check a licence with TestVALVONIALicence,
' sets the device clock and mode, and reads every packet. It then writes the rows to a HISTORY
' archive and to DATA.TRX, clears the device and passes DATA.TRX to
' VALVONIA_ProcessDownloadedData. VALVONIA_PairData applies nearly the same tag rules to a
' four-field text file, and VALVONIAErrNum2Str turns status codes into text. Both pairing routines
' keep their open activities in the module-level DL and g_DL structures and reset them first, so
' running the two at once would mix their state.
Imports Opticon

Module VALVONIAComms

    'My module level declarations
    Public Structure DLStructure
        ''' <summary>
        ''' One activity being built. The tag text after its prefix goes to Location or Status, and
        ''' the packet or file timestamps go to StartDTS and FinishDTS. A date still equal to
        ''' Nothing counts as unset, and the pairing code tests this to decide whether an activity
        ''' is open.
        ''' </summary>
        Dim Reference As String
        Dim OpID As String
        Dim SerialNo As String
        Dim Location As String
        Dim Status As String
        Dim StartDTS As Date
        Dim FinishDTS As Date
        ''' <summary>
        ''' Whole seconds from StartDTS to FinishDTS, filled by DateDiff once both are known. For
        ''' example, a start of 10:00:00 and a finish of 10:02:30 give 150. Rows written without a
        ''' finish carry 0.
        ''' </summary>
        Dim Elapsed As Integer
    End Structure

    ''' <summary>
    ''' Tracker for the plain location, "-", "%" and "." tags. It also carries the Reference, OpID
    ''' and SerialNo that go into every row it writes.
    ''' </summary>
    Public DL As DLStructure
    ''' <summary>
    ''' Second tracker whose Location and dates are changed only by the "/" and "$" tags. A "/"
    ''' visit can therefore stay open while DL tracks another location, and the two are flushed
    ''' separately after the last record.
    ''' </summary>
    Public g_DL As DLStructure

    ' Command status codes, value indicates the reason of the failure
    Public Const STATUS_OK As Long = 0

    ''' <summary>
    ''' Negative codes are failures returned by the csp2 calls. STATUS_OK, zero, is the success
    ''' value tested after Init, GetParam, SetTime, SetParam and ClearData, while GetPacket must
    ''' return more than it.
    ''' </summary>
    Public Const COMMUNICATIONS_ERROR As Long = -1
    Public Const BAD_PARAM As Long = -2
    Public Const SETUP_ERROR As Long = -3
    Public Const INVALID_COMMAND_NUMBER As Long = -4
    Public Const COMMAND_LRC_ERROR As Long = -7
    Public Const RECEIVED_CHARACTER_ERROR As Long = -8
    Public Const GENERAL_ERROR As Long = -9

    ' Windows errors
    Public Const FILE_NOT_FOUND As Long = 2
    ''' <summary>
    ''' The positive values 2 and 5 are standard Windows error numbers. They share the lookup in
    ''' VALVONIAErrNum2Str with the scanner codes, so one function can describe either kind.
    ''' </summary>
    Public Const ACCESS_DENIED As Long = 5

    ''' <summary>
    ''' Abort flag, reset at the start of each download. It is tested after Init, after ReadData and
    ''' after the record loop, and each test jumps to closedown so the port is restored.
    ''' </summary>
    Public CommsAbort As Boolean = False

    'Converts a status code to its description
    ' ErrNum		: Return code from a scanner function
    Function VALVONIAErrNum2Str(ByVal ErrNum As Integer) As String

        ' Each test below leaves as soon as one matches, and the codes are distinct, so their
        ' order does not matter. Any value without a constant, such as -5, -6 or a positive code
        ' other than 2 and 5, falls through to "Unknown Error".
        On Error Resume Next

        If ErrNum = STATUS_OK Then
            VALVONIAErrNum2Str = "OK"
            Exit Function
        End If

        If ErrNum = COMMUNICATIONS_ERROR Then
            VALVONIAErrNum2Str = "Communications Error"
            Exit Function
        End If

        If ErrNum = BAD_PARAM Then
            VALVONIAErrNum2Str = "Bad Parameter"
            Exit Function
        End If

        If ErrNum = SETUP_ERROR Then
            VALVONIAErrNum2Str = "Setup Error"
            Exit Function
        End If

        If ErrNum = INVALID_COMMAND_NUMBER Then
            VALVONIAErrNum2Str = "Invalid Command Number"
            Exit Function
        End If

        If ErrNum = COMMAND_LRC_ERROR Then
            VALVONIAErrNum2Str = "Command LRC Error"
            Exit Function
        End If

        If ErrNum = RECEIVED_CHARACTER_ERROR Then
            VALVONIAErrNum2Str = "Received Character Error"
            Exit Function
        End If

        If ErrNum = GENERAL_ERROR Then
            VALVONIAErrNum2Str = "General Error"
            Exit Function
        End If

        If ErrNum = FILE_NOT_FOUND Then
            VALVONIAErrNum2Str = "File Not Found"
            Exit Function
        End If

        If ErrNum = ACCESS_DENIED Then
            VALVONIAErrNum2Str = "Access Denied"
            Exit Function
        End If

        ' Reached only when nothing above matched; for example, ErrNum = 1 gives this text.
        VALVONIAErrNum2Str = "Unknown Error"
    End Function

    ''' <summary>
    ''' Runs one full download for frm and reports progress through its Message, Info and pb1
    ''' members. The order matters: the serial is read before the licence test, rows are written to
    ''' disk before the device is cleared, and processing runs only after a successful clear. Every
    ''' exit except a failed Init passes through closedown, which calls csp2.Restore.
    ''' </summary>
    Public Sub DoVALVONIAComms(ByVal frm As frmDataTransfer_VALVONIA)

        ' With On Error Resume Next, a runtime error in any step is skipped and the next line
        ' runs. The file writes below detect their own failures through Err.Number, and they clear
        ' Err first so that earlier errors do not count.
        On Error Resume Next

        Dim i As Integer
        Dim rc As Integer = 0
        ' no_rec_i counts the packets the device reports, and no_rec_dl counts the rows written.
        ' They can differ because one packet may yield zero, one or two rows.
        Dim no_rec_i As Integer = 0
        Dim no_rec_dl As Integer = 0
        Dim n As Integer = 0
        Dim file_name As String = ""
        Dim BCData As csp2.BarCodeDataPacket
        Dim strTemp As String
        Dim strData As String = ""
        Dim strStamp As String = ""
        Dim workpath As String
        ' Receives the GetParam reply. There are 33 bytes but 32 are requested, and the whole
        ' array, trailing zeros included, goes to TestVALVONIALicence, which strips null
        ' characters.
        Dim temp_buffer(0 To 32) As Byte
        ' Attempt counter shared by the three retry loops and reset before each of them.
        Dim itb As Integer
        Dim s As String

        CreateFileWorkspace()

        workpath = Common.WorkPath()

        itb = 0

        CommsAbort = False

        ' Taken once per run, so the archive name is fixed at the start. It is 14 digits with no
        ' separators: day, month, four-digit year, hours, minutes, seconds.
        strStamp = Format(Now(), "ddMMyyyyHHmmss")

        'Setup the environment - checks the return code for setup errors
        If Config.VALVONIA_USB_COMport >= 0 Then

            ' Reached only for a port number of zero or more; a negative one skips straight to
            ' closedown without calling Init.
            With frm
                .Message = "Connecting to VALVONIA..."
                ' Only a zero return from Init continues. Any other code takes the Exit Sub in the
                ' matching Else, which leaves before closedown and so never reaches Restore.
                If csp2.Init(Config.VALVONIA_USB_COMport) = STATUS_OK Then
                    If CommsAbort Then GoTo closedown

                    ' Vital to wake device
                    csp2.WakeUp()
                    csp2.WakeUp()
                    csp2.WakeUp()
                    ' Synchronise device
                    csp2.Interrogate()

                    'Interrogate VALVONIA
                    Dim strID As String = ""
                    ' GetDeviceId fills strID by reference. GetSwVersion fills the StringBuilder,
                    ' given a capacity argument of 256, and its text is used only on the Info
                    ' line.
                    csp2.GetDeviceId(strID)
                    Dim strSW As New System.Text.StringBuilder
                    csp2.GetSwVersion(strSW, 256)
                    ' The serial number is the last six characters of the device ID, or the whole
                    ' ID if it is shorter. TestVALVONIALicence compares against DL.SerialNo, so this
                    ' must be set before that call.
                    DL.SerialNo = Right(strID, 6)
                    ' Info shows the serial and then the version text, separated by four spaces.
                    .Info = "S/No.: " & DL.SerialNo & Space(4) & "SW: " & strSW.ToString

                    ' The licence is tested only when the licence Modules mask contains every bit
                    ' of MODULE_REMOTE_VALVONIA; otherwise the session goes on without the check.
                    If (Licence.LicenceInfo.Modules And Licence.MODULE_REMOTE_VALVONIA) = Licence.MODULE_REMOTE_VALVONIA Then
                        'Is VALVONIA licenced?
                        .Message = "Checking VALVONIA licence..."
                        itb = 0
                        ' One first read plus up to three retries: the counter reaches 4 on the
                        ' fourth failure, so there are four calls in all before the session gives
                        ' up. The reply bytes are then judged by TestVALVONIALicence.
                        rc = csp2.GetParam(38, temp_buffer, 32)
                        Do While rc <> STATUS_OK
                            itb = itb + 1
                            If itb > 3 Then
                                .Message = "Unable to check VALVONIA licence!"
                                GoTo closedown
                            End If
                            rc = csp2.GetParam(38, temp_buffer, 32)
                        Loop
                        ' A failed test ends the session before the clock, the mode or any data
                        ' are touched.
                        If Not TestVALVONIALicence(temp_buffer) Then
                            .Message = "VALVONIA licence is not valid!"
                            GoTo closedown
                        End If
                        .Message = "VALVONIA licence OK"
                    End If

                    'Look up the current operator
                    DL.OpID = LookupOperatorID(DL.SerialNo)

                    .Message = "Setting RTC to " & Now.ToString
                    itb = 0
                    ' Same four-attempt pattern as the licence read. Now is taken fresh on each
                    ' attempt, so a retry never sets a stale time.
                    rc = csp2.SetTime(Now)
                    Do While rc <> STATUS_OK
                        itb = itb + 1
                        If itb > 3 Then
                            .Message = "Unable to synchronise clock!"
                            GoTo closedown
                        End If
                        rc = csp2.SetTime(Now)
                    Loop

                    'Set operation mode
                    itb = 0
                    ' Eleven bytes are allocated, but only the first, set to 1, is sent because
                    ' the length argument is 1. The retry loop again allows four attempts.
                    Dim i_mode(0 To 10) As Byte
                    i_mode(0) = 1
                    rc = csp2.SetParam(4, i_mode, 1)
                    Do While rc <> STATUS_OK
                        itb = itb + 1
                        If itb > 3 Then
                            .Message = "Unable to set operation mode!"
                            GoTo closedown
                        End If
                        rc = csp2.SetParam(4, i_mode, 1)
                    Loop

                    'Read all the data on the VALVONIA
                    no_rec_i = csp2.ReadData
                    ' Tested once ReadData returns, so an abort raised during the read stops
                    ' before any dialog or download.
                    If CommsAbort Then GoTo closedown
                    If no_rec_i > 0 Then
                        ' With Ask4Ref set, the frmAutoEntry dialog must close with something
                        ' other than Cancel for the download to go on. Using disposes the form
                        ' before its result is tested.
                        If Config.Ask4Ref Then
                            Dim res As DialogResult = Windows.Forms.DialogResult.Cancel
                            Using frm2 As New frmAutoEntry
                                res = frm2.ShowDialog
                            End Using
                            If res = Windows.Forms.DialogResult.Cancel Then
                                .Message = "Download aborted!"
                                GoTo closedown
                            End If
                        Else
                            ' Without the dialog both trackers get an empty reference, so the Ref
                            ' column of every row is empty.
                            DL.Reference = ""
                            g_DL.Reference = DL.Reference
                        End If

                        ' In demo mode the count is read, but nothing is written and the device is
                        ' not cleared; execution then falls through to closedown.
                        If Licence.LicenceInfo.Demo Then
                            MsgBox("Processing of downloaded transactions is not supported in DEMO mode!", MsgBoxStyle.Critical)
                        Else
                            .Message = "Downloading, please wait..."
                            ' The bar's maximum equals the packet count and it advances once per
                            ' packet read, so it ends full only if every packet is read.
                            .pb1.Maximum = no_rec_i
                            .pb1.Value = 0
                            .pb1.Visible = True
                            .pb1.Invalidate()
                            .Refresh()

                            'Initialise activity storage
                            DL.Location = ""
                            DL.Status = ""
                            DL.StartDTS = Nothing
                            DL.FinishDTS = Nothing
                            DL.Elapsed = 0
                            ' Assigning a structure copies it, so g_DL starts with the same
                            ' Reference, OpID and SerialNo as DL but changes independently
                            ' afterwards.
                            g_DL = DL

                            'Initialise activity list
                            strData = "Ref|OpID|SerialNo|Location|Status|StartDTS|FinishDTS|Elapsed" & vbNewLine

                            'Retrieve each record and process it
                            For i = 0 To no_rec_i - 1
                                BCData = New csp2.BarCodeDataPacket
                                ' GetPacket must return a positive value for packet i. Zero or a
                                ' negative code jumps to closedown and discards the rows built so
                                ' far, with nothing written and nothing cleared.
                                If csp2.GetPacket(BCData, i) > STATUS_OK Then
                                    ' The first character of the bar data picks the rule, and Mid
                                    ' from position 2 drops that prefix, so "$DOCK" yields "DOCK".
                                    ' Each row has the eight header fields. A complete visit has
                                    ' both dates and Elapsed, an open one ends with "||0", and a
                                    ' "$" or "-" tag with no matching start gets an empty StartDTS
                                    ' and its own time as FinishDTS.
                                    Select Case Left(BCData.strBarData, 1)
                                        Case "$"
                                            'Location arrival
                                            If g_DL.Location.Length <> 0 And g_DL.StartDTS <> Nothing Then
                                                ' With the same location, "/DOCK" then "$DOCK" gives
                                                ' one complete DOCK row. A different name such as
                                                ' "$GATE" instead writes DOCK as open and GATE as
                                                ' finish-only: two rows.
                                                If g_DL.Location = Mid(BCData.strBarData, 2) Then
                                                    'Location arrival tag with same location as already specified,
                                                    'thus location departure
                                                    g_DL.FinishDTS = BCData.dtTimestamp
                                                    ' Whole seconds from start to finish; a finish
                                                    ' earlier than the start gives a negative number.
                                                    g_DL.Elapsed = DateDiff(DateInterval.Second, g_DL.StartDTS, g_DL.FinishDTS)
                                                    strData &= g_DL.Reference.ToString & "|" & _
                                                    g_DL.OpID.ToString & "|" & _
                                                    g_DL.SerialNo.ToString & "|" & _
                                                    g_DL.Location.ToString & "|" & _
                                                    g_DL.Status.ToString & "|" & _
                                                    Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                                    Format(g_DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                                    g_DL.Elapsed.ToString & vbNewLine
                                                    no_rec_dl += 1
                                                Else
                                                    'Location arrival tag without a location departure
                                                    'Store the current location as one without a finish
                                                    strData &= g_DL.Reference.ToString & "|" & _
                                                    g_DL.OpID.ToString & "|" & _
                                                    g_DL.SerialNo.ToString & "|" & _
                                                    g_DL.Location.ToString & "|" & _
                                                    g_DL.Status.ToString & "|" & _
                                                    Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                                    no_rec_dl += 1
                                                    'Store the new arrival location
                                                    g_DL.Location = Mid(BCData.strBarData, 2)
                                                    ' The new location's own time is stored as its
                                                    ' finish, and its row leaves StartDTS empty.
                                                    g_DL.FinishDTS = BCData.dtTimestamp
                                                    strData &= g_DL.Reference.ToString & "|" & _
                                                    g_DL.OpID.ToString & "|" & _
                                                    g_DL.SerialNo.ToString & "|" & _
                                                    g_DL.Location.ToString & "|" & _
                                                    g_DL.Status.ToString & "||" & _
                                                    Format(g_DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                                    no_rec_dl += 1
                                                End If
                                            Else
                                                'Location arrival with nothing specified on previous record
                                                g_DL.Location = Mid(BCData.strBarData, 2)
                                                ' With no open "/" visit, the "$" tag alone produces
                                                ' a finish-only row.
                                                g_DL.FinishDTS = BCData.dtTimestamp
                                                strData &= g_DL.Reference.ToString & "|" & _
                                                g_DL.OpID.ToString & "|" & _
                                                g_DL.SerialNo.ToString & "|" & _
                                                g_DL.Location.ToString & "|" & _
                                                g_DL.Status.ToString & "||" & _
                                                Format(g_DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                                no_rec_dl += 1
                                            End If
                                            ' g_DL is emptied after every "$" tag. A second "$"
                                            ' with no "/" in between therefore takes the
                                            ' finish-only branch.
                                            g_DL.Location = ""
                                            g_DL.Status = ""
                                            g_DL.StartDTS = Nothing
                                            g_DL.FinishDTS = Nothing
                                            g_DL.Elapsed = 0
                                        ' A "/" tag opens a visit in g_DL. It first writes any
                                        ' visit still open there as unfinished. It never touches
                                        ' DL, so a DL activity can stay open across it.
                                        Case "/"
                                            'Arriving at a site location
                                            If g_DL.Location.Length <> 0 And g_DL.StartDTS <> Nothing Then
                                                'Location arrival tag without a location departure
                                                'Store the current location as one without a finish
                                                strData &= g_DL.Reference.ToString & "|" & _
                                                g_DL.OpID.ToString & "|" & _
                                                g_DL.SerialNo.ToString & "|" & _
                                                g_DL.Location.ToString & "|" & _
                                                g_DL.Status.ToString & "|" & _
                                                Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                                no_rec_dl += 1
                                            End If
                                            g_DL.Location = Mid(BCData.strBarData, 2)
                                            g_DL.StartDTS = BCData.dtTimestamp
                                            g_DL.Status = ""
                                            g_DL.FinishDTS = Nothing
                                            g_DL.Elapsed = 0
                                        ' A "-" tag does for DL what "$" does for g_DL. It also
                                        ' accepts "-FINISH" in any letter case as closing whatever
                                        ' DL holds, so "BAY1" then "-finish" gives one complete
                                        ' BAY1 row.
                                        Case "-"
                                            'Leaving the current location
                                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                                                If DL.Location = Mid(BCData.strBarData, 2) Or _
                                                    BCData.strBarData.ToUpper = "-FINISH" Then
                                                    'Location arrival tag with same location as already specified,
                                                    'thus location departure or FINISH tag
                                                    DL.FinishDTS = BCData.dtTimestamp
                                                    DL.Elapsed = DateDiff(DateInterval.Second, DL.StartDTS, DL.FinishDTS)
                                                    strData &= DL.Reference.ToString & "|" & _
                                                    DL.OpID.ToString & "|" & _
                                                    DL.SerialNo.ToString & "|" & _
                                                    DL.Location.ToString & "|" & _
                                                    DL.Status.ToString & "|" & _
                                                    Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                                    Format(DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                                    DL.Elapsed.ToString & vbNewLine
                                                    no_rec_dl += 1
                                                Else
                                                    'Location arrival tag without a location departure
                                                    'Store the current location as one without a finish
                                                    strData &= DL.Reference.ToString & "|" & _
                                                    DL.OpID.ToString & "|" & _
                                                    DL.SerialNo.ToString & "|" & _
                                                    DL.Location.ToString & "|" & _
                                                    DL.Status.ToString & "|" & _
                                                    Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                                    no_rec_dl += 1
                                                    'Store the new arrival location
                                                    DL.Location = Mid(BCData.strBarData, 2)
                                                    DL.FinishDTS = BCData.dtTimestamp
                                                    strData &= DL.Reference.ToString & "|" & _
                                                    DL.OpID.ToString & "|" & _
                                                    DL.SerialNo.ToString & "|" & _
                                                    DL.Location.ToString & "|" & _
                                                    DL.Status.ToString & "||" & _
                                                    Format(DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                                    no_rec_dl += 1
                                                End If
                                            Else
                                                'Location arrival with nothing specified on previous record
                                                DL.Location = Mid(BCData.strBarData, 2)
                                                DL.FinishDTS = BCData.dtTimestamp
                                                strData &= DL.Reference.ToString & "|" & _
                                                DL.OpID.ToString & "|" & _
                                                DL.SerialNo.ToString & "|" & _
                                                DL.Location.ToString & "|" & _
                                                DL.Status.ToString & "||" & _
                                                Format(DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                                no_rec_dl += 1
                                            End If
                                            ' DL is emptied after every "-" tag but keeps its
                                            ' Reference, OpID and SerialNo.
                                            DL.Location = ""
                                            DL.Status = ""
                                            DL.StartDTS = Nothing
                                            DL.FinishDTS = Nothing
                                            DL.Elapsed = 0
                                        ' A "%" tag writes the open DL activity as unfinished only
                                        ' if it already has a status, then sets the new status and
                                        ' moves StartDTS to the tag's time. For example, "BAY1",
                                        ' "%LOAD", "%WAIT" writes BAY1 with LOAD as open (started
                                        ' at the LOAD time) and keeps BAY1 with WAIT open.
                                        Case "%"
                                            'Status
                                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing And DL.Status.Length <> 0 Then
                                                'Location arrival status built up before the status tag
                                                strData &= DL.Reference.ToString & "|" & _
                                                DL.OpID.ToString & "|" & _
                                                DL.SerialNo.ToString & "|" & _
                                                DL.Location.ToString & "|" & _
                                                DL.Status.ToString & "|" & _
                                                Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                                no_rec_dl += 1
                                            End If
                                            DL.Status = Mid(BCData.strBarData, 2)
                                            DL.StartDTS = BCData.dtTimestamp
                                        ' An operator badge writes any open DL activity as
                                        ' unfinished, uses the text after "." as the OpID for
                                        ' later DL rows, and clears the activity. g_DL keeps its
                                        ' earlier OpID.
                                        Case "."
                                            'Operator badge
                                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                                                'Location arrival awaiting a location departure or FINISH tag
                                                strData &= DL.Reference.ToString & "|" & _
                                                DL.OpID.ToString & "|" & _
                                                DL.SerialNo.ToString & "|" & _
                                                DL.Location.ToString & "|" & _
                                                DL.Status.ToString & "|" & _
                                                Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                                no_rec_dl += 1
                                            End If
                                            DL.OpID = Mid(BCData.strBarData, 2)
                                            DL.Location = ""
                                            DL.Status = ""
                                            DL.StartDTS = Nothing
                                            DL.FinishDTS = Nothing
                                            DL.Elapsed = 0
                                        ' Any other first character means a plain location tag,
                                        ' which never closes an activity, so an open DL activity
                                        ' is first written as unfinished. A leading "+" is
                                        ' removed, so "+BAY1" becomes "BAY1" while "BAY1" is kept
                                        ' whole. Empty bar data also lands here and leaves DL with
                                        ' no location, so it is never written.
                                        Case Else
                                            'Simple location tag
                                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                                                'Location tag following an incomplete location tag
                                                'Store the current location as one without a finish
                                                strData &= DL.Reference.ToString & "|" & _
                                                DL.OpID.ToString & "|" & _
                                                DL.SerialNo.ToString & "|" & _
                                                DL.Location.ToString & "|" & _
                                                DL.Status.ToString & "|" & _
                                                Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                                no_rec_dl += 1
                                            End If
                                            'Store the new location
                                            DL.Location = BCData.strBarData
                                            If DL.Location.StartsWith("+") Then DL.Location = (Mid(DL.Location, 2))
                                            DL.StartDTS = BCData.dtTimestamp
                                            DL.Status = ""
                                            DL.FinishDTS = Nothing
                                            DL.Elapsed = 0
                                    End Select

                                    ' The bar advances only for packets read. DoEvents below keeps
                                    ' the form responsive, but CommsAbort is not tested until the
                                    ' loop ends.
                                    .pb1.Increment(1)
                                    .pb1.Refresh()
                                Else
                                    GoTo closedown
                                End If
                                Application.DoEvents()
                            Next

                            'Last record processing
                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                                strData &= DL.Reference.ToString & "|" & _
                                DL.OpID.ToString & "|" & _
                                DL.SerialNo.ToString & "|" & _
                                DL.Location.ToString & "|" & _
                                DL.Status.ToString & "|" & _
                                Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                no_rec_dl += 1
                            End If
                            If g_DL.Location.Length <> 0 And g_DL.StartDTS <> Nothing Then
                                strData &= g_DL.Reference.ToString & "|" & _
                                g_DL.OpID.ToString & "|" & _
                                g_DL.SerialNo.ToString & "|" & _
                                g_DL.Location.ToString & "|" & _
                                g_DL.Status.ToString & "|" & _
                                Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                no_rec_dl += 1
                            End If

                            ' An abort raised during the loop takes effect here, before anything
                            ' reaches disk or the device is cleared.
                            If CommsAbort Then GoTo closedown

                            ' For example, 1 gives "1 record downloaded" and 3 gives "3 records
                            ' downloaded". The figure counts rows, not packets.
                            .Message = no_rec_dl & " record" & IIf(no_rec_dl <> 1, "s", "") & " downloaded"

                            'store data to disk
                            If Not My.Computer.FileSystem.DirectoryExists(workpath & "\HISTORY") Then
                                MkDir(workpath & "\HISTORY")
                            End If
                            ' The archive copy is written first. DATA.TRX is written only if the
                            ' archive succeeds, and the device is cleared only if both succeed, so
                            ' a failed write leaves the device uncleared.
                            Err.Clear()
                            file_name = "VALVONIA_" & strStamp & ".txt"
                            ' append is False, so an existing file with the same stamp is
                            ' replaced.
                            My.Computer.FileSystem.WriteAllText(workpath & "\HISTORY\" & file_name, strData, False)
                            ' Err was cleared just before, so a non-zero Err.Number here can only
                            ' come from this WriteAllText.
                            If Err.Number <> 0 Then
                                MsgBox("Cannot store downloaded data to local disk!" & vbCrLf & vbCrLf & _
                                        "Ensure local disk has enough storage space and that this application" & vbCrLf & vbCrLf & _
                                        "has the correct access permissions to the drive." & vbCrLf & vbCrLf & _
                                        Err.Description, MsgBoxStyle.Critical, "Download error")
                            Else
                                Err.Clear()
                                ' DATA.TRX is overwritten on each run and is the file
                                ' VALVONIA_ProcessDownloadedData reads.
                                My.Computer.FileSystem.WriteAllText(workpath & "\DATA.TRX", strData, False)
                                If Err.Number <> 0 Then
                                    MsgBox("Cannot store downloaded data to local disk!" & vbCrLf & vbCrLf & _
                                            "Ensure local disk has enough storage space and that this application" & vbCrLf & vbCrLf & _
                                            "has the correct access permissions to the drive." & vbCrLf & vbCrLf & _
                                            Err.Description, MsgBoxStyle.Critical, "Download error")
                                Else
                                    'Clear the VALVONIA
                                    csp2.WakeUp()
                                    csp2.WakeUp()
                                    csp2.WakeUp()
                                    csp2.Interrogate()
                                    ' The device is woken and interrogated again before ClearData,
                                    ' as at connection. A non-zero return shows the failure
                                    ' message and skips processing.
                                    rc = csp2.ClearData()
                                    If rc <> STATUS_OK Then
                                        .Message = "Unable to clear VALVONIA data"
                                    Else
                                        ' Processing runs only after the clear succeeds. The
                                        ' success message is shown only when
                                        ' VALVONIA_ProcessDownloadedData returns True.
                                        If VALVONIA_ProcessDownloadedData(frm, workpath & "\DATA.TRX") Then
                                            .Message = "It is now safe to unplug the VALVONIA."
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Reached when ReadData returns zero or less.
                        .Message = "VALVONIA has no records"
                    End If
                Else
                    Exit Sub
                End If
            End With

        End If
' Every GoTo and every normal finish lands here. Restore is called, and Err is cleared so the Sub
' returns without leaving an error set.
closedown:
        'Shut down the comm port
        csp2.Restore()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Converts a file of Reference|SerialNo|tag|timestamp lines into the same eight-field rows as
    ''' DoVALVONIAComms, writing an archive copy and then output_filename. Unlike the download, "%"
    ''' and "." tags here never write rows. Reference, SerialNo and OpID may change from line to
    ''' line. Most failures show a message box before returning False.
    ''' </summary>
    Public Function VALVONIA_PairData(ByVal frm As frmVALVONIAImport, ByVal input_filename As String, ByVal output_filename As String) As Boolean
        'Purpose:   Takes the input data, paired each record and write to the output file.
        'Inputs:    input_file      - file containing the input data
        '           output_filename - file to contain the output data
        'Returns:   Return true if event was processed correctly, else returns false.

        Try

            Dim workpath As String = Common.WorkPath()
            Dim data_raw As String = ""
            Dim data_formatted As String = ""
            Dim strStamp As String
            Dim no_records As Integer = 0
            Dim fi As IO.FileInfo

            'File name conventions
            strStamp = Format(Now(), "ddMMyyyyHHmmss")

            'Check input file exists
            fi = New IO.FileInfo(input_filename)
            ' A missing input returns False with no message, unlike the other failures below.
            If Not fi.Exists Then
                Return False
            End If

            'Read raw data
            Try
                ' A read failure, such as a locked or unreadable file, is reported and returns
                ' False.
                Dim strRAW As String = My.Computer.FileSystem.ReadAllText(fi.FullName)
                ' Character 26 and carriage returns are removed, so lines split on line feed alone
                ' and both CRLF and LF files work.
                data_raw = strRAW.Replace(Chr(26), "").Replace(vbCr, "")
            Catch ex As Exception
                MsgBox("Cannot find the selected data file!" & vbCrLf & vbCrLf & _
                "Ensure you have correct access permissions to open the selected file." & vbCrLf & vbCrLf & _
                ex.Message, MsgBoxStyle.Critical, "Remote VALVONIA import error")
                Return False
            End Try

            'Reset the output file
            Try
                ' Any existing output is reset to Normal attributes, which clears read-only, and
                ' then deleted. A later failure therefore leaves no stale output behind.
                If IO.File.Exists(output_filename) Then
                    IO.File.SetAttributes(output_filename, IO.FileAttributes.Normal)
                    IO.File.Delete(output_filename)
                End If
            Catch ex As Exception
                MsgBox("Cannot delete the our temporary working file!" & vbCrLf & vbCrLf & _
                "Ensure local disk has enough storage space and that this application" & vbCrLf & vbCrLf & _
                "has the correct access permissions to the drive." & vbCrLf & vbCrLf & _
                ex.Message, MsgBoxStyle.Critical, "Remote VALVONIA import error")
                Return False
            End Try

            'Split into lines
            Dim raw_a() As String = Split(data_raw.Replace(vbCr, ""), vbLf)

            With frm
                ' The maximum counts every line, header, blank and malformed ones included. Those
                ' lines never advance the bar, so it may stop short of full.
                .pb1.Maximum = raw_a.Length
                .pb1.Value = 0
                .Message = "Processing records..."
                .pb1.Refresh()
                .Refresh()
            End With
            ' Both trackers start fully empty, SerialNo included. The first data line therefore
            ' triggers an operator lookup unless its serial is empty.
            DL.Reference = ""
            DL.OpID = ""
            DL.SerialNo = ""
            DL.Location = ""
            DL.Status = ""
            DL.StartDTS = Nothing
            DL.FinishDTS = Nothing
            DL.Elapsed = 0
            g_DL = DL

            '----------------------------------------------
            ' Create file header and store in global string
            '----------------------------------------------
            data_formatted = "Ref|OpID|SerialNo|Location|Status|StartDTS|FinishDTS|Elapsed" & vbNewLine

            ' The header is recognised by its content, not its position, so a repeated header is
            ' skipped too. The header DoVALVONIAComms writes matches because its lowercase form
            ' contains "serialno|location".
            For Each d As String In raw_a
                ' Skip column header
                If InStr(d.ToLower, "serialno|location") > 0 Then Continue For

                'Split into fields
                Dim fields() As String = Split(d, "|")

                ' Only lines with exactly four fields are used: 0 reference, 1 serial number, 2
                ' tag, 3 timestamp. Blank lines and the eight-field rows that DoVALVONIAComms
                ' writes are ignored.
                If fields.Length = 4 Then
                    DL.Reference = fields(0)
                    ' The operator is looked up only when the serial differs from the previous
                    ' line's, so an OpID set by a "." tag lasts for later lines with the same
                    ' serial. For example, serials 111111, 111111, 222222 cause two lookups.
                    If fields(1) <> DL.SerialNo Then
                        DL.SerialNo = fields(1)
                        DL.OpID = LookupOperatorID(DL.SerialNo)
                    End If
                    ' g_DL takes this line's identity fields and has its Status cleared on every
                    ' line. Rows from "/" and "$" therefore always have an empty Status, and an
                    ' open visit written on a later line carries that later line's Reference and
                    ' SerialNo.
                    g_DL.Reference = DL.Reference
                    g_DL.SerialNo = DL.SerialNo
                    g_DL.OpID = DL.OpID
                    g_DL.Status = ""
                    'Process the line of data
                    Select Case Left(fields(2), 1)
                        Case "$"
                            'Location arrival
                            If g_DL.Location.Length <> 0 And g_DL.StartDTS <> Nothing Then
                                If g_DL.Location = (Mid(fields(2), 2)) Then
                                    'Location arrival tag with same location as already specified,
                                    'thus location departure
                                    g_DL.FinishDTS = CDate(fields(3))
                                    g_DL.Elapsed = DateDiff(DateInterval.Second, g_DL.StartDTS, g_DL.FinishDTS)
                                    data_formatted &= g_DL.Reference.ToString & "|" & _
                                    g_DL.OpID.ToString & "|" & _
                                    g_DL.SerialNo.ToString & "|" & _
                                    g_DL.Location.ToString & "|" & _
                                    g_DL.Status.ToString & "|" & _
                                    Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                    Format(g_DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                    g_DL.Elapsed.ToString & vbNewLine
                                    no_records += 1
                                Else
                                    'Location arrival tag without a location departure
                                    'Store the current location as one without a finish
                                    data_formatted &= g_DL.Reference.ToString & "|" & _
                                    g_DL.OpID.ToString & "|" & _
                                    g_DL.SerialNo.ToString & "|" & _
                                    g_DL.Location.ToString & "|" & _
                                    g_DL.Status.ToString & "|" & _
                                    Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                    no_records += 1
                                    'Store the new arrival location
                                    g_DL.Location = (Mid(fields(2), 2))
                                    g_DL.FinishDTS = CDate(fields(3))
                                    data_formatted &= g_DL.Reference.ToString & "|" & _
                                    g_DL.OpID.ToString & "|" & _
                                    g_DL.SerialNo.ToString & "|" & _
                                    g_DL.Location.ToString & "|" & _
                                    g_DL.Status.ToString & "||" & _
                                    Format(g_DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                    no_records += 1
                                End If
                            Else
                                'Location arrival with nothing specified on previous record
                                g_DL.Location = (Mid(fields(2), 2))
                                g_DL.FinishDTS = CDate(fields(3))
                                data_formatted &= g_DL.Reference.ToString & "|" & _
                                g_DL.OpID.ToString & "|" & _
                                g_DL.SerialNo.ToString & "|" & _
                                g_DL.Location.ToString & "|" & _
                                g_DL.Status.ToString & "||" & _
                                Format(g_DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                no_records += 1
                            End If
                            g_DL.Location = ""
                            g_DL.Status = ""
                            g_DL.StartDTS = Nothing
                            g_DL.FinishDTS = Nothing
                            g_DL.Elapsed = 0
                        ' Status is not cleared here because the per-line reset has already
                        ' emptied it.
                        Case "/"
                            'Arriving at a site location
                            If g_DL.Location.Length <> 0 And g_DL.StartDTS <> Nothing Then
                                'Location arrival tag without a location departure
                                'Store the current location as one without a finish
                                data_formatted &= g_DL.Reference.ToString & "|" & _
                                g_DL.OpID.ToString & "|" & _
                                g_DL.SerialNo.ToString & "|" & _
                                g_DL.Location.ToString & "|" & _
                                g_DL.Status.ToString & "|" & _
                                Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                no_records += 1
                            End If
                            g_DL.Location = (Mid(fields(2), 2))
                            g_DL.StartDTS = CDate(fields(3))
                            g_DL.FinishDTS = Nothing
                            g_DL.Elapsed = 0
                        Case "-"
                            'Leaving the current location
                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                                If DL.Location = (Mid(fields(2), 2)) Or _
                                    (fields(2)).ToUpper = "-FINISH" Then
                                    'Location arrival tag with same location as already specified,
                                    'thus location departure or FINISH tag
                                    DL.FinishDTS = CDate(fields(3))
                                    DL.Elapsed = DateDiff(DateInterval.Second, DL.StartDTS, DL.FinishDTS)
                                    data_formatted &= DL.Reference.ToString & "|" & _
                                    DL.OpID.ToString & "|" & _
                                    DL.SerialNo.ToString & "|" & _
                                    DL.Location.ToString & "|" & _
                                    DL.Status.ToString & "|" & _
                                    Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                    Format(DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|" & _
                                    DL.Elapsed.ToString & vbNewLine
                                    no_records += 1
                                Else
                                    'Location arrival tag without a location departure
                                    'Store the current location as one without a finish
                                    data_formatted &= DL.Reference.ToString & "|" & _
                                    DL.OpID.ToString & "|" & _
                                    DL.SerialNo.ToString & "|" & _
                                    DL.Location.ToString & "|" & _
                                    DL.Status.ToString & "|" & _
                                    Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                    no_records += 1
                                    'Store the new arrival location
                                    DL.Location = (Mid(fields(2), 2))
                                    DL.FinishDTS = CDate(fields(3))
                                    data_formatted &= DL.Reference.ToString & "|" & _
                                    DL.OpID.ToString & "|" & _
                                    DL.SerialNo.ToString & "|" & _
                                    DL.Location.ToString & "|" & _
                                    DL.Status.ToString & "||" & _
                                    Format(DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                    no_records += 1
                                End If
                            Else
                                'Location arrival with nothing specified on previous record
                                DL.Location = (Mid(fields(2), 2))
                                DL.FinishDTS = CDate(fields(3))
                                data_formatted &= DL.Reference.ToString & "|" & _
                                DL.OpID.ToString & "|" & _
                                DL.SerialNo.ToString & "|" & _
                                DL.Location.ToString & "|" & _
                                DL.Status.ToString & "||" & _
                                Format(DL.FinishDTS, "dd/MM/yyyy HH:mm:ss") & "|0" & vbNewLine
                                no_records += 1
                            End If
                            ' DL keeps its identity fields when emptied, and the next line
                            ' overwrites Reference anyway.
                            DL.Location = ""
                            DL.Status = ""
                            DL.StartDTS = Nothing
                            DL.FinishDTS = Nothing
                            DL.Elapsed = 0
                        ' A status tag only replaces DL.Status. No row is written and StartDTS
                        ' does not move, so with several "%" tags in one visit only the last
                        ' status appears in its row.
                        Case "%"
                            'Status
                            DL.Status = Mid(fields(2), 2)
                        ' Sets the operator on both trackers without writing any open activity.
                        ' Rows written later for an activity that is already open carry the new
                        ' OpID.
                        Case "."
                            'Operator badge
                            DL.OpID = Mid(fields(2), 2)
                            g_DL.OpID = Mid(fields(2), 2)
                        ' Unlike the download, Status is not cleared when a new location starts. A
                        ' status from an earlier "%" tag carries over to the next location until a
                        ' "-" tag clears DL.
                        Case Else
                            'Simple location tag
                            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                                'Location tag following an incomplete location tag
                                'Store the current location as one without a finish
                                data_formatted &= DL.Reference.ToString & "|" & _
                                DL.OpID.ToString & "|" & _
                                DL.SerialNo.ToString & "|" & _
                                DL.Location.ToString & "|" & _
                                DL.Status.ToString & "|" & _
                                Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                                no_records += 1
                            End If
                            'Store the new location
                            DL.Location = fields(2)
                            If DL.Location.StartsWith("+") Then DL.Location = (Mid(DL.Location, 2))
                            DL.StartDTS = CDate(fields(3))
                            DL.FinishDTS = Nothing
                            DL.Elapsed = 0
                    End Select

                    'Increment progress bar
                    If frm.pb1.Value + 1 <= frm.pb1.Maximum Then
                        frm.pb1.Increment(1)
                    End If
                    frm.pb1.Refresh()

                Else
                    ' Unexpected file format
                End If

                ' Runs for every line, skipped ones included, so the form keeps repainting during
                ' long files.
                System.Windows.Forms.Application.DoEvents()
            Next

            'Last record processing
            If DL.Location.Length <> 0 And DL.StartDTS <> Nothing Then
                data_formatted &= DL.Reference.ToString & "|" & _
                DL.OpID.ToString & "|" & _
                DL.SerialNo.ToString & "|" & _
                DL.Location.ToString & "|" & _
                DL.Status.ToString & "|" & _
                Format(DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                no_records += 1
            End If
            If g_DL.Location.Length <> 0 And g_DL.StartDTS <> Nothing Then
                data_formatted &= g_DL.Reference.ToString & "|" & _
                g_DL.OpID.ToString & "|" & _
                g_DL.SerialNo.ToString & "|" & _
                g_DL.Location.ToString & "|" & _
                g_DL.Status.ToString & "|" & _
                Format(g_DL.StartDTS, "dd/MM/yyyy HH:mm:ss") & "||0" & vbNewLine
                no_records += 1
            End If

            ' For example, 0 gives "0 records processed" and 1 gives "1 record processed".
            frm.Message = no_records & " record" & IIf(no_records <> 1, "s", "") & " processed"

            'store formatted data back to disk
            Try
                ' The archive is written before output_filename. If it fails, the output deleted
                ' earlier is not recreated and False is returned.
                If Not My.Computer.FileSystem.DirectoryExists(workpath & "\HISTORY") Then
                    MkDir(workpath & "\HISTORY")
                End If
                ' Uses the stamp taken at the start, so the archive name follows the same 14-digit
                ' pattern as a download's.
                Dim file_name As String = "VALVONIA_" & strStamp & ".txt"
                My.Computer.FileSystem.WriteAllText(workpath & "\HISTORY\" & file_name, data_formatted, False)
            Catch ex As Exception
                MsgBox("Cannot store processed data to local disk!" & vbCrLf & vbCrLf & _
                        "Ensure local disk has enough storage space and that this application" & vbCrLf & vbCrLf & _
                        "has the correct access permissions to the drive." & vbCrLf & vbCrLf & _
                        ex.Message, MsgBoxStyle.Critical, "Remote VALVONIA import error")
                Return False
            End Try

            Try
                ' True is returned only after this second write succeeds.
                My.Computer.FileSystem.WriteAllText(output_filename, data_formatted, False)
            Catch ex As Exception
                MsgBox("Cannot store processed data to local disk!" & vbCrLf & vbCrLf & _
                        "Ensure local disk has enough storage space and that this application" & vbCrLf & vbCrLf & _
                        "has the correct access permissions to the drive." & vbCrLf & vbCrLf & _
                        ex.Message, MsgBoxStyle.Critical, "Remote VALVONIA import error")
                Return False
            End Try

            Return True
        Catch ex As Exception
            ' Catches anything not handled above, such as a CDate failure, shows its text and
            ' returns False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Remote VALVONIA import error")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Decides whether the bytes read from the device hold a licence for the serial in DL.SerialNo.
    ''' The serial comes from that structure, not from a parameter. The bytes are decoded as UTF-8
    ''' with nulls removed, passed through Crypto.ToHex and then Crypto.decrypt, and split on "|".
    ''' It returns True only when there are exactly two parts, the first equals the serial, and the
    ''' second equals the serial times 7 plus 12. Any exception gives False.
    ''' </summary>
    Public Function TestVALVONIALicence(ByVal sp As Byte()) As Boolean

        Try

            Dim r As String
            Dim l As String()
            Dim u8 As New System.Text.UTF8Encoding()
            r = u8.GetString(sp)
            ' Removes null characters, such as unused zero bytes at the end of the reply buffer,
            ' before conversion.
            r = r.Replace(vbNullChar, "")
            l = Split(Crypto.decrypt(Crypto.ToHex(r)), "|")
            ' Exactly two parts are needed; any other count fails.
            If l.Length = 2 Then
                If l(0) = DL.SerialNo Then
                    ' For serial "000123", CInt gives 123, and 123 × 7 + 12 = 873, which must
                    ' equal the second part. A non-numeric serial or second part makes CInt or
                    ' CDbl throw, and the empty Catch turns that into False.
                    If CDbl(l(1)) = (CInt(DL.SerialNo) * 7) + 12 Then
                        Return True
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

        ' Reached after any failed test or swallowed exception.
        Return False

    End Function


End Module
