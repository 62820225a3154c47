''' <summary>
''' A form that measures how a motor driver responds to micropulse runs and draws the result as a
''' dimensioned step diagram. upulsecal sends a fixed series of UN/UP commands through Motorlab,
''' stores the reported counts in d2, dm and d3, and derives Micropulsesprfullstep and play from
''' them. It then calls tegnmicropulse, which paints the diagram into Micropulsegraphic. The
''' sliders, text boxes and preset buttons write driver memory slots 4, 6 and 16 with "WD" commands,
''' and each of them recalibrates afterwards. runmmcommand and the four direction buttons send
''' manual commands and set micstate, which picks the red markers the diagram shows; the mpcw/mpccw
''' buttons run the motor while held and stopjoy ends the run.
''' </summary>
Public Class Micropulse
    Public xpuls As Single

    ''' <summary>
    ''' Selects the red markers tegnmicropulse draws: runmmcommand sets 2, 3, 5 or 6, while
    ''' upulsecal and stopjoy reset it to 0, which draws no marker.
    ''' </summary>
    Public micstate As Integer
    Public curupstep As Integer
    Public curupos As Integer
    Public savesenstype As Integer
    ''' <summary>
    ''' Computed as d3 - 2 * d2 and clamped to 1..32000. For example, d2 = 100 and d3 = 550 give
    ''' 350.
    ''' </summary>
    Public Micropulsesprfullstep As Integer
    ''' <summary>
    ''' Half of d2, rounded to an Integer on assignment. runmmcommand uses it, or
    ''' Micropulsesprfullstep minus it, depending on the last direction.
    ''' </summary>
    Public play As Integer
    ''' <summary>
    ''' Set to 1 only after every measurement in upulsecal has passed. While it is 0, tegnmicropulse
    ''' runs a calibration before it draws.
    ''' </summary>
    Public iscalibrated As Integer
    ''' <summary>
    ''' Micropulse counts read back from the driver during calibration. d3 is stored with dm already
    ''' added, and all three are printed as labels in the diagram.
    ''' </summary>
    Public d2, d3, dm As Integer
    Public mouseactive As Integer = 0
    Public mousestart, upstart, upgemstart As Integer
    ''' <summary>
    ''' Stays set between calls to runmmcommand: only a command text containing "Q" changes it.
    ''' </summary>
    Public quietmode As Integer
    ''' <summary>
    ''' Is 1 only while a direction button's handler is running runmmcommand. mmcommand_KeyDown
    ''' treats that the same as Enter.
    ''' </summary>
    Public runmmcom As Integer
    Public joymousemove As Integer
    Private Sub Drawdot(ByVal state As Object)
        Dim bitmap As New Bitmap(30, 30)
        Dim g As Graphics = Graphics.FromImage(bitmap)
        Dim drawpenz As New Pen(Color.Red, 1)
        ' 0 draws a black dot and any other state a red one. A new bitmap is made on each call,
        ' and the one shown before is released.
        If state = 0 Then
            g.FillEllipse(Brushes.Black, 5, 5, 10, 10)
        Else
            g.FillEllipse(Brushes.Red, 5, 5, 10, 10)
        End If
        ' The new bitmap is assigned before the old one is disposed, so the control never holds a
        ' disposed image.
        Dim oldimage As Image = sensordot.Image
        sensordot.Image = bitmap
        sensordot.Update()
        g.Dispose()
        drawpenz.Dispose()
        If oldimage IsNot Nothing Then oldimage.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the diagram from the fields d2, dm, d3 and micstate and from the control size, not
    ''' from its three arguments. Everything is scaled to the control, so the diagram keeps its
    ''' proportions when the window is resized.
    ''' </summary>
    Private Sub tegnmicropulse(ByVal uprstep As Integer, ByVal upulse As Integer, ByVal count As Integer)
        Dim my1v, my2v, db, i, xst, yst As Integer
        Dim ydif, piyline As Single
        Dim dirspen, ledwidth As Long
        Dim lupnu As Single

        ' only calibrate when not already done
        If iscalibrated = 0 Then upulsecal()

        ' bitmap
        xst = Micropulsegraphic.Size.Width
        yst = Micropulsegraphic.Size.Height
        ' Ten x positions are spread evenly across the width with a 5% margin. For xst = 400,
        ' xpos(1) = 20, each gap is 40 and xpos(10) = 380. Only indices 1 to 10 are used.
        Dim xpos(15) As Integer
        xpos(1) = 0.05 * xst
        For i = 1 To 10
            xpos(i) = xpos(1) + (i - 1) * (1 / 9) * (xst - 2 * xpos(1))
        Next
        ' db is one gap width, which offsets labels inside a segment.
        db = 1 / 9 * (xst - 2 * xpos(1))
        ' my1v is the high level at 10% of the height and my2v the baseline at half height. For
        ' yst = 200 they are 20 and 100.
        my1v = 0.1 * yst
        my2v = 0.5 * yst
        Dim bitmap As New Bitmap(xst, yst)

        ' g = image and brushes with color
        Dim g As Graphics = Graphics.FromImage(bitmap)
        Dim dirslin As New Pen(Color.Blue, CInt(0.5 * dirspen * Math.Tan(Math.Atan(1) * lupnu / 45)))
        Dim svarfigur As New Pen(Color.Blue, ledwidth)
        Dim tynnblue As New Pen(Color.Blue, 1)
        Dim thickpen As New Pen(Color.Black, 1)
        Dim tynnmulspen As New Pen(Color.Black, 3)
        Dim uppipen2 As New Pen(Color.LightGreen, 4)
        Dim msagpentyn As New Pen(Color.Red, 2)

        ' fonts
        Dim drawfont As New Font("Microsoft Sans Serif", CInt(4 + yst / 40))
        ' Font sizes grow with the height. yst = 200 gives 9 and 14 points.
        Dim drawfont2 As New Font("Microsoft Sans Serif", CInt(4 + yst / 20))
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

        ' skriv lines
        g.DrawLine(tynnmulspen, xpos(1), my2v, xpos(2), my2v)
        ' The seven segments trace baseline, rise, high plateau, fall, baseline, rise, high. Each
        ' change of level takes one gap.
        g.DrawLine(tynnmulspen, xpos(2), my2v, xpos(3), my1v)
        g.DrawLine(tynnmulspen, xpos(3), my1v, xpos(5), my1v)
        g.DrawLine(tynnmulspen, xpos(5), my1v, xpos(6), my2v)
        g.DrawLine(tynnmulspen, xpos(6), my2v, xpos(8), my2v)
        g.DrawLine(tynnmulspen, xpos(8), my2v, xpos(9), my1v)
        g.DrawLine(tynnmulspen, xpos(9), my1v, xpos(10), my1v)

        Dim piy As Single
        Dim piy2 As Single
        Dim piy3 As Single
        ' The three dimension rows sit below the baseline at 5%, 20% and 35% of the height, each
        ' pushed down further by two label heights.
        piy = 0.05
        piy2 = 0.2
        piy3 = 0.35

        ' display pulse width lines and numbers
        For i = 2 To 9
            ' Extension lines are drawn only at the edges 2, 3, 5, 6, 8 and 9. Edges 2, 6 and 8
            ' start just above the baseline and the others near the high level. Each line reaches
            ' down to the lowest row that uses it: row one for edges 2, 5 and 8, row two for edge
            ' 6, row three for edges 3 and 9.
            ydif = CInt(my1v * 0.7)
            If i = 2 Or i = 3 Or i = 5 Or i = 6 Or i = 8 Or i = 9 Then
                Select Case i
                    Case 2
                        piyline = piy
                        ydif = my2v - 6
                    Case 5
                        piyline = piy
                    Case 6
                        piyline = piy2
                        ydif = my2v - 6
                    Case 8
                        piyline = piy
                        ydif = my2v - 6
                    Case Else
                        piyline = piy3
                End Select
                ' With yst = 200 and a 9-point font, a row-one line ends at 100 + 3 + 10 + 18 =
                ' 131, just past the horizontal line at 128.
                g.DrawLine(tynnblue, xpos(i), ydif, xpos(i), CInt(my2v + 3 + piyline * yst) + 2 * CInt(4 + yst / 40))
            End If
        Next
        ' Row one marks d2 on each rising edge and on the fall. Row two marks dm from xpos(3) to
        ' xpos(6), and row three marks d3 from xpos(3) to xpos(9).
        g.DrawLine(tynnblue, xpos(2), CInt(my2v + piy * yst) + 2 * CInt(4 + yst / 40), xpos(3), CInt(my2v + piy * yst) + 2 * CInt(4 + yst / 40))
        g.DrawLine(tynnblue, xpos(5), CInt(my2v + piy * yst) + 2 * CInt(4 + yst / 40), xpos(6), CInt(my2v + piy * yst) + 2 * CInt(4 + yst / 40))
        g.DrawLine(tynnblue, xpos(8), CInt(my2v + piy * yst) + 2 * CInt(4 + yst / 40), xpos(9), CInt(my2v + piy * yst) + 2 * CInt(4 + yst / 40))
        g.DrawLine(tynnblue, xpos(3), CInt(my2v + piy2 * yst) + 2 * CInt(4 + yst / 40), xpos(6), CInt(my2v + piy2 * yst) + 2 * CInt(4 + yst / 40))
        g.DrawLine(tynnblue, xpos(3), CInt(my2v + piy3 * yst) + 2 * CInt(4 + yst / 40), xpos(9), CInt(my2v + piy3 * yst) + 2 * CInt(4 + yst / 40))

        ' Labels show two significant digits, so d2 = 1234 prints as 1200.
        g.DrawString(Trim(Str(CInt(roundtotodec(d2)))), drawfont, Brushes.Black, CInt(xpos(2) + 0.3 * db), CInt(my2v + piy * yst))
        g.DrawString(Trim(Str(CInt(roundtotodec(d2)))), drawfont, Brushes.Black, CInt(xpos(5) + 0.3 * db), CInt(my2v + piy * yst))
        g.DrawString(Trim(Str(CInt(roundtotodec(d2)))), drawfont, Brushes.Black, CInt(xpos(8) + 0.3 * db), CInt(my2v + piy * yst))

        g.DrawString(Trim(Str(CInt(roundtotodec(dm)))), drawfont, Brushes.Black, xpos(4), CInt(my2v + piy2 * yst))
        g.DrawString(Trim(Str(CInt(roundtotodec(d3)))), drawfont, Brushes.Black, xpos(6), CInt(my2v + piy3 * yst))

        ' The markers sit sd pixels above the level they belong to.
        Dim sd As Integer = 15
        ' 2 marks the two rises at baseline level, 3 the two tops of the rises, 5 the start of the
        ' fall and 6 its foot. States 0, 1 and 4 draw nothing.
        Select Case micstate
            Case 0
            Case 1

            Case 2
                g.FillEllipse(Brushes.Red, xpos(2) - 5, my2v - sd, 10, 10)
                g.FillEllipse(Brushes.Red, xpos(8) - 5, my2v - sd, 10, 10)
            Case 3
                g.FillEllipse(Brushes.Red, xpos(3) - 5, my1v - sd, 10, 10)
                g.FillEllipse(Brushes.Red, xpos(9) - 5, my1v - sd, 10, 10)
            Case 4

            Case 5
                g.FillEllipse(Brushes.Red, xpos(5) - 5, my1v - sd, 10, 10)
            Case 6
                g.FillEllipse(Brushes.Red, xpos(6) - 5, my2v - sd, 10, 10)
        End Select

        ' Arrows for directions
        g.DrawString("CW →", drawfont2, Brushes.Black, CInt(xpos(9) + db * 0.3), CInt(my2v + yst * 0.05))
        g.DrawString("← CCW", drawfont2, Brushes.Black, CInt(xpos(1) - db * 0.4), CInt(my2v + yst * 0.05))


        ' The new image is swapped in before the old one and the drawing objects are disposed.
        Dim oldimage As Image = Micropulsegraphic.Image
        Micropulsegraphic.Image = bitmap
        Micropulsegraphic.Update()
        ' The drawing tools and the image shown before are released.
        For Each used As IDisposable In New IDisposable() {g, dirslin, svarfigur, tynnblue, thickpen, tynnmulspen, uppipen2, msagpentyn, drawfont, drawfont2}
            used.Dispose()
        Next
        If oldimage IsNot Nothing Then oldimage.Dispose()
    End Sub
    Private Sub Micropulse_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' Paints the form before any modal message box can appear.
        Me.Update()
        Dim answer As Integer
        ' Check USB - connected
        If Motorlab.Isconnected = 0 Then
            answer = MsgBox("Device not Connected Do you want to connect now?", MsgBoxStyle.YesNo, "No Device")
            If answer = vbYes Then
                Motorlab.OpenCommPort()
            End If
        End If

        ' Check Power on
        If Motorlab.PowerIsOn = 0 Then
            answer = MsgBox("Driver has no power. Do you want to set Power On now?", MsgBoxStyle.YesNo, "No Power")
            If answer = vbYes Then
                Motorlab.setpoweron()
            End If
        End If

        ' If the user declined either prompt, the main Motorlab window is brought to the front,
        ' maximized, inside the same MDI parent.
        If Motorlab.Isconnected = 0 Or Motorlab.PowerIsOn = 0 Then
            Motorlab.MdiParent = Me.MdiParent
            Motorlab.Show()
            Motorlab.WindowState = FormWindowState.Normal
            Motorlab.Focus()
            Motorlab.WindowState = FormWindowState.Maximized
        End If

        ' sleep mode
        Motorlab.SendContCom("Q-")

        ' The configuration is loaded for the last active motor so that its sensor type and name
        ' can be shown.
        Motorsetup.getmotorconfig(Motorlab.lastactivemotor)
        savesenstype = Motorsetup.senstype
        micpulsmotorconfig.Text = Motorsetup.motornavn & " - " & Motorlab.Configdisplay.Text

        ' Indstil værdier i screen base
        curupstep = Motorlab.curmotorpos()
        curupos = 0
        ' The controls are loaded from driver memory slots 4, 16 and 6. The ValueChanged handlers
        ' update the text boxes, but nothing is sent until MouseUp. A stored value outside a
        ' control's Minimum..Maximum would make the assignment throw.
        uplength.Value = Motorlab.Readmem("D", 4)
        Drivervoltage.Value = Motorlab.Readmem("D", 16)
        upinterval.Value = Motorlab.Readmem("D", 6)
        joystickspeedbar.Value = 5
        ' This runs once each time the window is opened; returning to it does not recalibrate.
        upulsecal()
    End Sub
    Private Sub upulsdistance(ByVal mr As Object)

        Exit Sub

    End Sub
    ''' <summary>
    ''' The steps must run in this order, because each run starts where the previous one stopped.
    ''' The runs are CCW, CW, back CCW, CW then reversed, and a final CW run. A result of exactly
    ''' 15000 means the run hit its limit. In that case the method leaves early, keeping
    ''' iscalibrated as it was and the progress bar visible.
    ''' </summary>
    Sub upulsecal()
        Dim spulshab, sag, answer, intret As Integer
        Dim ratio As Single
        Dim motstep As Integer

        ' Check USB - connected
        If Motorlab.Isconnected = 0 Then
            answer = MsgBox("Device not Connected Do you want to connect now?", MsgBoxStyle.YesNo, "No Device")
            If answer = vbYes Then
                Motorlab.OpenCommPort()
            End If
        End If

        ' Check Power on
        If Motorlab.PowerIsOn = 0 Then
            answer = MsgBox("Driver has no power. Do you want to set Power On now?", MsgBoxStyle.YesNo, "No Power")
            If answer = vbYes Then
                Motorlab.setpoweron()
            End If
        End If

        If Motorlab.Isconnected = 0 Or Motorlab.PowerIsOn = 0 Then
            Motorlab.MdiParent = Me.MdiParent
            Motorlab.Show()
            Motorlab.WindowState = FormWindowState.Normal
            Motorlab.Focus()
            Motorlab.WindowState = FormWindowState.Maximized
        End If
        ' Markers are cleared so that the redraw after calibration shows none.
        micstate = 0

        ' vis calibrating tekst
        motstep = Motorlab.curmotorpos
        ' The start position is kept so that the motor can be sent back to it with "G" after the
        ' runs.
        micpulsmotorconfig.Text = "Calibrating at position" & Str(motstep)
        micpulsmotorconfig.Update()
        calprogbar.Visible = True
        calprogbar.Value = 5
        calprogbar.Update()

        ' Eksekvering af kallibration

        Motorlab.SendContCom("Q-")
        Motorlab.SendContCom("S0")

        intret = Motorlab.curmotorpos

        Motorlab.addtoinfo("Micropulse calibrate for position" & Str(intret), Color.Black)
        Motorlab.addtoinfo("Start: Sensor =" & Str(Motorlab.sensorstate), Color.Black)

        ' På vej i en negativ retning (CCW)
        Motorlab.SendContCom("UN-15000")
        ' spulshab is the first CCW count. It is later passed to tegnmicropulse, which ignores it.
        spulshab = Motorlab.AntMicropulse
        If spulshab = 15000 Then
            answer = MsgBox("Micropulse too small. Increase VS or pulse length.", MsgBoxStyle.OkCancel, "-")
            Exit Sub
        End If
        calprogbar.Value = 10
        calprogbar.Update()

        ' Mulig justering af udgangssituationen inden selve opmålingen
        Motorlab.SendContCom("UP+15000")
        ' d2 is the count for the CW run that follows a CCW run.
        d2 = Motorlab.AntMicropulse
        If d2 = 15000 Then
            answer = MsgBox("Micropulse too small. Increase VS or pulse length.", MsgBoxStyle.OkCancel, "-")
            Exit Sub
        End If

        ' Tilbage til udgangspunkt
        Motorlab.SendContCom("UN-15000")
        sag = Motorlab.AntMicropulse
        calprogbar.Value = 20
        calprogbar.Update()

        ' Viser ratio K mellem udgangsretning og modsat retning. 
        ratio = sag / d2
        ' sag / d2 is floating-point division: 300 / 250 shows 1.20, and d2 = 0 gives an infinite
        ' or NaN ratio instead of an exception.
        mratio.Text = "Rccw/cw = " & FormatNumber(ratio, 2)

        ' 2. Maalemulighed. H1-hoejde. Den aktuelle værdi:
        Motorlab.SendContCom("UP+15000")
        Motorlab.SendContCom("UN+15000")
        ' dm is read after the second command, so it reflects the UN+ run that follows a CW run.
        dm = Motorlab.AntMicropulse
        If dm = 15000 Then
            answer = MsgBox("Micropulse too small. Increase VS or pulse length.", MsgBoxStyle.OkCancel, "-")
            Exit Sub
        End If
        calprogbar.Value = 50
        calprogbar.Update()

        ' Positiv retning:
        Motorlab.SendContCom("UP+15000")

        ' d3 is the count of a CW run after dm's reversal. It is widened by dm below so that it
        ' spans both directions.
        d3 = Motorlab.AntMicropulse

        If d3 = 15000 Then
            answer = MsgBox("Micropulse too small. Increase VS or pulse length.", MsgBoxStyle.OkCancel, "-")
            Exit Sub
        End If

        ' Da D3 skal omskrives til at vare med i begge retninger:
        d3 = d3 + dm
        calprogbar.Value = 80
        calprogbar.Update()

        ' Gå til udgangsposition:
        Motorlab.SendContCom("G" & Trim(Str(motstep)))
        ' The sensor dot is redrawn once the motor is back at its start position.
        Drawdot(Motorlab.sensorstate)
        calprogbar.Value = 90
        calprogbar.Update()

        poslabel.Text = Motorlab.curmotorpos
        poslabel.Update()

        ' Motorstep afstand pr fuldstep
        Micropulsesprfullstep = d3 - 2 * d2
        ' With d2 = 100, dm = 150 and a raw d3 of 400, d3 becomes 550 and this gives 350. A d3
        ' below 2 * d2 is raised to 1.
        If Micropulsesprfullstep < 1 Then Micropulsesprfullstep = 1
        If Micropulsesprfullstep > 32000 Then Micropulsesprfullstep = 32000

        ' d2 = 5 gives 2.5, which rounds to 2; d2 = 7 gives 3.5, which rounds to 4. Rounding to
        ' even comes from the conversion to Integer.
        play = d2 / 2

        uppstep.Text = CStr(d3)
        uppstep.Update()

        ' Nu er maalingerne gennemfoert

        iscalibrated = 1

        ' Tegn micropulse
        calprogbar.Value = 100
        calprogbar.Update()
        ' iscalibrated is already 1 at this point, so this draw cannot start another calibration.
        tegnmicropulse(Micropulsesprfullstep, spulshab - play, Motorlab.curmotorpos)
        micpulsmotorconfig.Update()
        micpulsmotorconfig.Text = Motorsetup.motornavn & " - " & Motorlab.Configdisplay.Text
        calprogbar.Visible = False
        calprogbar.Update()
    End Sub
    ''' <summary>
    ''' Removes trailing "0" characters one at a time, so "2.500" becomes "2.5" and "100" becomes
    ''' "1".
    ''' </summary>
    Private Function rtrimz(ByVal a As String)
        While Strings.Right(a, 1) = "0"
            a = Strings.Left(a, Len(a) - 1)
        End While
        Return (a)
    End Function
    ''' <summary>
    ''' Rounds to two significant digits by scaling with powers of ten until the magnitude lies
    ''' between 10 and 100, then rounding and scaling back. The result is returned as Object.
    ''' </summary>
    Private Function roundtotodec(ByVal x As Single)
        Dim i, z As Integer
        z = 0
        ' Zero is returned early, because no power of ten would bring it into range and the loop
        ' would never end.
        If x = 0 Then
            Return (0)
        End If

        ' i starts at 0 by default. For 1234, z goes 0, -1, -2 (12.34), and the result is 100 × 12
        ' = 1200. For 3.7, z = 1 gives 37, so the result is 3.7.
        While i = 0
            Select Case Math.Abs(x * 10 ^ z)
                Case Is < 10
                    z = z + 1
                Case Is > 100
                    z = z - 1
                Case Else
                    i = 1
            End Select
        End While
        Return (10 ^ -z * CInt(x * 10 ^ z))
    End Function

    ''' <summary>
    ''' Recalibrates with the current driver settings.
    ''' </summary>
    Private Sub uCal_Click(sender As System.Object, e As System.EventArgs) Handles uCal.Click
        upulsecal()
    End Sub


    ''' <summary>
    ''' Slot 4 is written only when the mouse is released, not on every change while dragging, and a
    ''' recalibration follows.
    ''' </summary>
    Private Sub uplength_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uplength.MouseUp
        Motorlab.SendContCom("WD" & Trim(Str(uplength.Value)) & "@4")
        upulsecal()
    End Sub

    ''' <summary>
    ''' Updates only the text; the driver is not changed here.
    ''' </summary>
    Private Sub uplength_ValueChanged(sender As System.Object, e As System.EventArgs) Handles uplength.ValueChanged
        uplengthshow.Text = Trim(Str(uplength.Value))
        uplengthshow.Update()
    End Sub

    Private Sub uplengthshow_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles uplengthshow.KeyDown
        ' The Enter key state is polled live, so any key press in the box while Enter is held
        ' counts as Enter.
        If Motorlab.GetAsyncKeyState(Keys.Enter) Then
            ' Values below uplength.Minimum are raised to it, and values above uplength.Maximum
            ' are lowered to it. Val gives 0 for non-numeric text.
            If Val(uplengthshow.Text) < uplength.Minimum Then uplengthshow.Text = Str(uplength.Minimum)
            If Val(uplengthshow.Text) > uplength.Maximum Then uplengthshow.Text = Str(uplength.Maximum)
            uplength.Value = Val(uplengthshow.Text)
            Motorlab.SendContCom("WD" & Trim(Str(uplength.Value)) & "@4")
            upulsecal()
        End If
    End Sub

    Private Sub Drivervoltageshow_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Drivervoltageshow.KeyDown
        If Motorlab.GetAsyncKeyState(Keys.Enter) Then
            Dim drv As Single
            drv = Val(Drivervoltageshow.Text)
            ' The clamp matches the Drivervoltage track bar range.
            If drv < Drivervoltage.Minimum Then drv = Drivervoltage.Minimum
            If drv > Drivervoltage.Maximum Then drv = Drivervoltage.Maximum
            Drivervoltageshow.Text = Trim(Str(drv))
            Drivervoltage.Value = drv
            Motorlab.SendContCom("WD" & Trim(Str(drv)) & "@16")
            upulsecal()
        End If
    End Sub

    ''' <summary>
    ''' Slot 16 is written on release, followed by a recalibration.
    ''' </summary>
    Private Sub Drivervoltage_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Drivervoltage.MouseUp
        Motorlab.SendContCom("WD" & Trim(Str(Drivervoltage.Value)) & "@16")
        upulsecal()
    End Sub

    Private Sub Drivervoltage_ValueChanged(sender As System.Object, e As System.EventArgs) Handles Drivervoltage.ValueChanged
        Drivervoltageshow.Text = Trim(Str(Drivervoltage.Value))
    End Sub

    ''' <summary>
    ''' Slot 6 is written on release, followed by a recalibration.
    ''' </summary>
    Private Sub upinterval_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles upinterval.MouseUp
        Motorlab.SendContCom("WD" & Trim(Str(upinterval.Value)) & "@6")
        upulsecal()
    End Sub

    Private Sub upinterval_ValueChanged(sender As System.Object, e As System.EventArgs) Handles upinterval.ValueChanged
        upintervalshow.Text = Trim(Str(upinterval.Value))
    End Sub

    Private Sub upintervalshow_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles upintervalshow.KeyDown
        If Motorlab.GetAsyncKeyState(Keys.Enter) Then
            ' The text is held to the upinterval track bar range.
            If Val(upintervalshow.Text) < upinterval.Minimum Then upintervalshow.Text = Str(upinterval.Minimum)
            If Val(upintervalshow.Text) > upinterval.Maximum Then upintervalshow.Text = Str(upinterval.Maximum)
            upinterval.Value = Val(upintervalshow.Text)
            Motorlab.SendContCom("WD" & Trim(Str(upinterval.Value)) & "@6")
            upulsecal()
        End If
    End Sub
    ''' <summary>
    ''' The command is passed to the main window's manual-send handler, which performs it. This
    ''' method then updates the markers, the count label and the position.
    ''' </summary>
    Private Sub runmmcommand(ByVal sender As Object, ByVal e As Object)
        Dim interv As Integer
        Motorlab.ManuelCommand.Text = mmcommand.Text
        Motorlab.ManuelSend_Click(sender, e)

        ' With a full step of 350 and play of 50, a lastretning of 1 gives 50 and any other value
        ' gives 300. The diagram ignores this value.
        If Motorlab.lastretning = 1 Then
            interv = play
        Else
            interv = Micropulsesprfullstep - play
        End If

        ' Q reset
        If InStr("  " & mmcommand.Text.ToUpper, "Q-") > 0 Then quietmode = 0
        ' Text with "Q" but no "Q-" turns quietmode on, and text with "Q-" turns it off. Any other
        ' text keeps the earlier setting.
        If InStr("  " & mmcommand.Text.ToUpper, "Q") > 0 And InStr("  " & mmcommand.Text.ToUpper, "Q-") = 0 Then quietmode = 1
        ' While quietmode is on, "Q-" is sent before the reading and "Q" is sent again at the end.
        If quietmode = 1 Then Motorlab.SendContCom("Q-")

        ' Only UN/UP commands report a micropulse count, so any other command hides the count
        ' label.
        If InStr("  " & mmcommand.Text.ToUpper, "UN") > 0 Or InStr("  " & mmcommand.Text.ToUpper, "UP") > 0 Then
            antupuls.Text = Str(Motorlab.AntMicropulse) & " Micropulses in " & mmcommand.Text
            antupuls.Visible = True
            antupuls.Update()
            ' UN- gives 2 and any other UN gives 6. UP- gives 5 and any other UP gives 3. If the
            ' text contains both, the UP check runs last and wins.
            If InStr("  " & mmcommand.Text.ToUpper, "UN") > 0 Then
                If InStr("  " & mmcommand.Text.ToUpper, "UN-") > 0 Then
                    micstate = 2
                Else
                    micstate = 6
                End If
            End If
            If InStr("  " & mmcommand.Text.ToUpper, "UP") > 0 Then
                If InStr("  " & mmcommand.Text.ToUpper, "UP-") > 0 Then
                    micstate = 5
                Else
                    micstate = 3
                End If
            End If
            ' A nonzero nowheeldraw skips the redraw. The last mpccw press sets it to 1, and
            ' stopjoy or mpcw resets it to 0.
            If Motorlab.nowheeldraw = 0 Then tegnmicropulse(Val(uppstep.Text), interv, Motorlab.curmotorpos)
        Else
            antupuls.Visible = False
            micstate = 0
            ' Redraws without markers. The arguments are not read.
            tegnmicropulse(1, 1, 1)
        End If

        ' "U0" is sent after every manual command, whichever branch ran.
        Motorlab.SendContCom("U0")
        Drawdot(Motorlab.sensorstate)
        poslabel.Text = Motorlab.curmotorpos
        poslabel.Update()
        If quietmode = 1 Then Motorlab.SendContCom("Q")

    End Sub

    Private Sub mmcommand_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles mmcommand.KeyDown
        ' The handler polls the live key state instead of e.KeyCode.
        If Motorlab.GetAsyncKeyState(Keys.Down) Then
            ' Key down
            Dim sa1(Motorlab.comstack.Count + 1) As String
            ' Down moves the history index forward, at most to Count. That index is one past the
            ' last copied entry, so the box ends up empty.
            If Motorlab.stackidx < Motorlab.comstack.Count Then Motorlab.stackidx = Motorlab.stackidx + 1
            Motorlab.ManuelCommand.Text = mmcommand.Text
            ' The array has Count + 2 elements, so indices 0 to Count are always valid.
            Motorlab.comstack.CopyTo(sa1, 0)
            Motorlab.ManuelCommand.Text = sa1(Motorlab.stackidx)
            mmcommand.Text = Motorlab.ManuelCommand.Text
            mmcommand.Update()
        End If

        If Motorlab.GetAsyncKeyState(Keys.Up) Then
            ' Key up
            Dim sa1(Motorlab.comstack.Count + 1) As String
            ' Up moves the index back, no lower than 0.
            If Motorlab.stackidx > 0 Then Motorlab.stackidx = Motorlab.stackidx - 1
            Motorlab.ManuelCommand.Text = mmcommand.Text
            Motorlab.comstack.CopyTo(sa1, 0)
            Motorlab.ManuelCommand.Text = sa1(Motorlab.stackidx)
            mmcommand.Text = Motorlab.ManuelCommand.Text
            mmcommand.Update()
        End If

        ' runmmcom lets the direction buttons reuse this path without a key press.
        If Motorlab.GetAsyncKeyState(Keys.Enter) Or runmmcom = 1 Then runmmcommand(sender, e)

    End Sub
    ''' <summary>
    ''' Has no exit condition, so it keeps sending single steps for as long as it runs.
    ''' </summary>
    Private Sub joymove()
        Dim upuls As String
        Dim intervaln As Integer
        joymousemove = 1
        While 1 = 1
            ' intervaln is 50 minus the slider's distance from 50. At 80 it is 20, so "U1" is sent
            ' followed by a 30 ms pause; near 50 it is 45 or more and nothing is sent.
            intervaln = (50 - Math.Abs(joystickspeedbar.Value - 50))
            upuls = ""
            If intervaln < 45 Then
                If joystickspeedbar.Value > 50 Then
                    upuls = "U1"
                Else
                    upuls = "U-1"
                End If
                Write_Data_String(upuls & vbCr)
                ' The pause is 50 - intervaln ms, so the farther the slider is from 50, the longer
                ' the pause.
                Sleep(40 - (intervaln - 10))
            End If
            joystickspeedbar.Update()
        End While
    End Sub
    Private Sub mpcw_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles mpcw.MouseDown
        Motorlab.nowheeldraw = 0

        ' Writes straight to the port, bypassing Motorlab. The D value is (10 - speed)^2, so speed
        ' 5 gives 25.
        Write_Data_String("Q,U1,X10000,D" & Trim(Str(CInt((10 - joystickspeedbar.Value) ^ 2))) & vbCr)

    End Sub

    Private Sub stopjoy()
        ' Pulses DTR for 100 ms, then purges the device buffers before the driver is put back to
        ' its usual state.
        FT_SetDtr(FT_Handle)
        Sleep(100)
        FT_Status = FT_ClrDtr(FT_Handle)
        FT_Status = FT_Purge(FT_Handle, 3)

        ' sleep mode
        Motorlab.SendContCom("Q-")
        Motorlab.SendContCom("U0")
        Drawdot(Motorlab.sensorstate)
        sensorlabel.Update()
        poslabel.Text = Motorlab.curmotorpos
        poslabel.Update()
        antupuls.Visible = False
        micstate = 0

        Motorlab.nowheeldraw = 0
    End Sub

    ''' <summary>
    ''' Leaving the button stops the run just as releasing it does, so the motor does not keep
    ''' running.
    ''' </summary>
    Private Sub mpcw_MouseLeave(sender As Object, e As System.EventArgs) Handles mpcw.MouseLeave
        stopjoy()

    End Sub


    Private Sub mpcw_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles mpcw.MouseUp
        stopjoy()
    End Sub
    Private Sub mpccw_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles mpccw.MouseDown

        ' Unlike mpcw, this sets nowheeldraw to 1, so later manual commands do not redraw the
        ' diagram.
        Motorlab.nowheeldraw = 1

        Write_Data_String("Q,U-1,X10000,D" & Trim(Str(CInt((10 - joystickspeedbar.Value) ^ 2))) & vbCr)
    End Sub

    Private Sub mpccw_MouseLeave(sender As Object, e As System.EventArgs) Handles mpccw.MouseLeave
        stopjoy()
    End Sub



    Private Sub mpccw_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles mpccw.MouseUp
        stopjoy()
    End Sub

    Private Sub posccw_Click(sender As Object, e As System.EventArgs) Handles posccw.Click
        Motorlab.SendContCom("Q-")
        ' Runs "UP-10000", which sets micstate to 5.
        mmcommand.Text = "UP-10000"
        runmmcom = 1
        runmmcommand(sender, e)
        runmmcom = 0
    End Sub

    ''' <summary>
    ''' Runs "UN-10000", which sets micstate to 2.
    ''' </summary>
    Private Sub negccw_Click(sender As System.Object, e As System.EventArgs) Handles negccw.Click
        Motorlab.SendContCom("Q-")
        mmcommand.Text = "UN-10000"
        runmmcom = 1
        runmmcommand(sender, e)
        runmmcom = 0
    End Sub

    ''' <summary>
    ''' Runs "UP10000", which sets micstate to 3.
    ''' </summary>
    Private Sub poscw_Click(sender As System.Object, e As System.EventArgs) Handles poscw.Click
        Motorlab.SendContCom("Q-")
        mmcommand.Text = "UP10000"
        runmmcom = 1
        runmmcommand(sender, e)
        runmmcom = 0
    End Sub

    ''' <summary>
    ''' Runs "UN10000", which sets micstate to 6.
    ''' </summary>
    Private Sub negcw_Click(sender As System.Object, e As System.EventArgs) Handles negcw.Click
        Motorlab.SendContCom("Q-")
        mmcommand.Text = "UN10000"
        runmmcom = 1
        runmmcommand(sender, e)
        runmmcom = 0
    End Sub

    Private Sub prebasic_Click(sender As System.Object, e As System.EventArgs) Handles prebasic.Click
        ' Preset values for slots 4, 6 and 16 are 50, 400 and 2500 here, 1, 1000 and 2000 for
        ' prefine, and 200, 1 and 2500 for prefast.
        Motorlab.SendContCom("WD50@4")
        Motorlab.SendContCom("WD400@6")
        Motorlab.SendContCom("WD2500@16")

        ' The values are read back from the driver, so the controls show what it stored.
        uplength.Value = Motorlab.Readmem("D", 4)
        Drivervoltage.Value = Motorlab.Readmem("D", 16)
        upinterval.Value = Motorlab.Readmem("D", 6)
        upulsecal()
    End Sub

    Private Sub prefine_Click(sender As System.Object, e As System.EventArgs) Handles prefine.Click
        Motorlab.SendContCom("WD1@4")
        Motorlab.SendContCom("WD1000@6")
        Motorlab.SendContCom("WD2000@16")

        uplength.Value = Motorlab.Readmem("D", 4)
        Drivervoltage.Value = Motorlab.Readmem("D", 16)
        upinterval.Value = Motorlab.Readmem("D", 6)
        upulsecal()
    End Sub

    Private Sub prefast_Click(sender As System.Object, e As System.EventArgs) Handles prefast.Click
        Motorlab.SendContCom("WD200@4")
        Motorlab.SendContCom("WD1@6")
        Motorlab.SendContCom("WD2500@16")

        uplength.Value = Motorlab.Readmem("D", 4)
        Drivervoltage.Value = Motorlab.Readmem("D", 16)
        upinterval.Value = Motorlab.Readmem("D", 6)
        upulsecal()
    End Sub

End Class
