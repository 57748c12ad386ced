Partial Public Class terminal
    Inherits Form

    Private strMacro_Lines() As String

    ' Help
    Private Sub CMD_Help()
        ' Pairs of syntax and description, in the order of Command_Identifier.
        Dim strHelp() As String = {"cls:", "Clear the terminal", _
            "help:", "List the terminal commands", _
            "write_log:", "Save the terminal to a log", _
            "c:\[Folder or File]", "List a folder or open a file", _
            "l:\[Folder or File]", "The same on your own PC", _
            "..", "Up one folder", _
            "refresh:", "List the last folder again", _
            "timestamp:", "Timestamps on or off", _
            "expand: collapse: toggle:", "Terminal width", _
            "open:[Filepath]", "Edit a file", _
            "connect:[IP Address]:[Port #]", "Connect to a host", _
            "reconnect:", "Re-establish the internet link", _
            "disconnect: or dis:", "Drop the host connection", _
            "login:[Username]:[Password]", "LAN login behind a firewall", _
            "download:[Filepath]", "Copy a host's file to your PC", _
            "upload:[Local Filepath]", "Copy your file to the host", _
            "copy:[Source] to [Destination]", "Copy a file", _
            "delete:[Filepath]", "Delete a file", _
            "rename:[Source] [Destination]", "Rename a file", _
            "zip:[Filepath];[Priority]", "Compress a file", _
            "unzip:[Filepath];[Priority]", "Decompress a file", _
            "encrypt:[Filepath];[Priority]", "Encrypt a file", _
            "decrypt:[Filepath];[Priority]", "Decrypt a file", _
            "ipscan:[Starting IP],[Ending IP]", "Find hosts online", _
            "pscan:[WAN IP Address]", "List a host's ports", _
            "whois:[WAN IP] or [Name]", "Look up servers", _
            "run:[Script Filepath]:[IP]", "Run an exploit script", _
            "force.gen:", "Login generator", _
            "force.lib:", "Library generator", _
            "launch:[Virus Name]", "Launch a virus from the PCQ", _
            "virusscan:", "PCQ active scan", _
            "route:[WAN IP infected with HUB]", "Add a route", _
            "clearroutes:", "Clear the routing table"}

        CMDPrompt("line", "HELP", False, True, True)
        For idxHelp As Short = 0 To strHelp.GetLength(0) - 1 Step 2
            CMDPrompt(Inflate(strHelp(idxHelp), 33, False, " "c) & strHelp(idxHelp + 1), "HELP", False, True, True)
        Next
        CMDPrompt("line", "HELP", False, True, True)
    End Sub

    ' Write_Log
    Private Sub CMD_Write_Log()
        ' The log goes into the documents folder of the player's PC, where it can be opened later.
        Dim strLog_Directory As String = Retrieve_OS_Documents_DIR("macross")
        Dim strLog As String = Multiline_Converter.Converter(Terminal_IO.Text, True, False)

        If Add.db_User_File_Archive("users", "terminal_log.txt", strLog_Directory, ".txt", Len(strLog), 0, 0, "Get Local Date", False, strLog, True, True) Then
            CMDPrompt("Terminal Log Written : " & strLog_Directory & "terminal_log.txt", "DONE", False, True, True)
        Else
            CMDPrompt("Unable to write the terminal log.", "ERROR", False, True, True)
        End If
    End Sub

    ' C:[PATH] and L:[PATH]
    Private Sub CMD_Browse(ByVal strDrive As String)
        If blnAwaiting_Firewall_Bypass = True Then Exit Sub

        ' A typed command hands over the part after the drive ("\docs\"), truncated navigation
        ' and CMD_Refresh a complete path. "c:" alone is the root.
        If strCommand_Arguments = "" Then strCommand_Arguments = "\"
        If Mid(strCommand_Arguments, 2, 1) <> ":" Then strCommand_Arguments = strDrive & strCommand_Arguments

        Navigate_File_System(strCommand_Arguments.ToLower)
    End Sub

    ' Refresh
    Private Sub CMD_Refresh()
        strCommand_Arguments = strLast_Opened_Directory
        CMD_Browse("c:")
    End Sub

    ' Connect [IP_ADDRESS]:[PORT]
    Private Sub CMD_Connect()
        If blnInternet_Connected Then
            If blnConnected_To_Server = False Then
                If Command_Argument_Parser(2, strCommand_Arguments, strArgument1, strArgument2, "", ":", True) Then
                    If Parse_IP_Address(strArgument1, 0, 0, 0, 0) <> "" Then
                        CMDPrompt(Parse_IP_Address(strArgument1, 0, 0, 0, 0), "Error", False, True, True)
                    ElseIf Not IsNumeric(strArgument2) Then
                        CMDPrompt("Invalid Port Number.", "Error", False, True, True)
                    ElseIf Not IS_Active_IP_Address(strArgument1) Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Destination Host " & strArgument1 & " Unreachable.", "Error", "")
                    ElseIf Not IS_Running_Port(strArgument1, strArgument2) Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Port " & strArgument2 & " is not running on " & strArgument1, "Error", "")
                    ElseIf Not IS_Open_Port(idxUser_Servers, strArgument2) And Retrieve_Port_Type(strArgument2) <> "File Upload" And Not Is_SS_Subscriber_Login(strArgument1) Then
                        ' File Upload ports are always open, and so is Solid Software's server to its
                        ' subscribers; any other port must have been opened.
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Connection refused, port " & strArgument2 & " is closed.", "Error", "")
                    Else
                        ' idxUser_Servers is on the server since IS_Active_IP_Address. The login
                        ' is finished by CMD_User_Login, which takes the name and then the password.
                        strConnected_to_IP = strArgument1
                        ' A server's files exist from its first connection on, for a week (queue code 11).
                        Generate_Server_File_Archive(strArgument1, "PastTime", "1 Week")
                        Sort.db_User_File_Archive()
                        strRequired_WAN_Login_Name = Retrieve_Server_Login_Username(idxUser_Servers)
                        strRequired_WAN_Login_Pass = Retrieve_Server_Login_Password(idxUser_Servers)
                        blnAwaiting_WAN_Login_Name = True
                        blnAwaiting_WAN_Login_Pass = True
                        ' A Solid Software subscriber logs in by the name its notice gives, with no password.
                        If Is_SS_Subscriber_Login(strArgument1) Then strRequired_WAN_Login_Name = Retrieve_SS_Login_Username() : blnAwaiting_WAN_Login_Pass = False

                        ' Behind a firewall the files stay shut until CMD_LAN_Login is given this
                        ' pair, which only a key sniffer reveals.
                        If User_Servers(idxUser_Servers).blnFirewall Then
                            strCurrent_Host_LAN_IP = User_Servers(idxUser_Servers).strLANIP_Address
                            strRequired_LAN_Login_Name = Data_Passwords(RandomNumber.Generate(0, intData_Passwords_Records - 1, 0))
                            strRequired_LAN_Login_Pass = Data_Passwords(RandomNumber.Generate(0, intData_Passwords_Records - 1, 0))
                            blnAwaiting_Firewall_Bypass = True
                        End If

                        CMDPrompt("Connecting to " & strArgument1 & " on port " & strArgument2 & "...", "LINK", False, True, True)
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Awaiting User Login Name:", "LOGIN", "")
                    End If
                End If
            Else
                CMDPrompt("Server Connection Aleady Established...", "ERROR", False, True, True)
            End If
        Else
            Disconnected_MSG()
        End If
    End Sub

    ''' <summary>
    ''' True when the player holds a Solid Software subscription and connects to its server.
    ''' </summary>
    Private Function Is_SS_Subscriber_Login(ByVal strIP As String) As Boolean
        Return strIP = Constant_Configurations.strSS_WAN_IP AndAlso Retrieve_SS_Subscription_Status()
    End Function

    ' Run [SCRIPT_PATH]:[IP_ADDRESS]
    Private Sub CMD_Run()
        Dim intPort As Short
        Dim strScript As String = strCommand_Arguments
        Dim strIP As String = ""
        ' The path holds the drive's colon, so the address is what follows the last colon after
        ' it. An empty address means the current host.
        Dim intSplit As Integer = InStrRev(strCommand_Arguments, ":")

        If intSplit > 2 Then
            strScript = Mid(strCommand_Arguments, 1, intSplit - 1)
            strIP = Mid(strCommand_Arguments, intSplit + 1)
        End If
        If strIP = "" Then strIP = strCurrent_Host_WAN_IP

        If blnInternet_Connected Then
            ' Scripts are run from the player's own PC.
            If File_Exists(strScript.Replace("l:", "c:"), "users") Then
                If IS_Script(Replace_Linked_File_Data(idxUser_File_Archive, False), intPort) Then
                    If IS_Active_IP_Address(strIP) Then
                        If IS_Running_Port(strIP, CStr(intPort)) Then
                            ' Queue code 17 (Unlock_Server_Port) opens the port.
                            Add.db_User_QUE(17, FutureTime(3, 0, 0, False, False), intPort, strIP, "")
                            CMDPrompt("Running " & Trim_Filename(strScript) & " against " & strIP & " port " & intPort, "RUN", False, True, True)
                        Else
                            CMDPrompt("Port " & intPort & " is not running on " & strIP, "ERROR", False, True, True)
                        End If
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Destination Host " & strIP & " Unreachable.", "Error", "")
                    End If
                Else
                    CMDPrompt("This file is not an Exploit Script.", "ERROR", False, True, True)
                End If
            Else
                CMDPrompt("Unable to locate script.", "ERROR", False, True, True)
            End If
        Else
            Disconnected_MSG()
        End If
    End Sub

    ' Whois [IP_ADDRESS] or [NAME]
    Private Sub CMD_Whois()
        Dim blnFound As Boolean
        Dim idxOwner As Short

        If blnInternet_Connected Then
            If Nav.db_User_Servers("first", True) Then
                Do
                    With User_Servers(idxUser_Servers)
                        If .strWANIP_Address = strCommand_Arguments Or HAS_Embedded_Value(.strName, strCommand_Arguments, False) Then
                            blnFound = True
                            idxOwner = Retrieve_Owner_of_Server(.strWANIP_Address)
                            CMDPrompt("line", "WHOIS", False, True, True)
                            CMDPrompt("Name: " & .strName, "WHOIS", False, True, True)
                            CMDPrompt("WAN IP Address: " & .strWANIP_Address, "WHOIS", False, True, True)
                            If idxOwner >= 0 Then CMDPrompt("Registered To: " & User_Companies(idxOwner).strName, "WHOIS", False, True, True)
                            CMDPrompt("Description: " & .strDescription, "WHOIS", False, True, True)
                        End If
                    End With
                Loop While Nav.db_User_Servers("next", True)
            End If
            If blnFound Then
                CMDPrompt("line", "WHOIS", False, True, True)
            Else
                CMDPrompt("No whois records found for " & strCommand_Arguments, "WHOIS", False, True, True)
            End If
        Else
            Disconnected_MSG()
        End If
    End Sub

#Region " Macro Commands "
    ''' <summary>
    ''' Loads the macro file that Navigate_File_System left at idxUser_File_Archive; Macro_Delay
    ''' then runs one line a tick.
    ''' </summary>
    Private Sub Execute_Macro()
        strMacro_Lines = Split(Multiline_Converter.Converter(Remove_MCFTAG(User_File_Archive(idxUser_File_Archive).strFile_Data), False, False), vbCrLf)
        Clear_Vars()
        idxMacro = 0
        CMDPrompt("Running Macro " & strActive_Macro, "RUN", False, True, True)
        Macro_Delay.Enabled = True
    End Sub

    ''' <summary>
    ''' A line "var:name" asks the player for the variable's value (taken by Execute_Command) unless
    ''' it is already set; every other line has its variables replaced and is executed.
    ''' </summary>
    Private Sub Macro_Delay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Macro_Delay.Tick
        Dim strLine As String

        ' The macro waits while the player types a variable's value.
        If blnAwaiting_Variable_Data Then Exit Sub
        If idxMacro > strMacro_Lines.GetUpperBound(0) Then
            CMDPrompt("Macro Complete", "DONE", False, True, True)
            End_Macro()
            Exit Sub
        End If

        strLine = strMacro_Lines(idxMacro).Trim
        idxMacro += 1
        If strLine.ToLower.StartsWith("var:") Then
            strNew_Variable_Name = Mid(strLine, Len("var:") + 1).Trim.ToLower
            If Get_Var(strNew_Variable_Name) Is Nothing Then
                blnAwaiting_Variable_Data = True
                CMDPrompt("Enter a value for " & strNew_Variable_Name, "INPUT", False, True, True)
            End If
        ElseIf strLine <> "" Then
            txtCommand.Text = Var_Replacer(strLine)
            Execute_Command()
        End If
    End Sub
#End Region

#Region " Helpers "
    ''' <summary>
    ''' True when the path is in the archive of strIP_Address ("users" is the player's PC). The
    ''' archive index is left on the file found.
    ''' </summary>
    Private Function File_Exists(ByVal strFile_Path As String, ByVal strIP_Address As String) As Boolean
        Return Search.db_User_File_Archive(strFile_Path, strIP_Address, False)
    End Function

    ''' <summary>
    ''' A complete file path starts at the root of c: and ends in a file name with its extension,
    ''' ex: "c:\docs\a.txt".
    ''' </summary>
    Private Function IS_Valid_File_Path(ByVal strFile_Path As String) As Boolean
        Return Mid(strFile_Path, 1, 3).ToLower = "c:\" AndAlso Trim_File_Extension(strFile_Path) <> ""
    End Function

    Private Sub DoEvents()
        Application.DoEvents()
    End Sub
#End Region

End Class
