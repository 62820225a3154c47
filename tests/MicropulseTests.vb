Public Class MicropulseTests
    ''' <summary>Micro Pulse opened from the menu on a powered bench, with the Basic preset's registers.</summary>
    Private Shared Function Open() As Twindemo.Micropulse
        Program.Bench(3)
        Program.Main().MicroPulseToolStripMenuItem.PerformClick()
        Ui.Pump()
        Return Ui.Forms.Micropulse
    End Function

    <Fact>
    Public Sub Job24_OpeningReadsRegistersAndCalibrates()
        Ui.Run(Sub()
                   Dim lab = Program.Bench(3)
                   lab.Readmem("", 1)
                   Dim mp = Open()
                   Assert.Equal(lab.Readmem("D", 4), mp.uplength.Value)
                   Assert.Equal(lab.Readmem("D", 6), mp.upinterval.Value)
                   Assert.Equal(lab.Readmem("D", 16), mp.Drivervoltage.Value)
                   Assert.Equal("Rccw/cw = " & FormatNumber(1, 2), mp.mratio.Text)
                   Assert.Equal(1, mp.iscalibrated)
                   Assert.NotNull(mp.Micropulsegraphic.Image)
                   Assert.NotNull(mp.sensordot.Image)
                   Assert.Equal(CStr(lab.curmotorpos()), mp.poslabel.Text)
               End Sub)
    End Sub
End Class
