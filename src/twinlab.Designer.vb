<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TwinLab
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TwinLab))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotorLabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MicroPulseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotorSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SystemParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotorParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.twinLogo = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.twinLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.MotorLabToolStripMenuItem, Me.MicroPulseToolStripMenuItem, Me.MotorSetupToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1034, 24)
        Me.MenuStrip1.TabIndex = 56
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'MotorLabToolStripMenuItem
        '
        Me.MotorLabToolStripMenuItem.Name = "MotorLabToolStripMenuItem"
        Me.MotorLabToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.MotorLabToolStripMenuItem.Text = "MotorLab"
        '
        'MicroPulseToolStripMenuItem
        '
        Me.MicroPulseToolStripMenuItem.Name = "MicroPulseToolStripMenuItem"
        Me.MicroPulseToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.MicroPulseToolStripMenuItem.Text = "Micro Pulse"
        '
        'MotorSetupToolStripMenuItem
        '
        Me.MotorSetupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemParametersToolStripMenuItem, Me.MotorParametersToolStripMenuItem})
        Me.MotorSetupToolStripMenuItem.Name = "MotorSetupToolStripMenuItem"
        Me.MotorSetupToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.MotorSetupToolStripMenuItem.Text = "Setup"
        '
        'SystemParametersToolStripMenuItem
        '
        Me.SystemParametersToolStripMenuItem.Name = "SystemParametersToolStripMenuItem"
        Me.SystemParametersToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SystemParametersToolStripMenuItem.Text = "System Parameters"
        '
        'MotorParametersToolStripMenuItem
        '
        Me.MotorParametersToolStripMenuItem.Name = "MotorParametersToolStripMenuItem"
        Me.MotorParametersToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.MotorParametersToolStripMenuItem.Text = "Motor Parameters"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'twinLogo
        '
        Me.twinLogo.BackgroundImage = CType(resources.GetObject("twinLogo.BackgroundImage"), System.Drawing.Image)
        Me.twinLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.twinLogo.Location = New System.Drawing.Point(502, 167)
        Me.twinLogo.Name = "twinLogo"
        Me.twinLogo.Size = New System.Drawing.Size(330, 301)
        Me.twinLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.twinLogo.TabIndex = 58
        Me.twinLogo.TabStop = False
        '
        'TwinLab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1034, 733)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.twinLogo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "TwinLab"
        Me.Text = "TwinMotorLab"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.twinLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MotorLabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MicroPulseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MotorSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MotorParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents twinLogo As System.Windows.Forms.PictureBox
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
