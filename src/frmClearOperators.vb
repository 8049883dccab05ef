' Dialog that deletes operator rows from the XLink table, either for one team or for all of them.
' Load opens the database and fills the team combo. OK turns the combo text into a WHERE clause,
' asks twice before a delete with no filter, runs the DELETE and reports the row count. The
' window-message override stops the title bar from acting as a caption.
Imports System.Data.SqlServerCe

Public Class frmClearOperators

    Dim mask As Boolean = False

    Dim WM_NCHITTEST As Integer = &H84
    Dim HTCAPTION As Integer = 2
    ''' <summary>
    ''' The base class hit-tests first; a caption result (2) is then replaced with 0, so pressing on
    ''' the title bar does not pick the window up for dragging.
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

        Me.Text = "Clear Operators..."

        LoadCombo(Me.cbTeam, "", "")

        mask = False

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

        With cbTeam
            ' Text containing * switches the test from = to Like. For example, team A* becomes
            ' XLink.Team Like 'A%' once the later * to % swap runs. Single quotes are doubled so a
            ' name such as a'b stays one SQL literal.
            If .Enabled = True AndAlso .Text <> "" Then
                '//translate the following 'add' method to a WHERE
                '//<location> like 'left%' -> <location> LIKE 'left%'
                '//<location> = 'something' -> <location> = 'something'
                Method = IIf(.Text.Contains("*") = False, "=", "Like")
                If Wheres <> "" Then Wheres &= " AND "
                Wheres &= "XLink.Team " & Method & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With

        SQL = "DELETE FROM XLink "
        If Wheres.Length > 0 Then
            SQL &= " WHERE " & Wheres
        Else

            ' Answering No to either prompt leaves without setting DialogResult, so the dialog
            ' stays open and nothing is deleted.
            If MsgBox("Setting no criteria will DELETE ALL OPERATORS!", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Confirm DELETE") = MsgBoxResult.No Then Exit Sub

            If MsgBox("Continuing will clear ALL operators from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Operators") = MsgBoxResult.No Then Exit Sub

        End If

        ' The * to % swap covers the whole statement, turning the user's wildcards into SQL Like
        ' wildcards.
        Dim nRows As Integer = DeleteQuery(SQL.Replace("*", "%"))

        ' A -1 return skips the count message, but DialogResult is still set to OK below.
        If nRows <> -1 Then

            MsgBox(nRows.ToString & " record" & IIf(nRows = 1, "", "s") & " deleted.", MsgBoxStyle.Information, "Clear Operators Result")

        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
