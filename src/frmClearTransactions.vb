''' <summary>
''' A dialog that deletes rows from the Transactions table that match filters the user sets. On load
''' it opens the database, blanks the four date and time pickers and fills the combos; a mask flag
''' keeps the OK button disabled while this happens. Each picker's CustomFormat marks whether that
''' field is set: a single space means unset, and the real format string means set. CheckEntry reads
''' those markers after every change and enables OK only for a consistent range. The OK handler
''' turns each non-empty enabled combo and each set date into a WHERE clause. It asks twice before
''' deleting with no criteria, runs the statement through DBStuff.DeleteQuery and reports how many
''' rows were deleted.
''' </summary>
Public Class frmClearTransactions

    ' These variables make the Custom Format String for the Time Picker calls
    Private CustomDateFormatString As String = "dd/MM/yyyy"
    Private CustomTimeFormatString As String = "HH:mm:ss"
    ''' <summary>
    ''' While True, CheckEntry returns False, so the OK button cannot be enabled by events that fire
    ''' while Load is setting up the controls.
    ''' </summary>
    Private mask As Boolean = False

    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2
    ''' <summary>
    ''' The default processing runs first, then a hit on the caption is reported as 0 (HTNOWHERE),
    ''' so the window cannot be dragged by its title bar.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0)
            End If
        End If
    End Sub

    Private Sub frmClear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mask = True

        ' If the database cannot be opened, the form closes and none of the setup below runs.
        If (Not DBStuff.OpenDB) Then
            Me.Close()
            Exit Sub
        End If

        ' Populate the transaction data information
        Me.Text = "Clear Transactions..."

        ' Set the date pickers to a blank value as default
        With Me.dtpStartDate
            ' A one-space custom format makes the picker look empty, and it is also the unset
            ' marker that CheckEntry and btnOK_Click compare against.
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        With Me.dtpStartTime
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        With Me.dtpFinishDate
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        With Me.dtpFinishTime
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        ' An AF caption comes from config when it holds more than whitespace; otherwise the label
        ' falls back to AF1 to AF4.
        Me.lblAF1.Text = IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1")
        Me.lblAF2.Text = IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2")
        Me.lblAF3.Text = IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3")
        Me.lblAF4.Text = IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4")

        ' Load the transaction combo fields with data
        DBStuff.LoadCombo(Me.cbRef, "", "Transactions")
        DBStuff.LoadCombo(Me.cbOpID, "", "Transactions")
        DBStuff.LoadCombo(Me.cbSerialNo, "", "Transactions")
        DBStuff.LoadCombo(Me.cbLocation, "", "Transactions")
        DBStuff.LoadCombo(Me.cbAF1, "", "")
        DBStuff.LoadCombo(Me.cbAF2, "", "")
        DBStuff.LoadCombo(Me.cbAF3, "", "")
        DBStuff.LoadCombo(Me.cbAF4, "", "")
        DBStuff.LoadCombo(Me.cbStatus, "", "Transactions")

        ' The mask must be cleared before CheckEntry runs. With every picker still blank,
        ' CheckEntry returns True, so OK starts enabled with no criteria.
        mask = False

        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim SQLStr As String
        Dim SQLWhere As String = ""
        Dim SQLLike As String = ""
        Dim nResult As Integer

        ' Each filter block below is skipped when its combo is disabled or empty. Any filter that
        ' applies is joined to the others with AND.
        With Me.cbAF1
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    ' An AF value lives on Locations, so it matches a transaction only when a
                    ' Locations row has the same LocationCode and a matching AF value. A
                    ' transaction with no such location never matches.
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "EXISTS (SELECT Locations.AF1 FROM Locations WHERE Locations.LocationCode = Transactions.LocationCode AND Locations.AF1 " & SQLLike & " '" & .Text.Replace("'", "''") & "')"
                End If
            End If
        End With

        With Me.cbAF2
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "EXISTS (SELECT Locations.AF2 FROM Locations WHERE Locations.LocationCode = Transactions.LocationCode AND Locations.AF2 " & SQLLike & " '" & .Text.Replace("'", "''") & "')"
                End If
            End If
        End With

        With Me.cbAF3
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "EXISTS (SELECT Locations.AF3 FROM Locations WHERE Locations.LocationCode = Transactions.LocationCode AND Locations.AF3 " & SQLLike & " '" & .Text.Replace("'", "''") & "')"
                End If
            End If
        End With

        With Me.cbAF4
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "EXISTS (SELECT Locations.AF4 FROM Locations WHERE Locations.LocationCode = Transactions.LocationCode AND Locations.AF4 " & SQLLike & " '" & .Text.Replace("'", "''") & "')"
                End If
            End If
        End With

        With Me.cbRef
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "Transactions.Reference " & SQLLike & " '" & .Text.Replace("'", "''") & "'"
                End If
            End If
        End With

        With Me.cbOpID
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "Transactions.OPID " & SQLLike & " '" & .Text.Replace("'", "''") & "'"
                End If
            End If
        End With

        With Me.cbSerialNo
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "Transactions.SerialNo " & SQLLike & " '" & .Text.Replace("'", "''") & "'"
                End If
            End If
        End With

        With Me.cbLocation
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "Transactions.LocationCode " & SQLLike & " '" & .Text.Replace("'", "''") & "'"
                End If
            End If
        End With

        With Me.cbStatus
            If .Enabled Then
                If .Text <> "" Then
                    SQLLike = IIf(.Text.Contains("*") = False, "=", "Like")
                    SQLWhere = SQLWhere + IIf(SQLWhere <> "", " AND ", "") & "Transactions.StatusCode " & SQLLike & " '" & .Text.Replace("'", "''") & "'"
                End If
            End If
        End With

        ' A date bound is added only when its date picker holds the real format; CheckEntry then
        ' guarantees the time is set too. The time is written on a 12-hour clock with AM/PM, for
        ' example "02:05:09 PM".
        If Me.dtpStartDate.CustomFormat = Me.CustomDateFormatString Then
            SQLWhere = SQLWhere + IIf(SQLWhere.Length > 0, " AND ", "") & "StartDTS >= '" & Format(Me.dtpStartDate.Value, "yyyy-MM-dd") & " " & Format(Me.dtpStartTime.Value, "hh:mm:ss tt") & "'"
        End If

        ' The finish bound is inclusive and tests FinishDTS, while the start bound tests StartDTS.
        If Me.dtpFinishDate.CustomFormat = Me.CustomDateFormatString Then
            SQLWhere = SQLWhere + IIf(SQLWhere.Length > 0, " AND ", "") & "FinishDTS <= '" & Format(Me.dtpFinishDate.Value, "yyyy-MM-dd") & " " & Format(Me.dtpFinishTime.Value, "hh:mm:ss tt") & "'"
        End If

        SQLStr = "DELETE FROM Transactions "
        ' With no criteria the statement deletes every row. Answering No to either prompt exits
        ' without deleting and leaves the dialog open.
        If (SQLWhere.Length > 0) Then
            SQLStr = SQLStr & " WHERE " & SQLWhere
        Else
            If (MsgBox("Setting no criteria will DELETE ALL TRANSACTIONS!", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Confirm DELETE") = MsgBoxResult.No) Then
                Exit Sub
            End If

            If (MsgBox("Continuing will clear ALL transactions from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL Transactions") = MsgBoxResult.No) Then
                Exit Sub
            End If
        End If

        ' The replacement runs on the whole statement, so every asterisk in any filter value
        ' becomes the % wildcard.
        nResult = DBStuff.DeleteQuery(SQLStr.Replace("*", "%"))

        ' A result of -1 shows no count, but the dialog still closes with OK.
        If nResult <> -1 Then
            MsgBox(nResult.ToString & " record" & IIf(nResult = 1, "", "s") & " deleted.", MsgBoxStyle.Information, "Clear Transactions Result")
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub dtpStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartDate.ValueChanged, dtpStartDate.MouseDown
        ' Picking a value swaps the blank format for the real one, which marks the date as set. A
        ' click does the same, as picking the date the picker already holds changes no value.
        dtpStartDate.CustomFormat = Me.CustomDateFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpFinishDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFinishDate.ValueChanged, dtpFinishDate.MouseDown
        dtpFinishDate.CustomFormat = Me.CustomDateFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    ''' <summary>
    ''' A click on a blank time picker first sets the time to midnight, so a newly enabled start
    ''' time begins at 00:00:00. Only the time part of this picker is used later.
    ''' </summary>
    Private Sub dtpStartTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpStartTime.MouseDown
        If dtpStartTime.CustomFormat <> Me.CustomTimeFormatString Then
            dtpStartTime.Value = dtpStartTime.MinDate & " 00:00:00"
        End If
        dtpStartTime.CustomFormat = Me.CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    ''' <summary>
    ''' Setting Value in the MouseDown handler also raises this event, so both paths leave the real
    ''' format in place.
    ''' </summary>
    Private Sub dtpStartTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartTime.ValueChanged
        dtpStartTime.CustomFormat = Me.CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpFinishTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpFinishTime.MouseDown
        If dtpFinishTime.CustomFormat <> Me.CustomTimeFormatString Then
            ' A newly enabled finish time defaults to 23:59:59, so the finish bound covers the
            ' whole chosen day.
            dtpFinishTime.Value = dtpFinishTime.MinDate & " 23:59:59"
        End If
        dtpFinishTime.CustomFormat = Me.CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpFinishTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFinishTime.ValueChanged
        dtpFinishTime.CustomFormat = Me.CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    ''' <summary>
    ''' On each side, a date and a time must be set together or left blank together. Either side may
    ''' stay blank, and all blank returns True.
    ''' </summary>
    Private Function CheckEntry() As Boolean
        Dim StartDate As Boolean = False
        Dim StartTime As Boolean = False
        Dim EndDate As Boolean = False
        Dim EndTime As Boolean = False

        If mask Then
            Return False
        End If

        If Me.dtpStartDate.CustomFormat = Me.CustomDateFormatString Then StartDate = True
        If Me.dtpStartTime.CustomFormat = Me.CustomTimeFormatString Then StartTime = True
        If Me.dtpFinishDate.CustomFormat = Me.CustomDateFormatString Then EndDate = True
        If Me.dtpFinishTime.CustomFormat = Me.CustomTimeFormatString Then EndTime = True

        If (StartDate = True And StartTime = False) Then Return False
        If (EndDate = True And EndTime = False) Then Return False

        If (StartTime = True And StartDate = False) Then Return False
        If (EndTime = True And EndDate = False) Then Return False

        ' Check start dates before end dates
        If (StartDate = True And StartTime = True And EndDate = True And EndTime = True) Then
            ' Each side's date and time come from two separate pickers, so they are joined as text
            ' and parsed back into one DateTime. For example, a start of 10:00:00 and a finish of
            ' 09:59:59 on the same day give a DateDiff of -1, and OK is disabled.
            Dim StartDateTime As DateTime = CDate(Format(Me.dtpStartDate.Value, "yyyy-MM-dd") & " " & Format(Me.dtpStartTime.Value, "hh:mm:ss tt"))
            Dim EndDateTime As DateTime = CDate(Format(Me.dtpFinishDate.Value, "yyyy-MM-dd") & " " & Format(Me.dtpFinishTime.Value, "hh:mm:ss tt"))
            If (DateDiff(DateInterval.Second, StartDateTime, EndDateTime) < 0) Then Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Clearing returns both start pickers to the unset marker, which removes the start bound from
    ''' the query and rechecks whether OK can be enabled.
    ''' </summary>
    Private Sub btnClearStartDTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearStartDTS.Click

        With Me.dtpStartDate
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        With Me.dtpStartTime
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub btnClearFinishDTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFinishDTS.Click

        ' Both finish pickers go back to the unset marker together, since CheckEntry rejects a
        ' date set without its time.
        With Me.dtpFinishDate
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        With Me.dtpFinishTime
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        btnOK.Enabled = CheckEntry()

    End Sub
End Class
