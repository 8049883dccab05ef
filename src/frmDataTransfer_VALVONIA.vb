''' <summary>
''' Runs the VALVONIA transfer screen: loading opens the database, restores the Ask4Ref checkbox,
''' looks for an attached device and starts the USB insert and remove handlers. USBTimer polls the
''' usb object's inserted and removed flags, running VALVONIAComms.DoVALVONIAComms with this form on
''' insertion and resetting the display on removal. Message and Info let that code update the labels
''' while it runs. Disposing stops both handlers and closes the database.
''' </summary>
Public Class frmDataTransfer_VALVONIA
    Dim usb As New USB_VALVONIA

    Private Sub frmDataTransfer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Errors are ignored so a failure stopping one handler does not skip the other or the
        ' database close.
        On Error Resume Next
        usb.Stop_INSERT_USBHandler()
        usb.Stop_REMOVE_USBHandler()
        Call DBStuff.CloseDB()
    End Sub

    Private Sub frmDataTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If DBStuff.OpenDB = False Then
            Me.Close()
            Exit Sub
        End If

        Me.Message = "Waiting for VALVONIA..."
        Me.ckbAsk4Ref.Checked = config.Ask4Ref 'setting the checkbox property causes the checkedchanged event to fire
        ' A port above zero means the device is already attached, so the inserted flag is set and
        ' the first tick starts a transfer without a plug-in event.
        config.VALVONIA_USB_COMport = usb.FindVALVONIADevice
        If config.VALVONIA_USB_COMport > 0 Then
            usb.USB_VALVONIA_Inserted = True
        End If

        usb.Start_INSERT_USBHandler()
        usb.Start_REMOVE_USBHandler()
        Hourglass(False)
    End Sub

    Public Property Message() As String
        Get
            Return Me.lblmsg.Text
        End Get
        Set(ByVal value As String)
            Me.lblmsg.Text = value
            lblmsg.Invalidate()
            lblmsg.Refresh()
            Me.Refresh()
            ' DoEvents lets the new text paint while long work runs on the UI thread, but it also
            ' processes other queued messages.
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Public Property Info() As String
        Get
            Return Me.lblInfo.Text
        End Get
        Set(ByVal value As String)
            Me.lblInfo.Text = value
            lblInfo.Visible = True
            lblInfo.Invalidate()
            lblInfo.Refresh()
            Me.Refresh()
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Private Sub USBTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles USBTimer.Tick
        ' The timer stays off while handling, so ticks pumped by DoEvents during DoVALVONIAComms cannot
        ' start a second transfer.
        USBTimer.Enabled = False
        If usb.USB_VALVONIA_Inserted Then
            ' Cleared before the transfer so one insertion starts only one transfer.
            usb.USB_VALVONIA_Inserted = False
            Call VALVONIAComms.DoVALVONIAComms(Me)
        ElseIf usb.USB_VALVONIA_Removed Then
            usb.USB_VALVONIA_Removed = False
            pb1.Value = 0 'reset progress
            pb1.Visible = False
            Info = ""
            Message = "Waiting for VALVONIA..."
        End If
        USBTimer.Enabled = True
        Err.Clear()
    End Sub

    'BLOCK MOVE - SYSTEM MENU CLOSE
    'This override disables the close item of the system menu and moving the form by its caption
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &H112 is WM_SYSCOMMAND and &HF060 is SC_CLOSE.
        If m.Msg = &H112 Then
            If m.WParam.ToInt32 = &HF060 Then
                Return
            End If
        End If
        ' &HA1 is WM_NCLBUTTONDOWN; a wParam of 2 is a hit on the caption.
        If m.Msg = &HA1 Then
            If m.WParam.ToInt32 = 2 Then
                Return
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub ckbAsk4Ref_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbAsk4Ref.CheckedChanged
        ' Saved to the INI file at once, so the choice survives a restart.
        config.Ask4Ref = Me.ckbAsk4Ref.Checked
        Call WriteINIfile()
    End Sub
End Class
