' Handles scheduled queue events: each private sub reacts to an entry being processed, updates the
' shared GD tables for user data, viruses, servers and the file archive, and usually queues itself
' or a follow-up event again through GD.Add.db_User_QUE with a FutureTime delay. GD.Search and
' GD.Nav calls move shared cursor indexes such as idxUser_Virus, idxUser_Servers and
' idxUser_File_Archive, and later lines read whatever record the cursor points at. Several subs
' therefore save a cursor on entry and write it back before returning, so the caller keeps its
' position. Results reach the player through Form_Operator prompts and generated e-mails.
Partial Module Kernel

    Partial Public Class Ques

        ''' <summary>
        ''' Event 32 always queues itself again, with a random middle delay argument during the day
        ''' and a fixed one otherwise. Interest is 12% of the loan: a loan of 1000 gives 120, paid
        ''' in full when the balance is at least 120. With a balance of 50, the 70 shortfall is
        ''' added to the loan, making it 1070, and the whole 50 is paid.
        ''' </summary>
        Private Sub Loan()
            If TimeofDay() = "day" Then
                GD.Add.db_User_QUE(32, FutureTime(0, GD.RandomNumber.Generate(0, 4), 7))
                If GD.User_Data(GD.idxUser_Data).intLoan > 0 Then
                    If CInt(0.12 * GD.User_Data(GD.idxUser_Data).intLoan) <= GD.User_Data(GD.idxUser_Data).intBalance Then
                        GD.Add.db_User_Finance("To", "Bank", "00001", CInt(0.12 * GD.User_Data(GD.idxUser_Data).intLoan), LocalTime("td"))
                    Else
                        GD.User_Data(GD.idxUser_Data).intLoan += CInt(0.12 * GD.User_Data(GD.idxUser_Data).intLoan) - GD.User_Data(GD.idxUser_Data).intBalance
                        GD.Add.db_User_Finance("To", "Bank", "00001", GD.User_Data(GD.idxUser_Data).intBalance, LocalTime("td"))
                    End If
                End If
            Else
                GD.Add.db_User_QUE(32, FutureTime(0, 3, 0))
            End If
        End Sub

        ''' <summary>
        ''' Event 33 queues itself again, then nudges the company affiliation matrix. Each pair has
        ''' about a 90% chance of changing by a step from Generate(-1, 1). The result is written
        ''' back through Return_AFF_Values.
        ''' </summary>
        Private Sub Affiliation_Scramble()
            ' The matrix is 41 by 41, so the loops below need intData_Companies_Records to stay at
            ' or below 40.
            Dim AFF(40, 40) As Short
            Dim Inc As Short
            Dim X As Short

            GD.Add.db_User_QUE(33, FutureTime(0, 2, 1))
            Load_AFF_Values(AFF)
            For Inc = 1 To GD.intData_Companies_Records
                For X = 1 To GD.intData_Companies_Records
                    If GD.RandomNumber.Generate(0, 100) < 90 Then
                        AFF(Inc, X) = AFF(Inc, X) + GD.RandomNumber.Generate(-1, 1)
                    End If
                Next
            Next
            Return_AFF_Values(AFF)
        End Sub

        ''' <summary>
        ''' On success the order is confirmed by an e-mail carrying a ".exe" attachment and an
        ''' "extracttopcq:" command. That command joins the virus name with the extension
        ''' Virus_Extension gives for its class.
        ''' </summary>
        Private Sub Ordered_Virus(ByVal strVirus_Name As String)
            Dim CurrentIndex As Short
            Dim Tmp_Name As String
            CurrentIndex = GD.idxUser_Virus
            Tmp_Name = GD.RandomNumber.Generate(100, 999)
            ' The search points idxUser_Virus at the ordered virus. Every later line reads the
            ' virus through that index.
            If Not GD.Search.db_User_Virus(strVirus_Name) Then Form_Operator.Message_Prompt("Internal Error Building Virus (" & strVirus_Name & ")") : Exit Sub
            GD.User_Virus(GD.idxUser_Virus).strStatus = "Building"
            If Generate_New_Email(GD.CFG.MSGOrdered_Virus_Complete(GD.User_Virus(GD.idxUser_Virus).strName,
                                  GD.User_Virus(GD.idxUser_Virus).strClass), GD.User_Virus(GD.idxUser_Virus).strName, _
               "assembly@pcq.com", 1, True, GD.User_Virus(GD.idxUser_Virus).strName & ".exe", ".exe", GD.User_Virus(GD.idxUser_Virus).decSize, , , , _
          "extracttopcq:" & GD.User_Virus(GD.idxUser_Virus).strName & Virus_Extension(GD.User_Virus(GD.idxUser_Virus).strClass)) = False Then
                ' Generate_New_Email returned False, so the queue entry being processed is queued
                ' again one step later with the same ID and option values. This relies on
                ' idxUser_QUE still pointing at that entry.
                GD.Add.db_User_QUE(GD.User_QUE(GD.idxUser_QUE).strID, FutureTime(1, 0, 0), GD.User_QUE(GD.idxUser_QUE).strOpt_Value1, GD.User_QUE(GD.idxUser_QUE).strOpt_Value2)
            End If
            GD.idxUser_Virus = CurrentIndex
        End Sub

        ''' <summary>
        ''' When the virus is found, its code sequence goes up by one and its use count is reset to
        ''' zero. A confirmation e-mail is then built and sent the same way as in Ordered_Virus.
        ''' </summary>
        Private Sub Recode_Virus(ByVal strVirus_Name As String)
            Dim tmpIndex As Short
            Dim strEMLData As String
            tmpIndex = GD.idxUser_Virus
            If GD.Search.db_User_Virus(strVirus_Name) = True Then GD.User_Virus(GD.idxUser_Virus).intCodeSequence += 1 : GD.User_Virus(GD.idxUser_Virus).intUsed = 0
            ' The greeting ends with two CR/LF pairs, which leaves a blank line before the body.
            strEMLData = strEMLData & "Hello " & GD.User_Data(GD.idxUser_Data).strName & "," & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            strEMLData = strEMLData & "This is an automated confirmation e-mail from Viral Tech Inc.  "
            strEMLData = strEMLData & "We have completed your recompile order for " & GD.User_Virus(GD.idxUser_Virus).strName & ".  "
            strEMLData = strEMLData & "Your " & GD.User_Virus(GD.idxUser_Virus).strClass & " has been attached to this e-mail in a secured self extracting executable.  "
            strEMLData = strEMLData & "All you have to do is save this attachment to your hard drive and run it.  The " & GD.User_Virus(GD.idxUser_Virus).strClass
            strEMLData = strEMLData & " will be securely stored in your PCQ vault.  "
            strEMLData = strEMLData & "Just remember, if you are ever caught using any malicious code designed by PCQ Inc.,"
            strEMLData = strEMLData & " we are to remain anonymous."
            If Generate_New_Email(strEMLData, GD.User_Virus(GD.idxUser_Virus).strName, _
               "assembly@pcq.com", 1, True, GD.User_Virus(GD.idxUser_Virus).strName & ".exe", ".exe", GD.User_Virus(GD.idxUser_Virus).decSize, , , , _
          "extracttopcq:" & GD.User_Virus(GD.idxUser_Virus).strName & Virus_Extension(GD.User_Virus(GD.idxUser_Virus).strClass)) = False Then
                ' Same retry as in Ordered_Virus: when the e-mail cannot be generated, the current
                ' queue entry is queued again one step later.
                GD.Add.db_User_QUE(GD.User_QUE(GD.idxUser_QUE).strID, FutureTime(1, 0, 0), GD.User_QUE(GD.idxUser_QUE).strOpt_Value1, GD.User_QUE(GD.idxUser_QUE).strOpt_Value2)
            End If
            GD.idxUser_Virus = tmpIndex
        End Sub

        ''' <summary>
        ''' Delivers an archived e-mail by its key. Messages in "Internal-Email" get no alert. Other
        ''' messages raise the mail alert only while the user is logged in, the assistant is
        ''' inactive, the desktop is visible and no alert is already showing. In every other case,
        ''' event 8 is queued again with the same key.
        ''' </summary>
        Private Sub Email(ByVal strEmail_File_Key As String, Optional ByVal TryAgainIfLost As Boolean = True)
            If GD.Search.db_User_File_Archive(strEmail_File_Key, "users", False) Then
                If Check_Email_For_Identifiers(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data, strEmail_File_Key) = False Then
                    Select Case GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory
                        Case "Internal-Email"
                        Case Else
                            If GD.blnUser_Logged_In = True And Form_Operator.blnWindow_Assistant_ACTIVE = False And Form_Operator.Desktop_Visibility() = True Then
                                If Form_Operator.blnWindow_Mail_Alert_VISIBLE = False Then
                                    Form_Operator.Switch_Mail_Alert("You have recieved a new e-mail message from " & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory, True, False)
                                    ' The directory is prefixed with "inbox:", so a message filed
                                    ' under "bank" becomes "inbox:bank". It is then re-sorted into
                                    ' place.
                                    GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory = "inbox" & ":" & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory
                                    GD.Sort.db_User_File_Archive()
                                Else
                                    GD.Add.db_User_QUE(8, FutureTime(1, 0, 0), , strEmail_File_Key)
                                End If
                            Else
                                GD.Add.db_User_QUE(8, FutureTime(1, 0, 0), , strEmail_File_Key)
                            End If
                    End Select
                End If
            ElseIf TryAgainIfLost = True Then
                ' A missing key gets exactly one retry after re-sorting the archive. The recursive
                ' call passes False, so a second miss shows the prompt and cannot loop.
                GD.Sort.db_User_File_Archive()
                Email(strEmail_File_Key, False)
            Else
                Form_Operator.Message_Prompt("Lost an E-mail with Key " & strEmail_File_Key)
            End If
        End Sub

        ''' <summary>
        ''' Checks a server on each event 12. An operable server is compared with the minimum
        ''' integrity of the first of OS(0) to OS(3) whose name matches its preset. A preset
        ''' matching none of them stays operable.
        ''' </summary>
        Private Sub Server_Integrity(ByVal strWANIP_Address As String)
            Dim tmpIndex As Short
            Dim integrity As Short
            tmpIndex = GD.idxUser_Servers
            If GD.Search.db_User_Servers(strWANIP_Address) = True Then
                If GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = True Then
                    integrity = Retrieve_Server_Integrity(strWANIP_Address)
                    If GD.User_Servers(GD.idxUser_Servers).strOS_Preset = GD.CFG.OS(0).Name Then
                        If integrity < GD.CFG.OS(0).Min_Operating_Integrity Then GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = False
                    ElseIf GD.User_Servers(GD.idxUser_Servers).strOS_Preset = GD.CFG.OS(1).Name Then
                        If integrity < GD.CFG.OS(1).Min_Operating_Integrity Then GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = False
                    ElseIf GD.User_Servers(GD.idxUser_Servers).strOS_Preset = GD.CFG.OS(2).Name Then
                        If integrity < GD.CFG.OS(2).Min_Operating_Integrity Then GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = False
                    ElseIf GD.User_Servers(GD.idxUser_Servers).strOS_Preset = GD.CFG.OS(3).Name Then
                        If integrity < GD.CFG.OS(3).Min_Operating_Integrity Then GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = False
                    End If
                    ' A server marked inoperable here is not taken offline until the next event 12
                    ' reaches the Else branch below.
                    GD.Add.db_User_QUE(12, FutureTime(0, 3, 0), strWANIP_Address)
                Else
                    Identify_Bank_Server_Going_Offline(strWANIP_Address)
                    ' Pending events 12 and 13 for this address are purged, so no further checks
                    ' run for the offline server.
                    QCheck.Perge(12, strWANIP_Address)
                    QCheck.Perge(13, strWANIP_Address)
                    If GD.strCurrent_Host_WAN_IP = strWANIP_Address Then
                        Form_Operator.CMDPrompt("Remote Host Server Has Gone Offline", "ALERT")
                        Form_Operator.Auto_Disconnect(True)
                    End If
                End If
            End If
            GD.idxUser_Servers = tmpIndex
        End Sub

        ''' <summary>
        ''' IS_Open_Port reads idxUser_Servers, so the caller must already have it pointing at the
        ''' record for strRemote_IP.
        ''' </summary>
        Private Sub Unlock_Server_Port(ByVal intPort_Number As Short, ByVal strRemote_IP As String)
            If (IS_Active_IP_Address(strRemote_IP) = True) Then
                If (IS_Running_Port(strRemote_IP, CStr(intPort_Number)) = True) Then
                    If (IS_Open_Port(GD.idxUser_Servers, intPort_Number) = False) Then
                        ' Open ports are kept as a list ending in "*". Adding port 22 to "21*80*"
                        ' gives "21*80*22*".
                        GD.User_Servers(GD.idxUser_Servers).strOpen_Ports += intPort_Number & "*"
                        Form_Operator.CMDPrompt("Exploit Script has successfully opened port " & intPort_Number)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Walks the target's non-directory, non-.eml files with the archive cursor. intQuantity
        ''' counts uninfected files still to pass, and intInfect_Limit counts already-infected ones
        ''' still allowed. The loop stops when either reaches zero, and the file under the cursor
        ''' then is the one infected.
        ''' </summary>
        Private Sub Launching_Virus(ByVal strVirus_Name As String, Optional ByVal strWANIP_Address As String = "", Optional ByVal blnVerify_Valid_Virus As Boolean = True)
            Dim intQuantity As Short = GD.RandomNumber.Generate(1, 100)
            Dim intInfect_Limit As Short = 30
            Dim tmpIndex As Short = GD.idxUser_File_Archive
            Dim Infect_Code As Short = GD.RandomNumber.Generate(10, 99)
            Dim blnEligible_Found As Boolean = False

            If strWANIP_Address = "" Then strWANIP_Address = GD.strCurrent_Host_WAN_IP
            ' With verification on, this search also sets idxUser_Virus, which the status,
            ' sequence and purpose lines below depend on.
            If blnVerify_Valid_Virus = True Then If Not GD.Search.db_User_Virus(strVirus_Name) Then Exit Sub
            If GD.Nav.db_User_File_Archive(strWANIP_Address) = True Then
                While intQuantity <> 0 And intInfect_Limit <> 0
                    If GD.Nav.db_User_File_Archive("ipnext") Then
                        If GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address = strWANIP_Address Then
                            If GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Type <> "[DIR]" And GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Type <> ".eml" Then
                                Dim NewSecurity_ID As String = ""
                                Dim NewControl_ID As String = ""
                                blnEligible_Found = True
                                If IS_Infected(NewSecurity_ID, NewControl_ID) = False Then intQuantity -= 1 Else intInfect_Limit -= 1
                            End If
                        End If
                    Else
                        ' At the end of the list the walk goes back to the first file for this
                        ' address. If no eligible file was seen in a full pass, the limit is
                        ' zeroed, so a server without eligible files cannot loop forever.
                        If blnEligible_Found = False Then intInfect_Limit = 0
                        GD.Nav.db_User_File_Archive(strWANIP_Address)
                    End If
                End While

                ' A remaining limit above zero means the loop ended because intQuantity reached
                ' zero. The file under the cursor is then infected.
                If intInfect_Limit > 0 Then
                    If blnVerify_Valid_Virus = True Then
                        GD.User_Virus(GD.idxUser_Virus).strStatus = "Active"
                        GD.Add.db_User_QUE(7, FutureTime(1, 0, 0))
                        ' The sequence is zero-padded to two digits before Inflate, so "Worm" with
                        ' sequence 3 becomes "Worm03" and with sequence 12 becomes "Worm12".
                        If GD.User_Virus(GD.idxUser_Virus).intCodeSequence < 10 Then
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = "infected:" & GD.Inflate.Inflate(GD.User_Virus(GD.idxUser_Virus).strName & "0" & GD.User_Virus(GD.idxUser_Virus).intCodeSequence, 20) & GD.Inflate.Inflate(Infect_Code, 3) & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data
                        Else
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = "infected:" & GD.Inflate.Inflate(GD.User_Virus(GD.idxUser_Virus).strName & GD.User_Virus(GD.idxUser_Virus).intCodeSequence, 20) & GD.Inflate.Inflate(Infect_Code, 3) & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data
                        End If
                        If GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "ipcallback" Then
                            GD.Add.db_User_File_Archive(strWANIP_Address, "callback", "ip", "", 0, 0, 0, "Get Local Date", False, , True, False, True)
                            If strWANIP_Address <> "" Then Generate_New_Email("IPCallback Notifier has infected the Box With Non-Static IP Address " & strWANIP_Address, "IPCallback Active", "Anonymous", 1)
                        ElseIf GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "iprenew" Then
                            GD.Add.db_User_File_Archive(strWANIP_Address, "renew", "ip", "", 0, 0, 0, "Get Local Date", False, 1, True, False, True)
                            QCheck.Perge(34, strWANIP_Address)
                            GD.Add.db_User_QUE(34, FutureTime(10, 0, 0), strWANIP_Address)
                        ElseIf GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "remote_hub" Then
                            GD.Add.db_User_File_Archive(strWANIP_Address, "hub", "remote_", "", 0, 0, 0, "Get Local Date", False, , True, False, True)
                        ElseIf GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "trace_alert" Then
                            GD.Add.db_User_File_Archive(strWANIP_Address, "_alert", "trace", "", 0, 0, 0, "Get Local Date", False, , True, False, True)
                        Else
                            ' Any other purpose queues an event whose ID is the lowercased purpose
                            ' joined to the two-digit infect code. Its delay is intWorkTime / 150
                            ' rounded, so a work time of 600 gives 4.
                            GD.Add.db_User_QUE(GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower & Infect_Code, FutureTime(CShort(GD.User_Virus(GD.idxUser_Virus).intWorkTime / 150), 0, 0), , strWANIP_Address)
                        End If
                    Else
                        ' An unverified launch never touches the virus record. It only writes the
                        ' given name and code into the file.
                        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = "infected:" & GD.Inflate.Inflate(strVirus_Name, 20) & GD.Inflate.Inflate(Infect_Code, 3) & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data
                    End If
                End If
            End If
            GD.idxUser_File_Archive = tmpIndex
        End Sub

        ''' <summary>
        ''' The first pass finds the first quarantine record on the server, calls
        ''' Replace_Linked_File_Data on it and keeps its index in tmpScan. The second pass runs
        ''' Scan_File over every file from the start, and both cursors are restored at the end.
        ''' </summary>
        Private Sub Antivirus_Scan(ByVal strWANIP_Address As String)
            Dim blnScanning_Complete As Boolean
            Dim tmpScan As Short
            Dim tmpIndex_Servers As Short = GD.idxUser_Servers
            Dim tmpIndex_File_Archive As Short = GD.idxUser_File_Archive
            If GD.Search.db_User_Servers(strWANIP_Address) Then
                If GD.Nav.db_User_File_Archive(strWANIP_Address) = True Then
                    Do
                        If IS_Quarantine_Record(GD.idxUser_File_Archive) = True Then
                            Replace_Linked_File_Data(-1, True)
                            tmpScan = GD.idxUser_File_Archive
                            blnScanning_Complete = True
                        End If
                    Loop Until blnScanning_Complete = True OrElse GD.Nav.db_User_File_Archive("ipnext") = False
                End If
                If GD.Nav.db_User_File_Archive(strWANIP_Address) = True Then
                    Do
                        ' If no quarantine record was found, tmpScan is reset to -1 before each
                        ' call. The flag is set once a call leaves tmpScan at anything other than
                        ' -1.
                        If blnScanning_Complete = False Then tmpScan = -1
                        Scan_File(strWANIP_Address, "", True, True, tmpScan, GD.idxUser_File_Archive)
                        If tmpScan <> -1 Then blnScanning_Complete = True
                    Loop Until GD.Nav.db_User_File_Archive("ipnext") = False
                End If
            End If
            GD.idxUser_Servers = tmpIndex_Servers
            GD.idxUser_File_Archive = tmpIndex_File_Archive
        End Sub

        ''' <summary>
        ''' Raises at most one alert: it does nothing once either alert flag is set, when admin
        ''' tracing is disabled, or when the address is not the current host. Two hard-coded
        ''' addresses are excluded.
        ''' </summary>
        Private Sub Alert_Admin(ByVal strWANIP_Address As String)
            Dim tmpIndex As Short = GD.idxUser_Servers

            If GD.blnHome_User_Alerted = False And GD.blnAdmin_Alerted = False And GD.blnNo_Admin_Trace = False And strWANIP_Address <> "20.155.48.10" Then
                If strWANIP_Address = GD.strCurrent_Host_WAN_IP Then
                    If GD.Search.db_User_Servers(GD.strCurrent_Host_WAN_IP) Then
                        If GD.User_Servers(GD.idxUser_Servers).blnIS_Server = True And strWANIP_Address <> "121.54.97.35" Then
                            If "20.155.48.10" <> GD.User_Servers(GD.idxUser_Servers).strWANIP_Address Then
                                GD.blnAdmin_Alerted = True
                                GD.User_Servers(GD.idxUser_Servers).intTimes_Hacked += 1
                                ' The extra value is (1 - benchmark/100) * 21 + 9. A benchmark of
                                ' 50 gives "19.5", 0 gives 30 and 100 gives 9.
                                GD.Add.db_User_QUE(14, FutureTime(1, 0, 0), strWANIP_Address, CStr((1 - (GD.User_Servers(GD.idxUser_Servers).intBenchmark / 100)) * 21 + 9))
                                ' Queues event 6 with a trace of "1000" and the server index.
                                ' These are the same two arguments Admin_Trace passes when it
                                ' re-queues event 6.
                                GD.Add.db_User_QUE(6, FutureTime(1, 0, 0), "1000", CStr(GD.idxUser_Servers))
                                If GD.Search.db_User_File_Archive("trace_alert", strWANIP_Address, True) = True Then GD.Add.db_User_QUE(0, FutureTime(1, 0, 0), "The Admin is on to you.", "ALERT")
                            End If
                        Else
                            GD.blnHome_User_Alerted = True
                            GD.User_Servers(GD.idxUser_Servers).intTimes_Hacked += 1
                            ' A machine that is not a server, or the excluded address, alerts the
                            ' home user instead and queues event 42 after a long first delay
                            ' argument.
                            GD.Add.db_User_QUE(42, FutureTime(30, 1, 0), GD.strCurrent_Host_WAN_IP)
                        End If
                    End If
                End If
            End If
            GD.idxUser_Servers = tmpIndex
        End Sub

        ''' <summary>
        ''' Lowers the trace by an amount driven by the server's strength and the routing chain. The
        ''' lowered trace is queued again on event 6 until it is no longer positive.
        ''' </summary>
        Private Sub Admin_Trace(ByVal intTrace As Short, ByVal Index As Short)
            Dim Max As Short = 29
            Dim Min As Short = 83
            Dim N_Increase As Short
            Dim intSecuredNodes As Short
            ' The tracking ease falls by one per call until it reaches 1. Zero or negative values
            ' snap back to 1.
            If GD.intAdmin_Tracking_Ease_Previous > 1 Then
                GD.intAdmin_Tracking_Ease_Previous -= 1
            ElseIf GD.intAdmin_Tracking_Ease_Previous <= 0 Then
                GD.intAdmin_Tracking_Ease_Previous = 1
            End If

            If intTrace > 0 Then
                idxRouting = 1
                ' Routing starts at index 1. Only nodes with a security level above 1 add their
                ' level to intSecuredNodes.
                Do Until idxRouting = strRouting_WANIP.GetLength(0)
                    If intRouting_Node_Security_Level(idxRouting) > 1 Then
                        intSecuredNodes += intRouting_Node_Security_Level(idxRouting)
                    End If
                    idxRouting += 1
                Loop

                ' Example: security 2, benchmark 10 and bandwidth 100 give 50 + 20 * 1 = 70.
                N_Increase = 50 + (GD.User_Servers(Index).intSecurity_Level * GD.User_Servers(Index).intBenchmark) * CInt(GD.User_Servers(Index).intBandwidth / 100)
                ' The divisor is ease * 240 / (hops * securedNodes). With 3 hops, 4 secured and
                ' ease 1, 70 / 20 = 3.5, which CInt rounds to 4.
                N_Increase = CInt(N_Increase / (GD.intAdmin_Tracking_Ease_Previous * ((1 / ((intRouting_HOPS * intSecuredNodes) / 60)) * 4)))
                ' This maps the value linearly onto a range from Max to Min: 0 gives 29 and 77
                ' gives 83. Continuing the example, 54 * 4 / 77 + 29 rounds to 32, so a trace of
                ' 1000 becomes 968.
                N_Increase = CInt(((Min - Max) * (N_Increase / 77)) + Max)
                intTrace -= N_Increase
                GD.Add.db_User_QUE(6, FutureTime(1, 0, 0), CStr(intTrace), CStr(Index))
            Else
                ' Once the trace is used up, the security-alert flag is set and event 42 is queued
                ' against the current host.
                GD.blnSecurity_Alerted = True
                GD.Add.db_User_QUE(42, FutureTime(30, 0, 0), GD.strCurrent_Host_WAN_IP)
            End If
        End Sub

    End Class
End Module
