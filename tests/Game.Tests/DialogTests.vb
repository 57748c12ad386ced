' Checks the game's dialog: the loading step of a program launch, yes/no and OK prompts, and the
' installer and uninstaller dialogs. Local helpers drive it. Press calls a form's protected
' ProcessCmdKey as a key press would, and Wait_For pumps the fixture in 50 ms steps until a
' condition holds or ten seconds pass. Queued answers from Game.Answer decide what the next prompt
' returns.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class DialogTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' ProcessCmdKey is protected, so it is invoked by reflection with an empty Message and the key
    ''' to test.
    ''' </summary>
    Private Sub Press(ByVal frmForm As Form, ByVal keyData As Keys)
        frmForm.GetType().GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmForm, {New Message, keyData})
    End Sub

    ''' <summary>
    ''' The condition is checked once more after the deadline, so a timeout returns False to the
    ''' assertion.
    ''' </summary>
    Private Function Wait_For(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Until As Date = Now.AddSeconds(10)
        Do Until Condition() OrElse Now > Until
            Game.Pump(50)
        Loop
        Return Condition()
    End Function

    <Fact>
    Public Sub A_Launch_Shows_Loading_Then_Ends_With_Its_Window_Shown_And_The_Hotkeys_Free()
        Game.Run(Sub()
                     ' F9 launches Finance. While it loads, the dialog is visible and the launcher
                     ' hotkey flag is set.
                     Press(Game.Open_Form(Of mypc_desktop)(), Keys.F9)
                     Assert.True(Dialog_Visible())
                     Assert.True(blnHotkey_GSI_Launcher_Active)
                     Assert.True(Wait_For(Function() Game.Open_Form(Of Finance)() IsNot Nothing))
                     Assert.False(Dialog_Visible())
                     ' Both the dialog and the hotkey flag are cleared once the Finance window is
                     ' shown.
                     Assert.False(blnHotkey_GSI_Launcher_Active)
                     Close_Finance()
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Prompt_Returns_Yes_Or_No_As_Clicked_Also_After_A_Launch()
        Game.Run(Sub()
                     ' The queued No answers the first prompt. The test expects the next prompt,
                     ' with nothing queued, to come back Yes.
                     Game.Answer(DialogResult.No)
                     Assert.Equal(DialogResult.No, Message_Prompt("Proceed?", True))
                     Assert.Equal(DialogResult.Yes, Message_Prompt("Proceed?", True))
                     ' The launch's loading step leaves Dialog with a handle; the next prompt must still take a click.
                     Launch_Finance()
                     Assert.True(Wait_For(Function() Game.Open_Form(Of Finance)() IsNot Nothing))
                     Game.Answer(DialogResult.No)
                     Assert.Equal(DialogResult.No, Message_Prompt("Proceed?", True))
                     ' A prompt without the second argument returns OK.
                     Assert.Equal(DialogResult.OK, Message_Prompt("Done."))
                     Close_Finance()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Install_Puts_The_Programs_Files_On_The_PC_And_Uninstall_Takes_Them_Away_Each_After_A_Yes()
        Game.Run(Sub()
                     ' The expected files sit in the "sly" folder under the programs folder of the
                     ' "macross" system.
                     Dim strProgram As String = Retrieve_OS_Programs_DIR("macross") & "sly\port_scanner.exe"
                     Dim strLibrary As String = Retrieve_OS_Programs_DIR("macross") & "sly\pscan.dll"
                     Assert.False(Search.db_User_File_Archive(strProgram, "users", False))
                     ' The queued No declines the first install, so no file is added.
                     Game.Answer(DialogResult.No)
                     Launch_Dialog_Program_Installer("pscan", "pscan_setup.exe")
                     Assert.False(Search.db_User_File_Archive(strProgram, "users", False))
                     ' With nothing queued, the second run installs both the program and its
                     ' library and closes the dialog.
                     Launch_Dialog_Program_Installer("pscan", "pscan_setup.exe")
                     Assert.True(Search.db_User_File_Archive(strProgram, "users", False))
                     Assert.True(Search.db_User_File_Archive(strLibrary, "users", False))
                     Assert.False(Dialog_Visible())
                     Game.Answer(DialogResult.No)
                     ' Uninstall follows the same pattern: declined once, then both files removed.
                     Launch_Dialog_Program_Uninstaller("pscan", "uninstall.exe")
                     Assert.True(Search.db_User_File_Archive(strProgram, "users", False))
                     Launch_Dialog_Program_Uninstaller("pscan", "uninstall.exe")
                     Assert.False(Search.db_User_File_Archive(strProgram, "users", False))
                     Assert.False(Search.db_User_File_Archive(strLibrary, "users", False))
                     ' The prompts recorded include one naming the setup file.
                     Assert.Contains(Game.Prompts, Function(p) p.Contains("install pscan_setup.exe"))
                 End Sub)
    End Sub
End Class
