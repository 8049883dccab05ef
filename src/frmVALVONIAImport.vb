Imports System.IO

Public Class frmVALVONIAImport

    ''' <summary>
    ''' This stays empty if the file dialog is cancelled, and then Shown skips the import.
    ''' </summary>
    Dim filename As String = ""

    ''' <summary>
    ''' The setter repaints at once, so status text set by the pairing and processing calls (which
    ''' get this form) shows while they run.
    ''' </summary>
    Public Property Message As String
        Get
            Return lblmsg.Text
        End Get
        Set(value As String)
            lblmsg.Text = value
            lblmsg.Invalidate()
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' The database is closed on every close, including a cancel from Load.
    ''' </summary>
    Private Sub frmImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseDB()
    End Sub

    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        With OpenFileDialog1
            .Title = "Select an VALVONIA data file to import"
            If Common.config.VALVONIA_TRX_Path = "" Then
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).ToString()
            Else
                ' The dialog opens in the folder of the last file that was imported successfully.
                .InitialDirectory = System.IO.Path.GetDirectoryName(Common.config.VALVONIA_TRX_Path)
            End If
            .FileName = ""
            .Filter = "VALVONIA data files (*.txt)|*.txt"
            .FilterIndex = 1
            If .ShowDialog() = DialogResult.OK Then
                filename = .FileName
            Else
                Me.Close()
            End If
        End With
        If Not OpenDB() Then
            Return
        End If
    End Sub

    Private Sub frmImport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The selected file is first paired into DATA.PAIRED in the work path. That output is then
        ' processed.
        Dim pairedfilepath As String = Common.WorkPath()
        If filename.Length > 0 Then
            If VALVONIAComms.VALVONIA_PairData(Me, filename, pairedfilepath & "\DATA.PAIRED") Then
                If (DBStuff.VALVONIA_ProcessDownloadedData(Me, pairedfilepath & "\DATA.PAIRED")) Then
                    ' The path is saved to the INI file only when both the pairing and the
                    ' processing succeed.
                    Common.config.VALVONIA_TRX_Path = filename
                    Common.WriteINIfile()
                End If
            End If
        End If
        ' The form closes after the attempt, whether it succeeded or not.
        Me.Close()
    End Sub
End Class
