' Generates the simulated world's records: servers and their file archives, companies, weekly
' software releases, emails and the timed queue entries that drive them, all by filling shared
' record arrays through the Nav, Add, Search and Sort helpers. Nav and Add move shared cursor
' indexes such as idxUser_Servers, idxUser_QUE and idxUser_File_Archive, so some routines save and
' restore them to keep the caller's position. Generate_User_Servers is the broadest entry: it adds
' the static and named servers, then the dynamic ones with release entries, then the player's
' server (whose archive comes from Generate_Server_File_Archive), then one server per person.
' Generate_Server_File_Archive can call Generate_SS_Programs, which can in turn call
' Generate_New_Email. Unique tags and WAN addresses are made by drawing random values until a
' search finds no clash.
Partial Module Kernel

    Public QCheck As New Ques                                                                                         'Check Class (Examine Que Time Period)
    Private intRunning_Proccesses As Short                                                                            'Number Of Simultaneous Applications
    ''' <summary>
    ''' Declared with an upper bound of 40, so the array holds 41 entries, indices 0 to 40.
    ''' </summary>
    Public Task_Manager(40) As sctTask_Manager                                                                        'Store Task Manager Structure Indexes
    Public idxTask_Manager, intTask_Manager_Total_Records As Short                                                    'Containers For Task Manager Operations
    ''' <summary>
    ''' This array and the two below are declared with an upper bound of 50, so each holds indices 0
    ''' to 50.
    ''' </summary>
    Public strRouting_WANIP(50) As String                                                                             'Reserve Large String For Addresses Relaying Through
    Public intRouting_Node_Security_Level(50) As Short                                                               'Store List Of Security Firewall Levels For Existing Server 'Nodes'
    Public intRouting_Bandwidth(50) As Short                                                                          'Store List Of Security Firewall Bandwidth Levels For Server 'Nodes'
    Public idxRouting As Short                                                                                        'Store Index Of In Transit Nodes
    Public intConnection_Threads As Short                                                                             'Number Of Connections Going Out At Once
    Public intUser_Bandwidth As Short                                                                                 'Total Data Transfer Per Second
    Public intRouting_HOPS As Short                                                                                   'Number Of Database Searches Allowed During Each Session

    ''' <summary>
    ''' Builds a candidate from five RandomNumber.Generate(0, 9, 0) results joined as text, for
    ''' example "40712", and asks Search.db_Data_MCFiles_Tags whether it is taken; the first free
    ''' candidate is returned with a "[TAG]" prefix, for example "[TAG]40712".
    ''' </summary>
    Public Function Generate_MCFTag() As String

        Dim blnNot_Found, blnFound As Boolean
        Dim strMCFTag_Temp As String

        ' blnNot_Found is never set inside the loop, so the loop ends only through the Return on a
        ' free tag; a taken tag simply starts another draw.
        While blnNot_Found = False

            'Generate Unique Identification
            strMCFTag_Temp = CStr(RandomNumber.Generate(0, 9, 0)) + CStr(RandomNumber.Generate(0, 9, 0)) + CStr(RandomNumber.Generate(0, 9, 0)) + CStr(RandomNumber.Generate(0, 9, 0)) + CStr(RandomNumber.Generate(0, 9, 0))

            'Locate All Who Are Uploading At Same Time
            blnFound = Search.db_Data_MCFiles_Tags(strMCFTag_Temp, True, True)

            'Check Found Condition
            Select Case blnFound
                ' False from the search means no existing record carries this tag, so it is free
                ' to hand out.
                Case False : Return "[TAG]" & strMCFTag_Temp
            End Select
        End While

        'Return Failed Message
        Return Nothing

    End Function
    Private strRetrieve_File_Tags(20) As String
    Private blnMCFile_Was_Encrypted, blnMCFile_Was_Compressed As Boolean
    Private strFaulty_MCFile_Tag As String
    Private blnTarget_Server_Unoperable As Boolean
    Private strEvaluating_Agents_WANIP As String
    ''' <summary>
    ''' Archives this week's release and every earlier one at a fixed server address, and optionally
    ''' emails a list of only this week's releases; a preset counts when its strProgram_Relations
    ''' starts with "Week" and its fifth character is the week digit. A -1 from
    ''' Retrieve_SS_Subscription_Week is treated as week 0. Example with release day 3: "Week3" is
    ''' listed in the email and archived, "Week1" is archived only, and "Week5" is skipped.
    ''' </summary>
    Public Function Generate_SS_Programs(Optional ByVal blnGenerate_EMail As Boolean = False)

        Dim intTOMES_Release_Day As Short
        Dim strEMail_Message As String

        'Generate Weekday
        intTOMES_Release_Day = Retrieve_SS_Subscription_Week()

        'Verify Day
        If intTOMES_Release_Day = -1 Then intTOMES_Release_Day = 0

        'Add Email
        Add.db_User_QUE(11, FutureTime(1, 0, 0, False, False), "20.155.48.10", "", "")

        'Generate Email Message
        strEMail_Message = "\nSolid Software Solutions is proud to present this weeks latest releases.\n\n"

        'Locate First Data File Presets Record
        If Nav.db_Data_File_Presets("first") = True Then

            ' Nav "first" positions idxData_File_Presets on the first record and each "next"
            ' advances it, so every preset is visited once until "next" reports False.
            Do

                'Extract Relational Program Data From Data File Presets
                With Data_File_Presets(idxData_File_Presets)

                    'Verify Week Of Programs Released Even Weeks
                    If Mid(.strProgram_Relations, 1, 4) = "Week" Then
                        ' The fifth character is passed to CDbl, so a preset marked "Week" must
                        ' have a digit there or the conversion raises an error.
                        If CDbl(Mid(.strProgram_Relations, 5, 1)) = intTOMES_Release_Day Then
                            ' Each release in the email is a "<<< name >>>" heading followed by
                            ' its description, with "\n" markers between entries.
                            strEMail_Message = strEMail_Message & "<<< " & Retrieve_SS_Application_Name(.strFile_Name) & " >>>\n" & Retrieve_SS_Program_Description(.strFile_Name) & "\n\n"
                            Add.db_User_File_Archive("20.155.48.10", .strFile_Name, .strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", .blnFile_System, .strFile_Data, True, False, False)
                        ElseIf CDbl(Mid(.strProgram_Relations, 5, 1)) < intTOMES_Release_Day Then
                            ' Earlier weeks go into the archive without an email entry, so the
                            ' archive holds every release up to this week while the email names
                            ' only the newest.
                            Add.db_User_File_Archive("20.155.48.10", .strFile_Name, .strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", .blnFile_System, .strFile_Data, True, False, False)
                        End If
                    End If
                End With
            Loop Until Nav.db_Data_File_Presets("next") = False

            'Sort User File Archive
            Sort.db_User_File_Archive()

        End If

        'Add Email
        If blnGenerate_EMail = True Then Generate_New_Email(strEMail_Message, "New Solid Software", "admin@solidsoftware.com", 1, False, "", "", 0, 0, 0, False, "")

    End Function
    Public Function Generate_WANIP_Address() As String

        Dim blnWANIP_Unique As Boolean
        Dim idxUser_Servers_Stop As Short
        Dim strGenerated_WANIP As String

        'Store Current Index
        idxUser_Servers_Stop = idxUser_Servers

        'Default Found Address
        strGenerated_WANIP = ""

        ' The flag starts True for each new draw and the full scan below clears it on any match,
        ' so the loop repeats only after a pass that found a clash.
        While blnWANIP_Unique = False

            'Genrate WANIP Address
            strGenerated_WANIP = CStr(RandomNumber.Generate(0, 254, 0)) + "." + CStr(RandomNumber.Generate(0, 254, 0)) + "." + CStr(RandomNumber.Generate(0, 254, 0)) + "." + CStr(RandomNumber.Generate(0, 254, 0))

            'Default
            blnWANIP_Unique = True

            'Verify
            If Nav.db_User_Servers("first", True) = True Then
                Do
                    ' A match does not stop the scan; the remaining records are still visited, but
                    ' the flag stays False and forces a new draw.
                    If User_Servers(idxUser_Servers).strWANIP_Address = strGenerated_WANIP Then blnWANIP_Unique = False
                Loop Until Nav.db_User_Servers("next", True) = False
            End If

        End While

        'Reset
        idxUser_Servers = idxUser_Servers_Stop

        'Return Address
        Return strGenerated_WANIP

    End Function
    Public Function Generate_LANIP_Address(ByVal strWANIP_Address As String) As String

        Dim blnLANIP_Unique As Boolean
        Dim idxStart, idxStop As Short

        'Locate Start Position For Generate Address
        idxStop = Len(strWANIP_Address)

        'Default Found Address
        Generate_LANIP_Address = ""

        If strWANIP_Address <> "" Then

            'Locate Decimal Seperator
            While blnLANIP_Unique = False
                ' The scan runs backward from the last character and has no stop other than
                ' finding a dot, so a non-empty address is expected to contain one.
                If Mid(strWANIP_Address, idxStop, 1) = "." Then
                    idxStart = 1
                    ' Mid from position 1 with length idxStop copies everything through the dot
                    ' itself.
                    Generate_LANIP_Address = Mid(strWANIP_Address, idxStart, idxStop) & RandomNumber.Generate(0, 254, 0)
                    blnLANIP_Unique = True
                End If
                idxStop = idxStop - 1
            End While

            'Return Address
            Return Generate_LANIP_Address

        Else

            'Return Nothing
            Return ""

        End If

    End Function
    ''' <summary>
    ''' Passes three random values (1 to 55, 1 to 22 and 3 to 7) to FutureTime to get a scattered
    ''' future time; Generate_User_Servers and Generate_Players_Server use it as the time of their
    ''' type-34 queue entries.
    ''' </summary>
    Public Function Generate_IP_Release_Date() As String

        Dim strFuture_Release_Date As String

        'Generate Date
        strFuture_Release_Date = FutureTime(RandomNumber.Generate(1, 55, 0), RandomNumber.Generate(1, 22, 0), RandomNumber.Generate(3, 7, 0), False, False)

        'Return
        Return strFuture_Release_Date

    End Function
    ''' <summary>
    ''' Builds a server's file archive once and schedules queue entries for it; returns False only
    ''' when no server has the given address and True otherwise. "PastTime" and "1 Week" are
    ''' sentinels replaced with PastTime(0, False, True) and FutureTime(0, 0, 7, ...), and an empty
    ''' expiration string suppresses the type-11 and type-13 entries.
    ''' </summary>
    Public Function Generate_Server_File_Archive(ByVal strIP_Address As String, Optional ByVal strOS_Creation_Date As String = "PastTime", Optional ByVal strExpiration_Date As String = "1 Week") As Boolean

        Dim blnSuccessful As Boolean
        Dim strAntivirus_Type As String

        'Default
        blnSuccessful = True

        'Set Default Value Start Date To Creation Date
        If strOS_Creation_Date = "PastTime" Then strOS_Creation_Date = PastTime(0, False, True)

        'Locate Expiration Time For Que
        If strExpiration_Date = "1 Week" Then strExpiration_Date = FutureTime(0, 0, 7, False, False)

        'Locate Server Record
        If Search.db_User_Servers(strIP_Address, False) = True Then

            'Re-Verify
            With User_Servers(idxUser_Servers)

                ' An inoperable server, like one whose archive already exists, leaves
                ' blnSuccessful True and only receives the later type-12 entry.
                If .blnSystem_Operable = True Then

                    'Check Archive
                    If .blnArchive_Created = False Then

                        'Add Default 'Folder' To Archive (To Ensure Folder Creation)
                        Add.db_User_File_Archive(.strWANIP_Address, "start", "!Archive", " ", 0, 0, 0, "Get Local Date", False, "", True, False, False)

                        'Generate New Default File Archive
                        If .strWANIP_Address = User_PC(idxUser_PC).strIP Then Generate_Files_From_Preset_Relation("user", .strOS_Preset, strOS_Creation_Date, "users", False)

                        'Generate Special Software Library In Servers Archive Based On Year
                        If .strOS_Preset = "SS" Then Generate_SS_Programs(False)

                        'Generate Operating System Files
                        Generate_Files_From_Preset_Relation(.strOS_Preset, .strOS_Preset, strOS_Creation_Date, strIP_Address, False)

                        'Generate Antivirus Files
                        strAntivirus_Type = Mid(.strAntivirus, 1, 3)
                        ' The check takes the first three characters and ignores case, so any
                        ' antivirus beginning "PCQ", such as the player's "PCQ 1.0", gets no
                        ' antivirus files.
                        If strAntivirus_Type <> "" AndAlso strAntivirus_Type.ToLower <> "pcq" Then

                            'Generate Program Files
                            Generate_Files_From_Preset_Relation(.strAntivirus, .strOS_Preset, strOS_Creation_Date, strIP_Address, False)

                        End If

                        'Auto Install Programs On Server
                        For Index As Short = 0 To CFG.Preset_Programs.GetLength(0) - 1

                            'Check Installed
                            If .Installed_Programs(Index) = True Then

                                'Generate Program Files
                                Generate_Files_From_Preset_Relation(CFG.Preset_Programs(Index).Preset_Relation, .strOS_Preset, strOS_Creation_Date, strIP_Address, False)

                            End If
                        Next

                        'Set Archive Created
                        .blnArchive_Created = True

                        ' blnSuccessful ends False exactly when this call built the archive; it
                        ' picks the queue branches below rather than reporting an error.
                        blnSuccessful = False

                    End If

                End If

            End With

        Else

            'Return
            Return False

        End If

        'Generate OBJQUE
        If blnSuccessful = False And strExpiration_Date <> "" Then

            'Perge Que Record
            QCheck.Perge(11, strIP_Address)

            'Add Que Record
            Add.db_User_QUE(11, strExpiration_Date, strIP_Address, "", "")

        End If

        'Generate Intrusion Detection System
        If blnSuccessful = False And strExpiration_Date <> "" Then

            'Add Intrusion Detection
            Add.db_User_QUE(13, FutureTime(0, 3, 0, False, False), strIP_Address, "", "")

            'Add Next Stage Complete
            QCheck.Perge(12, strIP_Address)
            ' The type-12 delay here is FutureTime(2, 3, 0, ...), while an existing or inoperable
            ' archive gets FutureTime(32, 0, 0, ...) on the other branch.
            Add.db_User_QUE(12, FutureTime(2, 3, 0, False, False), strIP_Address, "", "")

        ElseIf blnSuccessful = True Then

            'Add Next Stage Complete
            QCheck.Perge(12, strIP_Address)
            Add.db_User_QUE(12, FutureTime(32, 0, 0, False, False), strIP_Address, "", "")

        End If

        'Sort File Archive
        Sort.db_User_File_Archive()

        'Evaluated All Files In Archive
        Return True

    End Function
    ''' <summary>
    ''' Queues a type-8 entry keyed by sender, a random code from 100 to 999 and the subject, then
    ''' stores the message as an ".eml" file named by code and subject in the sender's directory,
    ''' plus an optional attachment filed under a directory named by code and subject. Example:
    ''' sender "admin", code 482, subject "Hi" gives queue data "admin482Hi", header file "482Hi"
    ''' and attachment directory "482Hi". Returns False if any step fails, and always restores the
    ''' saved idxUser_QUE and idxUser_File_Archive.
    ''' </summary>
    Public Function Generate_New_Email(ByVal strEmail_Message As String, ByVal strSubject As String, ByVal strSender As String, Optional ByVal intDelivery_Time_Offset As Short = 7, Optional ByVal blnAdd_Attachment As Boolean = False, Optional ByVal strFile_Name As String = "", Optional ByVal strFile_Type As String = "", Optional ByVal intFile_Size As Short = 0, Optional ByVal intEncryption As Short = 0, Optional ByVal intCompressed As Short = 0, Optional ByVal blnFile_System As Boolean = False, Optional ByVal strFile_Data As String = "") As Boolean

        Dim intQUE_Store, intArchive_Store As Short
        Dim blnSuccessful As Boolean
        Dim strTransaction_Date, strTransaction_Date_Archive, strEmail_Code As String

        'Store Index
        intQUE_Store = idxUser_QUE
        ' Add moves these shared cursors, so both are saved here and restored before returning
        ' whatever the outcome.
        intArchive_Store = idxUser_File_Archive

        'Generate Email Code
        strEmail_Code = RandomNumber.Generate(100, 999, 0)

        'Default Successful Action
        blnSuccessful = True

        'Trim Spaces On Subject
        If strSubject <> "" Then strSubject = Trim(strSubject)

        'Trim Spaces On Sender
        If strSender <> "" Then strSender = Trim(strSender)

        'Compile Email Text
        strEmail_Message = Multiline_Converter.Converter(strEmail_Message, True, False)

        'Generate Delivery Time
        strTransaction_Date = FutureTime(intDelivery_Time_Offset, 0, 0, False, False)
        ' Both times use the same delivery offset and differ only in FutureTime's last flag: one
        ' for the queue entry, one for the archive date.
        strTransaction_Date_Archive = FutureTime(intDelivery_Time_Offset, 0, 0, False, True)

        'Add E-Mail OBJQUE
        If Add.db_User_QUE(8, strTransaction_Date, "", strSender & strEmail_Code & strSubject, "") = True Then

            'Add Email Header
            If Add.db_User_File_Archive("users", strEmail_Code & strSubject, strSender, ".eml", 3, 0, 0, strTransaction_Date_Archive, True, strEmail_Message, True, False, True) = True Then

                'Add Attachment
                If blnAdd_Attachment = True Then
                    If Add.db_User_File_Archive("users", strFile_Name, strEmail_Code & strSubject, strFile_Type, intFile_Size, intEncryption, intCompressed, strTransaction_Date_Archive, blnFile_System, strFile_Data, True, False, True) = False Then

                        'Remove E-Mail
                        QCheck.Perge(8, strEmail_Code & strSubject)

                        'Default Action
                        blnSuccessful = False

                    End If
                End If
            Else

                'Remove E-Mail
                QCheck.Perge(8, strEmail_Code & strSubject)

                'Default Action
                blnSuccessful = False

            End If
        Else

            'Default Action
            blnSuccessful = False

        End If

        'Restore Index
        idxUser_QUE = intQUE_Store
        idxUser_File_Archive = intArchive_Store

        'Return Action
        Return blnSuccessful

    End Function
    ''' <summary>
    ''' Fills User_Servers in four passes: static and named network servers, every non-static data
    ''' server with a type-34 release entry, the player's own server, and one randomly configured
    ''' server per person. A failed Add stops its pass; returns True only if every tracked Add
    ''' succeeded.
    ''' </summary>
    Public Function Generate_User_Servers() As Boolean

        Dim intRanked_Routing_Speed, intRanked_OS, intRouting_Security_Level, intRanked_Firewall_Level, idxInstallations As Short
        Dim strAntivirus, strOS_Preset As String
        Dim blnInstalled_Programs(), blnSuccessful As Boolean

        'Default Successful Connection
        blnSuccessful = True

        'Add Default Local Host Connection (NON-MDN)
        If Nav.db_Data_Servers("first") = True Then
            Do
                With Data_Servers(idxData_Servers)
                    ' This pass takes any server that has a static IP or has one of the listed
                    ' network names.
                    If .blnStatic_IP = True Or .strName = "US Central Defense Network" Or .strName = "UK Central Defense Network" Or .strName = "Germany Central Defense Net" Or .strName = "France Central Defense Network" Or .strName = "Russia Central Defense Network" Or .strName = "T3 Ionix Backbone" Or .strName = "Ionix Main" Then
                        If .strWANIP_Address = "121.54.97.35" Then
                            If Add.db_User_Servers(idxData_Servers) = False Then blnSuccessful = False
                        Else
                            If Add.db_User_Servers(idxData_Servers) = False Then blnSuccessful = False
                        End If
                    End If
                End With
            Loop While blnSuccessful = True AndAlso Nav.db_Data_Servers("next") = True
            ' Exit Function returns the Boolean default, False, so a failure in the first pass
            ' skips every later pass.
            If blnSuccessful = False Then Exit Function
        End If

        'Add All DND Servers To Account
        If Nav.db_Data_Servers("first") = True Then
            Do
                With Data_Servers(idxData_Servers)
                    If .blnStatic_IP = False Then

                        'Add Servers
                        If Add.db_User_Servers(idxData_Servers) = False Then blnSuccessful = False

                        'Add OBJQUE
                        If Add.db_User_QUE(34, Generate_IP_Release_Date(), User_Servers(idxUser_Servers).strWANIP_Address, "", "") = False Then blnSuccessful = False

                    End If
                End With

            'Loop
            Loop While blnSuccessful = True AndAlso Nav.db_Data_Servers("next") = True

        End If

        'Add Players Server
        Generate_Players_Server()

        'Add Personalized Server To Account
        If Nav.db_Data_People("first") = True Then
            Do
                'Generate Routing Speed
                If RandomNumber.Generate(0, 100, 2) <= 25 Then
                    intRanked_Routing_Speed = 2
                Else
                    intRanked_Routing_Speed = 1
                End If

                'Generate Firewall Level (1 - Low)
                intRanked_Firewall_Level = RandomNumber.Generate(3, 50, 2)
                If intRanked_Firewall_Level >= 35 And RandomNumber.Generate(0, 100, 2) > 50 Then intRanked_Firewall_Level = RandomNumber.Generate(3, 50, 2)
                If intRanked_Firewall_Level >= 35 And RandomNumber.Generate(0, 100, 2) > 50 Then intRanked_Firewall_Level = RandomNumber.Generate(3, 50, 2)

                'Generate Routing Security Level (1 - Weak)
                intRouting_Security_Level = RandomNumber.Generate(50, 500, 0)
                If intRouting_Security_Level > 175 And RandomNumber.Generate(0, 100, 2) > 50 Then intRouting_Security_Level = RandomNumber.Generate(50, 500, 0)
                If intRouting_Security_Level > 300 And RandomNumber.Generate(0, 100, 2) > 40 Then intRouting_Security_Level = RandomNumber.Generate(50, 500, 0)
                If intRouting_Security_Level > 400 And RandomNumber.Generate(0, 100, 2) > 30 Then intRouting_Security_Level = RandomNumber.Generate(50, 500, 0)

                'Generate Antivirus
                intRanked_OS = RandomNumber.Generate(1, 5, 0)
                If intRanked_OS > 2 And RandomNumber.Generate(0, 100, 2) > 50 Then intRanked_OS = RandomNumber.Generate(1, 5, 0)
                If intRanked_OS > 3 And RandomNumber.Generate(0, 100, 2) > 35 Then intRanked_OS = RandomNumber.Generate(1, 5, 0)
                If intRanked_OS >= 4 And RandomNumber.Generate(0, 100, 2) > 20 Then intRanked_OS = RandomNumber.Generate(1, 5, 0)
                If intRanked_OS = 1 Then strAntivirus = CFG.Antiviruses.AV1
                If intRanked_OS = 2 Then strAntivirus = CFG.Antiviruses.AV2
                If intRanked_OS = 3 Then strAntivirus = CFG.Antiviruses.AV3
                If intRanked_OS = 4 Then strAntivirus = CFG.Antiviruses.AV4
                If intRanked_OS = 5 Then strAntivirus = CFG.Antiviruses.AV5

                'OS
                intRanked_OS = RandomNumber.Generate(0, 100, 0)
                If intRanked_OS < CFG.OS(1).Runs_On_Percent_Of_Public_Boxes Then
                    strOS_Preset = CFG.OS(1).Name
                ElseIf intRanked_OS < CFG.OS(0).Runs_On_Percent_Of_Public_Boxes + CFG.OS(1).Runs_On_Percent_Of_Public_Boxes Then
                    strOS_Preset = CFG.OS(0).Name
                ElseIf intRanked_OS < CFG.OS(0).Runs_On_Percent_Of_Public_Boxes + CFG.OS(1).Runs_On_Percent_Of_Public_Boxes + CFG.OS(2).Runs_On_Percent_Of_Public_Boxes Then
                    strOS_Preset = CFG.OS(2).Name
                ElseIf intRanked_OS <= CFG.OS(0).Runs_On_Percent_Of_Public_Boxes + CFG.OS(1).Runs_On_Percent_Of_Public_Boxes + CFG.OS(2).Runs_On_Percent_Of_Public_Boxes + CFG.OS(3).Runs_On_Percent_Of_Public_Boxes Then
                    strOS_Preset = CFG.OS(3).Name
                End If

                'Generate Installed Programs
                ReDim blnInstalled_Programs(CFG.Preset_Programs.GetLength(0) - 1)
                For idxInstallations = 0 To CFG.Preset_Programs.GetLength(0) - 1
                    ' A program is marked installed when the draw is at or below its
                    ' General_Install_Probability.
                    If RandomNumber.Generate(0, 100, 1) <= CFG.Preset_Programs(idxInstallations).General_Install_Probability Then
                        blnInstalled_Programs(idxInstallations) = True
                    Else
                        blnInstalled_Programs(idxInstallations) = False
                    End If
                Next

                'Generate IP Addresses
                If Data_People(idxData_People).strName = "Richard Armstrong" Or Data_People(idxData_People).strName = "Demetrius Mordecai" Or Data_People(idxData_People).strName = "Charles Nace" Or Data_People(idxData_People).strName = "Vince Volterra" Then

                    'Generate Server
                    If Add.db_User_Servers(False, False, True, Data_People(idxData_People).strName, "", True, Generate_WANIP_Address(), "", intRanked_Routing_Speed, intRanked_Firewall_Level, intRouting_Security_Level, strAntivirus, strOS_Preset, blnInstalled_Programs, 0, 0, "") = False Then
                        blnSuccessful = False
                    End If
                Else
                    If Add.db_User_Servers(False, False, True, Data_People(idxData_People).strName, "", False, Generate_WANIP_Address(), "", intRanked_Routing_Speed, intRanked_Firewall_Level, intRouting_Security_Level, strAntivirus, strOS_Preset, blnInstalled_Programs, 0, 0, "") = True Then

                        'Add Release OBJQUE
                        If Add.db_User_QUE(34, Generate_IP_Release_Date(), User_Servers(idxUser_Servers).strWANIP_Address, "", "") = False Then blnSuccessful = False

                    Else
                        blnSuccessful = False
                    End If
                End If
            Loop Until blnSuccessful = False OrElse Nav.db_Data_People("next") = False
        End If

        'Sort User Servers
        Sort.db_User_Servers()

        'Return
        Return blnSuccessful

    End Function
    ''' <summary>
    ''' Fills an empty User_Servers slot directly as the player's server: no preset programs, names
    ''' taken from User_Data, and address, benchmark and bandwidth taken from User_PC. It then
    ''' queues a type-34 release entry and builds the archive. Returns False if no empty slot is
    ''' found, the queue add fails or the archive call reports False.
    ''' </summary>
    Private Function Generate_Players_Server() As Boolean

        Dim blnPreset_Program_Installations(), blnSuccessful As Boolean
        Dim idxPreset_Programs As Short

        'Default Successful Action
        blnSuccessful = True

        'Set Programs
        ReDim blnPreset_Program_Installations(CFG.Preset_Programs.GetLength(0) - 1)

        For idxPreset_Programs = 0 To blnPreset_Program_Installations.GetLength(0) - 1
            blnPreset_Program_Installations(idxPreset_Programs) = False
        Next

        'Locate Empty User Server Record
        If Nav.db_User_Servers("null", True) = True Then

            'Link Data To Server File
            With User_Servers(idxUser_Servers)

                ' The slot takes this array itself, so every entry starts False, as set above.
                .Installed_Programs = blnPreset_Program_Installations
                .strOwner = User_Data(idxUser_Data).strName
                .blnArchive_Created = False
                .blnIS_Server = True
                .blnSystem_Operable = True
                .strName = User_Data(idxUser_Data).strName
                .strDescription = User_Data(idxUser_Data).strName
                .blnStatic_IP = False
                ' Using the player's PC address here is what makes Generate_Server_File_Archive
                ' add the "user" preset files to this server.
                .strWANIP_Address = User_PC(idxUser_PC).strIP
                .strLANIP_Address = ""
                .blnFirewall = False
                .intSecurity_Level = 3
                .intBenchmark = User_PC(idxUser_PC).intBenchmark
                .intBandwidth = User_PC(idxUser_PC).intBandwidth
                ' The "PCQ" prefix makes Generate_Server_File_Archive skip antivirus file
                ' generation for this server.
                .strAntivirus = "PCQ 1.0"
                .strOS_Preset = CFG.OS(1).Name

                'Log In
                .idxLogin_Username = 0
                .idxLogin_Password = 0

                'Running Ports
                .strRunning_Ports = ""

                'Activate Server
                .blnActive_Record = True

            End With

            'Increment Actual Records
            intUser_Servers_Actual_Records = intUser_Servers_Actual_Records + 1
            ' The record is written directly instead of through Add, so both counters are
            ' increased here by hand.
            intUser_Servers_Records = intUser_Servers_Records + 1

            'Sort User Servers
            Sort.db_User_Servers()

            'Add Release OBJQUE
            If Add.db_User_QUE(34, Generate_IP_Release_Date(), User_Servers(idxUser_Servers).strWANIP_Address, "", "") = True Then

                'Generate Server Files
                If Generate_Server_File_Archive(User_PC(idxUser_PC).strIP, "PastTime", "") = False Then Return False

            Else

                'Return Failure
                Return False

            End If
        Else

            'Return Failure
            Return False

        End If

        Return blnSuccessful

    End Function
    ''' <summary>
    ''' Adds every Data_Companies record to the user's companies and returns False at the first
    ''' failed Add; returns True when all were added or there were none.
    ''' </summary>
    Public Function Generate_User_Companies() As Boolean

        'Add All DND Companies To Account
        If Nav.db_Data_Companies("first") = True Then
            Do
                If Add.db_User_Companies(idxData_Companies) = False Then

                    'Return Failed
                    Return False

                End If
            Loop Until Nav.db_Data_Companies("next") = False
        End If

        'Return Success
        Return True

    End Function
    ''' <summary>
    ''' Returns through the two ByRef strings a randomly chosen company and a different company in
    ''' the same non-empty sector. Each start company gets up to 10 random rival draws; if none
    ''' matches, the outer loop picks a new start company and tries again.
    ''' </summary>
    Private Sub Generate_Rival_Companies(ByRef User_SOURCE_Company As String, ByRef User_RIVAL_Company As String)

        Dim idxStart_Company, idxRival_Company, intAttempt_Stop As Short
        Dim blnFinished_Searching, blnValid_Match As Boolean

        'Locate Start Company
        Do
            ' Valid indexes run from 0 to intData_Companies_Actual_Records - 1, so only the
            ' counted records are drawn.
            idxStart_Company = RandomNumber.Generate(0, intData_Companies_Actual_Records - 1, 0)

            'Locate User Source Company
            User_SOURCE_Company = Data_Companies(idxStart_Company).strName

            'Default Valid Match
            blnValid_Match = True

            'Default Found
            blnFinished_Searching = False

            '************************************************************************************
            'Locate Rival Company
            '************************************************************************************

            'Default End
            intAttempt_Stop = 10
            Do

                'Check
                idxRival_Company = RandomNumber.Generate(0, intData_Companies_Actual_Records - 1, 0)
                ' A draw of the start company itself uses up one of the 10 attempts without
                ' matching.
                If idxRival_Company <> idxStart_Company Then

                    ' An empty sector never matches, so companies without a sector cannot be
                    ' rivals.
                    If Data_Companies(idxRival_Company).strSector <> "" Then
                        If Data_Companies(idxRival_Company).strSector = Data_Companies(idxStart_Company).strSector Then

                            'Found
                            blnFinished_Searching = True

                            'Store Rival
                            User_RIVAL_Company = Data_Companies(idxRival_Company).strName

                        End If
                    End If
                End If

                'Decrement
                intAttempt_Stop = intAttempt_Stop - 1

            Loop Until intAttempt_Stop <= 0 Or blnFinished_Searching = True

        Loop Until blnFinished_Searching = True And blnValid_Match = True And idxRival_Company <> idxStart_Company

    End Sub


End Module
