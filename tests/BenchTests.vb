Public Class BenchTests
    <Fact>
    Public Sub Job8_ConnectOpensAndClosesThePort()
        Ui.Run(Sub()
                   Dim lab = Program.Bench()
                   lab.Connect.PerformClick()
                   Assert.Equal("Not connected", lab.PortOpen.Text)
                   Assert.Equal(Color.LightGray, lab.Power.BackColor)
                   Assert.NotEqual(0, Twindemo.FT_GetQueueStatus(Twindemo.FT_Handle, 0))
                   lab.Connect.PerformClick()
                   Assert.Equal("Connected:  -  Twin stepper controller - FT232 serial: TD000001", lab.PortOpen.Text)
                   Assert.Equal(1, lab.Isconnected)
               End Sub)
    End Sub

    <Fact>
    Public Sub Job9_PowerAsksWhenNotConnectedAndReadsTheController()
        Ui.Run(Sub()
                   Dim lab = Program.Bench()
                   lab.Connect.PerformClick()
                   Assert.Equal("-", Ui.Answer("No", Sub() lab.Power.PerformClick()))
                   Assert.Equal(0, lab.Isconnected)
                   Assert.Equal(0, lab.PowerIsOn)
                   Ui.Answer("Yes", Sub() lab.Power.PerformClick())
                   Assert.Equal(Color.Tomato, lab.Power.BackColor)
                   Assert.True(lab.cver.Visible)
                   Assert.Equal("Stand-in twin controller v1.0 - Ready", lab.cver.Text)
                   Assert.Equal({"1: Not used  ", "2: Not used  ", "3: Upper Deck", "4: Lower Deck"},
                                lab.selmot.Items.Cast(Of String).ToArray())
                   Assert.Equal(lab.Vs_TrackBar.Value.ToString(), lab.VSdisplay.Text)
                   Assert.Equal(lab.Readmem("D", 16), lab.Vs_TrackBar.Value)
                   Assert.Equal(CStr(lab.Readmem("", 21)), lab.sdquick.Text)
                   Assert.False(lab.Poweronbar.Visible)
               End Sub)
    End Sub
End Class
