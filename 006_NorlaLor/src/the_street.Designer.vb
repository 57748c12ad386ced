<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class the_street
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnEXIT As System.Windows.Forms.Label
    Friend WithEvents lblStreetTitle As System.Windows.Forms.Label
    Friend WithEvents lstComputers As System.Windows.Forms.ListBox
    Friend WithEvents lstMissions As System.Windows.Forms.ListBox
    Friend WithEvents lstHardware As System.Windows.Forms.ListBox
    Friend WithEvents lblShop_Mode As System.Windows.Forms.Label
    Protected WithEvents btnDuffle_Bag As System.Windows.Forms.Label
    Protected WithEvents btnPurchase As System.Windows.Forms.Label
    Friend WithEvents btnLeave_Shop As System.Windows.Forms.Label
    Friend WithEvents lblDealers_Name As System.Windows.Forms.Label
    Friend WithEvents picPerson As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Mode As System.Windows.Forms.Panel
    Friend WithEvents Panel_Options As System.Windows.Forms.Panel
    Friend WithEvents Panel_View_Items As System.Windows.Forms.Panel
    Friend WithEvents picItem4 As System.Windows.Forms.PictureBox
    Friend WithEvents picItem3 As System.Windows.Forms.PictureBox
    Friend WithEvents picItem2 As System.Windows.Forms.PictureBox
    Friend WithEvents picItem1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtItem_Description As System.Windows.Forms.TextBox
    Friend WithEvents lblItem_Price As System.Windows.Forms.Label
    Friend WithEvents picTech_Express As System.Windows.Forms.PictureBox
    Friend WithEvents picDowntown As System.Windows.Forms.PictureBox
    Friend WithEvents picUnderground As System.Windows.Forms.PictureBox
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lstAgent_Missions As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblLoyalty As System.Windows.Forms.Label
    Friend WithEvents lblTarget_Server As System.Windows.Forms.Label
    Friend WithEvents lblMission_Deadline As System.Windows.Forms.Label
    Friend WithEvents lblCompany_Trust As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlMission As System.Windows.Forms.Panel
    Friend WithEvents blank_lbl As System.Windows.Forms.Label
    Friend WithEvents lblMission_Pays As System.Windows.Forms.Label
    Friend WithEvents lblDifficulty As System.Windows.Forms.Label
    Protected WithEvents btnAccept_Mission As System.Windows.Forms.Label
    Friend WithEvents btnFunder As System.Windows.Forms.Button
    Friend WithEvents btnTarget As System.Windows.Forms.Button
    Friend WithEvents pnlCorporate_Info As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Chart As System.Windows.Forms.PictureBox
    Friend WithEvents lblCompany_Name As System.Windows.Forms.Label
    Friend WithEvents lblRep_Agent As System.Windows.Forms.Label
    Friend WithEvents lblMarket_Sector As System.Windows.Forms.Label
    Friend WithEvents lblMarket_Capital As System.Windows.Forms.Label
    Friend WithEvents lblServer1 As System.Windows.Forms.Label
    Friend WithEvents lblServer2 As System.Windows.Forms.Label
    Friend WithEvents lblServer3 As System.Windows.Forms.Label
    Friend WithEvents lblServer4 As System.Windows.Forms.Label
    Friend WithEvents lblChart As System.Windows.Forms.Label
    Friend WithEvents lblFunder_Affiliation As System.Windows.Forms.Label
    Friend WithEvents lblTarget_Affiliation As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnEXIT = New System.Windows.Forms.Label()
        Me.lblStreetTitle = New System.Windows.Forms.Label()
        Me.lstComputers = New System.Windows.Forms.ListBox()
        Me.lstMissions = New System.Windows.Forms.ListBox()
        Me.lstHardware = New System.Windows.Forms.ListBox()
        Me.Panel_Mode = New System.Windows.Forms.Panel()
        Me.picUnderground = New System.Windows.Forms.PictureBox()
        Me.picDowntown = New System.Windows.Forms.PictureBox()
        Me.picTech_Express = New System.Windows.Forms.PictureBox()
        Me.Panel_View_Items = New System.Windows.Forms.Panel()
        Me.picItem4 = New System.Windows.Forms.PictureBox()
        Me.picItem3 = New System.Windows.Forms.PictureBox()
        Me.picItem2 = New System.Windows.Forms.PictureBox()
        Me.picItem1 = New System.Windows.Forms.PictureBox()
        Me.txtItem_Description = New System.Windows.Forms.TextBox()
        Me.lblItem_Price = New System.Windows.Forms.Label()
        Me.lblShop_Mode = New System.Windows.Forms.Label()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.Panel_Options = New System.Windows.Forms.Panel()
        Me.btnAccept_Mission = New System.Windows.Forms.Label()
        Me.btnDuffle_Bag = New System.Windows.Forms.Label()
        Me.btnPurchase = New System.Windows.Forms.Label()
        Me.btnLeave_Shop = New System.Windows.Forms.Label()
        Me.lblDealers_Name = New System.Windows.Forms.Label()
        Me.picPerson = New System.Windows.Forms.PictureBox()
        Me.pnlMission = New System.Windows.Forms.Panel()
        Me.pnlCorporate_Info = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTarget_Affiliation = New System.Windows.Forms.Label()
        Me.lblFunder_Affiliation = New System.Windows.Forms.Label()
        Me.lblChart = New System.Windows.Forms.Label()
        Me.Chart = New System.Windows.Forms.PictureBox()
        Me.lblServer3 = New System.Windows.Forms.Label()
        Me.lblServer4 = New System.Windows.Forms.Label()
        Me.lblServer1 = New System.Windows.Forms.Label()
        Me.lblServer2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblMarket_Capital = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblMarket_Sector = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblRep_Agent = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblCompany_Name = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnTarget = New System.Windows.Forms.Button()
        Me.btnFunder = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDifficulty = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCompany_Trust = New System.Windows.Forms.Label()
        Me.lblMission_Pays = New System.Windows.Forms.Label()
        Me.lblMission_Deadline = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTarget_Server = New System.Windows.Forms.Label()
        Me.lstAgent_Missions = New System.Windows.Forms.ListBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.blank_lbl = New System.Windows.Forms.Label()
        Me.lblLoyalty = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.TextBox()
        Me.Panel_Mode.SuspendLayout()
        Me.Panel_View_Items.SuspendLayout()
        Me.Panel_Options.SuspendLayout()
        Me.pnlMission.SuspendLayout()
        Me.pnlCorporate_Info.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEXIT
        '
        Me.btnEXIT.BackColor = System.Drawing.Color.Transparent
        Me.btnEXIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXIT.Location = New System.Drawing.Point(632, 0)
        Me.btnEXIT.Name = "btnEXIT"
        Me.btnEXIT.Size = New System.Drawing.Size(168, 24)
        Me.btnEXIT.TabIndex = 0
        Me.btnEXIT.Text = "Leave the Streets >"
        Me.btnEXIT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStreetTitle
        '
        Me.lblStreetTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblStreetTitle.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStreetTitle.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblStreetTitle.Name = "lblStreetTitle"
        Me.lblStreetTitle.Size = New System.Drawing.Size(560, 32)
        Me.lblStreetTitle.TabIndex = 1
        '
        'lstComputers
        '
        Me.lstComputers.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lstComputers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstComputers.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstComputers.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstComputers.ItemHeight = 18
        Me.lstComputers.Location = New System.Drawing.Point(8, 209)
        Me.lstComputers.Name = "lstComputers"
        Me.lstComputers.Size = New System.Drawing.Size(224, 110)
        Me.lstComputers.TabIndex = 2
        '
        'lstMissions
        '
        Me.lstMissions.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lstMissions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstMissions.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMissions.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstMissions.ItemHeight = 18
        Me.lstMissions.Location = New System.Drawing.Point(248, 209)
        Me.lstMissions.Name = "lstMissions"
        Me.lstMissions.Size = New System.Drawing.Size(232, 164)
        Me.lstMissions.TabIndex = 4
        '
        'lstHardware
        '
        Me.lstHardware.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lstHardware.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstHardware.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstHardware.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstHardware.ItemHeight = 18
        Me.lstHardware.Location = New System.Drawing.Point(496, 209)
        Me.lstHardware.Name = "lstHardware"
        Me.lstHardware.Size = New System.Drawing.Size(232, 110)
        Me.lstHardware.TabIndex = 6
        '
        'Panel_Mode
        '
        Me.Panel_Mode.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Mode.Controls.AddRange(New System.Windows.Forms.Control() {Me.picUnderground, Me.picDowntown, Me.picTech_Express, Me.lstComputers, Me.lstMissions, Me.lstHardware})
        Me.Panel_Mode.Location = New System.Drawing.Point(32, 104)
        Me.Panel_Mode.Name = "Panel_Mode"
        Me.Panel_Mode.Size = New System.Drawing.Size(736, 400)
        Me.Panel_Mode.TabIndex = 12
        '
        'picUnderground
        '
        Me.picUnderground.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picUnderground.Location = New System.Drawing.Point(496, 10)
        Me.picUnderground.Name = "picUnderground"
        Me.picUnderground.Size = New System.Drawing.Size(232, 200)
        Me.picUnderground.TabIndex = 9
        Me.picUnderground.TabStop = False
        '
        'picDowntown
        '
        Me.picDowntown.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picDowntown.Location = New System.Drawing.Point(248, 10)
        Me.picDowntown.Name = "picDowntown"
        Me.picDowntown.Size = New System.Drawing.Size(232, 200)
        Me.picDowntown.TabIndex = 8
        Me.picDowntown.TabStop = False
        '
        'picTech_Express
        '
        Me.picTech_Express.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picTech_Express.Location = New System.Drawing.Point(8, 10)
        Me.picTech_Express.Name = "picTech_Express"
        Me.picTech_Express.Size = New System.Drawing.Size(225, 200)
        Me.picTech_Express.TabIndex = 7
        Me.picTech_Express.TabStop = False
        '
        'Panel_View_Items
        '
        Me.Panel_View_Items.BackColor = System.Drawing.Color.Transparent
        Me.Panel_View_Items.Controls.AddRange(New System.Windows.Forms.Control() {Me.picItem4, Me.picItem3, Me.picItem2, Me.picItem1, Me.txtItem_Description, Me.lblItem_Price})
        Me.Panel_View_Items.Location = New System.Drawing.Point(0, 576)
        Me.Panel_View_Items.Name = "Panel_View_Items"
        Me.Panel_View_Items.Size = New System.Drawing.Size(800, 8)
        Me.Panel_View_Items.TabIndex = 20
        Me.Panel_View_Items.Visible = False
        '
        'picItem4
        '
        Me.picItem4.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picItem4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picItem4.Enabled = False
        Me.picItem4.Location = New System.Drawing.Point(658, 0)
        Me.picItem4.Name = "picItem4"
        Me.picItem4.Size = New System.Drawing.Size(134, 102)
        Me.picItem4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picItem4.TabIndex = 45
        Me.picItem4.TabStop = False
        '
        'picItem3
        '
        Me.picItem3.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picItem3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picItem3.Enabled = False
        Me.picItem3.Location = New System.Drawing.Point(524, 0)
        Me.picItem3.Name = "picItem3"
        Me.picItem3.Size = New System.Drawing.Size(134, 102)
        Me.picItem3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picItem3.TabIndex = 44
        Me.picItem3.TabStop = False
        '
        'picItem2
        '
        Me.picItem2.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picItem2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picItem2.Enabled = False
        Me.picItem2.Location = New System.Drawing.Point(390, 0)
        Me.picItem2.Name = "picItem2"
        Me.picItem2.Size = New System.Drawing.Size(134, 102)
        Me.picItem2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picItem2.TabIndex = 43
        Me.picItem2.TabStop = False
        '
        'picItem1
        '
        Me.picItem1.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picItem1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picItem1.Enabled = False
        Me.picItem1.Location = New System.Drawing.Point(256, 0)
        Me.picItem1.Name = "picItem1"
        Me.picItem1.Size = New System.Drawing.Size(134, 102)
        Me.picItem1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picItem1.TabIndex = 37
        Me.picItem1.TabStop = False
        '
        'txtItem_Description
        '
        Me.txtItem_Description.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.txtItem_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItem_Description.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtItem_Description.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem_Description.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtItem_Description.Location = New System.Drawing.Point(256, 128)
        Me.txtItem_Description.Multiline = True
        Me.txtItem_Description.Name = "txtItem_Description"
        Me.txtItem_Description.ReadOnly = True
        Me.txtItem_Description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtItem_Description.Size = New System.Drawing.Size(536, 392)
        Me.txtItem_Description.TabIndex = 40
        Me.txtItem_Description.Text = "Description"
        '
        'lblItem_Price
        '
        Me.lblItem_Price.BackColor = System.Drawing.Color.DimGray
        Me.lblItem_Price.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblItem_Price.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem_Price.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblItem_Price.Location = New System.Drawing.Point(256, 103)
        Me.lblItem_Price.Name = "lblItem_Price"
        Me.lblItem_Price.Size = New System.Drawing.Size(536, 24)
        Me.lblItem_Price.TabIndex = 38
        '
        'lblShop_Mode
        '
        Me.lblShop_Mode.BackColor = System.Drawing.Color.Transparent
        Me.lblShop_Mode.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShop_Mode.Location = New System.Drawing.Point(8, 40)
        Me.lblShop_Mode.Name = "lblShop_Mode"
        Me.lblShop_Mode.Size = New System.Drawing.Size(248, 24)
        Me.lblShop_Mode.TabIndex = 42
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Transparent
        Me.lblHint.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHint.Location = New System.Drawing.Point(264, 40)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(528, 24)
        Me.lblHint.TabIndex = 44
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel_Options
        '
        Me.Panel_Options.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Options.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnAccept_Mission, Me.btnDuffle_Bag, Me.btnPurchase, Me.btnLeave_Shop, Me.lblDealers_Name, Me.picPerson})
        Me.Panel_Options.Location = New System.Drawing.Point(0, 64)
        Me.Panel_Options.Name = "Panel_Options"
        Me.Panel_Options.Size = New System.Drawing.Size(256, 520)
        Me.Panel_Options.TabIndex = 46
        Me.Panel_Options.Visible = False
        '
        'btnAccept_Mission
        '
        Me.btnAccept_Mission.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.btnAccept_Mission.ForeColor = System.Drawing.Color.Transparent
        Me.btnAccept_Mission.Location = New System.Drawing.Point(129, 320)
        Me.btnAccept_Mission.Name = "btnAccept_Mission"
        Me.btnAccept_Mission.Size = New System.Drawing.Size(119, 99)
        Me.btnAccept_Mission.TabIndex = 50
        Me.btnAccept_Mission.Visible = False
        '
        'btnDuffle_Bag
        '
        Me.btnDuffle_Bag.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.btnDuffle_Bag.ForeColor = System.Drawing.Color.Transparent
        Me.btnDuffle_Bag.Location = New System.Drawing.Point(9, 420)
        Me.btnDuffle_Bag.Name = "btnDuffle_Bag"
        Me.btnDuffle_Bag.Size = New System.Drawing.Size(240, 101)
        Me.btnDuffle_Bag.TabIndex = 49
        '
        'btnPurchase
        '
        Me.btnPurchase.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.btnPurchase.ForeColor = System.Drawing.Color.Transparent
        Me.btnPurchase.Location = New System.Drawing.Point(129, 320)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(119, 99)
        Me.btnPurchase.TabIndex = 48
        '
        'btnLeave_Shop
        '
        Me.btnLeave_Shop.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.btnLeave_Shop.ForeColor = System.Drawing.Color.Transparent
        Me.btnLeave_Shop.Location = New System.Drawing.Point(9, 320)
        Me.btnLeave_Shop.Name = "btnLeave_Shop"
        Me.btnLeave_Shop.Size = New System.Drawing.Size(119, 99)
        Me.btnLeave_Shop.TabIndex = 47
        '
        'lblDealers_Name
        '
        Me.lblDealers_Name.BackColor = System.Drawing.Color.DimGray
        Me.lblDealers_Name.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDealers_Name.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDealers_Name.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblDealers_Name.Location = New System.Drawing.Point(8, 0)
        Me.lblDealers_Name.Name = "lblDealers_Name"
        Me.lblDealers_Name.Size = New System.Drawing.Size(240, 18)
        Me.lblDealers_Name.TabIndex = 41
        Me.lblDealers_Name.Text = "Dealer Name"
        '
        'picPerson
        '
        Me.picPerson.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.picPerson.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPerson.Location = New System.Drawing.Point(8, 16)
        Me.picPerson.Name = "picPerson"
        Me.picPerson.Size = New System.Drawing.Size(240, 304)
        Me.picPerson.TabIndex = 40
        Me.picPerson.TabStop = False
        '
        'pnlMission
        '
        Me.pnlMission.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlCorporate_Info, Me.btnTarget, Me.btnFunder, Me.Label1, Me.lblDifficulty, Me.Label6, Me.lblCompany_Trust, Me.lblMission_Pays, Me.lblMission_Deadline, Me.Label2, Me.lblTarget_Server, Me.lstAgent_Missions, Me.Label31, Me.blank_lbl, Me.lblLoyalty, Me.lblDescription})
        Me.pnlMission.Location = New System.Drawing.Point(256, 64)
        Me.pnlMission.Name = "pnlMission"
        Me.pnlMission.Size = New System.Drawing.Size(536, 520)
        Me.pnlMission.TabIndex = 47
        Me.pnlMission.Visible = False
        '
        'pnlCorporate_Info
        '
        Me.pnlCorporate_Info.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.Label3, Me.lblTarget_Affiliation, Me.lblFunder_Affiliation, Me.lblChart, Me.Chart, Me.lblServer3, Me.lblServer4, Me.lblServer1, Me.lblServer2, Me.Label15, Me.lblMarket_Capital, Me.Label11, Me.lblMarket_Sector, Me.Label7, Me.lblRep_Agent, Me.Label9, Me.lblCompany_Name, Me.Label4})
        Me.pnlCorporate_Info.Location = New System.Drawing.Point(0, 136)
        Me.pnlCorporate_Info.Name = "pnlCorporate_Info"
        Me.pnlCorporate_Info.Size = New System.Drawing.Size(538, 384)
        Me.pnlCorporate_Info.TabIndex = 320
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.LightSlateGray
        Me.Label5.Location = New System.Drawing.Point(272, 360)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(256, 16)
        Me.Label5.TabIndex = 335
        Me.Label5.Text = "Blue = Friendly"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RosyBrown
        Me.Label3.Location = New System.Drawing.Point(8, 360)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(256, 16)
        Me.Label3.TabIndex = 334
        Me.Label3.Text = "Red = Hostile"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTarget_Affiliation
        '
        Me.lblTarget_Affiliation.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblTarget_Affiliation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarget_Affiliation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTarget_Affiliation.Location = New System.Drawing.Point(8, 328)
        Me.lblTarget_Affiliation.Name = "lblTarget_Affiliation"
        Me.lblTarget_Affiliation.Size = New System.Drawing.Size(520, 24)
        Me.lblTarget_Affiliation.TabIndex = 333
        Me.lblTarget_Affiliation.Text = "Affiliation With"
        Me.lblTarget_Affiliation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFunder_Affiliation
        '
        Me.lblFunder_Affiliation.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblFunder_Affiliation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFunder_Affiliation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblFunder_Affiliation.Location = New System.Drawing.Point(8, 296)
        Me.lblFunder_Affiliation.Name = "lblFunder_Affiliation"
        Me.lblFunder_Affiliation.Size = New System.Drawing.Size(520, 24)
        Me.lblFunder_Affiliation.TabIndex = 332
        Me.lblFunder_Affiliation.Text = "Affiliation With"
        Me.lblFunder_Affiliation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChart
        '
        Me.lblChart.BackColor = System.Drawing.Color.Transparent
        Me.lblChart.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChart.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblChart.Location = New System.Drawing.Point(368, 224)
        Me.lblChart.Name = "lblChart"
        Me.lblChart.Size = New System.Drawing.Size(152, 32)
        Me.lblChart.TabIndex = 331
        Me.lblChart.Text = "% Hold on      Market Sector"
        Me.lblChart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Chart
        '
        Me.Chart.Location = New System.Drawing.Point(360, 72)
        Me.Chart.Name = "Chart"
        Me.Chart.Size = New System.Drawing.Size(168, 136)
        Me.Chart.TabIndex = 330
        Me.Chart.TabStop = False
        '
        'lblServer3
        '
        Me.lblServer3.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblServer3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblServer3.Location = New System.Drawing.Point(8, 224)
        Me.lblServer3.Name = "lblServer3"
        Me.lblServer3.Size = New System.Drawing.Size(344, 24)
        Me.lblServer3.TabIndex = 329
        Me.lblServer3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblServer4
        '
        Me.lblServer4.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblServer4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblServer4.Location = New System.Drawing.Point(8, 256)
        Me.lblServer4.Name = "lblServer4"
        Me.lblServer4.Size = New System.Drawing.Size(344, 24)
        Me.lblServer4.TabIndex = 328
        Me.lblServer4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblServer1
        '
        Me.lblServer1.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblServer1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblServer1.Location = New System.Drawing.Point(8, 160)
        Me.lblServer1.Name = "lblServer1"
        Me.lblServer1.Size = New System.Drawing.Size(344, 24)
        Me.lblServer1.TabIndex = 327
        Me.lblServer1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblServer2
        '
        Me.lblServer2.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblServer2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblServer2.Location = New System.Drawing.Point(8, 192)
        Me.lblServer2.Name = "lblServer2"
        Me.lblServer2.Size = New System.Drawing.Size(344, 24)
        Me.lblServer2.TabIndex = 325
        Me.lblServer2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label15.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(8, 128)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(344, 23)
        Me.Label15.TabIndex = 324
        Me.Label15.Text = "Public && Private Servers"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMarket_Capital
        '
        Me.lblMarket_Capital.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblMarket_Capital.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarket_Capital.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMarket_Capital.Location = New System.Drawing.Point(168, 96)
        Me.lblMarket_Capital.Name = "lblMarket_Capital"
        Me.lblMarket_Capital.Size = New System.Drawing.Size(184, 24)
        Me.lblMarket_Capital.TabIndex = 323
        Me.lblMarket_Capital.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label11.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(8, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(152, 23)
        Me.Label11.TabIndex = 322
        Me.Label11.Text = "Market Capital"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMarket_Sector
        '
        Me.lblMarket_Sector.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblMarket_Sector.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarket_Sector.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMarket_Sector.Location = New System.Drawing.Point(168, 64)
        Me.lblMarket_Sector.Name = "lblMarket_Sector"
        Me.lblMarket_Sector.Size = New System.Drawing.Size(184, 24)
        Me.lblMarket_Sector.TabIndex = 321
        Me.lblMarket_Sector.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(8, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 23)
        Me.Label7.TabIndex = 320
        Me.Label7.Text = "Market Sector"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRep_Agent
        '
        Me.lblRep_Agent.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblRep_Agent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRep_Agent.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblRep_Agent.Location = New System.Drawing.Point(168, 32)
        Me.lblRep_Agent.Name = "lblRep_Agent"
        Me.lblRep_Agent.Size = New System.Drawing.Size(360, 24)
        Me.lblRep_Agent.TabIndex = 319
        Me.lblRep_Agent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(8, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 23)
        Me.Label9.TabIndex = 318
        Me.Label9.Text = "Rep Agent"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCompany_Name
        '
        Me.lblCompany_Name.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblCompany_Name.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany_Name.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCompany_Name.Location = New System.Drawing.Point(168, 0)
        Me.lblCompany_Name.Name = "lblCompany_Name"
        Me.lblCompany_Name.Size = New System.Drawing.Size(360, 24)
        Me.lblCompany_Name.TabIndex = 315
        Me.lblCompany_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(8, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 23)
        Me.Label4.TabIndex = 314
        Me.Label4.Text = "Company Name"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnTarget
        '
        Me.btnTarget.BackColor = System.Drawing.Color.Navy
        Me.btnTarget.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTarget.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnTarget.Location = New System.Drawing.Point(272, 104)
        Me.btnTarget.Name = "btnTarget"
        Me.btnTarget.Size = New System.Drawing.Size(256, 24)
        Me.btnTarget.TabIndex = 319
        Me.btnTarget.Text = "Target Company"
        '
        'btnFunder
        '
        Me.btnFunder.BackColor = System.Drawing.Color.Navy
        Me.btnFunder.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFunder.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnFunder.Location = New System.Drawing.Point(8, 104)
        Me.btnFunder.Name = "btnFunder"
        Me.btnFunder.Size = New System.Drawing.Size(256, 24)
        Me.btnFunder.TabIndex = 318
        Me.btnFunder.Text = "Funding Company"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(8, 264)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(520, 24)
        Me.Label1.TabIndex = 317
        Me.Label1.Text = "Mission Briefing..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDifficulty
        '
        Me.lblDifficulty.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblDifficulty.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDifficulty.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblDifficulty.Location = New System.Drawing.Point(456, 168)
        Me.lblDifficulty.Name = "lblDifficulty"
        Me.lblDifficulty.Size = New System.Drawing.Size(72, 24)
        Me.lblDifficulty.TabIndex = 316
        Me.lblDifficulty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(304, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 23)
        Me.Label6.TabIndex = 315
        Me.Label6.Text = "Difficulty"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCompany_Trust
        '
        Me.lblCompany_Trust.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.lblCompany_Trust.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany_Trust.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCompany_Trust.Location = New System.Drawing.Point(8, 136)
        Me.lblCompany_Trust.Name = "lblCompany_Trust"
        Me.lblCompany_Trust.Size = New System.Drawing.Size(376, 24)
        Me.lblCompany_Trust.TabIndex = 314
        Me.lblCompany_Trust.Text = "Trust Required"
        Me.lblCompany_Trust.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMission_Pays
        '
        Me.lblMission_Pays.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblMission_Pays.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMission_Pays.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMission_Pays.Location = New System.Drawing.Point(168, 168)
        Me.lblMission_Pays.Name = "lblMission_Pays"
        Me.lblMission_Pays.Size = New System.Drawing.Size(128, 24)
        Me.lblMission_Pays.TabIndex = 313
        Me.lblMission_Pays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMission_Deadline
        '
        Me.lblMission_Deadline.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblMission_Deadline.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMission_Deadline.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMission_Deadline.Location = New System.Drawing.Point(168, 200)
        Me.lblMission_Deadline.Name = "lblMission_Deadline"
        Me.lblMission_Deadline.Size = New System.Drawing.Size(360, 24)
        Me.lblMission_Deadline.TabIndex = 312
        Me.lblMission_Deadline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(8, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 24)
        Me.Label2.TabIndex = 310
        Me.Label2.Text = "Target Server"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTarget_Server
        '
        Me.lblTarget_Server.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblTarget_Server.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarget_Server.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTarget_Server.Location = New System.Drawing.Point(168, 232)
        Me.lblTarget_Server.Name = "lblTarget_Server"
        Me.lblTarget_Server.Size = New System.Drawing.Size(360, 24)
        Me.lblTarget_Server.TabIndex = 309
        Me.lblTarget_Server.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstAgent_Missions
        '
        Me.lstAgent_Missions.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lstAgent_Missions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAgent_Missions.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAgent_Missions.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstAgent_Missions.ItemHeight = 18
        Me.lstAgent_Missions.Location = New System.Drawing.Point(8, 6)
        Me.lstAgent_Missions.Name = "lstAgent_Missions"
        Me.lstAgent_Missions.ScrollAlwaysVisible = True
        Me.lstAgent_Missions.Size = New System.Drawing.Size(520, 92)
        Me.lstAgent_Missions.TabIndex = 308
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.Label31.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label31.Location = New System.Drawing.Point(8, 200)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(152, 24)
        Me.Label31.TabIndex = 301
        Me.Label31.Text = "Mission Deadline"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'blank_lbl
        '
        Me.blank_lbl.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.blank_lbl.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blank_lbl.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.blank_lbl.Location = New System.Drawing.Point(8, 168)
        Me.blank_lbl.Name = "blank_lbl"
        Me.blank_lbl.Size = New System.Drawing.Size(152, 23)
        Me.blank_lbl.TabIndex = 305
        Me.blank_lbl.Text = "Mission Pays"
        Me.blank_lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoyalty
        '
        Me.lblLoyalty.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(50, Byte))
        Me.lblLoyalty.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoyalty.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblLoyalty.Location = New System.Drawing.Point(392, 136)
        Me.lblLoyalty.Name = "lblLoyalty"
        Me.lblLoyalty.Size = New System.Drawing.Size(136, 24)
        Me.lblLoyalty.TabIndex = 302
        Me.lblLoyalty.Text = "Your Loyalty"
        Me.lblLoyalty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescription.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblDescription.Location = New System.Drawing.Point(8, 288)
        Me.lblDescription.Multiline = True
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.ReadOnly = True
        Me.lblDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblDescription.Size = New System.Drawing.Size(520, 240)
        Me.lblDescription.TabIndex = 321
        Me.lblDescription.Text = ""
        '
        'the_street
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(15, Byte), CType(15, Byte), CType(15, Byte))
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlMission, Me.Panel_Options, Me.lblHint, Me.btnEXIT, Me.lblStreetTitle, Me.lblShop_Mode, Me.Panel_View_Items, Me.Panel_Mode})
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "the_street"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "The Streets"
        Me.Panel_Mode.ResumeLayout(False)
        Me.Panel_View_Items.ResumeLayout(False)
        Me.Panel_Options.ResumeLayout(False)
        Me.pnlMission.ResumeLayout(False)
        Me.pnlCorporate_Info.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
