Public Class frmProgress

    Public Property msg() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
            lblMessage.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' A new job starts unaborted.
    ''' </summary>
    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ProcessingAbort = False
    End Sub

    ''' <summary>
    ''' The job's loop sees the flag at its next row, and stops.
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ProcessingAbort = True
    End Sub

End Class
