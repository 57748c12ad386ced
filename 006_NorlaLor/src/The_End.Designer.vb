<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class The_End
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picEnding As System.Windows.Forms.Panel
    Friend WithEvents lblThe_End As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.picEnding = New System.Windows.Forms.Panel()
		Me.lblThe_End = New System.Windows.Forms.Label()
		Me.picEnding.SuspendLayout()
		Me.SuspendLayout()
		'
		'picEnding
		'
		Me.picEnding.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblThe_End})
		Me.picEnding.Cursor = System.Windows.Forms.Cursors.Hand
		Me.picEnding.Name = "picEnding"
		Me.picEnding.Size = New System.Drawing.Size(800, 600)
		Me.picEnding.TabIndex = 1
		'
		'lblThe_End
		'
		Me.lblThe_End.BackColor = System.Drawing.Color.Transparent
		Me.lblThe_End.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblThe_End.ForeColor = System.Drawing.Color.White
		Me.lblThe_End.Location = New System.Drawing.Point(328, 24)
		Me.lblThe_End.Name = "lblThe_End"
		Me.lblThe_End.Size = New System.Drawing.Size(408, 568)
		Me.lblThe_End.TabIndex = 0
		Me.lblThe_End.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'The_End
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Black
		Me.ClientSize = New System.Drawing.Size(800, 600)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picEnding})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "The_End"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "NorlaLor"
		Me.TopMost = True
		Me.picEnding.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
