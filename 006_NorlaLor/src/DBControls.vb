Partial Module DBControls
    '*** DELETE A RECORD FROM EACH DATABASE ***'

    Public Class Delete_Record

        ''' <summary>
        ''' Removes a player record by compaction. Only the former last row changes index; it now
        ''' sits at idxDataRow, so any index still held for it must be updated.
        ''' </summary>
        Public Sub db_User_Data(ByVal idxDataRow As Short)
            'overwrite record TO DELETE with data at end of array'
            With User_Data(idxDataRow)
                ' Deletion copies the last row into the freed slot so live rows stay packed from 0
                ' to count - 1. The copy must come before the clearing below. When idxDataRow is
                ' itself the last row, the copy is a self-assignment and the clearing then removes
                ' it. At least one record is required, since with a count of zero the last index
                ' is -1.
                User_Data(idxDataRow) = User_Data(intUser_Data_Records - 1)
                'erase last record as it just copied down, '
                'except for the intRecord_ID which should remain constant for a record, '
                'which should not be assigned from another record'
                User_Data(intUser_Data_Records - 1).blnActive_Record = False
                User_Data(intUser_Data_Records - 1).strName = ""
                User_Data(intUser_Data_Records - 1).strPassword = ""
                User_Data(intUser_Data_Records - 1).intCharacter = 0
                User_Data(intUser_Data_Records - 1).intStrength = 0
                User_Data(intUser_Data_Records - 1).intDex = 0
                User_Data(intUser_Data_Records - 1).intIntel = 0
                User_Data(intUser_Data_Records - 1).intDuffleBagSpace = 0
                User_Data(intUser_Data_Records - 1).intPhreakboxPorts = 0
                User_Data(intUser_Data_Records - 1).strLocation = ""
                User_Data(intUser_Data_Records - 1).intCash = 0
                User_Data(intUser_Data_Records - 1).intLoan = 0
                User_Data(intUser_Data_Records - 1).intBalance = 0
                User_Data(intUser_Data_Records - 1).intAccount = 0
                User_Data(intUser_Data_Records - 1).intTimeMonth = 0
                User_Data(intUser_Data_Records - 1).intTimeDay = 0
                User_Data(intUser_Data_Records - 1).intTimeYear = 0
                User_Data(intUser_Data_Records - 1).intTimeHour = 0
                User_Data(intUser_Data_Records - 1).intTimeMinute = 0
                User_Data(intUser_Data_Records - 1).strTimeAMPM = ""
                User_Data(intUser_Data_Records - 1).blnDemo_Mode_Over = False
                User_Data(intUser_Data_Records - 1).intInprisonments = 0
                User_Data(intUser_Data_Records - 1).strSOURCE_Company = ""
                User_Data(intUser_Data_Records - 1).strRIVAL_Company = ""
                User_Data(intUser_Data_Records - 1).strIONIX_Password = ""
                User_Data(intUser_Data_Records - 1).strSkin_Path = ""
                User_Data(intUser_Data_Records - 1).blnArmstrong_Active = False
                'and reduce the record count'
                intUser_Data_Records -= 1
                ' Both counters fall together, matching the add routine, which raises both.
                intUser_Data_Actual_Records -= 1
            End With
        End Sub

        Public Sub db_User_PC(ByVal idxDataRow As Short)
            'overwrite record TO DELETE with data at end of array'
            With User_PC(idxDataRow)
                ' Same swap-with-last deletion as User_Data. The row that was last now lives at
                ' idxDataRow, and the cursor is reset to -1 below rather than moved to follow it.
                User_PC(idxDataRow) = User_PC(intUser_PC_Records - 1)
                'erase last record as it just copied down, '
                'except for the intRecord_ID which should remain constant for a record, '
                'which should not be assigned from another record'
                User_PC(intUser_PC_Records - 1).blnActive_Record = False
                User_PC(intUser_PC_Records - 1).strOwner = ""
                User_PC(intUser_PC_Records - 1).intSoftwareAge = 0
                User_PC(intUser_PC_Records - 1).intPCQ_Version = 0
                User_PC(intUser_PC_Records - 1).intPCQ_Space = 0
                User_PC(intUser_PC_Records - 1).strNotebook_Model = ""
                User_PC(intUser_PC_Records - 1).intBenchmark = 0
                User_PC(intUser_PC_Records - 1).intBandwidth = 0
                User_PC(intUser_PC_Records - 1).strIP = ""
                User_PC(intUser_PC_Records - 1).blnFirewall = False
                'reset the active record indexes'
                idxUser_PC = -1
                'and reduce the record count'
                intUser_PC_Records -= 1
                intUser_PC_Actual_Records -= 1
            End With
        End Sub

        ''' <summary>
        ''' Unlike User_Data and User_PC, this and the following tables clear the row in place.
        ''' Other rows keep their indexes and the freed slot stays behind as an inactive gap.
        ''' </summary>
        Public Sub db_User_Finance(ByVal idxDataRow As Short)
            User_Finance(idxDataRow).blnActive_Record = False
            User_Finance(idxDataRow).strOwner = ""
            User_Finance(idxDataRow).strAccountNumber = ""
            User_Finance(idxDataRow).strToFrom = ""
            User_Finance(idxDataRow).strContact = ""
            User_Finance(idxDataRow).strContactNumber = ""
            User_Finance(idxDataRow).intAmount = 0
            User_Finance(idxDataRow).strTimeDate = ""
            'reset the active record indexes'
            idxUser_Finance = -1
            'and reduce the record count'
            intUser_Finance_Records -= 1
        End Sub

        Public Sub db_User_Virus(ByVal idxDataRow As Short)
            User_Virus(idxDataRow).blnActive_Record = False
            User_Virus(idxDataRow).strName = ""
            User_Virus(idxDataRow).strOwner = ""
            User_Virus(idxDataRow).strDescription = ""
            User_Virus(idxDataRow).strPurpose = ""
            User_Virus(idxDataRow).strClass = ""
            User_Virus(idxDataRow).strInfects = ""
            User_Virus(idxDataRow).decSize = 0
            User_Virus(idxDataRow).strBitrate = ""
            User_Virus(idxDataRow).strStatus = ""
            User_Virus(idxDataRow).intQuarantined = 0
            User_Virus(idxDataRow).intCodeSequence = 0
            User_Virus(idxDataRow).blnMemoryResistant = False
            User_Virus(idxDataRow).blnSizeStealth = False
            User_Virus(idxDataRow).blnFullStealth = False
            User_Virus(idxDataRow).blnEncrypting = False
            User_Virus(idxDataRow).blnPolymorphic = False
            User_Virus(idxDataRow).blnMimic = False
            User_Virus(idxDataRow).strAI = ""
            User_Virus(idxDataRow).intMalice = 0
            User_Virus(idxDataRow).intUsed = 0
            User_Virus(idxDataRow).intBuildTime = 0
            User_Virus(idxDataRow).intWorkTime = 0
            User_Virus(idxDataRow).strOrderDate = ""
            User_Virus(idxDataRow).strProccessDate = ""
            User_Virus(idxDataRow).decAV1 = 0
            User_Virus(idxDataRow).decAV2 = 0
            User_Virus(idxDataRow).decAV3 = 0
            User_Virus(idxDataRow).decAV4 = 0
            User_Virus(idxDataRow).decAV5 = 0
            User_Virus(idxDataRow).intTotalCost = 0
            User_Virus(idxDataRow).intUpgradeCost = 0
            'reset the active record indexes'
            idxUser_Virus = -1
            'and reduce the record count'
            intUser_Virus_Records -= 1
        End Sub

        Public Sub db_User_Hardware(ByVal idxDataRow As Short)
            With User_Hardware(idxDataRow)
                .blnActive_Record = False
                .strOwner = ""
                .strName = ""
                .blnISPBox = False
                .intAmmo = 0
                .intROF = 0
                .intConcealability = 0
                .blnBOX_Enabled = False
                .intRequired_Space = 0
                'reset the active record indexes'
                idxUser_Hardware = -1
                'and reduce the record count'
                intUser_Hardware_Records -= 1
            End With
        End Sub

        Public Sub db_User_Companies(ByVal idxDataRow As Short)
            With User_Companies(idxDataRow)
                .blnActive_Record = False
                .strOwner = ""
                .strSector = ""
                .strName = ""
                .strAgent1 = ""
                .strAgent2 = ""
                .strAgent3 = ""
                .strServer1 = ""
                .strServer2 = ""
                .strServer3 = ""
                .strServer4 = ""
                .intAssets = 0
                .blnIS_Bankrupt = False
                .Aff1 = 0
                .Aff2 = 0
                .Aff3 = 0
                .Aff4 = 0
                .Aff5 = 0
                .Aff6 = 0
                .Aff7 = 0
                .Aff8 = 0
                .Aff9 = 0
                .Aff10 = 0
                .Aff11 = 0
                .Aff12 = 0
                .Aff13 = 0
                .Aff14 = 0
                .Aff15 = 0
                .Aff16 = 0
                .Aff17 = 0
                .Aff18 = 0
                .Aff19 = 0
                .Aff20 = 0
                .Aff21 = 0
                .Aff22 = 0
                .Aff23 = 0
                .Aff24 = 0
                .Aff25 = 0
                .Aff26 = 0
                .Aff27 = 0
                .Aff28 = 0
                .Aff29 = 0
                .Aff30 = 0
                .Aff31 = 0
                .Aff32 = 0
                .Aff33 = 0
                .Aff34 = 0
                .Aff35 = 0
                .Aff36 = 0
                .Aff37 = 0
                .Aff38 = 0
                .Aff39 = 0
                .Aff40 = 0
                'reset the active record indexes'
                idxUser_Companies = -1
                'and reduce the record count'
                intUser_Companies_Records -= 1
            End With
        End Sub

        Public Sub db_User_QUE(ByVal idxDataRow As Short)
            With User_QUE(idxDataRow)
                .blnActive_Record = False
                .strOwner = ""
                .strID = ""
                .strTime_Date = ""
                .strOpt_Value1 = ""
                .strOpt_Value2 = ""
                'reset the active record indexes'
                idxUser_QUE = -1
                'and reduce the record count'
                intUser_QUE_Records -= 1
            End With
        End Sub

        ''' <summary>
        ''' Clears one archive row in place, then optionally removes directory rows left without
        ''' children, and only after that re-sorts. The directory pass calls back in here with
        ''' pruning turned off, which keeps the recursion to one level. Any exception is swallowed
        ''' and the caller gets no sign of it.
        ''' </summary>
        Public Sub db_User_File_Archive(ByVal idxDataRow As Short, Optional ByVal blnSort_After_Delete As Boolean = True, Optional ByVal blnRemove_Unused_Sub_Directories As Boolean = True)
            'also remove any directories that were used by the deleted files and servers AND aren't used by any other files and servers'
            Try
                ' The address is read before the row is blanked below. Reading it afterwards would
                ' hand an empty string to the directory pass.
                Dim strIP_Address As String = User_File_Archive(idxDataRow).strIP_Address
                With User_File_Archive(idxDataRow)
                    .blnActive_Record = False
                    .strOwner = ""
                    .strIP_Address = ""
                    .strFile_Name = ""
                    .strFile_Directory = ""
                    .strFile_Type = ""
                    .strFile_Date = ""
                    .intFile_Size = 0
                    .intEncrypted = 0
                    .blnFile_System = False
                    .strFile_Data = ""
                    'reset the active record indexes'
                    idxUser_File_Archive = -1
                    'and reduce the record count'
                    intUser_File_Archive_Records -= 1
                End With
                'now remove any unused directories'
                If blnRemove_Unused_Sub_Directories = True Then Remove_Unused_SUB_Directories(strIP_Address, blnSort_After_Delete)
                'and only then sort the database if any files were deleted'
                If blnSort_After_Delete = True Then Sort.db_User_File_Archive()
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Clears a server row in place and by default re-sorts the table. After the sort, a row
        ''' index held by a caller may no longer point at the same server.
        ''' </summary>
        Public Sub db_User_Servers(ByVal idxDataRow As Short, Optional ByVal blnSort_Afterwards As Boolean = True)
            With User_Servers(idxDataRow)
                .blnActive_Record = False
                .strOwner = ""
                .blnArchive_Created = False
                .blnIS_Server = False
                .blnSystem_Operable = False
                .strName = ""
                .strDescription = ""
                .blnStatic_IP = False
                .strWANIP_Address = ""
                .strLANIP_Address = ""
                .intSecurity_Level = 0
                .intBenchmark = 0
                .intBandwidth = 0
                .strAntivirus = ""
                .strOS_Preset = ""
                ' Set to -1, the same no-selection value the cursors use, rather than 0, which is
                ' the first index.
                .idxLogin_Username = -1
                .idxLogin_Password = -1
                ' Clears one flag per preset program. Installed_Programs must hold at least as
                ' many entries as the first dimension of CFG.Preset_Programs.
                For idxProgram As Short = 0 To (CFG.Preset_Programs.GetLength(0) - 1)
                    .Installed_Programs(idxProgram) = False
                Next
                .strRunning_Ports = ""
                .strOpen_Ports = ""
                'reset the active record indexes'
                idxUser_Servers = -1
                'and reduce the record count'
                intUser_Servers_Records -= 1
            End With
            ' The sort runs after the count has dropped, so it sees the reduced count.
            If blnSort_Afterwards = True Then Sort.db_User_Servers()
        End Sub

        Public Sub db_User_Missions(ByVal idxDataRow As Short)
            With User_Missions(idxDataRow)
                .blnActive_Record = False
                .strOwner = ""
                .blnGame_Mission = False
                .blnTaken_Mission = False
                .strFunded_By = ""
                .strAgent_Contact = ""
                .strTarget_Company = ""
                .strTarget_Server_WANIP = ""
                .intFunder_Trust_Earned = 0
                .intTarget_Trust_Lost = 0
                .intTarget_Market_Loss = 0
                .strMission_Title = ""
                .intMission_Level = 0
                .intMission_Payment = 0
                .intMission_Deadline = 0
                .intMin_Funder_Trust = 0
                .blnWhen_Server_Destroyed = False
                .blnWhen_Server_Taken_Offline = False
                .blnWhen_MCFiles_Dealt = False
                .strContinued_Mission = ""
                .strRetaliation_Mission = ""
                .strBriefing = ""
                .strBroadcast_Successfull = ""
                .strBroadcast_Failure = ""
                .strEMail_Successfull = ""
                .strEMail_Failure = ""
                'Using the Clear_Email_Structure might be neater but it will end up with double the calls required once the arrays are built here
                .MCFiles.Tag1 = ""
                .MCFiles.Insertion1 = ""
                .MCFiles.Removal1 = ""
                .MCFiles.Tag2 = ""
                .MCFiles.Insertion2 = ""
                .MCFiles.Removal2 = ""
                .MCFiles.Tag3 = ""
                .MCFiles.Insertion3 = ""
                .MCFiles.Removal3 = ""
                .MCFiles.Tag4 = ""
                .MCFiles.Insertion4 = ""
                .MCFiles.Removal4 = ""
                .MCFiles.Tag5 = ""
                .MCFiles.Insertion5 = ""
                .MCFiles.Removal5 = ""
                .MCFiles.Tag6 = ""
                .MCFiles.Insertion6 = ""
                .MCFiles.Removal6 = ""
                .MCFiles.Tag7 = ""
                .MCFiles.Insertion7 = ""
                .MCFiles.Removal7 = ""
                .MCFiles.Tag8 = ""
                .MCFiles.Insertion8 = ""
                .MCFiles.Removal8 = ""
                .MCFiles.Tag9 = ""
                .MCFiles.Insertion9 = ""
                .MCFiles.Removal9 = ""
                .MCFiles.Tag10 = ""
                .MCFiles.Insertion10 = ""
                .MCFiles.Removal10 = ""
                .MCFiles.Tag11 = ""
                .MCFiles.Insertion11 = ""
                .MCFiles.Removal11 = ""
                .MCFiles.Tag12 = ""
                .MCFiles.Insertion12 = ""
                .MCFiles.Removal12 = ""
                .MCFiles.Tag13 = ""
                .MCFiles.Insertion13 = ""
                .MCFiles.Removal13 = ""
                .MCFiles.Tag14 = ""
                .MCFiles.Insertion14 = ""
                .MCFiles.Removal14 = ""
                .MCFiles.Tag15 = ""
                .MCFiles.Insertion15 = ""
                .MCFiles.Removal15 = ""
                .MCFiles.Tag16 = ""
                .MCFiles.Insertion16 = ""
                .MCFiles.Removal16 = ""
                .MCFiles.Tag17 = ""
                .MCFiles.Insertion17 = ""
                .MCFiles.Removal17 = ""
                .MCFiles.Tag18 = ""
                .MCFiles.Insertion18 = ""
                .MCFiles.Removal18 = ""
                .MCFiles.Tag19 = ""
                .MCFiles.Insertion19 = ""
                .MCFiles.Removal19 = ""
                .MCFiles.Tag20 = ""
                .MCFiles.Insertion20 = ""
                .MCFiles.Removal20 = ""
                'reset the active record indexes'
                idxUser_Missions = -1
                'and reduce the record count'
                intUser_Missions_Records -= 1
            End With
        End Sub

        Public Sub db_User_News(ByVal idxDataRow As Short)
            With User_News(idxDataRow)
                .blnActive_Record = False
                .strOwner = ""
                .strTopic = ""
                .strDate = ""
                .strNewspaper = ""
                .strContent = ""
                'reset the active record indexes'
                idxUser_News = -1
                'and reduce the record count'
                intUser_News_Records -= 1
            End With
        End Sub

        ''' <summary>
        ''' Walks the whole archive through the shared cursor and deletes each [DIR] row that no
        ''' other row names as its directory. Every [DIR] row is examined, whatever its IP address.
        ''' </summary>
        Private Sub Remove_Unused_SUB_Directories(ByVal strWANIP_Address As String, Optional ByVal blnSort_After_Delete As Boolean = True)
            Dim blnFound_Collision As Boolean

            Dim idxCurrent_Line As Short = idxUser_File_Archive 'save the index so we can re-position back when this function is done'
            Dim idxArchive_Net_Trace As Short = idxUser_File_Archive

            'start at the first line'
            If Nav.db_User_File_Archive("first", True) = False Then GoTo Skip_Removal_Routine

            'check each line'
            Do

                With User_File_Archive(idxUser_File_Archive)

                    'in order to tell the sub to remove the subdirectories of the deleted record not in use, '
                    'we first have to check to see if any other files have the same subdirectory'

                    'so if the file is a directory'
                    If .strFile_Type = "[DIR]" Then

                        'then assume until proven otherwise that the sub directory being deleted'
                        'is not also in use by any other files'
                        blnFound_Collision = False
                        ' Builds this directory's full path by plain concatenation. For example,
                        ' directory "C:\Logs\" and name "Old" give "C:\Logs\Old". Only rows whose
                        ' directory string is exactly that text count as its children.
                        Dim strDirectory_To_Delete As String = .strFile_Directory & .strFile_Name

                        'now search to see if the directory to delete is used by any other file'
                        'start at the first file'
                        idxArchive_Net_Trace = idxUser_File_Archive ' save the original index'
                        ' This inner scan moves the shared cursor idxUser_File_Archive through
                        ' every row. The outer position is saved just before it and put back
                        ' afterwards, so that the outer walk carries on from the directory row it
                        ' was testing rather than from the end of the scan.
                        If Nav.db_User_File_Archive("first", True) = True Then

                            Do 'test every file's subdirectory to see if it is using this same directory'

                                'if another file's subdirectory matches'
                                If User_File_Archive(idxUser_File_Archive).strFile_Directory = strDirectory_To_Delete Then
                                    'match is found so exit search'
                                    blnFound_Collision = True
                                End If
                            Loop Until blnFound_Collision = True OrElse Nav.db_User_File_Archive("next", True) = False
                        End If
                        ' Put the cursor back before deleting, so the row removed is the directory
                        ' row being tested and not the last row the scan reached.
                        idxUser_File_Archive = idxArchive_Net_Trace 'drop the record pointer back down to the original'

                        'and if there is no collision'
                        If blnFound_Collision = False Then
                            'then delete the sub directory'
                            Delete.db_User_File_Archive(idxUser_File_Archive, blnSort_After_Delete, False)
                        End If 'no collision'
                    End If 'is [DIR] type'
                End With

            Loop Until Nav.db_User_File_Archive("next", True) = False

