<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class File_System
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
        Me.File_List = New System.Windows.Forms.ListBox
        Me.Context_Menu = New System.Windows.Forms.ContextMenu
        Me.btnCut = New System.Windows.Forms.MenuItem
        Me.btnCopy = New System.Windows.Forms.MenuItem
        Me.btnPaste = New System.Windows.Forms.MenuItem
        Me.btnDelete = New System.Windows.Forms.MenuItem
        Me.btnRename = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.btnEncrypt = New System.Windows.Forms.MenuItem
        Me.btnDecrypt = New System.Windows.Forms.MenuItem
        Me.btnCompress = New System.Windows.Forms.MenuItem
        Me.btnDecompress = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.btnNew_Directory = New System.Windows.Forms.MenuItem
        Me.btnNew_Macro = New System.Windows.Forms.MenuItem
        Me.btnNewMemmo = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.btnVirus_Scan = New System.Windows.Forms.MenuItem
        Me.AddressBar = New System.Windows.Forms.TextBox
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.Properties = New System.Windows.Forms.Panel
        Me.txtType = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Cbar_Front = New System.Windows.Forms.Label
        Me.Cbar_Back = New System.Windows.Forms.Label
        Me.Ebar_Front = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Ebar_Back = New System.Windows.Forms.Label
        Me.txtDate = New System.Windows.Forms.Label
        Me.txtSize = New System.Windows.Forms.Label
        Me.lblProperties = New System.Windows.Forms.Label
        Me.btnDIRUP = New System.Windows.Forms.Button
        Me.btnEnter = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.txtRename = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDIR_Name = New System.Windows.Forms.TextBox
        Me.pnlNewDIR = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCreate_DIR = New System.Windows.Forms.Button
        Me.Properties.SuspendLayout()
        Me.pnlNewDIR.SuspendLayout()
        Me.SuspendLayout()
        '
        'File_List
        '
        Me.File_List.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.File_List.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.File_List.ContextMenu = Me.Context_Menu
        Me.File_List.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.File_List.ForeColor = System.Drawing.Color.White
        Me.File_List.ItemHeight = 17
        Me.File_List.Location = New System.Drawing.Point(52, 72)
        Me.File_List.Name = "File_List"
        Me.File_List.ScrollAlwaysVisible = True
        Me.File_List.Size = New System.Drawing.Size(664, 442)
        Me.File_List.TabIndex = 123
        '
        'Context_Menu
        '
        Me.Context_Menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnCut, Me.btnCopy, Me.btnPaste, Me.btnDelete, Me.btnRename, Me.MenuItem1, Me.btnEncrypt, Me.btnDecrypt, Me.btnCompress, Me.btnDecompress, Me.MenuItem7, Me.btnNew_Directory, Me.btnNew_Macro, Me.btnNewMemmo, Me.MenuItem2, Me.btnVirus_Scan})
        '
        'btnCut
        '
        Me.btnCut.Index = 0
        Me.btnCut.Text = "&Cut"
        '
        'btnCopy
        '
        Me.btnCopy.Index = 1
        Me.btnCopy.Text = "&Copy"
        '
        'btnPaste
        '
        Me.btnPaste.Index = 2
        Me.btnPaste.Text = "&Paste"
        '
        'btnDelete
        '
        Me.btnDelete.Index = 3
        Me.btnDelete.Text = "&Delete"
        '
        'btnRename
        '
        Me.btnRename.Index = 4
        Me.btnRename.Text = "&Rename"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 5
        Me.MenuItem1.Text = "-"
        '
        'btnEncrypt
        '
        Me.btnEncrypt.Index = 6
        Me.btnEncrypt.Text = "Encrypt"
        '
        'btnDecrypt
        '
        Me.btnDecrypt.Index = 7
        Me.btnDecrypt.Text = "Decrypt"
        '
        'btnCompress
        '
        Me.btnCompress.Index = 8
        Me.btnCompress.Text = "Compress"
        '
        'btnDecompress
        '
        Me.btnDecompress.Index = 9
        Me.btnDecompress.Text = "Decompress"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 10
        Me.MenuItem7.Text = "-"
        '
        'btnNew_Directory
        '
        Me.btnNew_Directory.Index = 11
        Me.btnNew_Directory.Text = "New Directory"
        '
        'btnNew_Macro
        '
        Me.btnNew_Macro.Index = 12
        Me.btnNew_Macro.Text = "New Macro"
        '
        'btnNewMemmo
        '
        Me.btnNewMemmo.Index = 13
        Me.btnNewMemmo.Text = "New &Memmo"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 14
        Me.MenuItem2.Text = "-"
        '
        'btnVirus_Scan
        '
        Me.btnVirus_Scan.Index = 15
        Me.btnVirus_Scan.Text = "Virus Scan"
        '
        'AddressBar
        '
        Me.AddressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AddressBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AddressBar.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.AddressBar.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressBar.ForeColor = System.Drawing.Color.White
        Me.AddressBar.Location = New System.Drawing.Point(76, 23)
        Me.AddressBar.MaxLength = 500
        Me.AddressBar.Name = "AddressBar"
        Me.AddressBar.Size = New System.Drawing.Size(550, 24)
        Me.AddressBar.TabIndex = 124
        Me.AddressBar.Text = "c:\"
        '
        'txtSource
        '
        Me.txtSource.AcceptsReturn = True
        Me.txtSource.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSource.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSource.ForeColor = System.Drawing.Color.White
        Me.txtSource.Location = New System.Drawing.Point(0, 552)
        Me.txtSource.MaxLength = 500
        Me.txtSource.Multiline = True
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSource.Size = New System.Drawing.Size(768, 16)
        Me.txtSource.TabIndex = 136
        Me.txtSource.Visible = False
        Me.txtSource.WordWrap = False
        '
        'Properties
        '
        Me.Properties.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Properties.Controls.Add(Me.lblProperties)
        Me.Properties.Controls.Add(Me.txtType)
        Me.Properties.Controls.Add(Me.Label14)
        Me.Properties.Controls.Add(Me.Cbar_Front)
        Me.Properties.Controls.Add(Me.Cbar_Back)
        Me.Properties.Controls.Add(Me.Ebar_Front)
        Me.Properties.Controls.Add(Me.Label12)
        Me.Properties.Controls.Add(Me.Ebar_Back)
        Me.Properties.Controls.Add(Me.txtDate)
        Me.Properties.Controls.Add(Me.txtSize)
        Me.Properties.Location = New System.Drawing.Point(656, 0)
        Me.Properties.Name = "Properties"
        Me.Properties.Size = New System.Drawing.Size(112, 24)
        Me.Properties.TabIndex = 137
        Me.Properties.Visible = False
        '
        'txtType
        '
        Me.txtType.BackColor = System.Drawing.Color.Transparent
        Me.txtType.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtType.Location = New System.Drawing.Point(4, 56)
        Me.txtType.Name = "txtType"
        Me.txtType.Size = New System.Drawing.Size(104, 16)
        Me.txtType.TabIndex = 11
        Me.txtType.Text = "Type"
        Me.txtType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(60, 152)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(8, 280)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Compression Level"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cbar_Front
        '
        Me.Cbar_Front.BackColor = System.Drawing.Color.White
        Me.Cbar_Front.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cbar_Front.Location = New System.Drawing.Point(76, 144)
        Me.Cbar_Front.Name = "Cbar_Front"
        Me.Cbar_Front.Size = New System.Drawing.Size(24, 288)
        Me.Cbar_Front.TabIndex = 8
        '
        'Cbar_Back
        '
        Me.Cbar_Back.BackColor = System.Drawing.Color.DodgerBlue
        Me.Cbar_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cbar_Back.Location = New System.Drawing.Point(76, 144)
        Me.Cbar_Back.Name = "Cbar_Back"
        Me.Cbar_Back.Size = New System.Drawing.Size(24, 296)
        Me.Cbar_Back.TabIndex = 6
        '
        'Ebar_Front
        '
        Me.Ebar_Front.BackColor = System.Drawing.Color.White
        Me.Ebar_Front.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ebar_Front.Location = New System.Drawing.Point(28, 144)
        Me.Ebar_Front.Name = "Ebar_Front"
        Me.Ebar_Front.Size = New System.Drawing.Size(24, 288)
        Me.Ebar_Front.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(8, 280)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Encryption Level"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Ebar_Back
        '
        Me.Ebar_Back.BackColor = System.Drawing.Color.DodgerBlue
        Me.Ebar_Back.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ebar_Back.Location = New System.Drawing.Point(28, 144)
        Me.Ebar_Back.Name = "Ebar_Back"
        Me.Ebar_Back.Size = New System.Drawing.Size(24, 296)
        Me.Ebar_Back.TabIndex = 3
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.Transparent
        Me.txtDate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.Location = New System.Drawing.Point(4, 80)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(104, 16)
        Me.txtDate.TabIndex = 2
        Me.txtDate.Text = "Date"
        Me.txtDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSize
        '
        Me.txtSize.BackColor = System.Drawing.Color.Transparent
        Me.txtSize.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSize.Location = New System.Drawing.Point(4, 32)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(104, 16)
        Me.txtSize.TabIndex = 1
        Me.txtSize.Text = "Size"
        Me.txtSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProperties
        '
        Me.lblProperties.BackColor = System.Drawing.Color.Transparent
        Me.lblProperties.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProperties.Location = New System.Drawing.Point(4, 5)
        Me.lblProperties.Name = "lblProperties"
        Me.lblProperties.Size = New System.Drawing.Size(104, 16)
        Me.lblProperties.TabIndex = 0
        Me.lblProperties.Text = "File Properties"
        Me.lblProperties.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDIRUP
        '
        Me.btnDIRUP.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDIRUP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDIRUP.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDIRUP.ForeColor = System.Drawing.Color.White
        Me.btnDIRUP.Location = New System.Drawing.Point(52, 24)
        Me.btnDIRUP.Name = "btnDIRUP"
        Me.btnDIRUP.Size = New System.Drawing.Size(24, 22)
        Me.btnDIRUP.TabIndex = 138
        Me.btnDIRUP.Text = "^"
        Me.btnDIRUP.UseVisualStyleBackColor = False
        '
        'btnEnter
        '
        Me.btnEnter.BackColor = System.Drawing.Color.DimGray
        Me.btnEnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnter.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnter.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnEnter.Location = New System.Drawing.Point(626, 24)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(88, 22)
        Me.btnEnter.TabIndex = 139
        Me.btnEnter.Text = "Enter"
        Me.btnEnter.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(624, 24)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 22)
        Me.btnClose.TabIndex = 140
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        Me.btnClose.Visible = False
        '
        'txtRename
        '
        Me.txtRename.BackColor = System.Drawing.Color.Gainsboro
        Me.txtRename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRename.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtRename.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRename.Location = New System.Drawing.Point(296, 273)
        Me.txtRename.MaxLength = 30
        Me.txtRename.Name = "txtRename"
        Me.txtRename.Size = New System.Drawing.Size(176, 23)
        Me.txtRename.TabIndex = 141
        Me.txtRename.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(51, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(664, 24)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "                 Name                          Size            T" & _
            "ype      E    C               Date        "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDIR_Name
        '
        Me.txtDIR_Name.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDIR_Name.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDIR_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtDIR_Name.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDIR_Name.Location = New System.Drawing.Point(24, 23)
        Me.txtDIR_Name.MaxLength = 30
        Me.txtDIR_Name.Name = "txtDIR_Name"
        Me.txtDIR_Name.Size = New System.Drawing.Size(176, 23)
        Me.txtDIR_Name.TabIndex = 143
        '
        'pnlNewDIR
        '
        Me.pnlNewDIR.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.pnlNewDIR.Controls.Add(Me.Label2)
        Me.pnlNewDIR.Controls.Add(Me.txtDIR_Name)
        Me.pnlNewDIR.Controls.Add(Me.btnCreate_DIR)
        Me.pnlNewDIR.Location = New System.Drawing.Point(232, 256)
        Me.pnlNewDIR.Name = "pnlNewDIR"
        Me.pnlNewDIR.Size = New System.Drawing.Size(304, 56)
        Me.pnlNewDIR.TabIndex = 144
        Me.pnlNewDIR.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 16)
        Me.Label2.TabIndex = 144
        Me.Label2.Text = "New Directory Name"
        '
        'btnCreate_DIR
        '
        Me.btnCreate_DIR.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCreate_DIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreate_DIR.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate_DIR.ForeColor = System.Drawing.Color.White
        Me.btnCreate_DIR.Location = New System.Drawing.Point(208, 24)
        Me.btnCreate_DIR.Name = "btnCreate_DIR"
        Me.btnCreate_DIR.Size = New System.Drawing.Size(72, 22)
        Me.btnCreate_DIR.TabIndex = 145
        Me.btnCreate_DIR.Text = "Create"
        Me.btnCreate_DIR.UseVisualStyleBackColor = False
        '
        'File_System
        '
        Me.AcceptButton = Me.btnEnter
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 568)
        Me.Controls.Add(Me.pnlNewDIR)
        Me.Controls.Add(Me.Properties)
        Me.Controls.Add(Me.txtRename)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.File_List)
        Me.Controls.Add(Me.btnDIRUP)
        Me.Controls.Add(Me.AddressBar)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "File_System"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SH Explorer"
        Me.TopMost = True
        Me.Properties.ResumeLayout(False)
        Me.pnlNewDIR.ResumeLayout(False)
        Me.pnlNewDIR.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents File_List As System.Windows.Forms.ListBox
    Friend WithEvents AddressBar As System.Windows.Forms.TextBox
    Friend WithEvents Ebar_Back As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Ebar_Front As System.Windows.Forms.Label
    Friend WithEvents txtSize As System.Windows.Forms.Label
    Friend WithEvents txtDate As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Cbar_Front As System.Windows.Forms.Label
    Friend WithEvents Cbar_Back As System.Windows.Forms.Label
    Friend WithEvents btnDIRUP As System.Windows.Forms.Button
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents Properties As System.Windows.Forms.Panel
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents txtType As System.Windows.Forms.Label
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents btnCut As System.Windows.Forms.MenuItem
    Friend WithEvents btnCopy As System.Windows.Forms.MenuItem
    Friend WithEvents btnPaste As System.Windows.Forms.MenuItem
    Friend WithEvents btnDelete As System.Windows.Forms.MenuItem
    Friend WithEvents btnRename As System.Windows.Forms.MenuItem
    Friend WithEvents txtRename As System.Windows.Forms.TextBox
    Friend WithEvents btnNewMemmo As System.Windows.Forms.MenuItem
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Context_Menu As System.Windows.Forms.ContextMenu
    Friend WithEvents lblProperties As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnEncrypt As System.Windows.Forms.MenuItem
    Friend WithEvents btnDecrypt As System.Windows.Forms.MenuItem
    Friend WithEvents btnCompress As System.Windows.Forms.MenuItem
    Friend WithEvents btnDecompress As System.Windows.Forms.MenuItem
    Friend WithEvents btnNew_Macro As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents btnVirus_Scan As System.Windows.Forms.MenuItem
    Friend WithEvents btnNew_Directory As System.Windows.Forms.MenuItem
    Friend WithEvents txtDIR_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCreate_DIR As System.Windows.Forms.Button
    Friend WithEvents pnlNewDIR As System.Windows.Forms.Panel
End Class
