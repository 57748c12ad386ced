' Decides whether one of the user's missions is complete by checking the state of its target
' server and its mission files, then returns True or False. Checks run in order: a title-based
' special case, then the server's state, then one rule per mission-file tag, then a final side
' effect for one mission title. A single flag starts True, any failed check turns it False, and a
' False flag skips every later stage. Nearly every check calls a Search or Nav helper and then
' reads the shared table at idxUser_Servers or idxUser_File_Archive, so it relies on that helper
' leaving the index on the matching record. The function also resets and sets module-level flags
' and strings that callers read to learn why a check failed.
Imports System.Net.NetworkInformation
Imports NorlaLor.GD
Imports NorlaLor.RE
Imports NorlaLor.Tools
Imports NorlaLor.UD

Partial Module Kernel

#Region "Mission Specifications"
    ''' <summary>
    ''' The three MCFile arrays are passed ByRef and filled by Load_MCFiles, so the caller gets the
    ''' loaded tags, insertions and removals back. When blnWith_Respect_to_Server is True, only the
    ''' target server is checked and every check against the agent's server is skipped.
    ''' </summary>
    Private Function Mission_Completion_Status(ByVal idxMission As Int16, ByRef MCFile_Tags As Array, ByRef MCFile_Insertion As Array, _
                                       ByRef MCFile_Removal As Array, Optional ByRef blnWith_Respect_to_Server As Boolean = False) As Boolean
        Dim blnSearched_Agent_WANIP, blnAgent_Mission, blnContinue As Boolean
        Dim Mission_Config As New Missions_Configurations
        Dim strAgent_WANIP, strCommand_Operation As String

        ' Clears the failure flags on every call so a reason left over from an earlier mission is
        ' not reported for this one.
        blnContinue = True
        blnTarget_Server_Unoperable = False
        blnMCFile_Was_Compressed = False
        blnMCFile_Was_Encrypted = False

        With User_Missions(idxMission)
            'Funding a war
            If .strMission_Title = "Funding a War" Then
                'A player must destruct all bank servers to complete the mission
                For X As Int16 = 0 To CFG.BankServer_IPS.GetLength(0) - 1
                    ' A bank address that is not in the user's server table does not block
                    ' completion. Only a listed bank that is still operable does. With two banks
                    ' where one is still operable, the result is False.
                    If Search.db_User_Servers(CFG.BankServer_IPS(X), False) Then
                        If User_Servers(idxUser_Servers).blnSystem_Operable = True Then blnContinue = False
                    End If
                Next
                ' Returns at once, so this mission skips every later stage, including the Feedback
                ' side effect.
                Return blnContinue
            End If
            'First stage, system state
            If blnContinue Then
                ' When both conditions are set, the server only has to be inoperable. If the
                ' target is not found in the table, this stage passes.
                If .blnWhen_Server_Destroyed = True And .blnWhen_Server_Taken_Offline = True Then
                    If Search.db_User_Servers(.strTarget_Server_WANIP, False) Then
                        If User_Servers(idxUser_Servers).blnSystem_Operable = True Then blnContinue = False
                    Else
                        ''Should in some way share records between the members of a clan
                    End If
                ElseIf .blnWhen_Server_Destroyed = True Then
                    ' When only destruction is required, the stage result is IS_Server_Destroyed's
                    ' answer for the found server, and it stays True if the target is not found.
                    If Search.db_User_Servers(.strTarget_Server_WANIP, False) Then blnContinue = IS_Server_Destroyed(idxUser_Servers)
                ElseIf .blnWhen_Server_Taken_Offline = True Then
                    If Search.db_User_Servers(.strTarget_Server_WANIP, False) Then
                        If User_Servers(idxUser_Servers).blnSystem_Operable = True Then
                            blnContinue = False
                        End If
                    End If
                End If
            End If
            'Second stage, MCFiles dealt
            If blnContinue Then
                If .blnWhen_MCFiles_Dealt Then
                    If Search.db_User_Servers(.strTarget_Server_WANIP, False) Then
                        If User_Servers(idxUser_Servers).blnSystem_Operable Then
                            ' A level whose Type2 is 3 or 4 makes this an agent mission, which
                            ' adds the checks against the agent's server below.
                            If Mission_Config.Levels(.intMission_Level).Type2 = 3 Or Mission_Config.Levels(.intMission_Level).Type2 = 4 Then
                                blnAgent_Mission = True
                            End If

                            If Not blnWith_Respect_to_Server Then
                                ' The agent's address is looked up only for agent missions, for
                                ' levels with Type1 3 or 4, for game missions, or for level 0. In
                                ' every other case strAgent_WANIP stays unset.
                                If blnAgent_Mission Or Mission_Config.Levels(.intMission_Level).Type1 = 3 Or Mission_Config.Levels(.intMission_Level).Type1 = 4 _
                                    Or .blnGame_Mission = True Or .intMission_Level = 0 Then
                                    If Search.db_User_Companies(.strFunded_By, False, True, True) Then
                                        'Access the file system of the Agent
                                        If Nav.db_User_Servers("first", True) Then
                                            ' The loop tests the current record before moving on,
                                            ' so the first server is also compared. It stops at
                                            ' the first server named after the agent contact, or
                                            ' when Nav reports there are no more servers.
                                            Do
                                                If User_Servers(idxUser_Servers).strName = .strAgent_Contact Then
                                                    strAgent_WANIP = User_Servers(idxUser_Servers).strWANIP_Address
                                                    blnSearched_Agent_WANIP = True
                                                End If
                                            Loop Until blnSearched_Agent_WANIP = True OrElse Not Nav.db_User_Servers("next", True)
                                        End If
                                    End If
                                End If
                            End If
                            ' Only slots 1 to 20 of the loaded arrays are read below. Slot 0 is
                            ' never checked.
                            Load_MCFiles(idxMission, MCFile_Tags, MCFile_Insertion, MCFile_Removal, False)
                            For X As Int16 = 1 To 20
                                If blnContinue Then
                                    ' Empty tag slots are skipped, so gaps in the list do not fail
                                    ' the mission.
                                    If MCFile_Tags(X) <> "" Then
                                        strCommand_Operation = Retrieve_MCFTag_Type(MCFile_Tags(X))
                                        ' The tag's type letter picks the rule: d, s, e, r or m.
                                        Select Case strCommand_Operation
                                            'Deleting command
                                            Case "d"
                                                ' For a delete, the file must be gone from the
                                                ' target. For an agent mission, a copy must also be
                                                ' present on the agent's server.
                                                If Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), .strTarget_Server_WANIP, False, True) Then
                                                    blnContinue = False
                                                End If
                                                If Not blnWith_Respect_to_Server Then
                                                    If blnAgent_Mission Then
                                                        If Not Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), strAgent_WANIP, False, True) Then blnContinue = False
                                                    End If
                                                End If
                                                'Scanning command
                                            Case "s"
                                                ' For a scan, the file must be on the agent's
                                                ' server. If it is encrypted or compressed, the tag
                                                ' and agent address are saved for the caller, and
                                                ' both flags can be set for the same file.
                                                If Not blnWith_Respect_to_Server Then
                                                    If Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), strAgent_WANIP, False, True) Then
                                                        If User_File_Archive(idxUser_File_Archive).intEncrypted > 0 Then
                                                            strFaulty_MCFile_Tag = MCFile_Tags(X)
                                                            strEvaluating_Agents_WANIP = strAgent_WANIP
                                                            blnMCFile_Was_Encrypted = True
                                                            blnContinue = False
                                                        End If
                                                        If User_File_Archive(idxUser_File_Archive).intCompressed > 0 Then
                                                            strFaulty_MCFile_Tag = MCFile_Tags(X)
                                                            strEvaluating_Agents_WANIP = strAgent_WANIP
                                                            blnMCFile_Was_Compressed = True
                                                            blnContinue = False
                                                        End If
                                                    Else
                                                        blnContinue = False
                                                    End If
                                                End If
                                                ' For levels 3 and 9, a scan also requires the file
                                                ' to be gone from the target server.
                                                If .intMission_Level = 3 Or .intMission_Level = 9 Then
                                                    If Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), .strTarget_Server_WANIP, False, True) Then
                                                        blnContinue = False
                                                    End If
                                                End If
                                                'Editing command
                                            Case "e"
                                                ' An edit is checked by the same rules as a delete.
                                                If Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), .strTarget_Server_WANIP, False, True) Then
                                                    blnContinue = False
                                                End If
                                                If Not blnWith_Respect_to_Server Then
                                                    If blnAgent_Mission Then
                                                        If Not Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), strAgent_WANIP, False, True) Then blnContinue = False
                                                    End If
                                                End If
                                                'Removing command
                                            Case "r"
                                                'Check to see if the file is on the target system
                                                If Search.db_User_Servers(.strTarget_Server_WANIP, False) Then
                                                    ' For a remove, the tagged file must still be on the
                                                    ' target. Its stored directory and name must also
                                                    ' match the expected path from Data_MCFiles,
                                                    ' formatted with Return_DIR_Formatting for the
                                                    ' server's OS preset. Any missing record fails this
                                                    ' check.
                                                    If Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), .strTarget_Server_WANIP, False, True) Then
                                                        If Search.db_Data_MCFiles_Tags(MCFile_Tags(X), False, True) Then
                                                            If Return_DIR_Formatting(GD.Data_MCFiles(GD.idxData_MCFiles).strFile_Directory, _
                                                                GD.User_Servers(GD.idxUser_Servers).strOS_Preset) & GD.Data_MCFiles(idxData_MCFiles).strFile_Name <> _
                                                                GD.User_File_Archive(idxUser_File_Archive).strFile_Directory & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name Then
                                                                'Legitimate MCFile not found
                                                                blnContinue = False
                                                            End If
                                                        Else
                                                            blnContinue = False
                                                        End If
                                                    Else
                                                        blnContinue = False
                                                    End If
                                                Else
                                                    blnContinue = False
                                                End If
                                                'Modifying command
                                            Case "m"
                                                ' For a modify, the file must be on the target. Any
                                                ' insertion text must now appear in the file's data,
                                                ' and any removal text must no longer appear in it.
                                                If Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), .strTarget_Server_WANIP, False, True) Then
                                                    If MCFile_Insertion(X) <> "" Then
                                                        'Check to see if the value is in the file
                                                        If Not HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, MCFile_Insertion(X), False) Then blnContinue = False
                                                    End If
                                                    If MCFile_Removal(X) <> "" Then
                                                        If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, MCFile_Removal(X), False) Then blnContinue = False
                                                    End If
                                                    ' For agent missions, the modified file must also be
                                                    ' present on the agent's server.
                                                    If Not blnWith_Respect_to_Server Then
                                                        If blnAgent_Mission Then
                                                            If Not Search.db_User_File_Archive_MCFTags(MCFile_Tags(X), strAgent_WANIP, False, True) Then blnContinue = False
                                                        End If
                                                    End If
                                                Else
                                                    blnContinue = False
                                                End If
                                            ' An unknown type letter ends the tag loop without
                                            ' failing, so any tags after it are never checked.
                                            Case Else
                                                Exit For
                                        End Select
                                    End If
                                End If
                            Next X
                        Else
                            ' The target was found but is not operable, so the mission-file checks
                            ' cannot run. The flag lets the caller report that reason.
                            blnTarget_Server_Unoperable = True
                            blnContinue = False
                        End If
                    End If
                End If
            End If

            'Preliminary departure points
            If blnContinue Then
                ' This runs only when every check has passed. Because it sits inside the
                ' completion check, each passing call takes the target offline again and adds
                ' another queue entry.
                If .strMission_Title = "Feedback" Then
                    'Take the target system offline and queue its return
                    If Search.db_User_Servers(.strTarget_Server_WANIP, False) Then
                        ''Should in some way share with the members of a clan
                        User_Servers(idxUser_Servers).blnSystem_Operable = False

                        ' Queues an entry of type 12 for the target address, with a due time built
                        ' by FutureTime(1, 0, 0, False, False).
                        Add.db_User_QUE(12, _
                                        FutureTime(1, 0, 0, False, False), .strTarget_Server_WANIP, "", "")
                    End If
                End If
            End If
        End With

        ' This is True only if no stage turned it False.
        Return blnContinue
    End Function
#End Region
End Module
