<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dufflebag
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Slider_Back As System.Windows.Forms.Label
    Friend WithEvents lstHardware As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPhreakbox_Ports As System.Windows.Forms.Label
    Friend WithEvents lblDufflebag_Room As System.Windows.Forms.Label
    Friend WithEvents lblAppearance As System.Windows.Forms.Label
    Friend WithEvents Slider_Front As System.Windows.Forms.Label
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Label
    Friend WithEvents Hardware As System.Windows.Forms.ContextMenu
    Friend WithEvents btnRemove_Item As System.Windows.Forms.MenuItem
    Friend WithEvents lstPhreakboxes As System.Windows.Forms.ListBox
    Friend WithEvents PhreakBox As System.Windows.Forms.ContextMenu
    Friend WithEvents btnRemove_PhreakBox As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstHardware = New System.Windows.Forms.ListBox
        Me.Hardware = New System.Windows.Forms.ContextMenu
        Me.btnRemove_Item = New System.Windows.Forms.MenuItem
        Me.Panel = New System.Windows.Forms.Panel
        Me.lstPhreakboxes = New System.Windows.Forms.ListBox
        Me.PhreakBox = New System.Windows.Forms.ContextMenu
        Me.btnRemove_PhreakBox = New System.Windows.Forms.MenuItem
        Me.lblAppearance = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Slider_Front = New System.Windows.Forms.Label
        Me.Slider_Back = New System.Windows.Forms.Label
        Me.lblPhreakbox_Ports = New System.Windows.Forms.Label
        Me.lblDufflebag_Room = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Label
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstHardware
        '
        Me.lstHardware.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lstHardware.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstHardware.ContextMenu = Me.Hardware
        Me.lstHardware.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstHardware.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstHardware.ItemHeight = 16
        Me.lstHardware.Location = New System.Drawing.Point(12, 58)
        Me.lstHardware.Name = "lstHardware"
        Me.lstHardware.Size = New System.Drawing.Size(495, 194)
        Me.lstHardware.Sorted = True
        Me.lstHardware.TabIndex = 0
        '
        'Hardware
        '
        Me.Hardware.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnRemove_Item})
        '
        'btnRemove_Item
        '
        Me.btnRemove_Item.Index = 0
        Me.btnRemove_Item.Text = "Remove Item"
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.Color.FromArgb(30, 30, 30)
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstPhreakboxes, Me.lblAppearance, Me.Label1, Me.Slider_Front, Me.Slider_Back, Me.lblPhreakbox_Ports, Me.lblDufflebag_Room, Me.Label2, Me.lstHardware, Me.btnExit})
        Me.Panel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Panel.Location = New System.Drawing.Point(36, 180)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(728, 268)
        Me.Panel.TabIndex = 3
        '
        'lstPhreakboxes
        '
        Me.lstPhreakboxes.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lstPhreakboxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPhreakboxes.ContextMenu = Me.PhreakBox
        Me.lstPhreakboxes.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPhreakboxes.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstPhreakboxes.ItemHeight = 16
        Me.lstPhreakboxes.Location = New System.Drawing.Point(514, 90)
        Me.lstPhreakboxes.Name = "lstPhreakboxes"
        Me.lstPhreakboxes.Size = New System.Drawing.Size(200, 162)
        Me.lstPhreakboxes.Sorted = True
        Me.lstPhreakboxes.TabIndex = 10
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
        'lblAppearance
        '
        Me.lblAppearance.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppearance.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblAppearance.Location = New System.Drawing.Point(516, 40)
        Me.lblAppearance.Name = "lblAppearance"
        Me.lblAppearance.Size = New System.Drawing.Size(198, 16)
        Me.lblAppearance.TabIndex = 9
        Me.lblAppearance.Text = "Appearance :"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(494, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Item                                  Ammo     ROF     Space     Concealability"
        '
        'Slider_Front
        '
        Me.Slider_Front.BackColor = System.Drawing.Color.DodgerBlue
        Me.Slider_Front.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Slider_Front.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Slider_Front.Location = New System.Drawing.Point(105, 17)
        Me.Slider_Front.Name = "Slider_Front"
        Me.Slider_Front.Size = New System.Drawing.Size(8, 12)
        Me.Slider_Front.TabIndex = 7
        '
        'Slider_Back
        '
        Me.Slider_Back.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Slider_Back.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Slider_Back.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Slider_Back.Location = New System.Drawing.Point(103, 15)
        Me.Slider_Back.Name = "Slider_Back"
        Me.Slider_Back.Size = New System.Drawing.Size(404, 16)
        Me.Slider_Back.TabIndex = 6
        '
        'lblPhreakbox_Ports
        '
        Me.lblPhreakbox_Ports.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhreakbox_Ports.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPhreakbox_Ports.Location = New System.Drawing.Point(516, 64)
        Me.lblPhreakbox_Ports.Name = "lblPhreakbox_Ports"
        Me.lblPhreakbox_Ports.Size = New System.Drawing.Size(198, 16)
        Me.lblPhreakbox_Ports.TabIndex = 5
        Me.lblPhreakbox_Ports.Text = "Phreakbox Ports"
        '
        'lblDufflebag_Room
        '
        Me.lblDufflebag_Room.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDufflebag_Room.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblDufflebag_Room.Location = New System.Drawing.Point(516, 18)
        Me.lblDufflebag_Room.Name = "lblDufflebag_Room"
        Me.lblDufflebag_Room.Size = New System.Drawing.Size(198, 16)
        Me.lblDufflebag_Room.TabIndex = 4
        Me.lblDufflebag_Room.Text = "Duffle Bag Room"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(12, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Duffle Bag"
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnExit.Location = New System.Drawing.Point(712, -1)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(16, 16)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "X"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dufflebag
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "dufflebag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "dufflebag"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Lime
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
