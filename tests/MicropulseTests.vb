''' <summary>
''' Drives the Micro Pulse window through its controls and checks what it reads from and writes to
''' the bench's memory. Each body runs through Ui.Run on the one STA worker, and most start with
''' Open, which prepares the bench with motor 3 and reopens the window from the main menu so that
''' its opening runs afresh. Most then click prebasic so that length, interval and voltage start at
''' 50, 400 and 2500. The windows are shared default instances and the tests run one at a time, so
''' some tests finish by restoring the preset or the power.
''' </summary>
Public Class MicropulseTests
    ''' <summary>Micro Pulse opened afresh from the menu on a powered bench with motor 3.</summary>
    Private Shared Function Open() As Twindemo.Micropulse
        ' Closing first makes the menu click open a new window, so its opening reads the registers
        ' and calibrates again, which the first test relies on.
        Ui.Forms.Micropulse.Close()
        Program.Bench(3)
        Program.Main().MicroPulseToolStripMenuItem.PerformClick()
        Ui.Pump()
        Return Ui.Forms.Micropulse
    End Function

    <Fact>
    Public Sub OpeningReadsRegistersAndCalibrates()
        Ui.Run(Sub()
                   Dim mp = Open()
                   Dim lab = Ui.Forms.Motorlab
                   ' Word 4 holds the micropulse length, word 6 the interval and word 16 the
                   ' driver voltage, the same words that System Parameters shows in its micpl,
                   ' micint and vs boxes.
                   Assert.Equal(lab.Readmem("D", 4), mp.uplength.Value)
                   Assert.Equal(lab.Readmem("D", 6), mp.upinterval.Value)
                   Assert.Equal(lab.Readmem("D", 16), mp.Drivervoltage.Value)
                   Assert.StartsWith("Rccw/cw = ", mp.mratio.Text)
                   Assert.Equal(1, mp.iscalibrated)
                   Assert.NotNull(mp.Micropulsegraphic.Image)
                   Assert.NotNull(mp.sensordot.Image)
                   Assert.Equal(CStr(lab.curmotorpos()), mp.poslabel.Text)
                   ' Coming back to the open window does not calibrate it again.
                   mp.mratio.Text = ""
                   ' Clearing mratio first makes any second calibration visible: activating the
                   ' bench and then this window raises this window's activation again, and the
                   ' text must stay empty.
                   lab.Activate()
                   mp.Activate()
                   Ui.Pump()
                   Assert.Equal("", mp.mratio.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalibrateGivesTheStepFigures()
        Ui.Run(Sub()
                   Dim mp = Open()
                   mp.prebasic.PerformClick()
                   mp.mratio.Text = ""
                   mp.uCal.PerformClick()
                   ' Basic: 500000000 \ (50 * 2500) = 4000 micropulses a step, hysteresis 500 each side.
                   Assert.Equal("Rccw/cw = " & FormatNumber(1, 2), mp.mratio.Text)
                   ' uppstep shows 8000, twice dm, and Micropulsesprfullstep takes d2 off it
                   ' twice: 8000 - 2004 = 5996.
                   Assert.Equal(1002, mp.d2)
                   Assert.Equal(4000, mp.dm)
                   Assert.Equal("8000", mp.uppstep.Text)
                   Assert.Equal(8000 - 2 * 1002, mp.Micropulsesprfullstep)
                   Assert.Equal(501, mp.play)
               End Sub)
    End Sub

    <Fact>
    Public Sub LengthIntervalAndVoltageAreWrittenAndRecalibrated()
        Ui.Run(Sub()
                   Dim mp = Open()
                   Dim lab = Ui.Forms.Motorlab
                   mp.prebasic.PerformClick()
                   ' Each bar is set and then released with a MouseUp, as a user's drag ends,
                   ' before the register is read back.
                   mp.uplength.Value = 100
                   Events.MouseUp(mp.uplength)
                   Assert.Equal(100, lab.Readmem("D", 4))
                   ' Recalibrated at length 100: 500000000 \ (100 * 2500) = 2000 micropulses, and
                   ' uppstep shows twice that, 4000.
                   Assert.Equal("4000", mp.uppstep.Text)
                   mp.upinterval.Value = 350
                   Events.MouseUp(mp.upinterval)
                   Assert.Equal(350, lab.Readmem("D", 6))
                   mp.Drivervoltage.Value = 2000
                   Events.MouseUp(mp.Drivervoltage)
                   Assert.Equal(2000, lab.Readmem("D", 16))
                   mp.uplengthshow.Text = "60"
                   ' Ui.WithKey holds Return down in the X server while KeyDown runs with
                   ' Keys.None, so only the key state can tell the box which key was pressed.
                   Events.Press(mp.uplengthshow, "Return")
                   Assert.Equal(60, lab.Readmem("D", 4))
                   mp.upintervalshow.Text = "300"
                   Events.Press(mp.upintervalshow, "Return")
                   Assert.Equal(300, lab.Readmem("D", 6))
                   ' Past the bars' ends the boxes are held to them, as the driver voltage is.
                   mp.uplengthshow.Text = "2000"
                   Events.Press(mp.uplengthshow, "Return")
                   Assert.Equal(1000, lab.Readmem("D", 4))
                   mp.upintervalshow.Text = "6000"
                   Events.Press(mp.upintervalshow, "Return")
                   Assert.Equal(5000, lab.Readmem("D", 6))
                   mp.Drivervoltageshow.Text = "6000"
                   Events.Press(mp.Drivervoltageshow, "Return")
                   Assert.Equal(5000, lab.Readmem("D", 16))
                   mp.prebasic.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub CommandBoxRunsCommandsAndWalksTheHistory()
        Ui.Run(Sub()
                   Dim mp = Open()
                   mp.prebasic.PerformClick()
                   ' UN-7000 reports its micropulse count in antupuls and sets micstate 2, as
                   ' UN-10000 does in SensorTransitionButtons.
                   mp.mmcommand.Text = "UN-7000"
                   Events.Press(mp.mmcommand, "Return")
                   Assert.EndsWith(" Micropulses in UN-7000", mp.antupuls.Text)
                   Assert.True(mp.antupuls.Visible)
                   Assert.Equal(2, mp.micstate)
                   mp.mmcommand.Text = "U-3"
                   Events.Press(mp.mmcommand, "Return")
                   Assert.False(mp.antupuls.Visible)
                   ' Down steps back to the older command in the history, and Up returns to the
                   ' newer one.
                   Events.Press(mp.mmcommand, "Down")
                   Assert.Equal("UN-7000", mp.mmcommand.Text)
                   Events.Press(mp.mmcommand, "Up")
                   Assert.Equal("U-3", mp.mmcommand.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SensorTransitionButtons()
        Ui.Run(Sub()
                   Dim mp = Open()
                   mp.prebasic.PerformClick()
                   Dim buttons = {mp.posccw, mp.negccw, mp.poscw, mp.negcw}
                   ' Each button fills the command box and runs it. The state follows the letter
                   ' after U and the sign, not the size, since UN-7000 also gives 2.
                   Dim commands = {"UP-10000", "UN-10000", "UP10000", "UN10000"}
                   Dim states = {5, 2, 3, 6}
                   For i = 0 To 3
                       buttons(i).PerformClick()
                       Assert.Equal(commands(i), mp.mmcommand.Text)
                       Assert.Equal(states(i), mp.micstate)
                       Assert.EndsWith("Micropulses in " & commands(i), mp.antupuls.Text)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub JoystickJogsUntilReleased()
        Ui.Run(Sub()
                   Dim mp = Open()
                   Dim lab = Ui.Forms.Motorlab
                   mp.prebasic.PerformClick()
                   lab.SendContCom("A3,U0")
                   Dim before = lab.motorrespons
                   mp.joystickspeedbar.Value = 9
                   ' Mouse down on mpcw starts the jog, and the 300 ms sleep holds it before the
                   ' release.
                   Events.Fire(mp.mpcw, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   Threading.Thread.Sleep(300)
                   Events.MouseUp(mp.mpcw)
                   Assert.Equal(CStr(lab.curmotorpos()), mp.poslabel.Text)
                   Assert.False(mp.antupuls.Visible)
                   lab.SendContCom("A3,U0")
                   Dim after = lab.motorrespons
                   Assert.NotEqual(before, after)
                   ' A second query after the release matches the first, so the motor stopped once
                   ' the button was let go.
                   lab.SendContCom("A3,U0")
                   Assert.Equal(after, lab.motorrespons)
               End Sub)
    End Sub

    <Fact>
    Public Sub Presets()
        Ui.Run(Sub()
                   Dim mp = Open()
                   mp.prefast.PerformClick()
                   ' Fast preset: 500000000 \ (200 * 2500) = 1000, doubled to the 2000 in uppstep.
                   Assert.Equal({200, 1, 2500}, {mp.uplength.Value, mp.upinterval.Value, mp.Drivervoltage.Value})
                   Assert.Equal("2000", mp.uppstep.Text)
                   ' prefine opens a message box. Answer clicks its OK and returns its caption,
                   ' which is expected to be "-".
                   Assert.Equal("-", Ui.Answer("OK", Sub() mp.prefine.PerformClick()))
                   Assert.Equal({1, 1000, 2000}, {mp.uplength.Value, mp.upinterval.Value, mp.Drivervoltage.Value})
                   mp.prebasic.PerformClick()
                   Assert.Equal({50, 400, 2500}, {mp.uplength.Value, mp.upinterval.Value, mp.Drivervoltage.Value})
                   Assert.Equal("8000", mp.uppstep.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub NoToPowerShowsTheBenchInTheMainWindow()
        Ui.Run(Sub()
                   Ui.Forms.Micropulse.Close()
                   Dim lab = Program.Bench(3)
                   ' After two Connect clicks the power is off, as the PowerIsOn check shows, so
                   ' opening from the menu raises a question that is answered No.
                   lab.Connect.PerformClick()
                   lab.Connect.PerformClick()
                   Ui.Answer("No", Sub()
                                       Program.Main().MicroPulseToolStripMenuItem.PerformClick()
                                       Ui.Pump()
                                   End Sub)
                   ' Answering No leaves the bench visible as an MDI child of the main window.
                   Assert.Same(Program.Main(), lab.MdiParent)
                   Assert.True(lab.Visible)
                   Assert.Equal(0, lab.PowerIsOn)
                   ' Powers the bench back on for later tests.
                   lab.Power.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenedBeforeTheBenchWasShownCalibratesTheActiveMotor()
        Ui.Run(Sub()
                   Ui.Forms.Micropulse.Close()
                   ' Setting the default instance to Nothing disposes the bench, so Micro Pulse
                   ' opens with no bench shown, and the question it raises is answered Yes.
                   Ui.Forms.Motorlab = Nothing
                   Ui.Answer("Yes", Sub()
                                        Program.Main().MicroPulseToolStripMenuItem.PerformClick()
                                        Ui.Pump()
                                    End Sub)
                   Dim lab = Ui.Forms.Motorlab
                   ' Byte 1 holds the selected motor, so the position is the "L" value at 24 *
                   ' (motor + 1); for motor 3 that is address 96.
                   Assert.Equal(CStr(lab.Readmem("L", 24 * (lab.Readmem("", 1) + 1))), Ui.Forms.Micropulse.poslabel.Text)
               End Sub)
    End Sub
End Class
