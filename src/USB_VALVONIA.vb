''' <summary>
''' Watches for the VALVONIA scanner on behalf of frmDataTransfer_VALVONIA: while a watcher runs, a
''' timer looks for the scanner through csp2 and raises USB_VALVONIA_Inserted when it appears (and
''' sets config.VALVONIA_USB_COMport to its port) or USB_VALVONIA_Removed when it goes.
''' </summary>
Public Class USB_VALVONIA

    Public USB_VALVONIA_Inserted As Boolean = False
    Public USB_VALVONIA_Removed As Boolean = False

    Private WithEvents tmrWatch As New Timer With {.Interval = 500}
    Private watchInsert As Boolean = False
    Private watchRemove As Boolean = False
    Private lastPort As Integer = -1

    ''' <summary>The port the scanner answers on, else -1.</summary>
    Public Function FindVALVONIADevice() As Integer
        For port As Integer = 1 To 255
            If Opticon.csp2.Detect(port) = STATUS_OK Then Return port
        Next
        Return -1
    End Function

    Public Sub Start_INSERT_USBHandler()
        watchInsert = True
        StartWatch()
    End Sub

    Public Sub Start_REMOVE_USBHandler()
        watchRemove = True
        StartWatch()
    End Sub

    Public Sub Stop_INSERT_USBHandler()
        watchInsert = False
        tmrWatch.Enabled = watchRemove
    End Sub

    Public Sub Stop_REMOVE_USBHandler()
        watchRemove = False
        tmrWatch.Enabled = watchInsert
    End Sub

    Private Sub StartWatch()
        lastPort = FindVALVONIADevice()
        tmrWatch.Start()
    End Sub

    Private Sub tmrWatch_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrWatch.Tick
        Dim port As Integer = FindVALVONIADevice()
        If port > 0 And lastPort <= 0 And watchInsert Then
            config.VALVONIA_USB_COMport = port
            USB_VALVONIA_Inserted = True
        ElseIf port <= 0 And lastPort > 0 And watchRemove Then
            USB_VALVONIA_Removed = True
        End If
        lastPort = port
    End Sub

End Class
