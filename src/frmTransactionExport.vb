Public Class frmTransactionExport

    ''' <summary>
    ''' The condition on Transactions that the export appends after WHERE: a ticked start and
    ''' finish bound StartDTS, both inclusive; empty when neither is ticked, so every row goes.
    ''' </summary>
    Public WHERE_CLAUSE As String = ""

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        WHERE_CLAUSE = ""
        If dtpStart.Checked Then
            WHERE_CLAUSE = "StartDTS >= '" & Format(dtpStart.Value, "yyyy-MM-dd hh:mm:ss tt") & "'"
        End If
        If dtpFinish.Checked Then
            WHERE_CLAUSE &= IIf(WHERE_CLAUSE.Length > 0, " AND ", "") & "StartDTS <= '" & Format(dtpFinish.Value, "yyyy-MM-dd hh:mm:ss tt") & "'"
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
