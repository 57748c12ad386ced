<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mypc_taskbar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Clock As System.Windows.Forms.Timer
    Friend WithEvents btnSpeedup As System.Windows.Forms.Button
    Friend WithEvents btnSlowDown As System.Windows.Forms.Button
    Friend WithEvents PIN As System.Windows.Forms.Button
    Friend WithEvents PC_Clock As System.Windows.Forms.Label
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnWindow1 As System.Windows.Forms.Button
    Friend WithEvents btnWindow5 As System.Windows.Forms.Button
    Friend WithEvents btnWindow6 As System.Windows.Forms.Button
    Friend WithEvents btnWindow2 As System.Windows.Forms.Button
    Friend WithEvents btnWindow7 As System.Windows.Forms.Button
    Friend WithEvents btnWindow3 As System.Windows.Forms.Button
    Friend WithEvents btnWindow8 As System.Windows.Forms.Button
    Friend WithEvents btnWindow4 As System.Windows.Forms.Button
    Friend WithEvents picClock As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnSpeedup = New System.Windows.Forms.Button()
        Me.btnSlowDown = New System.Windows.Forms.Button()
        Me.PIN = New System.Windows.Forms.Button()
        Me.PC_Clock = New System.Windows.Forms.Label()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.Clock = New System.Windows.Forms.Timer(Me.components)
        Me.btnWindow1 = New System.Windows.Forms.Button()
        Me.btnWindow5 = New System.Windows.Forms.Button()
        Me.btnWindow6 = New System.Windows.Forms.Button()
        Me.btnWindow2 = New System.Windows.Forms.Button()
        Me.btnWindow7 = New System.Windows.Forms.Button()
        Me.btnWindow3 = New System.Windows.Forms.Button()
        Me.btnWindow8 = New System.Windows.Forms.Button()
        Me.btnWindow4 = New System.Windows.Forms.Button()
        Me.picClock = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'btnSpeedup
        '
        Me.btnSpeedup.BackColor = System.Drawing.Color.Gray
        Me.btnSpeedup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSpeedup.ForeColor = System.Drawing.Color.White
        Me.btnSpeedup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSpeedup.Location = New System.Drawing.Point(541, 2)
        Me.btnSpeedup.Name = "btnSpeedup"
        Me.btnSpeedup.Size = New System.Drawing.Size(16, 20)
        Me.btnSpeedup.TabIndex = 9
        Me.btnSpeedup.Text = ">"
        '
        'btnSlowDown
        '
        Me.btnSlowDown.BackColor = System.Drawing.Color.Gray
        Me.btnSlowDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSlowDown.ForeColor = System.Drawing.Color.White
        Me.btnSlowDown.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSlowDown.Location = New System.Drawing.Point(488, 2)
        Me.btnSlowDown.Name = "btnSlowDown"
        Me.btnSlowDown.Size = New System.Drawing.Size(16, 20)
        Me.btnSlowDown.TabIndex = 8
        Me.btnSlowDown.Text = "<"
        '
        'PIN
        '
        Me.PIN.BackColor = System.Drawing.Color.Gray
        Me.PIN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PIN.ForeColor = System.Drawing.Color.Gainsboro
        Me.PIN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PIN.Location = New System.Drawing.Point(7, 4)
        Me.PIN.Name = "PIN"
        Me.PIN.Size = New System.Drawing.Size(12, 14)
        Me.PIN.TabIndex = 7
        Me.PIN.Text = "^"
        '
        'PC_Clock
        '
        Me.PC_Clock.BackColor = System.Drawing.Color.Transparent
        Me.PC_Clock.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        Me.PC_Clock.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.PC_Clock.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PC_Clock.Location = New System.Drawing.Point(563, 2)
        Me.PC_Clock.Name = "PC_Clock"
        Me.PC_Clock.Size = New System.Drawing.Size(176, 20)
        Me.PC_Clock.TabIndex = 6
        Me.PC_Clock.Text = "Time"
        Me.PC_Clock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPause
        '
        Me.btnPause.BackColor = System.Drawing.Color.Gray
        Me.btnPause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPause.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPause.ForeColor = System.Drawing.Color.White
        Me.btnPause.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPause.Location = New System.Drawing.Point(505, 2)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(35, 20)
        Me.btnPause.TabIndex = 11
        Me.btnPause.Text = "1x"
        '
        'Clock
        '
        Me.Clock.Interval = 1000
        '
        'btnWindow1
        '
        Me.btnWindow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow1.Location = New System.Drawing.Point(28, 2)
        Me.btnWindow1.Name = "btnWindow1"
        Me.btnWindow1.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow1.TabIndex = 12
        Me.btnWindow1.Visible = False
        '
        'btnWindow5
        '
        Me.btnWindow5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow5.Location = New System.Drawing.Point(28, 24)
        Me.btnWindow5.Name = "btnWindow5"
        Me.btnWindow5.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow5.TabIndex = 13
        Me.btnWindow5.Visible = False
        '
        'btnWindow6
        '
        Me.btnWindow6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow6.Location = New System.Drawing.Point(141, 24)
        Me.btnWindow6.Name = "btnWindow6"
        Me.btnWindow6.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow6.TabIndex = 15
        Me.btnWindow6.Visible = False
        '
        'btnWindow2
        '
        Me.btnWindow2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow2.Location = New System.Drawing.Point(141, 2)
        Me.btnWindow2.Name = "btnWindow2"
        Me.btnWindow2.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow2.TabIndex = 14
        Me.btnWindow2.Visible = False
        '
        'btnWindow7
        '
        Me.btnWindow7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow7.Location = New System.Drawing.Point(254, 24)
        Me.btnWindow7.Name = "btnWindow7"
        Me.btnWindow7.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow7.TabIndex = 17
        Me.btnWindow7.Visible = False
        '
        'btnWindow3
        '
        Me.btnWindow3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow3.Location = New System.Drawing.Point(254, 2)
        Me.btnWindow3.Name = "btnWindow3"
        Me.btnWindow3.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow3.TabIndex = 16
        Me.btnWindow3.Visible = False
        '
        'btnWindow8
        '
        Me.btnWindow8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow8.Location = New System.Drawing.Point(367, 24)
        Me.btnWindow8.Name = "btnWindow8"
        Me.btnWindow8.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow8.TabIndex = 19
        Me.btnWindow8.Visible = False
        '
        'btnWindow4
        '
        Me.btnWindow4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWindow4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWindow4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindow4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnWindow4.Location = New System.Drawing.Point(367, 2)
        Me.btnWindow4.Name = "btnWindow4"
        Me.btnWindow4.Size = New System.Drawing.Size(112, 20)
        Me.btnWindow4.TabIndex = 18
        Me.btnWindow4.Visible = False
        '
        'picClock
        '
        Me.picClock.Location = New System.Drawing.Point(747, 4)
        Me.picClock.Name = "picClock"
        Me.picClock.Size = New System.Drawing.Size(16, 16)
        Me.picClock.TabIndex = 331
        Me.picClock.TabStop = False
        '
        'mypc_taskbar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(768, 24)
        Me.Controls.Add(Me.btnSpeedup)
        Me.Controls.Add(Me.picClock)
        Me.Controls.Add(Me.btnWindow8)
        Me.Controls.Add(Me.btnWindow4)
        Me.Controls.Add(Me.btnWindow7)
        Me.Controls.Add(Me.btnWindow3)
        Me.Controls.Add(Me.btnWindow6)
        Me.Controls.Add(Me.btnWindow2)
        Me.Controls.Add(Me.btnWindow5)
        Me.Controls.Add(Me.btnWindow1)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.btnSlowDown)
        Me.Controls.Add(Me.PIN)
        Me.Controls.Add(Me.PC_Clock)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "mypc_taskbar"
        Me.Text = "NorlaLor"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
