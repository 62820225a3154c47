<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Helpform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.helptext = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'helptext
        '
        Me.helptext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.helptext.Multiline = True
        Me.helptext.Name = "helptext"
        Me.helptext.ReadOnly = True
        Me.helptext.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.helptext.TabIndex = 0
        Me.helptext.Text = "Twindemo - bench program for the twin stepper-motor controller." & vbCrLf & vbCrLf & _
            "File > Exit: ends the program." & vbCrLf & _
            "MotorLab: the bench. Connect opens the USB port, Power reads the controller setup. " & _
            "Select a motor, send commands by hand, tune the RPM, run the two-motor tests, " & _
            "find the spindle end stop and test the analog sensor." & vbCrLf & _
            "Micro Pulse: calibrates the micropulses against the sensor edge, sets pulse length, " & _
            "interval and driver voltage, and jogs the motor in micropulses." & vbCrLf & _
            "Setup > System Parameters: power, VS, step times, micropulse and ramp values of the " & _
            "controller; Save writes them, Restore EEPROM writes the factory table." & vbCrLf & _
            "Setup > Motor Parameters: name, CPR, position, CW/CCW %, supply current, sensor and " & _
            "step mode of each motor; Save Values writes them to the controller." & vbCrLf & _
            "Help: this text."
        '
        'Helpform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.helptext)
        Me.Name = "Helpform"
        Me.Text = "Help"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents helptext As System.Windows.Forms.TextBox
End Class
