''' <summary>
''' Victory screen. Reload fills in the closing chapters and shows them modally. Each click on the
''' picture or the text shows one more page, and the click after the last page resumes play and
''' closes the form.
''' </summary>
Public Class The_End

	''' <summary>
	''' Eleven slots (0 to 10), but only 0 to 6 are filled. Slot 7 stays Nothing, which VB compares
	''' equal to "", and that ends the paging. At least one empty slot must follow the last page, or
	''' the index runs past 10.
	''' </summary>
	Public strDialogs(10) As String
	''' <summary>
	''' Index of the next page to show. It starts at 0 and only ever counts up.
	''' </summary>
	Private i As Int16

    Public Sub Reload()

        'Display The End Screen....

        PauseGame(True)

        'Set the Parent of this Screen....
        picEnding.BackgroundImage = Load_Image.Load(strGraphics_DIR & "Victory.jpg")
        Me.Top = intWindow_Parent_Top
        Me.Left = intWindow_Parent_Left
        ' Fixed at 800 by 600 to match the designer size. The form has no border, so this is also
        ' the client area.
        Me.Width = 800
        Me.Height = 600

        'Set the Dialog....
        strDialogs(0) = "Since the beginning, you knew Vince Volterra as your mentor and as a friend; however, he was hiding much more behind those ominous eyes.  Vince headed CyberElite, an underground hacking ring which first started out as an innocent endeavor, but rapidly grew in size and vigor.  Charles Nace, an agent of [SOURCE] was one of Vince's last clients before his team was offered work with Ionix.  Ionix required that he hire a public face, a puppet, whom you first met on the Streets as Demetrius Mordecai."

        strDialogs(1) = "Vince had you arrested on that late night after you hacked the Eastern Analog Server because he needed somebody to take the fall for his own hacking activities.  He had embedded within your computer all the evidence the FBI would ever need to put you away for a long time.  The plan worked perfectly, the FBI had even stopped investigating his hacking activity; however, Vince did not expect your early release from prison.  The sly craft of his former client Charles Nace led him to discover Ionix and freed you because he knew your vengeance would make you the perfect accomplice to help stop Vince."

        strDialogs(2) = "Nace didn’t want to lead you up too quickly to his prior affairs with Vince and Ionix.  In addition, he still wanted to make sure you had some skill before letting you loose, so he had you complete a series of trials to prove your allegiance to him and [SOURCE].  Shortly before handing over the information you had been looking for, Vince discovered Nace was your new employer and had him murdered during the night.  After hacking into his PC and stealing the original e-mail, he corrupted Nace’s system with viruses.  Nace’s secretary the following morning forwarded the e-mail to you, but the damage had already been done."

        strDialogs(3) = "To make sure you wouldn’t get into any more mischief, he decided it would be best to offer you a position back on his team.  Vince had some big projects already lined up and although reluctant, let you participate.  The novice hackers that broke into his FTP server and changed login and access configurations unintentionally allowed you to discover Vince’s hacking activity because he used that server as a bounce point.  Other than that, he had no use for you anymore as his assignments with Ionix were nearly complete and he didn’t consider you any real harm; however, your inquisitive nature allowed you to foil the plot."

        strDialogs(4) = "Ionix was a front for a large terrorist organization intent on improving humanity.  Their goal was to start a nuclear war to activate natural selection among humans.  They planned to do this by launching five nuclear missiles from five first world nations at each other.  The FBI mole, Richard Armstrong, Ionix had planted a few months back proved useful in obtaining the override codes to stop the nuclear fiasco.  You infiltrated their networks just as they were gearing up for the final face-off and miraculously enough stopped the apocalypse single handedly."

        strDialogs(5) = "Vince and the rest of CyberElite were arrested at their underground the following day.  Demetrius tried fleeing the country but was picked up with a fallacious visa.  Ionix’s worldwide headquarters were dismantled.  You were just happy to live out another day on the Streets.  Nothing was ever reported on the FBI mole Armstrong."

        strDialogs(6) = "The End..."

        ' This bound must match the highest filled slot, because Replace on an unset slot would
        ' throw.
        For intDialog As Int16 = 0 To 6
            strDialogs(intDialog) = strDialogs(intDialog).Replace("[SOURCE]", User_Data(idxUser_Data).strSOURCE_Company)
        Next

        ' Blocks until a click handler closes the form, so Reload returns only after the last
        ' page.
        Me.ShowDialog()

    End Sub

    Private Sub picEnding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEnding.Click

        ' Stays hidden once the pages run out.
        lblThe_End.Visible = False

        If strDialogs(i) <> "" Then
            lblThe_End.Text = strDialogs(i)
            i += 1
            lblThe_End.Visible = True
        Else
            lblThe_End.Text = ""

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

    ''' <summary>
    ''' The label covers most of the panel and takes the clicks on that area, so this handler
    ''' repeats the panel's paging. Keep the two in step.
    ''' </summary>
    Private Sub lblThe_End_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblThe_End.Click

        lblThe_End.Visible = False

        If strDialogs(i) <> "" Then
            lblThe_End.Text = strDialogs(i)
            i += 1
            lblThe_End.Visible = True
        Else
            lblThe_End.Text = ""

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
