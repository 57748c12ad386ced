Partial Module Kernel

#Region "Missions"
    ''' <summary>
    ''' Makes a User_Missions record from the Data_Missions template named strMission_Title or, when
    ''' the title is "", from the template at idxData_Mission, which must begin its chain (the later
    ''' links are made when the mission before them is completed). %SOURCE and %RIVAL in the funder
    ''' and target stand for the player's companies. The briefing names its sender as [EMAIL-NAME],
    ''' NAME being part of a person's name (NACE for Charles Nace), and the relation of its files as
    ''' [REL=NAME]; both are taken out of the text. A template text left empty is written from the
    ''' dialogs. Game missions are taken at once. Returns False when the mission could not be made,
    ''' and the callers then try again.
    ''' </summary>
    Public Function Generate_Static_Mission(ByVal strMission_Title As String, ByVal idxData_Mission As Short) As Boolean
        Dim MCFile_Tags(20), MCFile_Insertions(20), MCFile_Removals(20) As String
        Dim strFunded_By, strTarget_Company, strTarget_Server_WANIP, strAgent_Contact, strRelation, strBriefing, strOS As String
        Dim idxFunder As Short = -1, idxTarget As Short = -1, idxServer As Short = -1

        If strMission_Title <> "" Then
            If Search.db_Data_Missions(strMission_Title, False, True) = False Then Return False
            idxData_Mission = idxData_Missions
        ElseIf Static_Mission_Begins_Chain(idxData_Mission) = False Then
            Return False
        End If

        With Data_Missions(idxData_Mission)
            strFunded_By = Generate_Dialog.Remove_Dialog_Tags(.strFunded_By)
            strTarget_Company = Generate_Dialog.Remove_Dialog_Tags(.strTarget_Company)
            strTarget_Server_WANIP = .strTarget_Server_WANIP
            If Search.db_User_Companies(strFunded_By, False, True, True) Then idxFunder = idxUser_Companies
            If Search.db_User_Companies(strTarget_Company, False, True, True) Then
                idxTarget = idxUser_Companies
                ' With no server named, one of the target's working servers is chosen.
                If strTarget_Server_WANIP = "" AndAlso Retrieve_Random_Active_Server(idxTarget, strTarget_Server_WANIP) = False Then Return False
            End If
            If Search.db_User_Servers(strTarget_Server_WANIP, False) Then idxServer = idxUser_Servers : strOS = User_Servers(idxServer).strOS_Preset

            strBriefing = .strBriefing
            strAgent_Contact = Retrieve_Briefing_Identifier(strBriefing, "[EMAIL-")
            If strAgent_Contact <> "" Then
                If Nav.db_Data_People("first") = False Then Return False
                Do Until HAS_Embedded_Value.HAS_Embedded_Value(Data_People(idxData_People).strName, strAgent_Contact)
                    If Nav.db_Data_People("next") = False Then Return False
                Loop
                strAgent_Contact = Data_People(idxData_People).strName
            ElseIf idxFunder >= 0 Then
                strAgent_Contact = User_Companies(idxFunder).strAgent1
            End If
            strRelation = Retrieve_Briefing_Identifier(strBriefing, "[REL=")
            If strRelation = "" Then strRelation = strTarget_Company

            ' Load_MCFiles fills slots 1 to 20. The record and the dialogs read them from slot 0.
            Load_MCFiles(idxData_Mission, MCFile_Tags, MCFile_Insertions, MCFile_Removals, True)
            Array.Copy(MCFile_Tags, 1, MCFile_Tags, 0, 20)
            Array.Copy(MCFile_Insertions, 1, MCFile_Insertions, 0, 20)
            Array.Copy(MCFile_Removals, 1, MCFile_Removals, 0, 20)
            If idxServer >= 0 AndAlso Plant_MCFiles(strRelation, strTarget_Server_WANIP, strOS, MCFile_Tags) = False Then Return False

            ' Static missions have no level, so they are level 0.
            If strBriefing = "" Then
                strBriefing = Generate_Dialog.Briefing(idxFunder, idxTarget, idxServer, 0, .intMission_Deadline, MCFile_Tags, MCFile_Insertions, MCFile_Removals)
            Else
                strBriefing = Generate_Dialog.Remove_Dialog_Tags(strBriefing, MCFile_Tags, idxFunder, idxTarget, idxServer, .intMission_Deadline)
            End If

            If Add.db_User_Missions(.blnGame_Mission, 0, strFunded_By, strAgent_Contact, strTarget_Company, strTarget_Server_WANIP, .intFunder_Trust_Earned, .intTarget_Trust_Lost, .intTarget_Market_Loss, _
                .strMission_Title, .intMission_Payment, .intMission_Deadline, .intMin_Funder_Trust, .blnWhen_Server_Destroyed, .blnWhen_Server_Taken_Offline, .blnWhen_MCFiles_Dealt, .strContinued_Mission, .strRetaliation_Mission, strBriefing, _
                Mission_Text(.strBroadcast_Successfull, Generate_Dialog.Successfull_News(idxFunder, idxTarget, idxServer, 0), idxFunder, idxTarget, idxServer), _
                Mission_Text(.strBroadcast_Failure, Generate_Dialog.Unsuccessfull_News(idxTarget, idxServer), idxFunder, idxTarget, idxServer), _
                Mission_Text(.strEMail_Successfull, Generate_Dialog.Success_Email(idxFunder, idxTarget, idxServer, 0), idxFunder, idxTarget, idxServer), _
                Mission_Text(.strEMail_Failure, Generate_Dialog.Failure_Email(idxFunder, idxTarget, idxServer, 0), idxFunder, idxTarget, idxServer), _
                MCFile_Tags, MCFile_Insertions, MCFile_Removals) = False Then Return False

            ' Game missions are never offered on the street; the player has them at once.
            If .blnGame_Mission Then Return Take_Mission(idxUser_Missions)
        End With

        Return True
    End Function

    ''' <summary>
    ''' Makes one freelance mission for the street. strFunding_Company (or a company drawn at random)
    ''' hires through one of its agents against strTarget_Company (or a company drawn at random that
    ''' it is not friendly with), at a level of Missions_Configurations.Levels drawn at random. The
    ''' files of the level's task are chosen among the target's and put on one of its working
    ''' servers. Returns False when the draw cannot make a mission, and the callers then draw again.
    ''' </summary>
    Public Function Generate_Dynamic_Missions(ByVal strFunding_Company As String, ByVal strTarget_Company As String) As Boolean
        Dim Missions As New Missions_Configurations
        Dim MCFile_Tags(20), MCFile_Insertions(20), MCFile_Removals(20), Agents_IPS(2) As String
        Dim strAgent_Contact, strTarget_Server_WANIP, strTitle, strTag, strReplacer_Tag As String
        Dim idxFunder, idxTarget, idxServer, intLevel, intDeadline, intFiles, X As Short

        If strFunding_Company = "" Then
            If Nav.db_User_Companies(RandomNumber.Generate(0, intUser_Companies_Actual_Records - 1), True) = False Then Return False
        ElseIf Search.db_User_Companies(strFunding_Company, False, True, True) = False Then
            Return False
        End If
        idxFunder = idxUser_Companies
        strFunding_Company = User_Companies(idxFunder).strName

        If strTarget_Company = "" Then
            If Nav.db_User_Companies(RandomNumber.Generate(0, intUser_Companies_Actual_Records - 1), True) = False Then Return False
        ElseIf Search.db_User_Companies(strTarget_Company, False, True, True) = False Then
            Return False
        End If
        idxTarget = idxUser_Companies
        strTarget_Company = User_Companies(idxTarget).strName
        If idxTarget = idxFunder OrElse Retrieve_Affiliation(idxFunder, idxTarget) > 50 Then Return False

        ' Files the player takes are delivered to the agent's server, so all agents need theirs.
        If Retrieve_Agents_IPS(idxFunder, Agents_IPS) = False Then Return False
        With User_Companies(idxFunder)
            strAgent_Contact = Choose(RandomNumber.Generate(1, 3), .strAgent1, .strAgent2, .strAgent3)
        End With
        If Retrieve_Random_Active_Server(idxTarget, strTarget_Server_WANIP) = False OrElse Search.db_User_Servers(strTarget_Server_WANIP, False) = False Then Return False
        idxServer = idxUser_Servers

        intLevel = RandomNumber.Generate(1, 20)
        intDeadline = RandomNumber.Generate(2, 7)
        strTitle = Truncate.Truncate(strTarget_Company & ": " & Missions.Levels(intLevel).Name, 60)
        ' The title is the mission's key, so it must be new and fit the 60 columns it is saved in.
        If Search.db_User_Missions(strTitle, True, True, True) Then Return False

        With Missions.Levels(intLevel)
            ' The plural tasks (2, 4, 6 and 8) deal with two or three files.
            intFiles = 1
            If .Type1 Mod 2 = 0 And .Type1 <= 8 Then intFiles = RandomNumber.Generate(2, 3)
            For intFile As Short = 1 To intFiles
                Select Case .Type1
                    Case 1, 2 : strTag = Select_MCFile_To_Destroy(strTarget_Company)
                    Case 3, 4, 11 : strTag = Select_MCFile_To_Steal(strTarget_Company)
                    Case 7, 8 : If Select_MCFile_To_Replace(strTarget_Company, strTag, strReplacer_Tag) = False Then Return False
                    Case 9, 10 : Exit For
                    Case Else
                        ' No helper chooses files to modify (5 and 6), so these levels are drawn again.
                        Return False
                End Select
                If strTag = "" Then Return False
                ' A file drawn twice is dealt with once.
                If Array.IndexOf(MCFile_Tags, strTag) < 0 Then
                    MCFile_Tags(X) = strTag : X += 1
                    If .Type1 = 7 Or .Type1 = 8 Then MCFile_Tags(X) = strReplacer_Tag : X += 1
                End If
            Next
            If Plant_MCFiles(strTarget_Company, strTarget_Server_WANIP, User_Servers(idxServer).strOS_Preset, MCFile_Tags) = False Then Return False

            ' Trust and pay grow with the level; a new player (loyalty 50) can take levels 1 to 10.
            Return Add.db_User_Missions(False, intLevel, strFunding_Company, strAgent_Contact, strTarget_Company, strTarget_Server_WANIP, intLevel \ 4 + 1, intLevel \ 4 + 1, .Market_Loss, _
                strTitle, intLevel * RandomNumber.Generate(100, 200), intDeadline, 40 + intLevel, .Type1 = 9 Or .Type2 = 9, .Type1 = 10 Or .Type2 = 10, MCFile_Tags(0) <> "", "", "", _
                Generate_Dialog.Briefing(idxFunder, idxTarget, idxServer, intLevel, intDeadline, MCFile_Tags, MCFile_Insertions, MCFile_Removals), _
                Generate_Dialog.Successfull_News(idxFunder, idxTarget, idxServer, intLevel), Generate_Dialog.Unsuccessfull_News(idxTarget, idxServer), _
                Generate_Dialog.Success_Email(idxFunder, idxTarget, idxServer, intLevel), Generate_Dialog.Failure_Email(idxFunder, idxTarget, idxServer, intLevel), _
                MCFile_Tags, MCFile_Insertions, MCFile_Removals) AndAlso Add.db_User_QUE(3, FutureTime(0, 0, intDeadline), strTitle)
        End With
    End Function

    ''' <summary>
    ''' Takes a mission: marks it taken, queues its check every hour (36) and its evaluation at the
    ''' deadline (4), both keyed by title in Opt_Value1, and has the agent mail the briefing. Each
    ''' replacement file ("r" tag) the player must put on the target comes attached to a mail of
    ''' its own, since no server holds it.
    ''' </summary>
    Public Function Take_Mission(ByVal idxMission As Short) As Boolean
        Dim MCFile_Tags(20), MCFile_Insertions(20), MCFile_Removals(20) As String
        Dim strSender As String

        If Search.db_Data_People(User_Missions(idxMission).strAgent_Contact, False) Then strSender = Data_People(idxData_People).strEMail_Address
        With User_Missions(idxMission)
            .blnTaken_Mission = True
            Take_Mission = Add.db_User_QUE(36, FutureTime(0, 1, 0), .strMission_Title) AndAlso Add.db_User_QUE(4, FutureTime(0, 0, .intMission_Deadline), .strMission_Title) _
                AndAlso Generate_New_Email(.strBriefing, .strMission_Title, strSender)
        End With

        Load_MCFiles(idxMission, MCFile_Tags, MCFile_Insertions, MCFile_Removals)
        For X As Short = 1 To 20
            If Retrieve_MCFTag_Type(MCFile_Tags(X)) = "r" AndAlso Search.db_Data_MCFiles_Tags(MCFile_Tags(X), False, True) Then
                With Data_MCFiles(idxData_MCFiles)
                    Generate_New_Email(.strFile_Name, .strFile_Name, strSender, 7, True, .strFile_Name, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, .blnFile_System, .strFile_Data)
                End With
            End If
        Next
    End Function

    ''' <summary>
    ''' Puts a mission's files (slots 0 to 19) on the target: for each tag not there yet,
    ''' Generate_MCFiles brings in the files of strRelation in that tag's directory.
    ''' </summary>
    Private Function Plant_MCFiles(ByVal strRelation As String, ByVal strTarget_Server_WANIP As String, ByVal strOS As String, ByVal MCFile_Tags As Array) As Boolean
        ' A server's archive is made when it is first reached. Until then its start marker, which that
        ' would add, has to be there for the files planted now to be found on it by address. It is
        ' sorted in at once: with no file left to plant, nothing would sort the archive after it.
        Add.db_User_File_Archive(strTarget_Server_WANIP, "start", "!Archive", " ", 0, 0, 0, "Get Local Date", False, "", True, True, False)
        For X As Short = 0 To 19
            If MCFile_Tags(X) <> "" AndAlso Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), strTarget_Server_WANIP, False, True) = False _
                AndAlso Search.db_Data_MCFiles_Tags(MCFile_Tags(X), False, True) Then
                If Generate_MCFiles(strRelation, strTarget_Server_WANIP, strOS, Data_MCFiles(idxData_MCFiles).strFile_Directory, True) = False Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the value of the first identifier such as "[EMAIL-" ... "]" in strBriefing and takes
    ''' the identifier out of it, or "" when there is none.
    ''' </summary>
    Private Function Retrieve_Briefing_Identifier(ByRef strBriefing As String, ByVal strIdentifier As String) As String
        Dim intStart As Integer = InStr(strBriefing, strIdentifier)
        If intStart = 0 Then Return ""
        Dim intEnd As Integer = InStr(intStart, strBriefing, "]")
        Retrieve_Briefing_Identifier = Mid(strBriefing, intStart + Len(strIdentifier), intEnd - intStart - Len(strIdentifier))
        strBriefing = strBriefing.Remove(intStart - 1, intEnd - intStart + 1)
    End Function

    ''' <summary>
    ''' The template's text with its tags filled in, or the generated one when the template has none.
    ''' </summary>
    Private Function Mission_Text(ByVal strTemplate As String, ByVal strGenerated As String, ByVal idxFunder As Short, ByVal idxTarget As Short, ByVal idxServer As Short) As String
        If strTemplate = "" Then Return strGenerated
        Return Generate_Dialog.Remove_Dialog_Tags(strTemplate, idxFunder, idxTarget, idxServer)
    End Function
