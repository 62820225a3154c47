''' <summary>
''' Drives the motor-lab bench form through its buttons, boxes and keys, and checks both the form
''' and the controller memory it reads back, all over the one Controller that the D2XX module keeps
''' for the whole run. Each test runs its body through Ui.Run and gets the form from Program.Bench.
''' BenchTests starts with Program.Bench(), and PoweredBenchTests with Program.Bench(n), whose motor
''' n SelectingAMotorShowsItsConfig finds in memory byte 1. That controller memory outlives each
''' test. So tests such as ReleasingTheVsBarWritesVs and TuneRpmFindsVsAndReturnsTheMotor read the
''' old value first and write it back before asserting, which leaves the next test the same memory
''' even when a check fails.
''' </summary>
Public Class BenchTests
    <Fact>
    Public Sub ConnectOpensAndClosesThePort()
        Ui.Run(Sub()
                   Dim lab = Program.Bench()
                   ' Program.Bench hands back a connected bench, so this first click disconnects
                   ' and the second click below connects again.
                   lab.Connect.PerformClick()
                   Assert.Equal("Not connected", lab.PortOpen.Text)
                   Assert.Equal(Color.LightGray, lab.Power.BackColor)
                   ' D2XX.Status gives 1 for any handle other than the open one, so once the port
                   ' is closed the queue status call answers non-zero.
                   Assert.NotEqual(0, Twindemo.FT_GetQueueStatus(Twindemo.FT_Handle, 0))
                   lab.Connect.PerformClick()
                   ' The text joins the description and the serial number that FT_GetDeviceString
                   ' gives for flags &H40000002 and &H40000001.
                   Assert.Equal("Connected:  -  Twin stepper controller - FT232 serial: TD000001", lab.PortOpen.Text)
                   Assert.Equal(1, lab.Isconnected)
               End Sub)
    End Sub

    <Fact>
    Public Sub PowerAsksWhenNotConnectedAndReadsTheController()
        Ui.Run(Sub()
                   Dim lab = Program.Bench()
                   lab.Connect.PerformClick()
                   ' Ui.Answer answers the message box that Power raises while disconnected and
                   ' returns its title; after No, the bench neither connects nor powers on.
                   Assert.Equal("-", Ui.Answer("No", Sub() lab.Power.PerformClick()))
                   Assert.Equal(0, lab.Isconnected)
                   Assert.Equal(0, lab.PowerIsOn)
                   ' After Yes the power button turns Tomato, and the bench fills its version
                   ' label and motor list from the controller.
                   Ui.Answer("Yes", Sub() lab.Power.PerformClick())
                   Assert.Equal(Color.Tomato, lab.Power.BackColor)
                   Assert.True(lab.cver.Visible)
                   Assert.Equal("Stand-in twin controller v1.0 - Ready", lab.cver.Text)
                   ' The list has one entry per motor, numbered 1 to 4, each carrying the name
                   ' that the controller memory holds for that motor.
                   Assert.Equal({"1: Not used  ", "2: Not used  ", "3: Upper Deck", "4: Lower Deck"},
                                lab.selmot.Items.Cast(Of String).ToArray())
                   Assert.Equal(lab.Vs_TrackBar.Value, CInt(CDbl(lab.VSdisplay.Text)))
                   ' The bar follows the 16-bit word at address 16, the VS value that
                   ' Controller.Move uses for both step time and current.
                   Assert.Equal(lab.Readmem("D", 16), lab.Vs_TrackBar.Value)
                   Assert.Equal(CStr(lab.Readmem("", 21)), lab.sdquick.Text)
                   Assert.False(lab.Poweronbar.Visible)
                   ' A handle that died under the bench: Power reads nothing and stays off.
                   lab.Connect.PerformClick()
                   lab.Connect.PerformClick()
                   ' Closing the port behind the bench leaves its FT_Handle no longer open, so
                   ' each driver call from Power that takes the handle answers status 1.
                   Twindemo.FT_Close(Twindemo.FT_Handle)
                   lab.Power.PerformClick()
                   ' Power's outcome is copied into locals before the closing Connect click, so
                   ' that click runs whatever the asserts then find.
                   Dim power = lab.PowerIsOn
                   Dim colour = lab.Power.BackColor
                   lab.Connect.PerformClick()
                   Assert.Equal(0, power)
                   Assert.Equal(Color.LightGray, colour)
               End Sub)
    End Sub

    <Fact>
    Public Sub PowerOnAFreshBenchSelectsTheActiveMotor()
        Ui.Run(Sub()
                   ' Clearing the form instance makes Program.Bench build a fresh bench, so the
                   ' motor selection is the one set on power-on rather than one left by an earlier
                   ' test.
                   Ui.Forms.Motorlab = Nothing
                   Dim lab = Program.Bench()
                   ' Byte 1 holds the active motor; it is the byte the M command writes and
                   ' Controller.Motor reads.
                   Dim active = lab.Readmem("", 1)
                   Assert.Equal(active - 1, lab.selmot.SelectedIndex)
                   ' 56 + 24 * (active - 1) equals 24 * (active + 1) + 8, the byte Controller.Move
                   ' multiplies VS by for the current of forward steps: 56 for motor 1, 104 for
                   ' motor 3.
                   Assert.Equal(CStr(lab.Readmem("", 56 + 24 * (active - 1))), lab.cwpctquick.Text)
               End Sub)
    End Sub
