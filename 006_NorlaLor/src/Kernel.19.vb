Partial Module Kernel

#Region "File Contents"
    ''' <summary>
    ''' Reads the infection header of the current archive record: "infected:" + virus name and code
    ''' sequence padded to 20 + infection code padded to 3 (Launching_Virus). Both come back trimmed.
    ''' </summary>
    Public Function IS_Infected(ByRef strVirus_Name As String, ByRef strInfect_Code As String) As Boolean
        Dim strData As String = User_File_Archive(idxUser_File_Archive).strFile_Data
        If Mid(strData, 1, Len("infected:")) <> "infected:" Then Return False
        strVirus_Name = Mid(strData, Len("infected:") + 1, 20).Trim
        strInfect_Code = Mid(strData, Len("infected:") + 21, 3).Trim
        Return True
    End Function

    ''' <summary>
    ''' A virus body (.vrs, .trj or .wrm) in the player's PCQ vault, by archive index.
    ''' </summary>
    Public Function IS_RawVirus(ByVal idxFile As Short) As Boolean
        With User_File_Archive(idxFile)
            Return .strIP_Address = User_PC(idxUser_PC).strIP AndAlso .strFile_Directory.ToLower = "c:\programs\pcq\vault\" _
                AndAlso (.strFile_Type = ".vrs" OrElse .strFile_Type = ".trj" OrElse .strFile_Type = ".wrm")
        End With
    End Function
    ''' <summary>
    ''' The same by full path on the player's PC. The archive cursor is kept.
    ''' </summary>
    Public Function IS_RawVirus(ByVal strFile_Path As String) As Boolean
        Dim idxOrigin As Short = idxUser_File_Archive
        If Search.db_User_File_Archive(strFile_Path, "users", False) Then IS_RawVirus = IS_RawVirus(idxUser_File_Archive)
        idxUser_File_Archive = idxOrigin
    End Function

    ''' <summary>
    ''' Data "extracttopcq:&lt;name&gt;&lt;ext&gt;" (the PCQ mails). With blnExtract the virus body goes
    ''' into the vault and the virus is marked Contained; the outcome is told by prompt, or on the
    ''' terminal when blnSilent.
    ''' </summary>
    Public Function IS_Virus_Self_Extractor(ByVal strFile_Data As String, Optional ByVal blnSilent As Boolean = True, Optional ByVal blnExtract As Boolean = False) As Boolean
        If Mid(strFile_Data, 1, Len("extracttopcq:")) <> "extracttopcq:" Then Return False
        If blnExtract Then
            Dim strFile_Name As String = Mid(strFile_Data, Len("extracttopcq:") + 1)
            Dim strMessage As String
            Dim idxOrigin As Short = idxUser_Virus
            If Not Authenticate_GSI_Program_Launcher("pcq") Then
                strMessage = "PCQ is required to extract " & strFile_Name & "."
            ElseIf Search.db_User_Virus(Mid(strFile_Name, 1, Len(strFile_Name) - 4)) Then
                Add.db_User_File_Archive("users", strFile_Name, "c:\programs\pcq\vault\", Mid(strFile_Name, Len(strFile_Name) - 3), _
                    User_Virus(idxUser_Virus).decSize, 0, 0, "Get Local Date", False, "", True, True, True)
                User_Virus(idxUser_Virus).strStatus = "Contained"
                strMessage = strFile_Name & " extracted to the PCQ vault."
            Else
                strMessage = strFile_Name & " could not be extracted."
            End If
            idxUser_Virus = idxOrigin
            If blnSilent Then Form_Operator.CMDPrompt(strMessage) Else Form_Operator.Message_Prompt(strMessage, False, 1, False, True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Exploit scripts hold "script:&lt;port&gt;" (e.g. "script:21"); the port is handed back.
    ''' </summary>
    Public Function IS_Script(ByVal strFile_Data As String, Optional ByRef strPort As String = "") As Boolean
        If Mid(strFile_Data, 1, Len("script:")) <> "script:" Then Return False
        strPort = Mid(strFile_Data, Len("script:") + 1).Trim
        Return True
    End Function

    ''' <summary>
    ''' An installed program's executable holds its relation (e.g. "pscan", "pcq") as data, the
    ''' same as its preset. With blnExecute it is launched when it passes
    ''' Authenticate_GSI_Program_Launcher: PCQ opens its window, the others run in the terminal.
    ''' </summary>
    Public Function IS_Program_Launcher(ByVal strFile_Data As String, Optional ByVal blnExecute As Boolean = False) As Boolean
        Dim idxOrigin As Short = idxData_File_Presets
        If strFile_Data <> "" AndAlso Nav.db_Data_File_Presets("first") Then
            Do
                With Data_File_Presets(idxData_File_Presets)
                    If .strFile_Data = strFile_Data AndAlso .strProgram_Relations.ToLower = strFile_Data.ToLower Then IS_Program_Launcher = True
                End With
            Loop Until IS_Program_Launcher OrElse Not Nav.db_Data_File_Presets("next")
        End If
        idxData_File_Presets = idxOrigin
        If IS_Program_Launcher AndAlso blnExecute AndAlso Authenticate_GSI_Program_Launcher(strFile_Data) Then
            If strFile_Data.ToLower = "pcq" Then Launch_PCQ(-1) Else Launch_Terminal()
        End If
    End Function

    ''' <summary>
    ''' Executables, libraries and system files are the ones a program cannot run without.
    ''' </summary>
    Public Function IS_File_Program_Critical(ByVal strFile_Type As String) As Boolean
        strFile_Type = strFile_Type.ToLower
        Return strFile_Type = ".exe" OrElse strFile_Type = ".dll" OrElse strFile_Type = ".sys"
    End Function

    ''' <summary>
    ''' A server's quarantine record holds "quarantine:" and the names quarantined, space separated.
    ''' </summary>
    Public Function IS_Quarantine_Record(ByVal idxFile As Short) As Boolean
        Return Mid(Replace_Linked_File_Data(idxFile, False), 1, Len("quarantine:")) = "quarantine:"
    End Function

    ''' <summary>
    ''' The player's global quarantine record (directory "quarantine", name "global") lists the name.
    ''' </summary>
    Public Function IS_Virus_Globally_Quarantined(ByVal strVirus_Name As String) As Boolean
        Dim idxOrigin As Short = idxUser_File_Archive
        If Search.db_User_File_Archive("quarantineglobal", "users", False) Then
            IS_Virus_Globally_Quarantined = Array.IndexOf(Split(User_File_Archive(idxUser_File_Archive).strFile_Data, " "), strVirus_Name) > -1
        End If
        idxUser_File_Archive = idxOrigin
    End Function

    ''' <summary>
    ''' The server's quarantine record at idxQuarantine lists the name. -1 and -2 (none) give False.
    ''' </summary>
    Public Function IS_Virus_Remotely_Quarantined(ByVal idxQuarantine As Short, ByVal strVirus_Name As String) As Boolean
        If idxQuarantine < 0 Then Return False
        Return Array.IndexOf(Split(Mid(Replace_Linked_File_Data(idxQuarantine, False), Len("quarantine:") + 1), " "), strVirus_Name) > -1
    End Function

    ''' <summary>
    ''' By index: the virus body is in the player's PCQ vault.
    ''' </summary>
    Public Function IS_Virus_In_PCQ_Vault(ByVal idxVirus As Short) As Boolean
        Return IS_RawVirus("c:\programs\pcq\vault\" & User_Virus(idxVirus).strName & Virus_Extension(User_Virus(idxVirus).strClass))
    End Function
    ''' <summary>
    ''' The same by name. The virus cursor is kept.
    ''' </summary>
    Public Function IS_Virus_In_PCQ_Vault(ByVal strVirus_Name As String) As Boolean
        Dim idxOrigin As Short = idxUser_Virus
        If Search.db_User_Virus(strVirus_Name) Then IS_Virus_In_PCQ_Vault = IS_Virus_In_PCQ_Vault(idxUser_Virus)
        idxUser_Virus = idxOrigin
    End Function

    ''' <summary>
    ''' The path is where a preset file of that relation lies under this OS: a literal directory, or
    ''' "(programs)\", "(system)\" or "(documents)\" mapped to the OS folders. An empty relation
    ''' stands for the OS itself.
    ''' </summary>
    Public Function IS_Preset_Derived(ByVal strFile_Path As String, ByVal strOS As String, ByVal strProgram_Relations As String) As Boolean
        Dim idxOrigin As Short = idxData_File_Presets
        If strProgram_Relations = "" Then strProgram_Relations = strOS
        If Nav.db_Data_File_Presets("first") Then
            Do
                With Data_File_Presets(idxData_File_Presets)
                    If .strProgram_Relations.ToLower = strProgram_Relations.ToLower _
                        AndAlso (Return_DIR_Formatting(.strFile_Directory, strOS) & .strFile_Name).ToLower = strFile_Path.ToLower Then IS_Preset_Derived = True
                End With
            Loop Until IS_Preset_Derived OrElse Not Nav.db_Data_File_Presets("next")
        End If
        idxData_File_Presets = idxOrigin
    End Function
#End Region

#Region "Network"
    ''' <summary>
    ''' A known server that is operable. idxUser_Servers is left on the server found.
    ''' </summary>
    Public Function IS_Active_IP_Address(ByVal strWANIP_Address As String) As Boolean
        Return Search.db_User_Servers(strWANIP_Address, False) AndAlso User_Servers(idxUser_Servers).blnSystem_Operable
    End Function

    ''' <summary>
    ''' The port is in the server's running ports ("21*80*"). idxUser_Servers is left on the server.
    ''' </summary>
    Public Function IS_Running_Port(ByVal strWANIP_Address As String, ByVal strPort As String) As Boolean
        If Not Search.db_User_Servers(strWANIP_Address, False) Then Return False
        Return Array.IndexOf(Split(User_Servers(idxUser_Servers).strRunning_Ports & "", "*"), CStr(strPort).Trim) > -1
    End Function

    ''' <summary>
    ''' The port is in the server's open ports ("21*80*"), opened by exploit scripts.
    ''' </summary>
    Public Function IS_Open_Port(ByVal idxServer As Short, ByVal strPort As String) As Boolean
        Return Array.IndexOf(Split(User_Servers(idxServer).strOpen_Ports & "", "*"), CStr(strPort).Trim) > -1
    End Function

    ''' <summary>
    ''' Sets the server's running ports to every Data_Ports port whose level is within its security
    ''' level. Without blnRegenerate a server that already runs ports keeps them.
    ''' </summary>
    Public Function Generate_User_Server_Ports(ByVal strWANIP_Address As String, Optional ByVal blnRegenerate As Boolean = False) As Boolean
        Dim idxOrigin As Short = idxData_Ports
        Dim strPorts As String = ""
        If Not Search.db_User_Servers(strWANIP_Address, False) Then Return False
        If blnRegenerate = False AndAlso User_Servers(idxUser_Servers).strRunning_Ports <> "" Then Return True
        If Nav.db_Data_Ports("first") Then
            Do
                If Data_Ports(idxData_Ports).intLevel <= User_Servers(idxUser_Servers).intSecurity_Level Then strPorts &= Data_Ports(idxData_Ports).intPort & "*"
            Loop While Nav.db_Data_Ports("next")
        End If
        idxData_Ports = idxOrigin
        User_Servers(idxUser_Servers).strRunning_Ports = strPorts
        Return True
    End Function

    ''' <summary>
    ''' The story servers of Data_Servers, which are never wiped.
    ''' </summary>
    Public Function IS_Game_Server(ByVal strWANIP_Address As String) As Boolean
        Return Search.db_Data_Servers(strWANIP_Address, True)
    End Function

    ''' <summary>
    ''' A server is destroyed when none of its preset files is left intact.
    ''' </summary>
    Public Function IS_Server_Destroyed(ByVal idxServer As Short) As Boolean
        Return Retrieve_Server_Integrity(User_Servers(idxServer).strWANIP_Address) <= 0
    End Function
#End Region

#Region "Text"
    ''' <summary>
    ''' Shows the tags of mails and documents as the player's name and companies
    ''' (Check_Email_For_Identifiers fills its mails with it).
    ''' </summary>
    Public Function Remove_GAME_Identifiers(ByVal strText As String) As String
        If strText = "" Then Return strText
        With User_Data(idxUser_Data)
            Return strText.Replace("%USER", .strName).Replace("%SOURCE", .strSOURCE_Company).Replace("%RIVAL", .strRIVAL_Company)
        End With
    End Function
    ''' <summary>
    ''' The inverse, before edited text is stored.
    ''' </summary>
    Public Function Return_GAME_Identifiers(ByVal strText As String) As String
        If strText = "" Then Return strText
        With User_Data(idxUser_Data)
            If .strName <> "" Then strText = strText.Replace(.strName, "%USER")
            If .strSOURCE_Company <> "" Then strText = strText.Replace(.strSOURCE_Company, "%SOURCE")
            If .strRIVAL_Company <> "" Then strText = strText.Replace(.strRIVAL_Company, "%RIVAL")
        End With
        Return strText
    End Function
#End Region

#Region "Launchers"
    ''' <summary>
    ''' The installed program of this relation (its executable holds the relation as data) is on the
    ''' player's PC and is neither encrypted, compressed nor infected. The archive cursor is kept.
    ''' </summary>
    Public Function Authenticate_GSI_Program_Launcher(ByVal strProgram_Relations As String) As Boolean
        Dim idxOrigin As Short = idxUser_File_Archive
        If Search.db_User_File_Archive_Data(strProgram_Relations, "users", False, True) Then
            With User_File_Archive(idxUser_File_Archive)
                Authenticate_GSI_Program_Launcher = .intEncrypted = 0 AndAlso .intCompressed = 0 AndAlso Not IS_Infected("", "")
            End With
        End If
        idxUser_File_Archive = idxOrigin
    End Function
    Public Function Authenticate_IXTADOR_Program_Launcher(ByVal strProgram_Relations As String) As Boolean
        Return Authenticate_GSI_Program_Launcher(strProgram_Relations)
    End Function
#End Region

    Partial Public Class Ques

        ''' <summary>
        ''' Set while Check runs, so a modal window opened by a handler (the clock keeps ticking
        ''' behind it) cannot fire the same entries a second time.
        ''' </summary>
        Private blnChecking As Boolean

        ''' <summary>
        ''' Each game minute: fires the entries whose time has come, each once, then deletes them.
        ''' The due entries are picked first, so entries that handlers add wait for a later minute;
        ''' an entry a handler has already removed (Perge) or replaced in its slot is skipped.
        ''' idxUser_QUE is on the entry while its handler runs.
        ''' </summary>
        Public Sub Check()
            If blnChecking Then Exit Sub
            blnChecking = True
            Dim strNow As String = LocalTime("td")
            Dim lngNow As Long = Time_Value(strNow)
            Dim idxDue As New List(Of Short), strKeys As New List(Of String)
            If Nav.db_User_QUE("first", True) Then
                Do
                    With User_QUE(idxUser_QUE)
                        If .strTime_Date = strNow OrElse (Time_Value(.strTime_Date) > -1 AndAlso Time_Value(.strTime_Date) <= lngNow) Then
                            idxDue.Add(idxUser_QUE) : strKeys.Add(Entry_Key(idxUser_QUE))
                        End If
                    End With
                Loop While Nav.db_User_QUE("next", True)
            End If
            Try
                For i As Integer = 0 To idxDue.Count - 1
                    Dim idx As Short = idxDue(i)
                    If User_QUE(idx).blnActive_Record AndAlso Entry_Key(idx) = strKeys(i) Then
                        idxUser_QUE = idx
                        With User_QUE(idx)
                            Fire(.strID, .strOpt_Value1, .strOpt_Value2, .strOpt_Value3)
                        End With
                        If User_QUE(idx).blnActive_Record AndAlso Entry_Key(idx) = strKeys(i) Then Delete.db_User_QUE(idx)
                    End If
                Next
            Finally
                blnChecking = False
            End Try
        End Sub

        Private Function Entry_Key(ByVal idx As Short) As String
            With User_QUE(idx)
                Return .strID & vbTab & .strTime_Date & vbTab & .strOpt_Value1 & vbTab & .strOpt_Value2 & vbTab & .strOpt_Value3
            End With
        End Function

        ''' <summary>
        ''' "h:mm AM m.dd.yy" (LocalTime("td"), 30-day months) in minutes, or -1 when it is not in
        ''' that form.
        ''' </summary>
        Private Function Time_Value(ByVal strTime_Date As String) As Long
            Try
                Dim strParts() As String = Split(Trim(strTime_Date), " ")
                Dim strClock() As String = Split(strParts(0), ":")
                Dim strDate() As String = Split(strParts(2), ".")
                Dim lngHour As Long = CLng(strClock(0)) Mod 12
                If strParts(1).ToUpper = "PM" Then lngHour += 12
                Return (((CLng(strDate(2)) * 12 + CLng(strDate(0)) - 1) * 30 + CLng(strDate(1)) - 1) * 24 + lngHour) * 60 + CLng(strClock(1))
            Catch
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Numeric IDs go to their handlers by the codes of sctQUE_Identifiers; any other ID is a
        ''' virus purpose and its infection code.
        ''' </summary>
        Private Sub Fire(ByVal strID As String, ByVal strValue1 As String, ByVal strValue2 As String, ByVal strValue3 As String)
            If Not IsNumeric(strID) Then Virus(strID, strValue1, strValue2) : Exit Sub
            Select Case CShort(strID)
                Case sctQUE_Identifiers.CMDPrompt : Form_Operator.CMDPrompt(strValue1, strValue2)
                Case sctQUE_Identifiers.Refresh_Dynamic_Streets
                    Form_Operator.Refresh_Window_The_Street()
                    Add.db_User_QUE(CStr(sctQUE_Identifiers.Refresh_Dynamic_Streets), FutureTime(CShort(RandomNumber.Generate(100, 200, 0)), 0, 0, False, False), "", "", "")
                Case sctQUE_Identifiers.Check_SS_Subscription
                    ' Polls the vendor mailbox; while the player is not subscribed the offer comes back.
                    Subscription()
                    If Retrieve_SS_Subscription_Status() = False Then Offer_SS_Subscription()
                Case sctQUE_Identifiers.Inactive_Mission : Inactive_Mission()
                Case sctQUE_Identifiers.Evaluate_Mission : Evaluate_Mission()
                Case sctQUE_Identifiers.Pre_Evaluate_Mission : Pre_Evaluate_Mission()
                Case sctQUE_Identifiers.Alert_Admin : Alert_Admin(strValue1)
                Case sctQUE_Identifiers.Admin_Trace : Admin_Trace(CShort(strValue1), CShort(strValue2))
                Case sctQUE_Identifiers.Refresh_Terminal : Form_Operator.Refresh_Terminal()
                Case sctQUE_Identifiers.Create_Email : Email(strValue2)
                Case sctQUE_Identifiers.Program_Login_Generator : Generator_Done("generator.exe", "Login Generator --> Username: " & strValue1)
                Case sctQUE_Identifiers.Program_Library_Generator : Generator_Done("library.exe", "Brute Force Dictionary --> Password: " & strValue2)
                Case sctQUE_Identifiers.Expire_Server : Server_Expired(strValue1)
                Case sctQUE_Identifiers.Check_Server_Integrity : Server_Integrity(strValue1)
                Case sctQUE_Identifiers.Antivirus_Passive_Scan : Antivirus_Scan(strValue1)
                Case sctQUE_Identifiers.Antivirus_Active_Scan : Antivirus_Active_Scan(strValue1, strValue2)
                Case sctQUE_Identifiers.Launch_Virus : Launching_Virus(strValue1)
                Case sctQUE_Identifiers.Launch_Exploit_Script : Unlock_Server_Port(CShort(strValue1), strValue2)
                Case sctQUE_Identifiers.CMD_Upload : Upload(strValue1, strValue2, strValue3)
                Case sctQUE_Identifiers.CMD_Download : Download(strValue1, strValue2)
                Case sctQUE_Identifiers.CMD_Copy : Copy(strValue1, strValue2)
                Case sctQUE_Identifiers.Program_IPScan
                    If Scan_Finished("ipscan", sctQUE_Identifiers.Program_IPScan, strValue1, strValue2) Then IP_Scanner()
                Case sctQUE_Identifiers.Program_PScan
                    If Scan_Finished("pscan", sctQUE_Identifiers.Program_PScan, strValue1, strValue2) Then Port_Scanner(strValue2)
                Case sctQUE_Identifiers.Program_Decrypt : Decrypt_Countdown(CShort(strValue1), strValue2)
                Case sctQUE_Identifiers.Program_Encrypt : Encrypt_Countdown(CShort(strValue1), strValue2)
                Case sctQUE_Identifiers.Program_Decompress : Decompress_Countdown(CShort(strValue1), strValue2)
                Case sctQUE_Identifiers.Program_Compress : Compress_Countdown(CShort(strValue1), strValue2)
                Case sctQUE_Identifiers.Collect_SS_Fees : SS_Fees_Due()
                Case sctQUE_Identifiers.Build_Virus : Ordered_Virus(strValue1)
                Case sctQUE_Identifiers.Recode_Virus : Recode_Virus(strValue1)
                Case sctQUE_Identifiers.Note_Alarm : Form_Operator.Message_Prompt("Note Alarm: " & strValue1.Replace(".nts", ""), False, 1, True, True)
                Case sctQUE_Identifiers.Collect_Loan_Ammount : Loan()
                Case sctQUE_Identifiers.Company_Affiliations_Scramble : Affiliation_Scramble()
                Case sctQUE_Identifiers.Refresh_Server_WANIP : Release_NonStatic_IP_Address(strValue1)
                Case sctQUE_Identifiers.Virus_Breakout : Breakout()
                Case sctQUE_Identifiers.Loose_Virus : Loose_Virus(strValue1)
                Case sctQUE_Identifiers.News_Broadcast
                    ' Add.db_User_News queues topic and paper joined by "~>", and the story second.
                    Dim strTopic_Paper() As String = Split(strValue1, "~>")
                    Add.db_User_News(strTopic_Paper(0), strTopic_Paper(1), strValue2)
                Case sctQUE_Identifiers.Force_User_To_Prison : Form_Operator.Launch_FBI_Arrest()
                Case sctQUE_Identifiers.User_IS_Being_Killed
                    Form_Operator.Launch_Arrest("During the night somebody broke into your apartment.  You were found dead the next morning.", 0)
                Case sctQUE_Identifiers.Auto_Disconnect_User
                    ' Only while the player is still on the host that raised the alarm.
                    If strValue1 = strCurrent_Host_WAN_IP AndAlso strValue1 <> User_PC(idxUser_PC).strIP Then Form_Operator.Auto_Disconnect(True)
                Case sctQUE_Identifiers.Bank_Servers_Going_Offline : Bank_Servers_Offline()
                Case sctQUE_Identifiers.Apocalypse_Begins
                    ' Every defense system aborted: the story ends (47); otherwise the world does.
                    If Evaluate_Apocalypse() Then
                        Add.db_User_QUE(CStr(sctQUE_Identifiers.End_Game), FutureTime(1, 0, 0, False, False), "", "", "")
                    Else
                        Dim frmApocalypse As New Apocalypse
                        frmApocalypse.Reload()
                    End If
                Case sctQUE_Identifiers.Delayed_Game_CRC_Verifier : Delayed_Game_CRC_Check()
                Case sctQUE_Identifiers.End_Game
                    Dim frmThe_End As New The_End
                    frmThe_End.Reload()
            End Select
        End Sub

        ''' <summary>
        ''' The generator's result is shown while its task still runs, and the task ends.
        ''' </summary>
        Private Sub Generator_Done(ByVal strTask_Name As String, ByVal strResult As String)
            If Retrieve_Task_Number(strTask_Name) = -1 Then Exit Sub
            Form_Operator.CMDPrompt(strResult, "FOUND")
            End_Proccess(strTask_Name, -1)
        End Sub

        ''' <summary>
        ''' Scans the server again while its admin is alerted and the player is on it; strInterval
        ''' is the minutes between scans (Alert_Admin).
        ''' </summary>
        Private Sub Antivirus_Active_Scan(ByVal strWANIP_Address As String, ByVal strInterval As String)
            Antivirus_Scan(strWANIP_Address)
            If blnAdmin_Alerted AndAlso strCurrent_Host_WAN_IP = strWANIP_Address Then
                Add.db_User_QUE(CStr(sctQUE_Identifiers.Antivirus_Active_Scan), FutureTime(CShort(strInterval), 0, 0, False, False), strWANIP_Address, strInterval, "")
            End If
        End Sub

        ''' <summary>
        ''' Takes one minute off a transfer; True when it has arrived.
        ''' </summary>
        Private Function Transfer_Arrived(ByRef strRemaining As String) As Boolean
            If CDbl(strRemaining) <= 1 Then Return True
            strRemaining = CStr(CShort(CDbl(strRemaining) - 1))
            Return False
        End Function

        Private Sub Upload(ByVal strFile_Path As String, ByVal strRemaining As String, ByVal strRemote_Directory As String)
            If Not Transfer_Arrived(strRemaining) Then
                Add.db_User_QUE(CStr(sctQUE_Identifiers.CMD_Upload), FutureTime(1, 0, 0, False, False), strFile_Path, strRemaining, strRemote_Directory)
                Exit Sub
            End If
            Dim idxOrigin As Short = idxUser_File_Archive
            ' The file goes to the host the player is still connected to.
            If strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP AndAlso Search.db_User_File_Archive(strFile_Path, "users", False) Then
                With User_File_Archive(idxUser_File_Archive)
                    Add.db_User_File_Archive(strCurrent_Host_WAN_IP, .strFile_Name, strRemote_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", False, .strFile_Data, True, True, True)
                End With
                Form_Operator.CMDPrompt("File Upload Complete : " & strRemote_Directory & Trim_Filename(strFile_Path), "DONE")
            Else
                Form_Operator.CMDPrompt("File Upload Failed : " & strFile_Path, "ERROR")
            End If
            idxUser_File_Archive = idxOrigin
        End Sub

        Private Sub Download(ByVal strFile_Path As String, ByVal strRemaining As String)
            If Not Transfer_Arrived(strRemaining) Then
                Add.db_User_QUE(CStr(sctQUE_Identifiers.CMD_Download), FutureTime(1, 0, 0, False, False), strFile_Path, strRemaining, "")
                Exit Sub
            End If
            Dim idxOrigin As Short = idxUser_File_Archive
            ' From the host the player is still connected to, to the same path on the PC.
            If strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP AndAlso Search.db_User_File_Archive(strFile_Path, strCurrent_Host_WAN_IP, False) Then
                With User_File_Archive(idxUser_File_Archive)
                    Add.db_User_File_Archive("users", .strFile_Name, .strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", False, .strFile_Data, True, True, True)
                End With
                Form_Operator.CMDPrompt("File Download Complete : " & strFile_Path, "DONE")
            Else
                Form_Operator.CMDPrompt("File Download Failed : " & strFile_Path, "ERROR")
            End If
            idxUser_File_Archive = idxOrigin
        End Sub

        ''' <summary>
        ''' strTimeline_Index holds the minutes left and the source's archive index, 10 characters
        ''' each (CMD_Copy_File).
        ''' </summary>
        Private Sub Copy(ByVal strTimeline_Index As String, ByVal strDestination_File_Path As String)
            Dim strRemaining As String = Mid(strTimeline_Index, 1, 10).Trim
            Dim idxSource As Short = CShort(Mid(strTimeline_Index, 11, 10).Trim)
            If Not Transfer_Arrived(strRemaining) Then
                Add.db_User_QUE(CStr(sctQUE_Identifiers.CMD_Copy), FutureTime(1, 0, 0, False, False), strRemaining.PadRight(10) & CStr(idxSource).PadRight(10), strDestination_File_Path, "")
                Exit Sub
            End If
            With User_File_Archive(idxSource)
                Add.db_User_File_Archive("users", Trim_Filename(strDestination_File_Path), Trim_Filepath(strDestination_File_Path), Trim_File_Extension(strDestination_File_Path), .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", False, .strFile_Data, True, True, True)
            End With
            Form_Operator.CMDPrompt("File Copy Complete : " & strDestination_File_Path, "DONE")
        End Sub

        ''' <summary>
        ''' One scan tick in the countdowns' steps (CPU% / 100 * benchmark / 20, at least 1). False
        ''' and requeued while work is left; False without requeue once the task was ended.
        ''' </summary>
        Private Function Scan_Finished(ByVal strTask_Name As String, ByVal intID As Short, ByVal strRemaining As String, ByVal strWANIP_Address As String) As Boolean
            Dim intTask As Short = Retrieve_Task_Number(strTask_Name)
            If intTask = -1 Then Return False
            Dim intStep As Short = CShort(Task_Manager(intTask).intCPU_Usage / 100 * User_PC(idxUser_PC).intBenchmark / 20)
            If intStep <= 0 Then intStep = 1
            Dim intRemaining As Short = CShort(CDbl(strRemaining) - intStep)
            If intRemaining <= 0 Then Return True
            Task_Manager(intTask).intETA_In_Minutes = CShort(intRemaining / intStep)
            Add.db_User_QUE(CStr(intID), FutureTime(1, 0, 0, False, False), CStr(intRemaining), strWANIP_Address, "")
            Return False
        End Function

        ''' <summary>
        ''' Lists the ports the server runs, each open or closed, then ends the port scanner.
        ''' </summary>
        Private Sub Port_Scanner(ByVal strWANIP_Address As String)
            Dim tmpIndex As Short = idxUser_Servers
            Dim idxPort As Short
            Add.db_User_QUE(CStr(sctQUE_Identifiers.CMDPrompt), FutureTime(1, 0, 0, False, False), "line", "", "")
            If IS_Active_IP_Address(strWANIP_Address) Then
                For Each strPort As String In Split(User_Servers(idxUser_Servers).strRunning_Ports & "", "*")
                    If strPort <> "" Then
                        idxPort = Retrieve_Port_Index(CShort(strPort))
                        Add.db_User_QUE(CStr(sctQUE_Identifiers.CMDPrompt), FutureTime(1, 0, 0, False, False), "Port: " & strPort & " " & If(idxPort > -1, Data_Ports(idxPort).strName.Trim, "") & _
                            If(IS_Open_Port(idxUser_Servers, strPort), " open", " closed"), "", "")
                    End If
                Next
            Else
                Add.db_User_QUE(CStr(sctQUE_Identifiers.CMDPrompt), FutureTime(1, 0, 0, False, False), "Remote Host Unreachable", "Error", "")
            End If
            Add.db_User_QUE(CStr(sctQUE_Identifiers.CMDPrompt), FutureTime(1, 0, 0, False, False), "line", "", "")
            Add.db_User_QUE(CStr(sctQUE_Identifiers.CMDPrompt), FutureTime(1, 0, 0, False, False), "Terminating Port Scanner", "EXIT", "")
            End_Proccess("pscan", -1)
            idxUser_Servers = tmpIndex
        End Sub

        ''' <summary>
        ''' Queued once (Identify_Bank_Server_Going_Offline) when a bank server drops: the news
        ''' reports the bank servers still offline.
        ''' </summary>
        Private Sub Bank_Servers_Offline()
            Dim tmpIndex As Short = idxUser_Servers
            Dim strOffline As String = ""
            For idxBank As Short = 0 To CShort(CFG.BankServer_IPS.GetLength(0) - 1)
                If Search.db_User_Servers(CFG.BankServer_IPS(idxBank), False) AndAlso User_Servers(idxUser_Servers).blnSystem_Operable = False Then strOffline &= " " & CFG.BankServer_IPS(idxBank)
            Next
            If strOffline <> "" Then Add.db_User_News("Bank Servers Going Offline", "All", "Bank servers have gone offline after an attack:" & strOffline)
            idxUser_Servers = tmpIndex
        End Sub

    End Class

End Module
