<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Terminal_IO_Textbox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents slider As System.Windows.Forms.PictureBox
    Private WithEvents pnlSlider As System.Windows.Forms.Panel
    Private WithEvents txtOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents Focus_Target As System.Windows.Forms.Button
    Friend WithEvents Operations As System.Windows.Forms.ContextMenu
    Friend WithEvents btnClear As System.Windows.Forms.MenuItem
    Friend WithEvents btnExpand As System.Windows.Forms.MenuItem
    Friend WithEvents btnCollapse As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents btnSensor As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlSlider = New System.Windows.Forms.Panel
        Me.slider = New System.Windows.Forms.PictureBox
        Me.txtOutput = New System.Windows.Forms.RichTextBox
        Me.Operations = New System.Windows.Forms.ContextMenu
        Me.btnSensor = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.btnExpand = New System.Windows.Forms.MenuItem
        Me.btnCollapse = New System.Windows.Forms.MenuItem
        Me.btnClear = New System.Windows.Forms.MenuItem
        Me.Focus_Target = New System.Windows.Forms.Button
        Me.pnlSlider.SuspendLayout()
        CType(Me.slider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSlider
        '
        Me.pnlSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.pnlSlider.Controls.Add(Me.slider)
        Me.pnlSlider.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSlider.Location = New System.Drawing.Point(600, 0)
        Me.pnlSlider.Name = "pnlSlider"
        Me.pnlSlider.Size = New System.Drawing.Size(16, 400)
        Me.pnlSlider.TabIndex = 1
        '
        'slider
        '
        Me.slider.BackColor = System.Drawing.Color.DodgerBlue
        Me.slider.Location = New System.Drawing.Point(0, 0)
        Me.slider.Name = "slider"
        Me.slider.Size = New System.Drawing.Size(16, 288)
        Me.slider.TabIndex = 0
        Me.slider.TabStop = False
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.txtOutput.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOutput.ContextMenu = Me.Operations
        Me.txtOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOutput.DetectUrls = False
        Me.txtOutput.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.ForeColor = System.Drawing.Color.White
        Me.txtOutput.Location = New System.Drawing.Point(8, 8)
        Me.txtOutput.MaxLength = 50000
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtOutput.Size = New System.Drawing.Size(584, 384)
        Me.txtOutput.TabIndex = 2
        Me.txtOutput.TabStop = False
        Me.txtOutput.Text = ""
        Me.txtOutput.WordWrap = False
        '
        'Operations
        '
        Me.Operations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnSensor, Me.MenuItem2, Me.btnExpand, Me.btnCollapse, Me.btnClear})
        '
        'btnSensor
        '
        Me.btnSensor.Index = 0
        Me.btnSensor.Text = "Disable Intelisense"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'btnExpand
        '
        Me.btnExpand.Index = 2
        Me.btnExpand.Text = "Expand"
        '
        'btnCollapse
        '
        Me.btnCollapse.Index = 3
        Me.btnCollapse.Text = "Collapse"
        '
        'btnClear
        '
        Me.btnClear.Index = 4
        Me.btnClear.Text = "Clear All"
        '
        'Focus_Target
        '
        Me.Focus_Target.Location = New System.Drawing.Point(-40, -40)
        Me.Focus_Target.Name = "Focus_Target"
        Me.Focus_Target.Size = New System.Drawing.Size(24, 24)
        Me.Focus_Target.TabIndex = 3
        '
        'Terminal_IO_Textbox
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.pnlSlider)
        Me.Controls.Add(Me.Focus_Target)
        Me.Name = "Terminal_IO_Textbox"
        Me.Size = New System.Drawing.Size(616, 400)
        Me.pnlSlider.ResumeLayout(False)
        CType(Me.slider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
