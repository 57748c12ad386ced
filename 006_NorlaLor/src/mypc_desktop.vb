' Runs the in-game computer desktop. It has a logged-out screen with travel, newspaper and bag
' buttons, a password panel that logs a user in by matching typed text against User_Data records,
' and the logged-in desktop whose icons launch the other windows. Skins loaded through Skins are
' pushed onto the controls by Apply_Skin, and strDefault_Skin_SHX is used whenever a user's skin
' fails to load. The close, minimize and sidebar buttons act on whichever window name sits in
' strOpen_Windows(idx0). A travel map prices a flight from the distance between two city buttons,
' charges it, moves the user and advances game time while a timer holds the flight panel on
' screen.
#Region "Imports"
Imports System.ComponentModel
Imports NorlaLor.Form_Operator
Imports NorlaLor.GD
Imports NorlaLor.Kernel
#End Region 'Imports 
Partial Public Class mypc_desktop
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' Shared by the travel handlers. Each city click stores its button's Left and Top here before
    ''' the cost prompt, because Calculate_Flight_Cost reads this point. intFlight_Time is written
    ''' by Calculate_Flight_Cost and read by Prepare_Flight, so it only fits the current destination
    ''' right after a cost calculation for that destination.
    ''' </summary>
    Private intNew_LocationX, intNew_LocationY, intFlight_Time As Short
#End Region 'Declarations 

    ''' <summary>
    ''' Creates and lays out the form's controls through InitializeComponent; skins and user data
    ''' are applied later by Reload_Window or a successful login.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Protected Procedures"

    '---------------------------Scan Keyboard for Database Hot Keys---------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
         ByVal keyData As Keys) As Boolean
        ' Hot keys reach HotKeys only while the logged-out panel is hidden. The function never
        ' assigns a return value, so it returns False and every key still goes on to normal
        ' processing by the focused control.
        If Logged_Out_Panel.Visible = False Then Call HotKeys(keyData)
    End Function '--------ProcessCmdKey 

#End Region 'Protected Procedures 

#Region "Public Procedures"

    ''' <summary>
    ''' Puts the desktop back to its pre-login look for the current User_Data record. It reapplies
    ''' the user's skin, hides every desktop icon, moves the shutdown icon back to its login-screen
    ''' spot and covers the desktop with Dithered_Desktop. The text boxes are cleared first and only
    ''' refilled at the end. Each assignment raises TextChanged and runs Logging_In, which logs the
    ''' stored user in once both name and password match.
    ''' </summary>
    Public Sub Reload_Window()
        ' When the stored skin path fails to load, the default skin replaces it both on screen and
        ' in the user's record, so the next reload does not try the failed path again.
        If Skins.Load_Skin(User_Data(idxUser_Data).strSkin_Path) = True Then
            Call Apply_Skin()
        Else
            Skins.Load_Skin(strDefault_Skin_SHX)
            User_Data(idxUser_Data).strSkin_Path = strDefault_Skin_SHX
            Call Apply_Skin()
        End If
        blnCountdown_Begun = False
        picDesktop_Explorer.Visible = False
        picDesktop_Finance.Visible = False
        picDesktop_PCQ.Visible = False
        picDesktop_Notes.Visible = False
        picDesktop_Jukebox.Visible = False
        picDesktop_Email.Visible = False
        picDesktop_Terminal.Visible = False
        picDesktop_Logoff.Visible = False
        ' On the login screen the shutdown icon sits at (22, 548); a successful login in
        ' Logging_In moves it to (738, 514).
        picDesktop_Shutdown.Left = 22
        picDesktop_Shutdown.Top = 548
        Logged_Out_Panel.BackgroundImage = GFX.Backdrop_Logged_Out
        lblUser_Logged_In.Text = ""
        lblUser_Logged_In.Visible = False
        txtUser_Name.Clear()
        txtPassword.Clear()
        Password_Panel.Visible = True
        txtUser_Name.Focus()
        ' Hiding the logged-out panel also lets ProcessCmdKey route hot keys again.
        Logged_Out_Panel.Visible = False
        Me.BackgroundImage = Skins(0)
        Dithered_Desktop.BackgroundImage = Skins(1)
        ' Dithered_Desktop is sized to 768 by 568 to cover the desktop while the password panel is
        ' up; Logging_In shrinks it to zero on success.
        Dithered_Desktop.Width = 768
        Dithered_Desktop.Height = 568
        ' With blnLogin_Required off, the saved name and password are written into the boxes. The
        ' name assignment runs Logging_In while the password box is still empty. The password
        ' assignment runs it again with both fields filled, and that call completes the login.
        If blnLogin_Required = False Then
            txtUser_Name.Text = User_Data(idxUser_Data).strName
            txtPassword.Text = User_Data(idxUser_Data).strPassword
        End If
    End Sub '-----------Reload_Window 

    ''' <summary>
    ''' Used by other forms and by this form's travel, flight and newspaper handlers. The logged-out
    ''' buttons are hidden, the panel shown and Refresh_Screen started. That timer's first tick
    ''' shows the buttons again and stops itself, so the buttons appear one timer interval after the
    ''' panel.
    ''' </summary>
    Public Sub Return_To_Logged_Out() 'Called from other forms
        Call Hide_Invisible_Elements()
        Logged_Out_Panel.Visible = True
        Refresh_Screen.Enabled = True
    End Sub '-----------Return_To_Logged_Out 

    ''' <summary>
    ''' Hides exactly the six controls that Refresh_Screen_Tick shows again; the two lists must stay
    ''' in step or a control would stay visible or never come back.
    ''' </summary>
    Private Sub Hide_Invisible_Elements()
        btnTravel.Visible = False
        btnLog_Back_In.Visible = False
        btnCash.Visible = False
        btnNewspaper.Visible = False
        btnDuffle_Bag.Visible = False
        lblHelp.Visible = False
    End Sub '-----------Hide_Invisible_Elements 

#End Region 'Public Procedures 

