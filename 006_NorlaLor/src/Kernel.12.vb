' Game-kernel routines for the Ques class, all working on the shared GD tables through their
' current-index cursors, which GD.Search and GD.Nav calls move. Scan_File checks one archived file
' on one server for an infection, decides whether it gets quarantined from an antivirus floor and
' a random roll, and then may strip the infection or delete files tied to the virus's purpose.
' Check_Email_For_Identifiers finds the first bracketed tag in an email body and acts on it by
' queuing events, generating missions or files, writing finance records, or sending follow-up
' emails that carry further tags, so story steps chain from one email to the next.
' Identify_Bank_Server_Going_Offline queues entry 44 for a configured bank address when the queue
' has none. Because the cursors are global, several routines save them first and put them back
' when done.
Partial Module Kernel
  Partial Public Class Ques
#Region "Shared Subroutines"
    ''' <summary>
    ''' Scans the file at strFile_Path on the server strWANIP_Address. idxQuarantine is ByRef, so a
    ''' quarantine record found during the scan is returned to the caller for later calls. A
    ''' non-negative intUser_File_Archive_Index skips the file search and names the archive row
    ''' directly.
    ''' </summary>
    Private Sub Scan_File(ByVal strWANIP_Address As String, ByVal strFile_Path As String, Optional ByVal blnQuarantine_Infections As Boolean = True, Optional ByVal blnRemove_Infections As Boolean = True, Optional ByRef idxQuarantine As Int16 = -1, Optional ByVal intUser_File_Archive_Index As Int16 = -1)
      ' The server and archive cursors are saved here and restored at the end. Every early exit
      ' through the nested Ifs still leaves both cursors as the caller had them.
      Dim idxCurrent_Data_MCFiles As Int16 = GD.idxUser_Servers
      Dim idxCurrent_Data_ERRFiles As Int16 = GD.idxUser_File_Archive
      ' This is scratch storage, reused below to save the archive cursor around each
      ' purpose-specific search.
      Dim idxCurrent_User_Data_MCFiles As Int16 = GD.idxUser_File_Archive

      If GD.Search.db_User_Servers(strWANIP_Address, False) = True Then
        ' When no index is passed, the search places the archive cursor on the file, and the next
        ' line adopts that row as the scanned file.
        If intUser_File_Archive_Index > -1 OrElse GD.Search.db_User_File_Archive(strFile_Path, strWANIP_Address, False) = True Then
          If intUser_File_Archive_Index = -1 Then : intUser_File_Archive_Index = GD.idxUser_File_Archive : End If
          Dim blnInfected As Boolean : Dim blnQuarantined As Boolean
          Dim strVirus_Data As String : Dim strVirus_Key As String

          ' strVirus_Data and strVirus_Key are not set before this call and are read afterwards,
          ' so their values come from IS_Infected.
          If IS_Infected(strVirus_Data, strVirus_Key) = True Then
            If blnQuarantine_Infections = True Then
              ' The server's AV integrity, read as a percent, is scaled to a fraction; for
              ' example, 25 becomes 0.25.
              Dim sngVirus_Scan_Delegation_Percentage As Double = Retrieve_AVSystem_Integrity(strWANIP_Address) / 100
              Dim blnQuarantine_Archived As Boolean

              ' idxQuarantine works as follows: -1 searches this server's archive for a quarantine
              ' record, -2 means no quarantine archive, and any other value is taken as an
              ' existing quarantine row.
              If idxQuarantine = -1 Then
                If GD.Nav.db_User_File_Archive(strWANIP_Address, True) = True Then
                  ' The loop walks the server's archive records and stops at the first quarantine
                  ' record, or when "ipnext" reports no further record.
                  Do
                    If IS_Quarantine_Record(GD.idxUser_File_Archive) = True Then
                      Replace_Linked_File_Data(-1, True)
                      idxQuarantine = GD.idxUser_File_Archive
                      blnQuarantine_Archived = True
                    End If

                  Loop Until blnQuarantine_Archived = True OrElse GD.Nav.db_User_File_Archive("ipnext", True) = False
                End If
              ElseIf idxQuarantine = -2 Then
                blnQuarantine_Archived = False
              Else
                blnQuarantine_Archived = True
              End If

              With GD.User_Servers(GD.idxUser_Servers)
                ' Each antivirus has a floor on the delegation fraction. For example, integrity 25
                ' gives 0.25, and on AV3 that is raised to 0.5. An unmatched antivirus keeps the
                ' raw fraction.
                If .strAntivirus = GD.CFG.Antiviruses.AV1 Then
                  If sngVirus_Scan_Delegation_Percentage < 0.3 Then : sngVirus_Scan_Delegation_Percentage = 0.3 : End If
                ElseIf .strAntivirus = GD.CFG.Antiviruses.AV2 Then
                  If sngVirus_Scan_Delegation_Percentage < 0.4 Then : sngVirus_Scan_Delegation_Percentage = 0.4 : End If
                ElseIf .strAntivirus = GD.CFG.Antiviruses.AV3 Then
                  If sngVirus_Scan_Delegation_Percentage < 0.5 Then : sngVirus_Scan_Delegation_Percentage = 0.5 : End If
                ElseIf .strAntivirus = GD.CFG.Antiviruses.AV4 Then
                  If sngVirus_Scan_Delegation_Percentage < 0.6 Then : sngVirus_Scan_Delegation_Percentage = 0.6 : End If
                ElseIf .strAntivirus = GD.CFG.Antiviruses.AV5 Then
                  If sngVirus_Scan_Delegation_Percentage < 0.7 Then : sngVirus_Scan_Delegation_Percentage = 0.7 : End If
                End If
              End With

              ' The last two characters of strVirus_Data are dropped before the defense lookup.
              ' The string must be at least two characters long, since Mid rejects a negative
              ' length.
              Dim sngVirus_Defense As Double = Retrieve_Virus_Defense(Mid(strVirus_Data, 1, Len(strVirus_Data) - 2), GD.User_Servers(GD.idxUser_Servers).strAntivirus)

              ' A defense of 5 skips every quarantine path and marks the file infected, which
              ' later sends it to the plain 42 roll.
              If sngVirus_Defense = 5 Then
                blnInfected = True
              ElseIf sngVirus_Defense < GD.RandomNumber.Generate(0, sngVirus_Scan_Delegation_Percentage, 2) OrElse IS_Virus_Globally_Quarantined(strVirus_Data) = True OrElse IS_Virus_Remotely_Quarantined(idxQuarantine, strVirus_Data) = True Then
                ' blnQuarantined ends True whenever this branch is reached. Having a quarantine
                ' archive only decides whether the counters, the queue entry and the record append
                ' are also done.
                If blnQuarantine_Archived = True Then
                  With GD.User_Virus(GD.idxUser_Virus)
                    .intQuarantined += 1 : .strStatus = "Contained"
                  End With

                  GD.Add.db_User_QUE(7, FutureTime(1, 0, 0, False, False), "", "", "")

                  ' The test is for equality, so the virus is added to the global quarantine once,
                  ' when its count reaches exactly 10.
                  If GD.User_Virus(GD.idxUser_Virus).intQuarantined = 10 Then : Add_Virus_To_Global_Quarantine(strVirus_Data) : End If

                  ' Virus names build up in the quarantine record as a space-separated list.
                  ' idxQuarantine is a real row here, because archived is only True when one was
                  ' found or passed in.
                  GD.User_File_Archive(idxQuarantine).strFile_Data &= " " & strVirus_Data

                  blnQuarantined = True
                End If

                blnQuarantined = True
              End If
            End If

            ' Removal runs after quarantine. It uses blnInfected, set only by the defense-5 case,
            ' and blnQuarantined.
            If blnRemove_Infections = True Then
              If blnInfected = True Then
                ' A roll from 0 to 100 that comes out at 42 or less strips the infection key from
                ' the scanned file.
                If GD.RandomNumber.Generate(0, 100, 0) <= 42 Then
                  GD.User_File_Archive(intUser_File_Archive_Index).strFile_Data = Remove_Infection_Key(GD.User_File_Archive(intUser_File_Archive_Index).strFile_Data)
                End If
              ElseIf (blnQuarantine_Infections = True And blnQuarantined = True) Or blnQuarantine_Infections = False Then
                ' The lookup uses the same trimmed virus name as the defense lookup and positions
                ' GD.idxUser_Virus for the purpose checks.
                If GD.Search.db_User_Virus(Mid(strVirus_Data, 1, Len(strVirus_Data) - 2), False, True, True) = True Then
                  ' Each of the four named purposes deletes this server's archive file keyed by
                  ' that purpose. Before the search, the archive cursor is saved into the scratch
                  ' variable, and it is restored afterwards.
                  If GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "ipcallback" Then
                    idxCurrent_User_Data_MCFiles = GD.idxUser_File_Archive

                    If GD.Search.db_User_File_Archive("ipcallback", strWANIP_Address, False) = True Then
                      GD.Delete.db_User_File_Archive(GD.idxUser_File_Archive, True, True)
                    End If

                    GD.idxUser_File_Archive = idxCurrent_User_Data_MCFiles
                  ElseIf GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "iprenew" Then
                    idxCurrent_User_Data_MCFiles = GD.idxUser_File_Archive

                    If GD.Search.db_User_File_Archive("iprenew", strWANIP_Address, False) = True Then
                      GD.Delete.db_User_File_Archive(GD.idxUser_File_Archive, True, True)
                    End If

                    GD.idxUser_File_Archive = idxCurrent_User_Data_MCFiles
                  ElseIf GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "remote_hub" Then
                    idxCurrent_User_Data_MCFiles = GD.idxUser_File_Archive

                    If GD.Search.db_User_File_Archive("remote_hub", strWANIP_Address, False) = True Then
                      GD.Delete.db_User_File_Archive(GD.idxUser_File_Archive, True, True)
                    End If

                    GD.idxUser_File_Archive = idxCurrent_User_Data_MCFiles
                  ElseIf GD.User_Virus(GD.idxUser_Virus).strPurpose.ToLower = "trace_alert" Then
                    idxCurrent_User_Data_MCFiles = GD.idxUser_File_Archive

                    If GD.Search.db_User_File_Archive("trace_alert", strWANIP_Address, False) = True Then
                      GD.Delete.db_User_File_Archive(GD.idxUser_File_Archive, True, True)
                    End If

                    GD.idxUser_File_Archive = idxCurrent_User_Data_MCFiles
                  Else
                    ' Any other purpose goes to QCheck.Perge, keyed by the purpose text with the
                    ' virus key appended.
                    QCheck.Perge(GD.User_Virus(GD.idxUser_Virus).strPurpose & strVirus_Key, strWANIP_Address)
                  End If

                  ' A virus with a known record always has its key stripped once its purpose has
                  ' been handled.
                  GD.User_File_Archive(intUser_File_Archive_Index).strFile_Data = Remove_Infection_Key(GD.User_File_Archive(intUser_File_Archive_Index).strFile_Data)
                ElseIf GD.RandomNumber.Generate(0, 100, 0) <= 42 Then
                  GD.User_File_Archive(intUser_File_Archive_Index).strFile_Data = Remove_Infection_Key(GD.User_File_Archive(intUser_File_Archive_Index).strFile_Data)
                End If
              End If
            End If
          End If
        End If
      End If

      GD.idxUser_File_Archive = idxCurrent_Data_ERRFiles
      GD.idxUser_Servers = idxCurrent_Data_MCFiles
    End Sub
    ''' <summary>
    ''' Appends the virus name to the global record in the same space-separated form used for
    ''' per-server quarantine. Scan_File calls it when a virus's quarantine count reaches 10.
    ''' </summary>
    Private Sub Add_Virus_To_Global_Quarantine(ByVal strVirus_Name As String)
      Dim idxCurrent_File_Archive As Int16 = GD.idxUser_File_Archive

      ' Nothing is appended when the global quarantine record (directory "quarantine", name
      ' "global", on the player's PC) is absent. The archive cursor is restored either way.
      If GD.Search.db_User_File_Archive("quarantineglobal", "users", False) = True Then : GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data &= " " & strVirus_Name : End If

      GD.idxUser_File_Archive = idxCurrent_File_Archive
    End Sub
