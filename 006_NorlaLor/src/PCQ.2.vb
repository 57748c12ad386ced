Imports UnvAdapter.UnvSystem
Imports NorlaLor.Hacker
Imports NorlaLor.Tools
Imports System.Math
Imports RFE.Viruses
Imports Check

Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Virus_AI = New System.Windows.Forms.Label()
        Me.Virus_BitRate = New System.Windows.Forms.Label()
        Me.Virus_Infects = New System.Windows.Forms.Label()
        Me.Virus_Class = New System.Windows.Forms.Label()
        Me.lblSort_AI = New System.Windows.Forms.Label()
        Me.Char6 = New System.Windows.Forms.CheckBox()
        Me.Char5 = New System.Windows.Forms.CheckBox()
        Me.Char4 = New System.Windows.Forms.CheckBox()
        Me.Char3 = New System.Windows.Forms.CheckBox()
        Me.Char2 = New System.Windows.Forms.CheckBox()
        Me.Char1 = New System.Windows.Forms.CheckBox()
        Me.lblSort_BitRate = New System.Windows.Forms.Label()
        Me.lblSort_Infects = New System.Windows.Forms.Label()
        Me.lblSort_Class = New System.Windows.Forms.Label()
        Me.lblSort_Purpose = New System.Windows.Forms.Label()
        Me.Virus_Purpose = New System.Windows.Forms.TextBox()
        Me.lblSort_Description = New System.Windows.Forms.Label()
        Me.Virus_Description = New System.Windows.Forms.TextBox()
        Me.lblSort_Name = New System.Windows.Forms.Label()
        Me.Virus_Name = New System.Windows.Forms.TextBox()
        Me.AI_Slider = New System.Windows.Forms.Label()
        Me.BitRate_Slider = New System.Windows.Forms.Label()
        Me.Infects_Slider = New System.Windows.Forms.Label()
        Me.Class_Slider = New System.Windows.Forms.Label()
        Me.OrderCancel = New System.Windows.Forms.Button()
        Me.lblCart3 = New System.Windows.Forms.Label()
        Me.lblCart2 = New System.Windows.Forms.Label()
        Me.VirusOrder = New System.Windows.Forms.Button()
        Me.lblCart1 = New System.Windows.Forms.Label()
        Me.Cart_Item_List = New System.Windows.Forms.ListBox()
        Me.lblPCQVersion = New System.Windows.Forms.Label()
        Me.Stat_PCQ = New System.Windows.Forms.Label()
        Me.PCQ_Slider = New System.Windows.Forms.PictureBox()
        Me.PCQ_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cost_Total = New System.Windows.Forms.Label()
        Me.Stat_AV3 = New System.Windows.Forms.Label()
        Me.Cost_Upgrade = New System.Windows.Forms.Label()
        Me.Stat_AV5 = New System.Windows.Forms.Label()
        Me.Stat_AV4 = New System.Windows.Forms.Label()
        Me.Stat_AV2 = New System.Windows.Forms.Label()
        Me.Stat_AV1 = New System.Windows.Forms.Label()
        Me.Stat_Proccess_Date = New System.Windows.Forms.Label()
        Me.Stat_Malice = New System.Windows.Forms.Label()
        Me.Stat_Order_Date = New System.Windows.Forms.Label()
        Me.Stat_Used = New System.Windows.Forms.Label()
        Me.Virus_Status = New System.Windows.Forms.Label()
        Me.Virus_Size = New System.Windows.Forms.Label()
        Me.Malice_Slider = New System.Windows.Forms.PictureBox()
        Me.Malice_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.AV5_Slider = New System.Windows.Forms.PictureBox()
        Me.AV4_Slider = New System.Windows.Forms.PictureBox()
        Me.AV3_Slider = New System.Windows.Forms.PictureBox()
        Me.AV2_Slider = New System.Windows.Forms.PictureBox()
        Me.AV1_Slider = New System.Windows.Forms.PictureBox()
        Me.AV5_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.AV4_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.AV3_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.AV2_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.AV1_Slider_Back = New System.Windows.Forms.PictureBox()
        Me.lblSort_ProccessDate = New System.Windows.Forms.Label()
        Me.lblSort_OrderDate = New System.Windows.Forms.Label()
        Me.lblSort_Malice = New System.Windows.Forms.Label()
        Me.lblSort_Used = New System.Windows.Forms.Label()
        Me.lblSort_Status = New System.Windows.Forms.Label()
        Me.lblSort_Size = New System.Windows.Forms.Label()
        Me.lblAV5 = New System.Windows.Forms.Label()
        Me.lblSort_Cost_Upgrade = New System.Windows.Forms.Label()
        Me.lblAV3 = New System.Windows.Forms.Label()
        Me.lblSort_Cost_Total = New System.Windows.Forms.Label()
        Me.lblAV4 = New System.Windows.Forms.Label()
        Me.lblAV1 = New System.Windows.Forms.Label()
        Me.lblAV2 = New System.Windows.Forms.Label()
        Me.picVirusContainer = New System.Windows.Forms.PictureBox()
        Me.Statistics_Panel = New System.Windows.Forms.Panel()
        Me.Properties_Panel = New System.Windows.Forms.Panel()
        Me.Sort_Panel = New System.Windows.Forms.Panel()
        Me.VirusList = New System.Windows.Forms.ListBox()
        Me.ReCodeVirus = New System.Windows.Forms.Button()
        Me.Records_Found = New System.Windows.Forms.Label()
        Me.Sort_Method = New System.Windows.Forms.Label()
        Me.DeleteVirus = New System.Windows.Forms.Button()
        Me.NewVirus = New System.Windows.Forms.Button()
        Me.UpgradeVirus = New System.Windows.Forms.Button()
        Me.Itembin_Panel = New System.Windows.Forms.Panel()
        Me.Purpose_Panel = New System.Windows.Forms.Panel()
        Me.lblScript_Details = New System.Windows.Forms.Label()
        Me.lblPurpose = New System.Windows.Forms.Label()
        Me.lstPurposes = New System.Windows.Forms.ListBox()
        Me.btnCancel_Script = New System.Windows.Forms.Button()
        Me.btnAccept_Script = New System.Windows.Forms.Button()
        Me.btnScan = New System.Windows.Forms.Label()
        CType(Me.PCQ_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PCQ_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Malice_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Malice_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV5_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV4_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV3_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV2_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV1_Slider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV5_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV4_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV3_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV2_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AV1_Slider_Back, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVirusContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Statistics_Panel.SuspendLayout()
        Me.Properties_Panel.SuspendLayout()
        Me.Sort_Panel.SuspendLayout()
        Me.Itembin_Panel.SuspendLayout()
        Me.Purpose_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Virus_AI
        '
        Me.Virus_AI.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Virus_AI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Virus_AI.Location = New System.Drawing.Point(120, 208)
        Me.Virus_AI.Name = "Virus_AI"
        Me.Virus_AI.Size = New System.Drawing.Size(152, 20)
        Me.Virus_AI.TabIndex = 128
        Me.Virus_AI.Text = "AI"
        Me.Virus_AI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Virus_BitRate
        '
        Me.Virus_BitRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Virus_BitRate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Virus_BitRate.Location = New System.Drawing.Point(120, 184)
        Me.Virus_BitRate.Name = "Virus_BitRate"
        Me.Virus_BitRate.Size = New System.Drawing.Size(152, 20)
        Me.Virus_BitRate.TabIndex = 127
        Me.Virus_BitRate.Text = "Bit Rate"
        Me.Virus_BitRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Virus_Infects
        '
        Me.Virus_Infects.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Virus_Infects.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Virus_Infects.Location = New System.Drawing.Point(120, 160)
        Me.Virus_Infects.Name = "Virus_Infects"
        Me.Virus_Infects.Size = New System.Drawing.Size(152, 20)
        Me.Virus_Infects.TabIndex = 126
        Me.Virus_Infects.Text = "Infects"
        Me.Virus_Infects.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Virus_Class
        '
        Me.Virus_Class.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Virus_Class.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Virus_Class.Location = New System.Drawing.Point(120, 136)
        Me.Virus_Class.Name = "Virus_Class"
        Me.Virus_Class.Size = New System.Drawing.Size(152, 20)
        Me.Virus_Class.TabIndex = 125
        Me.Virus_Class.Text = "Class"
        Me.Virus_Class.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSort_AI
        '
        Me.lblSort_AI.Location = New System.Drawing.Point(8, 200)
        Me.lblSort_AI.Name = "lblSort_AI"
        Me.lblSort_AI.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_AI.TabIndex = 111
        Me.lblSort_AI.Text = "AI"
        Me.lblSort_AI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Char6
        '
        Me.Char6.Location = New System.Drawing.Point(152, 288)
        Me.Char6.Name = "Char6"
        Me.Char6.Size = New System.Drawing.Size(120, 19)
        Me.Char6.TabIndex = 110
        Me.Char6.Text = "MiMic"
        '
        'Char5
        '
        Me.Char5.Location = New System.Drawing.Point(152, 264)
        Me.Char5.Name = "Char5"
        Me.Char5.Size = New System.Drawing.Size(120, 19)
        Me.Char5.TabIndex = 109
        Me.Char5.Text = "Polymorphic"
        '
        'Char4
        '
        Me.Char4.Location = New System.Drawing.Point(152, 240)
        Me.Char4.Name = "Char4"
        Me.Char4.Size = New System.Drawing.Size(120, 19)
        Me.Char4.TabIndex = 108
        Me.Char4.Text = "Encrypting"
        '
        'Char3
        '
        Me.Char3.Location = New System.Drawing.Point(8, 288)
        Me.Char3.Name = "Char3"
        Me.Char3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Char3.Size = New System.Drawing.Size(136, 19)
        Me.Char3.TabIndex = 107
        Me.Char3.Text = "Full Stealth"
        '
        'Char2
        '
        Me.Char2.Location = New System.Drawing.Point(8, 264)
        Me.Char2.Name = "Char2"
        Me.Char2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Char2.Size = New System.Drawing.Size(136, 19)
        Me.Char2.TabIndex = 106
        Me.Char2.Text = "Size Stealth"
        '
        'Char1
        '
        Me.Char1.Location = New System.Drawing.Point(8, 240)
        Me.Char1.Name = "Char1"
        Me.Char1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Char1.Size = New System.Drawing.Size(136, 19)
        Me.Char1.TabIndex = 101
        Me.Char1.Text = "Memory Resistant"
        '
        'lblSort_BitRate
        '
        Me.lblSort_BitRate.Location = New System.Drawing.Point(8, 176)
        Me.lblSort_BitRate.Name = "lblSort_BitRate"
        Me.lblSort_BitRate.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_BitRate.TabIndex = 97
        Me.lblSort_BitRate.Text = "Bit Rate"
        Me.lblSort_BitRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Infects
        '
        Me.lblSort_Infects.Location = New System.Drawing.Point(8, 152)
        Me.lblSort_Infects.Name = "lblSort_Infects"
        Me.lblSort_Infects.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Infects.TabIndex = 96
        Me.lblSort_Infects.Text = "Infects"
        Me.lblSort_Infects.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Class
        '
        Me.lblSort_Class.Location = New System.Drawing.Point(8, 128)
        Me.lblSort_Class.Name = "lblSort_Class"
        Me.lblSort_Class.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Class.TabIndex = 94
        Me.lblSort_Class.Text = "Class"
        Me.lblSort_Class.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Purpose
        '
        Me.lblSort_Purpose.Location = New System.Drawing.Point(8, 104)
        Me.lblSort_Purpose.Name = "lblSort_Purpose"
        Me.lblSort_Purpose.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Purpose.TabIndex = 92
        Me.lblSort_Purpose.Text = "Script"
        Me.lblSort_Purpose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Virus_Purpose
        '
        Me.Virus_Purpose.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Virus_Purpose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Virus_Purpose.Cursor = System.Windows.Forms.Cursors.Default
        Me.Virus_Purpose.ForeColor = System.Drawing.Color.Black
        Me.Virus_Purpose.Location = New System.Drawing.Point(120, 104)
        Me.Virus_Purpose.MaxLength = 20
        Me.Virus_Purpose.Name = "Virus_Purpose"
        Me.Virus_Purpose.ReadOnly = True
        Me.Virus_Purpose.Size = New System.Drawing.Size(152, 20)
        Me.Virus_Purpose.TabIndex = 91
        '
        'lblSort_Description
        '
        Me.lblSort_Description.Location = New System.Drawing.Point(8, 33)
        Me.lblSort_Description.Name = "lblSort_Description"
        Me.lblSort_Description.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Description.TabIndex = 90
        Me.lblSort_Description.Text = "Description"
        Me.lblSort_Description.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Virus_Description
        '
        Me.Virus_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Virus_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Virus_Description.ForeColor = System.Drawing.Color.Black
        Me.Virus_Description.Location = New System.Drawing.Point(120, 33)
        Me.Virus_Description.MaxLength = 70
        Me.Virus_Description.Multiline = True
        Me.Virus_Description.Name = "Virus_Description"
        Me.Virus_Description.Size = New System.Drawing.Size(152, 64)
        Me.Virus_Description.TabIndex = 89
        '
        'lblSort_Name
        '
        Me.lblSort_Name.Location = New System.Drawing.Point(8, 8)
        Me.lblSort_Name.Name = "lblSort_Name"
        Me.lblSort_Name.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Name.TabIndex = 88
        Me.lblSort_Name.Text = "Name"
        Me.lblSort_Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Virus_Name
        '
        Me.Virus_Name.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Virus_Name.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Virus_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.Virus_Name.ForeColor = System.Drawing.Color.Black
        Me.Virus_Name.Location = New System.Drawing.Point(120, 8)
        Me.Virus_Name.MaxLength = 18
        Me.Virus_Name.Name = "Virus_Name"
        Me.Virus_Name.Size = New System.Drawing.Size(152, 20)
        Me.Virus_Name.TabIndex = 87
        '
        'AI_Slider
        '
        Me.AI_Slider.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.AI_Slider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AI_Slider.Location = New System.Drawing.Point(216, 211)
        Me.AI_Slider.Name = "AI_Slider"
        Me.AI_Slider.Size = New System.Drawing.Size(48, 20)
        Me.AI_Slider.TabIndex = 132
        '
        'BitRate_Slider
        '
        Me.BitRate_Slider.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.BitRate_Slider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BitRate_Slider.ForeColor = System.Drawing.Color.Gainsboro
        Me.BitRate_Slider.Location = New System.Drawing.Point(216, 187)
        Me.BitRate_Slider.Name = "BitRate_Slider"
        Me.BitRate_Slider.Size = New System.Drawing.Size(48, 20)
        Me.BitRate_Slider.TabIndex = 131
        '
        'Infects_Slider
        '
        Me.Infects_Slider.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Infects_Slider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Infects_Slider.ForeColor = System.Drawing.Color.Gainsboro
        Me.Infects_Slider.Location = New System.Drawing.Point(216, 163)
        Me.Infects_Slider.Name = "Infects_Slider"
        Me.Infects_Slider.Size = New System.Drawing.Size(48, 20)
        Me.Infects_Slider.TabIndex = 130
        '
        'Class_Slider
        '
        Me.Class_Slider.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Class_Slider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Class_Slider.Location = New System.Drawing.Point(216, 139)
        Me.Class_Slider.Name = "Class_Slider"
        Me.Class_Slider.Size = New System.Drawing.Size(48, 20)
        Me.Class_Slider.TabIndex = 129
        '
        'OrderCancel
        '
        Me.OrderCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OrderCancel.Location = New System.Drawing.Point(152, 248)
        Me.OrderCancel.Name = "OrderCancel"
        Me.OrderCancel.Size = New System.Drawing.Size(96, 23)
        Me.OrderCancel.TabIndex = 9
        Me.OrderCancel.Text = "Cancel"
        '
        'lblCart3
        '
        Me.lblCart3.Location = New System.Drawing.Point(224, 24)
        Me.lblCart3.Name = "lblCart3"
        Me.lblCart3.Size = New System.Drawing.Size(56, 16)
        Me.lblCart3.TabIndex = 7
        Me.lblCart3.Text = "Cost"
        Me.lblCart3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCart2
        '
        Me.lblCart2.Location = New System.Drawing.Point(160, 24)
        Me.lblCart2.Name = "lblCart2"
        Me.lblCart2.Size = New System.Drawing.Size(56, 16)
        Me.lblCart2.TabIndex = 5
        Me.lblCart2.Text = "Size"
        Me.lblCart2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VirusOrder
        '
        Me.VirusOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VirusOrder.Location = New System.Drawing.Point(40, 248)
        Me.VirusOrder.Name = "VirusOrder"
        Me.VirusOrder.Size = New System.Drawing.Size(96, 23)
        Me.VirusOrder.TabIndex = 2
        Me.VirusOrder.Text = "Order"
        '
        'lblCart1
        '
        Me.lblCart1.Location = New System.Drawing.Point(8, 24)
        Me.lblCart1.Name = "lblCart1"
        Me.lblCart1.Size = New System.Drawing.Size(128, 16)
        Me.lblCart1.TabIndex = 1
        Me.lblCart1.Text = "Item"
        Me.lblCart1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cart_Item_List
        '
        Me.Cart_Item_List.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Cart_Item_List.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cart_Item_List.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cart_Item_List.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Cart_Item_List.ItemHeight = 14
        Me.Cart_Item_List.Location = New System.Drawing.Point(8, 40)
        Me.Cart_Item_List.Name = "Cart_Item_List"
        Me.Cart_Item_List.Size = New System.Drawing.Size(272, 198)
        Me.Cart_Item_List.TabIndex = 0
        '
        'lblPCQVersion
        '
        Me.lblPCQVersion.AutoSize = True
        Me.lblPCQVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblPCQVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCQVersion.Location = New System.Drawing.Point(15, 57)
        Me.lblPCQVersion.Name = "lblPCQVersion"
        Me.lblPCQVersion.Size = New System.Drawing.Size(71, 13)
        Me.lblPCQVersion.TabIndex = 116
        Me.lblPCQVersion.Tag = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPCQVersion.Text = "Version 1.0"
        Me.lblPCQVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Stat_PCQ
        '
        Me.Stat_PCQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_PCQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_PCQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_PCQ.ForeColor = System.Drawing.Color.Black
        Me.Stat_PCQ.Location = New System.Drawing.Point(336, 184)
        Me.Stat_PCQ.Name = "Stat_PCQ"
        Me.Stat_PCQ.Size = New System.Drawing.Size(40, 20)
        Me.Stat_PCQ.TabIndex = 115
        Me.Stat_PCQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PCQ_Slider
        '
        Me.PCQ_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.PCQ_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PCQ_Slider.Location = New System.Drawing.Point(376, 184)
        Me.PCQ_Slider.Name = "PCQ_Slider"
        Me.PCQ_Slider.Size = New System.Drawing.Size(20, 20)
        Me.PCQ_Slider.TabIndex = 114
        Me.PCQ_Slider.TabStop = False
        '
        'PCQ_Slider_Back
        '
        Me.PCQ_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PCQ_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PCQ_Slider_Back.Location = New System.Drawing.Point(376, 184)
        Me.PCQ_Slider_Back.Name = "PCQ_Slider_Back"
        Me.PCQ_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.PCQ_Slider_Back.TabIndex = 113
        Me.PCQ_Slider_Back.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(224, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 112
        Me.Label2.Text = "PCQ Space"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cost_Total
        '
        Me.Cost_Total.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Cost_Total.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cost_Total.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cost_Total.ForeColor = System.Drawing.Color.Black
        Me.Cost_Total.Location = New System.Drawing.Point(120, 184)
        Me.Cost_Total.Name = "Cost_Total"
        Me.Cost_Total.Size = New System.Drawing.Size(104, 20)
        Me.Cost_Total.TabIndex = 111
        Me.Cost_Total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_AV3
        '
        Me.Stat_AV3.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_AV3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_AV3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_AV3.ForeColor = System.Drawing.Color.Black
        Me.Stat_AV3.Location = New System.Drawing.Point(336, 56)
        Me.Stat_AV3.Name = "Stat_AV3"
        Me.Stat_AV3.Size = New System.Drawing.Size(40, 20)
        Me.Stat_AV3.TabIndex = 110
        Me.Stat_AV3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cost_Upgrade
        '
        Me.Cost_Upgrade.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Cost_Upgrade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cost_Upgrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cost_Upgrade.ForeColor = System.Drawing.Color.Black
        Me.Cost_Upgrade.Location = New System.Drawing.Point(120, 160)
        Me.Cost_Upgrade.Name = "Cost_Upgrade"
        Me.Cost_Upgrade.Size = New System.Drawing.Size(104, 20)
        Me.Cost_Upgrade.TabIndex = 108
        Me.Cost_Upgrade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_AV5
        '
        Me.Stat_AV5.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_AV5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_AV5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_AV5.ForeColor = System.Drawing.Color.Black
        Me.Stat_AV5.Location = New System.Drawing.Point(336, 104)
        Me.Stat_AV5.Name = "Stat_AV5"
        Me.Stat_AV5.Size = New System.Drawing.Size(40, 20)
        Me.Stat_AV5.TabIndex = 107
        Me.Stat_AV5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_AV4
        '
        Me.Stat_AV4.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_AV4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_AV4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_AV4.ForeColor = System.Drawing.Color.Black
        Me.Stat_AV4.Location = New System.Drawing.Point(336, 80)
        Me.Stat_AV4.Name = "Stat_AV4"
        Me.Stat_AV4.Size = New System.Drawing.Size(40, 20)
        Me.Stat_AV4.TabIndex = 106
        Me.Stat_AV4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_AV2
        '
        Me.Stat_AV2.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_AV2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_AV2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_AV2.ForeColor = System.Drawing.Color.Black
        Me.Stat_AV2.Location = New System.Drawing.Point(336, 32)
        Me.Stat_AV2.Name = "Stat_AV2"
        Me.Stat_AV2.Size = New System.Drawing.Size(40, 20)
        Me.Stat_AV2.TabIndex = 105
        Me.Stat_AV2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_AV1
        '
        Me.Stat_AV1.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_AV1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_AV1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_AV1.ForeColor = System.Drawing.Color.Black
        Me.Stat_AV1.Location = New System.Drawing.Point(336, 8)
        Me.Stat_AV1.Name = "Stat_AV1"
        Me.Stat_AV1.Size = New System.Drawing.Size(40, 20)
        Me.Stat_AV1.TabIndex = 104
        Me.Stat_AV1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_Proccess_Date
        '
        Me.Stat_Proccess_Date.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_Proccess_Date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_Proccess_Date.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_Proccess_Date.ForeColor = System.Drawing.Color.Black
        Me.Stat_Proccess_Date.Location = New System.Drawing.Point(120, 104)
        Me.Stat_Proccess_Date.Name = "Stat_Proccess_Date"
        Me.Stat_Proccess_Date.Size = New System.Drawing.Size(104, 20)
        Me.Stat_Proccess_Date.TabIndex = 103
        Me.Stat_Proccess_Date.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_Malice
        '
        Me.Stat_Malice.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_Malice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_Malice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_Malice.ForeColor = System.Drawing.Color.Black
        Me.Stat_Malice.Location = New System.Drawing.Point(336, 160)
        Me.Stat_Malice.Name = "Stat_Malice"
        Me.Stat_Malice.Size = New System.Drawing.Size(40, 20)
        Me.Stat_Malice.TabIndex = 102
        Me.Stat_Malice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_Order_Date
        '
        Me.Stat_Order_Date.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_Order_Date.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_Order_Date.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_Order_Date.ForeColor = System.Drawing.Color.Black
        Me.Stat_Order_Date.Location = New System.Drawing.Point(120, 80)
        Me.Stat_Order_Date.Name = "Stat_Order_Date"
        Me.Stat_Order_Date.Size = New System.Drawing.Size(104, 20)
        Me.Stat_Order_Date.TabIndex = 101
        Me.Stat_Order_Date.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Stat_Used
        '
        Me.Stat_Used.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Stat_Used.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Stat_Used.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stat_Used.ForeColor = System.Drawing.Color.Black
        Me.Stat_Used.Location = New System.Drawing.Point(120, 56)
        Me.Stat_Used.Name = "Stat_Used"
        Me.Stat_Used.Size = New System.Drawing.Size(104, 20)
        Me.Stat_Used.TabIndex = 98
        Me.Stat_Used.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Virus_Status
        '
        Me.Virus_Status.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Virus_Status.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Virus_Status.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Virus_Status.ForeColor = System.Drawing.Color.Black
        Me.Virus_Status.Location = New System.Drawing.Point(120, 32)
        Me.Virus_Status.Name = "Virus_Status"
        Me.Virus_Status.Size = New System.Drawing.Size(104, 20)
        Me.Virus_Status.TabIndex = 97
        Me.Virus_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Virus_Size
        '
        Me.Virus_Size.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Virus_Size.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Virus_Size.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Virus_Size.ForeColor = System.Drawing.Color.Black
        Me.Virus_Size.Location = New System.Drawing.Point(120, 8)
        Me.Virus_Size.Name = "Virus_Size"
        Me.Virus_Size.Size = New System.Drawing.Size(104, 20)
        Me.Virus_Size.TabIndex = 96
        Me.Virus_Size.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Malice_Slider
        '
        Me.Malice_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.Malice_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Malice_Slider.Location = New System.Drawing.Point(376, 160)
        Me.Malice_Slider.Name = "Malice_Slider"
        Me.Malice_Slider.Size = New System.Drawing.Size(20, 20)
        Me.Malice_Slider.TabIndex = 92
        Me.Malice_Slider.TabStop = False
        '
        'Malice_Slider_Back
        '
        Me.Malice_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Malice_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Malice_Slider_Back.Location = New System.Drawing.Point(376, 160)
        Me.Malice_Slider_Back.Name = "Malice_Slider_Back"
        Me.Malice_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.Malice_Slider_Back.TabIndex = 91
        Me.Malice_Slider_Back.TabStop = False
        '
        'AV5_Slider
        '
        Me.AV5_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.AV5_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV5_Slider.Location = New System.Drawing.Point(376, 104)
        Me.AV5_Slider.Name = "AV5_Slider"
        Me.AV5_Slider.Size = New System.Drawing.Size(20, 20)
        Me.AV5_Slider.TabIndex = 90
        Me.AV5_Slider.TabStop = False
        '
        'AV4_Slider
        '
        Me.AV4_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.AV4_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV4_Slider.Location = New System.Drawing.Point(376, 80)
        Me.AV4_Slider.Name = "AV4_Slider"
        Me.AV4_Slider.Size = New System.Drawing.Size(20, 20)
        Me.AV4_Slider.TabIndex = 89
        Me.AV4_Slider.TabStop = False
        '
        'AV3_Slider
        '
        Me.AV3_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.AV3_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV3_Slider.Location = New System.Drawing.Point(376, 56)
        Me.AV3_Slider.Name = "AV3_Slider"
        Me.AV3_Slider.Size = New System.Drawing.Size(20, 20)
        Me.AV3_Slider.TabIndex = 88
        Me.AV3_Slider.TabStop = False
        '
        'AV2_Slider
        '
        Me.AV2_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.AV2_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV2_Slider.Location = New System.Drawing.Point(376, 32)
        Me.AV2_Slider.Name = "AV2_Slider"
        Me.AV2_Slider.Size = New System.Drawing.Size(20, 20)
        Me.AV2_Slider.TabIndex = 87
        Me.AV2_Slider.TabStop = False
        '
        'AV1_Slider
        '
        Me.AV1_Slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.AV1_Slider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV1_Slider.Location = New System.Drawing.Point(376, 8)
        Me.AV1_Slider.Name = "AV1_Slider"
        Me.AV1_Slider.Size = New System.Drawing.Size(20, 20)
        Me.AV1_Slider.TabIndex = 86
        Me.AV1_Slider.TabStop = False
        '
        'AV5_Slider_Back
        '
        Me.AV5_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AV5_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV5_Slider_Back.Location = New System.Drawing.Point(376, 104)
        Me.AV5_Slider_Back.Name = "AV5_Slider_Back"
        Me.AV5_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.AV5_Slider_Back.TabIndex = 85
        Me.AV5_Slider_Back.TabStop = False
        '
        'AV4_Slider_Back
        '
        Me.AV4_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AV4_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV4_Slider_Back.Location = New System.Drawing.Point(376, 80)
        Me.AV4_Slider_Back.Name = "AV4_Slider_Back"
        Me.AV4_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.AV4_Slider_Back.TabIndex = 84
        Me.AV4_Slider_Back.TabStop = False
        '
        'AV3_Slider_Back
        '
        Me.AV3_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AV3_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV3_Slider_Back.Location = New System.Drawing.Point(376, 56)
        Me.AV3_Slider_Back.Name = "AV3_Slider_Back"
        Me.AV3_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.AV3_Slider_Back.TabIndex = 83
        Me.AV3_Slider_Back.TabStop = False
        '
        'AV2_Slider_Back
        '
        Me.AV2_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AV2_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV2_Slider_Back.Location = New System.Drawing.Point(376, 32)
        Me.AV2_Slider_Back.Name = "AV2_Slider_Back"
        Me.AV2_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.AV2_Slider_Back.TabIndex = 82
        Me.AV2_Slider_Back.TabStop = False
        '
        'AV1_Slider_Back
        '
        Me.AV1_Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AV1_Slider_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AV1_Slider_Back.Location = New System.Drawing.Point(376, 8)
        Me.AV1_Slider_Back.Name = "AV1_Slider_Back"
        Me.AV1_Slider_Back.Size = New System.Drawing.Size(72, 20)
        Me.AV1_Slider_Back.TabIndex = 81
        Me.AV1_Slider_Back.TabStop = False
        '
        'lblSort_ProccessDate
        '
        Me.lblSort_ProccessDate.Location = New System.Drawing.Point(8, 104)
        Me.lblSort_ProccessDate.Name = "lblSort_ProccessDate"
        Me.lblSort_ProccessDate.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_ProccessDate.TabIndex = 62
        Me.lblSort_ProccessDate.Text = "Proccess Date"
        Me.lblSort_ProccessDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_OrderDate
        '
        Me.lblSort_OrderDate.Location = New System.Drawing.Point(8, 80)
        Me.lblSort_OrderDate.Name = "lblSort_OrderDate"
        Me.lblSort_OrderDate.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_OrderDate.TabIndex = 64
        Me.lblSort_OrderDate.Text = "Order Date"
        Me.lblSort_OrderDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Malice
        '
        Me.lblSort_Malice.Location = New System.Drawing.Point(224, 160)
        Me.lblSort_Malice.Name = "lblSort_Malice"
        Me.lblSort_Malice.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Malice.TabIndex = 56
        Me.lblSort_Malice.Text = "Malice"
        Me.lblSort_Malice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Used
        '
        Me.lblSort_Used.Location = New System.Drawing.Point(8, 56)
        Me.lblSort_Used.Name = "lblSort_Used"
        Me.lblSort_Used.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Used.TabIndex = 54
        Me.lblSort_Used.Text = "Used"
        Me.lblSort_Used.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Status
        '
        Me.lblSort_Status.Location = New System.Drawing.Point(8, 32)
        Me.lblSort_Status.Name = "lblSort_Status"
        Me.lblSort_Status.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Status.TabIndex = 15
        Me.lblSort_Status.Text = "Status"
        Me.lblSort_Status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Size
        '
        Me.lblSort_Size.Location = New System.Drawing.Point(8, 8)
        Me.lblSort_Size.Name = "lblSort_Size"
        Me.lblSort_Size.Size = New System.Drawing.Size(100, 23)
        Me.lblSort_Size.TabIndex = 19
        Me.lblSort_Size.Text = "Size"
        Me.lblSort_Size.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAV5
        '
        Me.lblAV5.Location = New System.Drawing.Point(224, 104)
        Me.lblAV5.Name = "lblAV5"
        Me.lblAV5.Size = New System.Drawing.Size(100, 23)
        Me.lblAV5.TabIndex = 76
        Me.lblAV5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Cost_Upgrade
        '
        Me.lblSort_Cost_Upgrade.Location = New System.Drawing.Point(8, 160)
        Me.lblSort_Cost_Upgrade.Name = "lblSort_Cost_Upgrade"
        Me.lblSort_Cost_Upgrade.Size = New System.Drawing.Size(104, 23)
        Me.lblSort_Cost_Upgrade.TabIndex = 78
        Me.lblSort_Cost_Upgrade.Text = "Upgrade Cost"
        Me.lblSort_Cost_Upgrade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAV3
        '
        Me.lblAV3.Location = New System.Drawing.Point(224, 56)
        Me.lblAV3.Name = "lblAV3"
        Me.lblAV3.Size = New System.Drawing.Size(100, 23)
        Me.lblAV3.TabIndex = 72
        Me.lblAV3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSort_Cost_Total
        '
        Me.lblSort_Cost_Total.Location = New System.Drawing.Point(8, 184)
        Me.lblSort_Cost_Total.Name = "lblSort_Cost_Total"
        Me.lblSort_Cost_Total.Size = New System.Drawing.Size(104, 23)
        Me.lblSort_Cost_Total.TabIndex = 80
        Me.lblSort_Cost_Total.Text = "Total Cost"
        Me.lblSort_Cost_Total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAV4
        '
        Me.lblAV4.Location = New System.Drawing.Point(224, 80)
        Me.lblAV4.Name = "lblAV4"
        Me.lblAV4.Size = New System.Drawing.Size(100, 23)
        Me.lblAV4.TabIndex = 70
        Me.lblAV4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAV1
        '
        Me.lblAV1.Location = New System.Drawing.Point(224, 8)
        Me.lblAV1.Name = "lblAV1"
        Me.lblAV1.Size = New System.Drawing.Size(100, 23)
        Me.lblAV1.TabIndex = 68
        Me.lblAV1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAV2
        '
        Me.lblAV2.Location = New System.Drawing.Point(224, 32)
        Me.lblAV2.Name = "lblAV2"
        Me.lblAV2.Size = New System.Drawing.Size(100, 23)
        Me.lblAV2.TabIndex = 66
        Me.lblAV2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picVirusContainer
        '
        Me.picVirusContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picVirusContainer.Location = New System.Drawing.Point(584, 0)
        Me.picVirusContainer.Name = "picVirusContainer"
        Me.picVirusContainer.Size = New System.Drawing.Size(184, 320)
        Me.picVirusContainer.TabIndex = 98
        Me.picVirusContainer.TabStop = False
        '
        'Statistics_Panel
        '
        Me.Statistics_Panel.BackColor = System.Drawing.Color.Transparent
        Me.Statistics_Panel.Controls.Add(Me.PCQ_Slider)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_Size)
        Me.Statistics_Panel.Controls.Add(Me.Stat_Malice)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_Used)
        Me.Statistics_Panel.Controls.Add(Me.Stat_Order_Date)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_OrderDate)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_Malice)
        Me.Statistics_Panel.Controls.Add(Me.Stat_Used)
        Me.Statistics_Panel.Controls.Add(Me.lblAV3)
        Me.Statistics_Panel.Controls.Add(Me.lblAV2)
        Me.Statistics_Panel.Controls.Add(Me.Virus_Status)
        Me.Statistics_Panel.Controls.Add(Me.lblAV4)
        Me.Statistics_Panel.Controls.Add(Me.Virus_Size)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_Cost_Total)
        Me.Statistics_Panel.Controls.Add(Me.lblAV1)
        Me.Statistics_Panel.Controls.Add(Me.Malice_Slider)
        Me.Statistics_Panel.Controls.Add(Me.Stat_PCQ)
        Me.Statistics_Panel.Controls.Add(Me.Malice_Slider_Back)
        Me.Statistics_Panel.Controls.Add(Me.AV5_Slider)
        Me.Statistics_Panel.Controls.Add(Me.Stat_AV1)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_Status)
        Me.Statistics_Panel.Controls.Add(Me.AV4_Slider)
        Me.Statistics_Panel.Controls.Add(Me.Label2)
        Me.Statistics_Panel.Controls.Add(Me.lblAV5)
        Me.Statistics_Panel.Controls.Add(Me.Cost_Total)
        Me.Statistics_Panel.Controls.Add(Me.AV3_Slider)
        Me.Statistics_Panel.Controls.Add(Me.Stat_AV3)
        Me.Statistics_Panel.Controls.Add(Me.Stat_Proccess_Date)
        Me.Statistics_Panel.Controls.Add(Me.Cost_Upgrade)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_ProccessDate)
        Me.Statistics_Panel.Controls.Add(Me.Stat_AV5)
        Me.Statistics_Panel.Controls.Add(Me.AV2_Slider)
        Me.Statistics_Panel.Controls.Add(Me.Stat_AV4)
        Me.Statistics_Panel.Controls.Add(Me.lblSort_Cost_Upgrade)
        Me.Statistics_Panel.Controls.Add(Me.Stat_AV2)
        Me.Statistics_Panel.Controls.Add(Me.AV1_Slider)
        Me.Statistics_Panel.Controls.Add(Me.AV5_Slider_Back)
        Me.Statistics_Panel.Controls.Add(Me.AV4_Slider_Back)
        Me.Statistics_Panel.Controls.Add(Me.AV3_Slider_Back)
        Me.Statistics_Panel.Controls.Add(Me.AV2_Slider_Back)
        Me.Statistics_Panel.Controls.Add(Me.AV1_Slider_Back)
        Me.Statistics_Panel.Controls.Add(Me.PCQ_Slider_Back)
        Me.Statistics_Panel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Statistics_Panel.Location = New System.Drawing.Point(304, 320)
        Me.Statistics_Panel.Name = "Statistics_Panel"
        Me.Statistics_Panel.Size = New System.Drawing.Size(464, 224)
        Me.Statistics_Panel.TabIndex = 99
        '
        'Properties_Panel
        '
        Me.Properties_Panel.BackColor = System.Drawing.Color.Transparent
        Me.Properties_Panel.Controls.Add(Me.Virus_BitRate)
        Me.Properties_Panel.Controls.Add(Me.Virus_Infects)
        Me.Properties_Panel.Controls.Add(Me.Virus_Class)
        Me.Properties_Panel.Controls.Add(Me.Virus_AI)
        Me.Properties_Panel.Controls.Add(Me.AI_Slider)
        Me.Properties_Panel.Controls.Add(Me.BitRate_Slider)
        Me.Properties_Panel.Controls.Add(Me.Infects_Slider)
        Me.Properties_Panel.Controls.Add(Me.Class_Slider)
        Me.Properties_Panel.Controls.Add(Me.Virus_Purpose)
        Me.Properties_Panel.Controls.Add(Me.lblSort_Description)
        Me.Properties_Panel.Controls.Add(Me.Virus_Description)
        Me.Properties_Panel.Controls.Add(Me.lblSort_Name)
        Me.Properties_Panel.Controls.Add(Me.lblSort_AI)
        Me.Properties_Panel.Controls.Add(Me.Char6)
        Me.Properties_Panel.Controls.Add(Me.Char5)
        Me.Properties_Panel.Controls.Add(Me.Virus_Name)
        Me.Properties_Panel.Controls.Add(Me.Char4)
        Me.Properties_Panel.Controls.Add(Me.Char3)
        Me.Properties_Panel.Controls.Add(Me.Char2)
        Me.Properties_Panel.Controls.Add(Me.Char1)
        Me.Properties_Panel.Controls.Add(Me.lblSort_BitRate)
        Me.Properties_Panel.Controls.Add(Me.lblSort_Infects)
        Me.Properties_Panel.Controls.Add(Me.lblSort_Class)
        Me.Properties_Panel.Controls.Add(Me.lblSort_Purpose)
        Me.Properties_Panel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Properties_Panel.Location = New System.Drawing.Point(304, 0)
        Me.Properties_Panel.Name = "Properties_Panel"
        Me.Properties_Panel.Size = New System.Drawing.Size(280, 320)
        Me.Properties_Panel.TabIndex = 100
        '
        'Sort_Panel
        '
        Me.Sort_Panel.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(15, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.Sort_Panel.Controls.Add(Me.VirusList)
        Me.Sort_Panel.Controls.Add(Me.ReCodeVirus)
        Me.Sort_Panel.Controls.Add(Me.Records_Found)
        Me.Sort_Panel.Controls.Add(Me.Sort_Method)
        Me.Sort_Panel.Controls.Add(Me.DeleteVirus)
        Me.Sort_Panel.Controls.Add(Me.NewVirus)
        Me.Sort_Panel.Controls.Add(Me.UpgradeVirus)
        Me.Sort_Panel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Sort_Panel.Location = New System.Drawing.Point(56, 120)
        Me.Sort_Panel.Name = "Sort_Panel"
        Me.Sort_Panel.Size = New System.Drawing.Size(192, 376)
        Me.Sort_Panel.TabIndex = 101
        '
        'VirusList
        '
        Me.VirusList.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.VirusList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VirusList.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.VirusList.Location = New System.Drawing.Point(24, 48)
        Me.VirusList.Name = "VirusList"
        Me.VirusList.Size = New System.Drawing.Size(144, 249)
        Me.VirusList.Sorted = True
        Me.VirusList.TabIndex = 87
        '
        'ReCodeVirus
        '
        Me.ReCodeVirus.BackColor = System.Drawing.Color.Black
        Me.ReCodeVirus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReCodeVirus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.ReCodeVirus.Location = New System.Drawing.Point(96, 328)
        Me.ReCodeVirus.Name = "ReCodeVirus"
        Me.ReCodeVirus.Size = New System.Drawing.Size(72, 23)
        Me.ReCodeVirus.TabIndex = 85
        Me.ReCodeVirus.Text = "Recompile"
        Me.ReCodeVirus.UseVisualStyleBackColor = False
        '
        'Records_Found
        '
        Me.Records_Found.Location = New System.Drawing.Point(112, 16)
        Me.Records_Found.Name = "Records_Found"
        Me.Records_Found.Size = New System.Drawing.Size(56, 23)
        Me.Records_Found.TabIndex = 89
        Me.Records_Found.Text = "Matches"
        Me.Records_Found.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Sort_Method
        '
        Me.Sort_Method.BackColor = System.Drawing.Color.Transparent
        Me.Sort_Method.Location = New System.Drawing.Point(24, 16)
        Me.Sort_Method.Name = "Sort_Method"
        Me.Sort_Method.Size = New System.Drawing.Size(96, 23)
        Me.Sort_Method.TabIndex = 88
        Me.Sort_Method.Text = "Name"
        Me.Sort_Method.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DeleteVirus
        '
        Me.DeleteVirus.BackColor = System.Drawing.Color.Black
        Me.DeleteVirus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteVirus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.DeleteVirus.Location = New System.Drawing.Point(96, 304)
        Me.DeleteVirus.Name = "DeleteVirus"
        Me.DeleteVirus.Size = New System.Drawing.Size(72, 23)
        Me.DeleteVirus.TabIndex = 86
        Me.DeleteVirus.Text = "Delete"
        Me.DeleteVirus.UseVisualStyleBackColor = False
        '
        'NewVirus
        '
        Me.NewVirus.BackColor = System.Drawing.Color.Black
        Me.NewVirus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NewVirus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.NewVirus.Location = New System.Drawing.Point(24, 304)
        Me.NewVirus.Name = "NewVirus"
        Me.NewVirus.Size = New System.Drawing.Size(72, 23)
        Me.NewVirus.TabIndex = 84
        Me.NewVirus.Text = "New"
        Me.NewVirus.UseVisualStyleBackColor = False
        '
        'UpgradeVirus
        '
        Me.UpgradeVirus.BackColor = System.Drawing.Color.Black
        Me.UpgradeVirus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UpgradeVirus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.UpgradeVirus.Location = New System.Drawing.Point(24, 328)
        Me.UpgradeVirus.Name = "UpgradeVirus"
        Me.UpgradeVirus.Size = New System.Drawing.Size(72, 23)
        Me.UpgradeVirus.TabIndex = 83
        Me.UpgradeVirus.Text = "Upgrade"
        Me.UpgradeVirus.UseVisualStyleBackColor = False
        '
        'Itembin_Panel
        '
        Me.Itembin_Panel.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(15, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.Itembin_Panel.Controls.Add(Me.lblCart1)
        Me.Itembin_Panel.Controls.Add(Me.Cart_Item_List)
        Me.Itembin_Panel.Controls.Add(Me.OrderCancel)
        Me.Itembin_Panel.Controls.Add(Me.VirusOrder)
        Me.Itembin_Panel.Controls.Add(Me.lblCart2)
        Me.Itembin_Panel.Controls.Add(Me.lblCart3)
        Me.Itembin_Panel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Itembin_Panel.Location = New System.Drawing.Point(8, 192)
        Me.Itembin_Panel.Name = "Itembin_Panel"
        Me.Itembin_Panel.Size = New System.Drawing.Size(288, 288)
        Me.Itembin_Panel.TabIndex = 102
        '
        'Purpose_Panel
        '
        Me.Purpose_Panel.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(15, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.Purpose_Panel.Controls.Add(Me.lblScript_Details)
        Me.Purpose_Panel.Controls.Add(Me.lblPurpose)
        Me.Purpose_Panel.Controls.Add(Me.lstPurposes)
        Me.Purpose_Panel.Controls.Add(Me.btnCancel_Script)
        Me.Purpose_Panel.Controls.Add(Me.btnAccept_Script)
        Me.Purpose_Panel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Purpose_Panel.Location = New System.Drawing.Point(8, 192)
        Me.Purpose_Panel.Name = "Purpose_Panel"
        Me.Purpose_Panel.Size = New System.Drawing.Size(568, 288)
        Me.Purpose_Panel.TabIndex = 103
        Me.Purpose_Panel.Visible = False
        '
        'lblScript_Details
        '
        Me.lblScript_Details.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblScript_Details.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScript_Details.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScript_Details.Location = New System.Drawing.Point(184, 24)
        Me.lblScript_Details.Name = "lblScript_Details"
        Me.lblScript_Details.Size = New System.Drawing.Size(368, 210)
        Me.lblScript_Details.TabIndex = 10
        '
        'lblPurpose
        '
        Me.lblPurpose.BackColor = System.Drawing.Color.Transparent
        Me.lblPurpose.Location = New System.Drawing.Point(24, 8)
        Me.lblPurpose.Name = "lblPurpose"
        Me.lblPurpose.Size = New System.Drawing.Size(144, 16)
        Me.lblPurpose.TabIndex = 1
        Me.lblPurpose.Text = "Script Aliases"
        Me.lblPurpose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstPurposes
        '
        Me.lstPurposes.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstPurposes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPurposes.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPurposes.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstPurposes.ItemHeight = 16
        Me.lstPurposes.Location = New System.Drawing.Point(16, 24)
        Me.lstPurposes.Name = "lstPurposes"
        Me.lstPurposes.Size = New System.Drawing.Size(160, 210)
        Me.lstPurposes.TabIndex = 0
        '
        'btnCancel_Script
        '
        Me.btnCancel_Script.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel_Script.Location = New System.Drawing.Point(292, 248)
        Me.btnCancel_Script.Name = "btnCancel_Script"
        Me.btnCancel_Script.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel_Script.TabIndex = 9
        Me.btnCancel_Script.Text = "Cancel"
        '
        'btnAccept_Script
        '
        Me.btnAccept_Script.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAccept_Script.Location = New System.Drawing.Point(180, 248)
        Me.btnAccept_Script.Name = "btnAccept_Script"
        Me.btnAccept_Script.Size = New System.Drawing.Size(96, 23)
        Me.btnAccept_Script.TabIndex = 2
        Me.btnAccept_Script.Text = "Ok"
        '
        'btnScan
        '
        Me.btnScan.BackColor = System.Drawing.Color.Transparent
        Me.btnScan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScan.Location = New System.Drawing.Point(8, 8)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(288, 48)
        Me.btnScan.TabIndex = 118
        '
        'PCQ
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 544)
        Me.Controls.Add(Me.btnScan)
        Me.Controls.Add(Me.Purpose_Panel)
        Me.Controls.Add(Me.Sort_Panel)
        Me.Controls.Add(Me.Properties_Panel)
        Me.Controls.Add(Me.Statistics_Panel)
        Me.Controls.Add(Me.picVirusContainer)
        Me.Controls.Add(Me.lblPCQVersion)
        Me.Controls.Add(Me.Itembin_Panel)
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "PCQ"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "PCQ"
        CType(Me.PCQ_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PCQ_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Malice_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Malice_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV5_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV4_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV3_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV2_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV1_Slider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV5_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV4_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV3_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV2_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AV1_Slider_Back, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVirusContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Statistics_Panel.ResumeLayout(False)
        Me.Properties_Panel.ResumeLayout(False)
        Me.Properties_Panel.PerformLayout()
        Me.Sort_Panel.ResumeLayout(False)
        Me.Itembin_Panel.ResumeLayout(False)
        Me.Purpose_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    End Class
