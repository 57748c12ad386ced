Partial Class Jukebox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnStop As System.Windows.Forms.PictureBox
    Friend WithEvents Playlist As System.Windows.Forms.ListBox
    Friend WithEvents picNathan_Profitt_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents btnNext As System.Windows.Forms.PictureBox
    Friend WithEvents btnPlay As System.Windows.Forms.PictureBox
    Friend WithEvents btnBack As System.Windows.Forms.PictureBox
    Friend WithEvents Tracker As System.Windows.Forms.Timer
    Friend WithEvents lblSong_Title As System.Windows.Forms.Label
    Friend WithEvents chkRandom As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnStop = New System.Windows.Forms.PictureBox()
        Me.Playlist = New System.Windows.Forms.ListBox()
        Me.picNathan_Profitt_Logo = New System.Windows.Forms.PictureBox()
        Me.btnNext = New System.Windows.Forms.PictureBox()
        Me.btnPlay = New System.Windows.Forms.PictureBox()
        Me.btnBack = New System.Windows.Forms.PictureBox()
        Me.Tracker = New System.Windows.Forms.Timer(Me.components)
        Me.lblSong_Title = New System.Windows.Forms.Label()
        Me.chkRandom = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.Color.Gainsboro
        Me.btnStop.Location = New System.Drawing.Point(144, 24)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(49, 29)
        Me.btnStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnStop.TabIndex = 27
        Me.btnStop.TabStop = False
        '
        'Playlist
        '
        Me.Playlist.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Playlist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Playlist.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Playlist.ItemHeight = 18
        Me.Playlist.Location = New System.Drawing.Point(4, 56)
        Me.Playlist.Name = "Playlist"
        Me.Playlist.Size = New System.Drawing.Size(192, 254)
        Me.Playlist.TabIndex = 28
        '
        'picNathan_Profitt_Logo
        '
        Me.picNathan_Profitt_Logo.BackColor = System.Drawing.Color.DarkGray
        Me.picNathan_Profitt_Logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picNathan_Profitt_Logo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNathan_Profitt_Logo.Location = New System.Drawing.Point(200, 0)
        Me.picNathan_Profitt_Logo.Name = "picNathan_Profitt_Logo"
        Me.picNathan_Profitt_Logo.Size = New System.Drawing.Size(568, 568)
        Me.picNathan_Profitt_Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNathan_Profitt_Logo.TabIndex = 29
        Me.picNathan_Profitt_Logo.TabStop = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.Gainsboro
        Me.btnNext.Location = New System.Drawing.Point(96, 24)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(47, 29)
        Me.btnNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnNext.TabIndex = 26
        Me.btnNext.TabStop = False
        '
        'btnPlay
        '
        Me.btnPlay.BackColor = System.Drawing.Color.Gainsboro
        Me.btnPlay.Location = New System.Drawing.Point(56, 24)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(46, 29)
        Me.btnPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnPlay.TabIndex = 25
        Me.btnPlay.TabStop = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.Gainsboro
        Me.btnBack.Location = New System.Drawing.Point(8, 24)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(49, 29)
        Me.btnBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnBack.TabIndex = 24
        Me.btnBack.TabStop = False
        '
        'Tracker
        '
        Me.Tracker.Interval = 1000
        '
        'lblSong_Title
        '
        Me.lblSong_Title.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSong_Title.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSong_Title.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSong_Title.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSong_Title.Location = New System.Drawing.Point(4, 8)
        Me.lblSong_Title.Name = "lblSong_Title"
        Me.lblSong_Title.Size = New System.Drawing.Size(192, 20)
        Me.lblSong_Title.TabIndex = 30
        Me.lblSong_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkRandom
        '
        Me.chkRandom.Checked = True
        Me.chkRandom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRandom.Location = New System.Drawing.Point(8, 336)
        Me.chkRandom.Name = "chkRandom"
        Me.chkRandom.Size = New System.Drawing.Size(184, 16)
        Me.chkRandom.TabIndex = 31
        Me.chkRandom.Text = "Random Mode"
        '
        'Jukebox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(768, 568)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkRandom, Me.Playlist, Me.lblSong_Title, Me.btnStop, Me.btnNext, Me.btnPlay, Me.btnBack, Me.picNathan_Profitt_Logo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Jukebox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Jukebox"
        Me.ResumeLayout(False)

    End Sub
End Class
