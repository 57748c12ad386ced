<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class intro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblDialog As System.Windows.Forms.Label
    Friend WithEvents btnNO As System.Windows.Forms.Label
    Friend WithEvents btnYES As System.Windows.Forms.Label
    Friend WithEvents pic As System.Windows.Forms.Panel
    Friend WithEvents slow_exit As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblDialog = New System.Windows.Forms.Label
        Me.btnNO = New System.Windows.Forms.Label
        Me.btnYES = New System.Windows.Forms.Label
        Me.pic = New System.Windows.Forms.Panel
        Me.slow_exit = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.pic.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDialog
        '
        Me.lblDialog.BackColor = System.Drawing.Color.Transparent
        Me.lblDialog.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDialog.ForeColor = System.Drawing.Color.LightGray
        Me.lblDialog.Location = New System.Drawing.Point(0, 0)
        Me.lblDialog.Name = "lblDialog"
        Me.lblDialog.Size = New System.Drawing.Size(568, 128)
        Me.lblDialog.TabIndex = 1
        '
        'btnNO
        '
        Me.btnNO.BackColor = System.Drawing.Color.Transparent
        Me.btnNO.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNO.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnNO.Location = New System.Drawing.Point(0, 280)
        Me.btnNO.Name = "btnNO"
        Me.btnNO.Size = New System.Drawing.Size(128, 184)
        Me.btnNO.TabIndex = 2
        Me.btnNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnNO.Visible = False
        '
        'btnYES
        '
        Me.btnYES.BackColor = System.Drawing.Color.Transparent
        Me.btnYES.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnYES.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnYES.Location = New System.Drawing.Point(408, 336)
        Me.btnYES.Name = "btnYES"
        Me.btnYES.Size = New System.Drawing.Size(168, 152)
        Me.btnYES.TabIndex = 3
        Me.btnYES.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnYES.Visible = False
        '
        'pic
        '
        Me.pic.Controls.Add(Me.lblDialog)
        Me.pic.Controls.Add(Me.btnNO)
        Me.pic.Controls.Add(Me.btnYES)
        Me.pic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic.Location = New System.Drawing.Point(114, 44)
        Me.pic.Name = "pic"
        Me.pic.Size = New System.Drawing.Size(573, 513)
        Me.pic.TabIndex = 4
        '
        'slow_exit
        '
        Me.slow_exit.Interval = 2500
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(8, 576)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Click in the Middle to Proceed"
        '
        'intro
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.pic)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "intro"
        Me.ShowInTaskbar = False
        Me.Text = "intro"
        Me.TopMost = True
        Me.pic.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
