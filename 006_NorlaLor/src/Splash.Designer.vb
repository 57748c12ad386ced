<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Splash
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
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Splash))
    Me.lblInfo = New System.Windows.Forms.Label()
    Me.picPerson = New System.Windows.Forms.PictureBox()
    Me.lblProgram_Version = New System.Windows.Forms.Label()
    Me.btnExit = New System.Windows.Forms.Label()
    Me.btnCredits = New System.Windows.Forms.Label()
    Me.btnContact = New System.Windows.Forms.Label()
    Me.btnOptions = New System.Windows.Forms.Label()
    Me.btnDonate = New System.Windows.Forms.Label()
    Me.btnIntro = New System.Windows.Forms.Label()
    Me.btnHelp = New System.Windows.Forms.Label()
    Me.lblUser_Name = New System.Windows.Forms.Label()
    Me.btnNew_User = New System.Windows.Forms.PictureBox()
    Me.btnBack = New System.Windows.Forms.Label()
    Me.btnNext = New System.Windows.Forms.Label()
    Me.btnDelete_User = New System.Windows.Forms.PictureBox()
    Me.btnWebsite = New System.Windows.Forms.Label()
    Me.btnBoot_Up = New System.Windows.Forms.PictureBox()
    Me.btnUpdate = New System.Windows.Forms.PictureBox()
    Me.Delayed_Exit = New System.Windows.Forms.Timer(Me.components)
    Me.Media_Player = New AxShockwaveFlashObjects.AxShockwaveFlash()
    Me.Video_Runtime = New System.Windows.Forms.Timer(Me.components)
    Me.Clean_Refresh = New System.Windows.Forms.Timer(Me.components)
    Me.lblCredits = New System.Windows.Forms.PictureBox()
    Me.Credits = New System.Windows.Forms.Panel()
    CType(Me.picPerson, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnNew_User, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnDelete_User, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnBoot_Up, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Media_Player, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblCredits, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Credits.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblInfo
    '
    Me.lblInfo.BackColor = System.Drawing.Color.Transparent
    Me.lblInfo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblInfo.ForeColor = System.Drawing.Color.WhiteSmoke
    Me.lblInfo.Location = New System.Drawing.Point(308, 140)
    Me.lblInfo.Name = "lblInfo"
    Me.lblInfo.Size = New System.Drawing.Size(283, 88)
    Me.lblInfo.TabIndex = 6
    Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblInfo.Visible = False
    '
    'picPerson
    '
    Me.picPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(15, Byte), Integer))
    Me.picPerson.Location = New System.Drawing.Point(28, 162)
    Me.picPerson.Name = "picPerson"
    Me.picPerson.Size = New System.Drawing.Size(208, 330)
    Me.picPerson.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.picPerson.TabIndex = 12
    Me.picPerson.TabStop = False
    '
    'lblProgram_Version
    '
    Me.lblProgram_Version.BackColor = System.Drawing.Color.Transparent
    Me.lblProgram_Version.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblProgram_Version.ForeColor = System.Drawing.Color.White
    Me.lblProgram_Version.Location = New System.Drawing.Point(0, 584)
    Me.lblProgram_Version.Name = "lblProgram_Version"
    Me.lblProgram_Version.Size = New System.Drawing.Size(312, 16)
    Me.lblProgram_Version.TabIndex = 21
    Me.lblProgram_Version.Text = "NorlaLor Assemby Version"
    Me.lblProgram_Version.Visible = False
    '
    'btnExit
    '
    Me.btnExit.BackColor = System.Drawing.Color.Transparent
    Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnExit.ForeColor = System.Drawing.Color.WhiteSmoke
    Me.btnExit.Location = New System.Drawing.Point(376, 512)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(80, 56)
    Me.btnExit.TabIndex = 25
    Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnExit.Visible = False
    '
    'btnCredits
    '
    Me.btnCredits.BackColor = System.Drawing.Color.Transparent
    Me.btnCredits.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnCredits.Location = New System.Drawing.Point(416, 448)
    Me.btnCredits.Name = "btnCredits"
    Me.btnCredits.Size = New System.Drawing.Size(80, 56)
    Me.btnCredits.TabIndex = 26
    Me.btnCredits.Visible = False
    '
    'btnContact
    '
    Me.btnContact.BackColor = System.Drawing.Color.Transparent
    Me.btnContact.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnContact.Location = New System.Drawing.Point(360, 344)
    Me.btnContact.Name = "btnContact"
    Me.btnContact.Size = New System.Drawing.Size(88, 64)
    Me.btnContact.TabIndex = 27
    Me.btnContact.Visible = False
    '
    'btnOptions
    '
    Me.btnOptions.BackColor = System.Drawing.Color.Transparent
    Me.btnOptions.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnOptions.Location = New System.Drawing.Point(496, 312)
    Me.btnOptions.Name = "btnOptions"
    Me.btnOptions.Size = New System.Drawing.Size(88, 72)
    Me.btnOptions.TabIndex = 28
    Me.btnOptions.Visible = False
    '
    'btnDonate
    '
    Me.btnDonate.BackColor = System.Drawing.Color.Transparent
    Me.btnDonate.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnDonate.Location = New System.Drawing.Point(536, 416)
    Me.btnDonate.Name = "btnDonate"
    Me.btnDonate.Size = New System.Drawing.Size(104, 80)
    Me.btnDonate.TabIndex = 29
    Me.btnDonate.Visible = False
    '
    'btnIntro
    '
    Me.btnIntro.BackColor = System.Drawing.Color.Transparent
    Me.btnIntro.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnIntro.Location = New System.Drawing.Point(664, 344)
    Me.btnIntro.Name = "btnIntro"
    Me.btnIntro.Size = New System.Drawing.Size(96, 72)
    Me.btnIntro.TabIndex = 30
    Me.btnIntro.Visible = False
    '
    'btnHelp
    '
    Me.btnHelp.BackColor = System.Drawing.Color.Transparent
    Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnHelp.Location = New System.Drawing.Point(680, 464)
    Me.btnHelp.Name = "btnHelp"
    Me.btnHelp.Size = New System.Drawing.Size(72, 56)
    Me.btnHelp.TabIndex = 31
    Me.btnHelp.Visible = False
    '
    'lblUser_Name
    '
    Me.lblUser_Name.BackColor = System.Drawing.Color.Transparent
    Me.lblUser_Name.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUser_Name.ForeColor = System.Drawing.Color.WhiteSmoke
    Me.lblUser_Name.Location = New System.Drawing.Point(40, 133)
    Me.lblUser_Name.Name = "lblUser_Name"
    Me.lblUser_Name.Size = New System.Drawing.Size(184, 20)
    Me.lblUser_Name.TabIndex = 32
    Me.lblUser_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.lblUser_Name.Visible = False
    '
    'btnNew_User
    '
    Me.btnNew_User.BackColor = System.Drawing.Color.Black
    Me.btnNew_User.Location = New System.Drawing.Point(16, 504)
    Me.btnNew_User.Name = "btnNew_User"
    Me.btnNew_User.Size = New System.Drawing.Size(96, 48)
    Me.btnNew_User.TabIndex = 33
    Me.btnNew_User.TabStop = False
    '
    'btnBack
    '
    Me.btnBack.BackColor = System.Drawing.Color.Transparent
    Me.btnBack.Location = New System.Drawing.Point(19, 133)
    Me.btnBack.Name = "btnBack"
    Me.btnBack.Size = New System.Drawing.Size(20, 20)
    Me.btnBack.TabIndex = 34
    Me.btnBack.Visible = False
    '
    'btnNext
    '
    Me.btnNext.BackColor = System.Drawing.Color.Transparent
    Me.btnNext.Location = New System.Drawing.Point(225, 133)
    Me.btnNext.Name = "btnNext"
    Me.btnNext.Size = New System.Drawing.Size(20, 20)
    Me.btnNext.TabIndex = 35
    Me.btnNext.Visible = False
    '
    'btnDelete_User
    '
    Me.btnDelete_User.BackColor = System.Drawing.Color.Black
    Me.btnDelete_User.Location = New System.Drawing.Point(125, 504)
    Me.btnDelete_User.Name = "btnDelete_User"
    Me.btnDelete_User.Size = New System.Drawing.Size(123, 48)
    Me.btnDelete_User.TabIndex = 36
    Me.btnDelete_User.TabStop = False
    '
    'btnWebsite
    '
    Me.btnWebsite.BackColor = System.Drawing.Color.Transparent
    Me.btnWebsite.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnWebsite.Location = New System.Drawing.Point(544, 504)
    Me.btnWebsite.Name = "btnWebsite"
    Me.btnWebsite.Size = New System.Drawing.Size(88, 64)
    Me.btnWebsite.TabIndex = 37
    Me.btnWebsite.Visible = False
    '
    'btnBoot_Up
    '
    Me.btnBoot_Up.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnBoot_Up.Location = New System.Drawing.Point(591, 184)
    Me.btnBoot_Up.Name = "btnBoot_Up"
    Me.btnBoot_Up.Size = New System.Drawing.Size(173, 44)
    Me.btnBoot_Up.TabIndex = 38
    Me.btnBoot_Up.TabStop = False
    '
    'btnUpdate
    '
    Me.btnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.btnUpdate.Location = New System.Drawing.Point(591, 140)
    Me.btnUpdate.Name = "btnUpdate"
    Me.btnUpdate.Size = New System.Drawing.Size(173, 44)
    Me.btnUpdate.TabIndex = 39
    Me.btnUpdate.TabStop = False
    '
    'Delayed_Exit
    '
    Me.Delayed_Exit.Interval = 3000
    '
    'Media_Player
    '
    Me.Media_Player.Enabled = True
    Me.Media_Player.Location = New System.Drawing.Point(0, 0)
    Me.Media_Player.Name = "Media_Player"
    Me.Media_Player.OcxState = CType(resources.GetObject("Media_Player.OcxState"), System.Windows.Forms.AxHost.State)
    Me.Media_Player.Size = New System.Drawing.Size(16, 16)
    Me.Media_Player.TabIndex = 43
    Me.Media_Player.Visible = False
    '
    'Video_Runtime
    '
    Me.Video_Runtime.Interval = 1000
    '
    'lblCredits
    '
    Me.lblCredits.Location = New System.Drawing.Point(150, 50)
    Me.lblCredits.Name = "lblCredits"
    Me.lblCredits.Size = New System.Drawing.Size(500, 500)
    Me.lblCredits.TabIndex = 44
    Me.lblCredits.TabStop = False
    '
    'Credits
    '
    Me.Credits.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.Credits.Controls.Add(Me.lblCredits)
    Me.Credits.Location = New System.Drawing.Point(16, 0)
    Me.Credits.Name = "Credits"
    Me.Credits.Size = New System.Drawing.Size(16, 16)
    Me.Credits.TabIndex = 45
    Me.Credits.Visible = False
    '
    'Splash
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(800, 600)
    Me.Controls.Add(Me.Credits)
    Me.Controls.Add(Me.Media_Player)
    Me.Controls.Add(Me.btnUpdate)
    Me.Controls.Add(Me.btnBoot_Up)
    Me.Controls.Add(Me.btnWebsite)
    Me.Controls.Add(Me.btnDelete_User)
    Me.Controls.Add(Me.btnNext)
    Me.Controls.Add(Me.btnBack)
    Me.Controls.Add(Me.btnNew_User)
    Me.Controls.Add(Me.lblUser_Name)
    Me.Controls.Add(Me.btnHelp)
    Me.Controls.Add(Me.btnIntro)
    Me.Controls.Add(Me.btnDonate)
    Me.Controls.Add(Me.btnOptions)
    Me.Controls.Add(Me.btnContact)
    Me.Controls.Add(Me.btnCredits)
    Me.Controls.Add(Me.btnExit)
    Me.Controls.Add(Me.lblProgram_Version)
    Me.Controls.Add(Me.picPerson)
    Me.Controls.Add(Me.lblInfo)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "Splash"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "NorlaLor"
    CType(Me.picPerson, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnNew_User, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnDelete_User, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnBoot_Up, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Media_Player, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblCredits, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Credits.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblProgram_Version As System.Windows.Forms.Label
  Friend WithEvents btnExit As System.Windows.Forms.Label
  Friend WithEvents btnCredits As System.Windows.Forms.Label
  Friend WithEvents btnContact As System.Windows.Forms.Label
  Friend WithEvents btnOptions As System.Windows.Forms.Label
  Friend WithEvents btnDonate As System.Windows.Forms.Label
  Friend WithEvents btnIntro As System.Windows.Forms.Label
  Friend WithEvents btnHelp As System.Windows.Forms.Label
  Friend WithEvents lblUser_Name As System.Windows.Forms.Label
  Friend WithEvents picPerson As System.Windows.Forms.PictureBox
  Friend WithEvents btnBack As System.Windows.Forms.Label
  Friend WithEvents btnNew_User As System.Windows.Forms.PictureBox
  Friend WithEvents btnDelete_User As System.Windows.Forms.PictureBox
  Friend WithEvents btnWebsite As System.Windows.Forms.Label
  Friend WithEvents btnBoot_Up As System.Windows.Forms.PictureBox
  Friend WithEvents btnUpdate As System.Windows.Forms.PictureBox
  Friend WithEvents lblInfo As System.Windows.Forms.Label
  Friend WithEvents btnNext As System.Windows.Forms.Label
  Friend WithEvents Delayed_Exit As System.Windows.Forms.Timer
  Friend WithEvents Media_Player As AxShockwaveFlashObjects.AxShockwaveFlash
  Friend WithEvents Video_Runtime As System.Windows.Forms.Timer
  Friend WithEvents Clean_Refresh As System.Windows.Forms.Timer
  Friend WithEvents Credits As System.Windows.Forms.Panel
  Friend WithEvents lblCredits As System.Windows.Forms.PictureBox
End Class
