' Implements the command-prompt side of a terminal form. It opens and saves archived files in an
' editor panel, toggles timestamps, resizes the terminal, tears down a remote connection, keeps a
' command history, parses "command: arguments" lines and a trailing ";n" priority, refills the PCQ
' and routing-table lists, marks certain viruses active and holds macro variables. Most methods
' rely on shared cursor indexes such as idxUser_File_Archive, idxUser_Virus and idxUser_Missions.
' Search and Nav calls move these cursors, so each lookup must run just before the record at that
' index is read. Extract_Command fills strCommand and strCommand_Arguments, which CMD_Open_Doc
' reads. CMD_Open_Doc stores the opened file's path and IP so CMD_Close_Doc can find the same
' record again when the save button is clicked.
Imports System.IO
Imports Check
Imports System.Security.Cryptography
Imports System.Text
Imports UnvAdapter
Imports System.Threading

Partial Public Class terminal
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    Friend WithEvents picVirusContainer As System.Windows.Forms.PictureBox
    Friend WithEvents Macro_Delay As System.Windows.Forms.Timer
#End Region
#Region " Command Prompt "

    ''' <summary>
    ''' Holds the 20 most recent command lines with the newest at index 0. Add_Last_Command shifts
    ''' older entries up, and the entry at index 19 is dropped.
    ''' </summary>
    Private strLast_Command(19) As String

    ''' <summary>
    ''' Set by CMD_Open_Doc and cleared by CMD_Close_Doc. Together with strOpened_File_IP it is used
    ''' to search for the record again at save time, rather than reusing idxUser_File_Archive as it
    ''' stood when the file was opened.
    ''' </summary>
    Private strOpened_File_Path As String
    Private strOpened_File_IP As String

    ''' <summary>
    ''' Shows the file named in strCommand_Arguments on the current host in the editor panel. Guard
    ''' checks on every host reject directories, encrypted or compressed files, raw viruses, scripts
    ''' and empty contents. Self-extractors, program launchers, installers and uninstallers are
    ''' refused with a message only when the current host is the player's own PC. An invalid path or
    ''' a failed search falls through to the single "Invalid File Path" message at the end.
    ''' </summary>
    Private Sub CMD_Open_Doc()
        If IS_Valid_File_Path(strCommand_Arguments) Then
            ' A successful search leaves idxUser_File_Archive on the match, and every check below
            ' reads the record at that index.
            If Search.db_User_File_Archive(strCommand_Arguments, GD.strCurrent_Host_WAN_IP, False) = True Then
                ' An entry whose directory field is "[DIR]" gets the same message as a bad path.
                If User_File_Archive(idxUser_File_Archive).strFile_Directory = "[DIR]" Then
                    CMDPrompt("Invalid File Path", "ERROR", False, True, True)
                    Exit Sub
                End If

                If User_File_Archive(idxUser_File_Archive).intEncrypted > 0 Then
                    CMDPrompt("This file is encrypted and cannot be opened.", "Error", False, True, True)
                    Exit Sub
                End If

                If User_File_Archive(idxUser_File_Archive).intCompressed > 0 Then
                    CMDPrompt("This file is compressed and cannot be opened.", "Error", False, True, True)
                    Exit Sub
                End If

                If Kernel.IS_RawVirus(idxUser_File_Archive) = True Then
                    CMDPrompt("This file is a virus and cannot be opened.", "Error", False, True, True)
                    Exit Sub
                End If

                ' These type checks only apply while the current host IP equals the player's own
                ' PC IP. On a remote host such files pass these guards and meet the nested checks
                ' below instead.
                If GD.strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP Then
                    If Kernel.IS_Virus_Self_Extractor(Replace_Linked_File_Data(idxUser_File_Archive, False), True, False) = True Then
                        CMDPrompt("This file is a PCQ Self Extractor and cannnot be opened.", "Error", False, True, True)
                        Exit Sub
                    End If
                End If

                If Kernel.IS_Script(Kernel.Replace_Linked_File_Data(GD.idxUser_File_Archive, False), 0) = True Then
                    CMDPrompt("This file is an Exploit Script and cannot be opened.", "Error", False, True, True)
                    Exit Sub
                End If

                If GD.strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP Then
                    If Kernel.IS_Program_Launcher(Kernel.Replace_Linked_File_Data(GD.idxUser_File_Archive, False), False) = True Then
                        CMDPrompt("This file is an Executable and cannot be opened.", "Error", False, True, True)
                        Exit Sub
                    End If
                End If

                If GD.strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP Then
                    If Kernel.IS_Installer(Kernel.Replace_Linked_File_Data(GD.idxUser_File_Archive, False), "") = True Then
                        CMDPrompt("This file is a program Installer and cannot be opened.", "ERROR", False, True, True)
                        Exit Sub
                    End If
                End If

                If GD.strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP Then
                    If Kernel.IS_Uninstaller(Kernel.Replace_Linked_File_Data(GD.idxUser_File_Archive, False), "") = True Then
                        CMDPrompt("This file is a program Unistaller and cannot be opened.", "ERROR", False, True, True)
                        Exit Sub
                    End If
                End If

                ' Contents that are empty after linked-data substitution leave nothing to display.
                If Len(Kernel.Replace_Linked_File_Data(idxUser_File_Archive, False)) = 0 Then
                    CMDPrompt("No file decoder currently available to view this file.", "Error", False, True, True)
                    Exit Sub
                End If

                ' All the type checks are repeated here on every host. If any of them matches,
                ' control reaches the Exit Sub after this block, and no message is printed.
                If Kernel.IS_Virus_Self_Extractor(Replace_Linked_File_Data(idxUser_File_Archive, False), True, False) = False Then
                    If Kernel.IS_RawVirus(GD.idxUser_File_Archive) = False Then
                        If Kernel.IS_Script(Kernel.Replace_Linked_File_Data(GD.idxUser_File_Archive, False), 0) = False Then
                            If Kernel.IS_Program_Launcher(Replace_Linked_File_Data(idxUser_File_Archive, False), True) = False Then
                                If Kernel.IS_Installer(Replace_Linked_File_Data(idxUser_File_Archive, False), "") = False Then
                                    If Kernel.IS_Uninstaller(Replace_Linked_File_Data(idxUser_File_Archive, False), "") = False Then
                                        Replace_Linked_File_Data(-1, True)
                                        ' The file's IP and full path are kept so that
                                        ' CMD_Close_Doc can locate this record again.
                                        strOpened_File_IP = User_File_Archive(idxUser_File_Archive).strIP_Address
                                        strOpened_File_Path = User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name
                                        ' The MCF tag is stored apart from the text so that
                                        ' CMD_Close_Doc can put it back behind "[TAG]". The editor
                                        ' shows the data with the tag removed, converted by
                                        ' Multiline_Converter (False, False here; True, True on
                                        ' save) and with game identifiers stripped.
                                        strEdit_File_MCFTag = Kernel.Retrieve_MCFTag(User_File_Archive(idxUser_File_Archive).strFile_Data)
                                        lblEditor.Text = strCommand_Arguments
                                        txtEditor.Text = Multiline_Converter.Converter(Remove_MCFTAG(User_File_Archive(idxUser_File_Archive).strFile_Data), False, False)
                                        txtEditor.Text = Remove_GAME_Identifiers(txtEditor.Text)
                                        pnlEditor.Visible = True
                                        ' The terminal is hidden while the editor is shown;
                                        ' CMD_Close_Doc reverses both settings.
                                        Terminal_IO.Visible = False
                                        CMDPrompt("Opening " & strCommand_Arguments & " For Editing", "OPEN", False, True, True)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                Exit Sub

            End If
        End If

        CMDPrompt("Invalid File Path", "ERROR", False, True, True)
    End Sub
    ''' <summary>
    ''' Runs when btnSave is clicked. It restores the terminal view, finds the record again by the
    ''' saved path and IP, and writes the edited text back. A tagged file becomes "[TAG]" plus the
    ''' tag plus converted text with game identifiers restored. An untagged file is only converted,
    ''' so Return_GAME_Identifiers is not applied to it. The opened-file state is cleared whether or
    ''' not the save succeeded.
    ''' </summary>
    Private Sub CMD_Close_Doc(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Terminal_IO.Visible = True
        pnlEditor.Visible = False
        ' Uses the stored path and IP, not strCommand_Arguments, which is refilled by each new
        ' command line.
        If Search.db_User_File_Archive(strOpened_File_Path, strOpened_File_IP, False) = True Then
            ' An empty tag means the file had none when opened, so no "[TAG]" prefix is written.
            If strEdit_File_MCFTag <> "" Then
                User_File_Archive(idxUser_File_Archive).strFile_Data = "[TAG]" & strEdit_File_MCFTag & Multiline_Converter.Converter(Kernel.Return_GAME_Identifiers(txtEditor.Text), True, True)
            Else
                User_File_Archive(idxUser_File_Archive).strFile_Data = Multiline_Converter.Converter(txtEditor.Text, True, True)
            End If
            CMDPrompt("File Contents Saved", "CLOSE", False, True, True)
        Else
            CMDPrompt("Unable to save file modifications.", "ERROR", False, True, True)
        End If
        ' Clearing here in both branches means a later click searches with an empty path and
        ' reports the save error.
        txtEditor.Clear()
        strEdit_File_MCFTag = ""
        strOpened_File_Path = ""
        strOpened_File_IP = ""
    End Sub
    ''' <summary>
    ''' Flips blnTimestamp and reports the new state on the terminal.
    ''' </summary>
    Private Sub CMD_Timestamp()
        If blnTimestamp = True Then
            blnTimestamp = False
            CMDPrompt("Timestamp Feature Disabled...", "", False, True, True)
        Else
            blnTimestamp = True
            CMDPrompt("Timestamp Feature Enabled...", "", False, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Uses the full width of 768. Move_Task_Manager is called after the resize so it sees the new
    ''' width.
    ''' </summary>
    Private Sub CMD_Expand_Terminal()
        Terminal_IO.Width = 768
        pnlTerminal.Width = Terminal_IO.Width
        Form_Operator.Move_Task_Manager()
    End Sub
    ''' <summary>
    ''' Narrows the terminal by picVirusContainer's width, then refills the routing table and the
    ''' PCQ list from current state.
    ''' </summary>
    Private Sub CMD_Collapse_Terminal()
        Terminal_IO.Width = 768 - picVirusContainer.Width
        pnlTerminal.Width = Terminal_IO.Width
        Form_Operator.Move_Task_Manager()
        Download_Routing_Table()
        Download_PCQ()
    End Sub
    ''' <summary>
    ''' Ends the current remote session. If an admin alert is pending, it first posts failure news.
    ''' For the first taken, incomplete mission aimed at the current host, it posts the stored
    ''' broadcast text and generates fresh text for later. If there is no such mission, it posts
    ''' generic news when the host is a server with a known owner. It then purges queued items, ends
    ''' scanning processes, resets login and firewall flags, returns to the local host and contains
    ''' running viruses.
    ''' </summary>
    Public Sub CMD_Disconnect(Optional ByVal blnWrite_To_Terminal As Boolean = True)
        'Determine if disconnect occured because of security alert launched defense
        If blnAdmin_Alerted = True Then
            Dim blnMission_Found As Boolean
            ' Walks the missions from the first record and stops at the first match; the "next"
            ' call returning False ends the walk when nothing matches.
            If Nav.db_User_Missions("first", True) = True Then
                Do
                    With User_Missions(idxUser_Missions)
                        If .blnTaken_Mission = True Then
                            If .strTarget_Server_WANIP = strCurrent_Host_WAN_IP Then
                                If IS_Mission_Complete(idxUser_Missions, True) = False Then
                                    If .strBroadcast_Failure <> "" Then
                                        ' The last argument is a random value from
                                        ' GD.RandomNumber.Generate(80, 200, 0), passed through
                                        ' unchanged.
                                        Add.db_User_News("Corporate Defenses Growing Strong", "All", .strBroadcast_Failure, GD.RandomNumber.Generate(80, 200, 0))
                                        If Search.db_User_Companies(.strFunded_By, False, True, True) = True Then
                                            Dim idxFunded_By As Short = idxUser_Companies
                                            If Search.db_User_Companies(.strTarget_Company, False, True, True) = True Then
                                                Dim idxTarget_Company As Short = idxUser_Companies
                                                If Search.db_User_Servers(.strTarget_Server_WANIP, False) = True Then
                                                    Dim idxTarget_Server As Short = idxUser_Servers
                                                    ' The stored failure text is replaced only if the
                                                    ' funding company, the target company and the target
                                                    ' server are all found. Otherwise the text just
                                                    ' posted stays in place.
                                                    .strBroadcast_Failure = Generate_Dialog.Unsuccessfull_News(idxTarget_Company, idxTarget_Server, True)
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Set even when the broadcast text was empty, so the generic
                                    ' server news below is suppressed for any incomplete taken
                                    ' mission on this host.
                                    blnMission_Found = True
                                End If
                            End If
                        End If
                    End With
                    If blnMission_Found = True Then Exit Do
                Loop Until Nav.db_User_Missions("next", True) = False
            End If
            'Corporate Server defense alert.
            If blnMission_Found = False Then
                If Search.db_User_Servers(strCurrent_Host_WAN_IP, False) = True Then
                    If User_Servers(idxUser_Servers).blnIS_Server = True Then
                        ' A negative owner index means no owner was found, and then no news is
                        ' posted.
                        Dim idxOwner = Retrieve_Owner_of_Server(strCurrent_Host_WAN_IP)
                        If idxOwner >= 0 Then
                            ' GD.idxUser_Servers still points at the server found by the search
                            ' above.
                            Dim strNews As String = Generate_Dialog.Unsuccessfull_News(idxOwner, GD.idxUser_Servers, True)
                            Add.db_User_News("Corporate Servers Under Attack", "All", strNews, GD.RandomNumber.Generate(80, 200, 0))
                        End If
                    End If
                End If
            End If
        End If

        ' Only the first purge passes the IP of the host being left; the other codes are purged
        ' with an empty second argument.
        QCheck.Perge(14, strCurrent_Host_WAN_IP)
        QCheck.Perge(18, "")
        QCheck.Perge(19, "")
        QCheck.Perge(20, "")
        QCheck.Perge(15, "")
        QCheck.Perge(17, "")
        QCheck.Perge(22, "")

        ' Ending the named processes is interleaved with the purges, each process call getting -1
        ' as its second argument.
        End_Proccess("pscan", -1)
        QCheck.Perge(21, "")
        End_Proccess("ipscan", -1)

        QCheck.Perge(9, "")
        End_Proccess("generator.exe", -1)
        QCheck.Perge(10, "")
        End_Proccess("library.exe", -1)
        QCheck.Perge(5, "")
        QCheck.Perge(6, "")
        QCheck.Perge(42, "")

        ' The next remote session starts browsing from "c:\".
        strLast_Remote_Opened_Directory = "c:\"
        blnAdmin_Alerted = False
        blnHome_User_Alerted = False

        Kernel.Clear_Routing_Table()
        blnConnected_To_Server = False
        strConnected_to_IP = ""
        intLANLogin_Attempts = 0
        intWANLogin_Attempts = 0
        blnAwaiting_Firewall_Bypass = False
        blnAwaiting_WAN_Login_Name = False
        blnAwaiting_WAN_Login_Pass = False
        strRequired_WAN_Login_Name = ""
        strRequired_WAN_Login_Pass = ""
        blnAwaiting_LAN_Login_Name = False
        blnAwaiting_LAN_Login_Pass = False
        strRequired_LAN_Login_Name = ""
        strRequired_LAN_Login_Pass = ""
        ' Returns to the local host. CMD_Open_Doc's own-PC checks compare against this same value.
        strCurrent_Host_WAN_IP = User_PC(GD.idxUser_PC).strIP 'return to local host
        If Nav.db_User_Virus("first", True) = True Then
            Do
                ' The status comparison ignores case. Viruses that are active or launching become
                ' "Contained", and any other status is left unchanged.
                If User_Virus(GD.idxUser_Virus).strStatus.ToLower = "active" Or User_Virus(GD.idxUser_Virus).strStatus.ToLower = "launching" Then
                    User_Virus(GD.idxUser_Virus).strStatus = "Contained"
                End If
            Loop Until Nav.db_User_Virus("next", True) = False
        End If
        If blnWrite_To_Terminal = True Then
            CMDPrompt("Connection Terminated", "ABORT", False, True, True)
        End If
        ' The refresh comes last so the display reflects the fully reset state.
        Refresh_Terminal()
    End Sub
    ''' <summary>
    ''' Shifts the history down one slot from the top and puts the new line at index 0. For example,
    ''' entering "a" and then "b" leaves "b" at 0 and "a" at 1. idxLast_Command is reset so the next
    ''' recall starts with the newest line.
    ''' </summary>
    Private Sub Add_Last_Command(ByVal strCommand_Line As String)
        For ctr As Short = strLast_Command.GetLength(0) - 1 To 0 Step -1
            If ctr <> 0 Then
                strLast_Command(ctr) = strLast_Command(ctr - 1)
            End If
        Next
        strLast_Command(0) = strCommand_Line
        idxLast_Command = 0
    End Sub
    ''' <summary>
    ''' Each call shows the next older entry. After index 19, the array access throws, the empty
    ''' Catch swallows it, and the text box keeps the last entry shown.
    ''' </summary>
    Private Sub Recall_Last_Command()
        Try
            Me.txtCommand.Text = strLast_Command(idxLast_Command)
            ' Setting SelectionStart to 100 moves the caret to the end of any line shorter than
            ' 100 characters.
            Me.txtCommand.SelectionStart = 100
            idxLast_Command = idxLast_Command + 1
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Keeps blnInternet_Connected in step with blnBuilding_Infiltrated. A message is queued only
    ''' when the flag actually changes, so repeated calls add no duplicate messages.
    ''' </summary>
    Public Sub Passive_Reconnect()
        If blnBuilding_Infiltrated = True Then
            If blnInternet_Connected = False Then
                Add.db_User_QUE(0, Kernel.FutureTime(3, 0, 0, False, False), "Connection Established", "DONE", "")
                blnInternet_Connected = True
            End If
            Exit Sub
        End If

        If blnInternet_Connected = True Then
            Add.db_User_QUE(0, Kernel.FutureTime(3, 0, 0, False, False), "Connection Error", "ERROR", "")
            blnInternet_Connected = False
        End If
    End Sub
    Private Sub Disconnected_MSG()
        CMDPrompt("Unable to resolve ethernet connection.", "ERROR", False, True, True)
    End Sub
    ''' <summary>
    ''' Splits the command box text at its first colon into strCommand and strCommand_Arguments. For
    ''' example, "open: c:\a.txt" gives "open" and " c:\a.txt", and the single leading space is then
    ''' removed to give "c:\a.txt". Only lines containing a colon are echoed and added to the
    ''' history. Without a colon it returns False with both fields empty. strArgument1 to
    ''' strArgument3 are cleared here but not filled.
    ''' </summary>
    Private Function Extract_Command() As Boolean
        Dim blnFound As Boolean
        strCommand = ""
        strCommand_Arguments = ""
        strCommand_Line = txtCommand.Text

        strArgument1 = ""
        strArgument2 = ""
        strArgument3 = ""

        Dim strl As Integer = Len(strCommand_Line)
        Dim ctr As Integer = 1
        ' The loop stops at the first colon or after the last character, which is ctr = strl + 1.
        Do Until blnFound = True Or ctr = strl + 1
            If Mid(strCommand_Line, ctr, 1) = ":" Then
                strCommand = Mid(strCommand_Line, 1, ctr - 1)
                Add_Last_Command(strCommand_Line)
                ' A colon at the very end, as in "ls:", leaves the arguments empty. Otherwise Mid
                ' with length strl takes everything after the colon.
                If ctr <> strl Then strCommand_Arguments = Mid(strCommand_Line, ctr + 1, strl)
                blnFound = True
            End If
            If blnFound = False Then ctr = ctr + 1
        Loop
        If blnFound = True Then
            CMDPrompt(" ", "", False, False, True)
            CMDPrompt(strCommand_Line, "CMD", False, True, True)
            CMDPrompt(" ", "", False, False, True)
            'Clear striping space after operator if any
            If Mid(strCommand_Arguments, 1, 1) = " " Then strCommand_Arguments = Mid(strCommand_Arguments, 2, Len(strCommand_Arguments))
        End If
        Return blnFound
    End Function
    ''' <summary>
    ''' Scans strArgument from the end for ";" and treats up to three characters after it as the
    ''' priority. The default is 3. For example, "scan x;5" returns 5 and leaves strArgument as
    ''' "scan x". A value outside 1 to 5 queues an error and resets to 3. A non-numeric suffix
    ''' queues the error but keeps any value found so far. The argument is cut at every semicolon
    ''' met, so the leftmost one determines the final text. Each numeric suffix found further left
    ''' overwrites the priority.
    ''' </summary>
    Private Function Parse_Command_Priority(ByRef strArgument As String) As Short
        Dim idxPriority As Short = 1
        Dim intPriority As Short = 3
        idxPriority = Len(strArgument)
        Do Until idxPriority = 0
            If Mid(strArgument, idxPriority, 1) = ";" Then
                If IsNumeric(Mid(strArgument, idxPriority + 1, 3)) Then
                    intPriority = Mid(strArgument, idxPriority + 1, 3)
                    If intPriority < 1 Or intPriority > 5 Then
                        Add.db_User_QUE(0, Kernel.FutureTime(1, 0, 0, False, False), "Unknown priority level, switching to normal.", "Error", "")
                        intPriority = 3
                    End If
                Else
                    Add.db_User_QUE(0, Kernel.FutureTime(1, 0, 0, False, False), "Unknown priority level, switching to normal.", "Error", "")
                End If
                strArgument = Mid(strArgument, 1, idxPriority - 1)
            End If
            idxPriority = idxPriority - 1
        Loop
        Return intPriority
    End Function
#End Region
#Region " LAN "
    ''' <summary>
    ''' Refills the PCQ list box. It clears the list, and if the "pcq" launcher does not
    ''' authenticate, the list stays empty and disabled. Otherwise it adds a header when any virus
    ''' exists, then makes three passes over the vault's viruses, listing active, then launching,
    ''' then contained ones. Viruses with any other status are not shown. Each row is built with
    ''' Inflate at widths 18 and 9 with a space fill.
    ''' </summary>
    Public Sub Download_PCQ()
        'Authenticate
        PCQ_List.Items.Clear()
        If Kernel.Authenticate_GSI_Program_Launcher("pcq") = True Then
            PCQ_List.Enabled = True
        Else
            PCQ_List.Enabled = False
            Exit Sub
        End If
        If Nav.db_User_Virus("first", True) = True Then
            PCQ_List.Items.Add(Inflate.Inflate("Virus Name", 18, False, " "c) & Inflate.Inflate("Status", 9, True, " "c))
        End If

        If Nav.db_User_Virus("first", True) = True Then
            Do
                If IS_Virus_In_PCQ_Vault(idxUser_Virus) = True Then
                    With User_Virus(idxUser_Virus)
                        If .strStatus.ToLower = "active" Then
                            PCQ_List.Items.Add(Inflate.Inflate(.strName, 18, False, " "c) & Inflate.Inflate(.strStatus, 9, True, " "c))
                        End If
                    End With
                End If
            Loop Until Nav.db_User_Virus("next", True) = False
        End If

        If Nav.db_User_Virus("first", True) = True Then
            Do
                If IS_Virus_In_PCQ_Vault(idxUser_Virus) = True Then
                    With User_Virus(idxUser_Virus)
                        If .strStatus.ToLower = "launching" Then
                            PCQ_List.Items.Add(Inflate.Inflate(.strName, 18, False, " "c) & Inflate.Inflate(.strStatus, 9, True, " "c))
                        End If
                    End With
                End If
            Loop Until Nav.db_User_Virus("next", True) = False
        End If

        If Nav.db_User_Virus("first", True) = True Then
            Do
                If IS_Virus_In_PCQ_Vault(idxUser_Virus) = True Then
                    With User_Virus(idxUser_Virus)
                        If .strStatus.ToLower = "contained" Then
                            PCQ_List.Items.Add(Inflate.Inflate(.strName, 18, False, " "c) & Inflate.Inflate(.strStatus, 9, True, " "c))
                        End If
                    End With
                End If
            Loop Until Nav.db_User_Virus("next", True) = False
        End If

    End Sub
    ''' <summary>
    ''' Refills the routing table, which stays empty when offline. Ping is (1050 -
    ''' intUser_Bandwidth) * 0.223880597 to two decimals; for example, a bandwidth of 600 gives 450
    ''' * 0.223880597 = 100.75. Each non-empty hop entry is listed as "HOP n", and the LOCAL line
    ''' appears only when entry 0 is filled. The REMOTE footer is always added.
    ''' </summary>
    Public Sub Download_Routing_Table()
        Routing_Table.Items.Clear()
        If blnInternet_Connected = False Then Exit Sub
        Routing_Table.Items.Add("Hops: " & intRouting_HOPS)
        Routing_Table.Items.Add("Ping: " & FormatNumber((1050 - intUser_Bandwidth) * 0.223880597, 2))
        Routing_Table.Items.Add("---------------------")

        idxRouting = 0
        Do Until idxRouting = strRouting_WANIP.GetLength(0)
            If strRouting_WANIP(idxRouting) <> "" Then
                ' Both branches add the same hop line; the branch only decides whether the LOCAL
                ' marker goes before it.
                If idxRouting = 0 Then
                    Routing_Table.Items.Add("╔»»LOCAL -----------»")
                    Routing_Table.Items.Add("╠» HOP " & Inflate.Inflate(idxRouting + 1, 3, False, " "c) & strRouting_WANIP(idxRouting))
                Else
                    Routing_Table.Items.Add("╠» HOP " & Inflate.Inflate(idxRouting + 1, 3, False, " "c) & strRouting_WANIP(idxRouting))
                End If
            End If
            idxRouting = idxRouting + 1
        Loop
        Routing_Table.Items.Add("╚»»REMOTE ----------^")
    End Sub
#End Region
#Region " Miscellaneous "
    ''' <summary>
    ''' Turns AutoSize on to measure the guide label's natural width, then fixes that width. The
    ''' command box is stretched up to the label's left edge, or up to the Enter button when the
    ''' label is hidden.
    ''' </summary>
    Private Sub Update_Guide()
        lblsyntax_guide.AutoSize = True
        Dim intWidth As Short = lblsyntax_guide.Width
        lblsyntax_guide.AutoSize = False
        lblsyntax_guide.Width = intWidth

        If lblsyntax_guide.Visible = True Then
            txtCommand.Width = lblsyntax_guide.Left
        Else
            txtCommand.Width = btnEnter.Left
        End If
    End Sub
    ''' <summary>
    ''' For each of four named files found on the current host, sets every virus with the matching
    ''' purpose to "Active". The purpose comparison ignores case, and no check ties the virus record
    ''' to this host.
    ''' </summary>
    Private Sub Establish_Active_Virii()
        If Search.db_User_File_Archive("ipcallback", strCurrent_Host_WAN_IP, True) = True Then
            If Nav.db_User_Virus("first", True) = True Then
                Do
                    If User_Virus(idxUser_Virus).strPurpose.ToLower = "ipcallback" Then
                        User_Virus(idxUser_Virus).strStatus = "Active"
                    End If
                Loop Until Nav.db_User_Virus("next", True) = False
            End If
        End If
        If Search.db_User_File_Archive("iprenew", strCurrent_Host_WAN_IP, True) = True Then
            If Nav.db_User_Virus("first", True) = True Then
                Do
                    If User_Virus(idxUser_Virus).strPurpose.ToLower = "iprenew" Then
                        User_Virus(idxUser_Virus).strStatus = "Active"
                    End If
                Loop Until Nav.db_User_Virus("next", True) = False
            End If
        End If
        If Search.db_User_File_Archive("remote_hub", strCurrent_Host_WAN_IP, True) = True Then
            If Nav.db_User_Virus("first", True) = True Then
                Do
                    If User_Virus(idxUser_Virus).strPurpose.ToLower = "remote_hub" Then
                        User_Virus(idxUser_Virus).strStatus = "Active"
                    End If
                Loop Until Nav.db_User_Virus("next", True) = False
            End If
        End If
        If Search.db_User_File_Archive("trace_alert", strCurrent_Host_WAN_IP, True) = True Then
            If Nav.db_User_Virus("first", True) = True Then
                Do
                    If User_Virus(idxUser_Virus).strPurpose.ToLower = "trace_alert" Then
                        User_Virus(idxUser_Virus).strStatus = "Active"
                    End If
                Loop Until Nav.db_User_Virus("next", True) = False
            End If
        End If
    End Sub
#End Region
#Region " Macro Commands "
    ''' <summary>
    ''' Reset to 0 by End_Macro.
    ''' </summary>
    Private idxMacro As Short

    ''' <summary>
    ''' Clears the macro variables and macro state and stops the Macro_Delay timer, so no further
    ''' delayed macro step fires.
    ''' </summary>
    Private Sub End_Macro()
        Clear_Vars()
        strActive_Macro = ""
        strNew_Variable_Name = ""
        blnAwaiting_Variable_Data = False
        idxMacro = 0
        Macro_Delay.Enabled = False
    End Sub

    Private Structure sctVariables
        Public Active As Boolean
        Public Name As String
        Public Data As String
    End Structure
    ''' <summary>
    ''' Twenty variable slots; n_vars is the next free slot.
    ''' </summary>
    Private Variables(19) As sctVariables
    Private n_vars As Short
    ''' <summary>
    ''' Compares names exactly, while Set_Var stores names in lower case, so only a lower-case name
    ''' can match. It returns Nothing when no active slot matches.
    ''' </summary>
    Private Function Get_Var(ByVal strName As String) As String
        For idxConstant As Short = 0 To Variables.GetLength(0) - 1
            If Variables(idxConstant).Active = True Then
                If Variables(idxConstant).Name = strName Then
                    Return Variables(idxConstant).Data
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Appends at n_vars without checking for duplicates; with a repeated name, Get_Var returns the
    ''' earlier slot. A 21st call indexes past the array, and the Catch returns False without
    ''' changing n_vars.
    ''' </summary>
    Private Function Set_Var(ByVal strName As String, ByVal strData As String) As Boolean
        Try
            With Variables(n_vars)
                .Active = True
                .Name = strName.ToLower
                .Data = strData
            End With
            n_vars += 1
        Catch
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Lower-cases the whole line before each active variable's replacement, so any line with at
    ''' least one variable comes back in lower case. Replacement is a plain substring match in slot
    ''' order, so a name inside a longer word is replaced too.
    ''' </summary>
    Private Function Var_Replacer(ByVal strLine As String) As String
        For idxConstant As Short = 0 To Variables.GetLength(0) - 1
            If Variables(idxConstant).Active = True Then
                strLine = strLine.ToLower.Replace(Variables(idxConstant).Name, Variables(idxConstant).Data)
            End If
        Next
        Return strLine
    End Function
    ''' <summary>
    ''' Resets every slot and the next-free counter so that Set_Var starts again at slot 0.
    ''' </summary>
    Private Sub Clear_Vars()
        For idxConstant As Short = 0 To Variables.GetLength(0) - 1
            Variables(idxConstant).Active = False
            Variables(idxConstant).Name = ""
            Variables(idxConstant).Data = ""
        Next
        n_vars = 0
    End Sub
#End Region

End Class
