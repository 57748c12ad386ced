''' <summary>
''' Shows the losing ending: Reload hides the mail alert, task manager and taskbar, pauses the game,
''' loads the background and shows the form modally over the parent window. A click on the picture
''' shows two prompts, restores the screen size and ends the program.
''' </summary>
Public Class Apocalypse

    Public Sub Reload()

        'Hide all the Background Processes....
        Switch_Mail_Alert("", False, True)
        Switch_Task_Manager(False, True)
		Switch_Taskbar(False, True)

		'Display The Apocalypse Screen....
		PauseGame(True)

        'Set the Parent of this Screen....
        picEnding.BackgroundImage = Load_Image.Load(strGraphics_DIR & "WW3.jpg")
        Me.Top = intWindow_Parent_Top
        Me.Left = intWindow_Parent_Left
        Me.Width = 800
        Me.Height = 600

		'Display Ending....
		Me.ShowDialog()

    End Sub

    Private Sub picEnding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEnding.Click

        Message_Prompt("To prevent your inevitable death and the destruction of the planet," & vbNewLine & "you are sent back until your task is complete.", False, 2, True, True)
        Message_Prompt("NorlaLor will now EXIT without saving so you can pickup at your last save.", False, 2, True, True)

        ' This must come before End, since End exits the process at once and leaves no later
        ' chance to run it.
        Reset_Screen_Size()

        End

    End Sub
End Class
