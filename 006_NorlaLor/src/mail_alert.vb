''' <summary>
''' Shows a skinned mail popup: Reload_Window sets the text, applies GD.Skins colours, shows the
''' form and starts Time_Out. A tick, the exit button or a message click stops the timer, calls
''' Form_Operator.Switch_Mail_Alert and clears the text. Only the click also launches the email
''' client. Closing is always cancelled.
''' </summary>
Public Class mail_alert

    Public Sub Reload_Window(ByVal strExternal_Message As String)
        lblMessage.Text = strExternal_Message
        Me.BackColor = GD.Skins.Forms.Backcolor
        GD.Skins.Apply(Me.Panel1)
        GD.Skins.Apply(Me.lblMessage)
        ' This has to follow the skin apply on the label, because the button copies the label's
        ' resulting background colour.
        btnExit.BackColor = Me.lblMessage.BackColor
        btnExit.ForeColor = GD.Skins.Labels.Fore_Highlight

        Me.Show()
        Time_Out.Enabled = True
    End Sub

	Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
	 Handles MyBase.Closing

		' This keeps the form open, so Reload_Window can show the same instance again.
		e.Cancel = True
	End Sub

	Private Sub lblMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	 Handles lblMessage.Click

		Time_Out.Enabled = False
		Form_Operator.Switch_Mail_Alert("", False, True)
		Form_Operator.Launch_Email()             'start email client
		lblMessage.Text = ""
	End Sub

	Private Sub Time_Out_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	 Handles Time_Out.Tick
        Time_Out.Enabled = False
        Form_Operator.Switch_Mail_Alert("", False, True)
        lblMessage.Text = ""
    End Sub

	Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
		Time_Out.Enabled = False
		Form_Operator.Switch_Mail_Alert("", False, True)
		lblMessage.Text = ""
	End Sub
End Class
