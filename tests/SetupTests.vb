''' <summary>
''' Drives the Motor Setup and System Parameters windows and checks their boxes against the bench's
''' memory. MotorSetup opens the setup from the menu on a powered bench and selects a motor. Save
''' fills motor 2's boxes, saves them and selects the motor again, so the boxes show what was
''' stored. SystemParameters closes and reopens its window so that the loading runs anew. Both save
''' tests finish by writing back earlier or fixed values.
''' </summary>
Public Class SetupTests
    ''' <summary>Motor Setup opened from the menu on a powered bench, with motor n selected.</summary>
    Private Shared Function MotorSetup(ByVal n As Integer) As Twindemo.Motorsetup
        Program.Bench()
        Program.Main().MotorParametersToolStripMenuItem.PerformClick()
        Dim setup = Ui.Forms.Motorsetup
        ' Clearing the selection first makes the change to n - 1 raise the selection event, even
        ' when motor n was already selected.
        setup.Motor_setup_select.SelectedIndex = -1
        setup.Motor_setup_select.SelectedIndex = n - 1
        Return setup
    End Function

    <Fact>
    Public Sub SelectingAMotorReadsItsValues()
        Ui.Run(Sub()
                   Dim setup = MotorSetup(3)
                   Dim lab = Ui.Forms.Motorlab
                   Assert.Equal("Upper Deck", setup.motorname.Text)
                   Assert.Equal("70", setup.motorcpr.Text)
                   ' The cw and ccw boxes show bytes 104 and 105.
                   Assert.Equal(CStr(lab.Readmem("", 104)), setup.cwvoltpct.Text)
                   Assert.Equal(CStr(lab.Readmem("", 105)), setup.ccwvoltpct.Text)
                   Assert.Equal("300", setup.supcur.Text)
                   Assert.True(setup.SensAradio.Checked)
                   Assert.True(setup.Fullstepradio.Checked)
                   Assert.True(setup.spindleapp.Checked)
                   ' Byte 1 records the selected motor.
                   Assert.Equal(3, lab.Readmem("", 1))
               End Sub)
    End Sub

    ''' <summary>Fills motor 2's boxes, saves them and selects the motor again.</summary>
    Private Shared Sub Save(ByVal setup As Twindemo.Motorsetup, ByVal name As String, ByVal cpr As Integer, ByVal sensor As RadioButton, ByVal stepmode As RadioButton)
        setup.motorname.Text = name
        setup.motorcpr.Text = CStr(cpr)
        sensor.Checked = True
        ' Nothing leaves the step mode as it is; it is passed with quadrature, which disables both
        ' step radios.
        If stepmode IsNot Nothing Then stepmode.Checked = True
        setup.Save_motor_config.PerformClick()
        ' Selecting motor 1 and then motor 2 reloads motor 2's boxes from what was saved.
        setup.Motor_setup_select.SelectedIndex = 0
        setup.Motor_setup_select.SelectedIndex = 1
    End Sub

    <Fact>
    Public Sub SaveWritesTheValuesAndThePackedSensorType()
        Ui.Run(Sub()
                   Dim setup = MotorSetup(2)
                   Dim lab = Ui.Forms.Motorlab
                   Dim cw = setup.cwvoltpct.Text
                   setup.cwvoltpct.Text = "91"
                   setup.supcur.Text = "450"
                   Save(setup, "Bench two", 150, setup.SensAradio, setup.Halfstepradio)
                   ' Names come back padded to ten characters: "Bench two" gains one space, and
                   ' "Not used" gains two.
                   Assert.Equal("Bench two ", setup.motorname.Text)
                   Assert.Equal("150", setup.motorcpr.Text)
                   Assert.Equal("91", setup.cwvoltpct.Text)
                   Assert.Equal("450", setup.supcur.Text)
                   Assert.Equal("2: Bench two ", lab.selmot.Items(1))
                   ' Byte 76 packs sensor and step mode: 1 for full step, plus 2 for sensor B or 4
                   ' for quadrature. So sensor A with half step is 0, and sensor B with full step
                   ' is 3.
                   Assert.Equal(0, lab.Readmem("", 76))
                   Save(setup, "Bench two", 150, setup.SensAradio, setup.Fullstepradio)
                   Assert.Equal(1, lab.Readmem("", 76))
                   Save(setup, "Bench two", 150, setup.SensBradio, setup.Halfstepradio)
                   Assert.Equal(2, lab.Readmem("", 76))
                   Save(setup, "Bench two", 150, setup.senABq, Nothing)
                   Assert.Equal(4, lab.Readmem("", 76))
                   Assert.True(setup.senABq.Checked)
                   ' An unchecked spindle box must survive the save and the reload.
                   setup.spindleapp.Checked = False
                   Save(setup, "Bench two", 150, setup.senABq, Nothing)
                   Assert.False(setup.spindleapp.Checked)
                   setup.spindleapp.Checked = True
                   ' Puts the cw box back and leaves motor 2 as "Not used", with 200, sensor B,
                   ' full step and supply 500.
                   setup.cwvoltpct.Text = cw
                   setup.supcur.Text = "500"
                   Save(setup, "Not used", 200, setup.SensBradio, setup.Fullstepradio)
                   Assert.Equal("2: Not used  ", lab.selmot.Items(1))
                   Assert.Equal(3, lab.Readmem("", 76))
               End Sub)
    End Sub

    <Fact>
    Public Sub QuadratureDisablesTheStepModes()
        Ui.Run(Sub()
                   Dim setup = MotorSetup(3)
                   ' Quadrature disables both step radios, and picking a single sensor enables
                   ' them again.
                   setup.senABq.Checked = True
                   Assert.False(setup.Halfstepradio.Enabled)
                   Assert.False(setup.Fullstepradio.Enabled)
                   setup.SensBradio.Checked = True
                   Assert.True(setup.Halfstepradio.Enabled)
                   Assert.True(setup.Fullstepradio.Enabled)
               End Sub)
    End Sub

    ''' <summary>System Parameters opened afresh from the menu after the bench.</summary>
    Private Shared Function SystemParameters() As Twindemo.syssetup
        ' Closing first lets the menu click load a new window from memory.
        Ui.Forms.syssetup.Close()
        Program.Bench()
        Program.Main().SystemParametersToolStripMenuItem.PerformClick()
        Ui.Pump()
        Return Ui.Forms.syssetup
    End Function

    <Fact>
    Public Sub SystemParametersLoadAndSave()
        Ui.Run(Sub()
                   Dim sys = SystemParameters()
                   Dim lab = Ui.Forms.Motorlab
                   Dim boxes = {sys.maxpbox, sys.vsbox, sys.maxstepbox, sys.minstepbox, sys.micplbox, sys.micintbox}
                   ' Word addresses for the six boxes in order, as Readmem "D" reads them; the
                   ' four byte boxes sit at bytes 18 to 21.
                   Dim words = {2, 16, 12, 14, 4, 6}
                   Dim bytes = {sys.vubox, sys.subox, sys.vdbox, sys.sdbox}
                   For i = 0 To 5
                       Assert.Equal(CStr(lab.Readmem("D", words(i))), boxes(i).Text)
                   Next
                   For i = 0 To 3
                       Assert.Equal(CStr(lab.Readmem("", 18 + i)), bytes(i).Text)
                   Next
                   Dim old = sys.sdbox.Text
                   Dim oldvs = sys.vsbox.Text
                   sys.sdbox.Text = "12"
                   sys.vsbox.Text = "2700"
                   sys.sysparsave.PerformClick()
                   ' sdbox is byte 21 and vsbox is word 16, and the save writes both.
                   Assert.Equal(12, lab.Readmem("", 21))
                   Assert.Equal(2700, lab.Readmem("D", 16))
                   SystemParameters()
                   Assert.Equal("12", sys.sdbox.Text)
                   sys.sdbox.Text = old
                   sys.vsbox.Text = oldvs
                   sys.sysparsave.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub RestoreEepromWritesTheFactoryTable()
        Ui.Run(Sub()
                   Dim sys = SystemParameters()
                   Dim lab = Ui.Forms.Motorlab
                   ' Address: factory value. The first and last of the 51 commands, the sixth write
                   ' of the last one (255) and one from the middle.
                   Dim factory As New Dictionary(Of Integer, Integer) From {{0, 1}, {4, 88}, {104, 100}, {249, 1}, {250, 232}, {254, 1}, {255, 255}}
                   For Each address In factory.Keys
                       ' Each listed byte is first set to 7, which differs from every factory
                       ' value here, so each check proves that the restore rewrote it.
                       Program.Send("W7@" & address)
                   Next
                   ' The restore must leave the Lognone choice as it found it.
                   Dim logging = lab.Lognone.Checked
                   sys.restoreeeprom.PerformClick()
                   For Each pair In factory
                       Assert.Equal(pair.Value, lab.Readmem("", pair.Key))
                   Next
                   Assert.Equal(logging, lab.Lognone.Checked)
                   ' The progress bar is hidden once the restore ends.
                   Assert.False(sys.restoreprogress.Visible)
               End Sub)
    End Sub
End Class
