Partial Module Kernel
    Partial Public Class Ques
        ''' <summary>
        ''' Runs one scheduled step of a virus against the host in strValue2. Search and Nav calls
        ''' below move the shared idxUser_Servers and idxUser_File_Archive cursors, so both are
        ''' saved here and put back at the end.
        ''' </summary>
        Private Sub Virus(ByVal strVirus_Type As String, Optional ByVal strValue1 As String = "", Optional ByVal strValue2 As String = "") 'strValue2 = strIP_Address
            Dim blnFound_Trace As Boolean
            Dim intC As Short
            Dim blnFound_JS_Dir As Boolean

            Dim idxCurrent_User_Servers As Short = idxUser_Servers
            Dim idxCurrent_File_Archive As Short = idxUser_File_Archive

            Dim I As Short = idxUser_File_Archive

            ' The last two characters of strVirus_Type are dropped before matching; an
            ' 11-character type matches on its first 9. A type shorter than two characters gives
            ' Mid a negative length, which throws.
            Select Case Mid(strVirus_Type, 1, Len(strVirus_Type) - 2)

                Case "keysniffer"
                    If strRequired_LAN_Login_Name = "" Then
                        Form_Operator.CMDPrompt("dline", "", False, True, True)
                        Form_Operator.CMDPrompt("KeySniffer: There are no login keys to be returned.", "Done", False, True, True)
                    Else
                        Form_Operator.CMDPrompt("dline", "FOUND", False, True, True)
                        Form_Operator.CMDPrompt("KeySniffer --> Username: " & strRequired_LAN_Login_Name, "", False, True, True)
                        Form_Operator.CMDPrompt("               Password: " & strRequired_LAN_Login_Pass, "", False, True, True)
                        Form_Operator.CMDPrompt("dline", "", False, True, True)
                    End If

                Case "hdisk_writer"
                    'Que the deletion virus
                    Add.db_User_QUE(CStr(5), FutureTime(0, 2, 0, False, False), strValue2, "", "")

                    'Increase the ease of detection for the source PC.
                    Increase_Tracking_Ease(User_QUE(idxUser_QUE).strOpt_Value2, 1)

                    ' An empty strValue1 marks the first run, which starts a countdown of 2 to 10
                    ' further steps carried in strValue1 of the requeued entry.
                    If strValue1 = "" Then
                        Add.db_User_QUE(strVirus_Type, FutureTime(1, 0, 0, False, False), RandomNumber.Generate(2, 10, 0), strValue2, "")
                    Else
                        ' strValue1 must be numeric here or CDbl throws. With a count of 3, this
                        ' step writes temp3.dat and requeues with 2. A count of 0 requeues
                        ' nothing, which ends the chain.
                        If CDbl(strValue1) > 0 Then
                            Add.db_User_QUE(strVirus_Type, FutureTime(2, 0, 0, False, False), CDbl(strValue1) - 1, strValue2, "")

                            'Create a file on the File_Archive.
                            Add.db_User_File_Archive(strValue2, "temp" & strValue1 & ".dat", "c:\sys\tmp\internet\app\archive\data\inf\files\", ".dat", "10000000", 3, 5, "Get Local Date", True, "", True, False, True)
                        End If
                    End If

                ' This runs in two stages: a new infection schedules the "crasher" stage after a
                ' random delay, and that later stage takes the server down.
                Case "hdisk_crasher"
                    If strValue1 = "" Then 'No Values transfered (new infection)
                        'Determine which system files are ERASED (install a new version into the Leech file?)
                        Add.db_User_QUE(strVirus_Type, FutureTime(RandomNumber.Generate(5, 15, 0), 0, 0, False, False), "crasher", strValue2, "")

                        'Que the deletion virus
                        Add.db_User_QUE(CStr(5), FutureTime(1, 0, 0, False, False), strValue2, "", "")

                    ElseIf strValue1 = "crasher" Then
                        ' A successful search leaves idxUser_Servers on the matching server, which
                        ' is the index the next lines write to.
                        If Search.db_User_Servers(strValue2, False) = True Then
                            'If this setting is set to True, then the server
                            'will be reset to an operable status during an antivirus function.
                            'If this system crashes BEFORE an antivirus run, then it will never
                            'be returned to an operable status, UNLESS the user receives BUDs
                            'through missions.
                            User_Servers(idxUser_Servers).blnSystem_Operable = False

                            'This function will compare the strValue2 with
                            '(Company.Server1,2,3,4)s.  When it finds a match,
                            'It will establish a flag turned toward the bank.
                            Identify_Bank_Server_Going_Offline(strValue2)

                            Server_Integrity(strValue2)
                        End If
                    End If

                Case "true_control"
                    ' This walks every archive record, not only the host's. A host can own many
                    ' records and each one loses its file system.
                    If Nav.db_User_File_Archive("first", True) = True Then
                        Do
                            'For the TRUE_Control Virus.  Make sure that the File System on the infected system can no longer be browsed.
                            If User_File_Archive(idxUser_File_Archive).strIP_Address = strValue2 Then
                                User_File_Archive(idxUser_File_Archive).blnFile_System = False
                            End If

                        Loop While Nav.db_User_File_Archive("next", True) = True

                        'Maintenance
                        'The system that infected the current system will stand alone until
                        'this next function is run again.
                        Add.db_User_QUE(CStr(5), FutureTime(1, 0, 0, False, False), strValue2, "", "")
                    End If

                Case "immunizer"
                    ' Same countdown scheme as hdisk_writer, 5 to 10 steps. Each remaining step
                    ' also gives infected files on the host a chance to be scanned.
                    If strValue1 = "" Then
                        Add.db_User_QUE(strVirus_Type, FutureTime(1, 0, 0, False, False), RandomNumber.Generate(5, 10, 0), strValue2, "")
                    Else
                        If CDbl(strValue1) > 0 Then
                            Add.db_User_QUE(strVirus_Type, FutureTime(2, 0, 0, False, False), CDbl(strValue1) - 1, strValue2, "")
                            If Nav.db_User_File_Archive("first", True) = True Then
                                Do
                                    If User_File_Archive(idxUser_File_Archive).strIP_Address = strValue2 Then
                                        ' These start empty for every record so nothing carries
                                        ' over from the previous file.
                                        Dim strFileDirectory As String = ""
                                        Dim strFileName As String = ""

                                        If IS_Infected(strFileDirectory, strFileName) = True Then
                                            ' Only draws of 20 or less out of 0 to 100 trigger the
                                            ' scan, so most infected files survive any single
                                            ' step.
                                            If CDbl(RandomNumber.Generate(0, 100, 0)) <= 20 Then
                                                Scan_File(strValue2, "", False, True, -1, idxUser_File_Archive)
                                            End If
                                        End If
                                    End If

                                Loop While Nav.db_User_File_Archive("next", True) = True
                            End If
                        End If
                    End If

                Case "heart_burn"
                    If strValue1 = "" Then 'No Values transfered (new infection)
                        'Determine which system files are ERASED (install a new version into the Leech file?)
                        Add.db_User_QUE(strVirus_Type, FutureTime(RandomNumber.Generate(5, 18, 0), 0, 0, False, False), "inferno", strValue2, "")

                        'Que the deletion virus
                        Add.db_User_QUE(CStr(5), FutureTime(1, 0, 0, False, False), strValue2, "", "")

                    ElseIf strValue1 = "inferno" Then
                        If Search.db_User_Servers(strValue2, False) = True Then
                            'If this setting is set to True, then the server
                            'will be reset to an operable status during an antivirus function.
                            'If this system crashes BEFORE an antivirus run, then it will never
                            'be returned to an operable status, UNLESS the user receives BUDs
                            'through missions.
                            User_Servers(idxUser_Servers).blnSystem_Operable = False

                            'This function will compare the strValue2 with
                            '(Company.Server1,2,3,4)s.  When it finds a match,
                            'It will establish a flag turned toward the bank.
                            Identify_Bank_Server_Going_Offline(strValue2)

                            Server_Integrity(strValue2)
                        End If
                    End If

                ' There are three stages, selected by strValue1: "" queues "shutdown", "shutdown"
                ' queues "bootup" 90 to 120 later, and "bootup" restores the server.
                Case "resurrection"

                    If strValue1 = "" Then 'No Values transfered (new infection)
                        'Que the shutdown
                        Add.db_User_QUE(strVirus_Type, FutureTime(3, 0, 0, False, False), "shutdown", strValue2, "")

                        'Que the deletion virus
                        Add.db_User_QUE(CStr(5), FutureTime(1, 0, 0, False, False), strValue2, "", "")
                    ElseIf strValue1 = "shutdown" Then
                        'Increase the ease of tracking..
                        If Search.db_User_Servers(strValue2, False) = True Then
                            ' intAdmin_Tracking_Ease is a single shared value, not stored per
                            ' server. It stays raised until a "bootup" stage sets it back.
                            intAdmin_Tracking_Ease = 5050

                            'Reboot the server.
                            Add.db_User_QUE(strVirus_Type, FutureTime(RandomNumber.Generate(90, 120, 0), 0, 0, False, False), "bootup", strValue2, "")

                            'This will indicate that the virus has disabled that system.
                            User_Servers(idxUser_Servers).blnSystem_Operable = False

                            'This function will compare the strValue2 with
                            '(Company.Server1,2,3,4)s.  When it finds a match,
                            'It will establish a flag turned toward the bank.
                            Identify_Bank_Server_Going_Offline(strValue2)

                            'Set the actual connection.
                            Server_Integrity(strValue2)

                        End If

                    ElseIf strValue1 = "bootup" Then

                        'ReIncrease the ease of tracking..
                        intAdmin_Tracking_Ease = 1

                        If Search.db_User_Servers(strValue2, False) = True Then
                            'Return the server to an operable status.
                            User_Servers(idxUser_Servers).blnSystem_Operable = True

                            ' The scan runs after the server is made operable again.
                            Antivirus_Scan(strValue2)

                            Server_Integrity(strValue2)
                        End If

                    End If

                Case "empty_definitions"
                    ' Only the host's first quarantine record is emptied. blnFound_JS_Dir ends the
                    ' walk once it is set.
                    If Nav.db_User_File_Archive("first", True) = True Then
                        Do
                            If User_File_Archive(idxUser_File_Archive).strIP_Address = strValue2 Then
                                If IS_Quarantine_Record(idxUser_File_Archive) = True Then
                                    If Search.db_User_Servers(strValue2, False) = True Then
                                        ' With AV4 or AV5 installed, there is a 40 in 100 chance
                                        ' that the deletion virus is also queued before the
                                        ' quarantine is emptied.
                                        If (User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV4.ToLower Or _
                                            User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV5.ToLower) AndAlso _
                                            CDbl(RandomNumber.Generate(0, 100, 0)) <= 40 Then
                                            Add.db_User_QUE(CStr(5), FutureTime(3, 0, 0, False, False), strValue2, "", "")
                                        End If

                                        'Empty the quarantine record
                                        User_File_Archive(idxUser_File_Archive).strFile_Data = "quarantine:"
                                        blnFound_JS_Dir = True
                                    End If
                                End If
                            End If
                        Loop While blnFound_JS_Dir = False AndAlso Nav.db_User_File_Archive("next", True) = True
                    End If

                Case "falsifier"
                    ' As with empty_definitions, only the host's first quarantine record is
                    ' changed.
                    If Nav.db_User_File_Archive("first", True) = True Then
                        Do
                            If User_File_Archive(idxUser_File_Archive).strIP_Address = strValue2 Then
                                If IS_Quarantine_Record(idxUser_File_Archive) = True Then
                                    Replace_Linked_File_Data(-1, True)

                                    ' A record holding only the prefix has nothing to trim.
                                    If User_File_Archive(idxUser_File_Archive).strFile_Data <> "quarantine:" Then
                                        For intC = CShort(Len(User_File_Archive(idxUser_File_Archive).strFile_Data)) To 0 Step -1
                                            ' Mid positions start at 1 and a start of 0 throws, so
                                            ' the scan stops before reaching 0. blnFound_Trace
                                            ' limits the cut to one.
                                            If intC = 0 Or blnFound_Trace = True Then Exit For

                                            ' The space is looked for in the text returned by
                                            ' Replace_Linked_File_Data, scanning back from the
                                            ' length of strFile_Data. strFile_Data is then cut
                                            ' just before the last space found, which drops the
                                            ' final space-separated part.
                                            If Mid(Replace_Linked_File_Data(idxUser_File_Archive, True), intC, 1) = " " Then
                                                User_File_Archive(idxUser_File_Archive).strFile_Data = Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, 1, intC - 1)
                                                blnFound_Trace = True
                                            End If
                                        Next
                                    End If

                                    blnFound_JS_Dir = True
                                End If
                            End If
                        Loop While blnFound_JS_Dir = False AndAlso Nav.db_User_File_Archive("next", True) = True
                    End If

                Case "corruptor"
                    ' A new infection queues 10 to 60 corruption cycles and, separately, a
                    ' deletion virus after a longer delay.
                    If strValue1 = "" Then 'No Values transfered (new infection)
                        'Que the corruption cycles
                        Add.db_User_QUE(strVirus_Type, FutureTime(1, 0, 0, False, False), RandomNumber.Generate(10, 60, 0), strValue2, "")

                        'Que the deletion virus
                        Add.db_User_QUE(CStr(5), FutureTime(30, 0, 0, False, False), strValue2, "", "")
                    Else
                        If CDbl(strValue1) > 0 Then
                            ' Each cycle requeues itself with the count lowered by one and a
                            ' random 1 to 3 delay, stopping when the count reaches 0.
                            Add.db_User_QUE(strVirus_Type, FutureTime(RandomNumber.Generate(1, 3, 0), 0, 0, False, False), CDbl(strValue1) - 1, strValue2, "")

                            'Provide minor infections for passwords and software.
                            Launching_Virus(Data_Passwords(CInt(RandomNumber.Generate(1, intData_Passwords_Records - 1, 0))) & RandomNumber.Generate(10, 99, 0), strValue2, False)
                        End If

                    End If
            End Select

            ' Restored here so the caller's cursors are unchanged whichever case ran.
            idxUser_Servers = idxCurrent_User_Servers
            idxUser_File_Archive = idxCurrent_File_Archive
        End Sub

        ''' <summary>
        ''' Frees at most one contained virus per run. It only tries when containment reads exactly
        ''' 100, and the type 35 entry is queued again every time.
        ''' </summary>
        Private Sub Breakout()
            Dim idxUser_Virus As Short

            If Retrieve_PCQ_Containment() = 100 Then
                Dim intA As Short = 0
                ' Makes up to 11 random draws (intA 0 to 10). A draw counts only if the virus is
                ' "Contained" and its type 37 entry was queued.
                Do
                    idxUser_Virus = CShort(Select_Random_Virus_Index())
                    If User_Virus(idxUser_Virus).strStatus = "Contained" Then
                        If Add.db_User_QUE(CStr(37), FutureTime(RandomNumber.Generate(1, 20, 0), 0, 0, False, False), User_Virus(idxUser_Virus).strName, "", "") = True Then
                            ' The status changes only after the queue entry is accepted, so a
                            ' failed Add leaves the virus contained.
                            User_Virus(idxUser_Virus).strStatus = "Loose"
                            Exit Do
                        End If
                    End If
                    intA += 1S
                Loop While intA <= 10
            End If

            Add.db_User_QUE(CStr(35), FutureTime(0, 2, 0, False, False), "", "", "")

            'Breakout Loose
            'Release no more than one virus that is contained to a Loose status.
        End Sub

        ''' <summary>
        ''' Uses the shared idxUser_Virus set by the search. While the virus stays "Loose" it keeps
        ''' relaunching at the player PC every 60 to 90.
        ''' </summary>
        Private Sub Loose_Virus(ByVal strVirus_Name As String)
            If Search.db_User_Virus(strVirus_Name, False, True, True) = True Then
                If User_Virus(idxUser_Virus).strStatus = "Loose" Then
                    Launching_Virus(strVirus_Name, User_PC(idxUser_PC).strIP, False)
                    Add.db_User_QUE(CStr(37), FutureTime(RandomNumber.Generate(60, 90, 0), 0, 0, False, False), strVirus_Name, "", "")
                End If
            End If
        End Sub

        Public Sub Server_Expired(ByVal strIP_Address As String, Optional ByVal blnClear_ALL As Boolean = False)
            'This routine is not intended to remove files by itself nor the server.
            'This will occur when the final stage has been reached and when the clearall BUD is invoked.
            Dim I As Short = idxUser_File_Archive
            Dim idxCurrent_Server As Short = 0

            ' While the player is on this host, expiry is postponed by requeuing type 11 instead
            ' of clearing anything.
            If strCurrent_Host_WAN_IP = strIP_Address Then
                'This means that the server to be removed, is the current server that has invoked the shutdown.
                'There is no need to perform the rest of the routine unless it is an actual Host_Server.
                Add.db_User_QUE(CStr(11), Kernel.FutureTime(0, 2, 0, False, False), strIP_Address, "", "")
                Exit Sub
            End If

            If Search.db_User_Servers(strIP_Address, False) = True Then
                idxCurrent_Server = idxUser_Servers

                ' Game servers are never cleared, only made operable again.
                If IS_Game_Server(strIP_Address) = True Then
                    ' The index is reloaded from the saved match on both branches before it is
                    ' used again.
                    idxUser_Servers = idxCurrent_Server
                    User_Servers(idxUser_Servers).blnSystem_Operable = True
                    Exit Sub
                Else
                    idxUser_Servers = idxCurrent_Server
                End If

                If User_Servers(idxUser_Servers).blnArchive_Created = True Then

                    ' The IP-keyed walk with "ipnext" visits only this server's records.
                    If Nav.db_User_File_Archive(strIP_Address, True) = True Then
                        Do
                            ' Without blnClear_ALL, only files derived from the server's OS preset
                            ' are deleted; with it, every record is deleted.
                            If blnClear_ALL = False Then
                                I = idxUser_File_Archive
                                If IS_Preset_Derived(User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name, User_Servers(idxUser_Servers).strOS_Preset, "") = True Then
                                    idxUser_File_Archive = I
                                    Delete.db_User_File_Archive(idxUser_File_Archive, False, False)
                                    idxUser_File_Archive = I
                                End If
                            Else
                                I = idxUser_File_Archive
                                Delete.db_User_File_Archive(idxUser_File_Archive, False, False)
                                idxUser_File_Archive = I
                            End If
                        Loop While Nav.db_User_File_Archive("ipnext", True) = True

                        ' The sort runs once, after all deletions, and before the marker lookup.
                        Sort.db_User_File_Archive()

                        'Make sure that there is a Beginning Archive Point in the file as well.
                        If Search.db_User_File_Archive("!Archivestart", strIP_Address, False) = True Then
                            Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
                        End If

                    End If

                    Upgrade_Server(idxUser_Servers)

                    ' This drops queued type 11, 14 and 13 entries for the server so none fire
                    ' after the clear.
                    QCheck.Perge(CStr(11), User_Servers(idxUser_Servers).strWANIP_Address)
                    QCheck.Perge(CStr(14), User_Servers(idxUser_Servers).strWANIP_Address)
                    QCheck.Perge(CStr(13), User_Servers(idxUser_Servers).strWANIP_Address)
                End If

                ' These flags are reset even when no archive had been created.
                User_Servers(idxUser_Servers).blnArchive_Created = False
                User_Servers(idxUser_Servers).blnSystem_Operable = True
            End If
        End Sub
        ''' <summary>
        ''' Moves a non-static server to a new WAN address and rewrites every stored copy of the old
        ''' one. The new address is generated even when no server qualifies.
        ''' </summary>
        Public Sub Release_NonStatic_IP_Address(ByVal strIP_Address As String)
            Dim idxCurrent_User_Companies As Short = idxUser_Companies
            Dim idxCurrent_User_Missions As Short = idxUser_Missions
            Dim idxCurrent_File_Archive As Short = idxUser_File_Archive
            Dim idxCurrent_User_QUE As Short = idxUser_QUE
            Dim strNewWANIP_Address As String = Generate_WANIP_Address()

            'Find the record
            'Change the WAN IP address to another WAN IP address the the same grid.
            'Assign a New Inet Date.  (11 days)?
            If Search.db_User_Servers(strIP_Address, False) = True AndAlso User_Servers(idxUser_Servers).blnStatic_IP = False Then

                'Update the External servers in question.
                User_Servers(idxUser_Servers).strWANIP_Address = strNewWANIP_Address
                ' The LAN address is regenerated from the new WAN address only for firewalled
                ' servers.
                If User_Servers(idxUser_Servers).blnFirewall = True Then
                    User_Servers(idxUser_Servers).strLANIP_Address = Generate_LANIP_Address(strNewWANIP_Address)
                End If
                If User_PC(idxUser_PC).strIP = strIP_Address Then User_PC(idxUser_PC).strIP = strNewWANIP_Address
                If strCurrent_Host_WAN_IP = strIP_Address Then strCurrent_Host_WAN_IP = strNewWANIP_Address

                'Update the File Archive.
                If Nav.db_User_File_Archive("first", True) = True Then
                    Do
                        If User_File_Archive(idxUser_File_Archive).strIP_Address = strIP_Address Then User_File_Archive(idxUser_File_Archive).strIP_Address = strNewWANIP_Address
                    Loop While Nav.db_User_File_Archive("next", True) = True
                End If

                'Update the Email server.
                If Search.db_User_File_Archive("ipcallback", strNewWANIP_Address, True) = True Then
                    Generate_New_Email("The Box With Non-Static IP Address " & strIP_Address & " has just been renewed.  The new WAN IP Address for this Box is " & strNewWANIP_Address, "IP Renewed", "Anonymous", 1, False, "", "", 0, 0, 0, False, "")
                End If

                'Update the QUE
                If Nav.db_User_QUE("first", True) = True Then
                    Do
                        ' All three option values are checked because queue entries keep the
                        ' address in different slots. In Virus, for example, it is strValue2.
                        If User_QUE(idxUser_QUE).strOpt_Value1 = strIP_Address Then User_QUE(idxUser_QUE).strOpt_Value1 = strNewWANIP_Address
                        If User_QUE(idxUser_QUE).strOpt_Value2 = strIP_Address Then User_QUE(idxUser_QUE).strOpt_Value2 = strNewWANIP_Address
                        If User_QUE(idxUser_QUE).strOpt_Value3 = strIP_Address Then User_QUE(idxUser_QUE).strOpt_Value3 = strNewWANIP_Address
                    Loop While Nav.db_User_QUE("next", True) = True
                End If


                'Update the User_Companies
                If Nav.db_User_Companies("first", True) = True Then
                    Do
                        If User_Companies(idxUser_Companies).strServer1 = strIP_Address Then User_Companies(idxUser_Companies).strServer1 = strNewWANIP_Address
                        If User_Companies(idxUser_Companies).strServer2 = strIP_Address Then User_Companies(idxUser_Companies).strServer2 = strNewWANIP_Address
                        If User_Companies(idxUser_Companies).strServer3 = strIP_Address Then User_Companies(idxUser_Companies).strServer3 = strNewWANIP_Address
                        If User_Companies(idxUser_Companies).strServer4 = strIP_Address Then User_Companies(idxUser_Companies).strServer4 = strNewWANIP_Address
                    Loop While Nav.db_User_Companies("next", True) = True
                End If

                'Update the User_Missions
                If Nav.db_User_Missions("first", True) = True Then
                    Do
                        If User_Missions(idxUser_Missions).strTarget_Server_WANIP = strIP_Address Then User_Missions(idxUser_Missions).strTarget_Server_WANIP = strNewWANIP_Address
                    Loop While Nav.db_User_Missions("next", True) = True

                End If

                'Verify that 11 days have passed since the new IP address has been assigned.
                'Must call this Object variable, otherwise it will acidentally destroy the WANIP's based upon the play_times.
                If Search.db_User_File_Archive("iprenew", strNewWANIP_Address, False) = True Then
                    ' strFile_Data holds a numeric countdown. For example, "3" becomes "2" and
                    ' release is retried after a short delay; at 0 the marker is deleted and a
                    ' normal release date is queued.
                    If CDbl(User_File_Archive(idxUser_File_Archive).strFile_Data) > 0 Then
                        'Decrement the strFile_Data by 1
                        User_File_Archive(idxUser_File_Archive).strFile_Data = CStr(CDbl(User_File_Archive(idxUser_File_Archive).strFile_Data) - 1)

                        'Que the next release date.
                        Add.db_User_QUE(CStr(34), FutureTime(0, 1, 0, False, False), strNewWANIP_Address, "", "")

                    Else
                        'Erase the Archive "iprenew" Point
                        Delete.db_User_File_Archive(idxUser_File_Archive, True, True)

                        'Que the next release date.
                        Add.db_User_QUE(CStr(34), Generate_IP_Release_Date(), strNewWANIP_Address, "", "")

                    End If
                Else
                    'Que the next release date.
                    Add.db_User_QUE(CStr(34), Generate_IP_Release_Date(), strNewWANIP_Address, "", "")
                End If
            End If


            ' idxUser_Servers is not restored here. The other cursors are put back before the
            ' server list is re-sorted.
            idxUser_File_Archive = idxCurrent_File_Archive
            idxUser_Companies = idxCurrent_User_Companies
            idxUser_Missions = idxCurrent_User_Missions
            idxUser_QUE = idxCurrent_User_QUE

            Sort.db_User_Servers()
        End Sub

    End Class


End Module
