<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Apocalypse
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.picEnding = New System.Windows.Forms.Panel()
		Me.SuspendLayout()
		'
		'picEnding
		'
		Me.picEnding.Cursor = System.Windows.Forms.Cursors.Hand
		Me.picEnding.Name = "picEnding"
		Me.picEnding.Size = New System.Drawing.Size(800, 600)
		Me.picEnding.TabIndex = 1
		'
		'Apocalypse
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Black
		Me.ClientSize = New System.Drawing.Size(800, 600)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picEnding})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "Apocalypse"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "NorlaLor"
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub

End Class
