<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkVideo_Play_on_Start = New System.Windows.Forms.CheckBox
        Me.chkEncryption = New System.Windows.Forms.CheckBox
        Me.btnOptions_Exit = New System.Windows.Forms.Label
        Me.chkDithers = New System.Windows.Forms.CheckBox
        Me.chkAudio = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkFullscreen = New System.Windows.Forms.CheckBox
        Me.Options_Panel = New System.Windows.Forms.Panel
        Me.chkUnixSupport = New System.Windows.Forms.CheckBox
        Me.Options_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkVideo_Play_on_Start
        '
        Me.chkVideo_Play_on_Start.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideo_Play_on_Start.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkVideo_Play_on_Start.Location = New System.Drawing.Point(32, 112)
        Me.chkVideo_Play_on_Start.Name = "chkVideo_Play_on_Start"
        Me.chkVideo_Play_on_Start.Size = New System.Drawing.Size(288, 20)
        Me.chkVideo_Play_on_Start.TabIndex = 6
        Me.chkVideo_Play_on_Start.Text = "Intro Video Play on Start"
        '
        'chkEncryption
        '
        Me.chkEncryption.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEncryption.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkEncryption.Location = New System.Drawing.Point(32, 188)
        Me.chkEncryption.Name = "chkEncryption"
        Me.chkEncryption.Size = New System.Drawing.Size(288, 20)
        Me.chkEncryption.TabIndex = 5
        Me.chkEncryption.Text = "Database Encryption Enabled"
        '
        'btnOptions_Exit
        '
        Me.btnOptions_Exit.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptions_Exit.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnOptions_Exit.Location = New System.Drawing.Point(336, 8)
        Me.btnOptions_Exit.Name = "btnOptions_Exit"
        Me.btnOptions_Exit.Size = New System.Drawing.Size(16, 16)
        Me.btnOptions_Exit.TabIndex = 4
        Me.btnOptions_Exit.Text = "X"
        '
        'chkDithers
        '
        Me.chkDithers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDithers.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkDithers.Location = New System.Drawing.Point(32, 64)
        Me.chkDithers.Name = "chkDithers"
        Me.chkDithers.Size = New System.Drawing.Size(288, 20)
        Me.chkDithers.TabIndex = 3
        Me.chkDithers.Text = "Transparency Dithers Enabled"
        '
        'chkAudio
        '
        Me.chkAudio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAudio.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkAudio.Location = New System.Drawing.Point(32, 136)
        Me.chkAudio.Name = "chkAudio"
        Me.chkAudio.Size = New System.Drawing.Size(288, 20)
        Me.chkAudio.TabIndex = 2
        Me.chkAudio.Text = "Audio/Music Enabled"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Options Panel"
        '
        'chkFullscreen
        '
        Me.chkFullscreen.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFullscreen.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkFullscreen.Location = New System.Drawing.Point(32, 88)
        Me.chkFullscreen.Name = "chkFullscreen"
        Me.chkFullscreen.Size = New System.Drawing.Size(288, 20)
        Me.chkFullscreen.TabIndex = 0
        Me.chkFullscreen.Text = "Full Screen Mode     [800x600]"
        '
        'Options_Panel
        '
        Me.Options_Panel.BackColor = System.Drawing.Color.Transparent
        Me.Options_Panel.Controls.Add(Me.chkUnixSupport)
        Me.Options_Panel.Controls.Add(Me.btnOptions_Exit)
        Me.Options_Panel.Controls.Add(Me.chkAudio)
        Me.Options_Panel.Controls.Add(Me.chkVideo_Play_on_Start)
        Me.Options_Panel.Controls.Add(Me.chkFullscreen)
        Me.Options_Panel.Controls.Add(Me.chkEncryption)
        Me.Options_Panel.Controls.Add(Me.chkDithers)
        Me.Options_Panel.Controls.Add(Me.Label1)
        Me.Options_Panel.Location = New System.Drawing.Point(220, 192)
        Me.Options_Panel.Name = "Options_Panel"
        Me.Options_Panel.Size = New System.Drawing.Size(360, 226)
        Me.Options_Panel.TabIndex = 48
        '
        'chkUnixSupport
        '
        Me.chkUnixSupport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUnixSupport.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkUnixSupport.Location = New System.Drawing.Point(32, 162)
        Me.chkUnixSupport.Name = "chkUnixSupport"
        Me.chkUnixSupport.Size = New System.Drawing.Size(288, 20)
        Me.chkUnixSupport.TabIndex = 7
        Me.chkUnixSupport.Text = "Traditional Unix Command Support"
        '
        'options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Options_Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "options"
        Me.TransparencyKey = System.Drawing.Color.Lime
        Me.Options_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOptions_Exit As System.Windows.Forms.Label
    Friend WithEvents chkDithers As System.Windows.Forms.CheckBox
    Friend WithEvents chkAudio As System.Windows.Forms.CheckBox
    Friend WithEvents chkFullscreen As System.Windows.Forms.CheckBox
    Friend WithEvents chkEncryption As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideo_Play_on_Start As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUnixSupport As System.Windows.Forms.CheckBox
    Friend WithEvents Options_Panel As System.Windows.Forms.Panel
End Class
