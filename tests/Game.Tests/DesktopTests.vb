' Checks the desktop: opening each program by its icon and by its function key, minimising to the
' taskbar, the sidebar task manager, logging off and back in, and shutting down to the splash
' screen and booting up again with the password. Each test closes the windows it opened and ends
' with the player logged in. The cash changed for the save check is put back in memory before the
' test ends.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' Shares the one GameFixture with the other "Game" collection tests, which run one at a time.
''' </summary>
<Collection("Game")>
Public Class DesktopTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' Returns the open desktop form, or Nothing after a shutdown has closed it.
    ''' </summary>
    Private Function Desktop() As mypc_desktop
        Return Game.Open_Form(Of mypc_desktop)()
    End Function

    <Fact>
    Public Sub Icons_And_Hotkeys_Open_Each_Program_And_Close_Closes_It()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Desktop()
                     ' Each entry pairs a desktop icon with its function key, F5 to F11, and the
                     ' form type it opens.
                     Dim Programs As New List(Of Tuple(Of Control, Keys, Type)) From {
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_Explorer, Keys.F5, GetType(File_System)),
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_Terminal, Keys.F6, GetType(terminal)),
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_Email, Keys.F7, GetType(email)),
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_PCQ, Keys.F8, GetType(PCQ)),
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_Finance, Keys.F9, GetType(Finance)),
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_Jukebox, Keys.F10, GetType(Jukebox)),
                         Tuple.Create(Of Control, Keys, Type)(frmDesktop.picDesktop_Notes, Keys.F11, GetType(notes))}
                     For Each Program In Programs
                         Dim Shown As Func(Of Boolean) = Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType() Is Program.Item3 AndAlso f.Visible)
                         Assert.True(Program.Item1.Visible, Program.Item3.Name & " icon")
                         Click(Program.Item1)
                         Assert.True(Wait_For(Game, Shown), Program.Item3.Name & " by its icon")
                         ' The desktop's close button closes the front program window, so this
                         ' relies on the program just launched being in front.
                         Click(frmDesktop.btnClose)
                         Assert.False(Shown(), Program.Item3.Name & " closed")
                         ' The same program is opened again, this time by its hotkey.
                         Press(frmDesktop, Program.Item2)
                         Assert.True(Wait_For(Game, Shown), Program.Item3.Name & " by " & Program.Item2.ToString())
                         Click(frmDesktop.btnClose)
                         Assert.False(Shown(), Program.Item3.Name & " closed")
                     Next
                     ' Once every program is closed, the desktop is still the first entry of the
                     ' open-window list.
                     Assert.Equal("MYPC_Desktop", strOpen_Windows(0))
                     Press(frmDesktop, Keys.F1)
                     Assert.NotNull(Game.Open_Form(Of assistant)())
                     Press(frmDesktop, Keys.F1)
                     Assert.Null(Game.Open_Form(Of assistant)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Minimise_Hides_The_Front_Window_To_The_Taskbar_And_Its_Button_Restores_It()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Desktop()
                     ' Finance is opened by its icon and then minimised.
                     Click(frmDesktop.picDesktop_Finance)
                     Assert.True(Wait_For(Game, Function() Game.Open_Form(Of Finance)() IsNot Nothing))
                     ' Minimising hides the front window; its title, "Finance Stats", then appears
                     ' on the taskbar's first window button.
                     Click(frmDesktop.btnMinimize)
                     Assert.Null(Game.Open_Form(Of Finance)())
                     Assert.Equal("Finance Stats", frmMYPC_Taskbar.btnWindow1.Text)
                     Assert.True(frmMYPC_Taskbar.btnWindow1.Visible)
                     ' The taskbar button brings the window back and hides itself again.
                     Click(frmMYPC_Taskbar.btnWindow1)
                     Assert.NotNull(Game.Open_Form(Of Finance)())
                     Assert.False(frmMYPC_Taskbar.btnWindow1.Visible)
                     Click(frmDesktop.btnClose)
                     Assert.Null(Game.Open_Form(Of Finance)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Sidebar_Task_Manager_Lists_Tasks_Sets_Priority_And_Ends_A_Task()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Desktop()
                     ' A user task as the terminal's pscan: command starts one.
                     Assert.True(Start_Proccess("pscan", 3, "121.54.97.35", "", True))
                     ' The sidebar button opens the task manager, and a second press closes it.
                     Click(frmDesktop.btnSidebar)
                     Dim frmTasks As tasks = Game.Open_Form(Of tasks)()
                     Assert.NotNull(frmTasks)
                     ' The list has an entry for system tasks as well as the pscan user task
                     ' started above.
                     Assert.Contains(frmTasks.lstTasks.Items.Cast(Of String), Function(s) s.Contains("system tasks"))
                     frmTasks.lstTasks.SelectedIndex = frmTasks.lstTasks.Items.Cast(Of String).ToList().FindIndex(Function(s) s.Contains("pscan"))
                     Assert.Contains("Normal", frmTasks.lstTasks.SelectedItem.ToString())
                     ' The fifth priority button raises the user task from "Normal" to "Very
                     ' High".
                     frmTasks.btnPriority5.PerformClick()
                     Assert.Contains("Very High", frmTasks.lstTasks.SelectedItem.ToString())
                     ' A program's own task keeps its priority: only user tasks take one.
                     frmTasks.lstTasks.SelectedIndex = frmTasks.lstTasks.Items.Cast(Of String).ToList().FindIndex(Function(s) s.Contains("system tasks"))
                     ' The same button leaves the system entry at "Very Low".
                     frmTasks.btnPriority5.PerformClick()
                     Assert.Contains("Very Low", frmTasks.lstTasks.SelectedItem.ToString())
                     ' Ending the system entry leaves it listed. Only the selected user task is
                     ' removed by End Task.
                     frmTasks.btnEnd_Task.PerformClick()
                     Assert.Contains(frmTasks.lstTasks.Items.Cast(Of String), Function(s) s.Contains("system tasks"))
                     frmTasks.lstTasks.SelectedIndex = frmTasks.lstTasks.Items.Cast(Of String).ToList().FindIndex(Function(s) s.Contains("pscan"))
                     frmTasks.btnEnd_Task.PerformClick()
                     Assert.DoesNotContain(frmTasks.lstTasks.Items.Cast(Of String), Function(s) s.Contains("pscan"))
                     ' The second sidebar press closes the task manager.
                     Click(frmDesktop.btnSidebar)
                     Assert.Null(Game.Open_Form(Of tasks)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Logoff_Shows_The_Logged_Out_Panel_And_Log_Back_In_Returns()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Desktop()
                     ' Logging off hides the taskbar and shows the logged-out panel.
                     Click(frmDesktop.picDesktop_Logoff)
                     Assert.False(blnUser_Logged_In)
                     Assert.True(frmDesktop.Logged_Out_Panel.Visible)
                     Assert.False(frmMYPC_Taskbar.Visible)
                     ' The Log Back In button only appears after a delay, so the test waits for
                     ' it.
                     Assert.True(Wait_For(Game, Function() frmDesktop.btnLog_Back_In.Visible))
                     Click(frmDesktop.btnLog_Back_In)
                     Assert.True(blnUser_Logged_In)
                     Assert.False(frmDesktop.Logged_Out_Panel.Visible)
                     Assert.True(frmMYPC_Taskbar.Visible)
                     Assert.True(frmDesktop.picDesktop_Terminal.Visible)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Shutdown_Saves_And_Boot_Up_Asks_For_The_Password()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Desktop()
                     ' The real cash is kept, and 4321 is set as a marker. The save check that
                     ' follows looks for it after the player's name on one line, since ".*" does
                     ' not cross a newline.
                     Dim intCash As Integer = User_Data(idxUser_Data).intCash
                     User_Data(idxUser_Data).intCash = 4321
                     Click(frmDesktop.picDesktop_Shutdown)
                     ' With no answer queued, the shutdown goes ahead after its confirmation
                     ' prompt. It closes the desktop and leaves the splash screen open.
                     Assert.Contains("Are you sure you want to shut down?", Game.Prompts)
                     Assert.False(blnUser_Logged_In)
                     Assert.Null(Desktop())
                     Dim frmSplash As Splash = Game.Open_Form(Of Splash)()
                     Assert.NotNull(frmSplash)
                     ' The save wrote the player's record with the changed cash.
                     Assert.Matches("Tester.*4321", IO.File.ReadAllText(strDatabase_DIR & strUser_Data_FileName))
                     ' Only the in-memory cash is restored; the saved file still holds 4321 until
                     ' the next save.
                     User_Data(idxUser_Data).intCash = intCash

                     ' Boot Up opens a new desktop with the password panel. The player is logged
                     ' in as soon as the right password is typed, with no button click.
                     Click(frmSplash.btnBoot_Up)
                     frmDesktop = Desktop()
                     Assert.True(frmDesktop.Password_Panel.Visible)
                     frmDesktop.txtUser_Name.Text = GameFixture.Player_Name
                     ' A wrong password keeps the panel up and the player logged out.
                     frmDesktop.txtPassword.Text = "wrong"
                     Assert.False(blnUser_Logged_In)
                     Assert.True(frmDesktop.Password_Panel.Visible)
                     frmDesktop.txtPassword.Text = GameFixture.Player_Password
                     Assert.True(blnUser_Logged_In)
                     Assert.False(frmDesktop.Password_Panel.Visible)
                     Assert.True(frmMYPC_Taskbar.Visible)
                     ' A successful login closes the splash screen.
                     Assert.Null(Game.Open_Form(Of Splash)())
                 End Sub)
    End Sub

End Class
