<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class syssetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(syssetup))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sysparsave = New System.Windows.Forms.Button()
        Me.vsbox = New System.Windows.Forms.TextBox()
        Me.maxpbox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.micintbox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.micplbox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.sdbox = New System.Windows.Forms.TextBox()
        Me.subox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.vdbox = New System.Windows.Forms.TextBox()
        Me.vubox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.minstepbox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.maxstepbox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.setupaction = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.restoreeeprom = New System.Windows.Forms.Button()
        Me.restoreprogress = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(24, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Driver Voltage (0 - 5000mV)"
        '
        'sysparsave
        '
        Me.sysparsave.Location = New System.Drawing.Point(394, 446)
        Me.sysparsave.Name = "sysparsave"
        Me.sysparsave.Size = New System.Drawing.Size(72, 30)
        Me.sysparsave.TabIndex = 4
        Me.sysparsave.Text = "Save"
        Me.sysparsave.UseVisualStyleBackColor = true
        '
        'vsbox
        '
        Me.vsbox.Location = New System.Drawing.Point(193, 35)
        Me.vsbox.Name = "vsbox"
        Me.vsbox.Size = New System.Drawing.Size(74, 20)
        Me.vsbox.TabIndex = 0
        '
        'maxpbox
        '
        Me.maxpbox.Location = New System.Drawing.Point(193, 60)
        Me.maxpbox.Name = "maxpbox"
        Me.maxpbox.Size = New System.Drawing.Size(74, 20)
        Me.maxpbox.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(24, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Maximum power dissipation (mW)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.maxpbox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.vsbox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(80, 89)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(371, 113)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Voltage & Power"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.micintbox)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.micplbox)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(482, 89)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(308, 113)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Micro Pulse Control"
        '
        'micintbox
        '
        Me.micintbox.Location = New System.Drawing.Point(193, 60)
        Me.micintbox.Name = "micintbox"
        Me.micintbox.Size = New System.Drawing.Size(74, 20)
        Me.micintbox.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(24, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Interval between micropulses (n)"
        '
        'micplbox
        '
        Me.micplbox.Location = New System.Drawing.Point(193, 35)
        Me.micplbox.Name = "micplbox"
        Me.micplbox.Size = New System.Drawing.Size(74, 20)
        Me.micplbox.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(24, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Length of micropulse (n)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.sdbox)
        Me.GroupBox3.Controls.Add(Me.subox)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.vdbox)
        Me.GroupBox3.Controls.Add(Me.vubox)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(80, 221)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(453, 178)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Start & Stop Ramping"
        '
        'sdbox
        '
        Me.sdbox.Location = New System.Drawing.Point(361, 123)
        Me.sdbox.Name = "sdbox"
        Me.sdbox.Size = New System.Drawing.Size(74, 20)
        Me.sdbox.TabIndex = 3
        '
        'subox
        '
        Me.subox.Location = New System.Drawing.Point(361, 60)
        Me.subox.Name = "subox"
        Me.subox.Size = New System.Drawing.Size(74, 20)
        Me.subox.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(24, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(326, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "SD: Number of steps for ramping down driver voltage from VS to VD"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(24, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(282, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "SU: Number of steps for ramping up driver voltage from VS"
        '
        'vdbox
        '
        Me.vdbox.Location = New System.Drawing.Point(361, 98)
        Me.vdbox.Name = "vdbox"
        Me.vdbox.Size = New System.Drawing.Size(74, 20)
        Me.vdbox.TabIndex = 2
        '
        'vubox
        '
        Me.vubox.Location = New System.Drawing.Point(361, 35)
        Me.vubox.Name = "vubox"
        Me.vubox.Size = New System.Drawing.Size(74, 20)
        Me.vubox.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(24, 101)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(304, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "VD: Step down driver voltage in mV/step max 255mV, min 0mV"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(24, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(290, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "VU: Step up driver voltage in mV/step max 255mV, min 0mV"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.minstepbox)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.maxstepbox)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Location = New System.Drawing.Point(539, 221)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(251, 113)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Timing"
        '
        'minstepbox
        '
        Me.minstepbox.Location = New System.Drawing.Point(136, 60)
        Me.minstepbox.Name = "minstepbox"
        Me.minstepbox.Size = New System.Drawing.Size(74, 20)
        Me.minstepbox.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(24, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Min steptime (µs)"
        '
        'maxstepbox
        '
        Me.maxstepbox.Location = New System.Drawing.Point(136, 35)
        Me.maxstepbox.Name = "maxstepbox"
        Me.maxstepbox.Size = New System.Drawing.Size(74, 20)
        Me.maxstepbox.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(24, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Max steptime (ms)"
        '
        'setupaction
        '
        Me.setupaction.AutoSize = true
        Me.setupaction.Location = New System.Drawing.Point(453, 42)
        Me.setupaction.Name = "setupaction"
        Me.setupaction.Size = New System.Drawing.Size(36, 13)
        Me.setupaction.TabIndex = 11
        Me.setupaction.Text = "action"
        Me.setupaction.Visible = false
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label11.Location = New System.Drawing.Point(368, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(238, 24)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "System Parameter Setup"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.GroupBox5.Controls.Add(Me.restoreeeprom)
        Me.GroupBox5.Location = New System.Drawing.Point(539, 347)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(251, 65)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = false
        Me.GroupBox5.Text = "Factory Settings"
        '
        'restoreeeprom
        '
        Me.restoreeeprom.Location = New System.Drawing.Point(68, 28)
        Me.restoreeeprom.Name = "restoreeeprom"
        Me.restoreeeprom.Size = New System.Drawing.Size(114, 24)
        Me.restoreeeprom.TabIndex = 0
        Me.restoreeeprom.Text = "Restore EEPROM"
        Me.restoreeeprom.UseVisualStyleBackColor = true
        '
        'restoreprogress
        '
        Me.restoreprogress.AutoSize = true
        Me.restoreprogress.Location = New System.Drawing.Point(639, 426)
        Me.restoreprogress.Name = "restoreprogress"
        Me.restoreprogress.Size = New System.Drawing.Size(45, 13)
        Me.restoreprogress.TabIndex = 14
        Me.restoreprogress.Text = "Label12"
        '
        'syssetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 502)
        Me.Controls.Add(Me.restoreprogress)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.setupaction)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.sysparsave)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "syssetup"
        Me.Text = "System Parameters"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.GroupBox5.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sysparsave As System.Windows.Forms.Button
    Friend WithEvents vsbox As System.Windows.Forms.TextBox
    Friend WithEvents maxpbox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents micintbox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents micplbox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents subox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents vubox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents sdbox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents vdbox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents minstepbox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents maxstepbox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents setupaction As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents restoreeeprom As System.Windows.Forms.Button
    Friend WithEvents restoreprogress As System.Windows.Forms.Label
End Class
