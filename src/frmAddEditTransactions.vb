''' <summary>
''' Edits one transaction record through the public Info structure: the caller fills Info, including
''' opmode, shows the form as a dialog, and reads Info back when the result is OK. Load copies Info
''' into text boxes and four date and time pickers, and btnOk_Click writes trimmed text, combined
''' start and finish stamps and elapsed seconds back into it. A picker counts as set only while its
''' CustomFormat equals the date or time format string; a single space shows it blank and means
''' unset, stored as DateTime.MinValue. Each change handler reruns CheckEntry to decide whether OK
''' is enabled, and the window cannot be dragged by its title bar.
''' </summary>
Public Class frmAddEditTransactions
    ''' <summary>
    ''' Info is both input and output: Load reads it and only btnOk_Click writes it, so after Cancel
    ''' it still holds what the caller passed in.
    ''' </summary>
    Public Info As infostructure
    Public Structure infostructure
        Dim opmode As mode
        Dim IDX As String
        Dim Reference As String
        Dim OpID As String
        Dim SerialNo As String
        Dim LocationCode As String
        Dim StatusCode As String
        Dim StartDTS As DateTime
        Dim FinishDTS As DateTime
        Dim Elapsed As Integer
    End Structure
    ''' <summary>
    ''' These two strings double as the "set" marker for the pickers, since CheckEntry and
    ''' btnOk_Click compare CustomFormat against them rather than reading a separate flag.
    ''' </summary>
    Dim CustomDateFormatString As String = "dd/MM/yyyy"
    Dim CustomTimeFormatString As String = "HH:mm:ss"
    ''' <summary>
    ''' True while Load fills the controls, because the assignments there raise the TextChanged and
    ''' ValueChanged handlers, and CheckEntry returns False until it is cleared.
    ''' </summary>
    Dim mask As Boolean = False
    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2
    ''' <summary>
    ''' After default processing, a hit on the caption is reported as 0, meaning nowhere, so
    ''' pressing on the title bar does not start a window drag.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New System.IntPtr(0)
            End If
        End If
    End Sub
    Private Sub frmAddEditTransactions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        mask = True
        With Info
            Select Case .opmode
                Case mode.ADD
                    Me.Text = "ADD Transaction"
                    tbReference.Text = ""
                    tbOperatorID.Text = ""
                    tbSerialNo.Text = ""
                    tbLocationCode.Text = ""
                    tbStatusCode.Text = ""

                    With dtpStartDate
                        ' A single-space custom format displays the picker empty, which is the
                        ' unset state that CheckEntry reads.
                        .CustomFormat = " "
                        .Format = Windows.Forms.DateTimePickerFormat.Custom
                    End With

                    With dtpStartTime
                        .CustomFormat = " "
                        .Format = Windows.Forms.DateTimePickerFormat.Custom
                    End With

                    With dtpFinishDate
                        .CustomFormat = " "
                        .Format = Windows.Forms.DateTimePickerFormat.Custom
                    End With

                    With dtpFinishTime
                        .CustomFormat = " "
                        .Format = Windows.Forms.DateTimePickerFormat.Custom
                    End With

                    tbElapsed.Text = ""

                Case mode.EDIT
                    Me.Text = "EDIT Transaction"
                    Dim ts As TimeSpan
                    tbReference.Text = .Reference
                    tbOperatorID.Text = .OpID
                    tbSerialNo.Text = .SerialNo
                    tbLocationCode.Text = .LocationCode
                    tbStatusCode.Text = .StatusCode

                    With dtpStartDate
                        ' MinValue is the stored form of "no start"; otherwise, assigning Value
                        ' raises ValueChanged when the value changes, and that handler stores the
                        ' format string that marks the picker as set.
                        If Info.StartDTS = DateTime.MinValue Then
                            .CustomFormat = " "
                            .Format = Windows.Forms.DateTimePickerFormat.Custom
                        Else
                            .CustomFormat = ""
                            .Format = Windows.Forms.DateTimePickerFormat.Short
                            .Value = Info.StartDTS
                        End If
                    End With

                    With dtpStartTime
                        If Info.StartDTS = DateTime.MinValue Then
                            .CustomFormat = " "
                            .Format = Windows.Forms.DateTimePickerFormat.Custom
                        Else
                            .CustomFormat = ""
                            .Format = Windows.Forms.DateTimePickerFormat.Time
                            .Value = Info.StartDTS
                        End If
                    End With

                    With dtpFinishDate
                        If Info.FinishDTS = DateTime.MinValue Then
                            .CustomFormat = " "
                            .Format = Windows.Forms.DateTimePickerFormat.Custom
                        Else
                            .CustomFormat = ""
                            .Format = Windows.Forms.DateTimePickerFormat.Short
                            .Value = Info.FinishDTS
                        End If
                    End With

                    With dtpFinishTime
                        If Info.FinishDTS = DateTime.MinValue Then
                            .CustomFormat = " "
                            .Format = Windows.Forms.DateTimePickerFormat.Custom
                        Else
                            .CustomFormat = ""
                            .Format = Windows.Forms.DateTimePickerFormat.Time
                            .Value = Info.FinishDTS
                        End If
                    End With

                    ' Elapsed is in seconds, and the hours come from TotalHours so they do not
                    ' wrap at 24; for example, 90000 seconds shows as "25h 0m 0s".
                    ts = New TimeSpan(0, 0, .Elapsed)
                    tbElapsed.Text = CInt(Fix(ts.TotalHours)) & "h " & ts.Minutes & "m " & ts.Seconds & "s"

            End Select
        End With
        ' OK starts enabled only if the loaded values already pass CheckEntry, so in ADD mode,
        ' with every picker blank, it starts disabled.
        mask = False
        btnOk.Enabled = CheckEntry()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Info.Reference = tbReference.Text.Trim
        Info.OpID = tbOperatorID.Text.Trim
        Info.SerialNo = tbSerialNo.Text.Trim
        INfo.LocationCode = tbLocationCode.Text.Trim
        Info.StatusCode = tbStatusCode.Text.Trim

        ' The date comes from the date picker and the time of day from the time picker, joined as
        ' "yyyy-MM-dd HH:mm:ss" text and converted back to DateTime; a pair that is not fully set
        ' is stored as MinValue.
        If dtpStartDate.CustomFormat = CustomDateFormatString And dtpStartTime.CustomFormat = CustomTimeFormatString Then
            Info.StartDTS = Format(dtpStartDate.Value, "yyyy-MM-dd") & " " & Format(dtpStartTime.Value, "HH:mm:ss")
        Else
            Info.StartDTS = DateTime.MinValue
        End If
        If dtpFinishDate.CustomFormat = CustomDateFormatString And dtpFinishTime.CustomFormat = CustomTimeFormatString Then
            Info.FinishDTS = Format(dtpFinishDate.Value, "yyyy-MM-dd") & " " & Format(dtpFinishTime.Value, "HH:mm:ss")
        Else
            Info.FinishDTS = DateTime.MinValue
        End If

        ' Elapsed is computed only when both ends are present; for example, a start of 08:00:00
        ' and a finish of 09:30:15 on the same day gives 5415 seconds, and otherwise 0 is stored.
        If Info.StartDTS <> DateTime.MinValue And Info.FinishDTS <> DateTime.MinValue Then
            Dim Seconds As Integer = DateDiff(DateInterval.Second, Info.StartDTS, Info.FinishDTS)
            Info.Elapsed = Seconds
        Else
            Info.Elapsed = 0
        End If
        ' Setting DialogResult closes a modally shown form and tells the caller to read Info.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Only the location code is required among these boxes, but each one rechecks so that OK
    ''' follows every keystroke.
    ''' </summary>
    Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOperatorID.TextChanged, tbSerialNo.TextChanged, tbReference.TextChanged, tbLocationCode.TextChanged, tbStatusCode.TextChanged
        btnOk.Enabled = CheckEntry()
    End Sub
    ''' <summary>
    ''' Any change to a picker's value marks it as set, including values assigned from code, and so
    ''' does a click on it, as picking the date it already holds changes no value.
    ''' </summary>
    Private Sub dtpStartDate_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpStartDate.ValueChanged, dtpStartDate.MouseDown
        dtpStartDate.CustomFormat = CustomDateFormatString
        btnOk.Enabled = CheckEntry()
    End Sub
    Private Sub dtpFinishDate_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpFinishDate.ValueChanged, dtpFinishDate.MouseDown
        dtpFinishDate.CustomFormat = CustomDateFormatString
        btnOk.Enabled = CheckEntry()
    End Sub

    ''' <summary>
    ''' A first click on a blank time picker seeds it with 00:00:00, so a start taken as a date
    ''' alone begins at midnight; only the time part of this picker is read later, so the date taken
    ''' from MinDate has no effect.
    ''' </summary>
    Private Sub dtpStartTime_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dtpStartTime.MouseDown
        If dtpStartTime.CustomFormat <> CustomTimeFormatString Then
            dtpStartTime.Value = dtpStartTime.MinDate & " 00:00:00"
        End If
        dtpStartTime.CustomFormat = CustomTimeFormatString
        btnOk.Enabled = CheckEntry()
    End Sub
    ''' <summary>
    ''' This also fires when the MouseDown handler assigns the seed value, and it sets the same
    ''' marker.
    ''' </summary>
    Private Sub dtpStartTime_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpStartTime.ValueChanged
        dtpStartTime.CustomFormat = CustomTimeFormatString
        btnOk.Enabled = CheckEntry()
    End Sub
    ''' <summary>
    ''' The finish time is seeded with 23:59:59 instead, so if both times are left as seeded on the
    ''' same date, the duration is 86399 seconds, shown as "23h 59m 59s".
    ''' </summary>
    Private Sub dtpFinishTime_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dtpFinishTime.MouseDown
        If dtpFinishTime.CustomFormat <> CustomTimeFormatString Then
            dtpFinishTime.Value = dtpFinishTime.MinDate & " 23:59:59"
        End If
        dtpFinishTime.CustomFormat = CustomTimeFormatString
        btnOk.Enabled = CheckEntry()
    End Sub
    Private Sub dtpFinishTime_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpFinishTime.ValueChanged
        dtpFinishTime.CustomFormat = CustomTimeFormatString
        btnOk.Enabled = CheckEntry()
    End Sub
    ''' <summary>
    ''' Returns whether OK may be enabled and, as a side effect, refreshes the elapsed text whenever
    ''' it gets past the pairing checks.
    ''' </summary>
    Private Function CheckEntry() As Boolean

        If mask Then
            Return False ' form is still loading
        End If

        Dim sd, ft, st, fd As Boolean
        Dim s, f As DateTime
        sd = False : st = False : fd = False : ft = False

        ' Each flag is True when its picker holds a value, as read from the CustomFormat marker.
        If dtpStartDate.CustomFormat = CustomDateFormatString Then sd = True
        If dtpStartTime.CustomFormat = CustomTimeFormatString Then st = True
        If dtpFinishDate.CustomFormat = CustomDateFormatString Then fd = True
        If dtpFinishTime.CustomFormat = CustomTimeFormatString Then ft = True

        ' Dates and times must be set in pairs: a date without its time, or a time without its
        ' date, at either end is rejected.
        If sd And Not st Then
            Return False
        End If
        If fd And Not ft Then
            Return False
        End If
        If st And Not sd Then
            Return False
        End If
        If ft And Not fd Then
            Return False
        End If

        ' At least one end must be given, and a single complete end on its own is allowed.
        If Not sd And Not st And Not fd And Not ft Then
            Return False
        End If

        ' With both ends set, the difference is taken in whole seconds; for example, a finish one
        ' hour before the start gives -3600 and shows the message instead of a duration.
        If sd And st And fd And ft Then
            s = Format(dtpStartDate.Value, "yyyy-MM-dd") & " " & Format(dtpStartTime.Value, "HH:mm:ss")
            f = Format(dtpFinishDate.Value, "yyyy-MM-dd") & " " & Format(dtpFinishTime.Value, "HH:mm:ss")
            Dim Seconds As Integer
            If DateDiff(DateInterval.Second, s, f) >= 0 Then
                Seconds = DateDiff(DateInterval.Second, s, f)
                Dim ts As New TimeSpan(0, 0, Seconds)
                tbElapsed.Text = CInt(Fix(ts.TotalHours)) & "h " & ts.Minutes & "m " & ts.Seconds & "s"
            Else
                tbElapsed.Text = "Finish is before start!"
                Return False
            End If
        Else
            ' With only one end set there is nothing to measure, so the box shows "0h 0m 0s".
            Dim ts As New TimeSpan(0, 0, 0)
            tbElapsed.Text = CInt(Fix(ts.TotalHours)) & "h " & ts.Minutes & "m " & ts.Seconds & "s"
        End If
        ' A location code that is blank or only spaces blocks OK, which matches the trimmed value
        ' that btnOk_Click stores.
        If tbLocationCode.Text.Trim.Length = 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Both pickers of the pair are blanked together so the pairing rule in CheckEntry stays
    ''' satisfied, and Format is reset too because EDIT mode may have switched it to Short or Time.
    ''' </summary>
    Private Sub btnClearStartDTS_Click(sender As System.Object, e As System.EventArgs) Handles btnClearStartDTS.Click
        dtpStartDate.CustomFormat = " "
        dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        dtpStartTime.CustomFormat = " "
        dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Sub btnClearFinishDTS_Click(sender As System.Object, e As System.EventArgs) Handles btnClearFinishDTS.Click
        dtpFinishDate.CustomFormat = " "
        dtpFinishDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        dtpFinishTime.CustomFormat = " "
        dtpFinishTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        btnOk.Enabled = CheckEntry()
    End Sub

End Class
