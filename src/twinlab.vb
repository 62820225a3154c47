''' <summary>
''' Main MDI window whose menu items each open another form inside it. Every opening handler hides
''' the twinLogo picture, sets this form as the child's MdiParent, shows and maximizes the child,
''' and gives it focus. Nothing in this class makes the logo visible again, so it stays hidden once
''' any child has been opened. The Exit item ends the application.
''' </summary>
Public Class TwinLab

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        twinLogo.Visible = False
        Helpform.MdiParent = Me
        Helpform.Show()
        Helpform.WindowState = FormWindowState.Maximized
        Helpform.Focus()


    End Sub

  
  
    ''' <summary>
    ''' This handler first sets the child to Normal and focuses it before maximizing, unlike the
    ''' other handlers.
    ''' </summary>
    Private Sub MotorLabToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MotorLabToolStripMenuItem.Click

        twinLogo.Visible = False
        Motorlab.MdiParent = Me
        Motorlab.Show()
        Motorlab.WindowState = FormWindowState.Normal
        Motorlab.Focus()
        Motorlab.WindowState = FormWindowState.Maximized

    End Sub


    Private Sub MicroPulseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MicroPulseToolStripMenuItem.Click
        twinLogo.Visible = False
        Micropulse.MdiParent = Me
        Micropulse.Show()
        Micropulse.WindowState = FormWindowState.Maximized
        Micropulse.Focus()
        Micropulse.WindowState = FormWindowState.Maximized
        ' Update makes Micropulse repaint any invalidated areas now, instead of waiting for the
        ' next paint message.
        Micropulse.Update()


    End Sub

    Private Sub MotorParametersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MotorParametersToolStripMenuItem.Click

        twinLogo.Visible = False

        Motorsetup.MdiParent = Me
        Motorsetup.Show()
        Motorsetup.WindowState = FormWindowState.Maximized
        Motorsetup.Focus()
        Motorsetup.WindowState = FormWindowState.Maximized

    End Sub

   

    Private Sub SystemParametersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemParametersToolStripMenuItem.Click
        twinLogo.Visible = False

        syssetup.MdiParent = Me
        syssetup.Show()
        syssetup.WindowState = FormWindowState.Maximized
        syssetup.Focus()
        syssetup.WindowState = FormWindowState.Maximized


    End Sub

  
    ''' <summary>
    ''' Application.Exit closes every open form, the MDI children included, and then stops the
    ''' message loop.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()

    End Sub
End Class
