''' <summary>
''' Opens the main window and each of its menu windows inside Ui.Run, and checks that they open
''' inside it as MDI children. Help opens maximized with the logo hidden, and the bench's version
''' label comes from the executable's build. Each test gets the main window from Ui.Forms or
''' Program.Main and opens windows by calling PerformClick on menu items.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartOpensMainWindow()
        Ui.Run(Sub()
                   Dim main = Ui.Forms.TwinLab
                   main.Show()
                   Ui.Pump()
                   Assert.StartsWith("TwinMotorLab", main.Text)
                   Assert.True(main.IsMdiContainer)
                   Assert.Equal({"File", "MotorLab", "Micro Pulse", "Setup", "Help"},
                                main.MenuStrip1.Items.Cast(Of ToolStripItem).Where(Function(i) i.Text IsNot Nothing).Select(Function(i) i.Text).ToArray())
                   Assert.Equal({"System Parameters", "Motor Parameters"},
                                main.MotorSetupToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
                   Assert.NotNull(main.twinLogo.BackgroundImage)
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpOpensMaximizedInsideMainWindow()
        Ui.Run(Sub()
                   Dim main = Program.Main()
                   main.HelpToolStripMenuItem.PerformClick()
                   Dim help = Ui.Forms.Helpform
                   Assert.Same(main, help.MdiParent)
                   Assert.Equal(FormWindowState.Maximized, help.WindowState)
                   Assert.False(main.twinLogo.Visible)
                   Assert.Contains("Micro Pulse", help.helptext.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub MotorLabOpensBenchWithVersion()
        Ui.Run(Sub()
                   Dim main = Program.Main()
                   main.MotorLabToolStripMenuItem.PerformClick()
                   Ui.Pump()
                   Dim lab = Ui.Forms.Motorlab
                   Assert.Same(main, lab.MdiParent)
                   Assert.True(lab.Visible)
                   Dim stamp = New IO.FileInfo(Application.ExecutablePath).LastWriteTime
                   ' The expected date comes from the executable file's last write time, so the
                   ' label is checked against the build being run rather than a fixed date.
                   Assert.Equal("Twindemo v1.1 - " & FormatDateTime(stamp, DateFormat.ShortDate), lab.version.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub MenusOpenTheirWindows()
        Ui.Run(Sub()
                   Dim main = Program.Main()
                   Program.Bench()
                   main.MicroPulseToolStripMenuItem.PerformClick()
                   Assert.Same(main, Ui.Forms.Micropulse.MdiParent)
                   main.MotorParametersToolStripMenuItem.PerformClick()
                   Assert.Same(main, Ui.Forms.Motorsetup.MdiParent)
                   main.SystemParametersToolStripMenuItem.PerformClick()
                   Assert.Same(main, Ui.Forms.syssetup.MdiParent)
                   Assert.True(Ui.Forms.syssetup.Visible)
               End Sub)
    End Sub
End Class
