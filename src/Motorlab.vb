' Runs a form that drives a stepper-motor controller over a USB serial link through the FT_ driver
' calls, sending short text commands and turning the replies into log entries, meters and
' drawings. OpenCommPort opens and configures the port, and setpoweron reads the controller
' version, four motor configurations and stored values. After that every exchange goes through
' SendContCom, which writes a command, waits for the reply and, for motion replies, reads the
' motor, position, current and speed back. Readmem and curmotorpos send R commands through
' SendContCom and parse the number after the first colon of motorrespons. Public fields carry the
' last reply, the active motor and the step mode between calls, so a nested call overwrites
' motorrespons and callers copy it first.
Imports System
Imports System.Drawing
Imports System.Threading
Imports System.Collections
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D


Public Class Motorlab
    ''' <summary>
    ''' Wraps the native key-state call; the handlers below test its Short result as a Boolean, so
    ''' any nonzero state counts as the key being down, whichever key raised the event.
    ''' </summary>
    Public Shared ReadOnly GetAsyncKeyState As Func(Of Integer, Short) = AddressOf User32.GetAsyncKeyState

    ''' <summary>
    ''' Set to 1 only when OpenCommPort finishes every step and back to 0 when Connect_Click closes
    ''' the port; setpoweron and SendContCom offer to connect while it is 0.
    ''' </summary>
    Public Isconnected As Integer
    Public PowerIsOn As Integer
    Public MotorIsSelected As Integer
    Public motornr As Integer
    Public logline As Integer
    ''' <summary>
    ''' Step time in microseconds taken from the last reply containing Steptime(us)=; SendContCom
    ''' replaces values below 10 with 3000 and waits twice this long for a reply.
    ''' </summary>
    Public curstepus As Integer
    Public gemlog As Boolean
    ''' <summary>
    ''' Filled for indexes 1 to 4 by setpoweron, one name per motor number; element 0 is not written
    ''' there.
    ''' </summary>
    Public motornames(4) As String
    ''' <summary>
    ''' Addresses read with RL commands to get a motor's position: motor n uses mem(n), so motor 2
    ''' reads RL72. Motorlab_Activated writes the same values again on each activation.
    ''' </summary>
    Public mem() As Integer = {24, 48, 72, 96, 120}
    Public motorrespons As String
    Public lastactivemotor As String
    ''' <summary>
    ''' Holds "0" or "1" as text: 0 when the last move's end position was not above its start.
    ''' tegnwheel's offset is derived from it.
    ''' </summary>
    Public lastretning As String
    Public primres As String
    Public moverespons As String
    Public contversion As String
    Public AntMicropulse As Integer
    Public sensorstate As Integer
    Public curmA As Integer
    ''' <summary>
    ''' While nonzero, SendContCom skips the wheel redraw and the extra controller read that the
    ''' redraw makes.
    ''' </summary>
    Public nowheeldraw As Integer
    Public newmnr As Integer
    Public lastdist As Integer
    Public velocity As Single

    ''' <summary>
    ''' History of manually sent commands, newest on top; stackidx is the position browsed with the
    ''' arrow keys.
    ''' </summary>
    Public comstack As New Stack
    Public stackidx As Integer
    ''' <summary>
    ''' 0 for half-step or quadrature sensor modes and 1 for full-step, set by readmotorsetup; step
    ''' counts and wheel geometry use the factor 2 - fullstep.
    ''' </summary>
    Public fullstep As Integer

    Public curmotorconfig As Integer
    ''' <summary>
    ''' Base address of the per-motor stroke values, five addresses apart, so motor 2 uses 240 for
    ''' the low word and 242 for the high word.
    ''' </summary>
    Public spinadr As Integer = 235

    ''' <summary>
    ''' Collects one reply and returns it without its last character, or returns a status or timeout
    ''' text in its place. Once a '&lt;' has arrived it waits in 10 ms slices until the length stops
    ''' growing; after that, or while no '&lt;' has come, a '&gt;' ends the loop. The timeout only
    ''' fires after more than maxtid passes, each sleeping at least 1 ms, and only when fewer than
    ''' two characters arrived, so a started reply keeps being waited for. Pressing Escape pulses
    ''' DTR while waiting.
    ''' </summary>
    Private Function read_data_until_hak(ByVal maxtid As Integer) As String
        Dim RxBytes As Integer
        Dim BytesRead As Integer
        Dim komma As Integer
        Dim pvt As Integer
        Dim tid As Integer
        Dim res As String
        Dim sidste As Integer
        Dim tidold As Integer
        Dim count As Integer
        Dim avail_data As String

        tidold = 0
        sidste = 0
        res = ""
        Dim Ferdig As Integer = 0
        Dim venttid As Integer = 1
        Do While Ferdig = 0
            ' A driver error ends the read at once, and the status text is returned where a reply
            ' would be, so callers log it like one.
            FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
            If FT_Status <> 0 Then
                res = "FT_Status=" & Str$(FT_Status)
                Return res
            End If
            If FT_RxQ_Bytes > 0 Then
                avail_data = Space(FT_RxQ_Bytes + 1)
                FT_Status = FT_Read_String(FT_Handle, avail_data, FT_RxQ_Bytes, BytesRead)
                If FT_Status <> 0 Then
                    res = "FT_Status=" & Str$(FT_Status)
                    Return res
                End If
                res = res & RTrim(avail_data)
            End If

            ' sidste latches once two checks 10 ms apart see the same length; only then can the
            ' ElseIf below look for the closing '>' in a reply that contains '<'.
            If InStr(res, "<") > 0 And sidste = 0 Then
                Sleep(10)
                If Len(res) = tidold Then
                    sidste = 1
                End If
                tidold = Len(res)
            ElseIf InStr(res, ">") > 0 Then
                res = Strings.Left(res, Len(res) - 1)
                Ferdig = 1
            End If
            Sleep(venttid)
            count = count + 1
            tid = count * (venttid + 5)
            If tid < 0 Then tid = 0
            If tid > RxBytes Then tid = RxBytes
            If count * venttid > maxtid And Len(res) < 2 Then
                Ferdig = 3
                res = "No response - timeout in " & Str$(maxtid) & "ms :" & res
            End If
            If GetAsyncKeyState(Keys.Escape) Then
                FT_SetDtr(FT_Handle)
                Sleep(10)
                FT_Status = FT_ClrDtr(FT_Handle)
            End If
        Loop

        ' The 13 characters of the label are skipped and the text up to the next line feed is
        ' read, so "Steptime(us)= 2500" followed by a line feed sets curstepus to 2500; values of
        ' 10 or less leave it unchanged.
        komma = InStr(res, "Steptime(us)=")
        If komma > 0 Then
            pvt = InStr(komma, res, vbLf)
            tid = Val(Trim$(Mid(res, komma + 13, pvt - komma - 13)))
            If tid > 10 Then
                curstepus = tid
            End If
        End If
        Return res


    End Function
    Private Sub Power_Click(sender As System.Object, e As System.EventArgs) Handles Power.Click
        setpoweron()
    End Sub
    ''' <summary>
    ''' Power-on reads the controller version, the four motor configs and the stored system values,
    ''' then selects the active motor. A driver error stops it, with power left off.
    ''' </summary>
    Public Sub setpoweron()
        Dim BytesRead As Integer
        Dim primvarg As Integer
        Dim BytesToWrite As String
        Dim respons As String
        Dim pvt As Integer
        Dim pro As Integer
        If Isconnected = 0 Then
            If vbYes <> MsgBox("Device not connected." & vbCr & "Connect now?", vbYesNo, "-") Then
                Exit Sub
            End If
            OpenCommPort()
        End If
        If PowerIsOn = 0 Then
            powerinitxt.Visible = True
            powerinitxt.ForeColor = Color.Red
            powerinitxt.Update()
            Poweronbar.Value = 5
            Poweronbar.Visible = True
            Poweronbar.Update()

            pontext.Text = "Reading device setup..."
            pontext.Visible = True
            pontext.Update()
            ' Anything already waiting is read first; if the P command brings no bytes within 100
            ' ms, this earlier text is what gets parsed below.
            respons = ""
            FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
            If FT_Status <> 0 Then
                pontext.Text = "Device not ready - Error code " & Str$(FT_Status)
                Exit Sub
            End If

            If FT_RxQ_Bytes > 0 Then
                respons = Space(FT_RxQ_Bytes + 1)
                FT_Status = FT_Read_String(FT_Handle, respons, FT_RxQ_Bytes, BytesRead)
                If FT_Status <> 0 Then
                    pontext.Text = "Device not ready - Error code " & Str$(FT_Status)
                    Exit Sub
                End If
            End If
            ' P is answered within a fixed 100 ms wait rather than through read_data_until_hak,
            ' and only the bytes queued by then are taken.
            BytesToWrite = "P" & vbCr
            Write_Data_String(BytesToWrite)
            Sleep(100)
            FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
            If FT_Status <> 0 Then
                pontext.Text = "Device not ready - Error code " & Str$(FT_Status)
                Exit Sub
            End If
            If FT_RxQ_Bytes > 0 Then
                respons = Space(FT_RxQ_Bytes + 1)
                FT_Status = FT_Read_String(FT_Handle, respons, FT_RxQ_Bytes, BytesRead)
                If FT_Status <> 0 Then
                    pontext.Text = "Device not ready - Error code " & Str$(FT_Status)
                    Exit Sub
                End If
            End If
            primres = Trim$(respons)
            motorrespons = RTrim$(respons)
            ' For a reply "*** ABC by x. vv z", the first part runs from after "*** " to the space
            ' before "by" (ABC) and the second from the character after the "." to the next space
            ' beyond it, giving "ABC - vv".
            If InStr(motorrespons, "***") > 0 Then
                pvt = InStr(motorrespons, "***")
                If pvt > 0 Then
                    pvt = pvt + 4
                    pro = InStr(pvt, motorrespons, "by")
                    contversion = Mid$(motorrespons, pvt, pro - pvt - 1)
                    pvt = InStr(pro, motorrespons, ". ")
                    pro = InStr(pvt + 3, motorrespons, " ")
                    contversion = contversion & " -" & Mid$(motorrespons, pvt + 1, pro - pvt - 1)
                    cver.Text = contversion
                    cver.Visible = True
                End If
            End If
            ' Only a WARNING found after the first character is logged; a reply that starts with
            ' it gives InStr 1 and is skipped.
            If InStr(primres.ToUpper, "WARNING") > 1 Then
                addtoinfo(primres, Color.Black)
            End If
            PowerIsOn = 1
            Power.BackColor = Color.Tomato
            Power.Update()

            selmot.Items.Clear()
            ' Logging is switched off during the many reads that follow and the saved checkbox
            ' state is restored afterwards; SendContCom and tunerpmbox use gemlog the same way.
            gemlog = Lognone.Checked
            Lognone.Checked = True
            Poweronbar.Value = 10
            Poweronbar.Update()

            pontext.Text = "Reading motor config..."
            pontext.Update()
            Sleep(10)
            ' Motor n's name becomes list entry n - 1 and motornames(n), so list index and motor
            ' number stay one apart.
            For primvarg = 1 To 4
                pontext.Text = "Reading motor #" & Trim$(Str(primvarg)) & " config..."
                pontext.Update()

                Motorsetup.getmotorconfig(primvarg)
                selmot.Items.Add(Trim$(Str(primvarg)) & ": " & Motorsetup.motornavn)
                motornames(primvarg) = Motorsetup.motornavn
                Poweronbar.Value = primvarg * 20
                Poweronbar.Update()
            Next
            pontext.Text = "Reading System parameters..."
            pontext.Update()

            ' The trackbar starts from D address 16, the value its MouseUp handler writes back;
            ' the quick boxes read addresses 18 to 21 and the two per-motor values at 56 and 57
            ' plus 24 per motor after the first, so motor 3 reads 104 and 105.
            Vs_TrackBar.Value = Readmem("D", 16)
            VSdisplay.Text = Vs_TrackBar.Value

            vuquick.Text = Trim$(Str(Readmem("", 18)))
            suquick.Text = Trim$(Str(Readmem("", 19)))
            vdquick.Text = Trim$(Str(Readmem("", 20)))
            sdquick.Text = Trim$(Str(Readmem("", 21)))
            cwpctquick.Text = Trim$(Str(Readmem("", 56 + 24 * (lastactivemotor - 1))))
            ccwpctquick.Text = Trim$(Str(Readmem("", 57 + 24 * (lastactivemotor - 1))))

            Lognone.Checked = gemlog
            Poweronbar.Value = 95
            Poweronbar.Update()
        Else

        End If
        Power.Update()
        ' Runs whether or not power was already on; address 1 gives the active motor number, and
        ' setting a different index raises selmot_SelectedIndexChanged, which sends the M command
        ' for that motor.
        selmot.SelectedIndex = Readmem("", 1) - 1
        powerinitxt.Visible = False
        Poweronbar.Visible = False
        pontext.Visible = False
    End Sub

    ''' <summary>
    ''' Appends a numbered entry under a dashed separator unless Lognone is checked, and with
    ''' Motorlog checked skips any text whose first character is R. The color is applied to a
    ''' selection starting at the former end of the text, that is at the separator, and the caret
    ''' placed there is what the box scrolls to.
    ''' </summary>
    Public Sub addtoinfo(ByVal txt As String, ByVal col As Color)
        Dim lcnt As Integer
        Dim linestring As String


        If Motorlog.Checked Then
            If InStr(txt, "R") = 1 Then
                Exit Sub
            End If
        End If
        If Lognone.Checked Then
        Else
            logline = logline + 1
            linestring = "-------------------------------------------------------------" & vbLf
            lcnt = Len(logview.Text)
            logview.Text = logview.Text & linestring & "[" & Trim$(Str(logline)) & "] " & txt
            logview.HideSelection = True
            logview.SelectionStart = lcnt
            logview.SelectionLength = Len(txt)
            logview.SelectionColor = col
            logview.Update()
            logview.SelectionLength = 0
            logview.ScrollToCaret()
            logview.ScrollToCaret()
            logview.SelectionLength = 0
        End If
    End Sub

    ''' <summary>
    ''' Finds the device, opens it by description, resets and purges it, then sets 19200 baud and 8
    ''' data bits and clears RTS and DTR; Isconnected is set only after every step succeeds. The
    ''' first string query fills the serial number shown in the status text; the loop reads each
    ''' device's description and stops at the first containing the marker text, and if none does,
    ''' the last description read is the one opened.
    ''' </summary>
    Public Sub OpenCommPort()
        Dim numDevs As Long
        Dim dispstat As String
        Dim i As Long
        Dim devnr As Long

        FT_Status = FT_GetNumberOfDevices(numDevs, vbNullChar, &H80000000)
        If FT_Status <> 0 Then
            PortOpen.Text = "Device not ready - Check cable - Error code " & Str$(FT_Status)
            Exit Sub
        End If
        dispstat = Space$(16)

        FT_Status = FT_GetDeviceString(devnr, dispstat, &H40000001)
        If FT_Status <> 0 Then
            If numDevs = 0 Then
                PortOpen.Text = "No Device - Check cable - Error code " & Str$(FT_Status)
            Else
                PortOpen.Text = "Dev count = " & Str$(numDevs) & "Device serial no. ready - Check cable - Error code " & Str$(FT_Status)
            End If
            Exit Sub
        End If
        ' The driver fills the space-padded buffer up to a null character, and only the text
        ' before it is kept.
        FT_Serial_Number = Strings.Left(dispstat, InStr(1, dispstat, vbNullChar) - 1)

        For i = 1 To numDevs
            devnr = i - 1
            dispstat = Space$(64)
            FT_Status = FT_GetDeviceString(devnr, dispstat, &H40000002)
            If FT_Status <> 0 Then
                PortOpen.Text = "Dev count = " & Str$(numDevs) & "Device description not ready - Check cable - Error code " & Str$(FT_Status)
                Exit Sub
            End If
            FT_Description = Strings.Left(dispstat, InStr(1, dispstat, vbNullChar) - 1)
            If InStr(FT_Description, "BRIBEZA") > 0 Then Exit For
        Next i

        FT_Status = FT_OpenByDescription(FT_Description, 2, FT_Handle)

        If FT_Status <> 0 Then
            PortOpen.Text = "Device not open - Error code " & Str$(FT_Status)
            Exit Sub
        End If
        ' From here on a failed step closes the handle again, so the next Connect can open it.
        FT_Status = FT_ResetDevice(FT_Handle)
        If FT_Status <> 0 Then
            PortOpen.Text = "Device reset failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If

        FT_Status = FT_Purge(FT_Handle, 3)
        If FT_Status <> 0 Then
            PortOpen.Text = "Purge buffers failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If


        FT_Status = FT_SetBaudRate(FT_Handle, 19200)
        If FT_Status <> 0 Then
            PortOpen.Text = "Set Baud Rate failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If


        FT_Status = FT_SetDataCharacteristics(FT_Handle, 8, 0, 0)
        If FT_Status <> 0 Then
            PortOpen.Text = "Set data bits failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If


        FT_Status = FT_SetFlowControl(FT_Handle, 0, 0, 0)
        If FT_Status <> 0 Then
            PortOpen.Text = "Set Flow Control failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If


        FT_Status = FT_ClrRts(FT_Handle)
        If FT_Status <> 0 Then
            PortOpen.Text = "Set TRS failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If
        FT_Status = FT_ClrDtr(FT_Handle)
        If FT_Status <> 0 Then
            PortOpen.Text = "Set DTR failed - Error code " & Str$(FT_Status)
            FT_Close(FT_Handle)
            Exit Sub
        End If
        PortOpen.Text = "Connected:  -  " & FT_Description & " - FT232 serial: " & FT_Serial_Number
        Isconnected = 1

    End Sub


    ''' <summary>
    ''' Toggles the connection: an open port is closed and both flags reset, otherwise OpenCommPort
    ''' is tried and reports its result in PortOpen.
    ''' </summary>
    Private Sub Connect_Click(sender As System.Object, e As System.EventArgs) Handles Connect.Click

        ' Purge is skipped if reset fails, but the port is closed either way. The flags are
        ' cleared, so the next Power click re-reads the setup.
        If Isconnected = 1 Then
            Isconnected = 0
            PortOpen.Text = "Closing port..."

            PortOpen.Update()
            FT_Status = FT_ResetDevice(FT_Handle)
            If FT_Status = 0 Then
                FT_Status = FT_Purge(FT_Handle, 3)
            End If
            FT_Status = FT_Close(FT_Handle)
            PortOpen.Text = "Not connected"
            PortOpen.Update()
            Isconnected = 0
            PowerIsOn = 0
            Power.BackColor = Color.LightGray
            Power.Update()
        Else
            PortOpen.Text = "Connecting..."
            PortOpen.Update()
            OpenCommPort()
        End If
    End Sub

    ''' <summary>
    ''' The version label shows the executable's last write date.
    ''' </summary>
    Private Sub Motorlab_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated

        Dim LastDate As Date
        Dim AppPath As String
        Dim i As Integer
        Dim FileInf As IO.FileInfo

        AppPath = Application.ExecutablePath()
        FileInf = New IO.FileInfo(AppPath)
        LastDate = FileInf.LastWriteTime

        version.Text = "Twindemo v1.1 - " & FormatDateTime(LastDate, DateFormat.ShortDate)
        ' Activated fires on every focus return, not once. fullstep is reset to 0 only while the
        ' power is off; once on, readmotorsetup sets it from the selected motor.
        For i = 0 To 4
            mem(i) = 24 * (i + 1)
        Next
        If PowerIsOn = 0 Then fullstep = 0
        spinadr = 235
        Me.Update()
    End Sub

    ''' <summary>
    ''' When a driver step fails the handler returns early and End is not reached from here;
    ''' otherwise it waits 100 ms and End stops the whole program.
    ''' </summary>
    Private Sub Motorlab_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Isconnected = 1 Then   ' Close port
            FT_Status = FT_ResetDevice(FT_Handle)
            If FT_Status <> 0 Then
                Exit Sub
            End If

            FT_Status = FT_Purge(FT_Handle, 3)

            If FT_Status <> 0 Then
                Exit Sub
            End If
            FT_Status = FT_Close(FT_Handle)
            If FT_Status <> 0 Then
                Sleep(10)
                Exit Sub
            End If
        End If
        Sleep(100)

        End
    End Sub


    ''' <summary>
    ''' Drains stale input, writes the command with a carriage return, reads the reply into
    ''' motorrespons and logs it. Commands starting with P get a fixed 20 ms wait and only refresh
    ''' the version label; others wait in read_data_until_hak for up to twice curstepus, 6000 with
    ''' the 3000 default. Replies whose first letter is S, G, U, M, Z, E or C lead to reading back
    ''' the active motor, position, sensor state, step time and current, updating the meters and
    ''' redrawing the wheel.
    ''' </summary>
    Public Sub SendContCom(ByVal comstring)
        Dim BytesToWrite As String
        Dim sacc As String
        Dim BytesRead As Integer
        Dim pvt As Integer
        Dim pro As Integer
        Dim posstr As String
        Dim pvtstr As String
        Dim comtype As String
        Dim anglestr As String
        Dim pos1 As Integer
        Dim pos2 As Integer
        Dim Power As Single
        Dim maxpower As Single
        Dim velpwm As Single
        Dim Rval As Byte
        Dim Gval As Byte
        Dim Bval As Byte
        Dim ledstr As String
        Dim Maxsupcur As Integer
        Dim Maxpowlimit As Integer
        If Isconnected = 0 Then
            If vbYes <> MsgBox("Device not connected." & vbCr & "Connect now?", vbYesNo, "-") Then
                Exit Sub
            End If
            OpenCommPort()
        End If
        FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
        If FT_Status <> 0 Then
            Exit Sub
        End If
        If FT_RxQ_Bytes > 0 Then
            sacc = Space(FT_RxQ_Bytes + 1)
            FT_Status = FT_Read_String(FT_Handle, sacc, FT_RxQ_Bytes, BytesRead)
            If FT_Status <> 0 Then
                Exit Sub
            End If
        End If


        BytesToWrite = comstring + vbCr
        Write_Data_String(BytesToWrite)

        If curstepus < 10 Then curstepus = 3000
        Dim tid As Long = curstepus * 2
        If Strings.Left(comstring, 1) = "P" Then
            Sleep(20)
            motorrespons = ""
            FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
            If FT_RxQ_Bytes > 0 Then
                sacc = Space(FT_RxQ_Bytes + 1)
                FT_Status = FT_Read_String(FT_Handle, sacc, FT_RxQ_Bytes, BytesRead)
                motorrespons = RTrim$(sacc)
                If InStr(motorrespons, "***") > 0 Then
                    pvt = InStr(motorrespons, "***")
                    If pvt > 0 Then
                        pvt = pvt + 4
                        pro = InStr(pvt, motorrespons, "by")
                        contversion = Mid$(motorrespons, pvt, pro - pvt - 1)
                        pvt = InStr(pro, motorrespons, ". ")
                        pro = InStr(pvt + 3, motorrespons, " ")
                        contversion = contversion & " -" & Mid$(motorrespons, pvt + 1, pro - pvt - 1)
                        cver.Text = contversion
                        cver.Visible = True
                    End If
                End If
            End If
        Else
            motorrespons = read_data_until_hak(tid)
        End If
        ' comtype comes from the reply, not from the command, so the further handling depends on
        ' the first character the controller sends back.
        comtype = Strings.Left(motorrespons, 1)
        addtoinfo(motorrespons, Color.Black)

        If comtype = "P" Then Exit Sub
        If (comtype = "S") Or (comtype = "G") Or (comtype = "U") Or (comtype = "M") Or (comtype = "P") Or (comtype = "Z") Or (comtype = "E") Or (comtype = "C") Then
            ' The reply is copied to primres and moverespons first because the nested reads below
            ' overwrite motorrespons; the parsing further down reads primres. The nested calls
            ' send R commands, and a reply whose first letter is outside the handled set returns
            ' right after logging, which keeps the recursion to one level.
            primres = motorrespons
            moverespons = primres
            SendContCom("R1")
            pvt = lastactivemotor
            ' lastactivemotor is text; it is parsed from the R1 reply and then set again from
            ' address 1, and a change of motor reloads its setup and its two quick values.
            lastactivemotor = Val(Strings.Right(motorrespons, Len(motorrespons) - InStr(motorrespons, ":")))
            lastactivemotor = Readmem("", 1)
            If pvt <> lastactivemotor Then
                gemlog = Lognone.Checked
                Lognone.Checked = True

                readmotorsetup()
                Lognone.Checked = gemlog
                cwpctquick.Text = Trim$(Str(Readmem("", 56 + 24 * (lastactivemotor - 1))))
                ccwpctquick.Text = Trim$(Str(Readmem("", 57 + 24 * (lastactivemotor - 1))))
            End If
            ' After this read motorrespons holds the position reply, so anglestr is the current
            ' position handed to tegnwheel, not a value from the move reply.
            SendContCom("RL" & Trim$(mem(lastactivemotor)))
            anglestr = Val(Strings.Right(motorrespons, Len(motorrespons) - InStr(motorrespons, ":")))
            ' Each of the next three blocks finds a label in the move reply and keeps only digits
            ' and minus signs from the text between it and the next line feed, so the number has
            ' to follow its label on the same line.
            pvt = InStr(primres, "ensor")
            If pvt > 0 Then
                pro = InStr(pvt, primres, vbLf)
                pvtstr = Mid$(primres, pvt, InStr(pvt, primres, vbLf) - pvt)
                posstr = Regex.Replace(pvtstr, "[^-\d]", "")
                sensorstate = Val(posstr)
            End If

            pvt = InStr(primres, "(us)")
            If pvt > 0 Then
                pro = InStr(pvt, primres, vbLf)
                pvtstr = Mid$(primres, pvt, InStr(pvt, primres, vbLf) - pvt)
                posstr = Regex.Replace(pvtstr, "[^-\d]", "")
                Beldemex_control.steptimeus = Val(posstr)
            End If
            pvt = InStr(primres, "mA")
            If pvt > 0 Then
                pro = InStr(pvt, primres, vbLf)
                pvtstr = Mid$(primres, pvt, InStr(pvt, primres, vbLf) - pvt)
                posstr = Regex.Replace(pvtstr, "[^-\d]", "")
                curmA = Val(posstr)
                ' A zero step time forces the shown current to zero; the bar is capped at the
                ' supply maximum, which readmotorsetup also sets as the bar's Maximum, while the
                ' label shows the uncapped value.
                If Beldemex_control.steptimeus = 0 Then curmA = 0
                If curmA > Motorsetup.maxsupplycur Then
                    mAbar.Value = Motorsetup.maxsupplycur
                Else
                    mAbar.Value = curmA
                End If
                mAlabel.Text = FormatNumber(curmA, 0) & " mA"
                mAbar.Visible = True
                mAlabel.Visible = True
            End If
            ' Tegn display:
            If comtype = "M" Then
                ' The motor number comes from the first three characters reduced to digits, so a
                ' reply starting "M3:" selects list index 2.
                newmnr = Val(Regex.Replace(Mid$(primres, 1, 3), "[^-\d]", ""))
                If newmnr > 0 Then
                    selmot.SelectedIndex = newmnr - 1
                    selmot.Update()
                End If
            End If

            If (comtype = "G") Or (comtype = "S") Or (comtype = "E") Then
                ' For Start and End, a span beginning 10 characters past the label, with its
                ' length set by where "for" follows, is reduced to digits; an end above the start
                ' sets lastretning to 1, and lastdist is the signed difference, so start 100 and
                ' end 40 give 0 and -60.
                pvt = InStr(primres, "Start")
                If pvt <> 0 Then
                    pro = InStr(pvt, primres, "for")
                    pvtstr = Mid$(primres, pvt + 10, pro - pvt - 1 - 5)
                    posstr = Regex.Replace(pvtstr, "[^-\d]", "")
                    pos1 = Val(posstr)
                    pvt = InStr(primres, "End")
                    If pvt <> 0 Then
                        pro = InStr(pvt, primres, "for")
                        pvtstr = Mid$(primres, pvt + 10, pro - pvt - 1 - 5)
                        posstr = Regex.Replace(pvtstr, "[^-\d]", "")
                        pos2 = Val(posstr)
                        If pos1 >= pos2 Then
                            lastretning = 0
                        Else
                            lastretning = 1
                        End If
                        lastdist = pos2 - pos1
                    End If
                End If
            End If
            If comtype = "U" Then
                ' U replies give the micro-pulse count from the span between "Micro" and "Sensor",
                ' reduced to digits the same way.
                If (InStr(primres, "Micro") > 0) And (InStr(primres, "Sensor") > 0) Then
                    pvt = InStr(primres, "Micro")
                    pro = InStr(pvt, primres, "Sensor")
                    pvtstr = Mid$(primres, pvt + 10, pro - pvt - 1 - 5)
                    posstr = Regex.Replace(pvtstr, "[^-\d]", "")
                    AntMicropulse = Val(posstr)
                End If
            End If
            ' Power in watts is trackbar value times mA over 10^6; it is clamped to 0 to 2.5 W for
            ' the bar color, fading blue to green below half and green to red above. For example
            ' 5000 and 300 mA give 1.5 W, velpwm 0.6, red 51, green 204 and color #33CC00.
            If (Strings.Left(primres, 1) <> "U") And (Strings.Left(primres, 1) <> "R") And (Strings.Left(primres, 1) <> "P") And (Strings.Left(primres, 1) <> "E") Then
                Power = Vs_TrackBar.Value * curmA / (10 ^ 6)
                Powproglabel.Text = FormatNumber(Power, 2) & " W"
                Powproglabel.Update()
                maxpower = 2.5

                If Power < 0 Then Power = 0
                If Power > maxpower Then Power = maxpower
                velpwm = Power / maxpower
                If velpwm <= 0.5 Then
                    Rval = 0
                    Gval = 255 * velpwm * 2
                    Bval = 255 - Gval
                Else
                    Rval = 255 * (velpwm - 0.5) * 2
                    Gval = 255 - Rval
                    Bval = 0
                End If
                ledstr = "#" & Strings.Right("00" & Hex$(Rval), 2) & Strings.Right("00" & Hex$(Gval), 2) & Strings.Right("00" & Hex$(Bval), 2)
                Dim col As Color = System.Drawing.ColorTranslator.FromHtml(ledstr)
                PowerBar.ForeColor = col
                PowerBar.Value = 100 * Power / maxpower
                PowerBar.Update()
                Currentwarning.Visible = False
                Powerwarning.Visible = False
                ' The current limit comes from D address 58 plus 24 per motor, using motornr from
                ' the list, and the power limit from D address 2 in milliwatts, hence Power *
                ' 1000.
                Maxsupcur = Readmem("D", 58 + 24 * (motornr - 1))
                If curmA > Maxsupcur Then
                    Currentwarning.Text = "Exceeding Supply Current limit" & Str$(Maxsupcur) & " mA"
                    Currentwarning.Visible = True
                End If
                Maxpowlimit = Readmem("D", 2)
                If Power * 1000 > Maxpowlimit Then
                    Powerwarning.Text = "Exceeding Power limit" & Str$(Maxpowlimit) & " mW"
                    Powerwarning.Visible = True
                End If
                Me.velocity = Beldemex_control.velocitycalc()
                If Me.velocity > 120 Then
                End If
                ' The label shows the full speed; only the bar is capped at 120 RPM, so 90 RPM
                ' fills it to 75.
                speedlabel.Text = FormatNumber(Me.velocity, 0) & " RPM"
                If Me.velocity > 120 Then Me.velocity = 120
                speedbar.Value = 100 * Me.velocity / 120
                speedbar.Update()
                speedlabel.Update()
            End If
            ' lastretning 0 gives an offset of 0.9 and 1 gives 0.1.
            If nowheeldraw = 0 Then tegnwheel(0.9 - lastretning * 0.8, anglestr)
        End If
    End Sub



    ''' <summary>
    ''' Sends "R" + type + address, so Readmem("D", 16) sends RD16, and returns Val of the text
    ''' after the first colon; with no colon the whole reply is parsed, and text not starting with a
    ''' number gives 0. The reply also stays in motorrespons.
    ''' </summary>
    Public Function Readmem(ByVal Type As String, ByVal Adr As Integer)
        Dim comstr As String

        comstr = "R" & Trim$(Type) & Trim$(Str(Adr))
        SendContCom(comstr)
        Return Val(Strings.Right(motorrespons, Len(motorrespons) - InStr(motorrespons, ":")))
    End Function
    ''' <summary>
    ''' lastactivemotor is clamped to 1 to 4 before indexing mem, so an out-of-range value reads
    ''' motor 1; motor 3 sends RL96.
    ''' </summary>
    Public Function curmotorpos()
        If lastactivemotor > 4 Or lastactivemotor < 1 Then
            lastactivemotor = 1
        End If

        SendContCom("RL" & Trim(mem(lastactivemotor)))
        Return Val(Strings.Right(motorrespons, Len(motorrespons) - InStr(motorrespons, ":")))
    End Function
    ''' <summary>
    ''' The text is stored as typed but sent in upper case; a text already in the history is not
    ''' pushed again, and browsing restarts from index 0.
    ''' </summary>
    Public Sub ManuelSend_Click(sender As System.Object, e As System.EventArgs) Handles ManuelSend.Click

        If Not comstack.Contains(ManuelCommand.Text) Then
            comstack.Push(ManuelCommand.Text)
        End If
        stackidx = 0
        SendContCom(ManuelCommand.Text.ToUpper())
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)
        SendContCom("Z")
    End Sub

    ''' <summary>
    ''' Stack.CopyTo lays the history out newest first, and the arrays have one spare slot, so
    ''' stepping past the oldest entry shows an empty box. After sending A, B and C the array is C,
    ''' B, A, empty; Down from index 0 shows B, and Up moves back toward C.
    ''' </summary>
    Public Sub ManuelCommand_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ManuelCommand.KeyDown
        Dim commarr() As String
        Dim commarr2() As String

        If GetAsyncKeyState(Keys.Enter) Then
            ManuelSend_Click(sender, e)
        ElseIf GetAsyncKeyState(Keys.Down) Then
            ReDim commarr(comstack.Count)
            If stackidx < comstack.Count Then stackidx = stackidx + 1
            comstack.CopyTo(commarr, 0)
            ManuelCommand.Text = commarr(stackidx)
            ManuelCommand.Update()
        ElseIf GetAsyncKeyState(Keys.Up) Then
            ReDim commarr2(comstack.Count)
            If stackidx > 0 Then stackidx = stackidx - 1
            comstack.CopyTo(commarr2, 0)
            ManuelCommand.Text = commarr2(stackidx)
            ManuelCommand.Update()
        End If
    End Sub

    ''' <summary>
    ''' Draws a slice of a large toothed wheel whose center lies six box heights above the picture,
    ''' with radii of 6.2 and 6.8 heights, so the rim crosses the box near its bottom. angyd is half
    ''' the angle in degrees that half the box width spans at the outer radius: for a 400 by 100
    ''' box, atan(400/1360) is about 16.4 degrees, giving about 8.2. Spokes are placed every half
    ''' angyd over 7 angyd around 270 degrees, shifted by pos, and every second one is filled, with
    ''' sensorstate choosing which.
    ''' </summary>
    Private Sub tegnwheel(ByVal pos As Single, ByVal count As Integer)
        Dim xcen As Long
        Dim ycen As Long
        Dim r1 As Long
        Dim r2 As Long
        Dim angyd As Single
        Dim vinkl_factor As Single
        Dim bredde As Integer
        Dim hoyde As Integer
        Dim sstr As Integer
        Dim tal As Integer
        Dim vinkp As Single
        Dim vinkslut As Single
        Dim gemvinkp As Single
        Dim xp1 As Single
        Dim yp1 As Single
        Dim xp2 As Single
        Dim yp2 As Single
        Dim antal As Integer

        Dim bmp As Bitmap
        Dim g As Graphics
        Dim drawPen As Pen
        Dim drawPen2 As Pen
        Dim bluePen As Pen
        Dim greenPen As Pen
        Dim redPen As Pen
        Dim fontty As Font
        Dim xp11 As Single
        Dim yp11 As Single
        Dim xp22 As Single
        Dim yp22 As Single

        bredde = wheelbox.Size.Width
        hoyde = wheelbox.Size.Height
        xcen = bredde / 2
        ycen = -6 * hoyde
        r2 = 0 - ycen + 0.8 * hoyde
        r1 = r2 - 0.6 * hoyde
        angyd = 45 / Math.Atan(1) * 0.5 * Math.Atan(bredde / (2 * r2))
        vinkl_factor = angyd
        ' pos is divided by 2 - fullstep, so in full-step mode the same offset moves the teeth
        ' twice as far; 270 degrees points straight down from the center because y is negated
        ' below.
        vinkp = -pos / (2 - fullstep) * vinkl_factor + (270 - 3 * angyd) - (0.25 * angyd)
        bmp = New Bitmap(bredde, hoyde)
        g = Graphics.FromImage(bmp)
        drawPen = New Pen(Color.Blue, CInt(r2 * 0.5 * Math.Tan(Math.Atan(1) * angyd / 45)))
        bluePen = New Pen(Color.Blue, CInt(hoyde / 30))
        drawPen2 = New Pen(Color.Black, 1)
        greenPen = New Pen(Color.LightGreen, 4)
        redPen = New Pen(Color.Red, 2)
        fontty = New Font("Microsoft Sans Serif", CInt(4 + hoyde / 40))
        g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
        g.DrawArc(bluePen, xcen - r1, ycen - r1, 2 * r1, 2 * r1, 180, 360)
        g.DrawArc(bluePen, xcen - r2, ycen - r2, 2 * r2, 2 * r2, 180, 360)
        gemvinkp = vinkp
        vinkslut = vinkp + 7 * angyd
        If lastretning = 0 And fullstep = 1 And lastdist <> 0 Then vinkp = vinkp - (0.5 * angyd)


        ' Labels are position + sstr - 1: for position 100 the first is 93 in half-step mode and
        ' 96 in full-step mode, rising by one per spoke in half-step and per second spoke in
        ' full-step.
        sstr = -6
        If fullstep = 1 Then sstr = -3
        antal = 0
        Do While vinkp < vinkslut
            tal = count + sstr - 1

            xp1 = r1 * Math.Cos(Math.Atan(1) * vinkp / 45) + xcen
            yp1 = (0 - r1) * Math.Sin(Math.Atan(1) * vinkp / 45) + ycen

            xp2 = r2 * Math.Cos(Math.Atan(1) * vinkp / 45) + xcen
            yp2 = (0 - r2) * Math.Sin(Math.Atan(1) * vinkp / 45) + ycen
            ' In full-step mode a green line is added a little before each filled spoke.
            If (antal + sensorstate) Mod 2 = 0 Then
                g.DrawLine(drawPen, CInt(xp1), CInt(yp1), CInt(xp2), CInt(yp2))
                If fullstep = 1 Then
                    xp11 = r1 * Math.Cos(Math.Atan(1) * (vinkp - (0.27 * angyd)) / 45) + xcen
                    yp11 = (0 - r1) * Math.Sin(Math.Atan(1) * (vinkp - (0.27 * angyd)) / 45) + ycen

                    xp22 = r2 * Math.Cos(Math.Atan(1) * (vinkp - (0.27 * angyd)) / 45) + xcen
                    yp22 = (0 - r2) * Math.Sin(Math.Atan(1) * (vinkp - (0.27 * angyd)) / 45) + ycen
                    g.DrawLine(greenPen, CInt(xp11), CInt(yp11), CInt(xp22), CInt(yp22))
                End If
            End If
            If fullstep = 0 Then
                sstr = sstr + 1
                g.DrawString(Str$(tal), fontty, Brushes.Black, xp2 - 15, yp2 + 5)
            ElseIf antal Mod 2 = 0 Then
                sstr = sstr + 1
                ' The label sits by this mark, also when the sensor state left it unfilled.
                xp22 = r2 * Math.Cos(Math.Atan(1) * (vinkp - (0.27 * angyd)) / 45) + xcen
                g.DrawString(Str$(tal), fontty, Brushes.Black, xp22 + 10, yp2 + 15)
            End If
            antal = antal + 1
            vinkp = vinkp + 0.5 * angyd
        Loop
        g.DrawLine(redPen, xcen, 0, xcen, hoyde)
        g.DrawRectangle(drawPen2, 0, 0, bredde - 1, hoyde - 1)

        If sensorstate = 1 Then

            g.FillEllipse(Brushes.Red, xcen - 8, 0, 16, 16)
        Else
            g.FillEllipse(Brushes.Black, xcen - 8, 0, 16, 16)
        End If
        ' Each redraw reads D address 16 again to refresh the speed trackbar, one more serial
        ' exchange per draw.
        Vs_TrackBar.Value = Me.Readmem("D", 16)
        Vs_TrackBar.Update()
        VSdisplay.Text = FormatNumber(Vs_TrackBar.Value, 0)
        VSdisplay.Update()
        Dim oldimage As Image = wheelbox.Image
        wheelbox.Image = bmp
        wheelbox.Update()
        ' The drawing tools and the image shown before are released.
        For Each used As IDisposable In New IDisposable() {g, drawPen, bluePen, drawPen2, greenPen, redPen, fontty}
            used.Dispose()
        Next
        If oldimage IsNot Nothing Then oldimage.Dispose()

    End Sub
    Private Sub video()
    End Sub
    ''' <summary>
    ''' Loads the active motor's configuration when curmotorconfig differs, then sets fullstep and
    ''' the counts per revolution from the sensor type: half-step shows twice fullcpr and quadrature
    ''' four times, so fullcpr 50 shows 100 or 200. A sensor type outside 0 to 4 leaves fullstep
    ''' unchanged.
    ''' </summary>
    Private Sub readmotorsetup()
        Dim ustr As String

        If curmotorconfig <> lastactivemotor Then Motorsetup.getmotorconfig(lastactivemotor)

        ustr = ""
        mAbar.Maximum = Motorsetup.maxsupplycur
        Select Case Motorsetup.senstype
            Case 0
                ustr = "Sensor: A Halfstep CPR:" & Str$(2 * Motorsetup.fullcpr)
                fullstep = 0
            Case 1
                ustr = "Sensor: A Fullstep CPR:" & Str$(Motorsetup.fullcpr)
                fullstep = 1
            Case 2
                ustr = "Sensor: B Halfstep CPR:" & Str$(2 * Motorsetup.fullcpr)
                fullstep = 0
            Case 3
                ustr = "Sensor: B Fullstep CPR:" & Str$(Motorsetup.fullcpr)
                fullstep = 1
            Case 4
                ustr = "Sensor A-B Quadrature CPR:" & Str$(4 * Motorsetup.fullcpr)
                fullstep = 0
        End Select
        Configdisplay.Text = "Motor #" & Trim$(Str$(lastactivemotor)) & " " & ustr

        MotorID.Text = Trim$(Motorsetup.motornavn)
    End Sub
    Private Sub setzero_Click(sender As System.Object, e As System.EventArgs) Handles setzero.Click
        SendContCom("Z0")
    End Sub

    ''' <summary>
    ''' Motor number is list index plus one; numbers 3 and above show the sensor-calibration box
    ''' with the current from address 55 plus 24 per motor, 103 for motor 3. The M command switches
    ''' the controller to that motor, and with the spindle option checked the stroke is read as an L
    ''' value at spinadr plus 5 per motor.
    ''' </summary>
    Private Sub selmot_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles selmot.SelectedIndexChanged
        motornr = 1 + selmot.SelectedIndex
        If motornr >= 3 Then
            Sensorcalbox.Visible = True
            Senscurrent.Text = Trim$(Str(Readmem("", 55 + 24 * (motornr - 1))))
        End If
        If motornr <= 2 Then
            Sensorcalbox.Visible = False
        End If
        SendContCom("M" & Trim$(Str(motornr)))
        If curmotorconfig <> motornr Then Motorsetup.getmotorconfig(motornr)
        If (Motorsetup.spindleapp.Checked = True) Then
            spindel.Visible = True
            maxstrokebox.Text = Readmem("L", spinadr + 5 * (motornr - 1))
        Else
            spindel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The value is written to D address 16 only on mouse release; Scroll and ValueChanged just
    ''' update the display.
    ''' </summary>
    Private Sub Vs_TrackBar_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Vs_TrackBar.MouseUp
        SendContCom("WD" & Trim$(Str(Vs_TrackBar.Value)) & "@16")
    End Sub

    Private Sub Vs_TrackBar_Scroll(sender As Object, e As System.EventArgs) Handles Vs_TrackBar.Scroll
        VSdisplay.Text = FormatNumber(Vs_TrackBar.Value, 0)
        VSdisplay.Update()
    End Sub

    Private Sub vuquick_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles vuquick.KeyDown
        ' The quick boxes are written while Enter is down, as W value @ address with no type
        ' letter, the same addresses setpoweron reads; the two percent boxes use the block of the
        ' active motor.
        If GetAsyncKeyState(Keys.Enter) Then SendContCom("W" & Trim$(vuquick.Text) & "@18")
    End Sub

    Private Sub suquick_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles suquick.KeyDown
        If GetAsyncKeyState(Keys.Enter) Then SendContCom("W" & Trim$(suquick.Text) & "@19")
    End Sub

    Private Sub vdquick_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles vdquick.KeyDown
        If GetAsyncKeyState(Keys.Enter) Then SendContCom("W" & Trim$(vdquick.Text) & "@20")
    End Sub
    Private Sub sdquick_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles sdquick.KeyDown
        If GetAsyncKeyState(Keys.Enter) Then SendContCom("W" & Trim$(sdquick.Text) & "@21")
    End Sub

    Private Sub ccwpctquick_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ccwpctquick.KeyDown
        If GetAsyncKeyState(Keys.Enter) Then SendContCom("W" & Trim$(ccwpctquick.Text) & "@" & Trim$(Str(57 + 24 * (lastactivemotor - 1))))
    End Sub

    Private Sub cwpctquick_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cwpctquick.KeyDown
        If GetAsyncKeyState(Keys.Enter) Then SendContCom("W" & Trim$(cwpctquick.Text) & "@" & Trim$(Str(56 + 24 * (lastactivemotor - 1))))
    End Sub
    ''' <summary>
    ''' Raises the value at D address 16 by 100 per pass, making a 10-step move and measuring the
    ''' speed each time, until the speed reaches the target or a pass has written 5000. Logging is
    ''' off meanwhile, a current warning lowers the target to the speed reached, and a time-out
    ''' reply above 2500 ends the tuning with a message. The final value is interpolated, written,
    ''' and the motor returns to its start position with G.
    ''' </summary>
    Private Sub tunerpmbox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tunerpmbox.KeyDown
        Dim voltcount As Integer
        Dim maxvscount As Integer
        Dim curvs, startvs As Single
        Dim interval As Single
        Dim start As Integer
        Dim targetrpm As Single

        Dim vsgain As Integer
        Dim Rvs As Integer

        If GetAsyncKeyState(Keys.Enter) Then
            Rvs = 0
            interval = 0.01
            targetrpm = Val(tunerpmbox.Text)
            If targetrpm < 1 Then targetrpm = 1

            maxvscount = 5000
            vsgain = 100
            voltcount = 0
            addtoinfo("Speedtuning to" & Str$(targetrpm) & " RPM", Color.Black)

            start = curmotorpos()
            gemlog = Lognone.Checked
            Lognone.Checked = True
            Currentwarning.Visible = False

            Do While (curvs < targetrpm) And (vsgain < maxvscount - 50)
                startvs = curvs
                voltcount = voltcount + 1
                vsgain = voltcount * 100
                SendContCom("WD" & Trim$(Str(vsgain)) & "@16")
                SendContCom("S10")
                curvs = Beldemex_control.velocitycalc()
                If curvs > 3 Then Rvs = 1
                curmA = curmA
                Vs_TrackBar.Value = vsgain
                If (curvs < 100) And (curvs > 0) Then speedbar.Value = curvs


                VSdisplay.Text = Vs_TrackBar.Value
                Vs_TrackBar.Update()
                VSdisplay.Update()
                If InStr(moverespons, "out!") > 0 And (vsgain > 2500) Then
                    MsgBox("Motor Time out!", MsgBoxStyle.Exclamation, "RPM tuning")
                    Lognone.Checked = gemlog
                    Exit Sub
                End If
                If Currentwarning.Visible Then
                    targetrpm = curvs
                    tunerpmbox.Text = Trim$(Str(Int(curvs)))
                    Currentwarning.Visible = False
                End If
            Loop

            If (curvs > startvs) Then
                If (curvs > targetrpm) Then
                    ' This interpolates inside the last 100 step, from the speed of the step below.
                    ' For example, with 12 passes, startvs 40, curvs 60 and target 45, the result is
                    ' 1100 + 100*5/20 = 1125.
                    vsgain = (voltcount - 1) * 100 + 100 * (targetrpm - startvs) / (curvs - startvs)
                End If
            Else
                vsgain = 100 * voltcount
            End If

            SendContCom("WD" & Trim$(Str(vsgain)) & "@16")
            Vs_TrackBar.Value = vsgain
            VSdisplay.Text = Vs_TrackBar.Value
            Vs_TrackBar.Update()
            VSdisplay.Update()
            SendContCom("G" & Trim$(Str(start)))
            Lognone.Checked = gemlog
        End If
    End Sub
    ''' <summary>
    ''' One revolution forward and back: fullcpr times 2 - fullstep steps, so fullcpr 50 in
    ''' half-step mode sends S100,S-100 through the manual send path, which also records it in the
    ''' history.
    ''' </summary>
    Private Sub oneturnback_Click(sender As System.Object, e As System.EventArgs) Handles oneturnback.Click
        Dim commandstr As String
        commandstr = Trim$(Str(Motorsetup.fullcpr * (2 - fullstep)))
        commandstr = "S" & commandstr & ",S-" & commandstr

        ManuelCommand.Text = Trim$(commandstr)
        ManuelCommand.Update()
        ManuelSend_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Builds a sequence that moves the active motor one revolution, the other motor by coml1, then
    ''' both back. The stop distance and mode come from D77 and 76 for motor 1 or D53 and 52 for
    ''' motor 2; modes 1 and 3 use the distance once, others twice. With fullcpr 50 in half-step,
    ''' distance 30 and mode 0, motor 1 sends S100,M2,S60,M1,S-100,M2,S-60,M1.
    ''' </summary>
    Private Sub twomotors_Click(sender As System.Object, e As System.EventArgs) Handles twomotors.Click
        Dim com1 As String
        Dim coml1 As Integer
        Dim com2 As String
        Dim commandstr As String
        Dim stopdist As Integer
        Dim stopverdi As Integer
        Dim antal As Integer
        com1 = ""
        com2 = ""
        commandstr = ""
        Select Case lastactivemotor
            Case 1
                commandstr = Trim$(Str(Motorsetup.fullcpr * (2 - fullstep)))
                stopdist = Readmem("D", 77)
                stopverdi = Readmem("", 76)
                com1 = "M1"
                com2 = "M2"
            Case 2
                commandstr = Trim$(Str(Motorsetup.fullcpr * (2 - fullstep)))
                stopdist = Readmem("D", 53)
                stopverdi = Readmem("", 52)
                com1 = "M2"
                com2 = "M1"
            Case Else
                ' Only motors 1 and 2 run as a pair; nothing is sent for the others.
                Exit Sub
        End Select
        antal = 0
        Select Case stopverdi
            Case 1
                antal = 1
            Case 3
                antal = 1
        End Select
        coml1 = stopdist * (2 - antal)
        commandstr = "S" & commandstr & "," & com2 & ",S" & Trim$(Str(coml1)) & "," & com1 & ",S-" & commandstr
        commandstr = commandstr & "," & com2 & ",S-" & Trim$(Str(coml1)) & "," & com1
        ManuelCommand.Text = Trim$(commandstr)
        ManuelCommand.Update()
        ManuelSend_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Sends the alternating sequence, then Q-, and finally puts the sequence back in the command
    ''' box without sending it, so the last command sent is Q-.
    ''' </summary>
    Private Sub alternatemotors_Click(sender As System.Object, e As System.EventArgs) Handles alternatemotors.Click
        Dim commandstr As String

        commandstr = "Q,M1,S1,M2,S2,M1,X100"

        ManuelCommand.Text = Trim$(commandstr)
        ManuelCommand.Update()
        ManuelSend_Click(sender, e)
        commandstr = "Q-"

        ManuelCommand.Text = Trim$(commandstr)
        ManuelCommand.Update()
        ManuelSend_Click(sender, e)
        commandstr = "Q,M1,S1,M2,S2,M1,X100"

        ManuelCommand.Text = Trim$(commandstr)
    End Sub

    Private Sub Vs_TrackBar_ValueChanged(sender As Object, e As System.EventArgs) Handles Vs_TrackBar.ValueChanged
        VSdisplay.Text = FormatNumber(Vs_TrackBar.Value, 0)
        VSdisplay.Update()
    End Sub

    ''' <summary>
    ''' Splits the stroke from maxstrokebox into high and low 16-bit words, so 200000 gives 3 and
    ''' 3392, writes them at spinadr plus 5 per motor and 2 above it, and reads the combined L value
    ''' back. It drives toward ten times that value and expects a time-out reply from the stall,
    ''' stopping with a message otherwise. After setting the position with Z, it backs off in S-10
    ''' steps while time-outs continue, at most 15 times, then restores the speed.
    ''' </summary>
    Private Sub endstopcal_Click(sender As System.Object, e As System.EventArgs) Handles endstopcal.Click
        Dim Stopstr As String
        Dim leftstr As String

        Dim Maxword As Long
        Dim highstopword As Integer
        Dim lowstopword As Integer
        Dim lowpos As Long
        Dim curspdpwm As Integer
        Dim vspos As Integer
        Dim count As Integer

        SendContCom("Q-")
        Maxword = CLng(Val(maxstrokebox.Text))
        highstopword = Int(Maxword / 65536)
        If highstopword < 0 Then highstopword = 0
        lowstopword = Maxword - highstopword * 256 * 256
        SendContCom("WD" & Trim$(Str(lowstopword)) & "@" & Trim$(Str(spinadr + 5 * (motornr - 1))))
        SendContCom("WD" & Trim$(Str(highstopword)) & "@" & Trim$(Str(spinadr + 2 + 5 * (motornr - 1))))
        lowpos = Readmem("L", spinadr + 5 * (motornr - 1))
        Stopstr = "G" & Trim$(Str(10 * lowpos))
        SendContCom(Stopstr)
        If InStr(1, moverespons, "Time out") = 0 Then
            MsgBox("Can not detect endstop", MsgBoxStyle.Exclamation, "Motor calibration")
            Exit Sub
        End If
        addtoinfo("Hard stop detected", Color.Black)
        leftstr = moverespons

        Stopstr = "Z" & Trim$(Str(lowpos))
        SendContCom(Stopstr)

        count = 0

        moverespons = leftstr
        ' moverespons is restored to the stall reply so the loop makes its first back-off step;
        ' the back-off runs at 1.4 times the speed value, so 2000 gives 2800 and 4000 is capped at
        ' 4500.
        vspos = Readmem("D", 16)
        curspdpwm = vspos * 1.4
        If curspdpwm > 4500 Then curspdpwm = 4500
        SendContCom("WD" & Trim$(Str(curspdpwm)) & "@16")
        Do While (InStr(1, moverespons, "Time out") > 0) And (count < 15)

            SendContCom("S-10")
            count = count + 1
        Loop
        SendContCom("WD" & Trim$(Str(vspos)) & "@16")
        Vs_TrackBar.Value = vspos
        Vs_TrackBar.Update()
        SendContCom("S0")
        If count >= 15 Then
            MsgBox("Motor stuck - push ", MsgBoxStyle.Exclamation, "Motor calibration")
        End If

    End Sub

    ''' <summary>
    ''' Motorlog starts checked, so replies beginning with R stay out of the log by default.
    ''' </summary>
    Private Sub Motorlab_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Motorlog.Checked = True
    End Sub

    ''' <summary>
    ''' Writes the sensor current typed for the selected motor at address 55 plus 24 per motor, or
    ''' shows the stored value when the box holds zero or less. It then sends a Q-, A, Q, U and X
    ''' command string built from the motor, teststeps and stepsize, which default to 10 and 50 when
    ''' the boxes hold smaller values, and collects every "mV:" value from the reply for
    ''' drawsenscal.
    ''' </summary>
    Private Sub Senscal_Click(sender As System.Object, e As System.EventArgs) Handles Senscal.Click
        Dim laststate As Integer
        Dim updown As Integer
        Dim forbindelcount As Integer
        Dim pvt As Integer
        Dim pvt1 As Integer
        Dim pvtstr As String
        Dim allok As Integer
        Dim lbel As String
        Dim newcurrent As Integer
        Dim teststeps As Integer
        Dim stepsize As Integer
        Dim pmV() As Integer
        Dim count As Integer

        laststate = 0
        updown = 0
        forbindelcount = 0

        newcurrent = Val(Senscurrent.Text)
        If newcurrent > 0 Then
            lbel = "W" & Trim$(Str(newcurrent)) & "@" & Trim$(Str(55 + 24 * (motornr - 1))) & ",M" & Trim$(Str(motornr))
            SendContCom(lbel)
        Else
            Senscurrent.Text = Trim$(Str(Readmem("", 55 + 24 * (motornr - 1))))
            Senscurrent.Update()
        End If

        stepsize = Val(number_tp.Text)
        teststeps = Val(number_mp.Text)
        If stepsize < 2 Then
            stepsize = 50
            allok = 0
            number_tp.Text = Trim$(Str(stepsize))
            number_tp.Update()
        End If
        If teststeps < 1 Then
            teststeps = 10
            number_mp.Text = Trim$(Str(teststeps))
            number_mp.Update()
        End If
        ReDim pmV(stepsize)
        lbel = "Q-,A" & Trim$(Str(motornr)) & ",Q,U" & Trim$(Str(teststeps)) & ",X" & Trim$(Str(stepsize))
        SendContCom(lbel)
        pvt = InStr(motorrespons, "mV:")
        count = 1
        ' Each value is the text between "mV:" and the next "ensor" reduced to digits and minus
        ' signs, stored from index 1, so index 0 stays 0; sign changes between neighbours are
        ' counted in forbindelcount.
        Do While pvt > 0
            pvt1 = InStr(pvt, motorrespons, "ensor")
            pvtstr = Mid$(motorrespons, pvt, pvt1 - pvt)
            pvtstr = Regex.Replace(pvtstr, "[^-\d]", "")
            pmV(count) = Val(pvtstr)
            pvt = InStr(pvt1 + 1, motorrespons, "mV:")
            If (laststate * pmV(count)) < 0 Then forbindelcount = forbindelcount + 1
            If (forbindelcount > 3) And (allok = 1) Then pvt = 0
            laststate = pmV(count)
            count = count + 1
        Loop

        SendContCom("Q-")
        If allok = 1 Then
            number_tp.Text = Trim$(Str(count - 1))
            number_tp.Update()
        End If
        drawsenscal(pmV)
    End Sub

    ''' <summary>
    ''' Plots readings in millivolts on a fixed scale of plus and minus 3000 mV over the box height,
    ''' with grid lines every 500 mV from -2500 to 2500 labelled in volts. For a 200 pixel box
    ''' pixsize is 30 mV per pixel, so 0 mV lands on row 100 and 900 mV on row 70. Dashed lines mark
    ''' the highest and lowest reading, a red bar joins them and a tick marks their midpoint, so 800
    ''' and -400 put it at 200 mV.
    ''' </summary>
    Private Sub drawsenscal(ByVal sensval As Array)

        Dim bmp As Bitmap
        Dim g As Graphics
        Dim drawPen As Pen
        Dim drawnull As Pen
        Dim drawaksis As Pen
        Dim drawPen2 As Pen
        Dim greenPen As Pen
        Dim dashPen As Pen
        Dim redPen As Pen
        Dim fontty As Font
        Dim bredde As Integer
        Dim hoyde As Integer
        Dim xp1 As Long
        Dim data As Integer
        Dim total_data As Integer
        Dim oldv As Integer

        Dim grads As Integer
        Dim pixsize As Integer
        Dim xcen As Integer
        Dim bredgr As Integer
        Dim waxis As Integer
        Dim xold As Integer
        Dim yold As Integer
        Dim pos As Long

        Dim minval As Integer
        Dim inmin As Integer
        Dim inmax As Integer
        Dim j As Integer
        bredde = wheelbox.Size.Width
        hoyde = wheelbox.Size.Height
        bmp = New Bitmap(bredde, hoyde)
        g = Graphics.FromImage(bmp)
        drawPen = New Pen(Color.Blue, 1)
        drawPen2 = New Pen(Color.Black, 1)
        drawnull = New Pen(Color.Black, 3)
        greenPen = New Pen(Color.LightGreen, 1)
        redPen = New Pen(Color.Red, 2)
        drawaksis = New Pen(Color.Red, 1)
        dashPen = New Pen(Color.Red, 1)
        dashPen.DashStyle = Drawing2D.DashStyle.DashDot
        fontty = New Font("Microsoft Sans Serif", CInt(4 + hoyde / 40))
        g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
        xcen = hoyde / 2
        grads = 2000 * 3
        pixsize = grads / hoyde
        inmin = 0 - grads / 2
        inmax = grads / 2

        waxis = 0.1 * bredde
        For j = -2500 To 2500 Step 500
            g.DrawLine(greenPen, waxis, CSng(hoyde - (j - inmin) / pixsize), bredde, CSng(hoyde - (j - inmin) / pixsize))
            g.DrawString(FormatNumber(j / 1000, 2) & "V", fontty, Brushes.Black, 1, 0 - CInt(hoyde * 0.03) + CInt(hoyde - (j - inmin) / pixsize))

        Next
        g.DrawLine(drawnull, waxis, xcen, bredde - 10, xcen)
        ' With the array from Senscal, whose lower bound is 0, total_data equals stepsize, and
        ' points are spaced by whole pixels to the right of a margin of a tenth of the width.
        total_data = UBound(sensval) - LBound(sensval)
        bredgr = (bredde - waxis) / total_data

        oldv = -1
        minval = 6000
        For data = 1 To total_data
            pos = hoyde / 2 - sensval(data) / pixsize
            xp1 = waxis + (bredgr * (data - 1))

            g.FillEllipse(Brushes.Red, xp1 - 2, pos - 2, 4, 4)
            If data > 1 Then
                g.DrawLine(drawPen, xold, yold, xp1, pos)
            End If
            If sensval(data) > oldv Then oldv = sensval(data)
            If sensval(data) < minval Then minval = sensval(data)


            xold = xp1
            yold = pos


        Next data
        g.DrawLine(dashPen, waxis, CSng(hoyde - (oldv - inmin) / pixsize), bredde, CSng(hoyde - (oldv - inmin) / pixsize))
        g.DrawLine(dashPen, waxis, CSng(hoyde - (minval - inmin) / pixsize), bredde, CSng(hoyde - (minval - inmin) / pixsize))
        g.DrawLine(redPen, bredde - 5, CSng(hoyde - (oldv - inmin) / pixsize), bredde - 5, CSng(hoyde - (minval - inmin) / pixsize))
        ' Zero-degree
        g.DrawLine(redPen, bredde - 8, CSng(hoyde - ((oldv + minval) / 2 - inmin) / pixsize), bredde, CSng(hoyde - ((oldv + minval) / 2 - inmin) / pixsize))

        Dim oldimage As Image = wheelbox.Image
        wheelbox.Image = bmp
        wheelbox.Update()
        ' The drawing tools and the image shown before are released.
        For Each used As IDisposable In New IDisposable() {g, drawPen, drawPen2, drawnull, greenPen, redPen, drawaksis, dashPen, fontty}
            used.Dispose()
        Next
        If oldimage IsNot Nothing Then oldimage.Dispose()

    End Sub

End Class
