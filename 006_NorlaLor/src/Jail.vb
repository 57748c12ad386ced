Public Class Jail

	''' <summary>
	''' At most ten pages fit, because one empty slot must follow the last page to stop the paging.
	''' </summary>
	Public strDialogs(10) As String
	Private i As Int16

    ''' <summary>
    ''' Only prepares the screen and never shows it. The caller fills strDialogs from index 0,
    ''' leaves an empty slot after the last page, and shows the form.
    ''' </summary>
    Public Sub Reload()

        'Display the Prison Screen....
        PauseGame(True)

        'Set the Parent of this Screen....
        If User_Data(idxUser_Data).intCharacter < 14 Then
            picPrison.BackgroundImage = Load_Image.Load(strGraphics_DIR & "prison0.jpg")
        Else
            picPrison.BackgroundImage = Load_Image.Load(strGraphics_DIR & "prison1.jpg")
        End If
        Me.Top = intWindow_Parent_Top
        Me.Left = intWindow_Parent_Left
        Me.Width = 800
        Me.Height = 600

    End Sub

    Private Sub picPrison_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPrison.Click

        ' The label starts hidden, so nothing is shown until the first click brings up page 0.
        lblDialog.Visible = False

        If strDialogs(i) <> "" Then
            lblDialog.Text = strDialogs(i)
            i += 1
            lblDialog.Visible = True
        Else
            lblDialog.Text = ""

            'Since the Form Many be loaded over hte Mini Map,
            'Keep the PauseGame = True until the form is closed.
            'This is because the Minimap resumes play and causes the updater to fail in game.
            'As a result, the game will switch to PauseGame = True only if the Minimap closes.
            'This proved the most problematic because the Radar system had not been updated to handle this.
            PauseGame(False)

            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The label sits on the panel and takes the clicks on its area, so it repeats the panel's
    ''' paging.
    ''' </summary>
    Private Sub lblDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDialog.Click

        lblDialog.Visible = False

        If strDialogs(i) <> "" Then
            lblDialog.Text = strDialogs(i)
            i += 1
            lblDialog.Visible = True
        Else
            lblDialog.Text = ""

            'Since the Form Many be loaded over hte Mini Map,
            'Keep the PauseGame = True until the form is closed.
            'This is because the Minimap resumes play and causes the updater to fail in game.
            'As a result, the game will switch to PauseGame = True only if the Minimap closes.
            'This proved the most problematic because the Radar system had not been updated to handle this.
            PauseGame(False)

            Me.Hide()
            Me.Close()
        End If

    End Sub
End Class
