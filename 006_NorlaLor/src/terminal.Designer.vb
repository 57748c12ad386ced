<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class terminal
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

    ' The other controls are declared in terminal.vb and terminal.6.vb.
    Friend WithEvents btnRefresh_PCQ As System.Windows.Forms.MenuItem
    Friend WithEvents btnAdd_Route As System.Windows.Forms.MenuItem
    Friend WithEvents btnClear_Routes As System.Windows.Forms.MenuItem
    Friend WithEvents btnRefresh_Routes As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlTerminal = New System.Windows.Forms.Panel
        Me.pnlEditor = New System.Windows.Forms.Panel
        Me.txtEditor = New System.Windows.Forms.TextBox
        Me.lblEditor = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Label
        Me.Terminal_IO = New Terminal_IO_Textbox
        Me.pnlInput = New System.Windows.Forms.Panel
        Me.lblsyntax_guide = New System.Windows.Forms.Label
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.btnEnter = New System.Windows.Forms.Button
        Me.PCQ_List = New System.Windows.Forms.ListBox
        Me.PCQ = New System.Windows.Forms.ContextMenu
        Me.btnRefresh_PCQ = New System.Windows.Forms.MenuItem
        Me.btnAdd_Route = New System.Windows.Forms.MenuItem
        Me.btnClear_Routes = New System.Windows.Forms.MenuItem
        Me.btnRefresh_Routes = New System.Windows.Forms.MenuItem
        Me.Routing_Table = New System.Windows.Forms.ListBox
        Me.picVirusContainer = New System.Windows.Forms.PictureBox
        Me.Macro_Delay = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTerminal.SuspendLayout()
        Me.pnlEditor.SuspendLayout()
        Me.pnlInput.SuspendLayout()
        CType(Me.picVirusContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTerminal
        '
        Me.pnlTerminal.BackColor = System.Drawing.Color.Black
        Me.pnlTerminal.Controls.Add(Me.pnlEditor)
        Me.pnlTerminal.Controls.Add(Me.Terminal_IO)
        Me.pnlTerminal.Controls.Add(Me.pnlInput)
        Me.pnlTerminal.Location = New System.Drawing.Point(0, 0)
        Me.pnlTerminal.Name = "pnlTerminal"
        Me.pnlTerminal.Size = New System.Drawing.Size(584, 544)
        Me.pnlTerminal.TabIndex = 0
        '
        'pnlEditor
        '
        Me.pnlEditor.Controls.Add(Me.txtEditor)
        Me.pnlEditor.Controls.Add(Me.lblEditor)
        Me.pnlEditor.Controls.Add(Me.btnSave)
        Me.pnlEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEditor.Location = New System.Drawing.Point(0, 0)
        Me.pnlEditor.Name = "pnlEditor"
        Me.pnlEditor.Size = New System.Drawing.Size(584, 520)
        Me.pnlEditor.TabIndex = 2
        Me.pnlEditor.Visible = False
        '
        'txtEditor
        '
        Me.txtEditor.AcceptsReturn = True
        Me.txtEditor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEditor.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditor.Location = New System.Drawing.Point(0, 24)
        Me.txtEditor.MaxLength = 50000
        Me.txtEditor.Multiline = True
        Me.txtEditor.Name = "txtEditor"
        Me.txtEditor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEditor.Size = New System.Drawing.Size(584, 472)
        Me.txtEditor.TabIndex = 0
        '
        'lblEditor
        '
        Me.lblEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEditor.Location = New System.Drawing.Point(0, 0)
        Me.lblEditor.Name = "lblEditor"
        Me.lblEditor.Size = New System.Drawing.Size(584, 24)
        Me.lblEditor.TabIndex = 1
        Me.lblEditor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnSave.Location = New System.Drawing.Point(0, 496)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(584, 24)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save and Close"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Terminal_IO
        '
        Me.Terminal_IO.Location = New System.Drawing.Point(0, 0)
        Me.Terminal_IO.Name = "Terminal_IO"
        Me.Terminal_IO.Size = New System.Drawing.Size(584, 520)
        Me.Terminal_IO.TabIndex = 1
        Me.Terminal_IO.TabStop = False
        '
        'pnlInput
        '
        Me.pnlInput.Controls.Add(Me.lblsyntax_guide)
        Me.pnlInput.Controls.Add(Me.txtCommand)
        Me.pnlInput.Controls.Add(Me.btnEnter)
        Me.pnlInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlInput.Location = New System.Drawing.Point(0, 520)
        Me.pnlInput.Name = "pnlInput"
        Me.pnlInput.Size = New System.Drawing.Size(584, 24)
        Me.pnlInput.TabIndex = 0
        '
        'lblsyntax_guide
        '
        Me.lblsyntax_guide.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblsyntax_guide.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsyntax_guide.Location = New System.Drawing.Point(360, 0)
        Me.lblsyntax_guide.Name = "lblsyntax_guide"
        Me.lblsyntax_guide.Size = New System.Drawing.Size(160, 24)
        Me.lblsyntax_guide.TabIndex = 2
        Me.lblsyntax_guide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblsyntax_guide.Visible = False
        '
        'txtCommand
        '
        Me.txtCommand.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCommand.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommand.Location = New System.Drawing.Point(0, 3)
        Me.txtCommand.MaxLength = 500
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(520, 17)
        Me.txtCommand.TabIndex = 0
        '
        'btnEnter
        '
        Me.btnEnter.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnter.Location = New System.Drawing.Point(520, 0)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(64, 24)
        Me.btnEnter.TabIndex = 1
        Me.btnEnter.TabStop = False
        Me.btnEnter.Text = "Enter"
        '
        'PCQ_List
        '
        Me.PCQ_List.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PCQ_List.ContextMenu = Me.PCQ
        Me.PCQ_List.Font = New System.Drawing.Font("Courier New", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PCQ_List.IntegralHeight = False
        Me.PCQ_List.Location = New System.Drawing.Point(588, 4)
        Me.PCQ_List.Name = "PCQ_List"
        Me.PCQ_List.Size = New System.Drawing.Size(176, 264)
        Me.PCQ_List.TabIndex = 1
        Me.PCQ_List.TabStop = False
        '
        'PCQ
        '
        Me.PCQ.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnRefresh_PCQ, Me.btnAdd_Route, Me.btnClear_Routes, Me.btnRefresh_Routes})
        '
        'btnRefresh_PCQ
        '
        Me.btnRefresh_PCQ.Index = 0
        Me.btnRefresh_PCQ.Text = "Refresh PCQ"
        '
        'btnAdd_Route
        '
        Me.btnAdd_Route.Index = 1
        Me.btnAdd_Route.Text = "Add Route"
        '
        'btnClear_Routes
        '
        Me.btnClear_Routes.Index = 2
        Me.btnClear_Routes.Text = "Clear Routes"
        '
        'btnRefresh_Routes
        '
        Me.btnRefresh_Routes.Index = 3
        Me.btnRefresh_Routes.Text = "Refresh Routes"
        '
        'Routing_Table
        '
        Me.Routing_Table.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Routing_Table.ContextMenu = Me.PCQ
        Me.Routing_Table.Font = New System.Drawing.Font("Courier New", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Routing_Table.IntegralHeight = False
        Me.Routing_Table.Location = New System.Drawing.Point(588, 276)
        Me.Routing_Table.Name = "Routing_Table"
        Me.Routing_Table.Size = New System.Drawing.Size(176, 264)
        Me.Routing_Table.TabIndex = 2
        Me.Routing_Table.TabStop = False
        '
        'picVirusContainer
        '
        Me.picVirusContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.picVirusContainer.Location = New System.Drawing.Point(584, 0)
        Me.picVirusContainer.Name = "picVirusContainer"
        Me.picVirusContainer.Size = New System.Drawing.Size(184, 544)
        Me.picVirusContainer.TabIndex = 3
        Me.picVirusContainer.TabStop = False
        '
        'Macro_Delay
        '
        Me.Macro_Delay.Interval = 1000
        '
        'terminal
        '
        Me.AcceptButton = Me.btnEnter
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 544)
        Me.Controls.Add(Me.pnlTerminal)
        Me.Controls.Add(Me.PCQ_List)
        Me.Controls.Add(Me.Routing_Table)
        Me.Controls.Add(Me.picVirusContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "terminal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "terminal"
        Me.pnlTerminal.ResumeLayout(False)
        Me.pnlEditor.ResumeLayout(False)
        Me.pnlEditor.PerformLayout()
        Me.pnlInput.ResumeLayout(False)
        Me.pnlInput.PerformLayout()
        CType(Me.picVirusContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
