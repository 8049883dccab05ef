' Dialog that deletes rows from the Routes table, filtered by route code, location code, both or
' neither. Load opens the database, fills both combos and sets OK's enabled state through
' CheckEntry. OK joins a test from each enabled, non-empty combo with AND, demands two
' confirmations before a delete with no filter, runs the DELETE and reports how many rows went.
' The mask flag is raised while the form loads, so CheckEntry returns early during that time.
Imports System.Data.SqlServerCe

Public Class frmClearRoutes

    Dim mask As Boolean = False

    Dim WM_NCHITTEST As Integer = &H84
    Dim HTCAPTION As Integer = 2
    ''' <summary>
    ''' Same caption suppression as the operators dialog: after base processing, a caption hit
    ''' result becomes 0.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0)
            End If
        End If
    End Sub

    Private Sub frmClear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mask = True

        If OpenDB() = False Then
            Me.Close()
        End If

        Me.Text = "Clear Routes..."

        LoadCombo(Me.cbRoute, "", "Routes")
        LoadCombo(Me.cbLocation, "", "Routes")

        ' mask is cleared before CheckEntry is called, so the check takes its full path and
        ' returns True.
        mask = False

        btnOK.Enabled = CheckEntry()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim SQL As String

        '//prepare final SQL here
        '//add method
        Dim Wheres As String = ""

        '//where something <method> else
        Dim Method As String = ""

        ' Each combo adds its own test and Method is recomputed for each one, so one field can use
        ' = while the other uses Like.
        With cbRoute

            If .Enabled = True AndAlso .Text <> "" Then

                '//translate the following 'add' method to a WHERE
                '//<location> like 'left%' -> <location> LIKE 'left%'
                '//<location> = 'something' -> <location> = 'something'

                Method = IIf(.Text.Contains("*") = False, "=", "Like")

                If Wheres <> "" Then Wheres &= " AND "
                Wheres &= "Routes.RouteCode " & Method & " '" & .Text.Replace("'", "''") & "'"

            End If

        End With

        With cbLocation

            If .Enabled = True AndAlso .Text <> "" Then

                '//translate the following 'add' method to a WHERE
                '//<location> like 'left%' -> <location> LIKE 'left%'
                '//<location> = 'something' -> <location> = 'something'

                Method = IIf(.Text.Contains("*") = False, "=", "Like")

                ' Example: route R1 and location L* give Routes.RouteCode = 'R1' AND
                ' Routes.LocationCode Like 'L*', which the later swap turns into 'L%'.
                If Wheres <> "" Then Wheres &= " AND "
                Wheres &= "Routes.LocationCode " & Method & " '" & .Text.Replace("'", "''") & "'"

            End If

        End With

        SQL = "DELETE FROM Routes "
        If Wheres.Length > 0 Then
            SQL &= " WHERE " & Wheres
        Else

            ' Both prompts must be answered Yes. A No returns early with DialogResult unset and
            ' nothing deleted.
            If MsgBox("Setting no criteria will DELETE ALL ROUTES!", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Confirm DELETE") = MsgBoxResult.No Then Exit Sub

            If MsgBox("Continuing will clear ALL routes from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Routes") = MsgBoxResult.No Then Exit Sub

        End If

        ' Every * in the statement is replaced, including wildcards from either combo.
        Dim nRows As Integer = DeleteQuery(SQL.Replace("*", "%"))

        If nRows <> -1 Then

            MsgBox(nRows.ToString & " record" & IIf(nRows = 1, "", "s") & " deleted.", MsgBoxStyle.Information, "Clear Routes Result")

        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Function CheckEntry() As Boolean

        ' While mask is set the function exits with the Boolean default False, which would leave
        ' OK disabled.
        If mask = True Then Exit Function

        '//no entry checks for 'clear' method

        Return True

    End Function

End Class
