<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Progress_Bar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Loading As System.Windows.Forms.Timer
    Friend WithEvents Installer As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlLoading = New System.Windows.Forms.Panel()
        Me.slider_top = New System.Windows.Forms.Label()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.slider_back = New System.Windows.Forms.Label()
        Me.Loading = New System.Windows.Forms.Timer(Me.components)
        Me.Installer = New System.Windows.Forms.Timer(Me.components)
        Me.pnlLoading.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLoading
        '
        Me.pnlLoading.BackColor = System.Drawing.Color.Transparent
        Me.pnlLoading.Controls.Add(Me.slider_top)
        Me.pnlLoading.Controls.Add(Me.lblLoading)
        Me.pnlLoading.Controls.Add(Me.slider_back)
        Me.pnlLoading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlLoading.Location = New System.Drawing.Point(172, 264)
        Me.pnlLoading.Name = "pnlLoading"
        Me.pnlLoading.Size = New System.Drawing.Size(456, 72)
        Me.pnlLoading.TabIndex = 0
        '
        'slider_top
        '
        Me.slider_top.BackColor = System.Drawing.Color.LightSkyBlue
        Me.slider_top.Location = New System.Drawing.Point(16, 40)
        Me.slider_top.Name = "slider_top"
        Me.slider_top.Size = New System.Drawing.Size(8, 17)
        Me.slider_top.TabIndex = 6
        '
        'lblLoading
        '
        Me.lblLoading.BackColor = System.Drawing.Color.Transparent
        Me.lblLoading.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lblLoading.Location = New System.Drawing.Point(16, 16)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(424, 16)
        Me.lblLoading.TabIndex = 7
        Me.lblLoading.Text = "Loading..."
        Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'slider_back
        '
        Me.slider_back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.slider_back.Location = New System.Drawing.Point(16, 40)
        Me.slider_back.Name = "slider_back"
        Me.slider_back.Size = New System.Drawing.Size(425, 17)
        Me.slider_back.TabIndex = 5
        '
        'Loading
        '
        Me.Loading.Interval = 10
        '
        'Installer
        '
        Me.Installer.Interval = 10
        '
        'Progress_Bar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.pnlLoading)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Progress_Bar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Progress_Bar"
        Me.TransparencyKey = System.Drawing.Color.Lime
        Me.pnlLoading.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents slider_top As System.Windows.Forms.Label
    Private WithEvents lblLoading As System.Windows.Forms.Label
    Private WithEvents slider_back As System.Windows.Forms.Label
    Private WithEvents pnlLoading As System.Windows.Forms.Panel
End Class
