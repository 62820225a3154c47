<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Motorsetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Motorsetup))
        Me.Motor_setup_select = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.motorname = New System.Windows.Forms.TextBox()
        Me.motorcpr = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.motorpos = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SensAradio = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.senABq = New System.Windows.Forms.RadioButton()
        Me.SensBradio = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Halfstepradio = New System.Windows.Forms.RadioButton()
        Me.Fullstepradio = New System.Windows.Forms.RadioButton()
        Me.cwvoltpct = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ccwvoltpct = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.supcur = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Save_motor_config = New System.Windows.Forms.Button()
        Me.WriRead = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.spindleapp = New System.Windows.Forms.CheckBox()
        Me.pitch = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pitchstep = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Motor_setup_select
        '
        Me.Motor_setup_select.FormattingEnabled = True
        Me.Motor_setup_select.Items.AddRange(New Object() {"Motor 1", "Motor 2", "Motor 3", "Motor 4"})
        Me.Motor_setup_select.Location = New System.Drawing.Point(478, 57)
        Me.Motor_setup_select.Name = "Motor_setup_select"
        Me.Motor_setup_select.Size = New System.Drawing.Size(126, 21)
        Me.Motor_setup_select.TabIndex = 0
        Me.Motor_setup_select.Text = "Select Motor"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(200, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Motor Name"
        '
        'motorname
        '
        Me.motorname.Location = New System.Drawing.Point(338, 157)
        Me.motorname.Name = "motorname"
        Me.motorname.Size = New System.Drawing.Size(119, 20)
        Me.motorname.TabIndex = 1
        '
        'motorcpr
        '
        Me.motorcpr.Location = New System.Drawing.Point(338, 187)
        Me.motorcpr.Name = "motorcpr"
        Me.motorcpr.Size = New System.Drawing.Size(54, 20)
        Me.motorcpr.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 190)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Codewheel Full Step CPR"
        '
        'motorpos
        '
        Me.motorpos.Location = New System.Drawing.Point(796, 157)
        Me.motorpos.Name = "motorpos"
        Me.motorpos.Size = New System.Drawing.Size(54, 20)
        Me.motorpos.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(659, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Current Position"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(201, 223)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 21
        '
        'SensAradio
        '
        Me.SensAradio.AutoSize = True
        Me.SensAradio.Location = New System.Drawing.Point(6, 19)
        Me.SensAradio.Name = "SensAradio"
        Me.SensAradio.Size = New System.Drawing.Size(32, 17)
        Me.SensAradio.TabIndex = 0
        Me.SensAradio.TabStop = True
        Me.SensAradio.Text = "A"
        Me.SensAradio.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.senABq)
        Me.GroupBox1.Controls.Add(Me.SensBradio)
        Me.GroupBox1.Controls.Add(Me.SensAradio)
        Me.GroupBox1.Location = New System.Drawing.Point(200, 239)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 83)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sensor"
        '
        'senABq
        '
        Me.senABq.AutoSize = True
        Me.senABq.Location = New System.Drawing.Point(6, 46)
        Me.senABq.Name = "senABq"
        Me.senABq.Size = New System.Drawing.Size(96, 17)
        Me.senABq.TabIndex = 2
        Me.senABq.TabStop = True
        Me.senABq.Text = "A-B quadrature"
        Me.senABq.UseVisualStyleBackColor = True
        '
        'SensBradio
        '
        Me.SensBradio.AutoSize = True
        Me.SensBradio.Location = New System.Drawing.Point(44, 19)
        Me.SensBradio.Name = "SensBradio"
        Me.SensBradio.Size = New System.Drawing.Size(32, 17)
        Me.SensBradio.TabIndex = 1
        Me.SensBradio.TabStop = True
        Me.SensBradio.Text = "B"
        Me.SensBradio.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Halfstepradio)
        Me.GroupBox2.Controls.Add(Me.Fullstepradio)
        Me.GroupBox2.Location = New System.Drawing.Point(310, 239)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(150, 50)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mode"
        '
        'Halfstepradio
        '
        Me.Halfstepradio.AutoSize = True
        Me.Halfstepradio.Location = New System.Drawing.Point(78, 19)
        Me.Halfstepradio.Name = "Halfstepradio"
        Me.Halfstepradio.Size = New System.Drawing.Size(69, 17)
        Me.Halfstepradio.TabIndex = 1
        Me.Halfstepradio.TabStop = True
        Me.Halfstepradio.Text = "Half Step"
        Me.Halfstepradio.UseVisualStyleBackColor = True
        '
        'Fullstepradio
        '
        Me.Fullstepradio.AutoSize = True
        Me.Fullstepradio.Location = New System.Drawing.Point(6, 19)
        Me.Fullstepradio.Name = "Fullstepradio"
        Me.Fullstepradio.Size = New System.Drawing.Size(66, 17)
        Me.Fullstepradio.TabIndex = 0
        Me.Fullstepradio.TabStop = True
        Me.Fullstepradio.Text = "Full Step"
        Me.Fullstepradio.UseVisualStyleBackColor = True
        '
        'cwvoltpct
        '
        Me.cwvoltpct.Location = New System.Drawing.Point(796, 183)
        Me.cwvoltpct.Name = "cwvoltpct"
        Me.cwvoltpct.Size = New System.Drawing.Size(54, 20)
        Me.cwvoltpct.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(659, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "CW Voltage (%)"
        '
        'ccwvoltpct
        '
        Me.ccwvoltpct.Location = New System.Drawing.Point(796, 217)
        Me.ccwvoltpct.Name = "ccwvoltpct"
        Me.ccwvoltpct.Size = New System.Drawing.Size(54, 20)
        Me.ccwvoltpct.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(659, 220)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "CCW Voltage (%)"
        '
        'supcur
        '
        Me.supcur.Location = New System.Drawing.Point(796, 247)
        Me.supcur.Name = "supcur"
        Me.supcur.Size = New System.Drawing.Size(54, 20)
        Me.supcur.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(659, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(123, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Max Supply Current (mA)"
        '
        'Save_motor_config
        '
        Me.Save_motor_config.Location = New System.Drawing.Point(750, 352)
        Me.Save_motor_config.Name = "Save_motor_config"
        Me.Save_motor_config.Size = New System.Drawing.Size(100, 39)
        Me.Save_motor_config.TabIndex = 8
        Me.Save_motor_config.Text = "Save Values to Controller"
        Me.Save_motor_config.UseVisualStyleBackColor = True
        '
        'WriRead
        '
        Me.WriRead.AutoSize = True
        Me.WriRead.Location = New System.Drawing.Point(503, 98)
        Me.WriRead.Name = "WriRead"
        Me.WriRead.Size = New System.Drawing.Size(39, 13)
        Me.WriRead.TabIndex = 39
        Me.WriRead.Text = "Label5"
        Me.WriRead.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(430, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(224, 24)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Motor Parameter Setup"
        '
        'spindleapp
        '
        Me.spindleapp.AutoSize = True
        Me.spindleapp.Location = New System.Drawing.Point(206, 339)
        Me.spindleapp.Name = "spindleapp"
        Me.spindleapp.Size = New System.Drawing.Size(115, 17)
        Me.spindleapp.TabIndex = 41
        Me.spindleapp.Text = "Spindle application"
        Me.spindleapp.UseVisualStyleBackColor = True
        '
        'pitch
        '
        Me.pitch.Location = New System.Drawing.Point(238, 362)
        Me.pitch.Name = "pitch"
        Me.pitch.Size = New System.Drawing.Size(48, 20)
        Me.pitch.TabIndex = 42
        Me.pitch.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(201, 365)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Pitch"
        Me.Label6.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(292, 365)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "(um) per "
        Me.Label10.Visible = False
        '
        'pitchstep
        '
        Me.pitchstep.Location = New System.Drawing.Point(342, 362)
        Me.pitchstep.Name = "pitchstep"
        Me.pitchstep.Size = New System.Drawing.Size(48, 20)
        Me.pitchstep.TabIndex = 44
        Me.pitchstep.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(396, 365)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Step"
        Me.Label11.Visible = False
        '
        'Motorsetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(991, 583)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.pitchstep)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pitch)
        Me.Controls.Add(Me.spindleapp)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.WriRead)
        Me.Controls.Add(Me.Save_motor_config)
        Me.Controls.Add(Me.supcur)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ccwvoltpct)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cwvoltpct)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.motorpos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.motorcpr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.motorname)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Motor_setup_select)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Motorsetup"
        Me.Text = "Motor Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Motor_setup_select As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents motorname As System.Windows.Forms.TextBox
    Friend WithEvents motorcpr As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents motorpos As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SensAradio As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SensBradio As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Halfstepradio As System.Windows.Forms.RadioButton
    Friend WithEvents Fullstepradio As System.Windows.Forms.RadioButton
    Friend WithEvents cwvoltpct As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ccwvoltpct As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents supcur As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Save_motor_config As System.Windows.Forms.Button
    Friend WithEvents senABq As System.Windows.Forms.RadioButton
    Friend WithEvents WriRead As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents spindleapp As System.Windows.Forms.CheckBox
    Friend WithEvents pitch As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pitchstep As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