#End Region

    Partial Public Class Ques

        ''' <summary>
        ''' Code 3, due when a freelance mission's offer ends (Opt_Value1 is its title). The offer is
        ''' withdrawn if nobody took it, and a new freelance mission takes its place on the street.
        ''' </summary>
        Private Sub Inactive_Mission()
            If GD.Search.db_User_Missions(GD.User_QUE(GD.idxUser_QUE).strOpt_Value1, False, True, True) AndAlso GD.User_Missions(GD.idxUser_Missions).blnTaken_Mission = False Then
                GD.Delete.db_User_Missions(GD.idxUser_Missions)
            End If
            For intTry As Short = 1 To 100
                If Generate_Dynamic_Missions("", "") Then Exit For
            Next
            Form_Operator.Refresh_The_Street_Mission_Agents()
        End Sub

        ''' <summary>
        ''' Code 4, due at a taken mission's deadline (Opt_Value1 is its title): the mission is
        ''' decided as it stands.
        ''' </summary>
        Private Sub Evaluate_Mission()
            Dim strTitle As String = GD.User_QUE(GD.idxUser_QUE).strOpt_Value1
            If GD.Search.db_User_Missions(strTitle, False, True, True) Then
                Dim idxMission As Short = GD.idxUser_Missions
                Perge(CStr(36), strTitle)
                Mission_Outcome(idxMission, IS_Mission_Failed(idxMission) = False AndAlso IS_Mission_Complete(idxMission))
            End If
        End Sub

        ''' <summary>
        ''' Code 36, due every hour while a mission is taken (Opt_Value1 is its title). A mission that
        ''' has already failed or is complete is decided now, and its deadline evaluation dropped.
        ''' Otherwise the check comes again in an hour.
        ''' </summary>
        Private Sub Pre_Evaluate_Mission()
            Dim strTitle As String = GD.User_QUE(GD.idxUser_QUE).strOpt_Value1
            If GD.Search.db_User_Missions(strTitle, False, True, True) Then
                Dim idxMission As Short = GD.idxUser_Missions
                Dim blnFailed As Boolean = IS_Mission_Failed(idxMission)
                If blnFailed OrElse IS_Mission_Complete(idxMission) Then
                    Perge(CStr(4), strTitle)
                    Mission_Outcome(idxMission, blnFailed = False)
                Else
                    GD.Add.db_User_QUE(36, FutureTime(0, 1, 0), strTitle)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Settles a decided mission and removes it. Success pays intMission_Payment from the funder
        ''' into the player's finance, raises the funder's trust, lowers the target's trust and its
        ''' market capital by intTarget_Market_Loss percent, and makes strContinued_Mission. Failure
        ''' lowers the funder's trust by the same amount and makes strRetaliation_Mission. Either way
        ''' the agent mails the mission's success or failure text and the news carries its broadcast.
        ''' </summary>
        Private Sub Mission_Outcome(ByVal idxMission As Short, ByVal blnSuccessfull As Boolean)
            Dim Missions As New Missions_Configurations
            ' A copy, because the record is removed before the next mission is made.
            Dim Mission As sctUser_Missions = GD.User_Missions(idxMission)
            Dim strSender, strAccount_Number As String

            If GD.Search.db_Data_People(Mission.strAgent_Contact, False) Then
                strSender = GD.Data_People(GD.idxData_People).strEMail_Address
                strAccount_Number = GD.Data_People(GD.idxData_People).strAccount_Number
            End If
            GD.Delete.db_User_Missions(idxMission)

            If blnSuccessfull Then
                GD.Add.db_User_Finance("From", Mission.strFunded_By, strAccount_Number, Mission.intMission_Payment, LocalTime("td"))
                If GD.Search.db_User_Companies(Mission.strFunded_By, False, True, True) Then GD.User_Companies(GD.idxUser_Companies).intUser_Relationship += Mission.intFunder_Trust_Earned
                If GD.Search.db_User_Companies(Mission.strTarget_Company, False, True, True) Then
                    With GD.User_Companies(GD.idxUser_Companies)
                        .intUser_Relationship -= Mission.intTarget_Trust_Lost
                        .intAssets -= CShort(.intAssets / 100 * Mission.intTarget_Market_Loss)
                    End With
                End If
                Generate_New_Email(Mission.strEMail_Successfull, Missions.Mission_Completed_Email_Subject(), strSender, 30)
                If Mission.strBroadcast_Successfull <> "" Then GD.Add.db_User_News(Mission.strTarget_Company, "All", Mission.strBroadcast_Successfull, GD.RandomNumber.Generate(80, 200, 0))
                If Mission.strContinued_Mission <> "" Then Generate_Static_Mission(Mission.strContinued_Mission, -1)
            Else
                If GD.Search.db_User_Companies(Mission.strFunded_By, False, True, True) Then GD.User_Companies(GD.idxUser_Companies).intUser_Relationship -= Mission.intFunder_Trust_Earned
                Generate_New_Email(Mission.strEMail_Failure, Missions.Mission_Failed_Email_Subject(), strSender, 30)
                If Mission.strBroadcast_Failure <> "" Then GD.Add.db_User_News("Corporate Defenses Growing Strong", "All", Mission.strBroadcast_Failure, GD.RandomNumber.Generate(80, 200, 0))
                If Mission.strRetaliation_Mission <> "" Then Generate_Static_Mission(Mission.strRetaliation_Mission, -1)
            End If
            Form_Operator.Refresh_The_Street_Mission_Agents()
        End Sub

    End Class
End Module
