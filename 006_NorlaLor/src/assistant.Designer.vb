<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class assistant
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

    Friend WithEvents Positioning As System.Windows.Forms.Timer
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents btnAsk As System.Windows.Forms.Button
    Friend WithEvents results As System.Windows.Forms.ComboBox
    Friend WithEvents Pic As System.Windows.Forms.PictureBox
    Friend WithEvents lblDialog As System.Windows.Forms.Label
    Friend WithEvents lblTutorial As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Pic = New System.Windows.Forms.PictureBox
        Me.Positioning = New System.Windows.Forms.Timer(Me.components)
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnAsk = New System.Windows.Forms.Button
        Me.results = New System.Windows.Forms.ComboBox
        Me.lblDialog = New System.Windows.Forms.Label
        Me.lblTutorial = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Pic
        '
        Me.Pic.BackColor = System.Drawing.Color.Navy
        Me.Pic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pic.Location = New System.Drawing.Point(8, 8)
        Me.Pic.Name = "Pic"
        Me.Pic.Size = New System.Drawing.Size(168, 192)
        Me.Pic.TabIndex = 0
        Me.Pic.TabStop = False
        '
        'Positioning
        '
        Me.Positioning.Interval = 50
        '
        'txtHelp
        '
        Me.txtHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHelp.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtHelp.Location = New System.Drawing.Point(184, 32)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(552, 168)
        Me.txtHelp.TabIndex = 1
        Me.txtHelp.Text = ""
        Me.txtHelp.Visible = False
        '
        'btnBrowse
        '
        Me.btnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.Location = New System.Drawing.Point(10, 200)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(80, 24)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Location = New System.Drawing.Point(94, 200)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(80, 24)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Ask ?"
        '
        'btnAsk
        '
        Me.btnAsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAsk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAsk.Location = New System.Drawing.Point(640, 8)
        Me.btnAsk.Name = "btnAsk"
        Me.btnAsk.Size = New System.Drawing.Size(72, 24)
        Me.btnAsk.TabIndex = 5
        Me.btnAsk.Text = "Ask"
        Me.btnAsk.Visible = False
        '
        'results
        '
        Me.results.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.results.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.results.ForeColor = System.Drawing.Color.White
        Me.results.Location = New System.Drawing.Point(184, 8)
        Me.results.MaxDropDownItems = 15
        Me.results.Name = "results"
        Me.results.Size = New System.Drawing.Size(456, 24)
        Me.results.TabIndex = 6
        Me.results.Text = "Type your question here."
        Me.results.Visible = False
        '
        'lblDialog
        '
        Me.lblDialog.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDialog.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDialog.Location = New System.Drawing.Point(72, 8)
        Me.lblDialog.Name = "lblDialog"
        Me.lblDialog.Size = New System.Drawing.Size(32, 192)
        Me.lblDialog.TabIndex = 8
        Me.lblDialog.Visible = False
        '
        'lblTutorial
        '
        Me.lblTutorial.BackColor = System.Drawing.Color.Transparent
        Me.lblTutorial.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTutorial.Location = New System.Drawing.Point(8, 8)
        Me.lblTutorial.Name = "lblTutorial"
        Me.lblTutorial.Size = New System.Drawing.Size(168, 16)
        Me.lblTutorial.TabIndex = 9
        Me.lblTutorial.Text = "Watch Tutorial"
        Me.lblTutorial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTutorial.Visible = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(728, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(16, 16)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "X"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'assistant
        '
        Me.AcceptButton = Me.btnAsk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(744, 232)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnClose, Me.lblTutorial, Me.lblDialog, Me.results, Me.btnAsk, Me.btnSearch, Me.btnBrowse, Me.txtHelp, Me.Pic})
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "assistant"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "assistant"
        Me.ResumeLayout(False)

    End Sub

End Class
