''' <summary>
''' Deletes rows from the Locations table that match values typed into a location combo and four AF
''' combos. On load it opens the database, calling Close if OpenDB returns False, then labels the AF
''' fields from config and fills the combos with LoadCombo. On OK each filled combo adds a condition
''' to a WHERE clause. With no condition it asks twice before deleting every row, then runs
''' DeleteQuery and reports the count.
''' </summary>
Public Class frmClearLocations

    ''' <summary>
    ''' Set True while the load handler fills the combos and set back to False when it finishes.
    ''' </summary>
    Private mask As Boolean = False

    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2

    ''' <summary>
    ''' After the default handling, a hit test that lands on the caption is changed to 0
    ''' (HTNOWHERE), so the title bar cannot be used to drag the window.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' The base call must run first so that m.Result holds the system's hit-test answer.
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New System.IntPtr(0)
            End If
        End If

    End Sub

    Private Sub frmClear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mask = True

        If Not OpenDB() Then Close()

        Text = "Clear Locations..."

        ' An AF name that is empty or only spaces in config falls back to the default label, so "
        ' " shows "AF1".
        lblAF1.Text = IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1")
        lblAF2.Text = IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2")
        lblAF3.Text = IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3")
        lblAF4.Text = IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4")

        LoadCombo(cbLocation, "", "Locations")
        LoadCombo(cbAF1, "", "")
        LoadCombo(cbAF2, "", "")
        LoadCombo(cbAF3, "", "")
        LoadCombo(cbAF4, "", "")

        mask = False

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Setting DialogResult closes the modal dialog without deleting anything.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim sql, fc As String
        Dim deletedCount As Integer
        Dim criteria As String = ""
        fc = ""

        With cbLocation
            If .Enabled AndAlso .Text <> "" Then
                ' Text containing "*" is compared with Like, each "*" becoming "%" before the query.
                ' Any other text uses "=".
                fc = IIf(Not .Text.Contains("*"), "=", "Like")
                ' " AND " goes before every clause but the first, so location "A*" with AF2 "X"
                ' gives Locations.LocationCode Like 'A*' AND Locations.AF2 = 'X'.
                If criteria <> "" Then criteria &= " AND "
                ' Single quotes are doubled to stay inside the SQL literal, so B'1 becomes 'B''1'.
                criteria &= "Locations.LocationCode " & fc & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With

        With cbAF1
            If .Enabled AndAlso .Text <> "" Then
                fc = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Locations.AF1 " & fc & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With

        With cbAF2
            If .Enabled AndAlso .Text <> "" Then
                fc = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Locations.AF2 " & fc & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With

        With cbAF3
            If .Enabled AndAlso .Text <> "" Then
                fc = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Locations.AF3 " & fc & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With

        With cbAF4
            If .Enabled AndAlso .Text <> "" Then
                fc = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Locations.AF4 " & fc & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With

        sql = "DELETE FROM Locations "

        If criteria.Length > 0 Then
            sql &= " WHERE " & criteria
        Else
            ' Answering No to either prompt leaves the dialog open and deletes nothing.
            If MsgBox("Setting no criteria will DELETE ALL LOCATIONS!", _
                      MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, _
                      "Confirm DELETE") = MsgBoxResult.No Then Exit Sub
            If MsgBox("Continuing will clear ALL locations from the database." & vbNewLine & _
                      vbNewLine & _
                      "Are you absolutely sure ?", _
                      MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                      "Clear ALL Locations") = MsgBoxResult.No Then Exit Sub
        End If

        ' The replacement covers the whole statement, so a "*" in any value becomes "%".
        deletedCount = DeleteQuery(sql.Replace("*", "%"))

        ' A result of -1 skips the message, but the dialog still closes with OK.
        If deletedCount <> -1 Then
            ' A count of 1 reads "1 record deleted."; a count of 3 reads "3 records deleted."
            MsgBox(deletedCount.ToString & " record" & _
                   IIf(deletedCount = 1, "", "s") & " deleted.", _
                   MsgBoxStyle.Information, "Clear Locations Result")
        End If
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class
