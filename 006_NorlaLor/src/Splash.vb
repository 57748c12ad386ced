' Drives the start screen. On load it starts the background music according to the audio settings,
' hides and then re-shows its controls, and shows the saved user that is currently selected or
' opens the new-user dialog. Back and Next move a shared record index through Nav.db_User_Data,
' and each move that succeeds redraws the info panel through Download_User_Data, which also turns
' the new-user and delete buttons on or off. Booting up copies that shared index into idxUser_PC
' before launching the desktop and closing this screen. The update button locks the buttons while
' Webupdate fetches a version manifest and installer, then ends the process unless the manifest
' reported the current version or the update failed.
Imports System.IO.StreamReader, System.IO.StreamWriter
Imports System.IO
Imports System.Net.WebClient

Public Class Splash
  Inherits System.Windows.Forms.Form

#Region "Properties"
#End Region
#Region "Events"
  ''' <summary>
  ''' Audio is only touched when installed: the jukebox is launched first, then told to play on
  ''' first use, pick a random track otherwise, or stop when audio is disabled.
  ''' </summary>
  Private Sub Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If blnAudio_Installed = True Then
      Launch_Jukebox(False)

      If blnAudio_Enabled = True Then
        If blnFirstUse = True Then
          Jukebox_Commander("play")
        Else
          Jukebox_Commander("rnd")
        End If
      Else
        Jukebox_Commander("stop")
      End If
    End If

    'Establish Background Screen
    lblProgram_Version.Text = "NorlaLor Rebel Version 1.1.9"

    ' Hides the version label and the other controls until the Clean_Refresh timer's first tick
    ' shows them again.
    Refresh_Screen_Buttons()

    Me.BackgroundImage = GFX.Backdrop_Splash_Screen
    ' Index 0 of each button image pair is the normal look and index 1 the hover look, matching
    ' the MouseEnter and MouseLeave handlers below.
    btnNew_User.BackgroundImage = GFX.btnSplash_New_User(0)
    btnDelete_User.BackgroundImage = GFX.btnSplash_Delete_User(0)
    btnUpdate.BackgroundImage = GFX.btnSplash_Update(0)
    btnBoot_Up.BackgroundImage = GFX.btnSplash_Boot_Up(0)


    'Retrieve User Data
    If Nav.db_User_Data("first") = False Then
      'Go to New User
      Launch_Newuser()
      ' Both branches copy the selected record index into idxUser_PC, so the desktop starts on the
      ' same user the splash screen shows.
      idxUser_PC = idxUser_Data
    Else
      idxUser_PC = idxUser_Data
      Download_User_Data(True)
    End If
  End Sub

  ''' <summary>
  ''' End stops the whole process, so closing this form by any route ends the program.
  ''' </summary>
  Private Sub Splash_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End
  End Sub

  Private Sub Delayed_Exit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delayed_Exit.Tick
    ' The timer is switched off before End so it cannot fire a second time.
    Delayed_Exit.Enabled = False
    End
  End Sub

  Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
    ' Download_User_Data is only called when the navigation succeeded; on False the screen keeps
    ' showing the previous user.
    If Nav.db_User_Data("next") = True Then
      Download_User_Data(True)
    End If
  End Sub

  Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
    If Nav.db_User_Data("back") = True Then
      Download_User_Data(True)
    End If
  End Sub

  Private Sub btnBoot_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoot_Up.Click
    ' Set to False here, so the purchase prompt below is only reached if this line is changed.
    Dim blnDevelopment_Mode_On As Boolean = False
    Dim Ans As DialogResult

    ' With no saved records the new-user dialog is opened instead of booting.
    If intUser_Data_Records > 0 Then
      If User_Data(idxUser_Data).blnDemo_Mode_Over = True And blnDevelopment_Mode_On = True Then
        Ans = Message_Prompt("You will have to purchase the full version in-order to continue playing NorlaLor on " & User_Data(idxUser_Data).strName & "'s account.  Would you like to go to the online registration page now?", True, 2, True, True)

        If Ans = DialogResult.Yes Then
          Internet_Explorer("http://www.product.example/?q=purchase")
        End If
      Else
        idxUser_PC = idxUser_Data
        Launch_MYPC_Desktop()
        Close_Splash()
      End If
    Else
      'Goto New User
      Launch_Newuser()
    End If
  End Sub

  Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
    blnAlready_Up_To_Date = False
    ' The buttons are disabled because Webupdate calls Application.DoEvents, which would otherwise
    ' let clicks reach handlers while the update runs.
    Lock_Form_For_Update()

    ' A False result means a download or read step failed. A True result with
    ' blnAlready_Up_To_Date still False means an installer was downloaded or found and its launch
    ' was attempted, so the program ends. Only in the up-to-date case do the buttons get unlocked.
    If Webupdate() = False Then
      'Error retrieving information from the web.
      Message_Prompt("Error Retrieving NorlaLor Update File." & vbCrLf & "Please try again at a later time.", False, 2, True, True)
      lblInfo.Text = ""
    ElseIf blnAlready_Up_To_Date = False Then
      'Shutdown
      End
    End If

    Unlock_Form_For_Update()
  End Sub

  Private Sub btnNew_User_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew_User.Click
    Launch_Newuser()
  End Sub

  Private Sub btnDelete_User_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete_User.Click
    Dim AnsID As DialogResult = Message_Prompt("Are you sure you want to delete " & User_Data(idxUser_Data).strName & "?", True, 1, True, True)

    If AnsID = DialogResult.Yes Then
      'Delete User Account
      Delete_User(User_Data(idxUser_Data).strName)
      ' After deletion the selection goes back to the first record; if none remain,
      ' Download_User_Data opens the new-user dialog.
      idxUser_Data = 0
      Download_User_Data(True)
    End If
  End Sub

  Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
    Jukebox_Commander("stop")
    ' In full-screen mode the form is hidden and the screen size restored first, and the actual
    ' End is deferred to the Delayed_Exit timer tick.
    If blnFull_Screen_Mode = True Then
      Me.Hide()

      Reset_Screen_Size()
      Delayed_Exit.Enabled = True
    Else
      End
    End If

  End Sub

  Private Sub btnWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebsite.Click
    Internet_Explorer("http://www.product.example")
  End Sub

  Private Sub btnCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCredits.Click
    Show_Credits()
  End Sub

  Private Sub btnIntro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntro.Click
    ' The running Video_Runtime timer marks a video in progress, so a second click is refused.
    If Video_Runtime.Enabled = True Then
      Message_Prompt("Video is Already Playing.", False, 1, False, True)
      Exit Sub
    End If

    'Play Intro Video
    Try
      If blnVideo_Installed = True Then
        If blnVideo_Playing = False Then
          ' Shell starts the external player from the install folder without waiting for it to
          ' exit, so the countdown below is what decides when the music resumes.
          Shell(strInstall_DIR & "SH Divx Player.exe", AppWinStyle.MinimizedFocus, False, -1)

          If blnAudio_Installed = True And blnAudio_Enabled = True Then
            Jukebox_Commander("stop")
          End If

          intVideo_Playtime_Remaining = 30
          Video_Runtime.Enabled = True
          blnVideo_Playing = True
        End If
      Else
        Message_Prompt("The NorlaLor Intro Video has not been installed.", False, 1, False, True)
      End If
    Catch
      ' Any error while starting the video turns off play-on-start and writes the configuration,
      ' so the setting persists.
      Message_Prompt("Error playing NorlaLor Intro Video.  Automatically disabling Video Play on Start.", False, 1, False, True)
      blnVideo_Play_on_Start = False
      Write_Configurations()
    End Try
  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    Internet_Explorer(strHelp_DIR & "index.htm")
  End Sub

  Private Sub btnDonate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDonate.Click
    'Display Online Donation Page
    Internet_Explorer("http://www.product.example/?q=donate")
  End Sub

  Private Sub btnContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContact.Click
    'Display Online Support Page
    Internet_Explorer("http://support.product.example")
  End Sub

  Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
    ' TopMost is raised only while Switch_Options runs and dropped afterwards.
    Me.TopMost = True
    Switch_Options()
    Me.TopMost = False
  End Sub

  Private Sub btnNew_User_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew_User.MouseLeave
    btnNew_User.BackgroundImage = GFX.btnSplash_New_User(0)
  End Sub

  Private Sub btnNew_User_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew_User.MouseEnter
    btnNew_User.BackgroundImage = GFX.btnSplash_New_User(1)
  End Sub

  Private Sub btnDelete_User_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete_User.MouseLeave
    btnDelete_User.BackgroundImage = GFX.btnSplash_Delete_User(0)
  End Sub

  Private Sub btnDelete_User_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete_User.MouseEnter
    btnDelete_User.BackgroundImage = GFX.btnSplash_Delete_User(1)
  End Sub

  Private Sub btnUpdate_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.MouseLeave
    btnUpdate.BackgroundImage = GFX.btnSplash_Update(0)
  End Sub

  Private Sub btnUpdate_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.MouseEnter
    btnUpdate.BackgroundImage = GFX.btnSplash_Update(1)
  End Sub

  Private Sub btnBoot_Up_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBoot_Up.MouseLeave
    btnBoot_Up.BackgroundImage = GFX.btnSplash_Boot_Up(0)
  End Sub

  Private Sub btnBoot_Up_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBoot_Up.MouseEnter
    btnBoot_Up.BackgroundImage = GFX.btnSplash_Boot_Up(1)
  End Sub

  Private Sub Video_Runtime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Video_Runtime.Tick
    ' Counts down from 30 set in btnIntro_Click and stops when the counter reaches 1, i.e. after
    ' 29 ticks; the music then restarts only if audio is enabled.
    intVideo_Playtime_Remaining = intVideo_Playtime_Remaining - 1

    If intVideo_Playtime_Remaining = 1 Then
      Video_Runtime.Enabled = False
      blnVideo_Playing = False

      If blnAudio_Enabled = True Then
        Jukebox_Commander("play")
      End If
    End If

  End Sub

  Private Sub Clean_Refresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clean_Refresh.Tick
    ' One-shot counterpart of Refresh_Screen_Buttons: it re-shows the same controls that routine
    ' hid, then disables its own timer.
    btnBack.Visible = True
    btnNext.Visible = True
    lblUser_Name.Visible = True
    lblProgram_Version.Visible = True
    lblInfo.Visible = True

    btnOptions.Visible = True
    btnCredits.Visible = True
    btnDonate.Visible = True
    btnHelp.Visible = True
    btnContact.Visible = True
    btnIntro.Visible = True
    btnWebsite.Visible = True
    btnExit.Visible = True
    Clean_Refresh.Enabled = False
  End Sub

  Private Sub lblCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCredits.Click
    'Turn off Credits
    Refresh_Screen_Buttons()
    Credits.Visible = False
  End Sub

#End Region

#Region "Functions"
#End Region
#Region "Subroutines"
  ''' <summary>
  ''' Set True by Webupdate only when the manifest version matches the running version;
  ''' btnUpdate_Click resets it before each attempt.
  ''' </summary>
  Private blnAlready_Up_To_Date As Boolean
  ''' <summary>
  ''' Countdown in timer ticks for the intro video, decremented by Video_Runtime_Tick.
  ''' </summary>
  Private intVideo_Playtime_Remaining As Short

  Private Sub Lock_Form_For_Update()
    btnBack.Enabled = False
    btnNext.Enabled = False
    btnNew_User.Enabled = False
    btnBoot_Up.Enabled = False
    btnUpdate.Enabled = False
    btnContact.Enabled = False
    btnCredits.Enabled = False
    btnExit.Enabled = False
    btnIntro.Enabled = False
    btnHelp.Enabled = False
    btnOptions.Enabled = False
    btnDonate.Enabled = False
    btnWebsite.Enabled = False
    btnDelete_User.Enabled = False
  End Sub

  Private Sub Unlock_Form_For_Update()
    btnBack.Enabled = True
    btnNext.Enabled = True
    btnNew_User.Enabled = True
    btnBoot_Up.Enabled = True
    btnUpdate.Enabled = True
    btnContact.Enabled = True
    btnCredits.Enabled = True
    btnExit.Enabled = True
    btnIntro.Enabled = True
    btnHelp.Enabled = True
    btnOptions.Enabled = True
    btnDonate.Enabled = True
    btnWebsite.Enabled = True
    btnDelete_User.Enabled = True
  End Sub

  ''' <summary>
  ''' The new-user button is disabled when the record count equals the length of the first dimension
  ''' of User_Data, i.e. no free slot remains. With zero records the delete button is disabled and
  ''' the new-user dialog opens, and the routine returns without touching the labels. Display False
  ''' blanks the name, info text and photo and disables Back and Next.
  ''' </summary>
  Public Sub Download_User_Data(ByVal Display As Boolean)
    'Turn new-user button on / off
    If intUser_Data_Records = User_Data.GetLength(0) Then
      btnNew_User.Enabled = False
    Else
      btnNew_User.Enabled = True
    End If


    'Show Userinfo / Delete User Button
    If intUser_Data_Records = 0 Then
      btnDelete_User.Enabled = False
      Launch_Newuser()
      Exit Sub
    Else
      btnDelete_User.Enabled = True
    End If


    If Display = True Then
      lblInfo.Text = User_Data(idxUser_Data).strName & " is currently located in " _
                       & User_Data(idxUser_Data).strLocation & " with " _
                       & FormatCurrency(User_Data(idxUser_Data).intCash) _
                       & " on hand and " _
                       & FormatCurrency(User_Data(idxUser_Data).intBalance) _
                       & " in the bank.  The local time and date in " _
                       & User_Data(idxUser_Data).strLocation & " is " _
                       & LocalTime("TD")

      lblUser_Name.Text = User_Data(idxUser_Data).strName
      ' intCharacter selects the portrait from GFX.Photo_People.
      picPerson.Image = GFX.Photo_People(User_Data(idxUser_Data).intCharacter)

      btnNext.Enabled = True
      btnBack.Enabled = True
    Else
      btnNext.Enabled = False
      btnBack.Enabled = False
      lblInfo.Text = ""
      lblUser_Name.Text = ""
      picPerson.Image = GFX.Null
    End If
  End Sub

  ''' <summary>
  ''' Returns True unless the manifest download, manifest read or installer download fails. The
  ''' manifest holds four lines in order: version, description, installer file name and installer
  ''' download address. All downloads share the one WebClient, which the Using block disposes on
  ''' every exit path.
  ''' </summary>
  Public Function Webupdate() As Boolean
    Dim strNew_Update_Version, strNew_Update_Filename As String
    Dim strNew_Update_Description, strNew_Update_FileName_Internet As String

    Dim objFileIN As StreamReader
    Dim objWebClient As Net.WebClient

    Webupdate = True
    objWebClient = New Net.WebClient
    Using objWebClient

    Try
      lblInfo.Text = "Contacting Server..."
      Application.DoEvents()

      objWebClient.DownloadFile("http://www.product.example/updates/webupdate_1.1.9.php?vs=1.1.9", strUpdate_DIR & "webupdate_1.1.9.dat")
    Catch
      Webupdate = False
      Exit Function
    End Try

    'Open the webupdate information filename to see if there is a newer update available.
    Try
      ' A missing line makes ReadLine return Nothing, so the Replace call below throws and is
      ' reported here as a read error.
      objFileIN = New StreamReader(strUpdate_DIR & "webupdate_1.1.9.dat")

      strNew_Update_Version = objFileIN.ReadLine
      strNew_Update_Description = objFileIN.ReadLine
      ' Only the file name is kept, so the download stays in the update folder ('/' also
      ' separates on Windows, and is the one separator Mono knows).
      strNew_Update_Filename = Path.GetFileName(objFileIN.ReadLine.Replace("\", "/"))
      strNew_Update_FileName_Internet = objFileIN.ReadLine

      objFileIN.Close()
    Catch
      MessageBox.Show("There was an error reading the update script information.")
      Webupdate = False
      Exit Function
    End Try

    ' The version check is an exact string comparison against the running version, so any
    ' different text, older or newer, is treated as an available update.
    If strNew_Update_Version = "1.1.9" Then
      'User already has this update
      blnAlready_Up_To_Date = True
      lblInfo.Text = "You already have the most recent version of NorlaLor."
      Exit Function
    End If

    'Check to see if the update has already been downloaded.
    Try
      ' Opening and closing a reader only tests whether the installer already sits in the update
      ' folder; if that fails, the installer is downloaded.
      objFileIN = New StreamReader(strUpdate_DIR & strNew_Update_Filename)
      objFileIN.Close()
    Catch
      'Update file was not found.  Download it from the Internet.
      Try
        lblInfo.Text = "Downloading Update Version " & strNew_Update_Version & " (" & strNew_Update_Description & ")"
        Application.DoEvents()
        objWebClient.DownloadFile(strNew_Update_FileName_Internet, strUpdate_DIR & strNew_Update_Filename)
      Catch
        Webupdate = False
        Exit Function
      End Try
    End Try

    'Run Update
    Try
      lblInfo.Text = "Updates Retrieved..."
      Application.DoEvents()
      Message_Prompt("Update Downloaded Successfully.", False, 1, True, True)
      ' The screen size is restored before the installer is started.
      Reset_Screen_Size()
      Shell(strUpdate_DIR & strNew_Update_Filename, AppWinStyle.NormalFocus, False, -1)
    Catch
      ' A failed launch still returns True, so the caller ends the program after this message.
      MessageBox.Show("The update file was unable to autoload. It has been saved to." _
                      & vbCrLf & strUpdate_DIR & strNew_Update_Filename)
    End Try
    End Using

  End Function

  Public Sub Refresh_Screen_Buttons()
    'Turn off buttons.
    btnBack.Visible = False
    btnNext.Visible = False
    lblUser_Name.Visible = False
    lblProgram_Version.Visible = False
    lblInfo.Visible = False

    btnOptions.Visible = False
    btnHelp.Visible = False
    btnCredits.Visible = False
    btnDonate.Visible = False
    btnContact.Visible = False
    btnIntro.Visible = False
    btnWebsite.Visible = False
    btnExit.Visible = False
    ' Controls stay hidden until the Clean_Refresh timer's next tick makes them visible again.
    Clean_Refresh.Enabled = True
  End Sub

  Private Sub Launch_Newuser()
    Dim objNewUserForm As New NewUser

    ' The dialog is modal; only a Yes result goes on to boot the desktop.
    objNewUserForm.Reload()
    objNewUserForm.ShowDialog()
    If objNewUserForm.Result = DialogResult.Yes Then
      'Shut down splash screen
      'Launch MYPC Screen with new user data
      idxUser_PC = idxUser_Data
      Download_User_Data(True)

      ' Login is skipped only for the desktop launch that follows a new user's creation, and
      ' required again afterwards.
      blnLogin_Required = False
      Launch_MYPC_Desktop()
      Close_Splash()
      blnLogin_Required = True
    End If
  End Sub

  Public Sub Show_Credits()
    lblCredits.BackgroundImage = GFX.Backdrop_Credits
    ' The credits panel is sized and placed to cover the whole form; clicking lblCredits hides it
    ' again.
    Credits.Width = Me.Width
    Credits.Height = Me.Height
    Credits.Top = 0
    Credits.Left = 0
    Credits.Visible = True
  End Sub

#End Region

End Class
