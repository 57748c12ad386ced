<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Jail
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

    Friend WithEvents picPrison As System.Windows.Forms.Panel
    Friend WithEvents lblDialog As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.picPrison = New System.Windows.Forms.Panel()
		Me.lblDialog = New System.Windows.Forms.Label()
		Me.picPrison.SuspendLayout()
		Me.SuspendLayout()
		'
		'picPrison
		'
		Me.picPrison.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDialog})
		Me.picPrison.Cursor = System.Windows.Forms.Cursors.Hand
		Me.picPrison.Location = New System.Drawing.Point(100, 0)
		Me.picPrison.Name = "picPrison"
		Me.picPrison.Size = New System.Drawing.Size(600, 600)
		Me.picPrison.TabIndex = 1
		'
		'lblDialog
		'
		Me.lblDialog.BackColor = System.Drawing.Color.Transparent
		Me.lblDialog.Cursor = System.Windows.Forms.Cursors.Hand
		Me.lblDialog.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDialog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblDialog.Location = New System.Drawing.Point(8, 96)
		Me.lblDialog.Name = "lblDialog"
		Me.lblDialog.Size = New System.Drawing.Size(296, 456)
		Me.lblDialog.TabIndex = 1
		Me.lblDialog.Visible = False
		'
		'Jail
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Black
		Me.ClientSize = New System.Drawing.Size(800, 600)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picPrison})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "jail"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "NorlaLor"
		Me.TopMost = True
		Me.picPrison.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
