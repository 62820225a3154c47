''' <summary>The rules the forms rest on: how the bench reads a reply, and the speed it works out.</summary>
Public Class RuleTests
    ''' <summary>
    ''' Program.Send types each command into the bench and clicks Send, and the checks then read the
    ''' fields that the reply set.
    ''' </summary>
    <Fact>
    Public Sub SendContComReadsMovesAndMicropulses()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Dim vs = CInt(lab.Readmem("D", 16))
                   ' Bytes 104 and 105 are the cw and ccw percentages that Motor Setup shows.
                   Dim cw = CInt(lab.Readmem("", 104))
                   Dim ccw = CInt(lab.Readmem("", 105))
                   Program.Send("S-15")
                   Assert.Equal("0", lab.lastretning)
                   Assert.Equal(-15, lab.lastdist)
                   ' A move to the negative side uses the ccw percentage: with vs 2500 and ccw
                   ' 100, 2500 * 100 \ 1000 = 250 mA.
                   Assert.Equal(vs * ccw \ 1000, lab.curmA)
                   Program.Send("S15")
                   Assert.Equal("1", lab.lastretning)
                   Assert.Equal(15, lab.lastdist)
                   Assert.Equal(vs * cw \ 1000, lab.curmA)
                   ' Step time is the larger of word 14, the minimum step box, and 10000000 \ vs;
                   ' at vs 2500 the second term is 4000.
                   Assert.Equal(Math.Max(CInt(lab.Readmem("D", 14)), 10000000 \ vs), Twindemo.Beldemex_control.steptimeus)
                   Dim reply = Program.Send("UN-9000")
                   ' Val reads the digits after "Micropulses:" and stops at the first character
                   ' that is not part of a number.
                   Assert.Equal(CInt(Val(reply.Substring(reply.IndexOf("Micropulses:") + 12))), lab.AntMicropulse)
                   ' UN leaves sensorstate at 0, and UP sets it to 1.
                   Assert.Equal(0, lab.sensorstate)
                   Program.Send("UP9000")
                   Assert.Equal(1, lab.sensorstate)
               End Sub)
    End Sub

    <Fact>
    Public Sub SendContComWarnsPastTheStoredLimits()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   Dim current = lab.Readmem("D", 106)
                   Dim power = lab.Readmem("D", 2)
                   ' With the stored limits, a plain S0 raises neither warning.
                   Program.Send("S0")
                   Dim quiet = lab.Currentwarning.Visible Or lab.Powerwarning.Visible
                   ' Word 106 holds the supply current limit. Dropping it to 10 trips the warning,
                   ' and the warning's text carries that figure.
                   Program.Send("WD10@106")
                   Program.Send("S0")
                   Dim currentwarning = lab.Currentwarning.Visible
                   Dim currenttext = lab.Currentwarning.Text
                   Program.Send("WD" & current & "@106")
                   Program.Send("WD100@2")
                   Program.Send("S0")
                   Dim powerwarning = lab.Powerwarning.Visible
                   ' Each limit is written back before any assertion, so a failing check cannot
                   ' leave the bench with the low limits.
                   Program.Send("WD" & power & "@2")
                   Assert.False(quiet)
                   Assert.True(currentwarning)
                   Assert.Equal("Exceeding Supply Current limit 10 mA", currenttext)
                   Assert.True(powerwarning)
               End Sub)
    End Sub

    <Fact>
    Public Sub VelocitycalcCountsTheStepMode()
        Ui.Run(Sub()
                   Dim lab = Ui.Forms.Motorlab
                   Dim cpr = Ui.Forms.Motorsetup.fullcpr
                   Dim mode = lab.fullstep
                   Ui.Forms.Motorsetup.fullcpr = 100
                   Twindemo.Beldemex_control.steptimeus = 3000
                   lab.fullstep = 1
                   Dim full = Twindemo.Beldemex_control.velocitycalc()
                   lab.fullstep = 0
                   Dim half = Twindemo.Beldemex_control.velocitycalc()
                   ' A zero step time gives 0 rather than failing.
                   Twindemo.Beldemex_control.steptimeus = 0
                   Dim stalled = Twindemo.Beldemex_control.velocitycalc()
                   ' The setup values go back before the asserts, so a failure cannot leave them
                   ' changed.
                   Ui.Forms.Motorsetup.fullcpr = cpr
                   lab.fullstep = mode
                   ' 100 steps of 3 ms are 0.3 s a turn: 200 RPM; half steps take twice as many.
                   Assert.Equal(200, CInt(full))
                   Assert.Equal(100, CInt(half))
                   Assert.Equal(0, CInt(stalled))
               End Sub)
    End Sub

    <Fact>
    Public Sub GetmotorconfigDecodesNamesAndValues()
        Ui.Run(Sub()
                   Dim lab = Program.Bench()
                   Dim setup = Ui.Forms.Motorsetup
                   ' Decodes motor 4's stored setup into the form's fields and makes motor 4 the
                   ' bench's current config.
                   setup.getmotorconfig(4)
                   Assert.Equal("Lower Deck", setup.motornavn)
                   Assert.Equal(70, setup.fullcpr)
                   Assert.Equal(300, setup.maxsupplycur)
                   Assert.Equal(1, setup.senstype)
                   Assert.True(setup.spindleapp.Checked)
                   Assert.Equal(4, lab.curmotorconfig)
               End Sub)
    End Sub
End Class