'no more lines are found'
Skip_Removal_Routine:
            ' Restores the caller's cursor on every exit, including the jump taken when the
            ' archive has no first row.
            idxUser_File_Archive = idxCurrent_Line

        End Sub

    End Class

    Partial Public Class Add_Record

        'returns whether add was successful or not and therefore entry should be retried automatically in case column has max_length'
        Public Function db_User_Data(ByVal strName As String, ByVal strPassword As String, ByVal intCharacter As Short, ByVal intStrength As Integer, ByVal intDex As Integer, ByVal intIntel As Integer, ByVal intDuffleBagSpace As Integer, ByVal intPhreakboxPorts As Integer, ByVal strLocation As String, ByVal intCash As Integer, ByVal intLoan As Short, ByVal intBalance As Integer, ByVal intAccount As Integer, ByVal intTimeMonth As Integer, ByVal intTimeDay As Integer, ByVal intTimeYear As Integer, ByVal intTimeHour As Integer, ByVal intTimeMinute As Integer, ByVal strTimeAMPM As String, ByVal blnDemo_Mode_Over As Boolean, ByVal intInprisonments As Short, ByVal strSOURCE_Company As String, ByVal strRIVAL_Company As String, ByVal strIONIX_Password As String, ByVal strSkin_Path As String) As Boolean
            ' The cursor is kept so it can be restored if no slot is found.
            Dim idxPrevious_Record As Integer = idxUser_Data
            ' RowSalvager gives back a free slot index, or -1 when none can be had.
            idxUser_Data = RowSalvager("User_Data")
            If idxUser_Data = -1 Then 'the database is full, a salvage attempt was made, but failed'
                idxUser_Data = idxPrevious_Record 'just in case the Salvage made a change even on failure, return it to the original value'
                Message_Prompt("There are no available record slots in User_Data.dat", False, 1, False, True)
                ' False here means nothing was written and both counters are unchanged.
                Return False
            End If
            Try
                intUser_Data_Records += 1
                ' The actual count never grows past the array length. For example, with 100 slots
                ' and an actual count of 100, it stays at 100.
                If intUser_Data_Actual_Records < User_Data.GetLength(0) Then intUser_Data_Actual_Records += 1
                'now assign the values'
                User_Data(idxUser_Data).blnActive_Record = True
                'don't increment the intRecord_ID here, it is set in the intialise routine'
                User_Data(idxUser_Data).strName = strName
                User_Data(idxUser_Data).strPassword = strPassword
                User_Data(idxUser_Data).intCharacter = intCharacter
                User_Data(idxUser_Data).intStrength = intStrength
                User_Data(idxUser_Data).intDex = intDex
                User_Data(idxUser_Data).intIntel = intIntel
                User_Data(idxUser_Data).intDuffleBagSpace = intDuffleBagSpace
                User_Data(idxUser_Data).intPhreakboxPorts = intPhreakboxPorts
                User_Data(idxUser_Data).strLocation = strLocation
                User_Data(idxUser_Data).intCash = intCash
                User_Data(idxUser_Data).intLoan = intLoan
                User_Data(idxUser_Data).intBalance = intBalance
                User_Data(idxUser_Data).intAccount = intAccount
                User_Data(idxUser_Data).intTimeMonth = intTimeMonth
                User_Data(idxUser_Data).intTimeDay = intTimeDay
                User_Data(idxUser_Data).intTimeYear = intTimeYear
                User_Data(idxUser_Data).intTimeHour = intTimeHour
                User_Data(idxUser_Data).intTimeMinute = intTimeMinute
                User_Data(idxUser_Data).strTimeAMPM = strTimeAMPM
                User_Data(idxUser_Data).blnDemo_Mode_Over = blnDemo_Mode_Over
                User_Data(idxUser_Data).intInprisonments = intInprisonments
                User_Data(idxUser_Data).strSOURCE_Company = strSOURCE_Company
                User_Data(idxUser_Data).strRIVAL_Company = strRIVAL_Company
                User_Data(idxUser_Data).strIONIX_Password = strIONIX_Password
                User_Data(idxUser_Data).strSkin_Path = strSkin_Path
            Catch
                'most likely cause of error is that one of the fields is too long for the database column'
                'so to restore the db from a corrupt state, the delete routine below undoes the increase to intUser_Data_Records'
                ' The failed slot is handed to the delete routine. That routine copies the last
                ' row into it, blanks the last row and lowers both counters.
                Delete.db_User_Data(idxUser_Data)
                Return False 'writing has failed'
            End Try
            ' True means every field was written and idxUser_Data is left pointing at the new row.
            Return True
        End Function

    End Class

End Module
