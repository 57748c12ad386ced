Partial Class downtown
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnInfiltrate As System.Windows.Forms.Button
    Friend WithEvents txtBuildingAuthorityETA As System.Windows.Forms.Label
    Friend WithEvents lblAuthorityETA As System.Windows.Forms.Label
    Friend WithEvents txtBuildingActiveEmployees As System.Windows.Forms.Label
    Friend WithEvents lblBuildingFloors As System.Windows.Forms.Label
    Friend WithEvents txtBuildingFloors As System.Windows.Forms.Label
    Friend WithEvents lblBuildingActiveEmployees As System.Windows.Forms.Label
    Friend WithEvents txtBuildingSecurityMeasures As System.Windows.Forms.Label
    Friend WithEvents lblBuildingSecurityMeasures As System.Windows.Forms.Label
    Friend WithEvents txtBuildingCameras As System.Windows.Forms.Label
    Friend WithEvents lblBuildingCameras As System.Windows.Forms.Label
    Friend WithEvents txtBuildingGuards As System.Windows.Forms.Label
    Friend WithEvents lblBuildingGuards As System.Windows.Forms.Label
    Friend WithEvents txtBuildingLocation As System.Windows.Forms.Label
    Friend WithEvents lblBuildingLocation As System.Windows.Forms.Label
    Friend WithEvents txtBuildingName As System.Windows.Forms.Label
    Friend WithEvents lstBuildings As System.Windows.Forms.ListBox
    Friend WithEvents txtBuildingVisitors As System.Windows.Forms.Label
    Friend WithEvents lblBuildingVisitors As System.Windows.Forms.Label
    Friend WithEvents Health_Slider_Front As System.Windows.Forms.Label
    Friend WithEvents Health_Slider_Back As System.Windows.Forms.Label
    Friend WithEvents btnAttack As System.Windows.Forms.Button
    Friend WithEvents lblCaught_Caption As System.Windows.Forms.Label
    Friend WithEvents btnSurrender As System.Windows.Forms.Button
    Friend WithEvents picCaught As System.Windows.Forms.Label
    Friend WithEvents lblAvailable_Swat As System.Windows.Forms.Label
    Friend WithEvents lblAvailable_FBI As System.Windows.Forms.Label
    Friend WithEvents lblAvailable_Officers As System.Windows.Forms.Label
    Friend WithEvents lblAvailable_Guards As System.Windows.Forms.Label
    Friend WithEvents btnExit4 As System.Windows.Forms.Button
    Friend WithEvents btnExit3 As System.Windows.Forms.Button
    Friend WithEvents btnExit2 As System.Windows.Forms.Button
    Friend WithEvents btnExit1 As System.Windows.Forms.Button
    Friend WithEvents chkFBI_Alerted As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkSwat_Alerted As System.Windows.Forms.CheckBox
    Friend WithEvents chkPolice_Alerted As System.Windows.Forms.CheckBox
    Friend WithEvents chkBuilding_Alerted As System.Windows.Forms.CheckBox
    Friend WithEvents lstWeapons As System.Windows.Forms.ComboBox

    Friend WithEvents PhreakBox As System.Windows.Forms.ContextMenu
    Friend WithEvents btnRemove_PhreakBox As System.Windows.Forms.MenuItem
    Friend WithEvents chkStatic_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlack_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkClear_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoise_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlotto_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkDark_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkDayglo_Box As System.Windows.Forms.CheckBox
    Friend WithEvents chkChrome_Box As System.Windows.Forms.CheckBox
    Friend WithEvents picChrome_Box As System.Windows.Forms.PictureBox
    Friend WithEvents picBlotto_Box As System.Windows.Forms.PictureBox
    Friend WithEvents picDark_Box As System.Windows.Forms.PictureBox
    Friend WithEvents picBlack_Box As System.Windows.Forms.PictureBox
    Friend WithEvents picStatic_Box As System.Windows.Forms.PictureBox
    Friend WithEvents picClear_Box As System.Windows.Forms.PictureBox
    Friend WithEvents picNoise_Box As System.Windows.Forms.PictureBox
    Friend WithEvents btnExit As System.Windows.Forms.Label
    Friend WithEvents pnlProfile As System.Windows.Forms.Panel
    Friend WithEvents pnlBuildings As System.Windows.Forms.Panel
    Friend WithEvents pnlCombat As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Protected WithEvents btnDufflebag As System.Windows.Forms.PictureBox
    Friend WithEvents btnTerminal As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPhreakboxes As System.Windows.Forms.Panel
    Friend WithEvents pnlExit_Methods As System.Windows.Forms.Panel
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents pnlInfiltrated As System.Windows.Forms.Panel
    Friend WithEvents picDayglo_Box As System.Windows.Forms.PictureBox
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents lblHint As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnInfiltrate = New System.Windows.Forms.Button()
        Me.lstBuildings = New System.Windows.Forms.ListBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.PhreakBox = New System.Windows.Forms.ContextMenu()
        Me.btnRemove_PhreakBox = New System.Windows.Forms.MenuItem()
        Me.picBlack_Box = New System.Windows.Forms.PictureBox()
        Me.picStatic_Box = New System.Windows.Forms.PictureBox()
        Me.picClear_Box = New System.Windows.Forms.PictureBox()
        Me.picNoise_Box = New System.Windows.Forms.PictureBox()
        Me.picDark_Box = New System.Windows.Forms.PictureBox()
        Me.picBlotto_Box = New System.Windows.Forms.PictureBox()
        Me.picDayglo_Box = New System.Windows.Forms.PictureBox()
        Me.picChrome_Box = New System.Windows.Forms.PictureBox()
        Me.chkStatic_Box = New System.Windows.Forms.CheckBox()
        Me.chkBlack_Box = New System.Windows.Forms.CheckBox()
        Me.chkClear_Box = New System.Windows.Forms.CheckBox()
        Me.chkNoise_Box = New System.Windows.Forms.CheckBox()
        Me.chkBlotto_Box = New System.Windows.Forms.CheckBox()
        Me.chkDark_Box = New System.Windows.Forms.CheckBox()
        Me.chkDayglo_Box = New System.Windows.Forms.CheckBox()
        Me.chkChrome_Box = New System.Windows.Forms.CheckBox()
        Me.txtBuildingVisitors = New System.Windows.Forms.Label()
        Me.lblBuildingVisitors = New System.Windows.Forms.Label()
        Me.txtBuildingAuthorityETA = New System.Windows.Forms.Label()
        Me.lblAuthorityETA = New System.Windows.Forms.Label()
        Me.txtBuildingActiveEmployees = New System.Windows.Forms.Label()
        Me.lblBuildingFloors = New System.Windows.Forms.Label()
        Me.txtBuildingFloors = New System.Windows.Forms.Label()
        Me.lblBuildingActiveEmployees = New System.Windows.Forms.Label()
        Me.txtBuildingSecurityMeasures = New System.Windows.Forms.Label()
        Me.lblBuildingSecurityMeasures = New System.Windows.Forms.Label()
        Me.txtBuildingCameras = New System.Windows.Forms.Label()
        Me.lblBuildingCameras = New System.Windows.Forms.Label()
        Me.txtBuildingGuards = New System.Windows.Forms.Label()
        Me.lblBuildingGuards = New System.Windows.Forms.Label()
        Me.txtBuildingLocation = New System.Windows.Forms.Label()
        Me.lblBuildingLocation = New System.Windows.Forms.Label()
        Me.txtBuildingName = New System.Windows.Forms.Label()
        Me.lstWeapons = New System.Windows.Forms.ComboBox()
        Me.Health_Slider_Front = New System.Windows.Forms.Label()
        Me.Health_Slider_Back = New System.Windows.Forms.Label()
        Me.btnAttack = New System.Windows.Forms.Button()
        Me.lblCaught_Caption = New System.Windows.Forms.Label()
        Me.btnSurrender = New System.Windows.Forms.Button()
        Me.picCaught = New System.Windows.Forms.Label()
        Me.lblAvailable_Swat = New System.Windows.Forms.Label()
        Me.lblAvailable_FBI = New System.Windows.Forms.Label()
        Me.lblAvailable_Officers = New System.Windows.Forms.Label()
        Me.lblAvailable_Guards = New System.Windows.Forms.Label()
        Me.btnExit4 = New System.Windows.Forms.Button()
        Me.btnExit3 = New System.Windows.Forms.Button()
        Me.btnExit2 = New System.Windows.Forms.Button()
        Me.btnExit1 = New System.Windows.Forms.Button()
        Me.chkFBI_Alerted = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSwat_Alerted = New System.Windows.Forms.CheckBox()
        Me.chkPolice_Alerted = New System.Windows.Forms.CheckBox()
        Me.chkBuilding_Alerted = New System.Windows.Forms.CheckBox()
        Me.btnExit = New System.Windows.Forms.Label()
        Me.pnlProfile = New System.Windows.Forms.Panel()
        Me.pnlInfiltrated = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlCombat = New System.Windows.Forms.Panel()
        Me.pnlBuildings = New System.Windows.Forms.Panel()
        Me.pnlExit_Methods = New System.Windows.Forms.Panel()
        Me.btnDufflebag = New System.Windows.Forms.PictureBox()
        Me.btnTerminal = New System.Windows.Forms.PictureBox()
        Me.pnlPhreakboxes = New System.Windows.Forms.Panel()
        Me.pnlControl = New System.Windows.Forms.Panel()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.pnlProfile.SuspendLayout()
        Me.pnlInfiltrated.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlCombat.SuspendLayout()
        Me.pnlBuildings.SuspendLayout()
        Me.pnlExit_Methods.SuspendLayout()
        Me.pnlPhreakboxes.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnInfiltrate
        '
        Me.btnInfiltrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnInfiltrate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInfiltrate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInfiltrate.ForeColor = System.Drawing.Color.White
        Me.btnInfiltrate.Location = New System.Drawing.Point(8, 8)
        Me.btnInfiltrate.Name = "btnInfiltrate"
        Me.btnInfiltrate.Size = New System.Drawing.Size(240, 24)
        Me.btnInfiltrate.TabIndex = 1
        Me.btnInfiltrate.Text = "Infiltrate"
        '
        'lstBuildings
        '
        Me.lstBuildings.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstBuildings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstBuildings.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBuildings.ForeColor = System.Drawing.Color.White
        Me.lstBuildings.ItemHeight = 16
        Me.lstBuildings.Location = New System.Drawing.Point(8, 56)
        Me.lstBuildings.Name = "lstBuildings"
        Me.lstBuildings.Size = New System.Drawing.Size(240, 242)
        Me.lstBuildings.Sorted = True
        Me.lstBuildings.TabIndex = 18
        '
        'lblCity
        '
        Me.lblCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCity.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCity.ForeColor = System.Drawing.Color.White
        Me.lblCity.Location = New System.Drawing.Point(8, 32)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(240, 24)
        Me.lblCity.TabIndex = 19
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PhreakBox
        '
        Me.PhreakBox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnRemove_PhreakBox})
        '
        'btnRemove_PhreakBox
        '
        Me.btnRemove_PhreakBox.Index = 0
        Me.btnRemove_PhreakBox.Text = "Remove Box"
        '
        'picBlack_Box
        '
        Me.picBlack_Box.BackColor = System.Drawing.Color.DimGray
        Me.picBlack_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBlack_Box.Location = New System.Drawing.Point(448, 0)
        Me.picBlack_Box.Name = "picBlack_Box"
        Me.picBlack_Box.Size = New System.Drawing.Size(60, 60)
        Me.picBlack_Box.TabIndex = 70
        Me.picBlack_Box.TabStop = False
        '
        'picStatic_Box
        '
        Me.picStatic_Box.BackColor = System.Drawing.Color.DimGray
        Me.picStatic_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picStatic_Box.Location = New System.Drawing.Point(384, 0)
        Me.picStatic_Box.Name = "picStatic_Box"
        Me.picStatic_Box.Size = New System.Drawing.Size(60, 60)
        Me.picStatic_Box.TabIndex = 69
        Me.picStatic_Box.TabStop = False
        '
        'picClear_Box
        '
        Me.picClear_Box.BackColor = System.Drawing.Color.DimGray
        Me.picClear_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picClear_Box.Location = New System.Drawing.Point(320, 0)
        Me.picClear_Box.Name = "picClear_Box"
        Me.picClear_Box.Size = New System.Drawing.Size(60, 60)
        Me.picClear_Box.TabIndex = 68
        Me.picClear_Box.TabStop = False
        '
        'picNoise_Box
        '
        Me.picNoise_Box.BackColor = System.Drawing.Color.DimGray
        Me.picNoise_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picNoise_Box.Location = New System.Drawing.Point(256, 0)
        Me.picNoise_Box.Name = "picNoise_Box"
        Me.picNoise_Box.Size = New System.Drawing.Size(60, 60)
        Me.picNoise_Box.TabIndex = 67
        Me.picNoise_Box.TabStop = False
        '
        'picDark_Box
        '
        Me.picDark_Box.BackColor = System.Drawing.Color.DimGray
        Me.picDark_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picDark_Box.Location = New System.Drawing.Point(192, 0)
        Me.picDark_Box.Name = "picDark_Box"
        Me.picDark_Box.Size = New System.Drawing.Size(60, 60)
        Me.picDark_Box.TabIndex = 66
        Me.picDark_Box.TabStop = False
        '
        'picBlotto_Box
        '
        Me.picBlotto_Box.BackColor = System.Drawing.Color.DimGray
        Me.picBlotto_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBlotto_Box.Location = New System.Drawing.Point(128, 0)
        Me.picBlotto_Box.Name = "picBlotto_Box"
        Me.picBlotto_Box.Size = New System.Drawing.Size(60, 60)
        Me.picBlotto_Box.TabIndex = 65
        Me.picBlotto_Box.TabStop = False
        '
        'picDayglo_Box
        '
        Me.picDayglo_Box.BackColor = System.Drawing.Color.DimGray
        Me.picDayglo_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picDayglo_Box.Location = New System.Drawing.Point(64, 0)
        Me.picDayglo_Box.Name = "picDayglo_Box"
        Me.picDayglo_Box.Size = New System.Drawing.Size(60, 60)
        Me.picDayglo_Box.TabIndex = 64
        Me.picDayglo_Box.TabStop = False
        '
        'picChrome_Box
        '
        Me.picChrome_Box.BackColor = System.Drawing.Color.DimGray
        Me.picChrome_Box.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picChrome_Box.Name = "picChrome_Box"
        Me.picChrome_Box.Size = New System.Drawing.Size(60, 60)
        Me.picChrome_Box.TabIndex = 63
        Me.picChrome_Box.TabStop = False
        '
        'chkStatic_Box
        '
        Me.chkStatic_Box.AutoCheck = False
        Me.chkStatic_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStatic_Box.ForeColor = System.Drawing.Color.White
        Me.chkStatic_Box.Location = New System.Drawing.Point(936, 472)
        Me.chkStatic_Box.Name = "chkStatic_Box"
        Me.chkStatic_Box.Size = New System.Drawing.Size(88, 24)
        Me.chkStatic_Box.TabIndex = 62
        Me.chkStatic_Box.Text = "Fire Alarms Engaged"
        Me.chkStatic_Box.Visible = False
        '
        'chkBlack_Box
        '
        Me.chkBlack_Box.AutoCheck = False
        Me.chkBlack_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlack_Box.ForeColor = System.Drawing.Color.White
        Me.chkBlack_Box.Location = New System.Drawing.Point(936, 496)
        Me.chkBlack_Box.Name = "chkBlack_Box"
        Me.chkBlack_Box.Size = New System.Drawing.Size(88, 24)
        Me.chkBlack_Box.TabIndex = 61
        Me.chkBlack_Box.Text = "Security Cameras Down"
        Me.chkBlack_Box.Visible = False
        '
        'chkClear_Box
        '
        Me.chkClear_Box.AutoCheck = False
        Me.chkClear_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClear_Box.ForeColor = System.Drawing.Color.White
        Me.chkClear_Box.Location = New System.Drawing.Point(936, 448)
        Me.chkClear_Box.Name = "chkClear_Box"
        Me.chkClear_Box.Size = New System.Drawing.Size(88, 24)
        Me.chkClear_Box.TabIndex = 60
        Me.chkClear_Box.Text = "Automatic Doors Locked"
        Me.chkClear_Box.Visible = False
        '
        'chkNoise_Box
        '
        Me.chkNoise_Box.AutoCheck = False
        Me.chkNoise_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoise_Box.ForeColor = System.Drawing.Color.White
        Me.chkNoise_Box.Location = New System.Drawing.Point(936, 424)
        Me.chkNoise_Box.Name = "chkNoise_Box"
        Me.chkNoise_Box.Size = New System.Drawing.Size(88, 24)
        Me.chkNoise_Box.TabIndex = 59
        Me.chkNoise_Box.Text = "Radio Blackout"
        Me.chkNoise_Box.Visible = False
        '
        'chkBlotto_Box
        '
        Me.chkBlotto_Box.AutoCheck = False
        Me.chkBlotto_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlotto_Box.ForeColor = System.Drawing.Color.White
        Me.chkBlotto_Box.Location = New System.Drawing.Point(832, 472)
        Me.chkBlotto_Box.Name = "chkBlotto_Box"
        Me.chkBlotto_Box.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkBlotto_Box.Size = New System.Drawing.Size(96, 24)
        Me.chkBlotto_Box.TabIndex = 58
        Me.chkBlotto_Box.Text = "Phones Disconnected"
        Me.chkBlotto_Box.Visible = False
        '
        'chkDark_Box
        '
        Me.chkDark_Box.AutoCheck = False
        Me.chkDark_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDark_Box.ForeColor = System.Drawing.Color.White
        Me.chkDark_Box.Location = New System.Drawing.Point(832, 496)
        Me.chkDark_Box.Name = "chkDark_Box"
        Me.chkDark_Box.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDark_Box.Size = New System.Drawing.Size(96, 24)
        Me.chkDark_Box.TabIndex = 57
        Me.chkDark_Box.Text = "Elevators Down"
        Me.chkDark_Box.Visible = False
        '
        'chkDayglo_Box
        '
        Me.chkDayglo_Box.AutoCheck = False
        Me.chkDayglo_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayglo_Box.ForeColor = System.Drawing.Color.White
        Me.chkDayglo_Box.Location = New System.Drawing.Point(832, 448)
        Me.chkDayglo_Box.Name = "chkDayglo_Box"
        Me.chkDayglo_Box.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDayglo_Box.Size = New System.Drawing.Size(96, 24)
        Me.chkDayglo_Box.TabIndex = 56
        Me.chkDayglo_Box.Text = "Power Grid Failure"
        Me.chkDayglo_Box.Visible = False
        '
        'chkChrome_Box
        '
        Me.chkChrome_Box.AutoCheck = False
        Me.chkChrome_Box.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChrome_Box.ForeColor = System.Drawing.Color.White
        Me.chkChrome_Box.Location = New System.Drawing.Point(832, 424)
        Me.chkChrome_Box.Name = "chkChrome_Box"
        Me.chkChrome_Box.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkChrome_Box.Size = New System.Drawing.Size(96, 24)
        Me.chkChrome_Box.TabIndex = 55
        Me.chkChrome_Box.Text = "Traffic Lights Altered"
        Me.chkChrome_Box.Visible = False
        '
        'txtBuildingVisitors
        '
        Me.txtBuildingVisitors.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingVisitors.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingVisitors.ForeColor = System.Drawing.Color.White
        Me.txtBuildingVisitors.Location = New System.Drawing.Point(148, 240)
        Me.txtBuildingVisitors.Name = "txtBuildingVisitors"
        Me.txtBuildingVisitors.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingVisitors.TabIndex = 35
        Me.txtBuildingVisitors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingVisitors
        '
        Me.lblBuildingVisitors.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingVisitors.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingVisitors.ForeColor = System.Drawing.Color.White
        Me.lblBuildingVisitors.Location = New System.Drawing.Point(4, 240)
        Me.lblBuildingVisitors.Name = "lblBuildingVisitors"
        Me.lblBuildingVisitors.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingVisitors.TabIndex = 34
        Me.lblBuildingVisitors.Text = "Visitors"
        Me.lblBuildingVisitors.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingAuthorityETA
        '
        Me.txtBuildingAuthorityETA.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingAuthorityETA.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingAuthorityETA.ForeColor = System.Drawing.Color.White
        Me.txtBuildingAuthorityETA.Location = New System.Drawing.Point(148, 272)
        Me.txtBuildingAuthorityETA.Name = "txtBuildingAuthorityETA"
        Me.txtBuildingAuthorityETA.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingAuthorityETA.TabIndex = 33
        Me.txtBuildingAuthorityETA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuthorityETA
        '
        Me.lblAuthorityETA.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAuthorityETA.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuthorityETA.ForeColor = System.Drawing.Color.White
        Me.lblAuthorityETA.Location = New System.Drawing.Point(4, 272)
        Me.lblAuthorityETA.Name = "lblAuthorityETA"
        Me.lblAuthorityETA.Size = New System.Drawing.Size(136, 19)
        Me.lblAuthorityETA.TabIndex = 32
        Me.lblAuthorityETA.Text = "Authority ETA"
        Me.lblAuthorityETA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingActiveEmployees
        '
        Me.txtBuildingActiveEmployees.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingActiveEmployees.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingActiveEmployees.ForeColor = System.Drawing.Color.White
        Me.txtBuildingActiveEmployees.Location = New System.Drawing.Point(148, 208)
        Me.txtBuildingActiveEmployees.Name = "txtBuildingActiveEmployees"
        Me.txtBuildingActiveEmployees.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingActiveEmployees.TabIndex = 31
        Me.txtBuildingActiveEmployees.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingFloors
        '
        Me.lblBuildingFloors.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingFloors.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingFloors.ForeColor = System.Drawing.Color.White
        Me.lblBuildingFloors.Location = New System.Drawing.Point(4, 80)
        Me.lblBuildingFloors.Name = "lblBuildingFloors"
        Me.lblBuildingFloors.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingFloors.TabIndex = 30
        Me.lblBuildingFloors.Text = "Total Floors"
        Me.lblBuildingFloors.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingFloors
        '
        Me.txtBuildingFloors.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingFloors.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingFloors.ForeColor = System.Drawing.Color.White
        Me.txtBuildingFloors.Location = New System.Drawing.Point(148, 80)
        Me.txtBuildingFloors.Name = "txtBuildingFloors"
        Me.txtBuildingFloors.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingFloors.TabIndex = 29
        Me.txtBuildingFloors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingActiveEmployees
        '
        Me.lblBuildingActiveEmployees.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingActiveEmployees.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingActiveEmployees.ForeColor = System.Drawing.Color.White
        Me.lblBuildingActiveEmployees.Location = New System.Drawing.Point(4, 208)
        Me.lblBuildingActiveEmployees.Name = "lblBuildingActiveEmployees"
        Me.lblBuildingActiveEmployees.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingActiveEmployees.TabIndex = 28
        Me.lblBuildingActiveEmployees.Text = "Active Employees"
        Me.lblBuildingActiveEmployees.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingSecurityMeasures
        '
        Me.txtBuildingSecurityMeasures.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingSecurityMeasures.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingSecurityMeasures.ForeColor = System.Drawing.Color.White
        Me.txtBuildingSecurityMeasures.Location = New System.Drawing.Point(148, 176)
        Me.txtBuildingSecurityMeasures.Name = "txtBuildingSecurityMeasures"
        Me.txtBuildingSecurityMeasures.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingSecurityMeasures.TabIndex = 27
        Me.txtBuildingSecurityMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingSecurityMeasures
        '
        Me.lblBuildingSecurityMeasures.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingSecurityMeasures.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingSecurityMeasures.ForeColor = System.Drawing.Color.White
        Me.lblBuildingSecurityMeasures.Location = New System.Drawing.Point(4, 176)
        Me.lblBuildingSecurityMeasures.Name = "lblBuildingSecurityMeasures"
        Me.lblBuildingSecurityMeasures.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingSecurityMeasures.TabIndex = 26
        Me.lblBuildingSecurityMeasures.Text = "Security Measures"
        Me.lblBuildingSecurityMeasures.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingCameras
        '
        Me.txtBuildingCameras.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingCameras.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingCameras.ForeColor = System.Drawing.Color.White
        Me.txtBuildingCameras.Location = New System.Drawing.Point(148, 144)
        Me.txtBuildingCameras.Name = "txtBuildingCameras"
        Me.txtBuildingCameras.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingCameras.TabIndex = 25
        Me.txtBuildingCameras.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingCameras
        '
        Me.lblBuildingCameras.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingCameras.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingCameras.ForeColor = System.Drawing.Color.White
        Me.lblBuildingCameras.Location = New System.Drawing.Point(4, 144)
        Me.lblBuildingCameras.Name = "lblBuildingCameras"
        Me.lblBuildingCameras.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingCameras.TabIndex = 24
        Me.lblBuildingCameras.Text = "Total Cameras"
        Me.lblBuildingCameras.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingGuards
        '
        Me.txtBuildingGuards.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingGuards.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingGuards.ForeColor = System.Drawing.Color.White
        Me.txtBuildingGuards.Location = New System.Drawing.Point(148, 112)
        Me.txtBuildingGuards.Name = "txtBuildingGuards"
        Me.txtBuildingGuards.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingGuards.TabIndex = 23
        Me.txtBuildingGuards.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingGuards
        '
        Me.lblBuildingGuards.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingGuards.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingGuards.ForeColor = System.Drawing.Color.White
        Me.lblBuildingGuards.Location = New System.Drawing.Point(4, 112)
        Me.lblBuildingGuards.Name = "lblBuildingGuards"
        Me.lblBuildingGuards.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingGuards.TabIndex = 22
        Me.lblBuildingGuards.Text = "Total Guards"
        Me.lblBuildingGuards.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingLocation
        '
        Me.txtBuildingLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingLocation.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingLocation.ForeColor = System.Drawing.Color.White
        Me.txtBuildingLocation.Location = New System.Drawing.Point(148, 48)
        Me.txtBuildingLocation.Name = "txtBuildingLocation"
        Me.txtBuildingLocation.Size = New System.Drawing.Size(148, 23)
        Me.txtBuildingLocation.TabIndex = 21
        Me.txtBuildingLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuildingLocation
        '
        Me.lblBuildingLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBuildingLocation.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBuildingLocation.ForeColor = System.Drawing.Color.White
        Me.lblBuildingLocation.Location = New System.Drawing.Point(4, 48)
        Me.lblBuildingLocation.Name = "lblBuildingLocation"
        Me.lblBuildingLocation.Size = New System.Drawing.Size(136, 19)
        Me.lblBuildingLocation.TabIndex = 20
        Me.lblBuildingLocation.Text = "Location"
        Me.lblBuildingLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildingName
        '
        Me.txtBuildingName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBuildingName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBuildingName.ForeColor = System.Drawing.Color.White
        Me.txtBuildingName.Location = New System.Drawing.Point(3, 16)
        Me.txtBuildingName.Name = "txtBuildingName"
        Me.txtBuildingName.Size = New System.Drawing.Size(294, 23)
        Me.txtBuildingName.TabIndex = 19
        Me.txtBuildingName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstWeapons
        '
        Me.lstWeapons.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstWeapons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstWeapons.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstWeapons.ForeColor = System.Drawing.Color.White
        Me.lstWeapons.Location = New System.Drawing.Point(184, 8)
        Me.lstWeapons.Name = "lstWeapons"
        Me.lstWeapons.Size = New System.Drawing.Size(272, 24)
        Me.lstWeapons.Sorted = True
        Me.lstWeapons.TabIndex = 70
        '
        'Health_Slider_Front
        '
        Me.Health_Slider_Front.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Health_Slider_Front.ForeColor = System.Drawing.Color.Black
        Me.Health_Slider_Front.Location = New System.Drawing.Point(440, 24)
        Me.Health_Slider_Front.Name = "Health_Slider_Front"
        Me.Health_Slider_Front.Size = New System.Drawing.Size(16, 0)
        Me.Health_Slider_Front.TabIndex = 68
        Me.Health_Slider_Front.Text = "HEALTH"
        Me.Health_Slider_Front.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Health_Slider_Back
        '
        Me.Health_Slider_Back.BackColor = System.Drawing.Color.DodgerBlue
        Me.Health_Slider_Back.Location = New System.Drawing.Point(440, 32)
        Me.Health_Slider_Back.Name = "Health_Slider_Back"
        Me.Health_Slider_Back.Size = New System.Drawing.Size(16, 208)
        Me.Health_Slider_Back.TabIndex = 69
        Me.Health_Slider_Back.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAttack
        '
        Me.btnAttack.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAttack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttack.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAttack.ForeColor = System.Drawing.Color.White
        Me.btnAttack.Location = New System.Drawing.Point(8, 8)
        Me.btnAttack.Name = "btnAttack"
        Me.btnAttack.Size = New System.Drawing.Size(80, 22)
        Me.btnAttack.TabIndex = 67
        Me.btnAttack.Text = "Attack"
        '
        'lblCaught_Caption
        '
        Me.lblCaught_Caption.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCaught_Caption.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaught_Caption.ForeColor = System.Drawing.Color.White
        Me.lblCaught_Caption.Location = New System.Drawing.Point(8, 32)
        Me.lblCaught_Caption.Name = "lblCaught_Caption"
        Me.lblCaught_Caption.Size = New System.Drawing.Size(440, 24)
        Me.lblCaught_Caption.TabIndex = 66
        Me.lblCaught_Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSurrender
        '
        Me.btnSurrender.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSurrender.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSurrender.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSurrender.ForeColor = System.Drawing.Color.White
        Me.btnSurrender.Location = New System.Drawing.Point(88, 8)
        Me.btnSurrender.Name = "btnSurrender"
        Me.btnSurrender.Size = New System.Drawing.Size(96, 22)
        Me.btnSurrender.TabIndex = 65
        Me.btnSurrender.Text = "Surrender"
        '
        'picCaught
        '
        Me.picCaught.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.picCaught.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCaught.ForeColor = System.Drawing.Color.White
        Me.picCaught.Location = New System.Drawing.Point(8, 56)
        Me.picCaught.Name = "picCaught"
        Me.picCaught.Size = New System.Drawing.Size(448, 184)
        Me.picCaught.TabIndex = 64
        Me.picCaught.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAvailable_Swat
        '
        Me.lblAvailable_Swat.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAvailable_Swat.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailable_Swat.ForeColor = System.Drawing.Color.White
        Me.lblAvailable_Swat.Location = New System.Drawing.Point(0, 224)
        Me.lblAvailable_Swat.Name = "lblAvailable_Swat"
        Me.lblAvailable_Swat.Size = New System.Drawing.Size(240, 16)
        Me.lblAvailable_Swat.TabIndex = 63
        Me.lblAvailable_Swat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvailable_FBI
        '
        Me.lblAvailable_FBI.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAvailable_FBI.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailable_FBI.ForeColor = System.Drawing.Color.White
        Me.lblAvailable_FBI.Location = New System.Drawing.Point(0, 200)
        Me.lblAvailable_FBI.Name = "lblAvailable_FBI"
        Me.lblAvailable_FBI.Size = New System.Drawing.Size(240, 16)
        Me.lblAvailable_FBI.TabIndex = 62
        Me.lblAvailable_FBI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvailable_Officers
        '
        Me.lblAvailable_Officers.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAvailable_Officers.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailable_Officers.ForeColor = System.Drawing.Color.White
        Me.lblAvailable_Officers.Location = New System.Drawing.Point(0, 176)
        Me.lblAvailable_Officers.Name = "lblAvailable_Officers"
        Me.lblAvailable_Officers.Size = New System.Drawing.Size(240, 16)
        Me.lblAvailable_Officers.TabIndex = 61
        Me.lblAvailable_Officers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvailable_Guards
        '
        Me.lblAvailable_Guards.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAvailable_Guards.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailable_Guards.ForeColor = System.Drawing.Color.White
        Me.lblAvailable_Guards.Location = New System.Drawing.Point(0, 152)
        Me.lblAvailable_Guards.Name = "lblAvailable_Guards"
        Me.lblAvailable_Guards.Size = New System.Drawing.Size(240, 16)
        Me.lblAvailable_Guards.TabIndex = 60
        Me.lblAvailable_Guards.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExit4
        '
        Me.btnExit4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnExit4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit4.ForeColor = System.Drawing.Color.White
        Me.btnExit4.Location = New System.Drawing.Point(256, 25)
        Me.btnExit4.Name = "btnExit4"
        Me.btnExit4.Size = New System.Drawing.Size(232, 22)
        Me.btnExit4.TabIndex = 59
        Me.btnExit4.Text = "Use Underground Tunels"
        Me.btnExit4.Visible = False
        '
        'btnExit3
        '
        Me.btnExit3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnExit3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit3.ForeColor = System.Drawing.Color.White
        Me.btnExit3.Location = New System.Drawing.Point(256, 1)
        Me.btnExit3.Name = "btnExit3"
        Me.btnExit3.Size = New System.Drawing.Size(232, 22)
        Me.btnExit3.TabIndex = 58
        Me.btnExit3.Text = "Steal a Parking Garage Car"
        Me.btnExit3.Visible = False
        '
        'btnExit2
        '
        Me.btnExit2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnExit2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit2.ForeColor = System.Drawing.Color.White
        Me.btnExit2.Location = New System.Drawing.Point(16, 25)
        Me.btnExit2.Name = "btnExit2"
        Me.btnExit2.Size = New System.Drawing.Size(232, 22)
        Me.btnExit2.TabIndex = 57
        Me.btnExit2.Text = "Jump From Second Floor"
        Me.btnExit2.Visible = False
        '
        'btnExit1
        '
        Me.btnExit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnExit1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit1.ForeColor = System.Drawing.Color.White
        Me.btnExit1.Location = New System.Drawing.Point(16, 1)
        Me.btnExit1.Name = "btnExit1"
        Me.btnExit1.Size = New System.Drawing.Size(232, 22)
        Me.btnExit1.TabIndex = 56
        Me.btnExit1.Text = "Walk out the Front Door"
        Me.btnExit1.Visible = False
        '
        'chkFBI_Alerted
        '
        Me.chkFBI_Alerted.AutoCheck = False
        Me.chkFBI_Alerted.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkFBI_Alerted.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFBI_Alerted.ForeColor = System.Drawing.Color.White
        Me.chkFBI_Alerted.Location = New System.Drawing.Point(0, 88)
        Me.chkFBI_Alerted.Name = "chkFBI_Alerted"
        Me.chkFBI_Alerted.Size = New System.Drawing.Size(240, 24)
        Me.chkFBI_Alerted.TabIndex = 54
        Me.chkFBI_Alerted.Text = "FBI Agents on Duty"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 16)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Alert Status"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSwat_Alerted
        '
        Me.chkSwat_Alerted.AutoCheck = False
        Me.chkSwat_Alerted.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkSwat_Alerted.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSwat_Alerted.ForeColor = System.Drawing.Color.White
        Me.chkSwat_Alerted.Location = New System.Drawing.Point(0, 120)
        Me.chkSwat_Alerted.Name = "chkSwat_Alerted"
        Me.chkSwat_Alerted.Size = New System.Drawing.Size(240, 24)
        Me.chkSwat_Alerted.TabIndex = 52
        Me.chkSwat_Alerted.Text = "Swat Team Called In"
        '
        'chkPolice_Alerted
        '
        Me.chkPolice_Alerted.AutoCheck = False
        Me.chkPolice_Alerted.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkPolice_Alerted.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPolice_Alerted.ForeColor = System.Drawing.Color.White
        Me.chkPolice_Alerted.Location = New System.Drawing.Point(0, 56)
        Me.chkPolice_Alerted.Name = "chkPolice_Alerted"
        Me.chkPolice_Alerted.Size = New System.Drawing.Size(240, 24)
        Me.chkPolice_Alerted.TabIndex = 51
        Me.chkPolice_Alerted.Text = "Local Police Notified"
        '
        'chkBuilding_Alerted
        '
        Me.chkBuilding_Alerted.AutoCheck = False
        Me.chkBuilding_Alerted.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkBuilding_Alerted.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBuilding_Alerted.ForeColor = System.Drawing.Color.White
        Me.chkBuilding_Alerted.Location = New System.Drawing.Point(0, 24)
        Me.chkBuilding_Alerted.Name = "chkBuilding_Alerted"
        Me.chkBuilding_Alerted.Size = New System.Drawing.Size(240, 24)
        Me.chkBuilding_Alerted.TabIndex = 50
        Me.chkBuilding_Alerted.Text = "Building Security Alerted"
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.Transparent
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(216, 24)
        Me.btnExit.TabIndex = 23
        Me.btnExit.Text = "< Back to Apartment"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlProfile
        '
        Me.pnlProfile.BackColor = System.Drawing.Color.Transparent
        Me.pnlProfile.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblBuildingActiveEmployees, Me.lblAuthorityETA, Me.txtBuildingActiveEmployees, Me.lblBuildingFloors, Me.txtBuildingFloors, Me.txtBuildingSecurityMeasures, Me.lblBuildingSecurityMeasures, Me.txtBuildingCameras, Me.lblBuildingCameras, Me.txtBuildingGuards, Me.lblBuildingGuards, Me.txtBuildingLocation, Me.lblBuildingLocation, Me.txtBuildingName, Me.txtBuildingVisitors, Me.lblBuildingVisitors, Me.txtBuildingAuthorityETA})
        Me.pnlProfile.Location = New System.Drawing.Point(8, 24)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(304, 304)
        Me.pnlProfile.TabIndex = 24
        '
        'pnlInfiltrated
        '
        Me.pnlInfiltrated.BackColor = System.Drawing.Color.Transparent
        Me.pnlInfiltrated.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel2, Me.pnlCombat})
        Me.pnlInfiltrated.Name = "pnlInfiltrated"
        Me.pnlInfiltrated.Size = New System.Drawing.Size(800, 24)
        Me.pnlInfiltrated.TabIndex = 25
        Me.pnlInfiltrated.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblAvailable_Guards, Me.chkBuilding_Alerted, Me.lblAvailable_FBI, Me.chkFBI_Alerted, Me.Label4, Me.lblAvailable_Officers, Me.chkSwat_Alerted, Me.chkPolice_Alerted, Me.lblAvailable_Swat})
        Me.Panel2.Location = New System.Drawing.Point(32, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 240)
        Me.Panel2.TabIndex = 72
        '
        'pnlCombat
        '
        Me.pnlCombat.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstWeapons, Me.Health_Slider_Front, Me.Health_Slider_Back, Me.picCaught, Me.btnAttack, Me.lblCaught_Caption, Me.btnSurrender})
        Me.pnlCombat.Enabled = False
        Me.pnlCombat.Location = New System.Drawing.Point(312, 48)
        Me.pnlCombat.Name = "pnlCombat"
        Me.pnlCombat.Size = New System.Drawing.Size(464, 248)
        Me.pnlCombat.TabIndex = 71
        '
        'pnlBuildings
        '
        Me.pnlBuildings.BackColor = System.Drawing.Color.Transparent
        Me.pnlBuildings.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnInfiltrate, Me.lblCity, Me.lstBuildings})
        Me.pnlBuildings.Location = New System.Drawing.Point(528, 24)
        Me.pnlBuildings.Name = "pnlBuildings"
        Me.pnlBuildings.Size = New System.Drawing.Size(256, 304)
        Me.pnlBuildings.TabIndex = 51
        '
        'pnlExit_Methods
        '
        Me.pnlExit_Methods.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.pnlExit_Methods.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnExit2, Me.btnExit1, Me.btnExit3, Me.btnExit4})
        Me.pnlExit_Methods.Location = New System.Drawing.Point(288, 30)
        Me.pnlExit_Methods.Name = "pnlExit_Methods"
        Me.pnlExit_Methods.Size = New System.Drawing.Size(504, 48)
        Me.pnlExit_Methods.TabIndex = 20
        Me.pnlExit_Methods.Visible = False
        '
        'btnDufflebag
        '
        Me.btnDufflebag.Location = New System.Drawing.Point(8, 33)
        Me.btnDufflebag.Name = "btnDufflebag"
        Me.btnDufflebag.Size = New System.Drawing.Size(134, 105)
        Me.btnDufflebag.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnDufflebag.TabIndex = 71
        Me.btnDufflebag.TabStop = False
        '
        'btnTerminal
        '
        Me.btnTerminal.Location = New System.Drawing.Point(144, 33)
        Me.btnTerminal.Name = "btnTerminal"
        Me.btnTerminal.Size = New System.Drawing.Size(134, 105)
        Me.btnTerminal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnTerminal.TabIndex = 72
        Me.btnTerminal.TabStop = False
        Me.btnTerminal.Visible = False
        '
        'pnlPhreakboxes
        '
        Me.pnlPhreakboxes.BackColor = System.Drawing.Color.Transparent
        Me.pnlPhreakboxes.Controls.AddRange(New System.Windows.Forms.Control() {Me.picNoise_Box, Me.picDark_Box, Me.picBlotto_Box, Me.picDayglo_Box, Me.picChrome_Box, Me.picBlack_Box, Me.picStatic_Box, Me.picClear_Box})
        Me.pnlPhreakboxes.Location = New System.Drawing.Point(288, 81)
        Me.pnlPhreakboxes.Name = "pnlPhreakboxes"
        Me.pnlPhreakboxes.Size = New System.Drawing.Size(512, 64)
        Me.pnlPhreakboxes.TabIndex = 73
        Me.pnlPhreakboxes.Visible = False
        '
        'pnlControl
        '
        Me.pnlControl.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHint, Me.btnDufflebag, Me.btnTerminal, Me.pnlPhreakboxes, Me.pnlExit_Methods})
        Me.pnlControl.Location = New System.Drawing.Point(0, 453)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(800, 152)
        Me.pnlControl.TabIndex = 74
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Transparent
        Me.lblHint.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHint.ForeColor = System.Drawing.Color.White
        Me.lblHint.Location = New System.Drawing.Point(296, 8)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(496, 16)
        Me.lblHint.TabIndex = 74
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'downtown
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlControl, Me.pnlInfiltrated, Me.pnlBuildings, Me.btnExit, Me.pnlProfile, Me.chkChrome_Box, Me.chkBlotto_Box, Me.chkDark_Box, Me.chkDayglo_Box, Me.chkClear_Box, Me.chkNoise_Box, Me.chkStatic_Box, Me.chkBlack_Box})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "downtown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "NorlaLor"
        Me.pnlProfile.ResumeLayout(False)
        Me.pnlInfiltrated.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlCombat.ResumeLayout(False)
        Me.pnlBuildings.ResumeLayout(False)
        Me.pnlExit_Methods.ResumeLayout(False)
        Me.pnlPhreakboxes.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
