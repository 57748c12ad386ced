' Handles a set of terminal commands. Most of them read the shared argument text
' strCommand_Arguments, either directly or as the strArgument1/strArgument2 pair filled by
' Command_Argument_Parser, and they report through CMDPrompt or through type-0 entries in the user
' queue. The scan and file commands share one pattern. Authenticate_Program supplies the program's
' level and quality, a duration is computed from them, and Start_Proccess registers a task. A
' numbered queue entry then carries the duration, and if that entry cannot be added, End_Proccess
' removes the task under the same name. LAN login and route adding change routing through
' Add_Routing_Connection followed by Download_Routing_Table, while the generator commands depend
' on the login-stage flags and on records read through idxUser_Servers after
' Search.db_User_Servers succeeds.
Partial Public Class terminal
    Inherits Form

    ' LAN_Login [USERNAME]:[PASSWORD]
    Private Sub CMD_LAN_Login()
        ' Set once the user queue already holds an entry with ID 45, the entry this method queues
        ' when the countdown starts; finding one means a countdown is already queued, so the start
        ' block below is skipped.
        Dim blnFount_ION_PKG_File As Boolean

        ' The checks nest from outer to inner: online, then remote, then parsed arguments, then
        ' name, then password, and each failing level has its own outcome.
        If blnInternet_Connected Then
            ' A remote session is detected by the current host's WAN IP differing from the IP of
            ' the player's own PC.
            If strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP Then
                ' Splits the arguments at the colon into a name and a password; if parsing fails,
                ' the method does nothing more and prints no message of its own.
                If Command_Argument_Parser(2, strCommand_Arguments, strArgument1, strArgument2, "", ":", True) Then
                    If strRequired_LAN_Login_Name = strArgument1 Then
                        If strRequired_LAN_Login_Pass = strArgument2 Then
                            ' On a match the bypass wait ends and the required name and password
                            ' are cleared, so the stored pair is used up by this login.
                            blnAwaiting_Firewall_Bypass = False
                            strRequired_LAN_Login_Name = ""
                            strRequired_LAN_Login_Pass = ""
                            ' The LAN address is added with False as the second argument, whereas
                            ' ADD_ROUTE passes True, and the routing table is downloaded right
                            ' after the change.
                            Add_Routing_Connection(strCurrent_Host_LAN_IP, False)
                            Download_Routing_Table()
                            ' A type-5 entry for this host is queued with a later FutureTime than
                            ' the one queued on the third failed attempt.
                            Add.db_User_QUE(5, FutureTime(15, 1, 0, False, False),
                                strCurrent_Host_WAN_IP, "", "")
                            Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "LAN Login Successfull", "", "")
                            ' The countdown logic runs only when the host just entered is the
                            ' address that Retrieve_IONIX_MAIN_IP returns.
                            If strCurrent_Host_WAN_IP = Retrieve_IONIX_MAIN_IP() Then
                                ' Walks the queue from the first entry; the loop stops at the
                                ' first numeric ID equal to 45 or when Nav cannot move to a next
                                ' entry.
                                If Nav.db_User_QUE("first", True) Then
                                    Do
                                        ' IDs that are not numeric are skipped by the IsNumeric
                                        ' test, so CDbl never sees them.
                                        If IsNumeric(User_QUE(idxUser_QUE).strID) Then
                                            If CDbl(User_QUE(idxUser_QUE).strID) = 45 Then blnFount_ION_PKG_File = True
                                        End If
                                    Loop While Not (blnFount_ION_PKG_File = True) AndAlso Nav.db_User_QUE("next", True)
                                End If

                                ' The countdown starts only if no ID-45 entry exists and the
                                ' stored IONIX password is not empty.
                                If (Not blnFount_ION_PKG_File) And (User_Data(idxUser_Data).strIONIX_Password <> "") Then
                                    Message_Prompt("!!! IMPORTANT !!!" & vbCrLf & _
                                                   "You have just logged into the Ionix mainframe and they have " & _
                                                   "discovered your intrusion.  The countdown has begun and Street " & _
                                                   "Hacker will now save game.  YOU CANNOT SHUTDOWN until the " & _
                                                   "mission is completed or failed.", False, 4, True, True)
                                    ' The game is saved after the warning prompt and before the
                                    ' countdown is generated.
                                    SaveGame()
                                    ' blnCountdown_Begun is set only when both Generate_Apocalypse
                                    ' and queuing the ID-45 entry succeed; either failure shows
                                    ' the same message and leaves the flag unchanged.
                                    If Generate_Apocalypse() Then
                                        If Add.db_User_QUE(45,
                                                            FutureTime(0, 24, 0, False, False), "", "", "") Then
                                            blnCountdown_Begun = True
                                        Else
                                            Message_Prompt("Unable to Generate Apocalypse", False, 1, False, True)
                                        End If
                                    Else
                                        Message_Prompt("Unable to Generate Apocalypse", False, 1, False, True)
                                    End If
                                End If
                            End If
                        Else
                            ' A wrong password counts as a failed attempt, and the equality test
                            ' queues the type-5 entry only on the attempt that brings the counter
                            ' to exactly 3.
                            intLANLogin_Attempts += 1
                            If intLANLogin_Attempts = 3 Then
                                Add.db_User_QUE(5, FutureTime(1, 0, 0, False, False),
                                    strCurrent_Host_WAN_IP, "", "")
                            End If
                            Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                                "Invalid Login Username or Password Combination.",
                                "Error", "")
                        End If
                    Else
                        ' A wrong name takes the same path as a wrong password, with the same
                        ' message, so the output does not tell which half was wrong.
                        intLANLogin_Attempts += 1
                        If intLANLogin_Attempts = 3 Then
                            Add.db_User_QUE(5, FutureTime(1, 0, 0, False, False),
                                strCurrent_Host_WAN_IP, "", "")
                        End If
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                            "Invalid Login Username or Password Combination.",
                            "Error", "")
                    End If
                End If
            Else
                ' Reached when the current host is the player's own PC.
                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                    "You are not remotely connected.",
                    "Error", "")
            End If
        Else
            Disconnected_MSG()
        End If
    End Sub


    ' IPScan [ADDRESS_1], [ADDRESS_2]
    Private Sub CMD_IPScan()
        ' Set when the first address compares greater than the second, octet by octet; equal
        ' addresses leave it False.
        Dim blnHost2_is_higher As Boolean
        Dim arrHost1_IP_Address(3) As Integer
        Dim arrHost2_IP_Address(3) As Integer
        ' Filled by Authenticate_Program; only the quality enters the duration.
        Dim scrLevel, scrQuality As Int16
        Dim intCompiledTime As Integer
        Dim strMsg As String

        ' Splits the arguments at the comma into a start and an end address; nothing happens if
        ' parsing fails.
        If Command_Argument_Parser(2, strCommand_Arguments, strArgument1, strArgument2, "", ",", True) Then
            CMDPrompt("Initializing IP Scanner...", "START", False, True, True)
            ' Authentication runs before the connection check, so the initializing line appears
            ' even when offline.
            If Authenticate_Program("ipscan", scrLevel, scrQuality, True) Then

                If Not blnInternet_Connected Then
                    Disconnected_MSG()
                    Exit Sub
                End If

                ' Base duration is 3 plus a value from RandomNumber.Generate, before scaling by
                ' range and quality.
                intCompiledTime = 3 + RandomNumber.Generate(1, 2, 0)
                If strArgument1 = "" Then
                    CMDPrompt("Invalid Command", "Error", False, True, True)
                    Exit Sub
                End If

                ' A non-empty return from Parse_IP_Address is an error text to print; the four
                ' octets come back through the arguments.
                strMsg = Parse_IP_Address(strArgument1, _
                    arrHost1_IP_Address(0), _
                    arrHost1_IP_Address(1), _
                    arrHost1_IP_Address(2), _
                    arrHost1_IP_Address(3))
                If strMsg <> "" Then
                    CMDPrompt(strMsg, "Error", False, True, True)
                    Exit Sub
                End If

                strMsg = Parse_IP_Address(strArgument2, _
                    arrHost2_IP_Address(0), _
                    arrHost2_IP_Address(1), _
                    arrHost2_IP_Address(2), _
                    arrHost2_IP_Address(3))
                If strMsg <> "" Then
                    CMDPrompt(strMsg, "Error", False, True, True)
                    Exit Sub
                End If

                ' Every octet must lie between 0 and 254; the upper bound is checked for both
                ' addresses before the lower bound, and any failure prints the same message.
                If (arrHost1_IP_Address(0) > 254) Or _
                    (arrHost1_IP_Address(1) > 254) Or _
                    (arrHost1_IP_Address(2) > 254) Or _
                    (arrHost1_IP_Address(3) > 254) Then
                    CMDPrompt("Invalid IP Address", "Error", False, True, True)
                    Exit Sub
                End If

                If (arrHost2_IP_Address(0) > 254) Or _
                    (arrHost2_IP_Address(1) > 254) Or _
                    (arrHost2_IP_Address(2) > 254) Or _
                    (arrHost2_IP_Address(3) > 254) Then
                    CMDPrompt("Invalid IP Address", "Error", False, True, True)
                    Exit Sub
                End If

                If (arrHost1_IP_Address(0) < 0) Or _
                    (arrHost1_IP_Address(1) < 0) Or _
                    (arrHost1_IP_Address(2) < 0) Or _
                    (arrHost1_IP_Address(3) < 0) Then
                    CMDPrompt("Invalid IP Address", "Error", False, True, True)
                    Exit Sub
                End If

                If (arrHost2_IP_Address(0) < 0) Or _
                    (arrHost2_IP_Address(1) < 0) Or _
                    (arrHost2_IP_Address(2) < 0) Or _
                    (arrHost2_IP_Address(3) < 0) Then
                    CMDPrompt("Invalid IP Address", "Error", False, True, True)
                    Exit Sub
                End If

                If arrHost1_IP_Address(0) > arrHost2_IP_Address(0) Then
                    blnHost2_is_higher = True
                ElseIf arrHost1_IP_Address(0) = arrHost2_IP_Address(0) Then
                    If arrHost1_IP_Address(1) > arrHost2_IP_Address(1) Then
                        blnHost2_is_higher = True
                    ElseIf arrHost1_IP_Address(1) = arrHost2_IP_Address(1) Then
                        If arrHost1_IP_Address(2) > arrHost2_IP_Address(2) Then
                            blnHost2_is_higher = True
                        ElseIf arrHost1_IP_Address(2) = arrHost2_IP_Address(2) Then
                            If arrHost1_IP_Address(3) > arrHost2_IP_Address(3) Then _
                                blnHost2_is_higher = True
                        End If
                    End If
                End If

                If blnHost2_is_higher Then
                    CMDPrompt("IP Scanning cannot scan in reverse.", "Error", False, True, True)
                    Exit Sub
                End If

                ' Only the first-octet span scales the time, in steps of five rounded by CInt:
                ' 10.x to 30.x gives 20/5+1 = 5, and 10.x to 12.x gives 1.4, rounded to 1; the
                ' other octets add nothing.
                intCompiledTime = intCompiledTime *
                    CInt(((arrHost2_IP_Address(0) - arrHost1_IP_Address(0)) / 5) + 1)

                ' Quality below 100 adds a share of the time: base 20 at quality 80 gives 20 + 20
                ' × 0.2 = 24, while quality 100 leaves it unchanged, and the Double result is
                ' rounded back into the Integer.
                intCompiledTime = intCompiledTime + (intCompiledTime *
                    (1 - (scrQuality / 100)))

                intCompiledTime = intCompiledTime * 10 ' Add delay so it is not STUPID fast

                ' The floor of 1 is only reached when a quality of 200 or more makes the quality
                ' step zero or negative.
                If intCompiledTime <= 0 Then intCompiledTime = 1
                ' The task is registered as 'ipscan' with both addresses, and the type-21 entry
                ' carries the duration; if that entry cannot be queued, End_Proccess removes the
                ' task again.
                If Start_Proccess("ipscan", 3, strArgument1, strArgument2, True) Then
                    If Add.db_User_QUE(21, FutureTime(1, 0, 0, False, False),
                        intCompiledTime, "", "") Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "IP Scanner Running",
                            "SCAN", "")
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                            "IP Scanner could not initialize.",
                            "Error", "")
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                            "Terminating IP Scanner",
                            "Exit", "")
                        End_Proccess("ipscan", -1)
                    End If
                End If
                ' The task manager is switched whenever authentication passed and the checks above
                ' succeeded, even if Start_Proccess returned False.
                Switch_Task_Manager(True, False)
            End If
        End If
    End Sub


    ' PScan [ADDRESS]
    Private Sub CMD_PScan()
        ' Starts at 1 and is passed to Authenticate_Program; once the host check passes, it is
        ' overwritten with the target server's security level.
        Dim scrLevel As Int16 = 1
        Dim scrQuality As Int16
        Dim intCompiledTime As Integer
        Dim strPsca_Arguments As String = strCommand_Arguments

        CMDPrompt("Initializing Port Scanner...", "START", False, True, True)
        ' The address is validated before authentication; the output arguments are literals, so
        ' only the returned text is used, and on error the parse runs a second time to get the
        ' text to print.
        If Parse_IP_Address(strPsca_Arguments, 0, 0, 0, 0) <> "" Then
            CMDPrompt(Parse_IP_Address(strPsca_Arguments, 0, 0, 0, 0), "Error", False, True, True)
            Exit Sub
        End If
        If Authenticate_Program("pscan", scrLevel, scrQuality, True) Then

            If Not blnInternet_Connected Then
                Disconnected_MSG()
                Exit Sub
            End If
            ' The security level is read from User_Servers at idxUser_Servers once
            ' IS_Active_IP_Address accepts the address.
            If IS_Active_IP_Address(strCommand_Arguments) Then
                scrLevel = User_Servers(idxUser_Servers).intSecurity_Level
            Else
                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                    "Remote Host Unreachable",
                    "Error", "")
                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                    "Terminating Port Scanner",
                    "Exit", "")
                Exit Sub
            End If

            ' Unlike IPScan there is no range factor: base 4 at quality 75 gives 4 + 4 × 0.25 = 5,
            ' which becomes 50 after the ×10.
            intCompiledTime = 3 + RandomNumber.Generate(1, 2, 0)
            intCompiledTime = intCompiledTime + (intCompiledTime *
                (1 - (scrQuality / 100)))

            intCompiledTime = intCompiledTime * 10 ' Add delay so it is not STUPID fast

            If intCompiledTime <= 0 Then intCompiledTime = 1
            ' The type-22 entry carries the duration and the scanned address; if it cannot be
            ' queued, the 'pscan' task is ended again.
            If Start_Proccess("pscan", 3, strCommand_Arguments, "", True) Then
                If Add.db_User_QUE(22, FutureTime(1, 0, 0, False, False),
                    intCompiledTime,
                    strCommand_Arguments, "") Then
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Port Scanning: " & strCommand_Arguments,
                        "SCAN", "")
                Else
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                        "Port Scanner could not initialize.",
                        "Error", "")
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                        "Terminating Port Scanner",
                        "Exit", "")
                    End_Proccess("pscan", -1)
                End If
            End If
            Switch_Task_Manager(True, False)
        End If
    End Sub

    ' ADD_ROUTE [IP_ADDRESS]
    Private Sub CMD_Add_Route()
        If blnInternet_Connected Then
            ' Proceeds unless the player is connected to both a server and a LAN, so a connection
            ' to only one still allows a route.
            If blnConnected_To_Server = False Or blnConnected_To_Lan = False Then
                ' The host must be active and must hold a remote_hub entry in the file archive
                ' before the route is added, and each failure has its own message.
                If IS_Active_IP_Address(strCommand_Arguments) Then
                    If Search.db_User_File_Archive("remote_hub", strCommand_Arguments, True) Then
                        ' Passes True where LAN_Login passes False, then refreshes the routing
                        ' table the same way.
                        Add_Routing_Connection(strCommand_Arguments, True)
                        Download_Routing_Table()
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                            "Unable to contact Remote HUB on " & strCommand_Arguments,
                            "Error", "")
                    End If
                Else
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False),
                        "Destination Host " & strCommand_Arguments & " Unreachable.",
                        "Error", "")
                End If
            Else
                CMDPrompt("Server Connection Aleady Established...", "ERROR", False, True, True)
            End If
        Else
            Disconnected_MSG()
        End If
    End Sub

    ' Decrypt [FILE_NAME]
    Private Sub CMD_Decrypt()
        Dim scrLevel, scrQuality As Int16
        Dim intCompiledTime As Integer
        Dim intPriority As Int16
        Dim strDecr_Arguments As String = strCommand_Arguments

        ' The priority is read from the argument text first; the same local string is then used as
        ' the file name searched on the current host.
        intPriority = Parse_Command_Priority(strDecr_Arguments)
        CMDPrompt("Initializing File Decrypter...", "START", False, True, True)
        If Authenticate_Program("decrypt", scrLevel, scrQuality, True) Then
            ' On success, the found file is read through idxUser_File_Archive for the rest of the
            ' method.
            If Search.db_User_File_Archive(strDecr_Arguments, strCurrent_Host_WAN_IP, False) Then

                ' Folders and unencrypted files are rejected before any time is computed, so the
                ' encryption multiplier below is never zero.
                If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then
                    CMDPrompt("Folders cannnot be decrypted.", "Error", False, True, True)
                    Exit Sub
                End If

                If User_File_Archive(idxUser_File_Archive).intEncrypted = 0 Then
                    CMDPrompt("File is not encrypted.", "Error", False, True, True)
                    Exit Sub
                End If

                ' Every step is stored in an Integer, so each value is rounded. Example: level 4
                ' gives 300, encryption 2 gives 600, size 50000 gives 300,
                ' quality 90 gives 330, and the +1 makes 331.
                intCompiledTime = (20 * 60 / scrLevel)
                intCompiledTime = intCompiledTime * User_File_Archive(idxUser_File_Archive).intEncrypted ' Encryption Level
                intCompiledTime = intCompiledTime * (User_File_Archive(idxUser_File_Archive).intFile_Size / 100000) ' Size

                intCompiledTime = intCompiledTime + (intCompiledTime *
                    (1 - (scrQuality / 100)))

                ' The +1 keeps the duration at least 1 when a small file rounds the size step to
                ' 0, for quality up to 200. The countdown (queue entry 23) takes a Short, so the
                ' duration stops at 32767.
                intCompiledTime = intCompiledTime + 1
                If intCompiledTime > Short.MaxValue Then intCompiledTime = Short.MaxValue
                ' The task name joins 'decrypt ' with the file name, and End_Proccess below uses
                ' the same joined name; the clamped duration goes both to the task and to the
                ' type-23 entry.
                If Start_Proccess("decrypt " & User_File_Archive(idxUser_File_Archive).strFile_Name, intPriority, intCompiledTime, strDecr_Arguments, True) Then
                    If Add.db_User_QUE(23, FutureTime(1, 0, 0, False, False),
                        intCompiledTime,
                        strDecr_Arguments, "") Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " decryption started.", "", "")
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " decryption could not initialize.",
                            "Error", "")
                        End_Proccess("decrypt " & User_File_Archive(idxUser_File_Archive).strFile_Name, -1)
                    End If
                End If
                Switch_Task_Manager(True, False)
            Else
                CMDPrompt("Unable to locate file to Decrypt.", "Error", False, True, True)
            End If
        End If
    End Sub

    ' Encrypt [FILE_NAME]
    Private Sub CMD_Encrypt()

        Dim scrLevel, scrQuality As Int16
        ' Unlike Decrypt, the duration is an Int16, so every assignment below rounds to a whole
        ' number within the Int16 range.
        Dim intCompiledTime As Int16
        Dim intPriority As Int16
        Dim strEncr_Arguments As String = strCommand_Arguments

        intPriority = Parse_Command_Priority(strEncr_Arguments)
        CMDPrompt("Initializing Subcrypt...", "START", False, True, True)
        If Authenticate_Program("subcrypt", scrLevel, scrQuality, True) Then
            If Search.db_User_File_Archive(strEncr_Arguments, strCurrent_Host_WAN_IP, False) Then

                ' Errors in this command are queued as type-0 messages instead of being printed
                ' with CMDPrompt.
                If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Folders cannnot be encrypted.",
                        "Error", "")
                    Exit Sub
                End If

                ' Any encryption value above zero counts as already encrypted.
                If User_File_Archive(idxUser_File_Archive).intEncrypted > 0 Then
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "File is already Encrypted.",
                        "Error", "")
                    Exit Sub
                End If

                ' Dividing by the level and then multiplying by it leaves a base near 300 for any
                ' level, apart from rounding: level 4 gives 75 and then 300, while level 7 gives
                ' 42.86, rounded to 43, and then 301.
                intCompiledTime = ((20 * 60 / scrLevel) * 0.25)
                intCompiledTime = intCompiledTime * scrLevel ' Encryption Level
                ' Size scales in units of 100000: a 50000 file halves 300 to 150, quality 90 adds
                ' 15, and the +1 makes 166.
                intCompiledTime = intCompiledTime * (User_File_Archive(idxUser_File_Archive).intFile_Size / 100000) ' Size

                intCompiledTime = intCompiledTime + (intCompiledTime *
                    (1 - (scrQuality / 100)))

                intCompiledTime = intCompiledTime + 1
                ' The task name is 'subcrypt ' plus the file name; the type-24 entry carries the
                ' duration and the argument text, and the same name ends the task if queuing
                ' fails.
                If Start_Proccess("subcrypt " & User_File_Archive(idxUser_File_Archive).strFile_Name, intPriority, intCompiledTime, strEncr_Arguments, True) Then
                    If Add.db_User_QUE(24, FutureTime(1, 0, 0, False, False),
                        intCompiledTime,
                        strEncr_Arguments, "") Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " encryption started.", "", "")
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " encryption could not initialize.",
                            "Error", "")
                        End_Proccess("subcrypt " & User_File_Archive(idxUser_File_Archive).strFile_Name, -1)
                    End If
                End If
                Switch_Task_Manager(True, False)
            Else
                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Unable to locate file to Encrypt.",
                    "Error", "")
            End If
        End If
    End Sub

    ' Decompress [FILE_NAME]
    Private Sub CMD_Decompress()
        Dim scrLevel, scrQuality As Int16
        Dim intCompiledTime As Int16
        Dim intPriority As Int16
        Dim strDecomp_Arguments As String = strCommand_Arguments

        intPriority = Parse_Command_Priority(strDecomp_Arguments)
        CMDPrompt("Initializing File Archiver...", "START", False, True, True)
        If Authenticate_Program("archiver", scrLevel, scrQuality, True) Then
            If Search.db_User_File_Archive(strDecomp_Arguments, strCurrent_Host_WAN_IP, False) Then

                If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then
                    CMDPrompt("Folders cannnot be decompressed.", "Error", False, True, True)
                    Exit Sub
                End If

                ' A compression value of zero means there is nothing to undo.
                If User_File_Archive(idxUser_File_Archive).intCompressed = 0 Then
                    CMDPrompt("File is not compressed.", "Error", False, True, True)
                    Exit Sub
                End If

                ' The base is 360 divided by the archiver level, scaled by the file's compression
                ' value: level 4 gives 90, compression 2 makes 180, size 100000 keeps 180, quality
                ' 100 adds nothing, and the +1 makes 181.
                intCompiledTime = (6 * 60 / scrLevel)

                intCompiledTime = intCompiledTime * User_File_Archive(idxUser_File_Archive).intCompressed
                intCompiledTime = intCompiledTime * (User_File_Archive(idxUser_File_Archive).intFile_Size / 100000) ' Size

                intCompiledTime = intCompiledTime + (intCompiledTime *
                    (1 - (scrQuality / 100)))

                intCompiledTime = intCompiledTime + 1

                ' The task prefix is 'decomp ' and the queue entry is type 25; the same joined
                ' name ends the task if queuing fails.
                If Start_Proccess("decomp " & User_File_Archive(idxUser_File_Archive).strFile_Name, intPriority, intCompiledTime, strDecomp_Arguments, True) Then
                    If Add.db_User_QUE(25, FutureTime(1, 0, 0, False, False),
                        intCompiledTime,
                        strDecomp_Arguments, "") Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " decompression started.", "", "")
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " decompression could not initialize.",
                            "Error", "")
                        End_Proccess("decomp " & User_File_Archive(idxUser_File_Archive).strFile_Name, -1)
                    End If
                End If
                Switch_Task_Manager(True, False)
            Else
                CMDPrompt("Unable to locate file to decompress.", "Error", False, True, True)
            End If
        End If
    End Sub

    ' Compress [FILE_NAME]
    Private Sub CMD_Compress()
        Dim scrLevel, scrQuality As Int16
        Dim intCompiledTime As Int16
        Dim intPriority As Int16
        Dim strComp_Arguments As String = strCommand_Arguments

        intPriority = Parse_Command_Priority(strComp_Arguments)
        CMDPrompt("Initializing File Archiver...", "START", False, True, True)
        If Authenticate_Program("archiver", scrLevel, scrQuality, True) Then
            If Search.db_User_File_Archive(strComp_Arguments, strCurrent_Host_WAN_IP, False) Then

                If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then
                    CMDPrompt("Folders cannnot be compressed.", "Error", False, True, True)
                    Exit Sub
                End If

                ' Any compression value above zero blocks compressing again.
                If User_File_Archive(idxUser_File_Archive).intCompressed > 0 Then
                    CMDPrompt("File is already compressed.", "Error", False, True, True)
                    Exit Sub
                End If

                ' As in Encrypt, dividing then multiplying by the level leaves a base near 360:
                ' level 7 gives 51.43, rounded to 51, and then 357; a 200000 file doubles that to
                ' 714, quality 50 adds 357 for 1071, and the +1 makes 1072.
                intCompiledTime = (6 * 60 / scrLevel)
                intCompiledTime = intCompiledTime * scrLevel
                intCompiledTime = intCompiledTime * (User_File_Archive(idxUser_File_Archive).intFile_Size / 100000) ' Size

                intCompiledTime = intCompiledTime + (intCompiledTime *
                    (1 - (scrQuality / 100)))

                intCompiledTime = intCompiledTime + 1

                ' The task prefix is 'compress ' and the queue entry is type 26, with the same
                ' end-on-failure step as the other file commands.
                If Start_Proccess("compress " & User_File_Archive(idxUser_File_Archive).strFile_Name, intPriority, intCompiledTime, strComp_Arguments, True) Then
                    If Add.db_User_QUE(26, FutureTime(1, 0, 0, False, False),
                        intCompiledTime,
                        strComp_Arguments, "") Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " compression started.", "", "")
                    Else
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(idxUser_File_Archive).strFile_Name & " compression could not initialize.",
                            "Error", "")
                        End_Proccess("compress " & User_File_Archive(idxUser_File_Archive).strFile_Name, -1)
                    End If
                End If
                Switch_Task_Manager(True, False)
            Else
                CMDPrompt("Unable to locate file to Compress.", "Error", False, True, True)
            End If
        End If
    End Sub

    ' Login_Generator
    Private Sub CMD_Login_Generator()
        Dim intPosition As Int16 = idxUser_Servers
        ' Level starts at 0 and quality at 100 before Authenticate_Program runs; neither enters
        ' the timing below.
        Dim scrLevel As Int16 = 0, scrQuality As Int16 = 100

        If Authenticate_Program("login_generator", scrLevel, scrQuality, True) Then
            ' Runs only while the server is waiting for a login name; Library_Generator covers the
            ' password stage.
            If blnAwaiting_WAN_Login_Name Then
                If Start_Proccess("generator.exe", 3, "", "", True) Then
                    ' If the connected server cannot be found, the method ends with no message;
                    ' otherwise the type-9 entry gets the server's username and password, read
                    ' through idxUser_Servers, and 20 times intUser_Bandwidth.
                    If Search.db_User_Servers(strConnected_to_IP, False) Then
                        If Add.db_User_QUE(9, FutureTime(1, 0, 0, False, False),
                            Retrieve_Server_Login_Username(idxUser_Servers),
                            Retrieve_Server_Login_Password(idxUser_Servers),
                            intUser_Bandwidth * 20) Then
                            CMDPrompt("Running Login Generator " & strConnected_to_IP, "FORCE", False, True, True)
                            ' Only servers get the extra type-5 entry, and its time falls with the
                            ' cube of the security level: level 2 gives 600/8 = 75, and level 5
                            ' gives 600/125 = 4.8.
                            If User_Servers(idxUser_Servers).blnIS_Server Then
                                Add.db_User_QUE(5, FutureTime(600 / (User_Servers(idxUser_Servers).intSecurity_Level * User_Servers(idxUser_Servers).intSecurity_Level * User_Servers(idxUser_Servers).intSecurity_Level), 0, 0, False, False),
                                strCurrent_Host_WAN_IP, "", "")
                            End If
                        Else
                            CMDPrompt("An Unknown Error Has Occured.", "Error", False, True, True)
                        End If
                    End If
                End If
            Else
                CMDPrompt("You are not connected to a server", "ERROR", False, True, True)
            End If
        End If
    End Sub

    ' Library_Generator
    Private Sub CMD_Library_Generator()
        Dim scrLevel As Int16 = 0, scrQuality As Int16 = 100

        If Authenticate_Program("library_generator", scrLevel, scrQuality, True) Then
            ' Runs only while the server is waiting for a password.
            If blnAwaiting_WAN_Login_Pass Then
                If Start_Proccess("library.exe", 3, "", "", True) Then
                    If Search.db_User_Servers(strConnected_to_IP, False) Then
                        ' Mirrors Login_Generator, but uses queue type 10, the process
                        ' 'library.exe' and 16 times the bandwidth.
                        If Add.db_User_QUE(10, FutureTime(1, 0, 0, False, False),
                            Retrieve_Server_Login_Username(idxUser_Servers),
                            Retrieve_Server_Login_Password(idxUser_Servers),
                            intUser_Bandwidth * 16) Then
                            CMDPrompt("Running Brute Force Dictionary on " & strConnected_to_IP, "FORCE", False, True, True)
                            If User_Servers(idxUser_Servers).blnIS_Server Then
                                ' Level 4 gives 640/64 = 10; with 640 in place of 600, this delay
                                ' is slightly longer than Login_Generator's at each level.
                                Add.db_User_QUE(5, FutureTime(640 / (User_Servers(idxUser_Servers).intSecurity_Level * User_Servers(idxUser_Servers).intSecurity_Level * User_Servers(idxUser_Servers).intSecurity_Level), 0, 0, False, False),
                                strCurrent_Host_WAN_IP, "", "")
                            End If
                        Else
                            CMDPrompt("An Unknown Error Has Occured.", "Error", False, True, True)
                        End If
                    End If
                End If
            Else
                CMDPrompt("You are not connected to a server", "ERROR", False, True, True)
            End If
        End If
    End Sub

End Class
