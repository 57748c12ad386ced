<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tasks
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstTasks As System.Windows.Forms.ListBox
    Friend WithEvents Priority_Menu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnEnd_Task As System.Windows.Forms.MenuItem
    Friend WithEvents btnPriority1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnPriority2 As System.Windows.Forms.MenuItem
    Friend WithEvents btnPriority3 As System.Windows.Forms.MenuItem
    Friend WithEvents btnPriority4 As System.Windows.Forms.MenuItem
    Friend WithEvents btnPriority5 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstTasks = New System.Windows.Forms.ListBox
        Me.Priority_Menu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.btnPriority1 = New System.Windows.Forms.MenuItem
        Me.btnPriority2 = New System.Windows.Forms.MenuItem
        Me.btnPriority3 = New System.Windows.Forms.MenuItem
        Me.btnPriority4 = New System.Windows.Forms.MenuItem
        Me.btnPriority5 = New System.Windows.Forms.MenuItem
        Me.btnEnd_Task = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstTasks
        '
        Me.lstTasks.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstTasks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTasks.ContextMenu = Me.Priority_Menu
        Me.lstTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTasks.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTasks.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstTasks.ItemHeight = 14
        Me.lstTasks.Location = New System.Drawing.Point(0, 16)
        Me.lstTasks.Name = "lstTasks"
        Me.lstTasks.ScrollAlwaysVisible = True
        Me.lstTasks.Size = New System.Drawing.Size(440, 30)
        Me.lstTasks.TabIndex = 0
        '
        'Priority_Menu
        '
        Me.Priority_Menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.btnEnd_Task})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnPriority1, Me.btnPriority2, Me.btnPriority3, Me.btnPriority4, Me.btnPriority5})
        Me.MenuItem1.Text = "Priority Set"
        '
        'btnPriority1
        '
        Me.btnPriority1.Index = 0
        Me.btnPriority1.Text = "[1] Very Low"
        '
        'btnPriority2
        '
        Me.btnPriority2.Index = 1
        Me.btnPriority2.Text = "[2] Low"
        '
        'btnPriority3
        '
        Me.btnPriority3.DefaultItem = True
        Me.btnPriority3.Index = 2
        Me.btnPriority3.Text = "[3] Normal"
        '
        'btnPriority4
        '
        Me.btnPriority4.Index = 3
        Me.btnPriority4.Text = "[4] High"
        '
        'btnPriority5
        '
        Me.btnPriority5.Index = 4
        Me.btnPriority5.Text = "[5] Very High"
        '
        'btnEnd_Task
        '
        Me.btnEnd_Task.Index = 1
        Me.btnEnd_Task.Text = "End Task"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(440, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "#  Task Name                       Priority    CPU       ETA"
        '
        'tasks
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(440, 46)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstTasks, Me.Label1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(440, 102)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(440, 46)
        Me.Name = "tasks"
        Me.Opacity = 0.8
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "tasks"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
