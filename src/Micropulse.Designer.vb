<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Micropulse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Micropulse))
        Me.Micropulsegraphic = New System.Windows.Forms.PictureBox()
        Me.uplength = New System.Windows.Forms.TrackBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.upinterval = New System.Windows.Forms.TrackBar()
        Me.Drivervoltage = New System.Windows.Forms.TrackBar()
        Me.uplengthshow = New System.Windows.Forms.TextBox()
        Me.upintervalshow = New System.Windows.Forms.TextBox()
        Me.Drivervoltageshow = New System.Windows.Forms.TextBox()
        Me.mmcommand = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.antupuls = New System.Windows.Forms.Label()
        Me.uCal = New System.Windows.Forms.Button()
        Me.uppstep = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.micpulsmotorconfig = New System.Windows.Forms.Label()
        Me.joystickspeedbar = New System.Windows.Forms.TrackBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.mpcw = New System.Windows.Forms.Button()
        Me.mpccw = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sensorlabel = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.negccw = New System.Windows.Forms.Button()
        Me.negcw = New System.Windows.Forms.Button()
        Me.posccw = New System.Windows.Forms.Button()
        Me.poscw = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.prefast = New System.Windows.Forms.Button()
        Me.prefine = New System.Windows.Forms.Button()
        Me.prebasic = New System.Windows.Forms.Button()
        Me.poslabel = New System.Windows.Forms.Label()
        Me.calprogbar = New System.Windows.Forms.ProgressBar()
        Me.mratio = New System.Windows.Forms.Label()
        Me.sensordot = New System.Windows.Forms.PictureBox()
        CType(Me.Micropulsegraphic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uplength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upinterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Drivervoltage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.joystickspeedbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.sensordot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Micropulsegraphic
        '
        Me.Micropulsegraphic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Micropulsegraphic.Cursor = System.Windows.Forms.Cursors.Default
        Me.Micropulsegraphic.Location = New System.Drawing.Point(31, 117)
        Me.Micropulsegraphic.Name = "Micropulsegraphic"
        Me.Micropulsegraphic.Size = New System.Drawing.Size(531, 188)
        Me.Micropulsegraphic.TabIndex = 0
        Me.Micropulsegraphic.TabStop = False
        '
        'uplength
        '
        Me.uplength.LargeChange = 1
        Me.uplength.Location = New System.Drawing.Point(568, 117)
        Me.uplength.Maximum = 1000
        Me.uplength.Minimum = 1
        Me.uplength.Name = "uplength"
        Me.uplength.Size = New System.Drawing.Size(304, 45)
        Me.uplength.TabIndex = 1
        Me.uplength.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uplength.Value = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(878, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "u-pulse Length (n)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(878, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "u-pulse Interval (n)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(878, 216)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Driver Voltage (mV)"
        '
        'upinterval
        '
        Me.upinterval.LargeChange = 1
        Me.upinterval.Location = New System.Drawing.Point(568, 168)
        Me.upinterval.Maximum = 5000
        Me.upinterval.Name = "upinterval"
        Me.upinterval.Size = New System.Drawing.Size(304, 45)
        Me.upinterval.TabIndex = 2
        Me.upinterval.TickStyle = System.Windows.Forms.TickStyle.None
        Me.upinterval.Value = 1
        '
        'Drivervoltage
        '
        Me.Drivervoltage.LargeChange = 1
        Me.Drivervoltage.Location = New System.Drawing.Point(568, 219)
        Me.Drivervoltage.Maximum = 5000
        Me.Drivervoltage.Name = "Drivervoltage"
        Me.Drivervoltage.Size = New System.Drawing.Size(304, 45)
        Me.Drivervoltage.TabIndex = 3
        Me.Drivervoltage.TickStyle = System.Windows.Forms.TickStyle.None
        Me.Drivervoltage.Value = 500
        '
        'uplengthshow
        '
        Me.uplengthshow.Location = New System.Drawing.Point(881, 133)
        Me.uplengthshow.Name = "uplengthshow"
        Me.uplengthshow.Size = New System.Drawing.Size(50, 20)
        Me.uplengthshow.TabIndex = 4
        '
        'upintervalshow
        '
        Me.upintervalshow.Location = New System.Drawing.Point(881, 184)
        Me.upintervalshow.Name = "upintervalshow"
        Me.upintervalshow.Size = New System.Drawing.Size(50, 20)
        Me.upintervalshow.TabIndex = 5
        '
        'Drivervoltageshow
        '
        Me.Drivervoltageshow.Location = New System.Drawing.Point(881, 232)
        Me.Drivervoltageshow.Name = "Drivervoltageshow"
        Me.Drivervoltageshow.Size = New System.Drawing.Size(50, 20)
        Me.Drivervoltageshow.TabIndex = 6
        '
        'mmcommand
        '
        Me.mmcommand.Location = New System.Drawing.Point(32, 51)
        Me.mmcommand.Name = "mmcommand"
        Me.mmcommand.Size = New System.Drawing.Size(297, 20)
        Me.mmcommand.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(29, 29)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 13)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Manuel Command "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.antupuls)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.mmcommand)
        Me.GroupBox1.Location = New System.Drawing.Point(100, 455)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(363, 121)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Command"
        '
        'antupuls
        '
        Me.antupuls.AutoSize = True
        Me.antupuls.Location = New System.Drawing.Point(29, 88)
        Me.antupuls.Name = "antupuls"
        Me.antupuls.Size = New System.Drawing.Size(13, 13)
        Me.antupuls.TabIndex = 41
        Me.antupuls.Text = "0"
        Me.antupuls.Visible = False
        '
        'uCal
        '
        Me.uCal.Location = New System.Drawing.Point(31, 50)
        Me.uCal.Name = "uCal"
        Me.uCal.Size = New System.Drawing.Size(60, 28)
        Me.uCal.TabIndex = 0
        Me.uCal.Text = "Calibrate"
        Me.uCal.UseVisualStyleBackColor = True
        '
        'uppstep
        '
        Me.uppstep.Location = New System.Drawing.Point(100, 55)
        Me.uppstep.Name = "uppstep"
        Me.uppstep.Size = New System.Drawing.Size(60, 20)
        Me.uppstep.TabIndex = 2
        Me.uppstep.Text = "100"
        Me.uppstep.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(169, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "u-pulses per full step"
        Me.Label1.Visible = False
        '
        'micpulsmotorconfig
        '
        Me.micpulsmotorconfig.AutoSize = True
        Me.micpulsmotorconfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.micpulsmotorconfig.Location = New System.Drawing.Point(28, 98)
        Me.micpulsmotorconfig.Name = "micpulsmotorconfig"
        Me.micpulsmotorconfig.Size = New System.Drawing.Size(47, 16)
        Me.micpulsmotorconfig.TabIndex = 45
        Me.micpulsmotorconfig.Text = "Motor"
        '
        'joystickspeedbar
        '
        Me.joystickspeedbar.LargeChange = 2
        Me.joystickspeedbar.Location = New System.Drawing.Point(20, 37)
        Me.joystickspeedbar.Minimum = 1
        Me.joystickspeedbar.Name = "joystickspeedbar"
        Me.joystickspeedbar.Size = New System.Drawing.Size(207, 45)
        Me.joystickspeedbar.TabIndex = 0
        Me.joystickspeedbar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.joystickspeedbar.Value = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.mpcw)
        Me.GroupBox2.Controls.Add(Me.mpccw)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.joystickspeedbar)
        Me.GroupBox2.Location = New System.Drawing.Point(161, 311)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(258, 138)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Joystick"
        '
        'mpcw
        '
        Me.mpcw.Location = New System.Drawing.Point(138, 84)
        Me.mpcw.Name = "mpcw"
        Me.mpcw.Size = New System.Drawing.Size(68, 27)
        Me.mpcw.TabIndex = 2
        Me.mpcw.Text = "CW >"
        Me.mpcw.UseVisualStyleBackColor = True
        '
        'mpccw
        '
        Me.mpccw.Location = New System.Drawing.Point(43, 84)
        Me.mpccw.Name = "mpccw"
        Me.mpccw.Size = New System.Drawing.Size(68, 27)
        Me.mpccw.TabIndex = 1
        Me.mpccw.Text = "< CCW"
        Me.mpccw.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(94, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Speed"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(382, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(257, 25)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "BRIBEZA - Micropulse"
        '
        'sensorlabel
        '
        Me.sensorlabel.AutoSize = True
        Me.sensorlabel.Location = New System.Drawing.Point(473, 365)
        Me.sensorlabel.Name = "sensorlabel"
        Me.sensorlabel.Size = New System.Drawing.Size(40, 13)
        Me.sensorlabel.TabIndex = 51
        Me.sensorlabel.Text = "Sensor"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.negccw)
        Me.GroupBox3.Controls.Add(Me.negcw)
        Me.GroupBox3.Controls.Add(Me.posccw)
        Me.GroupBox3.Controls.Add(Me.poscw)
        Me.GroupBox3.Location = New System.Drawing.Point(568, 311)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(158, 138)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sensor Transition Locater"
        '
        'negccw
        '
        Me.negccw.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.negccw.Location = New System.Drawing.Point(36, 84)
        Me.negccw.Name = "negccw"
        Me.negccw.Size = New System.Drawing.Size(35, 32)
        Me.negccw.TabIndex = 2
        Me.negccw.Text = "↙"
        Me.negccw.UseVisualStyleBackColor = True
        '
        'negcw
        '
        Me.negcw.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.negcw.Location = New System.Drawing.Point(90, 84)
        Me.negcw.Name = "negcw"
        Me.negcw.Size = New System.Drawing.Size(35, 32)
        Me.negcw.TabIndex = 3
        Me.negcw.Text = "↘"
        Me.negcw.UseVisualStyleBackColor = True
        '
        'posccw
        '
        Me.posccw.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.posccw.Location = New System.Drawing.Point(36, 46)
        Me.posccw.Name = "posccw"
        Me.posccw.Size = New System.Drawing.Size(35, 32)
        Me.posccw.TabIndex = 0
        Me.posccw.Text = "↖"
        Me.posccw.UseVisualStyleBackColor = True
        '
        'poscw
        '
        Me.poscw.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.poscw.Location = New System.Drawing.Point(90, 46)
        Me.poscw.Name = "poscw"
        Me.poscw.Size = New System.Drawing.Size(35, 32)
        Me.poscw.TabIndex = 1
        Me.poscw.Text = "↗"
        Me.poscw.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.prefast)
        Me.GroupBox4.Controls.Add(Me.prefine)
        Me.GroupBox4.Controls.Add(Me.prebasic)
        Me.GroupBox4.Location = New System.Drawing.Point(745, 314)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(225, 135)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "PreSet"
        '
        'prefast
        '
        Me.prefast.Location = New System.Drawing.Point(16, 91)
        Me.prefast.Name = "prefast"
        Me.prefast.Size = New System.Drawing.Size(66, 27)
        Me.prefast.TabIndex = 2
        Me.prefast.Text = "Fast"
        Me.prefast.UseVisualStyleBackColor = True
        '
        'prefine
        '
        Me.prefine.Location = New System.Drawing.Point(16, 58)
        Me.prefine.Name = "prefine"
        Me.prefine.Size = New System.Drawing.Size(66, 27)
        Me.prefine.TabIndex = 1
        Me.prefine.Text = "Fine"
        Me.prefine.UseVisualStyleBackColor = True
        '
        'prebasic
        '
        Me.prebasic.Location = New System.Drawing.Point(16, 25)
        Me.prebasic.Name = "prebasic"
        Me.prebasic.Size = New System.Drawing.Size(66, 27)
        Me.prebasic.TabIndex = 0
        Me.prebasic.Text = "Basic"
        Me.prebasic.UseVisualStyleBackColor = True
        '
        'poslabel
        '
        Me.poslabel.AutoSize = True
        Me.poslabel.Location = New System.Drawing.Point(478, 395)
        Me.poslabel.Name = "poslabel"
        Me.poslabel.Size = New System.Drawing.Size(25, 13)
        Me.poslabel.TabIndex = 54
        Me.poslabel.Text = "Pos"
        '
        'calprogbar
        '
        Me.calprogbar.Location = New System.Drawing.Point(367, 99)
        Me.calprogbar.Name = "calprogbar"
        Me.calprogbar.Size = New System.Drawing.Size(195, 12)
        Me.calprogbar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.calprogbar.TabIndex = 55
        Me.calprogbar.Visible = False
        '
        'mratio
        '
        Me.mratio.AutoSize = True
        Me.mratio.Location = New System.Drawing.Point(28, 311)
        Me.mratio.Name = "mratio"
        Me.mratio.Size = New System.Drawing.Size(13, 13)
        Me.mratio.TabIndex = 56
        Me.mratio.Text = "1"
        '
        'sensordot
        '
        Me.sensordot.InitialImage = CType(resources.GetObject("sensordot.InitialImage"), System.Drawing.Image)
        Me.sensordot.Location = New System.Drawing.Point(477, 332)
        Me.sensordot.Name = "sensordot"
        Me.sensordot.Size = New System.Drawing.Size(30, 30)
        Me.sensordot.TabIndex = 57
        Me.sensordot.TabStop = False
        '
        'Micropulse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1135, 748)
        Me.Controls.Add(Me.sensordot)
        Me.Controls.Add(Me.mratio)
        Me.Controls.Add(Me.calprogbar)
        Me.Controls.Add(Me.poslabel)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.sensorlabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.micpulsmotorconfig)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Drivervoltageshow)
        Me.Controls.Add(Me.upintervalshow)
        Me.Controls.Add(Me.uplengthshow)
        Me.Controls.Add(Me.Drivervoltage)
        Me.Controls.Add(Me.upinterval)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.uplength)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uppstep)
        Me.Controls.Add(Me.uCal)
        Me.Controls.Add(Me.Micropulsegraphic)
        Me.Name = "Micropulse"
        Me.Text = "Micropulse"
        CType(Me.Micropulsegraphic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uplength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upinterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Drivervoltage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.joystickspeedbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.sensordot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Micropulsegraphic As System.Windows.Forms.PictureBox
    Friend WithEvents uplength As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents upinterval As System.Windows.Forms.TrackBar
    Friend WithEvents Drivervoltage As System.Windows.Forms.TrackBar
    Friend WithEvents uplengthshow As System.Windows.Forms.TextBox
    Friend WithEvents upintervalshow As System.Windows.Forms.TextBox
    Friend WithEvents Drivervoltageshow As System.Windows.Forms.TextBox
    Friend WithEvents mmcommand As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uCal As System.Windows.Forms.Button
    Friend WithEvents uppstep As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents micpulsmotorconfig As System.Windows.Forms.Label
    Friend WithEvents joystickspeedbar As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents mpccw As System.Windows.Forms.Button
    Friend WithEvents mpcw As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sensorlabel As System.Windows.Forms.Label
    Friend WithEvents antupuls As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents negccw As System.Windows.Forms.Button
    Friend WithEvents negcw As System.Windows.Forms.Button
    Friend WithEvents posccw As System.Windows.Forms.Button
    Friend WithEvents poscw As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents prefast As System.Windows.Forms.Button
    Friend WithEvents prefine As System.Windows.Forms.Button
    Friend WithEvents prebasic As System.Windows.Forms.Button
    Friend WithEvents poslabel As System.Windows.Forms.Label
    Friend WithEvents calprogbar As System.Windows.Forms.ProgressBar
    Friend WithEvents mratio As System.Windows.Forms.Label
    Friend WithEvents sensordot As System.Windows.Forms.PictureBox
End Class
