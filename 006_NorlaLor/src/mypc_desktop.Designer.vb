Partial Class mypc_desktop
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Password_Panel = New System.Windows.Forms.Panel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtUser_Name = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.btnSidebar = New System.Windows.Forms.PictureBox
        Me.btnClose = New System.Windows.Forms.PictureBox
        Me.btnMinimize = New System.Windows.Forms.PictureBox
        Me.Skinbox8 = New System.Windows.Forms.PictureBox
        Me.Skinbox2 = New System.Windows.Forms.PictureBox
        Me.Skinbox6 = New System.Windows.Forms.PictureBox
        Me.Skinbox4 = New System.Windows.Forms.PictureBox
        Me.Skinbox9 = New System.Windows.Forms.PictureBox
        Me.Skinbox7 = New System.Windows.Forms.PictureBox
        Me.Skinbox3 = New System.Windows.Forms.PictureBox
        Me.SkinBox1 = New System.Windows.Forms.PictureBox
        Me.Dithered_Desktop = New System.Windows.Forms.PictureBox
        Me.picDesktop_Explorer = New System.Windows.Forms.PictureBox
        Me.picDesktop_PCQ = New System.Windows.Forms.PictureBox
        Me.picDesktop_Terminal = New System.Windows.Forms.PictureBox
        Me.picDesktop_Finance = New System.Windows.Forms.PictureBox
        Me.picDesktop_Jukebox = New System.Windows.Forms.PictureBox
        Me.picDesktop_Notes = New System.Windows.Forms.PictureBox
        Me.picDesktop_Logoff = New System.Windows.Forms.PictureBox
        Me.picDesktop_Shutdown = New System.Windows.Forms.PictureBox
        Me.btnDowntown = New System.Windows.Forms.Button
        Me.btnThe_Streets = New System.Windows.Forms.Button
        Me.lblUser_Logged_In = New System.Windows.Forms.Label
        Me.picDesktop_Email = New System.Windows.Forms.PictureBox
        Me.Travel_Panel = New System.Windows.Forms.Panel
        Me.btnClose_Travel = New System.Windows.Forms.Label
        Me.lblCurrent_Location = New System.Windows.Forms.Label
        Me.btnPhili = New System.Windows.Forms.Label
        Me.btnBoston = New System.Windows.Forms.Label
        Me.btnNew_York = New System.Windows.Forms.Label
        Me.btnChicago = New System.Windows.Forms.Label
        Me.btnHouston = New System.Windows.Forms.Label
        Me.btnPhoenix = New System.Windows.Forms.Label
        Me.btnSan_Diego = New System.Windows.Forms.Label
        Me.btnLA = New System.Windows.Forms.Label
        Me.Flight_Duration = New System.Windows.Forms.Timer(Me.components)
        Me.lblFlight_Status = New System.Windows.Forms.Label
        Me.Flight_Progress_Panel = New System.Windows.Forms.Panel
        Me.Logged_Out_Panel = New System.Windows.Forms.Panel
        Me.btnNewspaper = New System.Windows.Forms.Label
        Me.lblHelp = New System.Windows.Forms.Label
        Me.btnCash = New System.Windows.Forms.Label
        Me.btnTravel = New System.Windows.Forms.Label
        Me.btnDuffle_Bag = New System.Windows.Forms.Label
        Me.btnLog_Back_In = New System.Windows.Forms.Label
        Me.Refresh_Screen = New System.Windows.Forms.Timer(Me.components)
        Me.Profile = New System.Windows.Forms.Panel
        Me.btnLoad_Skin = New System.Windows.Forms.Label
        Me.lblNotebook_Description = New System.Windows.Forms.Label
        Me.picNotebook = New System.Windows.Forms.PictureBox
        Me.lblProfile_Location = New System.Windows.Forms.Label
        Me.S_Slider = New System.Windows.Forms.PictureBox
        Me.D_Slider = New System.Windows.Forms.PictureBox
        Me.D_Back = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.S_Back = New System.Windows.Forms.PictureBox
        Me.I_Slider = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.I_Back = New System.Windows.Forms.PictureBox
        Me.lblProfile_Name = New System.Windows.Forms.Label
        Me.picProfile = New System.Windows.Forms.PictureBox
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog
        Me.Password_Panel.SuspendLayout()
        CType(Me.btnSidebar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMinimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Skinbox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SkinBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dithered_Desktop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Explorer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_PCQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Terminal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Finance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Jukebox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Logoff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Shutdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesktop_Email, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Travel_Panel.SuspendLayout()
        Me.Flight_Progress_Panel.SuspendLayout()
        Me.Logged_Out_Panel.SuspendLayout()
        Me.Profile.SuspendLayout()
        CType(Me.picNotebook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.S_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.D_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.D_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.S_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.I_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.I_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Password_Panel
        '
        Me.Password_Panel.BackColor = System.Drawing.Color.Black
        Me.Password_Panel.Controls.Add(Me.txtPassword)
        Me.Password_Panel.Controls.Add(Me.lblPassword)
        Me.Password_Panel.Controls.Add(Me.txtUser_Name)
        Me.Password_Panel.Controls.Add(Me.lblUserName)
        Me.Password_Panel.Location = New System.Drawing.Point(256, 264)
        Me.Password_Panel.Name = "Password_Panel"
        Me.Password_Panel.Size = New System.Drawing.Size(288, 72)
        Me.Password_Panel.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtPassword.Location = New System.Drawing.Point(148, 40)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(120, 16)
        Me.txtPassword.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.PowderBlue
        Me.lblPassword.Location = New System.Drawing.Point(20, 40)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(112, 17)
        Me.lblPassword.TabIndex = 3
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUser_Name
        '
        Me.txtUser_Name.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.txtUser_Name.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUser_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtUser_Name.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser_Name.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtUser_Name.Location = New System.Drawing.Point(148, 16)
        Me.txtUser_Name.Name = "txtUser_Name"
        Me.txtUser_Name.Size = New System.Drawing.Size(120, 16)
        Me.txtUser_Name.TabIndex = 0
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.PowderBlue
        Me.lblUserName.Location = New System.Drawing.Point(20, 16)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(112, 20)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "User Name"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSidebar
        '
        Me.btnSidebar.BackColor = System.Drawing.Color.Gray
        Me.btnSidebar.Location = New System.Drawing.Point(0, 37)
        Me.btnSidebar.Name = "btnSidebar"
        Me.btnSidebar.Size = New System.Drawing.Size(16, 61)
        Me.btnSidebar.TabIndex = 21
        Me.btnSidebar.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Gray
        Me.btnClose.Location = New System.Drawing.Point(745, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(39, 16)
        Me.btnClose.TabIndex = 20
        Me.btnClose.TabStop = False
        '
        'btnMinimize
        '
        Me.btnMinimize.BackColor = System.Drawing.Color.Gray
        Me.btnMinimize.Location = New System.Drawing.Point(706, 0)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(39, 16)
        Me.btnMinimize.TabIndex = 19
        Me.btnMinimize.TabStop = False
        '
        'Skinbox8
        '
        Me.Skinbox8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Skinbox8.Location = New System.Drawing.Point(16, 584)
        Me.Skinbox8.Name = "Skinbox8"
        Me.Skinbox8.Size = New System.Drawing.Size(768, 16)
        Me.Skinbox8.TabIndex = 18
        Me.Skinbox8.TabStop = False
        '
        'Skinbox2
        '
        Me.Skinbox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Skinbox2.Location = New System.Drawing.Point(16, 0)
        Me.Skinbox2.Name = "Skinbox2"
        Me.Skinbox2.Size = New System.Drawing.Size(768, 16)
        Me.Skinbox2.TabIndex = 17
        Me.Skinbox2.TabStop = False
        '
        'Skinbox6
        '
        Me.Skinbox6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Skinbox6.Location = New System.Drawing.Point(784, 16)
        Me.Skinbox6.Name = "Skinbox6"
        Me.Skinbox6.Size = New System.Drawing.Size(16, 568)
        Me.Skinbox6.TabIndex = 16
        Me.Skinbox6.TabStop = False
        '
        'Skinbox4
        '
        Me.Skinbox4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Skinbox4.Location = New System.Drawing.Point(0, 16)
        Me.Skinbox4.Name = "Skinbox4"
        Me.Skinbox4.Size = New System.Drawing.Size(16, 568)
        Me.Skinbox4.TabIndex = 15
        Me.Skinbox4.TabStop = False
        '
        'Skinbox9
        '
        Me.Skinbox9.BackColor = System.Drawing.Color.Silver
        Me.Skinbox9.Location = New System.Drawing.Point(784, 584)
        Me.Skinbox9.Name = "Skinbox9"
        Me.Skinbox9.Size = New System.Drawing.Size(16, 16)
        Me.Skinbox9.TabIndex = 14
        Me.Skinbox9.TabStop = False
        '
        'Skinbox7
        '
        Me.Skinbox7.BackColor = System.Drawing.Color.Silver
        Me.Skinbox7.Location = New System.Drawing.Point(0, 584)
        Me.Skinbox7.Name = "Skinbox7"
        Me.Skinbox7.Size = New System.Drawing.Size(16, 16)
        Me.Skinbox7.TabIndex = 13
        Me.Skinbox7.TabStop = False
        '
        'Skinbox3
        '
        Me.Skinbox3.BackColor = System.Drawing.Color.Silver
        Me.Skinbox3.Location = New System.Drawing.Point(784, 0)
        Me.Skinbox3.Name = "Skinbox3"
        Me.Skinbox3.Size = New System.Drawing.Size(16, 16)
        Me.Skinbox3.TabIndex = 12
        Me.Skinbox3.TabStop = False
        '
        'SkinBox1
        '
        Me.SkinBox1.BackColor = System.Drawing.Color.Silver
        Me.SkinBox1.Location = New System.Drawing.Point(0, 0)
        Me.SkinBox1.Name = "SkinBox1"
        Me.SkinBox1.Size = New System.Drawing.Size(16, 16)
        Me.SkinBox1.TabIndex = 11
        Me.SkinBox1.TabStop = False
        '
        'Dithered_Desktop
        '
        Me.Dithered_Desktop.Location = New System.Drawing.Point(16, 16)
        Me.Dithered_Desktop.Name = "Dithered_Desktop"
        Me.Dithered_Desktop.Size = New System.Drawing.Size(768, 568)
        Me.Dithered_Desktop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Dithered_Desktop.TabIndex = 22
        Me.Dithered_Desktop.TabStop = False
        '
        'picDesktop_Explorer
        '
        Me.picDesktop_Explorer.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Explorer.Location = New System.Drawing.Point(26, 26)
        Me.picDesktop_Explorer.Name = "picDesktop_Explorer"
        Me.picDesktop_Explorer.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_Explorer.TabIndex = 23
        Me.picDesktop_Explorer.TabStop = False
        Me.picDesktop_Explorer.Visible = False
        '
        'picDesktop_PCQ
        '
        Me.picDesktop_PCQ.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_PCQ.Location = New System.Drawing.Point(26, 228)
        Me.picDesktop_PCQ.Name = "picDesktop_PCQ"
        Me.picDesktop_PCQ.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_PCQ.TabIndex = 24
        Me.picDesktop_PCQ.TabStop = False
        Me.picDesktop_PCQ.Visible = False
        '
        'picDesktop_Terminal
        '
        Me.picDesktop_Terminal.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Terminal.Location = New System.Drawing.Point(26, 94)
        Me.picDesktop_Terminal.Name = "picDesktop_Terminal"
        Me.picDesktop_Terminal.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_Terminal.TabIndex = 25
        Me.picDesktop_Terminal.TabStop = False
        Me.picDesktop_Terminal.Visible = False
        '
        'picDesktop_Finance
        '
        Me.picDesktop_Finance.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Finance.Location = New System.Drawing.Point(26, 295)
        Me.picDesktop_Finance.Name = "picDesktop_Finance"
        Me.picDesktop_Finance.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_Finance.TabIndex = 26
        Me.picDesktop_Finance.TabStop = False
        Me.picDesktop_Finance.Visible = False
        '
        'picDesktop_Jukebox
        '
        Me.picDesktop_Jukebox.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Jukebox.Location = New System.Drawing.Point(26, 363)
        Me.picDesktop_Jukebox.Name = "picDesktop_Jukebox"
        Me.picDesktop_Jukebox.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_Jukebox.TabIndex = 27
        Me.picDesktop_Jukebox.TabStop = False
        Me.picDesktop_Jukebox.Visible = False
        '
        'picDesktop_Notes
        '
        Me.picDesktop_Notes.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Notes.Location = New System.Drawing.Point(26, 430)
        Me.picDesktop_Notes.Name = "picDesktop_Notes"
        Me.picDesktop_Notes.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_Notes.TabIndex = 28
        Me.picDesktop_Notes.TabStop = False
        Me.picDesktop_Notes.Visible = False
        '
        'picDesktop_Logoff
        '
        Me.picDesktop_Logoff.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Logoff.Location = New System.Drawing.Point(700, 514)
        Me.picDesktop_Logoff.Name = "picDesktop_Logoff"
        Me.picDesktop_Logoff.Size = New System.Drawing.Size(30, 30)
        Me.picDesktop_Logoff.TabIndex = 29
        Me.picDesktop_Logoff.TabStop = False
        Me.picDesktop_Logoff.Visible = False
        '
        'picDesktop_Shutdown
        '
        Me.picDesktop_Shutdown.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Shutdown.Location = New System.Drawing.Point(22, 548)
        Me.picDesktop_Shutdown.Name = "picDesktop_Shutdown"
        Me.picDesktop_Shutdown.Size = New System.Drawing.Size(30, 30)
        Me.picDesktop_Shutdown.TabIndex = 30
        Me.picDesktop_Shutdown.TabStop = False
        '
        'btnDowntown
        '
        Me.btnDowntown.BackColor = System.Drawing.Color.FromArgb(30, 30, 30)
        Me.btnDowntown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDowntown.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDowntown.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnDowntown.Location = New System.Drawing.Point(16, 560)
        Me.btnDowntown.Name = "btnDowntown"
        Me.btnDowntown.Size = New System.Drawing.Size(144, 24)
        Me.btnDowntown.TabIndex = 32
        Me.btnDowntown.Text = "Downtown"
        Me.btnDowntown.UseVisualStyleBackColor = False
        '
        'btnThe_Streets
        '
        Me.btnThe_Streets.BackColor = System.Drawing.Color.FromArgb(30, 30, 30)
        Me.btnThe_Streets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnThe_Streets.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThe_Streets.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnThe_Streets.Location = New System.Drawing.Point(16, 528)
        Me.btnThe_Streets.Name = "btnThe_Streets"
        Me.btnThe_Streets.Size = New System.Drawing.Size(144, 24)
        Me.btnThe_Streets.TabIndex = 31
        Me.btnThe_Streets.Text = "The Streets"
        Me.btnThe_Streets.UseVisualStyleBackColor = False
        '
        'lblUser_Logged_In
        '
        Me.lblUser_Logged_In.BackColor = System.Drawing.Color.Transparent
        Me.lblUser_Logged_In.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser_Logged_In.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblUser_Logged_In.Location = New System.Drawing.Point(472, 514)
        Me.lblUser_Logged_In.Name = "lblUser_Logged_In"
        Me.lblUser_Logged_In.Size = New System.Drawing.Size(200, 30)
        Me.lblUser_Logged_In.TabIndex = 35
        Me.lblUser_Logged_In.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUser_Logged_In.Visible = False
        '
        'picDesktop_Email
        '
        Me.picDesktop_Email.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picDesktop_Email.Location = New System.Drawing.Point(26, 161)
        Me.picDesktop_Email.Name = "picDesktop_Email"
        Me.picDesktop_Email.Size = New System.Drawing.Size(56, 56)
        Me.picDesktop_Email.TabIndex = 36
        Me.picDesktop_Email.TabStop = False
        Me.picDesktop_Email.Visible = False
        '
        'Travel_Panel
        '
        Me.Travel_Panel.Controls.Add(Me.btnClose_Travel)
        Me.Travel_Panel.Controls.Add(Me.lblCurrent_Location)
        Me.Travel_Panel.Controls.Add(Me.btnPhili)
        Me.Travel_Panel.Controls.Add(Me.btnBoston)
        Me.Travel_Panel.Controls.Add(Me.btnNew_York)
        Me.Travel_Panel.Controls.Add(Me.btnChicago)
        Me.Travel_Panel.Controls.Add(Me.btnHouston)
        Me.Travel_Panel.Controls.Add(Me.btnPhoenix)
        Me.Travel_Panel.Controls.Add(Me.btnSan_Diego)
        Me.Travel_Panel.Controls.Add(Me.btnLA)
        Me.Travel_Panel.Location = New System.Drawing.Point(0, 24)
        Me.Travel_Panel.Name = "Travel_Panel"
        Me.Travel_Panel.Size = New System.Drawing.Size(8, 64)
        Me.Travel_Panel.TabIndex = 37
        Me.Travel_Panel.Visible = False
        '
        'btnClose_Travel
        '
        Me.btnClose_Travel.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose_Travel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnClose_Travel.Location = New System.Drawing.Point(777, 7)
        Me.btnClose_Travel.Name = "btnClose_Travel"
        Me.btnClose_Travel.Size = New System.Drawing.Size(16, 16)
        Me.btnClose_Travel.TabIndex = 9
        Me.btnClose_Travel.Text = "X"
        Me.btnClose_Travel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent_Location
        '
        Me.lblCurrent_Location.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrent_Location.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent_Location.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCurrent_Location.Location = New System.Drawing.Point(496, 16)
        Me.lblCurrent_Location.Name = "lblCurrent_Location"
        Me.lblCurrent_Location.Size = New System.Drawing.Size(256, 24)
        Me.lblCurrent_Location.TabIndex = 8
        Me.lblCurrent_Location.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPhili
        '
        Me.btnPhili.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnPhili.Location = New System.Drawing.Point(700, 236)
        Me.btnPhili.Name = "btnPhili"
        Me.btnPhili.Size = New System.Drawing.Size(20, 20)
        Me.btnPhili.TabIndex = 7
        '
        'btnBoston
        '
        Me.btnBoston.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnBoston.Location = New System.Drawing.Point(746, 172)
        Me.btnBoston.Name = "btnBoston"
        Me.btnBoston.Size = New System.Drawing.Size(20, 20)
        Me.btnBoston.TabIndex = 6
        '
        'btnNew_York
        '
        Me.btnNew_York.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnNew_York.Location = New System.Drawing.Point(713, 209)
        Me.btnNew_York.Name = "btnNew_York"
        Me.btnNew_York.Size = New System.Drawing.Size(20, 20)
        Me.btnNew_York.TabIndex = 5
        '
        'btnChicago
        '
        Me.btnChicago.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnChicago.Location = New System.Drawing.Point(516, 223)
        Me.btnChicago.Name = "btnChicago"
        Me.btnChicago.Size = New System.Drawing.Size(20, 20)
        Me.btnChicago.TabIndex = 4
        '
        'btnHouston
        '
        Me.btnHouston.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnHouston.Location = New System.Drawing.Point(376, 443)
        Me.btnHouston.Name = "btnHouston"
        Me.btnHouston.Size = New System.Drawing.Size(20, 20)
        Me.btnHouston.TabIndex = 3
        '
        'btnPhoenix
        '
        Me.btnPhoenix.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnPhoenix.Location = New System.Drawing.Point(142, 373)
        Me.btnPhoenix.Name = "btnPhoenix"
        Me.btnPhoenix.Size = New System.Drawing.Size(20, 20)
        Me.btnPhoenix.TabIndex = 2
        '
        'btnSan_Diego
        '
        Me.btnSan_Diego.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnSan_Diego.Location = New System.Drawing.Point(64, 368)
        Me.btnSan_Diego.Name = "btnSan_Diego"
        Me.btnSan_Diego.Size = New System.Drawing.Size(20, 20)
        Me.btnSan_Diego.TabIndex = 1
        '
        'btnLA
        '
        Me.btnLA.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.btnLA.Location = New System.Drawing.Point(44, 335)
        Me.btnLA.Name = "btnLA"
        Me.btnLA.Size = New System.Drawing.Size(20, 20)
        Me.btnLA.TabIndex = 0
        '
        'Flight_Duration
        '
        Me.Flight_Duration.Interval = 10000
        '
        'lblFlight_Status
        '
        Me.lblFlight_Status.BackColor = System.Drawing.Color.Transparent
        Me.lblFlight_Status.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFlight_Status.ForeColor = System.Drawing.Color.White
        Me.lblFlight_Status.Location = New System.Drawing.Point(8, 8)
        Me.lblFlight_Status.Name = "lblFlight_Status"
        Me.lblFlight_Status.Size = New System.Drawing.Size(368, 112)
        Me.lblFlight_Status.TabIndex = 39
        Me.lblFlight_Status.Text = "Departure Time"
        '
        'Flight_Progress_Panel
        '
        Me.Flight_Progress_Panel.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Flight_Progress_Panel.Controls.Add(Me.lblFlight_Status)
        Me.Flight_Progress_Panel.Location = New System.Drawing.Point(0, 160)
        Me.Flight_Progress_Panel.Name = "Flight_Progress_Panel"
        Me.Flight_Progress_Panel.Size = New System.Drawing.Size(8, 64)
        Me.Flight_Progress_Panel.TabIndex = 40
        Me.Flight_Progress_Panel.Visible = False
        '
        'Logged_Out_Panel
        '
        Me.Logged_Out_Panel.BackColor = System.Drawing.Color.FromArgb(20, 30, 30)
        Me.Logged_Out_Panel.Controls.Add(Me.btnNewspaper)
        Me.Logged_Out_Panel.Controls.Add(Me.lblHelp)
        Me.Logged_Out_Panel.Controls.Add(Me.btnCash)
        Me.Logged_Out_Panel.Controls.Add(Me.btnTravel)
        Me.Logged_Out_Panel.Controls.Add(Me.btnDuffle_Bag)
        Me.Logged_Out_Panel.Controls.Add(Me.btnLog_Back_In)
        Me.Logged_Out_Panel.Controls.Add(Me.btnDowntown)
        Me.Logged_Out_Panel.Controls.Add(Me.btnThe_Streets)
        Me.Logged_Out_Panel.Location = New System.Drawing.Point(768, 24)
        Me.Logged_Out_Panel.Name = "Logged_Out_Panel"
        Me.Logged_Out_Panel.Size = New System.Drawing.Size(8, 8)
        Me.Logged_Out_Panel.TabIndex = 41
        Me.Logged_Out_Panel.Visible = False
        '
        'btnNewspaper
        '
        Me.btnNewspaper.BackColor = System.Drawing.Color.Transparent
        Me.btnNewspaper.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNewspaper.Location = New System.Drawing.Point(50, 287)
        Me.btnNewspaper.Name = "btnNewspaper"
        Me.btnNewspaper.Size = New System.Drawing.Size(180, 153)
        Me.btnNewspaper.TabIndex = 40
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHelp.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.White
        Me.lblHelp.Location = New System.Drawing.Point(56, 456)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(248, 24)
        Me.lblHelp.TabIndex = 39
        Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCash
        '
        Me.btnCash.BackColor = System.Drawing.Color.Transparent
        Me.btnCash.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCash.Location = New System.Drawing.Point(428, 365)
        Me.btnCash.Name = "btnCash"
        Me.btnCash.Size = New System.Drawing.Size(92, 59)
        Me.btnCash.TabIndex = 38
        '
        'btnTravel
        '
        Me.btnTravel.BackColor = System.Drawing.Color.Transparent
        Me.btnTravel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTravel.Location = New System.Drawing.Point(100, 65)
        Me.btnTravel.Name = "btnTravel"
        Me.btnTravel.Size = New System.Drawing.Size(150, 175)
        Me.btnTravel.TabIndex = 37
        '
        'btnDuffle_Bag
        '
        Me.btnDuffle_Bag.BackColor = System.Drawing.Color.Transparent
        Me.btnDuffle_Bag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDuffle_Bag.Location = New System.Drawing.Point(528, 384)
        Me.btnDuffle_Bag.Name = "btnDuffle_Bag"
        Me.btnDuffle_Bag.Size = New System.Drawing.Size(264, 208)
        Me.btnDuffle_Bag.TabIndex = 36
        '
        'btnLog_Back_In
        '
        Me.btnLog_Back_In.BackColor = System.Drawing.Color.Transparent
        Me.btnLog_Back_In.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLog_Back_In.Location = New System.Drawing.Point(325, 51)
        Me.btnLog_Back_In.Name = "btnLog_Back_In"
        Me.btnLog_Back_In.Size = New System.Drawing.Size(312, 281)
        Me.btnLog_Back_In.TabIndex = 35
        '
        'Profile
        '
        Me.Profile.BackColor = System.Drawing.Color.FromArgb(10, 10, 10)
        Me.Profile.Controls.Add(Me.lblNotebook_Description)
        Me.Profile.Controls.Add(Me.picNotebook)
        Me.Profile.Controls.Add(Me.lblProfile_Location)
        Me.Profile.Controls.Add(Me.S_Slider)
        Me.Profile.Controls.Add(Me.D_Slider)
        Me.Profile.Controls.Add(Me.D_Back)
        Me.Profile.Controls.Add(Me.Label3)
        Me.Profile.Controls.Add(Me.S_Back)
        Me.Profile.Controls.Add(Me.I_Slider)
        Me.Profile.Controls.Add(Me.Label4)
        Me.Profile.Controls.Add(Me.Label8)
        Me.Profile.Controls.Add(Me.I_Back)
        Me.Profile.Controls.Add(Me.lblProfile_Name)
        Me.Profile.Controls.Add(Me.picProfile)
        Me.Profile.Controls.Add(Me.btnLoad_Skin)
        Me.Profile.Location = New System.Drawing.Point(144, 120)
        Me.Profile.Name = "Profile"
        Me.Profile.Size = New System.Drawing.Size(536, 424)
        Me.Profile.TabIndex = 42
        Me.Profile.Visible = False
        '
        'btnLoad_Skin
        '
        Me.btnLoad_Skin.BackColor = System.Drawing.Color.Transparent
        Me.btnLoad_Skin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoad_Skin.ForeColor = System.Drawing.Color.White
        Me.btnLoad_Skin.Location = New System.Drawing.Point(354, 392)
        Me.btnLoad_Skin.Name = "btnLoad_Skin"
        Me.btnLoad_Skin.Size = New System.Drawing.Size(89, 23)
        Me.btnLoad_Skin.TabIndex = 43
        Me.btnLoad_Skin.Text = "Load Skin"
        Me.btnLoad_Skin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotebook_Description
        '
        Me.lblNotebook_Description.BackColor = System.Drawing.Color.FromArgb(11, 9, 43)
        Me.lblNotebook_Description.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotebook_Description.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblNotebook_Description.Location = New System.Drawing.Point(256, 112)
        Me.lblNotebook_Description.Name = "lblNotebook_Description"
        Me.lblNotebook_Description.Size = New System.Drawing.Size(272, 274)
        Me.lblNotebook_Description.TabIndex = 102
        '
        'picNotebook
        '
        Me.picNotebook.BackColor = System.Drawing.Color.FromArgb(11, 9, 43)
        Me.picNotebook.Location = New System.Drawing.Point(256, 8)
        Me.picNotebook.Name = "picNotebook"
        Me.picNotebook.Size = New System.Drawing.Size(272, 104)
        Me.picNotebook.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNotebook.TabIndex = 101
        Me.picNotebook.TabStop = False
        '
        'lblProfile_Location
        '
        Me.lblProfile_Location.BackColor = System.Drawing.Color.DimGray
        Me.lblProfile_Location.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile_Location.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblProfile_Location.Location = New System.Drawing.Point(12, 334)
        Me.lblProfile_Location.Name = "lblProfile_Location"
        Me.lblProfile_Location.Size = New System.Drawing.Size(224, 18)
        Me.lblProfile_Location.TabIndex = 100
        Me.lblProfile_Location.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'S_Slider
        '
        Me.S_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.S_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.S_Slider.Location = New System.Drawing.Point(112, 363)
        Me.S_Slider.Name = "S_Slider"
        Me.S_Slider.Size = New System.Drawing.Size(16, 16)
        Me.S_Slider.TabIndex = 98
        Me.S_Slider.TabStop = False
        '
        'D_Slider
        '
        Me.D_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.D_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.D_Slider.Location = New System.Drawing.Point(112, 395)
        Me.D_Slider.Name = "D_Slider"
        Me.D_Slider.Size = New System.Drawing.Size(16, 16)
        Me.D_Slider.TabIndex = 99
        Me.D_Slider.TabStop = False
        '
        'D_Back
        '
        Me.D_Back.BackColor = System.Drawing.Color.DimGray
        Me.D_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.D_Back.Location = New System.Drawing.Point(112, 395)
        Me.D_Back.Name = "D_Back"
        Me.D_Back.Size = New System.Drawing.Size(100, 16)
        Me.D_Back.TabIndex = 94
        Me.D_Back.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(16, 376)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 23)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Intelligence"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'S_Back
        '
        Me.S_Back.BackColor = System.Drawing.Color.DimGray
        Me.S_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.S_Back.Location = New System.Drawing.Point(112, 363)
        Me.S_Back.Name = "S_Back"
        Me.S_Back.Size = New System.Drawing.Size(100, 16)
        Me.S_Back.TabIndex = 95
        Me.S_Back.TabStop = False
        '
        'I_Slider
        '
        Me.I_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.I_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.I_Slider.Location = New System.Drawing.Point(112, 379)
        Me.I_Slider.Name = "I_Slider"
        Me.I_Slider.Size = New System.Drawing.Size(16, 16)
        Me.I_Slider.TabIndex = 97
        Me.I_Slider.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(16, 360)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 23)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Strength"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(16, 392)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 23)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "Dexterity"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'I_Back
        '
        Me.I_Back.BackColor = System.Drawing.Color.DimGray
        Me.I_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.I_Back.Location = New System.Drawing.Point(112, 379)
        Me.I_Back.Name = "I_Back"
        Me.I_Back.Size = New System.Drawing.Size(100, 16)
        Me.I_Back.TabIndex = 96
        Me.I_Back.TabStop = False
        '
        'lblProfile_Name
        '
        Me.lblProfile_Name.BackColor = System.Drawing.Color.DimGray
        Me.lblProfile_Name.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile_Name.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblProfile_Name.Location = New System.Drawing.Point(12, 315)
        Me.lblProfile_Name.Name = "lblProfile_Name"
        Me.lblProfile_Name.Size = New System.Drawing.Size(224, 18)
        Me.lblProfile_Name.TabIndex = 43
        Me.lblProfile_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picProfile
        '
        Me.picProfile.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.picProfile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picProfile.Location = New System.Drawing.Point(4, 5)
        Me.picProfile.Name = "picProfile"
        Me.picProfile.Size = New System.Drawing.Size(240, 304)
        Me.picProfile.TabIndex = 42
        Me.picProfile.TabStop = False
        '
        'OpenFile
        '
        Me.OpenFile.DefaultExt = "shx"
        Me.OpenFile.Filter = "SH Skin (.shx)|*.shx|All Files|*.*"
        Me.OpenFile.Title = "Load a NorlaLor Skin Script"
        '
        'mypc_desktop
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Flight_Progress_Panel)
        Me.Controls.Add(Me.Travel_Panel)
        Me.Controls.Add(Me.Logged_Out_Panel)
        Me.Controls.Add(Me.Profile)
        Me.Controls.Add(Me.lblUser_Logged_In)
        Me.Controls.Add(Me.picDesktop_Shutdown)
        Me.Controls.Add(Me.btnSidebar)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnMinimize)
        Me.Controls.Add(Me.Skinbox8)
        Me.Controls.Add(Me.Skinbox2)
        Me.Controls.Add(Me.Skinbox6)
        Me.Controls.Add(Me.Skinbox4)
        Me.Controls.Add(Me.Skinbox9)
        Me.Controls.Add(Me.Skinbox7)
        Me.Controls.Add(Me.Skinbox3)
        Me.Controls.Add(Me.SkinBox1)
        Me.Controls.Add(Me.Password_Panel)
        Me.Controls.Add(Me.picDesktop_Email)
        Me.Controls.Add(Me.picDesktop_Logoff)
        Me.Controls.Add(Me.picDesktop_Notes)
        Me.Controls.Add(Me.picDesktop_Jukebox)
        Me.Controls.Add(Me.picDesktop_Finance)
        Me.Controls.Add(Me.picDesktop_Terminal)
        Me.Controls.Add(Me.picDesktop_PCQ)
        Me.Controls.Add(Me.picDesktop_Explorer)
        Me.Controls.Add(Me.Dithered_Desktop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "mypc_desktop"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SH Desktop"
        Me.Password_Panel.ResumeLayout(False)
        Me.Password_Panel.PerformLayout()
        CType(Me.btnSidebar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMinimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Skinbox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SkinBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dithered_Desktop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Explorer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_PCQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Terminal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Finance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Jukebox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Logoff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Shutdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesktop_Email, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Travel_Panel.ResumeLayout(False)
        Me.Flight_Progress_Panel.ResumeLayout(False)
        Me.Logged_Out_Panel.ResumeLayout(False)
        Me.Profile.ResumeLayout(False)
        CType(Me.picNotebook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.S_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.D_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.D_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.S_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.I_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.I_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Password_Panel As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUser_Name As System.Windows.Forms.TextBox
    Friend WithEvents btnSidebar As System.Windows.Forms.PictureBox
    Friend WithEvents btnClose As System.Windows.Forms.PictureBox
    Friend WithEvents btnMinimize As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox9 As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Skinbox3 As System.Windows.Forms.PictureBox
    Friend WithEvents SkinBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Dithered_Desktop As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Explorer As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_PCQ As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Terminal As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Finance As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Jukebox As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Notes As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Logoff As System.Windows.Forms.PictureBox
    Friend WithEvents picDesktop_Shutdown As System.Windows.Forms.PictureBox
    Friend WithEvents btnDowntown As System.Windows.Forms.Button
    Friend WithEvents btnThe_Streets As System.Windows.Forms.Button
    Friend WithEvents lblUser_Logged_In As System.Windows.Forms.Label
    Friend WithEvents picDesktop_Email As System.Windows.Forms.PictureBox
    Friend WithEvents btnLA As System.Windows.Forms.Label
    Friend WithEvents btnSan_Diego As System.Windows.Forms.Label
    Friend WithEvents btnHouston As System.Windows.Forms.Label
    Friend WithEvents btnPhoenix As System.Windows.Forms.Label
    Friend WithEvents btnPhili As System.Windows.Forms.Label
    Friend WithEvents btnNew_York As System.Windows.Forms.Label
    Friend WithEvents btnChicago As System.Windows.Forms.Label
    Friend WithEvents Travel_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnBoston As System.Windows.Forms.Label
    Friend WithEvents lblCurrent_Location As System.Windows.Forms.Label
    Friend WithEvents btnClose_Travel As System.Windows.Forms.Label
    Friend WithEvents Flight_Duration As System.Windows.Forms.Timer
    Friend WithEvents lblFlight_Status As System.Windows.Forms.Label
    Friend WithEvents Flight_Progress_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnLog_Back_In As System.Windows.Forms.Label
    Friend WithEvents Logged_Out_Panel As System.Windows.Forms.Panel
    Friend WithEvents btnDuffle_Bag As System.Windows.Forms.Label
    Friend WithEvents btnTravel As System.Windows.Forms.Label
    Friend WithEvents btnCash As System.Windows.Forms.Label
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents Refresh_Screen As System.Windows.Forms.Timer
    Friend WithEvents lblProfile_Name As System.Windows.Forms.Label
    Friend WithEvents S_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents D_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents D_Back As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents S_Back As System.Windows.Forms.PictureBox
    Friend WithEvents I_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents I_Back As System.Windows.Forms.PictureBox
    Friend WithEvents picProfile As System.Windows.Forms.PictureBox
    Friend WithEvents lblProfile_Location As System.Windows.Forms.Label
    Friend WithEvents Profile As System.Windows.Forms.Panel
    Friend WithEvents btnNewspaper As System.Windows.Forms.Label
    Friend WithEvents lblNotebook_Description As System.Windows.Forms.Label
    Friend WithEvents picNotebook As System.Windows.Forms.PictureBox
    Friend WithEvents btnLoad_Skin As System.Windows.Forms.Label
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
End Class