#End Region

#Region "Check_Email_For_Identifiers"
    ''' <summary>
    ''' Raises GD.intAdmin_Tracking_Ease only when strWANIP_Address is the current host. Past 5000
    ''' the value is pinned instead. For example, 4990 plus 30 gives 5020, and the next call sets
    ''' both the current and previous values to 5050.
    ''' </summary>
    Private Sub Increase_Tracking_Ease(ByVal strWANIP_Address As String, ByVal intIncrease As Int16)
      If GD.intAdmin_Tracking_Ease <= 5000S Then
        If GD.strCurrent_Host_WAN_IP = strWANIP_Address Then : GD.intAdmin_Tracking_Ease += intIncrease : End If
      Else
        GD.intAdmin_Tracking_Ease = 5050S
        GD.intAdmin_Tracking_Ease_Previous = 5050S
      End If
    End Sub
    ''' <summary>
    ''' Strips game identifiers, then handles only the first tag matched in the ElseIf order below.
    ''' The tag is removed from strData through ByRef, and most branches deliver the email with
    ''' Email(key, True). The result is True when a tag was handled and False for empty or untagged
    ''' text.
    ''' </summary>
    Private Function Check_Email_For_Identifiers(ByRef strData As String, ByVal strEmail_File_Key As String) As Boolean

      If strData <> "" Then
        'IDENTIFIER LIBRARY: Place new identifiers below
        strData = Remove_GAME_Identifiers(strData)

        ' Order matters: [WAIT TILL MORNING] is tested before the GENERATE tags. An email carrying
        ' both is therefore held by the wait branch first, and its generate tag stays in strData.
        If GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[FORCED_TO_PRISON]", True) = True Then
          GD.Add.db_User_QUE(40, FutureTime(30, 1, 0, False, False), "", "", "")

          strData = strData.Replace("[FORCED_TO_PRISON]", "")

          Email(strEmail_File_Key, True)
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[WAIT TILL MORNING]", True) = True Then
          If GD.User_Data(GD.idxUser_Data).strTimeAMPM = "AM" And GD.User_Data(GD.idxUser_Data).intTimeHour = 9 Then
            strData = strData.Replace("[WAIT TILL MORNING]", "")
            Email(strEmail_File_Key, True)
          ElseIf GD.Add.db_User_QUE(8, FutureTime(30, 0, 0, False, False), "", strEmail_File_Key, "") = False Then
            Form_Operator.Message_Prompt("Error Propogating " & strEmail_File_Key & " while waiting for morning.  Please e-mail a screenshot to support@gamehelp.example", False, 1, False, True)
            Email(strEmail_File_Key, True)
          End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE FOOTPRINTING]", True) = True Then
          strData = strData.Replace("[GENERATE FOOTPRINTING]", "")
          Email(strEmail_File_Key, True)

          ' When the static mission can't be made, an internal email whose body is the same tag is
          ' generated with delay 480, so handling that email here later tries again.
          If Generate_Static_Mission("Footprinting", -1) = False Then : Generate_New_Email("[GENERATE FOOTPRINTING]", "Linked Static Mission", "Internal-Email", 480, False, "", "", 0, 0, 0, False, "") : End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE RECONNAISSANCE]", True) = True Then
          strData = strData.Replace("[GENERATE RECONNAISSANCE]", "")
          Email(strEmail_File_Key, True)

          If Generate_Static_Mission("Reconnaissance", -1) = False Then : Generate_New_Email("[GENERATE RECONNAISSANCE]", "Linked Static Mission", "Internal-Email", 480, False, "", "", 0, 0, 0, False, "") : End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE RECONNAISSANCE TOMORROW]", True) = True Then
          strData = strData.Replace("[GENERATE RECONNAISSANCE TOMORROW]", "")
          Email(strEmail_File_Key, True)

          ' The follow-up briefing email carries [GENERATE RECONNAISSANCE][WAIT TILL MORNING]. Its
          ' delay is 120 at 9 AM and 15 otherwise. Each send is tried twice, and a prompt is shown
          ' only if both fail.
          If GD.User_Data(GD.idxUser_Data).strTimeAMPM = "AM" And GD.User_Data(GD.idxUser_Data).intTimeHour = 9 Then
            If Generate_New_Email("I'm just finishing typing up the new briefing.  I will send it over in a minutes.[GENERATE RECONNAISSANCE][WAIT TILL MORNING]", "Working Early", "vinni_volt@ionix.net", 120, False, "", "", 0, 0, 0, False, "") = False Then
              If Generate_New_Email("I'm just finishing up typing up the new briefing.  I will send it over in a minutes.[GENERATE RECONNAISSANCE][WAIT TILL MORNING]", "Working Early", "vinni_volt@ionix.net", 120, False, "", "", 0, 0, 0, False, "") = False Then
                Form_Operator.Message_Prompt("Error Generating Reconnaissance Mission Tomorrow. Please e-mail a screenshot to support@gamehelp.example", False, 1, False, True)
              End If
            End If
          ElseIf Generate_New_Email("I'm just finishing typing up the new briefing.  I will send it over in a minutes.[GENERATE RECONNAISSANCE][WAIT TILL MORNING]", "Working Early", "vinni_volt@ionix.net", 15, False, "", "", 0, 0, 0, False, "") = False Then
            If Generate_New_Email("I'm just finishing up typing up the new briefing.  I will send it over in a minutes.[GENERATE RECONNAISSANCE][WAIT TILL MORNING]", "Working Early", "vinni_volt@ionix.net", 15, False, "", "", 0, 0, 0, False, "") = False Then
              Form_Operator.Message_Prompt("Error Generating Reconnaissance Mission Tomorrow. Please e-mail a screenshot to support@gamehelp.example", False, 1, False, True)
            End If
          End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE FEEDBACK]", True) = True Then
          strData = strData.Replace("[GENERATE FEEDBACK]", "")

          ' Same retry-by-email scheme as Footprinting, with a different mission name.
          If Generate_Static_Mission("Feedback", -1) = False Then : Generate_New_Email("[GENERATE FEEDBACK]", "Linked Static Mission", "Internal-Email", 480, False, "", "", 0, 0, 0, False, "") : End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE FEEDBACK TOMORROW]", True) = True Then
          strData = strData.Replace("[GENERATE FEEDBACK TOMORROW]", "")
          Email(strEmail_File_Key, True)

          If GD.User_Data(GD.idxUser_Data).strTimeAMPM = "AM" And GD.User_Data(GD.idxUser_Data).intTimeHour = 9 Then
            ' Mirrors the reconnaissance-tomorrow branch, but the email body is only the two tags.
            If Generate_New_Email("[GENERATE FEEDBACK][WAIT TILL MORNING]", " ", "vinni_volt@ionix.net", 120, False, "", "", 0, 0, 0, False, "") = False Then
              If Generate_New_Email("[GENERATE FEEDBACK][WAIT TILL MORNING]", " ", "vinni_volt@ionix.net", 120, False, "", "", 0, 0, 0, False, "") = False Then
                Form_Operator.Message_Prompt("Error Generating Feedback Mission Tomorrow.  Please e-mail a screenshot to support@gamehelp.example", False, 1, False, True)
              End If
            End If
          ElseIf Generate_New_Email("[GENERATE FEEDBACK][WAIT TILL MORNING]", " ", "vinni_volt@ionix.net", 15, False, "", "", 0, 0, 0, False, "") = False Then
            If Generate_New_Email("[GENERATE FEEDBACK][WAIT TILL MORNING]", " ", "vinni_volt@ionix.net", 15, False, "", "", 0, 0, 0, False, "") = False Then
              Form_Operator.Message_Prompt("Error Generating Feedback Mission Tomorrow.  Please e-mail a screenshot to support@gamehelp.example", False, 1, False, True)
            End If
          End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE NUISANCES]", True) = True Then
          strData = strData.Replace("[GENERATE NUISANCES]", "")

          Email(strEmail_File_Key, True)

          ' If the Nuisances mission fails, a retry email is sent. The server returned by
          ' Retrieve_Naces_IP is also marked static and operable, when that server exists.
          If Generate_Static_Mission("Nuisances", -1) = False Then : Generate_New_Email("[GENERATE NUISANCES]", "Linked Static Mission", "Internal-Email", 480, False, "", "", 0, 0, 0, False, "") : If GD.Search.db_User_Servers(Retrieve_Naces_IP(), False) = True Then : GD.User_Servers(GD.idxUser_Servers).blnStatic_IP = True : GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = True : End If : End If
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[GENERATE FREEFORM]", True) = True Then
          ' The three lookups below move the server cursor. It is restored before the follow-up
          ' email is generated.
          Dim idxBefore As Int16 = GD.idxUser_Servers
          strData = strData.Replace("[GENERATE FREEFORM]", "")

          ' Each of the three blocks requires both the tagged data file and its target server.
          ' When either is missing, that block is skipped with no warning.
          If GD.Search.db_Data_MCFiles_Tags("79336", False, True) = True AndAlso GD.Search.db_User_Servers(Retrieve_Mordecais_IP(), False) = True Then

            GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = True
            ' AndAlso stops at the first success, so Generate_MCFiles runs one to three times. The
            ' warning appears only after three failures.
            If Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False AndAlso Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False AndAlso Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False Then
              Form_Operator.Message_Prompt("VERY IMPORTANT!!! Unable to Generate MCFile 79336", False, 1, False, True)
              If Form_Operator.Message_Prompt("Would you like to restart the game?  If you continue and save you WILL NOT be able to beat the game.", True, 2, True, True) = DialogResult.Yes Then
                Restart_Game()
              End If
            End If

          End If

          If GD.Search.db_Data_MCFiles_Tags("57124", False, True) = True AndAlso GD.Search.db_User_Servers(Retrieve_Naces_IP(), False) = True Then

            GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = True
            If Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False AndAlso Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False AndAlso Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False Then
              Form_Operator.Message_Prompt("VERY IMPORTANT!!! Unable to Generate MCFile 57124", False, 1, False, True)
              If Form_Operator.Message_Prompt("Would you like to restart the game?  If you continue and save you WILL NOT be able to beat the game.", True, 2, True, True) = DialogResult.Yes Then
                Restart_Game()
              End If
            End If
          End If

          If GD.Search.db_Data_MCFiles_Tags("34881", False, True) = True AndAlso GD.Search.db_User_Servers(Retrieve_IONIX_Backbone_IP(), False) = True Then
            GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable = True
            If Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False AndAlso Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False AndAlso Generate_MCFiles("misc", GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, GD.User_Servers(GD.idxUser_Servers).strOS_Preset, GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, True) = False Then
              Form_Operator.Message_Prompt("VERY IMPORTANT!!! Unable to Generate MCFile 34881", False, 1, False, True)
              If Form_Operator.Message_Prompt("Would you like to restart the game?  If you continue and save you WILL NOT be able to beat the game.", True, 2, True, True) = DialogResult.Yes Then
                Restart_Game()
              End If
            End If
          End If
          GD.idxUser_Servers = idxBefore

          ' The taunt email carries [CYBERFREAKS STEAL MONEY] with delay 850. When it is checked,
          ' it triggers the money-taking branch below.
          Generate_New_Email("You Jerk!\n\nWhy did you have to go and remove our account on that FTP server.  Who do you think you are?  You think you’re better than the CyBErFReaKS?  You’re clearly not that good; you didn’t even recognize the proxy relay we had setup.  How do you think we traced you so easily?  You probably didn’t even understand what we left behind in those log files.  NOOB, oh look here!  Is this your bank account number?  I think it is.  Don’t even think about messing with the CyBErFReaKS again or we’ll take you down fast.\n\nPwnage,\n~Untraceable[CYBERFREAKS STEAL MONEY]", "Pwnage", "cyberfreaks@cyberschooled.net", 850, False, "", "", 0, 0, 0, False, "")
          Email(strEmail_File_Key, True)
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[CYBERFREAKS STEAL MONEY]", True) = True Then
          strData = strData.Replace("[CYBERFREAKS STEAL MONEY]", "")

          ' Takes 150, or the whole balance when smaller. For example, a balance of 90 gives a
          ' record of 90, and a zero or negative balance writes no record.
          If GD.User_Data(GD.idxUser_Data).intBalance >= 150 Then
            GD.Add.db_User_Finance("To", "CyBErFReaKS", "06660", 150, LocalTime("td"))
          ElseIf GD.User_Data(GD.idxUser_Data).intBalance > 0 Then
            GD.Add.db_User_Finance("To", "CyBErFReaKS", "06660", GD.User_Data(GD.idxUser_Data).intBalance, LocalTime("td"))
          End If

          Email(strEmail_File_Key, True)
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[SECRETARY SENDS DEME INFO]", True) = True Then
          strData = strData.Replace("[SECRETARY SENDS DEME INFO]", "")

          ' Delay 7. The body ends with [VINCE SENDS DEME INFO][WAIT TILL MORNING], so the next
          ' story email is held until 9 AM by the earlier wait branch.
          Generate_New_Email("Hi %USER, this is Mr. Nace's Secretary.\n-\nApparently Mr. Nace was murdered during the night.  The rest of us here at %SOURCE are still very shaken up by this news because Charles Nace was a good man.  We will miss him.  I am sending this to you now because it was in his outbox.  \n\n\nSubject [The Truth Your’re Looking For]\nContents --------------------------V\n\n> %USER you have well proven yourself.  Apparently\n> there is nothing you can't do and I am truly \n> grateful for your services.  As I promised I will\n> give you the truth your looking for about Mordecai.\n> I believe it all started 3 years ago when I met\n> \DskO<yeA\n> !pPzPZ4¡dSTWnd:\n> QZwgvciis\n> S|*2<\n\nPCQ Active E-Mail Scanner has quarantined the (vtoli.wrm)[VINCE SENDS DEME INFO][WAIT TILL MORNING]", "Ionix Info", "cnace@daemon.net", 7, False, "", "", 0, 0, 0, False, "")

          Email(strEmail_File_Key, True)
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[VINCE SENDS DEME INFO]", True) = True Then
          strData = strData.Replace("[VINCE SENDS DEME INFO]", "")

          ' This email's [GENERATE FOOTPRINTING] tag starts the footprinting mission when the
          ' email is handled here.
          Generate_New_Email("Hey %USER,\nI heard about Nace getting wasted last night and I knew you were doing work for him so I just wanted to e-mail you and say I’m sorry.  If I can do anything don’t hesitate to ask.  If it’s any reconciliation, maybe you could assist my team out for a little while.  I can’t say there would be many benefits nor would I be able to pay you that much; however, it may be the right step away from your current situation.  I am going to send you a copy of the briefing to spark your interest.[GENERATE FOOTPRINTING]", "Hey " & GD.User_Data(GD.idxUser_Data).strName, "vinni_volt@ionix.net", 260, False, "", "", 0, 0, 0, False, "")

          Email(strEmail_File_Key, True)
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[CASH ADVANCE]", True) = True Then
          strData = strData.Replace("[CASH ADVANCE]", "")

          ' Writes a single incoming finance record of 500 each time the tag is handled.
          GD.Add.db_User_Finance("From", "Charles Nace", "83585", 500, LocalTime("td"))

          Email(strEmail_File_Key, True)
        ElseIf GD.HAS_Embedded_Value.HAS_Embedded_Value(strData, "[KILL USER]", True) = True Then
          strData = strData.Replace("[KILL USER]", "")
          ' Queues entry 41 at FutureTime(40, 0, 0).
          GD.Add.db_User_QUE(41, FutureTime(40, 0, 0, False, False), "", "", "")

          Email(strEmail_File_Key, True)
        Else
          'INVALID IDENTIFIER
          Return False
        End If

        ' Reached only after one tag branch ran. An untagged body returns False earlier instead.
        Return True
      End If

      Return False
    End Function
#End Region

#Region "Personal Database Commands"

    ''' <summary>
    ''' For each configured bank IP equal to strWANIP_Address, makes sure the queue holds an entry
    ''' with ID 44, adding one at FutureTime(10, 10, 0) if none is found. When the queue has no
    ''' first entry, the condition fails and nothing is added.
    ''' </summary>
    Private Function Identify_Bank_Server_Going_Offline(ByVal strWANIP_Address As String) As Object

      For idxBank As Int16 = 0 To GD.CFG.BankServer_IPS.GetLength(0) - 1
        If GD.CFG.BankServer_IPS(idxBank) = strWANIP_Address AndAlso GD.Nav.db_User_QUE("first", True) = True Then

          Dim blnSudden_Death_Located As Boolean
          Do
            ' IsNumeric is checked first, so non-numeric queue IDs are skipped before the
            ' comparison with 44.
            If IsNumeric(GD.User_QUE(GD.idxUser_QUE).strID) = True AndAlso GD.User_QUE(GD.idxUser_QUE).strID = 44 Then
              blnSudden_Death_Located = True
            End If
          Loop Until blnSudden_Death_Located = True OrElse GD.Nav.db_User_QUE("next", True) = False

          ' The earlier search means repeated calls for the same address don't add a second entry
          ' 44.
          If blnSudden_Death_Located = False Then : GD.Add.db_User_QUE(44, Kernel.FutureTime(10, 10, 0, False, False), "", "", "") : End If
        End If
      Next

    End Function
#End Region


  End Class
End Module
