Partial Class NewUser

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Max_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents Max_Back As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents S_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents D_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents D_Back As System.Windows.Forms.PictureBox
    Friend WithEvents I_Increasor As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents S_Back As System.Windows.Forms.PictureBox
    Friend WithEvents I_Decreasor As System.Windows.Forms.Button
    Friend WithEvents I_Slider As System.Windows.Forms.PictureBox
    Friend WithEvents D_Increasor As System.Windows.Forms.Button
    Friend WithEvents S_Decreasor As System.Windows.Forms.Button
    Friend WithEvents D_Decreasor As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents I_Back As System.Windows.Forms.PictureBox
    Friend WithEvents S_Increasor As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents picCharacter1 As System.Windows.Forms.PictureBox
    Friend WithEvents picCharacter2 As System.Windows.Forms.PictureBox
    Friend WithEvents picCharacter3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel_Newuser As System.Windows.Forms.Panel
    Friend WithEvents lblCurrently_Selected As System.Windows.Forms.Label
    Friend WithEvents chkFreelance As System.Windows.Forms.CheckBox
    Friend WithEvents cmbStart_City As System.Windows.Forms.ComboBox
    Friend WithEvents chkSkipDemo As System.Windows.Forms.CheckBox
    Friend WithEvents lblStartingCity As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.picCharacter1 = New System.Windows.Forms.PictureBox
        Me.Max_Slider = New System.Windows.Forms.PictureBox
        Me.Max_Back = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.btnCreate = New System.Windows.Forms.Button
        Me.S_Slider = New System.Windows.Forms.PictureBox
        Me.D_Slider = New System.Windows.Forms.PictureBox
        Me.D_Back = New System.Windows.Forms.PictureBox
        Me.I_Increasor = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.S_Back = New System.Windows.Forms.PictureBox
        Me.I_Decreasor = New System.Windows.Forms.Button
        Me.I_Slider = New System.Windows.Forms.PictureBox
        Me.D_Increasor = New System.Windows.Forms.Button
        Me.S_Decreasor = New System.Windows.Forms.Button
        Me.D_Decreasor = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.I_Back = New System.Windows.Forms.PictureBox
        Me.S_Increasor = New System.Windows.Forms.Button
        Me.chkSkipDemo = New System.Windows.Forms.CheckBox
        Me.chkFreelance = New System.Windows.Forms.CheckBox
        Me.cmbStart_City = New System.Windows.Forms.ComboBox
        Me.picCharacter2 = New System.Windows.Forms.PictureBox
        Me.picCharacter3 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel_Newuser = New System.Windows.Forms.Panel
        Me.lblStartingCity = New System.Windows.Forms.Label
        Me.lblCurrently_Selected = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel_Newuser.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'picCharacter1
        '
        Me.picCharacter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picCharacter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCharacter1.Location = New System.Drawing.Point(8, 32)
        Me.picCharacter1.Name = "picCharacter1"
        Me.picCharacter1.Size = New System.Drawing.Size(240, 309)
        Me.picCharacter1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCharacter1.TabIndex = 24
        Me.picCharacter1.TabStop = False
        '
        'Max_Slider
        '
        Me.Max_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.Max_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Max_Slider.Location = New System.Drawing.Point(728, 32)
        Me.Max_Slider.Name = "Max_Slider"
        Me.Max_Slider.Size = New System.Drawing.Size(16, 312)
        Me.Max_Slider.TabIndex = 77
        Me.Max_Slider.TabStop = False
        '
        'Max_Back
        '
        Me.Max_Back.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Max_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Max_Back.Location = New System.Drawing.Point(728, 32)
        Me.Max_Back.Name = "Max_Back"
        Me.Max_Back.Size = New System.Drawing.Size(16, 309)
        Me.Max_Back.TabIndex = 78
        Me.Max_Back.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel2, Me.lblPassword, Me.lblUserName, Me.txtPassword, Me.txtUserName, Me.S_Slider, Me.D_Slider, Me.D_Back, Me.I_Increasor, Me.Label3, Me.S_Back, Me.I_Decreasor, Me.I_Slider, Me.D_Increasor, Me.S_Decreasor, Me.D_Decreasor, Me.Label4, Me.Label8, Me.I_Back, Me.S_Increasor})
        Me.Panel1.Location = New System.Drawing.Point(8, 340)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(736, 83)
        Me.Panel1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(140, 46)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 23)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(16, 42)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(72, 23)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(24, 16)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(64, 23)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "Alias"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.Color.White
        Me.txtPassword.Location = New System.Drawing.Point(96, 42)
        Me.txtPassword.MaxLength = 10
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(128, 23)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.Text = ""
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtUserName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.ForeColor = System.Drawing.Color.White
        Me.txtUserName.Location = New System.Drawing.Point(96, 16)
        Me.txtUserName.MaxLength = 10
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(128, 23)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.Text = ""
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCreate
        '
        Me.btnCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCreate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate.Location = New System.Drawing.Point(36, 46)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(86, 23)
        Me.btnCreate.TabIndex = 9
        Me.btnCreate.Text = "Create"
        '
        'S_Slider
        '
        Me.S_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.S_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.S_Slider.Location = New System.Drawing.Point(368, 9)
        Me.S_Slider.Name = "S_Slider"
        Me.S_Slider.Size = New System.Drawing.Size(16, 16)
        Me.S_Slider.TabIndex = 89
        Me.S_Slider.TabStop = False
        '
        'D_Slider
        '
        Me.D_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.D_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.D_Slider.Location = New System.Drawing.Point(368, 57)
        Me.D_Slider.Name = "D_Slider"
        Me.D_Slider.Size = New System.Drawing.Size(16, 16)
        Me.D_Slider.TabIndex = 90
        Me.D_Slider.TabStop = False
        '
        'D_Back
        '
        Me.D_Back.BackColor = System.Drawing.Color.WhiteSmoke
        Me.D_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.D_Back.Location = New System.Drawing.Point(368, 57)
        Me.D_Back.Name = "D_Back"
        Me.D_Back.Size = New System.Drawing.Size(80, 16)
        Me.D_Back.TabIndex = 85
        Me.D_Back.TabStop = False
        '
        'I_Increasor
        '
        Me.I_Increasor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.I_Increasor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.I_Increasor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I_Increasor.Location = New System.Drawing.Point(448, 33)
        Me.I_Increasor.Name = "I_Increasor"
        Me.I_Increasor.Size = New System.Drawing.Size(16, 16)
        Me.I_Increasor.TabIndex = 79
        Me.I_Increasor.TabStop = False
        Me.I_Increasor.Text = "+"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(256, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 23)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Intelligence"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'S_Back
        '
        Me.S_Back.BackColor = System.Drawing.Color.WhiteSmoke
        Me.S_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.S_Back.Location = New System.Drawing.Point(368, 9)
        Me.S_Back.Name = "S_Back"
        Me.S_Back.Size = New System.Drawing.Size(80, 16)
        Me.S_Back.TabIndex = 86
        Me.S_Back.TabStop = False
        '
        'I_Decreasor
        '
        Me.I_Decreasor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.I_Decreasor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.I_Decreasor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I_Decreasor.Location = New System.Drawing.Point(352, 33)
        Me.I_Decreasor.Name = "I_Decreasor"
        Me.I_Decreasor.Size = New System.Drawing.Size(16, 16)
        Me.I_Decreasor.TabIndex = 78
        Me.I_Decreasor.TabStop = False
        Me.I_Decreasor.Text = "-"
        '
        'I_Slider
        '
        Me.I_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.I_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.I_Slider.Location = New System.Drawing.Point(368, 33)
        Me.I_Slider.Name = "I_Slider"
        Me.I_Slider.Size = New System.Drawing.Size(16, 16)
        Me.I_Slider.TabIndex = 88
        Me.I_Slider.TabStop = False
        '
        'D_Increasor
        '
        Me.D_Increasor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.D_Increasor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D_Increasor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Increasor.Location = New System.Drawing.Point(448, 57)
        Me.D_Increasor.Name = "D_Increasor"
        Me.D_Increasor.Size = New System.Drawing.Size(16, 16)
        Me.D_Increasor.TabIndex = 81
        Me.D_Increasor.TabStop = False
        Me.D_Increasor.Text = "+"
        '
        'S_Decreasor
        '
        Me.S_Decreasor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.S_Decreasor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.S_Decreasor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S_Decreasor.Location = New System.Drawing.Point(352, 9)
        Me.S_Decreasor.Name = "S_Decreasor"
        Me.S_Decreasor.Size = New System.Drawing.Size(16, 16)
        Me.S_Decreasor.TabIndex = 76
        Me.S_Decreasor.TabStop = False
        Me.S_Decreasor.Text = "-"
        '
        'D_Decreasor
        '
        Me.D_Decreasor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.D_Decreasor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.D_Decreasor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Decreasor.Location = New System.Drawing.Point(352, 57)
        Me.D_Decreasor.Name = "D_Decreasor"
        Me.D_Decreasor.Size = New System.Drawing.Size(16, 16)
        Me.D_Decreasor.TabIndex = 80
        Me.D_Decreasor.TabStop = False
        Me.D_Decreasor.Text = "-"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(256, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 23)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Strength"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(256, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 23)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Dexterity"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'I_Back
        '
        Me.I_Back.BackColor = System.Drawing.Color.WhiteSmoke
        Me.I_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.I_Back.Location = New System.Drawing.Point(368, 33)
        Me.I_Back.Name = "I_Back"
        Me.I_Back.Size = New System.Drawing.Size(80, 16)
        Me.I_Back.TabIndex = 87
        Me.I_Back.TabStop = False
        '
        'S_Increasor
        '
        Me.S_Increasor.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.S_Increasor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.S_Increasor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S_Increasor.Location = New System.Drawing.Point(448, 9)
        Me.S_Increasor.Name = "S_Increasor"
        Me.S_Increasor.Size = New System.Drawing.Size(16, 16)
        Me.S_Increasor.TabIndex = 77
        Me.S_Increasor.TabStop = False
        Me.S_Increasor.Text = "+"
        '
        'chkSkipDemo
        '
        Me.chkSkipDemo.BackColor = System.Drawing.Color.Transparent
        Me.chkSkipDemo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSkipDemo.Location = New System.Drawing.Point(124, 12)
        Me.chkSkipDemo.Name = "chkSkipDemo"
        Me.chkSkipDemo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSkipDemo.TabIndex = 7
        Me.chkSkipDemo.Text = "Skip Demo"
        Me.chkSkipDemo.Visible = False
        '
        'chkFreelance
        '
        Me.chkFreelance.BackColor = System.Drawing.Color.Transparent
        Me.chkFreelance.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFreelance.Location = New System.Drawing.Point(28, 12)
        Me.chkFreelance.Name = "chkFreelance"
        Me.chkFreelance.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkFreelance.Size = New System.Drawing.Size(96, 24)
        Me.chkFreelance.TabIndex = 8
        Me.chkFreelance.Text = "Freelance"
        Me.chkFreelance.Visible = False
        '
        'cmbStart_City
        '
        Me.cmbStart_City.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmbStart_City.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStart_City.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStart_City.ForeColor = System.Drawing.Color.White
        Me.cmbStart_City.Items.AddRange(New Object() {"Boston", "Chicago", "Houston", "Los Angeles", "New York", "Philadelphia", "Phoenix", "San Diego"})
        Me.cmbStart_City.Location = New System.Drawing.Point(488, 8)
        Me.cmbStart_City.Name = "cmbStart_City"
        Me.cmbStart_City.Size = New System.Drawing.Size(256, 26)
        Me.cmbStart_City.Sorted = True
        Me.cmbStart_City.TabIndex = 2
        Me.cmbStart_City.TabStop = False
        Me.cmbStart_City.Visible = False
        '
        'picCharacter2
        '
        Me.picCharacter2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picCharacter2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCharacter2.Location = New System.Drawing.Point(248, 32)
        Me.picCharacter2.Name = "picCharacter2"
        Me.picCharacter2.Size = New System.Drawing.Size(240, 309)
        Me.picCharacter2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCharacter2.TabIndex = 82
        Me.picCharacter2.TabStop = False
        '
        'picCharacter3
        '
        Me.picCharacter3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picCharacter3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCharacter3.Location = New System.Drawing.Point(488, 32)
        Me.picCharacter3.Name = "picCharacter3"
        Me.picCharacter3.Size = New System.Drawing.Size(240, 309)
        Me.picCharacter3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCharacter3.TabIndex = 83
        Me.picCharacter3.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Character Creation"
        '
        'Panel_Newuser
        '
        Me.Panel_Newuser.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Newuser.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.lblStartingCity, Me.cmbStart_City, Me.Max_Slider, Me.Max_Back, Me.lblCurrently_Selected, Me.picCharacter1, Me.picCharacter2, Me.picCharacter3, Me.Label1})
        Me.Panel_Newuser.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Newuser.Location = New System.Drawing.Point(24, 88)
        Me.Panel_Newuser.Name = "Panel_Newuser"
        Me.Panel_Newuser.Size = New System.Drawing.Size(752, 424)
        Me.Panel_Newuser.TabIndex = 0
        '
        'lblStartingCity
        '
        Me.lblStartingCity.BackColor = System.Drawing.Color.Black
        Me.lblStartingCity.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartingCity.Location = New System.Drawing.Point(384, 8)
        Me.lblStartingCity.Name = "lblStartingCity"
        Me.lblStartingCity.Size = New System.Drawing.Size(96, 24)
        Me.lblStartingCity.TabIndex = 100
        Me.lblStartingCity.Text = "Starting City"
        Me.lblStartingCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblStartingCity.Visible = False
        '
        'lblCurrently_Selected
        '
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Black
        Me.lblCurrently_Selected.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrently_Selected.Location = New System.Drawing.Point(249, 325)
        Me.lblCurrently_Selected.Name = "lblCurrently_Selected"
        Me.lblCurrently_Selected.Size = New System.Drawing.Size(238, 16)
        Me.lblCurrently_Selected.TabIndex = 85
        Me.lblCurrently_Selected.Text = "Currently Selected"
        Me.lblCurrently_Selected.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkSkipDemo, Me.btnCreate, Me.btnCancel, Me.chkFreelance})
        Me.Panel2.Location = New System.Drawing.Point(480, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(256, 80)
        Me.Panel2.TabIndex = 91
        '
        'NewUser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel_Newuser})
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "NewUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create"
        Me.TransparencyKey = System.Drawing.Color.Lime
        Me.Panel1.ResumeLayout(False)
        Me.Panel_Newuser.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