End Class

''' <summary>
''' Each test picks its motor through Program.Bench(n): motor 3 for moves and the analog sensor box,
''' motor 4 for the end-stop calibration.
''' </summary>
Public Class PoweredBenchTests
    <Fact>
    Public Sub SelectingAMotorShowsItsConfig()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Assert.Equal(3, lab.Readmem("", 1))
                   Assert.Equal("Motor #3 Sensor: A Fullstep CPR: 70", lab.Configdisplay.Text)
                   Assert.Equal("Upper Deck", lab.MotorID.Text)
                   Assert.True(lab.Sensorcalbox.Visible)
                   ' 103 is 24 * (3 + 1) + 7, the byte by which Controller.Micropulses scales the
                   ' analog sensor's mV amplitude for motor 3.
                   Assert.Equal(CStr(lab.Readmem("", 103)), lab.Senscurrent.Text)
                   Assert.True(lab.spindel.Visible)
                   Assert.Equal(CStr(lab.Readmem("L", 245)), lab.maxstrokebox.Text)
                   Program.Bench(2)
                   ' Motor 2 has sensor B, and the sensor calibration box that motor 3 shows is
                   ' hidden for it.
                   Assert.StartsWith("Motor #2 Sensor: B Fullstep CPR:", lab.Configdisplay.Text)
                   Assert.False(lab.Sensorcalbox.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ManualCommandIsSentLoggedAndDrawn()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Dim start = lab.curmotorpos()
                   lab.wheelbox.Image = Nothing
                   ' The reply starts with the echoed command because Controller.RunLine appends
                   ' the line to its output before running any of it.
                   Dim reply = Program.Send("S20")
                   Assert.StartsWith("S20", reply)
                   Assert.Contains("[" & lab.logline & "] S20", lab.logview.Text)
                   ' S is a relative move, so the position rises by 20 as long as VS is at least
                   ' 1000; below that, Controller.Move reports Time out! and leaves the position
                   ' unchanged.
                   Assert.Equal(start + 20, lab.curmotorpos())
                   Assert.NotNull(lab.wheelbox.Image)
                   Assert.Equal(FormatNumber(lab.curmA, 0) & " mA", lab.mAlabel.Text)
                   Assert.EndsWith(" W", lab.Powproglabel.Text)
                   Assert.EndsWith(" RPM", lab.speedlabel.Text)
                   lab.ManuelCommand.Text = "S-20"
                   ' Return sends the box's text as a command, and S-20 brings the motor back to
                   ' its start.
                   Events.Press(lab.ManuelCommand, "Return")
                   Assert.Equal(start, lab.curmotorpos())
                   ' Down recalls the earlier S20 and Up returns to S-20, so commands sent through
                   ' Program.Send join the same history as those typed in the box.
                   Events.Press(lab.ManuelCommand, "Down")
                   Assert.Equal("S20", lab.ManuelCommand.Text)
                   Events.Press(lab.ManuelCommand, "Up")
                   Assert.Equal("S-20", lab.ManuelCommand.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ZeroSetsThePositionToZero()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   ' setzero sends Z with no argument, which Controller.Execute treats as Z0 and
                   ' writes as the motor's position.
                   lab.setzero.PerformClick()
                   Assert.Equal(0, lab.curmotorpos())
               End Sub)
    End Sub

    <Fact>
    Public Sub ReleasingTheVsBarWritesVs()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Dim old = lab.Readmem("D", 16)
                   ' Setting Value alone writes nothing; the write happens on mouse up.
                   lab.Vs_TrackBar.Value = 3010
                   Events.MouseUp(lab.Vs_TrackBar)
                   Dim written = lab.Readmem("D", 16)
                   ' FormatNumber applies the culture's digit grouping, so the display is compared
                   ' with the same call rather than a literal.
                   Assert.Equal(FormatNumber(3010, 0), lab.VSdisplay.Text)
                   lab.Vs_TrackBar.Value = old
                   Events.MouseUp(lab.Vs_TrackBar)
                   Assert.Equal(3010, written)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnterInTheQuickBoxesWritesTheirAddresses()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Dim boxes = {lab.vuquick, lab.suquick, lab.vdquick, lab.sdquick, lab.cwpctquick, lab.ccwpctquick}
                   ' 104 and 105 are 24 * (3 + 1) + 8 and + 9, the bytes Controller.Move
                   ' multiplies VS by for the current of forward and backward steps on motor 3.
                   Dim addresses = {18, 19, 20, 21, 104, 105}
                   For i = 0 To 5
                       Dim old = lab.Readmem("", addresses(i))
                       boxes(i).Text = CStr(i + 40)
                       Events.Press(boxes(i), "Return")
                       Dim written = lab.Readmem("", addresses(i))
                       boxes(i).Text = CStr(old)
                       Events.Press(boxes(i), "Return")
                       Assert.Equal(i + 40, written)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub TuneRpmFindsVsAndReturnsTheMotor()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Dim old = lab.Readmem("D", 16)
                   Dim start = lab.curmotorpos()
                   lab.tunerpmbox.Text = "200"
                   Events.Press(lab.tunerpmbox, "Return")
                   ' The controller reports Steptime(us) = 10000000 \ VS while the word at 14 is
                   ' smaller, which is VS / 10 steps a second; with 70 steps a turn that makes RPM
                   ' = 6 * VS / 70, so VS 2333 gives 199.97.
                   Dim found = CInt(lab.Readmem("D", 16))
                   Dim shown = lab.Vs_TrackBar.Value
                   Dim back = lab.curmotorpos()
                   ' Past 300 mA (VS 3100) the current warning lowers the target to the speed reached.
                   lab.tunerpmbox.Text = "400"
                   Events.Press(lab.tunerpmbox, "Return")
                   Dim limited = CInt(lab.Readmem("D", 16))
                   lab.Vs_TrackBar.Value = old
                   Events.MouseUp(lab.Vs_TrackBar)
                   ' 200 RPM lies a third of the way from VS 2300 (197 RPM) to 2400 (206 RPM) for 70
                   ' full steps.
                   Assert.InRange(found, 2330, 2336)
                   Assert.Equal(found, shown)
                   ' Tuning runs the motor and then brings it back to where it started.
                   Assert.Equal(start, back)
                   Assert.Equal(3100, limited)
                   ' The box is rewritten with the speed reached at VS 3100: 6 * 3100 / 70 =
                   ' 265.7, shown as 265.
                   Assert.Equal("265", lab.tunerpmbox.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub TurnAndTwoMotorButtons()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   ' Coming back to the bench from another window keeps the motor's step mode.
                   Program.Main().HelpToolStripMenuItem.PerformClick()
                   Program.Bench()
                   Dim start3 = lab.curmotorpos()
                   lab.oneturnback.PerformClick()
                   ' One turn is 70 full steps, motor 3's CPR, sent forward and back in one line,
                   ' so the position ends where it began.
                   Assert.Equal("S70,S-70", lab.ManuelCommand.Text)
                   Assert.Equal(start3, lab.curmotorpos())
                   Program.Bench(1)
                   Dim start1 = lab.curmotorpos()
                   Program.Send("M2")
                   Dim start2 = lab.curmotorpos()
                   Program.Send("M1")
                   lab.twomotors.PerformClick()
                   ' Both motors go out and come back in one line, with M switching the active
                   ' motor between moves, so each one ends at its start.
                   Assert.Equal("S400,M2,S200,M1,S-400,M2,S-200,M1", lab.ManuelCommand.Text)
                   Assert.Equal(start1, lab.curmotorpos())
                   lab.alternatemotors.PerformClick()
                   ' Controller.RunLine takes the commands before X as the body and X100 as the
                   ' run count, so each of the 100 runs moves motor 1 by 1 and motor 2 by 2, for
                   ' +100 and +200 in total.
                   Assert.Equal("Q,M1,S1,M2,S2,M1,X100", lab.ManuelCommand.Text)
                   Assert.Equal(start1 + 100, lab.curmotorpos())
                   Program.Send("M2")
                   Assert.Equal(start2 + 200, lab.curmotorpos())
               End Sub)
    End Sub

    <Fact>
    Public Sub EndStopIsFoundAndBackedOffFrom()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(4)
                   lab.setzero.PerformClick()
                   lab.maxstrokebox.Text = "70000"
                   lab.endstopcal.PerformClick()
                   ' The stroke goes out as two words: low 4464 at 250, high 1 at 252.
                   Assert.Equal(4464, lab.Readmem("D", 250))
                   ' 70000 = 1 * 65536 + 4464.
                   Assert.Equal(1, lab.Readmem("D", 252))
                   Assert.Contains("Hard stop detected", lab.logview.Text)
                   ' The motor ends at 69990, 10 below the 70000 stroke.
                   Assert.Equal(69990, lab.curmotorpos())
                   lab.setzero.PerformClick()
                   lab.maxstrokebox.Text = "0"
                   ' With a stroke of 0, the button instead shows a message box titled Motor
                   ' calibration, which Ui.Answer closes with OK.
                   Assert.Equal("Motor calibration", Ui.Answer("OK", Sub() lab.endstopcal.PerformClick()))
               End Sub)
    End Sub

    <Fact>
    Public Sub AnalogSensorTestFillsDefaultsAndPlots()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   lab.Senscurrent.Text = ""
                   lab.number_tp.Text = ""
                   lab.number_mp.Text = "0"
                   lab.wheelbox.Image = Nothing
                   lab.Senscal.PerformClick()
                   ' Blank or zero boxes get defaults: the current from byte 103, 50 test points
                   ' and 10 measure points.
                   Assert.Equal(CStr(lab.Readmem("", 103)), lab.Senscurrent.Text)
                   Assert.Equal("50", lab.number_tp.Text)
                   Assert.Equal("10", lab.number_mp.Text)
                   Assert.NotNull(lab.wheelbox.Image)
                   Dim old = lab.Senscurrent.Text
                   lab.Senscurrent.Text = "201"
                   lab.Senscal.PerformClick()
                   ' Senscal writes the box to byte 103; with 201, Controller.Micropulses scales
                   ' the mV amplitude to 2500 * 201 \ 255 = 1970.
                   Assert.Equal(201, lab.Readmem("", 103))
                   lab.Senscurrent.Text = old
                   lab.Senscal.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub LogOptions()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   lab.Motorlog.Checked = True
                   Dim before = lab.logview.Text
                   Program.Send("R1")
                   ' With Motorlog checked, a memory read such as R1 stays out of the log;
                   ' unchecking it logs R1 again.
                   Assert.Equal(before, lab.logview.Text)
                   lab.Motorlog.Checked = False
                   Program.Send("R1")
                   Assert.Contains("R1", lab.logview.Text.Substring(before.Length))
                   lab.Motorlog.Checked = True
                   lab.Lognone.Checked = True
                   before = lab.logview.Text
                   ' Lognone keeps even a move out of the log; it is cleared at the end, but
                   ' Motorlog stays checked for later tests.
                   Program.Send("S0")
                   Assert.Equal(before, lab.logview.Text)
                   lab.Lognone.Checked = False
               End Sub)
    End Sub

    <Fact>
    Public Sub EscStopsARunningCommand()
        Ui.Run(Sub()
                   Program.Bench(3)
                   Dim clock = Stopwatch.StartNew()
                   Dim reply As String = Nothing
                   ' D5 makes Controller.RunLine hold U1 as a timed line, one run every 5 ms for
                   ' 100000 runs, about 500 s in all, so Escape held during the send has to end it
                   ' inside the 20 s bound.
                   Ui.WithKey("Escape", Sub() reply = Program.Send("U1,X100000,D5"))
                   Assert.InRange(clock.ElapsedMilliseconds, 0, 20000)
                   Assert.StartsWith("U1,X100000,D5", reply)
               End Sub)
    End Sub
End Class