#Region "Private Procedures"

    ''' <summary>
    ''' Pushes the currently loaded skin onto the taskbar and every skinned control here, so it must
    ''' follow a Skins.Load_Skin call. Icons and window buttons get their idx0 image; the rollover
    ''' and press handlers swap in idx1 and idx2. The second argument to Skins.Apply is passed per
    ''' kind of control: 2 for labels, 4 for text boxes, 3 for the skin button and 0 for the
    ''' notebook text.
    ''' </summary>
    Private Sub Apply_Skin()
        Call frmMYPC_Taskbar.Apply_Skin() 'Since taskbar is always visible, apply skin with desktop applying skin
        Me.BackgroundImage = Skins(0)
        Dithered_Desktop.BackgroundImage = Skins(1)
        Call Skins.Apply(Password_Panel)
        Call Skins.Apply(lblUser_Logged_In, 2)
        Call Skins.Apply(lblUserName, 2)
        Call Skins.Apply(lblPassword, 2)
        Call Skins.Apply(txtUser_Name, 4)
        Call Skins.Apply(txtPassword, 4)
        ' Every desktop icon starts on its idx0 image, the same one its MouseLeave handler
        ' restores.
        picDesktop_Email.Image = Skins.imgIcon_Email(idx0)
        picDesktop_Explorer.Image = Skins.imgIcon_Explorer(idx0)
        picDesktop_Finance.Image = Skins.imgIcon_Finance(idx0)
        picDesktop_Jukebox.Image = Skins.imgIcon_Jukebox(idx0)
        picDesktop_Notes.Image = Skins.imgIcon_Notes(idx0)
        picDesktop_PCQ.Image = Skins.imgIcon_PCQ(idx0)
        picDesktop_Terminal.Image = Skins.imgIcon_Terminal(idx0)
        picDesktop_Logoff.Image = Skins.imgIcon_Logoff(idx0)
        picDesktop_Shutdown.Image = Skins.imgIcon_Shutdown(idx0)
        ' Eight frame border pieces are placed, indexes 1 to 4 and 6 to 9.
        SkinBox1.Image = Skins.imgFrameborders(idx1)
        Skinbox2.Image = Skins.imgFrameborders(idx2)
        Skinbox3.Image = Skins.imgFrameborders(idx3)
        Skinbox4.Image = Skins.imgFrameborders(idx4)
        Skinbox6.Image = Skins.imgFrameborders(idx6)
        Skinbox7.Image = Skins.imgFrameborders(idx7)
        Skinbox8.Image = Skins.imgFrameborders(idx8)
        Skinbox9.Image = Skins.imgFrameborders(idx9)
        btnClose.BackgroundImage = Skins.imgbtnClose(idx0)
        btnMinimize.BackgroundImage = Skins.imgbtnMinimize(idx0)
        btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx0)
        Call Skins.Apply(Profile)
        Call Skins.Apply(btnLoad_Skin, 3)
        Call Skins.Apply(lblNotebook_Description, 0)
        Call Skins.Apply(lblProfile_Name, 2)
        Call Skins.Apply(lblProfile_Location, 2)
        ' Only the slider colours come from the skin; their widths are set from the user's stats
        ' in lblUser_Logged_In_Click.
        picNotebook.BackColor = Skins.Labels.Back
        S_Slider.BackColor = Skins.Sliders.Front
        I_Slider.BackColor = Skins.Sliders.Front
        D_Slider.BackColor = Skins.Sliders.Front
        S_Back.BackColor = Skins.Sliders.Back
        I_Back.BackColor = Skins.Sliders.Back
        D_Back.BackColor = Skins.Sliders.Back
    End Sub '------------Apply_Skin 

    '---------------EVENT HANDLERS---------------

    Private Sub Cancel_Close(ByVal sender As Object, _
                             ByVal e As CancelEventArgs) Handles Me.Closing
        ' Handles the form's Closing event with the same rules as the shutdown icon. Shutdown is
        ' refused inside a building, done at once when nobody is logged in, and needs a Yes answer
        ' otherwise. On both shutdown paths the profile card is swapped back for the name label
        ' before Shutdown(False) runs.
        If blnBuilding_Infiltrated = True Then
            Call Message_Prompt("You cannot shut your computer down while you are inside a building.", False, 1, False, True)
        Else
            If blnUser_Logged_In = False Then
                Profile.Visible = False
                lblUser_Logged_In.Visible = True
                Call Shutdown(False)
            Else
                If Message_Prompt("Are you sure you want to shut down?", True, 1, False, True) = DialogResult.Yes Then
                    Profile.Visible = False
                    lblUser_Logged_In.Visible = True
                    Call Shutdown(False)
                End If
            End If
        End If
        ' Set on every path, including after Shutdown, so this form never closes through this
        ' event; any real shutdown goes through Shutdown(False).
        e.Cancel = True
    End Sub '------------Cancel_Close 

    Private Sub btnSidebar_Click(ByVal sender As Object, _
                                 ByVal e As EventArgs) Handles btnSidebar.Click
        ' Does nothing until blnGSI_Button_Sidebar_Enabled is set, which Logging_In does on a
        ' successful login.
        If blnGSI_Button_Sidebar_Enabled = True Then Call Switch_Task_Manager(False, False)
    End Sub '------------btnSidebar_Click 

    Private Sub btnClose_Click(ByVal sender As Object, _
                               ByVal e As EventArgs) Handles btnClose.Click
        ' strOpen_Windows(idx0) names the front window, and its text must equal one of these
        ' literals exactly. Any other name, including "MYPC_Desktop" and "Downtown", falls through
        ' to the error prompt.
        If blnGSI_Button_Close_Enabled = True Then
            If strOpen_Windows(idx0) = "PCQ" Then
                Call Close_PCQ()
            ElseIf strOpen_Windows(idx0) = "Email" Then
                Call Close_Email()
            ElseIf strOpen_Windows(idx0) = "Finance Stats" Then
                Call Close_Finance()
            ElseIf strOpen_Windows(idx0) = "Terminal" Then
                Call Close_Terminal()
            ElseIf strOpen_Windows(idx0) = "Explorer" Then
                Call Close_File_System()
            ElseIf strOpen_Windows(idx0) = "Jukebox" Then
                Call Close_JukeBox()
                ' Only the Jukebox close also brings the taskbar back with Switch_Taskbar.
                Call Switch_Taskbar(True, False)
            ElseIf strOpen_Windows(idx0) = "Notes" Then
                Call Close_Notes()
            Else
                Call Message_Prompt("Error Locateing Window to Close.", False, 1, False, True)
            End If
        End If
    End Sub '------------btnClose_Click 

    Private Sub btnMinimize_Click(ByVal sender As Object, _
                                  ByVal e As EventArgs) Handles btnMinimize.Click
        ' Same dispatch on the front window name as btnClose_Click, with each minimize routine
        ' called with False; an unknown name shows the error prompt.
        If blnGSI_Button_Minimize_Enabled = True Then
            If strOpen_Windows(idx0) = "PCQ" Then
                Call Minimize_PCQ(False)
            ElseIf strOpen_Windows(idx0) = "Email" Then
                Call Minimize_Email(False)
            ElseIf strOpen_Windows(idx0) = "Finance Stats" Then
                Call Minimize_Finance(False)
            ElseIf strOpen_Windows(idx0) = "Terminal" Then
                Call Minimize_Terminal(False)
            ElseIf strOpen_Windows(idx0) = "Explorer" Then
                Call Minimize_File_System(False)
            ElseIf strOpen_Windows(idx0) = "Jukebox" Then
                Call Minimize_Jukebox(False)
            ElseIf strOpen_Windows(idx0) = "Notes" Then
                Call Minimize_Notes(False)
            Else
                Call Message_Prompt("Error Locateing Window to Minimize.", False, 1, False, True)
            End If
        End If
    End Sub '------------btnMinimize_Click 

    Private Sub btnTravel_Click(ByVal sender As Object, _
                                ByVal e As EventArgs) Handles btnTravel.Click
        ' Airports_Closed gates the map. When the airports are open, the map and airplane
        ' backdrops are loaded and the city buttons redrawn for the current location. The travel
        ' panel is then stretched over the whole 800 by 600 form and the logged-out panel hidden.
        If Airports_Closed() = True Then
            Call Message_Prompt("City Airports are closed for the night.  Flights will re-commence at 6:00 AM.", False, 1, True, True)
        Else
            Travel_Panel.BackgroundImage = GFX.Backdrop_Travel
            Flight_Progress_Panel.BackgroundImage = GFX.Backdrop_Airplane
            Call Refresh_Travel_Buttons()
            Travel_Panel.Top = 0
            Travel_Panel.Left = 0
            Travel_Panel.Height = 600
            Travel_Panel.Width = 800
            Travel_Panel.Visible = True
            Logged_Out_Panel.Visible = False
        End If
    End Sub '------------btnTravel_Click 

    Private Sub btnNewspaper_Click(ByVal sender As Object, _
                                   ByVal e As EventArgs) Handles btnNewspaper.Click
        Call Hide_Invisible_Elements()
        ' A new newspaper form is made on each click and placed at the shared parent window
        ' position. ShowDialog blocks until it closes, and then Return_To_Logged_Out brings the
        ' hidden buttons back.
        Dim frmNewspaper As New newspaper
        frmNewspaper.Top = intWindow_Parent_Top
        frmNewspaper.Left = intWindow_Parent_Left
        Call frmNewspaper.ShowDialog()
        Call Return_To_Logged_Out()
    End Sub '------------btnNewspaper_Click 

    Private Sub btnDuffle_Bag_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btnDuffle_Bag.Click
        ' The logged-out buttons are hidden before the other screen opens; this form only shows
        ' them again through Return_To_Logged_Out and its timer.
        Call Hide_Invisible_Elements()
        Call Launch_Dufflebag()
    End Sub '------------btnDuffle_Bag_Click 

    Private Sub btnThe_Streets_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnThe_Streets.Click
        ' Same hide-then-launch order as the bag button.
        Call Hide_Invisible_Elements()
        Call Launch_The_Street()
    End Sub '------------btnThe_Streets_Click 

    Private Sub btnDowntown_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btnDowntown.Click
        ' Same hide-then-launch order as the bag button.
        Call Hide_Invisible_Elements()
        Call Launch_Downtown()
    End Sub '------------btnDowntown_Click 

    Private Sub btnClose_Travel_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnClose_Travel.Click
        ' Closing the map hides it and returns to the logged-out screen, restarting the button
        ' timer.
        Call Hide_Invisible_Elements()
        Travel_Panel.Visible = False
        Call Return_To_Logged_Out()
    End Sub '------------btnClose_Travel_Click 

    Private Sub btnLog_Back_In_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnLog_Back_In.Click
        ' Sets the logged-in flag directly, without the password panel, then refreshes the desktop
        ' icons, hides the logged-out panel and shows the taskbar.
        blnUser_Logged_In = True
        Call Refresh_Window_Desktop_Icons()
        Logged_Out_Panel.Visible = False
        Call Switch_Taskbar(True, False)
    End Sub '------------btnLog_Back_In_Click 

    Private Sub btnClose_MouseEnter(ByVal sender As Object, _
                                    ByVal e As EventArgs) Handles btnClose.MouseEnter
        ' Inside a building, hovering close while the desktop itself is the front window turns the
        ' close button off; this handler never turns it back on.
        If blnBuilding_Infiltrated = True And strOpen_Windows(idx0) = "MYPC_Desktop" Then blnGSI_Button_Close_Enabled = False
        Call Window_Visibilty_Protection(True)
        btnClose.BackgroundImage = Skins.imgbtnClose(idx1)
    End Sub '------------btnClose_MouseEnter 

    Private Sub btnClose_MouseLeave(ByVal sender As Object, _
                                    ByVal e As EventArgs) Handles btnClose.MouseLeave
        Call Window_Visibilty_Protection(False)
        btnClose.BackgroundImage = Skins.imgbtnClose(idx0)
    End Sub '------------btnClose_MouseLeave 

    Private Sub btnClose_MouseDown(ByVal sender As Object, _
                                   ByVal e As MouseEventArgs) Handles btnClose.MouseDown
        ' The pressed image idx2 shows only while close is enabled. MouseUp always returns to the
        ' hover image idx1 and MouseLeave to the normal image idx0.
        If blnGSI_Button_Close_Enabled = True Then btnClose.BackgroundImage = Skins.imgbtnClose(idx2)
    End Sub '------------btnClose_MouseDown 

    Private Sub btnClose_MouseUp(ByVal sender As Object, _
                                 ByVal e As MouseEventArgs) Handles btnClose.MouseUp
        btnClose.BackgroundImage = Skins.imgbtnClose(idx1)
    End Sub '------------btnClose_MouseUp 

    Private Sub btnMinimize_MouseEnter(ByVal sender As Object, _
                                       ByVal e As EventArgs) Handles btnMinimize.MouseEnter
        ' Only the desktop name changes the flag: it turns minimize off. Because every branch sits
        ' inside the enabled test, this handler cannot turn it on again. The other branches set
        ' the flag to the value it already has.
        If blnGSI_Button_Minimize_Enabled = True Then
            If strOpen_Windows(idx0) = "MYPC_Desktop" Then
                blnGSI_Button_Minimize_Enabled = False
            ElseIf strOpen_Windows(idx0) = "Email" Then
                blnGSI_Button_Minimize_Enabled = True
            ElseIf strOpen_Windows(idx0) = "PCQ" Then
                blnGSI_Button_Minimize_Enabled = True
            ElseIf strOpen_Windows(idx0) = "Finance Stats" Then
                blnGSI_Button_Minimize_Enabled = True
            ElseIf strOpen_Windows(idx0) = "Terminal" Then
                blnGSI_Button_Minimize_Enabled = True
            ElseIf strOpen_Windows(idx0) = "Explorer" Then
                blnGSI_Button_Minimize_Enabled = True
            ElseIf strOpen_Windows(idx0) = "Downtown" Then
                blnGSI_Button_Minimize_Enabled = True
            ElseIf strOpen_Windows(idx0) = "Jukebox" Then
                blnGSI_Button_Minimize_Enabled = True
            End If
        End If
        Call Window_Visibilty_Protection(True)
        btnMinimize.BackgroundImage = Skins.imgbtnMinimize(idx1)
    End Sub '------------btnMinimize_MouseEnter 

    Private Sub btnMinimize_MouseLeave(ByVal sender As Object, _
                                       ByVal e As EventArgs) Handles btnMinimize.MouseLeave
        Call Window_Visibilty_Protection(False)
        btnMinimize.BackgroundImage = Skins.imgbtnMinimize(idx0)
    End Sub '------------btnMinimize_MouseLeave 

    Private Sub btnMinimize_MouseDown(ByVal sender As Object, _
                                      ByVal e As MouseEventArgs) Handles btnMinimize.MouseDown
        If blnGSI_Button_Minimize_Enabled = True Then btnMinimize.BackgroundImage = Skins.imgbtnMinimize(idx2)
    End Sub '------------btnMinimize_MouseDown 

    Private Sub btnMinimize_MouseUp(ByVal sender As Object, _
                                    ByVal e As MouseEventArgs) Handles btnMinimize.MouseUp
        btnMinimize.BackgroundImage = Skins.imgbtnMinimize(idx1)
    End Sub '------------btnMinimize_MouseUp 

    Private Sub btnSidebar_MouseEnter(ByVal sender As Object, _
                                      ByVal e As EventArgs) Handles btnSidebar.MouseEnter
        Call Window_Visibilty_Protection(True)
        ' While the task manager is visible, the sidebar button keeps its pressed image idx2 on
        ' enter, leave and mouse up, so it reads as a toggle that is on.
        If blnWindow_Task_Manager_VISIBLE = True Then
            btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx2)
        Else
            btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx1)
        End If
    End Sub '------------btnSidebar_MouseEnter 

    Private Sub btnSidebar_MouseLeave(ByVal sender As Object, _
                                      ByVal e As EventArgs) Handles btnSidebar.MouseLeave
        Call Window_Visibilty_Protection(False)
        If blnWindow_Task_Manager_VISIBLE = True Then
            ' With the task manager hidden, leaving drops back to the normal image idx0.
            btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx2)
        Else
            btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx0)
        End If
    End Sub '------------btnSidebar_MouseLeave 

    Private Sub btnSidebar_MouseDown(ByVal sender As Object, _
                                     ByVal e As MouseEventArgs) Handles btnSidebar.MouseDown
        If blnGSI_Button_Sidebar_Enabled = True Then btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx2)
    End Sub '------------btnSidebar_MouseDown 

    Private Sub btnSidebar_MouseUp(ByVal sender As Object, _
                                   ByVal e As MouseEventArgs) Handles btnSidebar.MouseUp
        If blnWindow_Task_Manager_VISIBLE = True Then
            btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx2)
        Else
            btnSidebar.BackgroundImage = Skins.imgbtnSidebar(idx0)
        End If
    End Sub '------------btnSidebar_MouseUp 

    ''' <summary>
    ''' Runs on every change in either login box. It walks User_Data from the first record, moves
    ''' focus to the password box on a name match, and logs in when the same record's password also
    ''' matches. idxHold keeps the index from before the walk and is restored at the end, so a
    ''' failed attempt leaves idxUser_Data and idxUser_PC unchanged. On success idxHold is
    ''' overwritten with the matched record, so both indexes stay on it.
    ''' </summary>
    Private Sub Logging_In(ByVal sender As Object, _
                           ByVal e As EventArgs) Handles txtPassword.TextChanged, txtUser_Name.TextChanged
        Dim idxHold As Short = idxUser_Data
        ' The name is passed through Illegal_Text_Scanner on each change, and writing it back
        ' moves the caret. SelectionStart is set to 50, which WinForms clamps to the end of
        ' shorter text, so typing continues at the end.
        txtUser_Name.Text = Illegal_Text_Scanner(txtUser_Name.Text, False, False)
        txtUser_Name.SelectionStart = 50
        If Nav.db_User_Data("first") = True Then
            Do
                If txtUser_Name.Text = User_Data(idxUser_Data).strName Then
                    ' A matching name alone only moves focus; the password must match on the same
                    ' record before anything else happens.
                    txtPassword.Focus()
                End If
                If txtUser_Name.Text = User_Data(idxUser_Data).strName And _
                   txtPassword.Text = User_Data(idxUser_Data).strPassword Then
                    Password_Panel.Visible = False
                    ' On a failed profile load the handler returns at once, skipping the index
                    ' restore at the bottom.
                    If Load_Users_Profile(txtUser_Name.Text) = False Then Exit Sub 'Use function instead of database search to ensure that computer is load
                    strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP
                    lblUser_Logged_In.Text = User_Data(idxUser_Data).strName
                    lblUser_Logged_In.Visible = True
                    blnUser_Logged_In = True
                    idxHold = idxUser_Data
                    idxUser_PC = idxUser_Data
                    ' Same skin fallback as Reload_Window: a failed path is replaced by the
                    ' default in the user's record.
                    If Skins.Load_Skin(User_Data(idxUser_Data).strSkin_Path) = True Then
                        Call Apply_Skin()
                    Else
                        Skins.Load_Skin(strDefault_Skin_SHX)
                        User_Data(idxUser_Data).strSkin_Path = strDefault_Skin_SHX
                        Call Apply_Skin()
                    End If
                    Me.BackgroundImage = Skins(0)
                    blnGSI_Button_Sidebar_Enabled = True
                    ' The taskbar is launched, closed and launched again, ending open with the new
                    ' user's skin already applied.
                    Call Launch_MYPC_Taskbar()
                    Call Close_MYPC_Taskbar()
                    Call Launch_MYPC_Taskbar()
                    ' Dithered_Desktop is emptied and shrunk to zero size to uncover the desktop
                    ' icons; Reload_Window restores it to 768 by 568.
                    Dithered_Desktop.BackgroundImage = GFX.Null
                    Dithered_Desktop.Width = 0
                    Dithered_Desktop.Height = 0
                    Call Refresh_Window_Desktop_Icons()
                    picDesktop_Shutdown.Left = 738
                    picDesktop_Shutdown.Top = 514
                    ' The routing table is cleared on every login.
                    Call Clear_Routing_Table()
                    ' A pending tutorial autorun runs once and clears its flag. Otherwise the
                    ' event queue is seeded. Type 46 entries are purged and one new entry is added
                    ' with a value from RandomNumber.Generate(3, 6, 0) as FutureTime's second
                    ' argument. The add is tried up to three times; if all three fail, the user is
                    ' told and the game shuts down.
                    If blnTutorial_Autorun = True Then
                        Launch_Tutorial()
                        blnTutorial_Autorun = False
                    Else
                        Call QCheck.Perge(46, "")
                        If Add.db_User_QUE(46, FutureTime(0, CShort(RandomNumber.Generate(3, 6, 0)), 0, False, False), "", "", "") = False Then
                            If Add.db_User_QUE(46, FutureTime(0, CShort(RandomNumber.Generate(3, 6, 0)), 0, False, False), "", "", "") = False Then
                                If Add.db_User_QUE(46, FutureTime(0, CShort(RandomNumber.Generate(3, 6, 0)), 0, False, False), "", "", "") = False Then
                                    Call Message_Prompt("The User_QUE is unable to append critical game data.", False, 1, False, True)
                                    Profile.Visible = False
                                    lblUser_Logged_In.Visible = True
                                    Call Shutdown(False)
                                End If
                            End If
                        End If
                        ' Scans the queue once for entries of types 1, 2, 32, 33 and 35 and stops
                        ' early once all five have been seen. Each type that is absent is then
                        ' added with its own FutureTime delay, so login queues one of these only
                        ' when none already exists.
                        If Nav.db_User_QUE("first", True) = True Then
                            Dim blnCourier_Message, blnSecurity_Notice, blnTrace_Timer, blnTrace_Check, blnTheft_Check As Boolean
                            Do
                                ' strID is compared to numbers only after IsNumeric passes, so a
                                ' non-numeric ID is skipped instead of failing the late-bound
                                ' conversion.
                                If IsNumeric(User_QUE(idxUser_QUE).strID) Then
                                    If User_QUE(idxUser_QUE).strID = 2 Then
                                        blnSecurity_Notice = True
                                    ElseIf User_QUE(idxUser_QUE).strID = 1 Then
                                        blnCourier_Message = True
                                    ElseIf User_QUE(idxUser_QUE).strID = 35 Then
                                        blnTheft_Check = True
                                    ElseIf User_QUE(idxUser_QUE).strID = 32 Then
                                        blnTrace_Timer = True
                                    ElseIf User_QUE(idxUser_QUE).strID = 33 Then
                                        blnTrace_Check = True
                                    End If
                                End If
                            Loop Until (blnSecurity_Notice = True And blnCourier_Message = True And blnTheft_Check = True And blnTrace_Timer = True And blnTrace_Check = True) OrElse Nav.db_User_QUE("next", True) = False
                            If blnSecurity_Notice = False Then
                                Add.db_User_QUE(2, FutureTime(0, 1, 0, False, False), "", "", "")
                            End If
                            If blnCourier_Message = False Then
                                ' The courier entry gets a value from RandomNumber.Generate(100,
                                ' 200, 0) as FutureTime's first argument, unlike the fixed delays
                                ' of the other four types.
                                Add.db_User_QUE(1, FutureTime(CShort(RandomNumber.Generate(100, 200, 0)), 0, 0, False, False), "", "", "")
                            End If
                            If blnTheft_Check = False Then
                                Add.db_User_QUE(35, FutureTime(0, 2, 0, False, False), "", "", "")
                            End If
                            If blnTrace_Timer = False Then
                                Add.db_User_QUE(32, FutureTime(0, 0, 2, False, False), "", "", "")
                            End If
                            If blnTrace_Check = False Then
                                Add.db_User_QUE(33, FutureTime(0, 0, 1, False, False), "", "", "")
                            End If
                        End If
                    End If
                End If
            Loop Until blnUser_Logged_In = True OrElse Nav.db_User_Data("next") = False
        End If
        ' After a failed walk, both indexes return to their values on entry; after a login,
        ' idxHold already holds the matched record.
        idxUser_Data = idxHold
        idxUser_PC = idxHold
    End Sub '------------Logging_In 

    Private Sub Flight_Duration_Tick(ByVal sender As Object, _
                                     ByVal e As EventArgs) Handles Flight_Duration.Tick
        ' Fires once per flight, because the timer disables itself. It clears the flight panel and
        ' status text, brings back the logged-out screen and unpauses the game paused by
        ' Prepare_Flight.
        Flight_Progress_Panel.Visible = False
        Flight_Duration.Enabled = False
        lblFlight_Status.Text = ""
        Call Return_To_Logged_Out()
        Call PauseGame(False)
    End Sub '------------Flight_Duration_Tick 

    Private Sub mypc_desktop_Click(ByVal sender As Object, _
                                   ByVal e As EventArgs) Handles Me.Click
        ' Clicking the bare desktop calls Window_Visibilty_Protection(True), as hovering the
        ' window buttons does.
        Call Window_Visibilty_Protection(True)
    End Sub '------------mypc_desktop_Click 

    Private Sub picProfile_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles picProfile.Click, _
                                                                      Profile.Click, _
                                                                      picNotebook.Click, _
                                                                      lblNotebook_Description.Click
        ' Clicking any part of the profile card swaps it back for the name label;
        ' lblUser_Logged_In_Click does the reverse.
        Profile.Visible = False
        lblUser_Logged_In.Visible = True
    End Sub '------------picProfile_Click 

    Private Sub lblUser_Logged_In_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles lblUser_Logged_In.Click
        ' Fills the profile card from the current User_Data record and its User_PC notebook, then
        ' shows it in place of the name label.
        picProfile.Image = GFX.Photo_People(CInt(User_Data(idxUser_Data).intCharacter))
        If Search.db_Data_Computers(User_PC(idxUser_PC).strNotebook_Model, False, True) = True Then
            Try
                ' The computer photo index is the second character of the model's strPicture, read
                ' as a number. A short or non-numeric value throws, and the Catch then shows a
                ' blank picture and description.
                picNotebook.Image = GFX.Photo_Computers(CInt(Mid(Data_Computers(idxData_Computers).strPicture, 2, 1)))
                lblNotebook_Description.Text = Download_Computer_Details(User_PC(idxUser_PC).strNotebook_Model)
            Catch
                picNotebook.Image = GFX.Null
                lblNotebook_Description.Text = ""
            End Try
        Else
            picNotebook.Image = GFX.Null
            lblNotebook_Description.Text = ""
        End If
        lblProfile_Name.Text = User_Data(idxUser_Data).strName
        lblProfile_Location.Text = User_Data(idxUser_Data).strLocation
        ' Each stat bar is a fraction of its back bar, with 5 as full scale. For example, with
        ' intStrength 3 and S_Back 100 pixels wide, S_Slider is CInt(3 / 5 * 100) = 60 pixels.
        S_Slider.Width = CInt((User_Data(idxUser_Data).intStrength / 5) * S_Back.Width)
        I_Slider.Width = CInt((User_Data(idxUser_Data).intIntel / 5) * I_Back.Width)
        D_Slider.Width = CInt((User_Data(idxUser_Data).intDex / 5) * D_Back.Width)
        lblUser_Logged_In.Visible = False
        Profile.Visible = True
    End Sub '------------lblUser_Logged_In_Click 

    Private Sub Refresh_Screen_Tick(ByVal sender As Object, _
                                    ByVal e As EventArgs) Handles Refresh_Screen.Tick
        ' Tick of the timer started in Return_To_Logged_Out. It shows the six controls hidden
        ' there and stops itself, so it runs once per return.
        btnTravel.Visible = True
        btnLog_Back_In.Visible = True
        btnCash.Visible = True
        btnNewspaper.Visible = True
        btnDuffle_Bag.Visible = True
        lblHelp.Visible = True
        Refresh_Screen.Enabled = False
    End Sub '------------Refresh_Screen_Tick 

    Private Sub btnLoad_Skin_Click(ByVal sender As Object, _
                                   ByVal e As EventArgs) Handles btnLoad_Skin.Click
        ' The chosen path is saved in the user's record only when it loads. On failure the default
        ' skin is loaded and saved instead, so the record does not keep a path that just failed.
        OpenFile.InitialDirectory = strSkin_Folder
        If OpenFile.ShowDialog() = DialogResult.OK Then
            If Skins.Load_Skin(OpenFile.FileName) = True Then
                User_Data(idxUser_Data).strSkin_Path = OpenFile.FileName
                Call Apply_Skin()
            Else
                Call Message_Prompt("Failed to Load Skin", False, 1, False, True)
                Skins.Load_Skin(strDefault_Skin_SHX)
                User_Data(idxUser_Data).strSkin_Path = strDefault_Skin_SHX
                Call Apply_Skin()
            End If
        End If
    End Sub '------------btnLoad_Skin_Click 

    Private Sub picDesktop_Finance_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles picDesktop_Finance.Click
        Call Launch_Finance()
    End Sub '------------picDesktop_Finance_Click 

    Private Sub picDesktop_Terminal_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles picDesktop_Terminal.Click
        Call Launch_Terminal("")
    End Sub '------------picDesktop_Terminal_Click 

    Private Sub picDesktop_Email_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles picDesktop_Email.Click
        Call Launch_Email()
    End Sub '------------picDesktop_Email_Click 

    Private Sub picDesktop_Explorer_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles picDesktop_Explorer.Click
        Call Launch_File_System()
    End Sub '------------picDesktop_Explorer_Click 

    Private Sub picDesktop_PCQ_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles picDesktop_PCQ.Click
        Call Launch_PCQ(-1)
    End Sub '------------picDesktop_PCQ_Click 

    Private Sub picDesktop_Notes_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles picDesktop_Notes.Click
        Call Launch_Notes("")
    End Sub '------------picDesktop_Notes_Click 

    Private Sub picDesktop_Jukebox_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles picDesktop_Jukebox.Click
        Call Launch_Jukebox(True)
    End Sub '------------picDesktop_Jukebox_Click 

    Private Sub picDesktop_Logoff_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles picDesktop_Logoff.Click
        ' Inside a building, logging off goes straight to the Downtown window instead of the
        ' logged-out screen. Otherwise the name label and buttons are hidden and the logged-out
        ' panel is stretched over the whole 800 by 600 form. The session then ends with
        ' Desktop_Logout, and Return_To_Logged_Out restarts the button timer.
        If blnBuilding_Infiltrated = True Then
            Call Desktop_Logout()
            Call Switch_Downtown(True, False)
        Else
            lblUser_Logged_In.Visible = False
            Call Hide_Invisible_Elements()
            Logged_Out_Panel.Top = 0
            Logged_Out_Panel.Left = 0
            Logged_Out_Panel.Height = 600
            Logged_Out_Panel.Width = 800
            Call Desktop_Logout()
            Call Return_To_Logged_Out()
        End If
    End Sub '------------picDesktop_Logoff_Click 

    Private Sub picDesktop_Shutdown_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles picDesktop_Shutdown.Click
        ' Same rules as Cancel_Close: refused inside a building, immediate when nobody is logged
        ' in, confirmed with a Yes answer otherwise.
        If blnBuilding_Infiltrated = True Then
            Call Message_Prompt("You cannot shut your computer down while you are inside a building.", False, 1, False, True)
        Else
            If blnUser_Logged_In = False Then
                Profile.Visible = False
                lblUser_Logged_In.Visible = True
                Call Shutdown(False)
            Else
                If Message_Prompt("Are you sure you want to shut down?", True, 1, False, True) = DialogResult.Yes Then
                    Profile.Visible = False
                    lblUser_Logged_In.Visible = True
                    Call Shutdown(False)
                End If
            End If
        End If
    End Sub '------------picDesktop_Shutdown_Click 

