<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pcq_monitor
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Scan = New System.Windows.Forms.Timer(Me.components)
        Me.Slider_Top = New System.Windows.Forms.Label
        Me.lblViruses_Removed = New System.Windows.Forms.Label
        Me.lblViruses_Contained = New System.Windows.Forms.Label
        Me.lblScan_Percent = New System.Windows.Forms.Label
        Me.lblCurrently_Scanning = New System.Windows.Forms.Label
        Me.Slider_Back = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Scan
        '
        Me.Scan.Interval = 1000
        '
        'Slider_Top
        '
        Me.Slider_Top.BackColor = System.Drawing.Color.DimGray
        Me.Slider_Top.Location = New System.Drawing.Point(40, 64)
        Me.Slider_Top.Name = "Slider_Top"
        Me.Slider_Top.Size = New System.Drawing.Size(16, 17)
        Me.Slider_Top.TabIndex = 0
        '
        'lblViruses_Removed
        '
        Me.lblViruses_Removed.BackColor = System.Drawing.Color.Transparent
        Me.lblViruses_Removed.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblViruses_Removed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblViruses_Removed.Location = New System.Drawing.Point(40, 112)
        Me.lblViruses_Removed.Name = "lblViruses_Removed"
        Me.lblViruses_Removed.Size = New System.Drawing.Size(248, 16)
        Me.lblViruses_Removed.TabIndex = 1
        Me.lblViruses_Removed.Text = "Viruses Quarantined : 0"
        '
        'lblViruses_Contained
        '
        Me.lblViruses_Contained.BackColor = System.Drawing.Color.Transparent
        Me.lblViruses_Contained.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblViruses_Contained.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblViruses_Contained.Location = New System.Drawing.Point(40, 128)
        Me.lblViruses_Contained.Name = "lblViruses_Contained"
        Me.lblViruses_Contained.Size = New System.Drawing.Size(248, 16)
        Me.lblViruses_Contained.TabIndex = 2
        Me.lblViruses_Contained.Text = "Viruses Contained   : 0"
        '
        'lblScan_Percent
        '
        Me.lblScan_Percent.BackColor = System.Drawing.Color.Transparent
        Me.lblScan_Percent.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScan_Percent.ForeColor = System.Drawing.Color.White
        Me.lblScan_Percent.Location = New System.Drawing.Point(347, 41)
        Me.lblScan_Percent.Name = "lblScan_Percent"
        Me.lblScan_Percent.Size = New System.Drawing.Size(68, 17)
        Me.lblScan_Percent.TabIndex = 3
        Me.lblScan_Percent.Text = "0%"
        Me.lblScan_Percent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCurrently_Scanning
        '
        Me.lblCurrently_Scanning.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrently_Scanning.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrently_Scanning.ForeColor = System.Drawing.Color.White
        Me.lblCurrently_Scanning.Location = New System.Drawing.Point(40, 85)
        Me.lblCurrently_Scanning.Name = "lblCurrently_Scanning"
        Me.lblCurrently_Scanning.Size = New System.Drawing.Size(376, 16)
        Me.lblCurrently_Scanning.TabIndex = 4
        Me.lblCurrently_Scanning.Text = "Loading Assemblies"
        '
        'Slider_Back
        '
        Me.Slider_Back.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Slider_Back.Location = New System.Drawing.Point(40, 64)
        Me.Slider_Back.Name = "Slider_Back"
        Me.Slider_Back.Size = New System.Drawing.Size(377, 17)
        Me.Slider_Back.TabIndex = 6
        '
        'pcq_monitor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(450, 150)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCurrently_Scanning, Me.lblScan_Percent, Me.lblViruses_Contained, Me.lblViruses_Removed, Me.Slider_Top, Me.Slider_Back})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "pcq_monitor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PCQ Active Scan"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
	''Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	''Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents lblViruses_Removed As System.Windows.Forms.Label
    Friend WithEvents lblViruses_Contained As System.Windows.Forms.Label
    Friend WithEvents lblScan_Percent As System.Windows.Forms.Label
    Friend WithEvents lblCurrently_Scanning As System.Windows.Forms.Label
	Friend WithEvents Slider_Top As System.Windows.Forms.Label
	Friend WithEvents Slider_Back As System.Windows.Forms.Label
    Friend WithEvents Scan As System.Windows.Forms.Timer
#End Region
End Class
