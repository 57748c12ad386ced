' Types commands into the terminal form and checks what it prints, or what it changes in the
' game's shared records: help, browsing, the log and editor, whois, connecting and logging in,
' scripts, copies, macros and error messages. Open_Terminal and Shut bracket each test, with Shut
' in a Finally so the network flags are cleared even when an assert fails. Enter returns only the
' text one command added. Effects the game queues show only after Advance_Clock moves game time;
' the macro is waited for in real time. Files, port lists and subscriptions a test creates are
' removed or restored in its Finally.
Imports NorlaLor
Imports Xunit

''' <summary>
''' The terminal's commands, typed into its command box and entered with its Enter button as the
''' player does, on the player's PC and on the Ionix practice server (30.12.80.215, port 80 is a
''' file upload port and so open to a connect). Commands whose effect is a queued event finish when
''' the game clock moves (Time_Advance, what the clock timer calls each tick).
''' </summary>
<Collection("Game")>
Public Class TerminalTests
    Private ReadOnly Game As GameFixture
    ''' <summary>
    ''' The server every connect, login, run and whois test targets; Server looks it up in
    ''' User_Servers by this address.
    ''' </summary>
    Private Const Server_IP As String = "30.12.80.215"

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' Opens the terminal online: a freelancer's modem only reaches the internet over a LAN link
    ''' (or from an infiltrated building), which the tutorial's "CONNECT TO LAN" step gives.
    ''' </summary>
    Private Function Open_Terminal() As terminal
        blnConnected_To_Lan = True
        Launch_Terminal()
        ' Polls for up to 20 real seconds, pumping messages every 50 ms, until the terminal form
        ' appears; the Assert below fails if it never does.
        Dim Until As Date = Now.AddSeconds(20)
        Do While Game.Open_Form(Of terminal)() Is Nothing AndAlso Now < Until
            Game.Pump(50)
        Loop
        Dim frmTerminal As terminal = Game.Open_Form(Of terminal)()
        Assert.NotNull(frmTerminal)
        Return frmTerminal
    End Function

    ''' <summary>Closes the terminal with its close box, which drops any connection.</summary>
    Private Sub Shut(ByVal frmTerminal As terminal)
        ' Both network flags are cleared after closing, so the next test starts offline until it
        ' opens its own terminal.
        frmTerminal.Close()
        blnConnected_To_Lan = False
        blnInternet_Connected = False
    End Sub

    ''' <summary>Types a line and presses Enter; returns what the terminal printed for it.</summary>
    Private Function Enter(ByVal frmTerminal As terminal, ByVal strLine As String) As String
        ' Everything already on screen is skipped: Mid is 1-based, so with 120 characters before
        ' the command the result starts at character 121, the first new one.
        Dim intBefore As Integer = frmTerminal.Terminal_IO.Text.Length
        frmTerminal.txtCommand.Text = strLine
        frmTerminal.btnEnter.PerformClick()
        Return Mid(frmTerminal.Terminal_IO.Text, intBefore + 1)
    End Function

    Private Sub Advance_Clock(ByVal intMinutes As Integer)
        For intMinute As Integer = 1 To intMinutes
            Time_Advance()
        Next
    End Sub

    Private Function Server() As Integer
        ' The search leaves idxUser_Servers on the match as a side effect, which is why the index
        ' is read after the Assert.
        Assert.True(Search.db_User_Servers(Server_IP, False))
        Return idxUser_Servers
    End Function

    ''' <summary>Connects to the practice server and logs in with its WAN name and password.</summary>
    Private Sub Login(ByVal frmTerminal As terminal)
        Dim idxServer As Integer = Server()
        ' Port 80 prompts for the WAN login name; the name and password are then read from the
        ' server's own record.
        Enter(frmTerminal, "connect:" & Server_IP & ":80")
        Assert.True(blnAwaiting_WAN_Login_Name)
        Enter(frmTerminal, Retrieve_Server_Login_Username(idxServer))
        Enter(frmTerminal, Retrieve_Server_Login_Password(idxServer))
        Assert.True(blnConnected_To_Server)
        Assert.Equal(Server_IP, strCurrent_Host_WAN_IP)
    End Sub

    Private Sub Remove_File(ByVal strPath As String, ByVal strIP As String)
        ' Search sets idxUser_File_Archive when it finds the path and a missing file is skipped,
        ' so this can run in a Finally whether or not the test got as far as creating the file.
        If Search.db_User_File_Archive(strPath, strIP, False) Then Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
    End Sub

    <Fact>
    Public Sub Help_Lists_Every_Command_With_Its_Syntax()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Try
                         Dim strOutput As String = Enter(frmTerminal, "help:")
                         For Each strSyntax As String In {"connect:[IP Address]:[Port #]", "whois:[WAN IP] or [Name]", "run:[Script Filepath]:[IP]", "copy:[Source] to [Destination]", "write_log:", "c:\[Folder or File]"}
                             Assert.Contains(strSyntax, strOutput)
                         Next
                         ' The Unix "man" is help too, when Unix commands are on.
                         blnUnixSupport = True
                         Assert.Contains("connect:[IP Address]:[Port #]", Enter(frmTerminal, "man"))
                     Finally
                         ' Unix support is switched back off in Finally so it doesn't carry into
                         ' later tests.
                         blnUnixSupport = False
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Browse_Lists_A_Folder_Shows_A_File_And_Goes_Up()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Try
                         Dim strOutput As String = Enter(frmTerminal, "c:\")
                         Assert.Contains("documents\", strOutput)
                         Assert.Contains("macross\", strOutput)
                         ' The listing must include readme.txt, which the next command then
                         ' prints.
                         strOutput = Enter(frmTerminal, "c:\documents\user\")
                         Assert.Contains("readme.txt", strOutput)
                         Assert.Contains("Welcome to your new notebook.", Enter(frmTerminal, "c:\documents\user\readme.txt"))
                         ' Refresh lists the last opened folder again, ".." its parent.
                         Assert.Contains("notes.txt", Enter(frmTerminal, "refresh:"))
                         Assert.Contains("user\", Enter(frmTerminal, ".."))
                         ' "l:" is the player's own PC.
                         Assert.Contains("macross\", Enter(frmTerminal, "l:\"))
                     Finally
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Write_Log_Writes_The_Terminal_To_A_Readable_File()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     ' The log goes to the documents folder Retrieve_OS_Documents_DIR gives for
                     ' "macross", and the printed confirmation must name that full path.
                     Dim strLog As String = Retrieve_OS_Documents_DIR("macross") & "terminal_log.txt"
                     Try
                         ' help: first, so the log holds known text to look for.
                         Enter(frmTerminal, "help:")
                         Assert.Contains(strLog, Enter(frmTerminal, "write_log:"))
                         Assert.True(Search.db_User_File_Archive(strLog, "users", False))
                         ' The stored data is decoded with Multiline_Converter; finding vbCrLf
                         ' shows the terminal's lines come back as separate lines.
                         Dim strText As String = Multiline_Converter.Converter(User_File_Archive(idxUser_File_Archive).strFile_Data, False, False)
                         Assert.Contains("List the terminal commands", strText)
                         Assert.Contains(vbCrLf, strText)
                     Finally
                         Remove_File(strLog, "users")
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Open_Edits_A_File_And_Close_Saves_It()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Dim strPath As String = "c:\documents\user\readme.txt"
                     Assert.True(Search.db_User_File_Archive(strPath, "users", False))
                     ' The readme's stored data is kept so the Finally can put it back after the
                     ' edit is saved.
                     Dim strData As String = User_File_Archive(idxUser_File_Archive).strFile_Data
                     Try
                         Enter(frmTerminal, "open:" & strPath)
                         Assert.True(frmTerminal.pnlEditor.Visible)
                         Assert.Contains("Welcome to your new notebook.", frmTerminal.txtEditor.Text)
                         frmTerminal.txtEditor.Text = "Edited in the terminal."
                         ' While the editor is open only close: gets through, and it saves.
                         Enter(frmTerminal, "help:")
                         Assert.True(frmTerminal.pnlEditor.Visible)
                         Assert.Contains("File Contents Saved", Enter(frmTerminal, "close:"))
                         Assert.False(frmTerminal.pnlEditor.Visible)
                         Assert.True(Search.db_User_File_Archive(strPath, "users", False))
                         Assert.Contains("Edited in the terminal.", User_File_Archive(idxUser_File_Archive).strFile_Data)
                     Finally
                         ' The original contents are restored only if the file is still found.
                         If Search.db_User_File_Archive(strPath, "users", False) Then User_File_Archive(idxUser_File_Archive).strFile_Data = strData
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Whois_Finds_A_Server_By_Name_And_By_Address()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Try
                         ' A lower-case, partial name finds the server, and its address gives the
                         ' full name back; an unknown name gets the not-found line with the query
                         ' echoed.
                         Assert.Contains("WAN IP Address: " & Server_IP, Enter(frmTerminal, "whois:ionix practice"))
                         Assert.Contains("Name: Ionix Practice Server", Enter(frmTerminal, "whois:" & Server_IP))
                         Assert.Contains("No whois records found for nobody at all", Enter(frmTerminal, "whois:nobody at all"))
                     Finally
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Connect_And_Login_Reach_The_Server_And_Browse_It()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Try
                         Login(frmTerminal)
                         ' The server's FTP service is installed there, not on the player's PC.
                         Assert.Contains("ftpservice\", Enter(frmTerminal, "c:\programs\"))
                         ' "l:" still reaches the player's own PC.
                         Assert.DoesNotContain("ftpservice\", Enter(frmTerminal, "l:\programs\"))
                         ' Disconnecting clears the server connection and sets the current host
                         ' back to the player's own PC address.
                         Enter(frmTerminal, "disconnect:")
                         Assert.False(blnConnected_To_Server)
                         Assert.Equal(User_PC(idxUser_PC).strIP, strCurrent_Host_WAN_IP)
                     Finally
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Connect_Refuses_A_Closed_Port_And_Login_A_Wrong_Name()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     ' The server's index is taken before the connects, for the login name used
                     ' further down.
                     Dim idxServer As Integer = Server()
                     Try
                         ' Port 23 (Telnet) runs on the server but is a connection port that is not open.
                         Enter(frmTerminal, "connect:" & Server_IP & ":23")
                         Assert.False(blnAwaiting_WAN_Login_Name)
                         ' The refusal is printed only after the clock moves, so two game minutes
                         ' pass and the whole terminal text is searched rather than what Enter
                         ' returned.
                         Advance_Clock(2)
                         Assert.Contains("port 23 is closed", frmTerminal.Terminal_IO.Text)
                         ' Port 25 does not run on it.
                         Enter(frmTerminal, "connect:" & Server_IP & ":25")
                         Assert.False(blnAwaiting_WAN_Login_Name)
                         Enter(frmTerminal, "connect:" & Server_IP & ":80")
                         ' Prefixing "not" makes a name that can't equal the real one; after the
                         ' clock moves, the terminal asks for the name again instead of
                         ' connecting.
                         Enter(frmTerminal, "not" & Retrieve_Server_Login_Username(idxServer))
                         Advance_Clock(2)
                         Assert.Contains("Invalid Username.", frmTerminal.Terminal_IO.Text)
                         Assert.True(blnAwaiting_WAN_Login_Name)
                         Assert.False(blnConnected_To_Server)
                     Finally
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Solid_Software_Subscriber_Logs_In_By_The_Name_Its_Notice_Gives()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     ' The subscription host's address comes from the game's configuration.
                     Dim strSS_IP As String = Constant_Configurations.strSS_WAN_IP
                     Try
                         ' Unsubscribed, its FTP port 21 is closed like any other.
                         Enter(frmTerminal, "connect:" & strSS_IP & ":21")
                         Assert.False(blnAwaiting_WAN_Login_Name)
                         ' Once subscribed, the same connect prompts for a login name, and the
                         ' name alone completes the login.
                         Create_SS_Subscription()
                         Enter(frmTerminal, "connect:" & strSS_IP & ":21")
                         Assert.True(blnAwaiting_WAN_Login_Name)
                         Enter(frmTerminal, Retrieve_SS_Login_Username())
                         Assert.True(blnConnected_To_Server)
                         Assert.Equal(strSS_IP, strCurrent_Host_WAN_IP)
                     Finally
                         ' The subscription is removed in Finally so later tests start
                         ' unsubscribed.
                         Remove_SS_Subscription()
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Run_Unlocks_The_Scripts_Port_On_The_Server()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Dim idxServer As Integer = Server()
                     ' The open-ports string is saved because a successful run adds port 21 to it.
                     Dim strOpen_Ports As String = User_Servers(idxServer).strOpen_Ports
                     ' A script file whose data is "script:21" is added to the player's documents
                     ' for run to find.
                     Add.db_User_File_Archive("users", "ftp.scp", "c:\documents\", ".scp", 30, 0, 0, "Get Local Date", False, "script:21", True, True, True)
                     Try
                         ' Run reports at once which port it attacks, and the effect is queued;
                         ' five game minutes pass before the port list must show "21*" and the
                         ' terminal the success line.
                         Assert.Contains("Running ftp.scp against " & Server_IP & " port 21", Enter(frmTerminal, "run:c:\documents\ftp.scp:" & Server_IP))
                         Advance_Clock(5)
                         Assert.Contains("21*", User_Servers(idxServer).strOpen_Ports)
                         Assert.Contains("successfully opened port 21", frmTerminal.Terminal_IO.Text)
                         ' A file that is no script is refused.
                         Assert.Contains("This file is not an Exploit Script.", Enter(frmTerminal, "run:c:\documents\user\readme.txt:" & Server_IP))
                     Finally
                         User_Servers(idxServer).strOpen_Ports = strOpen_Ports
                         Remove_File("c:\documents\ftp.scp", "users")
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Copy_Copies_A_File_On_The_PC_And_From_The_Server()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Try
                         ' On the PC the copy is immediate; Replace_Linked_File_Data returns the
                         ' new file's text so its contents can be checked.
                         Assert.Contains("File Copy Complete", Enter(frmTerminal, "copy:c:\documents\user\notes.txt to c:\documents\todo.txt"))
                         Assert.True(Search.db_User_File_Archive("c:\documents\todo.txt", "users", False))
                         Assert.Contains("learn the terminal", Replace_Linked_File_Data(idxUser_File_Archive, False))
                         ' From a server the copy is queued and the local side is "l:".
                         Login(frmTerminal)
                         ' While connected, c:\ on both sides is the server, which is refused with
                         ' a message about local commands; only an l:\ destination starts a queued
                         ' copy.
                         Assert.Contains("local command", Enter(frmTerminal, "copy:c:\programs\ftpservice\ftpserv.exe to c:\documents\ftpserv.exe"))
                         Assert.Contains("File Copy In Progress", Enter(frmTerminal, "copy:c:\programs\ftpservice\ftpserv.exe to l:\documents\ftpserv.exe"))
                         Assert.False(Search.db_User_File_Archive("c:\documents\ftpserv.exe", "users", False))
                         ' Sixty game minutes let the queued copy finish, and the copied file is
                         ' expected at size 150.
                         Advance_Clock(60)
                         Assert.True(Search.db_User_File_Archive("c:\documents\ftpserv.exe", "users", False))
                         Assert.Equal(150, User_File_Archive(idxUser_File_Archive).intFile_Size)
                     Finally
                         Remove_File("c:\documents\todo.txt", "users")
                         Remove_File("c:\documents\ftpserv.exe", "users")
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Macro_Runs_Its_Two_Lines()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     ' With True the converter turns the two lines into the stored form; the
                     ' write_log test reads stored data back with False.
                     Dim strMacro As String = Multiline_Converter.Converter("whois:ionix practice" & vbCrLf & "c:\documents\user\", True, False)
                     Add.db_User_File_Archive("users", "two.mcr", "c:\documents\", ".mcr", 1, 0, 0, "Get Local Date", False, strMacro, True, True, True)
                     Try
                         ' The macro's lines run on the Macro_Delay timer, so messages are pumped
                         ' for up to 30 real seconds until "Macro Complete" shows, and the timer
                         ' must then be stopped.
                         Enter(frmTerminal, "c:\documents\two.mcr")
                         Dim Until As Date = Now.AddSeconds(30)
                         Do Until frmTerminal.Terminal_IO.Text.Contains("Macro Complete") OrElse Now > Until
                             Game.Pump(100)
                         Loop
                         Dim strOutput As String = frmTerminal.Terminal_IO.Text
                         Assert.Contains("Macro Complete", strOutput)
                         Assert.Contains("WAN IP Address: " & Server_IP, strOutput)
                         Assert.Contains("readme.txt", strOutput)
                         Assert.False(frmTerminal.Macro_Delay.Enabled)
                     Finally
                         Remove_File("c:\documents\two.mcr", "users")
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Wrong_Commands_And_Missing_Arguments_Print_The_Terminals_Error()
        Game.Run(Sub()
                     Dim frmTerminal As terminal = Open_Terminal()
                     Try
                         ' An unknown command is reported by its name alone, with or without a
                         ' colon and arguments.
                         Assert.Contains("Unidentified Command: frobnicate", Enter(frmTerminal, "frobnicate:now"))
                         Assert.Contains("Unidentified Command: frobnicate", Enter(frmTerminal, "frobnicate"))
                         ' Braces show as typed in the terminal's window.
                         Enter(frmTerminal, "{frob}")
                         ' Reads the non-public txtOutput rich text box by reflection, to check
                         ' the braces as the window shows them rather than as Terminal_IO.Text
                         ' holds them.
                         Dim txtOutput As RichTextBox = frmTerminal.Terminal_IO.GetType().GetProperty("txtOutput", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frmTerminal.Terminal_IO)
                         Assert.Contains("Unidentified Command: {frob}", txtOutput.Text)
                         ' A connect with no address and a copy with no " to " destination both
                         ' fail argument parsing; run with no path reports the script missing
                         ' instead.
                         Assert.Contains("Error Parseing Command Arguments.", Enter(frmTerminal, "connect:"))
                         Assert.Contains("Error Parseing Command Arguments.", Enter(frmTerminal, "copy:c:\documents\user\notes.txt"))
                         Assert.Contains("Unable to locate script.", Enter(frmTerminal, "run:"))
                         Assert.Contains("Unknown Directory or File Path", Enter(frmTerminal, "c:\documents\nothing.txt"))
                         ' The command box is emptied after every entry, the failing ones
                         ' included.
                         Assert.Equal("", frmTerminal.txtCommand.Text)
                     Finally
                         Shut(frmTerminal)
                     End Try
                 End Sub)
    End Sub
End Class