#Region "Mouse Rollovers"

    ''' <summary>
    ''' The desktop icons swap between their idx1 and idx0 skin images on enter and leave;
    ''' Apply_Skin resets all of them to idx0.
    ''' </summary>
    Private Sub picDesktop_Explorer_MouseEnter(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles picDesktop_Explorer.MouseEnter
        picDesktop_Explorer.Image = Skins.imgIcon_Explorer(idx1)
    End Sub '------------picDesktop_Explorer_MouseEnter 

    Private Sub picDesktop_Explorer_MouseLeave(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles picDesktop_Explorer.MouseLeave
        picDesktop_Explorer.Image = Skins.imgIcon_Explorer(idx0)
    End Sub '------------picDesktop_Explorer_MouseLeave 

    Private Sub picDesktop_Finance_MouseEnter(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles picDesktop_Finance.MouseEnter
        picDesktop_Finance.Image = Skins.imgIcon_Finance(idx1)
    End Sub '------------picDesktop_Finance_MouseEnter 

    Private Sub picDesktop_Finance_MouseLeave(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles picDesktop_Finance.MouseLeave
        picDesktop_Finance.Image = Skins.imgIcon_Finance(idx0)
    End Sub '------------picDesktop_Finance_MouseLeave 

    Private Sub picDesktop_PCQ_MouseEnter(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles picDesktop_PCQ.MouseEnter
        picDesktop_PCQ.Image = Skins.imgIcon_PCQ(idx1)
    End Sub '------------picDesktop_PCQ_MouseEnter 

    Private Sub picDesktop_PCQ_MouseLeave(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles picDesktop_PCQ.MouseLeave
        picDesktop_PCQ.Image = Skins.imgIcon_PCQ(idx0)
    End Sub '------------picDesktop_PCQ_MouseLeave 

    Private Sub picDesktop_Email_MouseEnter(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles picDesktop_Email.MouseEnter
        picDesktop_Email.Image = Skins.imgIcon_Email(idx1)
    End Sub '------------picDesktop_Email_MouseEnter 

    Private Sub picDesktop_Email_MouseLeave(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles picDesktop_Email.MouseLeave
        picDesktop_Email.Image = Skins.imgIcon_Email(idx0)
    End Sub '------------picDesktop_Email_MouseLeave 

    Private Sub picDesktop_Terminal_MouseEnter(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles picDesktop_Terminal.MouseEnter
        picDesktop_Terminal.Image = Skins.imgIcon_Terminal(idx1)
    End Sub '------------picDesktop_Terminal_MouseEnter 

    Private Sub picDesktop_Terminal_MouseLeave(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles picDesktop_Terminal.MouseLeave
        picDesktop_Terminal.Image = Skins.imgIcon_Terminal(idx0)
    End Sub '------------picDesktop_Terminal_MouseLeave 

    Private Sub picDesktop_Jukebox_MouseEnter(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles picDesktop_Jukebox.MouseEnter
        picDesktop_Jukebox.Image = Skins.imgIcon_Jukebox(idx1)
    End Sub '------------picDesktop_Jukebox_MouseEnter 

    Private Sub picDesktop_Jukebox_MouseLeave(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles picDesktop_Jukebox.MouseLeave
        picDesktop_Jukebox.Image = Skins.imgIcon_Jukebox(idx0)
    End Sub '------------picDesktop_Jukebox_MouseLeave 

    Private Sub picDesktop_Notes_MouseEnter(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles picDesktop_Notes.MouseEnter
        picDesktop_Notes.Image = Skins.imgIcon_Notes(idx1)
    End Sub '------------picDesktop_Notes_MouseEnter 

    Private Sub picDesktop_Notes_MouseLeave(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles picDesktop_Notes.MouseLeave
        picDesktop_Notes.Image = Skins.imgIcon_Notes(idx0)
    End Sub '------------picDesktop_Notes_MouseLeave 

    Private Sub picDesktop_Logoff_MouseEnter(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles picDesktop_Logoff.MouseEnter
        picDesktop_Logoff.Image = Skins.imgIcon_Logoff(idx1)
    End Sub '------------picDesktop_Logoff_MouseEnter 

    Private Sub picDesktop_Logoff_MouseLeave(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles picDesktop_Logoff.MouseLeave
        picDesktop_Logoff.Image = Skins.imgIcon_Logoff(idx0)
    End Sub '------------picDesktop_Logoff_MouseLeave 

    Private Sub picDesktop_Shutdown_MouseEnter(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles picDesktop_Shutdown.MouseEnter
        picDesktop_Shutdown.Image = Skins.imgIcon_Shutdown(idx1)
    End Sub '------------picDesktop_Shutdown_MouseEnter 

    Private Sub picDesktop_Shutdown_MouseLeave(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles picDesktop_Shutdown.MouseLeave
        picDesktop_Shutdown.Image = Skins.imgIcon_Shutdown(idx0)
    End Sub '------------picDesktop_Shutdown_MouseLeave 

    Private Sub btnCash_MouseEnter(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btnCash.MouseEnter
        ' Shows the current cash in lblHelp, formatted by FormatCurrency in the current culture.
        ' The other buttons show fixed hints, and every leave clears the label.
        lblHelp.Text = FormatCurrency(User_Data(idxUser_Data).intCash) & " Cash"
    End Sub '------------btnCash_MouseEnter 

    Private Sub btnCash_MouseLeave(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btnCash.MouseLeave
        lblHelp.Text = ""
    End Sub '------------btnCash_MouseLeave 

    Private Sub btnTravel_MouseEnter(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnTravel.MouseEnter
        lblHelp.Text = "Travel to another City"
    End Sub '------------btnTravel_MouseEnter 

    Private Sub btnTravel_MouseLeave(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnTravel.MouseLeave
        lblHelp.Text = ""
    End Sub '------------btnTravel_MouseLeave 

    Private Sub btnLog_Back_In_MouseEnter(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles btnLog_Back_In.MouseEnter
        lblHelp.Text = "Login to your Computer"
    End Sub '------------btnLog_Back_In_MouseEnter 

    Private Sub btnLog_Back_In_MouseLeave(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles btnLog_Back_In.MouseLeave
        lblHelp.Text = ""
    End Sub '------------btnLog_Back_In_MouseLeave 

    Private Sub btnDuffle_bag_MouseEnter(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles btnDuffle_Bag.MouseEnter
        lblHelp.Text = "View your Duffle Bag"
    End Sub '------------btnDuffle_bag_MouseEnter 

    Private Sub btnDuffle_bag_MouseLeave(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles btnDuffle_Bag.MouseLeave
        lblHelp.Text = ""
    End Sub '------------btnDuffle_bag_MouseLeave 

    Private Sub btnNewspaper_MouseEnter(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btnNewspaper.MouseEnter
        lblHelp.Text = "Read Newspapers"
    End Sub '------------btnNewspaper_MouseEnter 

    Private Sub btnNewspaper_MouseLeave(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btnNewspaper.MouseLeave
        lblHelp.Text = ""
    End Sub '------------btnNewspaper_MouseLeave 

#End Region 'Mouse Rollovers 

    '------------Travel_Panel 

#Region "Buttons"

    Private Sub btnPhili_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btnPhili.Click
        ' Each city button first stores its own position as the destination, because
        ' Calculate_Flight_Cost, called while building the prompt text, reads it. Choosing the
        ' current city does nothing, and answering No leaves the stored destination in place until
        ' the next click.
        intNew_LocationX = CShort(btnPhili.Left)
        intNew_LocationY = CShort(btnPhili.Top)
        ' The city name passed to Prepare_Flight becomes strLocation. The same literal must match
        ' the names tested in Refresh_Travel_Buttons and Calculate_Flight_Cost, or the map cannot
        ' find the user's position.
        If User_Data(idxUser_Data).strLocation <> "Philadelphia" Then
            If Message_Prompt("Would you like to fly to Philadelphia for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("Philadelphia")
        End If
    End Sub '------------btnPhili_Click 

    Private Sub btnLA_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btnLA.Click
        ' Same pattern as btnPhili_Click, for Los Angeles.
        intNew_LocationX = CShort(btnLA.Left)
        intNew_LocationY = CShort(btnLA.Top)
        If User_Data(idxUser_Data).strLocation <> "Los Angeles" Then
            If Message_Prompt("Would you like to fly to Los Angeles for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("Los Angeles")
        End If
    End Sub '------------btnLA_Click 

    Private Sub btnPhoenix_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnPhoenix.Click
        intNew_LocationX = CShort(btnPhoenix.Left)
        intNew_LocationY = CShort(btnPhoenix.Top)
        If User_Data(idxUser_Data).strLocation <> "Phoenix" Then
            If Message_Prompt("Would you like to fly to Phoenix for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("Phoenix")
        End If
    End Sub '------------btnPhoenix_Click 

    Private Sub btnSan_Diego_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btnSan_Diego.Click
        intNew_LocationX = CShort(btnSan_Diego.Left)
        intNew_LocationY = CShort(btnSan_Diego.Top)
        If User_Data(idxUser_Data).strLocation <> "San Diego" Then
            If Message_Prompt("Would you like to fly to San Diego for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("San Diego")
        End If
    End Sub '------------btnSan_Diego_Click 

    Private Sub btnHouston_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnHouston.Click
        intNew_LocationX = CShort(btnHouston.Left)
        intNew_LocationY = CShort(btnHouston.Top)
        If User_Data(idxUser_Data).strLocation <> "Houston" Then
            If Message_Prompt("Would you like to fly to Houston for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("Houston")
        End If
    End Sub '------------btnHouston_Click 

    Private Sub btnChicago_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnChicago.Click
        intNew_LocationX = CShort(btnChicago.Left)
        intNew_LocationY = CShort(btnChicago.Top)
        If User_Data(idxUser_Data).strLocation <> "Chicago" Then
            If Message_Prompt("Would you like to fly to Chicago for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("Chicago")
        End If
    End Sub '------------btnChicago_Click 

    Private Sub btnNew_York_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btnNew_York.Click
        intNew_LocationX = CShort(btnNew_York.Left)
        intNew_LocationY = CShort(btnNew_York.Top)
        If User_Data(idxUser_Data).strLocation <> "New York" Then
            If Message_Prompt("Would you like to fly to New York for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("New York")
        End If
    End Sub '------------btnNew_York_Click 

    Private Sub btnBoston_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnBoston.Click
        intNew_LocationX = CShort(btnBoston.Left)
        intNew_LocationY = CShort(btnBoston.Top)
        If User_Data(idxUser_Data).strLocation <> "Boston" Then
            If Message_Prompt("Would you like to fly to Boston for " & _
                              FormatCurrency(Calculate_Flight_Cost), _
                              True, 1, True, True) = DialogResult.Yes Then Call Prepare_Flight("Boston")
        End If
    End Sub '------------btnBoston_Click 

#End Region 'Buttons 

#Region "MouseRollover"

    Private Sub btnChicago_MouseEnter(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnChicago.MouseEnter
        ' Hovering a city shows its name and its highlighted image 1. Leaving any city calls
        ' Refresh_Travel_Buttons, which puts back the current location's name and highlight.
        lblCurrent_Location.Text = "Chicago"
        btnChicago.BackgroundImage = GFX.btnTravel_Chicago(1)
    End Sub '------------btnChicago_MouseEnter 

    Private Sub btnBoston_MouseEnter(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnBoston.MouseEnter
        lblCurrent_Location.Text = "Boston"
        btnBoston.BackgroundImage = GFX.btnTravel_Boston(1)
    End Sub '------------btnBoston_MouseEnter 

    Private Sub btnSan_Diego_MouseEnter(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btnSan_Diego.MouseEnter
        lblCurrent_Location.Text = "San Diego"
        btnSan_Diego.BackgroundImage = GFX.btnTravel_San_Diego(1)
    End Sub '------------btnSan_Diego_MouseEnter 

    Private Sub btnPhoenix_MouseEnter(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnPhoenix.MouseEnter
        lblCurrent_Location.Text = "Phoenix"
        btnPhoenix.BackgroundImage = GFX.btnTravel_Phoenix(1)
    End Sub '------------btnPhoenix_MouseEnter 

    Private Sub btnHouston_MouseEnter(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnHouston.MouseEnter
        lblCurrent_Location.Text = "Houston"
        btnHouston.BackgroundImage = GFX.btnTravel_Houston(1)
    End Sub '------------btnHouston_MouseEnter 

    Private Sub btnNew_York_MouseEnter(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles btnNew_York.MouseEnter
        lblCurrent_Location.Text = "New York"
        btnNew_York.BackgroundImage = GFX.btnTravel_New_York(1)
    End Sub '------------btnNew_York_MouseEnter 

    Private Sub btnPhili_MouseEnter(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btnPhili.MouseEnter
        lblCurrent_Location.Text = "Philadelphia"
        btnPhili.BackgroundImage = GFX.btnTravel_Phili(1)
    End Sub '------------btnPhili_MouseEnter 

    Private Sub btnLA_MouseEnter(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnLA.MouseEnter
        lblCurrent_Location.Text = "Los Angeles"
        btnLA.BackgroundImage = GFX.btnTravel_LA(1)
    End Sub '------------btnLA_MouseEnter 

    Private Sub btnChicago_MouseLeave(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnChicago.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnChicago_MouseLeave 

    Private Sub btnBoston_MouseLeave(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnBoston.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnBoston_MouseLeave 

    Private Sub btnSan_Diego_MouseLeave(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles btnSan_Diego.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnSan_Diego_MouseLeave 

    Private Sub btnPhoenix_MouseLeave(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnPhoenix.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnPhoenix_MouseLeave 

    Private Sub btnHouston_MouseLeave(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnHouston.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnHouston_MouseLeave 

    Private Sub btnNew_York_MouseLeave(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles btnNew_York.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnNew_York_MouseLeave 

    Private Sub btnPhili_MouseLeave(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btnPhili.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnPhili_MouseLeave 

    Private Sub btnLA_MouseLeave(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btnLA.MouseLeave
        Call Refresh_Travel_Buttons()
    End Sub '------------btnLA_MouseLeave 

#End Region 'MouseRollover 

    ''' <summary>
    ''' Resets all eight buttons to their normal idx0 image, then highlights only the button whose
    ''' name equals strLocation. A location matching none of the eight leaves every button normal.
    ''' </summary>
    Private Sub Refresh_Travel_Buttons()
        lblCurrent_Location.Text = User_Data(idxUser_Data).strLocation
        btnLA.BackgroundImage = GFX.btnTravel_LA(idx0)
        btnBoston.BackgroundImage = GFX.btnTravel_Boston(idx0)
        btnPhoenix.BackgroundImage = GFX.btnTravel_Phoenix(idx0)
        btnSan_Diego.BackgroundImage = GFX.btnTravel_San_Diego(idx0)
        btnChicago.BackgroundImage = GFX.btnTravel_Chicago(idx0)
        btnNew_York.BackgroundImage = GFX.btnTravel_New_York(idx0)
        btnHouston.BackgroundImage = GFX.btnTravel_Houston(idx0)
        btnPhili.BackgroundImage = GFX.btnTravel_Phili(idx0)
        If User_Data(idxUser_Data).strLocation = "Philadelphia" Then
            btnPhili.BackgroundImage = GFX.btnTravel_Phili(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "Los Angeles" Then
            btnLA.BackgroundImage = GFX.btnTravel_LA(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "Houston" Then
            btnHouston.BackgroundImage = GFX.btnTravel_Houston(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "San Diego" Then
            btnSan_Diego.BackgroundImage = GFX.btnTravel_San_Diego(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "Chicago" Then
            btnChicago.BackgroundImage = GFX.btnTravel_Chicago(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "Boston" Then
            btnBoston.BackgroundImage = GFX.btnTravel_Boston(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "Phoenix" Then
            btnPhoenix.BackgroundImage = GFX.btnTravel_Phoenix(idx1)
        ElseIf User_Data(idxUser_Data).strLocation = "New York" Then
            btnNew_York.BackgroundImage = GFX.btnTravel_New_York(idx1)
        End If
    End Sub '------------Refresh_Travel_Buttons 

    ''' <summary>
    ''' Prices a flight from the straight-line pixel distance between the current city's button and
    ''' the stored destination, and sets intFlight_Time for Prepare_Flight as a side effect. For
    ''' example, from (400, 500) to (100, 100) the distance is 500. Flight time is CInt(500 / 3.225)
    ''' + 25 = 155 + 25 = 180, and the cost is CShort(500 / 2.2) + 100 = 227 + 100 = 327.
    ''' </summary>
    Private Function Calculate_Flight_Cost() As Short
        Dim intTrip_Length As Short
        Dim intOld_LocationX, intOld_LocationY As Short
        ' A destination with either coordinate equal to idx0 costs idx0 and leaves intFlight_Time
        ' as it was.
        If intNew_LocationX = idx0 Or intNew_LocationY = idx0 Then
            Calculate_Flight_Cost = idx0
        ElseIf intOld_LocationX = intNew_LocationX Then
            Calculate_Flight_Cost = idx0
        Else
            ' If strLocation matches none of the eight names, the old point stays at the locals'
            ' default (0, 0) and the distance is measured from there.
            If User_Data(idxUser_Data).strLocation = "Philadelphia" Then
                intOld_LocationX = CShort(btnPhili.Left)
                intOld_LocationY = CShort(btnPhili.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "Los Angeles" Then
                intOld_LocationX = CShort(btnLA.Left)
                intOld_LocationY = CShort(btnLA.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "Phoenix" Then
                intOld_LocationX = CShort(btnPhoenix.Left)
                intOld_LocationY = CShort(btnPhoenix.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "San Diego" Then
                intOld_LocationX = CShort(btnSan_Diego.Left)
                intOld_LocationY = CShort(btnSan_Diego.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "Houston" Then
                intOld_LocationX = CShort(btnHouston.Left)
                intOld_LocationY = CShort(btnHouston.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "Chicago" Then
                intOld_LocationX = CShort(btnChicago.Left)
                intOld_LocationY = CShort(btnChicago.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "New York" Then
                intOld_LocationX = CShort(btnNew_York.Left)
                intOld_LocationY = CShort(btnNew_York.Top)
            ElseIf User_Data(idxUser_Data).strLocation = "Boston" Then
                intOld_LocationX = CShort(btnBoston.Left)
                intOld_LocationY = CShort(btnBoston.Top)
            End If
            ' The distance is rounded to a whole number by CShort, which rounds halves to the
            ' nearest even number.
            intTrip_Length = CShort(Math.Sqrt((intOld_LocationX - intNew_LocationX) ^ 2 + _
                (intOld_LocationY - intNew_LocationY) ^ 2))
            ' Flight time is taken from the full distance before intTrip_Length is reused to hold
            ' the cost.
            intFlight_Time = CShort(CInt(intTrip_Length / 3.225) + 25)
            intTrip_Length = CShort(intTrip_Length / 2.2)
            intTrip_Length += 100
            Calculate_Flight_Cost = intTrip_Length
        End If
    End Function '------------Calculate_Flight_Cost 

    ''' <summary>
    ''' Charges the flight, then simulates it. If Add.db_User_Finance returns False, the
    ''' insufficient-funds prompt shows and nothing else changes. Otherwise the game is paused and
    ''' the user's location set to the destination. The full-screen flight panel then shows the
    ''' departure time, arrival time and a random flight number, and game time jumps by
    ''' intFlight_Time through Time_Warp. Flight_Duration's tick later hides the panel and unpauses.
    ''' </summary>
    Private Sub Prepare_Flight(ByVal strDestination As String)
        ' The flight number is a random value from 100 to 999. The receiving account text is "04"
        ' followed by a value from RandomNumber.Generate(157, 163, 0).
        Dim strPR As String = RandomNumber.Generate(100, 999, 0)
        Dim strToAccount As String = "04" & RandomNumber.Generate(157, 163, 0)
        ' Calculate_Flight_Cost runs again here, so intFlight_Time is refreshed for the stored
        ' destination just before the arrival time and Time_Warp use it.
        If Add.db_User_Finance("To", "United Flight " & strPR, strToAccount, Calculate_Flight_Cost, LocalTime("td")) = False Then
            Call Message_Prompt("You have insufficient funding for this flight.", False, 1, True, True)
            Exit Sub
        End If
        Call PauseGame(True)
        ' The location is changed before the arrival text is built and before
        ' Refresh_Window_The_Street runs.
        User_Data(idxUser_Data).strLocation = strDestination
        lblFlight_Status.Text = "Departure Time: " & LocalTime("td") & _
            vbNewLine & "Arrival Time:   " & FutureTime(intFlight_Time, 0, 0, False, False) & _
            vbNewLine & "Flight Number:  " & strPR
        Flight_Progress_Panel.Top = 0
        Flight_Progress_Panel.Left = 0
        Flight_Progress_Panel.Height = 600
        Flight_Progress_Panel.Width = 800
        Flight_Progress_Panel.Visible = True
        Travel_Panel.Visible = False
        ' DoEvents lets the flight panel paint before the street refresh and time warp run on this
        ' thread.
        Application.DoEvents()
        Call Refresh_Window_The_Street()
        ' Type 1 queue entries are purged before the time warp, and one new type 1 entry is added
        ' after it, with the same random delay form used at login.
        QCheck.Perge(1, "")
        Flight_Duration.Enabled = True
        Call Time_Warp(intFlight_Time, 0, 0)
        Add.db_User_QUE(1, FutureTime(CShort(RandomNumber.Generate(100, 200, 0)), 0, 0, False, False), "", "", "")
    End Sub '------------Prepare_Flight 

    ''' <summary>
    ''' Builds a multi-line specification sheet from the Data_Computers record found by the search;
    ''' the Boolean fields print as True or False. When the search fails nothing is assigned, so the
    ''' function returns Nothing, which a label shows as empty text.
    ''' </summary>
    Private Function Download_Computer_Details(ByVal strModel As String) As String
        Dim strConfig As String
        If Search.db_Data_Computers(strModel, False, True) = True Then
            strConfig = vbNewLine & "Specifications ------------->" & vbNewLine
            strConfig &= "   MODEL: " & Data_Computers(idxData_Computers).strName & vbNewLine
            strConfig &= "     CPU: " & Data_Computers(idxData_Computers).strCPU & vbNewLine
            strConfig &= "   VIDEO: " & Data_Computers(idxData_Computers).strVideo_Card & vbNewLine
            strConfig &= "  MEMORY: " & Data_Computers(idxData_Computers).strMemory & vbNewLine
            strConfig &= "    DISK: " & vbTab & Data_Computers(idxData_Computers).strHard_Drive & vbNewLine
            strConfig &= "  WEIGHT: " & Data_Computers(idxData_Computers).intSize & "lb" & vbNewLine & vbNewLine
            strConfig &= "Connectivity --------------->" & vbNewLine
            strConfig &= "   MODEM: " & Data_Computers(idxData_Computers).blnModem & vbNewLine
            strConfig &= "     LAN: " & Data_Computers(idxData_Computers).blnLAN & vbNewLine
            strConfig &= "WIRELESS: " & Data_Computers(idxData_Computers).blnWireless & vbNewLine
            strConfig &= " OPTICAL: " & Data_Computers(idxData_Computers).blnOptical & vbNewLine & vbNewLine
            ' FormatCurrency with 0 decimal places shows the price without cents.
            strConfig &= "   PRICE: " & FormatCurrency(Data_Computers(idxData_Computers).intPrice, 0) & vbNewLine
            strConfig &= "  RATING: " & Data_Computers(idxData_Computers).intRating & vbNewLine
            Download_Computer_Details = strConfig
            Exit Function
        End If
    End Function 'Download_Computer_Details 

#End Region 'Private Procedures 

End Class
