' Stand-in for FTDI's D2XX driver DLL (a Windows DLL that can't be had here), written from the
' program's callers as ../shared/CONTROLLER.md sets out: one USB-serial device, whose line leads to
' the stand-in controller (Controller.vb). Status 0 is OK; 1 is a handle that is not open, 2 a
' device that is not there.
Module D2XX
    Private Const SerialNumber As String = "TD000001"
    Private Const Description As String = "Twin stepper controller"
    Private ReadOnly device As New Controller
    Private openHandle As Integer

    Public Function FT_GetNumberOfDevices(ByRef count As Long, ByVal arg As String, ByVal flags As Integer) As Integer
        ' This reports one device whatever the flags ask, whereas D2XX counts the devices actually
        ' attached.
        count = 1
        Return 0
    End Function

    Public Function FT_GetDeviceString(ByVal index As Long, ByRef buffer As String, ByVal flags As Integer) As Integer
        If index <> 0 Then Return 2
        If flags = &H40000001 Then
            buffer = SerialNumber & vbNullChar
        ElseIf flags = &H40000002 Then
            buffer = Description & vbNullChar
        Else
            Return 2
        End If
        Return 0
    End Function

    Public Function FT_OpenByDescription(ByVal name As String, ByVal flags As Integer, ByRef handle As Integer) As Integer
        If name <> Description Then Return 2
        openHandle = 1
        handle = openHandle
        Return 0
    End Function

    Private Function Status(ByVal handle As Integer) As Integer
        Return If(handle <> 0 And handle = openHandle, 0, 1)
    End Function

    Public Function FT_ResetDevice(ByVal handle As Integer) As Integer
        Return Status(handle)
    End Function

    Public Function FT_SetBaudRate(ByVal handle As Integer, ByVal baud As Integer) As Integer
        ' The baud rate is ignored and only the handle is checked, as in the data, flow, RTS and
        ' DTR-clear calls here, whereas D2XX applies these settings to the chip.
        Return Status(handle)
    End Function

    Public Function FT_SetDataCharacteristics(ByVal handle As Integer, ByVal bits As Integer, ByVal stops As Integer, ByVal parity As Integer) As Integer
        Return Status(handle)
    End Function

    Public Function FT_SetFlowControl(ByVal handle As Integer, ByVal flow As Integer, ByVal xon As Integer, ByVal xoff As Integer) As Integer
        Return Status(handle)
    End Function

    Public Function FT_ClrRts(ByVal handle As Integer) As Integer
        Return Status(handle)
    End Function

    Public Function FT_ClrDtr(ByVal handle As Integer) As Integer
        Return Status(handle)
    End Function

    Public Function FT_SetDtr(ByVal handle As Integer) As Integer
        If Status(handle) = 0 Then device.RaiseDtr()
        Return Status(handle)
    End Function

    Public Function FT_Close(ByVal handle As Integer) As Integer
        If Status(handle) <> 0 Then Return Status(handle)
        openHandle = 0
        Return 0
    End Function

    Public Function FT_Purge(ByVal handle As Integer, ByVal mask As Integer) As Integer
        If Status(handle) = 0 And (mask And 1) <> 0 Then device.Purge()
        Return Status(handle)
    End Function

    Public Function FT_GetQueueStatus(ByVal handle As Integer, ByRef count As Integer) As Integer
        If Status(handle) = 0 Then count = device.Pending()
        Return Status(handle)
    End Function

    Public Function FT_Read_String(ByVal handle As Integer, ByRef buffer As String, ByVal count As Integer, ByRef read As Integer) As Integer
        If Status(handle) <> 0 Then Return Status(handle)
        Dim text As String = device.Take(count)
        buffer = text & Mid(buffer, text.Length + 1)
        read = text.Length
        Return 0
    End Function

    Public Function FT_Write_String(ByVal handle As Integer, ByVal text As String, ByVal length As Integer, ByRef written As Integer) As Integer
        If Status(handle) <> 0 Then Return Status(handle)
        device.Receive(Left(text, length))
        written = length
        Return 0
    End Function
End Module
