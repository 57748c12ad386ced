Partial Module Kernel

    'Retrieves a Server's Operating System Integrity
    Public Function Retrieve_Server_Integrity(ByVal strWANIP_Address As String) As Short
        'Saves current Record Pointer position
        Dim idxSaved_User_Servers As Short = idxUser_Servers
        ' The Search and Nav calls below move idxUser_Servers and idxUser_File_Archive. Both are
        ' saved here and put back at the end, so a caller that is stepping through either table
        ' keeps its place.
        Dim idxSaved_File_Archive As Short = idxUser_File_Archive
        ' Stays 0 when the server is not found. In that case the function returns the Short
        ' default of 0 and skips the division.
        Dim intTotal_OS_Files As Short = 0
        Dim intNumber_of_Files_Uninfected As Short = 0

        'Commence search to retrieve record
        If Search.db_User_Servers(strWANIP_Address, False) Then
            'Retrieve total files allowed in the Preset Directory
            intTotal_OS_Files = Retrieve_Preset_Total_Files(User_Servers(idxUser_Servers).strOS_Preset, False)

            'Only if the Account owes the Server does this code get executed
            'NOTE: When blnNPC_Server is FALSE -> There is a list of Files in the Preset
            'Directory and these files must be identical to "teh ones". For every file that
            'does not match to the original Preset file, that is one file less that the 
            'Server has in it's IntegritY. The more files that match to the Preset Files
            'means the Server is 100% uninfected. So, the code runs this Preset Directory
            'uhhh.....thing (lol) and checks to see that the files in the Preset are in 
            'the Server and they aren't corrupted.
            If Nav.db_User_File_Archive(strWANIP_Address, True) Then
                ' The body reads whatever record idxUser_File_Archive points to after each Nav
                ' call. The loop ends once Nav reports no further "ipnext" record.
                Do
                    'Checkes to see if the file exists in the Preset of the Server? If so...
                    If IS_Preset_Derived(User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name, _
                             User_Servers(idxUser_Servers).strOS_Preset, _
                             User_Servers(idxUser_Servers).strOS_Preset) Then
                        'If the file is not infected remotely..
                        If Not IS_Infected("", "") Then
                            'Increase the File total by one...
                            intNumber_of_Files_Uninfected += 1

                        End If

                    End If

                    'Searches for the next file in the Server Files list..
                Loop Until Not Nav.db_User_File_Archive("ipnext", True)

            End If

            'Attempts to calculate the Integrity by dividing the # of Uninfected files by the
            'total number of OS files
            Try
                ' Dividing two Shorts with "/" gives a Double, and assigning it to a Short rounds
                ' it. For example, 7 uninfected of 9 preset files gives 77.78, which is stored as
                ' 78. The value is not clamped, so more matches than preset files gives more than
                ' 100.
                Retrieve_Server_Integrity = (intNumber_of_Files_Uninfected / intTotal_OS_Files) * 100
            Catch
                ' A zero preset total makes the Double NaN or infinite, and converting that to
                ' Short throws. This Catch then returns 1, not 0.
                Retrieve_Server_Integrity = 1
            End Try

        End If

        'Restores original Record Pointer position
        idxUser_Servers = idxSaved_User_Servers
        ' Restored on every path, including a failed server search, so callers never see the
        ' cursor moved.
        idxUser_File_Archive = idxSaved_File_Archive

    End Function

    'Retrieves a Server's OS Integrity using the Servers index as the reference
    Public Function Retrieve_Server_Integrity(ByVal idxServer_Index As Short) As Short
        ' This overload takes the server index directly and does no server search. idxServer_Index
        ' must be a valid User_Servers index, and idxUser_Servers is never touched.
        Dim intNumber_of_Files_Uninfected As Short
        Dim idxSaved_User_Servers As Short = idxServer_Index
        Dim idxSaved_File_Archive As Short = idxUser_File_Archive

        'Retrieve total files allowed in the Preset Directory
        Dim intTotal_OS_Files As Short = Retrieve_Preset_Total_Files(User_Servers(idxServer_Index).strOS_Preset, False)

        'Only if the Account owes the Server does this code get executed
        'NOTE: When blnNPC_Server is FALSE -> There is a list of Files in the Preset
        'Directory and these files must be identical to "teh ones". For every file that
        'does not match to the original Preset file, that is one file less that the 
        'Server has in it's IntegritY. The more files that match to the Preset Files
        'means the Server is 100% uninfected. So, the code runs this Preset Directory
        'uhhh.....thing (lol) and checks to see that the files in the Preset are in 
        'the Server and they aren't corrupted.
        If Nav.db_User_File_Archive(User_Servers(idxServer_Index).strWANIP_Address, True) Then
            Do
                'Checkes to see if the file exists in the Preset of the Server? If so...
                If IS_Preset_Derived(User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name, _
                         User_Servers(idxServer_Index).strOS_Preset, _
                         User_Servers(idxServer_Index).strOS_Preset) Then
                    'If the file is not infected remotely..
                    If Not IS_Infected("", "") Then
                        'Increase the File total by one...
                        intNumber_of_Files_Uninfected += 1

                    End If

                End If

                'Searches for the next file in the Server Files list..
            Loop Until Not Nav.db_User_File_Archive("ipnext", True)

        End If

        'Attempts to calculate the Integrity by dividing the # of Uninfected files by the
        'total number of OS files
        Try
            ' Same rounding as the address overload. For example, 3 of 4 files gives 75.
            Retrieve_Server_Integrity = (intNumber_of_Files_Uninfected / intTotal_OS_Files) * 100
        Catch
            ' A zero preset total lands here and returns 1.
            Retrieve_Server_Integrity = 1
        End Try

        'Restores original Record Pointer position
        idxServer_Index = idxSaved_User_Servers
        ' Nav moves idxUser_File_Archive during the scan, so it is put back for the caller.
        idxUser_File_Archive = idxSaved_File_Archive

    End Function

    'Determines the AVSystem Integrity by retrieving the total AVs in the Preset, 
    'retrieving the total number of Uninfected AVs on that server and then deviding
    'the number of Uninfected AVs by the total AVS there is.
    Public Function Retrieve_AVSystem_Integrity(ByVal strWANIP_Address As String) As Short
        'Saves current Record Pointer position
        Dim idxSaved_User_Servers As Short = idxUser_Servers
        ' Saved because the search and the file scan below both move these cursors.
        Dim idxSaved_File_Archive As Short = idxUser_File_Archive
        ' Counted from the strAntivirus preset, with True as the second argument, unlike the OS
        ' integrity count.
        Dim total_AVs_In_Preset As Short
        ' Both counters start at 0. If the server has no files, the integrity works out to 0
        ' rather than an error.
        Dim total_AVs_Uninfected As Short
        'Save AVSystem_Integrity Value for when needed
        Dim AVSystem_Integrity As Short

        'Commence search to retrieve record
        If Search.db_User_Servers(strWANIP_Address, False) Then
            'Retrieve total files allowed in the Preset Directory
            total_AVs_In_Preset = Retrieve_Preset_Total_Files(User_Servers(idxUser_Servers).strAntivirus, True)

            ' The preset check below passes both strOS_Preset and strAntivirus. A file is counted
            ' only if it also passes IS_File_Program_Critical.
            If Nav.db_User_File_Archive(strWANIP_Address, True) Then
                Do
                    'Checkes to see if the file exists in the Preset of the Server? If so...
                    If IS_Preset_Derived(User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name, _
                             User_Servers(idxUser_Servers).strOS_Preset, _
                             User_Servers(idxUser_Servers).strAntivirus) Then
                        'If the file is not infected remotely..
                        If Not IS_Infected("", "") Then
                            ' Only files whose type is program-critical count toward the
                            ' uninfected total. Other preset files do not count.
                            If IS_File_Program_Critical(User_File_Archive(idxUser_File_Archive).strFile_Type) Then
                                total_AVs_Uninfected += 1

                            End If

                        End If

                    End If

                    'Searches for the next file in the Server Files list..
                Loop Until Not Nav.db_User_File_Archive("ipnext", True)

            End If

            'Attempts to calculate the Integrity by dividing the # of Uninfected files
            'by the total number of OS files in preset
            Try
                ' For example, 2 of 3 preset AVs uninfected gives 66.67, stored as 67.
                AVSystem_Integrity = (total_AVs_Uninfected / total_AVs_In_Preset) * 100
            Catch
                ' On a zero total this returns 0, not the 1 used by Retrieve_Server_Integrity, so
                ' callers cannot treat the two failure values alike.
                AVSystem_Integrity = 0
            End Try

        End If

        'Restores original Record Pointer position
        idxUser_Servers = idxSaved_User_Servers
        idxUser_File_Archive = idxSaved_File_Archive

        ' Returns 0 when the server address is not found, because AVSystem_Integrity keeps its
        ' default.
        Return AVSystem_Integrity

    End Function

    'Retrieves the bandwidth per the entire length of routing IP addresses. The Bandwidth returned
    'is the BIST bandwidth rating for the slowest Server in the Routing sector
    Public Function Retrieve_Routing_Bandwidth() As Short
        ' Each Search call moves idxUser_Servers, so the caller's position is saved here and
        ' restored after the loop.
        Dim idxSaved_Servers As Short = idxUser_Servers

        'Set the initial Bandwidth value as your Connection speed.. As you go along in
        'this function, you will discover that the Bandwidth value will not change always
        'but will remember the Lowest Bandwidth between yourself and the target
        intUser_Bandwidth = 2000

        'Searches through all the WAN algorythmic addresses in the Routing array...
        For idxRouting = 0 To strRouting_WANIP.GetLength(0) - 1
            'Does the Routing WAN address exist as a User_Server record?
            If Search.db_User_Servers(strRouting_WANIP(idxRouting), False) Then
                'Is this routing server bandwidth greater than zero and less than the current bandwidth rating? If so,
                'set the current bandwidth value to the routing servers.
                If User_Servers(idxUser_Servers).intBandwidth > 0 And User_Servers(idxUser_Servers).intBandwidth < intUser_Bandwidth Then
                    ' Keeps the minimum positive bandwidth seen. For a route of 1500, 0 and 800
                    ' the result is 800: zero and negative ratings are skipped, as are addresses
                    ' with no server record. An empty route, or one with no usable rating, returns
                    ' 2000.
                    intUser_Bandwidth = User_Servers(idxUser_Servers).intBandwidth

                End If

            End If

        Next idxRouting

        ' Restored after the whole route, not after each search, because the loop body reads the
        ' found server through idxUser_Servers.
        idxUser_Servers = idxSaved_Servers
        Return intUser_Bandwidth

    End Function

    'Retrieves the amount of space in the PCQ
    Public Function Retrieve_PCQ_Containment() As Short

        ' Reset first so the total is rebuilt from the viruses currently in the vault, and earlier
        ' totals never accumulate.
        User_PC(idxUser_PC).intPCQ_Space = 0

        ' With no virus records the loop is skipped and 0 is returned.
        If Nav.db_User_Virus("first", True) Then
            Do
                'If the PCQ has AV's inside of it, they hinder the PC's ability to contain
                'files
                If IS_Virus_In_PCQ_Vault(idxUser_Virus) Then
                    ' Each vaulted virus adds its intMalice to the space in use.
                    User_PC(idxUser_PC).intPCQ_Space += User_Virus(idxUser_Virus).intMalice

                    ' Capacity is intPCQ_Version * 100. For example, version 2 holds 200, and
                    ' vaulted malice of 120 plus 90 reaches 210, which exceeds it.
                    If (User_PC(idxUser_PC).intPCQ_Version * 100) < User_PC(idxUser_PC).intPCQ_Space Then
                        ' Returns as soon as capacity is exceeded. The remaining viruses are not
                        ' added, so intPCQ_Space keeps the partial sum at that point.
                        Return 100

                    End If

                End If

            Loop Until Not Nav.db_User_Virus("next", True)


        End If


        ' Returns the raw sum, not a percentage, when capacity is not exceeded. Only the overflow
        ' case returns the fixed 100.
        Return User_PC(idxUser_PC).intPCQ_Space

    End Function

    'Retrieves the User's current appearance?
    Public Function Retrieve_Appearance() As String
        ' Every non-ISP-box item adds intConcealability + 1, so even an item with concealability 0
        ' adds 1. For example, items with concealability 2 and 4 sum to 8.
        Dim intHiding_Equipment As Short
        Dim strUser_Appearance As String

        If Nav.db_User_Hardware("first", True) Then
            Do
                If Not User_Hardware(idxUser_Hardware).blnISPBox Then
                    ' Items in the ISP box are left out of the sum.
                    intHiding_Equipment += (User_Hardware(idxUser_Hardware).intConcealability + 1)

                End If

            Loop Until Not Nav.db_User_Hardware("next", True)

            '########################################################################
            'Lower Enhancements MEAN MORE SUSPICION
            'Lets see the Hardware that you currently have installed to it's
            'Peripheral Computer (default is pictured as a PC) System. This
            'includes Hardware such as firewalls, web cameras, microphones, 
            'credit card reader, passport reader, scanners, etc.. These pieces
            'of hardware stored in your Hardware Inventory are ONLY connected
            'to the Peripheral (Laptop or PC) by USB. However, depending on the 
            'location they are stored in your house, this determines the enhancement
            'which in turn will be added to your Appearance (passive visibility).
            'The enhancements are summed together in an integer "intHiding_Equipment"
            'and that number will determine your appearance. In the following
            'IF statement, basically, the less enhancements that are added together,
            'the more suspicious your appearance will be to viewing personel online
            'and npc's. Once can lessen the ammount of suspicion when the adding 
            'has a higher value of "Casual". 
            'NOTE: Please refer to Hardware list located on the FIRST SHEET of the
            'TESTG doc
            If intHiding_Equipment < 3 Then
                strUser_Appearance = "Casual"

            End If

            If intHiding_Equipment >= 3 Then
                strUser_Appearance = "Casual"

            End If

            ' These checks run in order and each one overwrites the last, so the highest threshold
            ' reached wins. For example, a sum of 8 gives "Normal", 12 gives "Nervous" and 21 or
            ' more gives "Distrustful".
            If intHiding_Equipment >= 7 Then
                strUser_Appearance = "Normal"

            End If

            If intHiding_Equipment >= 11 Then
                strUser_Appearance = "Nervous"

            End If

            If intHiding_Equipment >= 15 Then
                strUser_Appearance = "Anxious"

            End If

            If intHiding_Equipment >= 18 Then
                strUser_Appearance = "Suspicious"

            End If

            If intHiding_Equipment >= 21 Then
                strUser_Appearance = "Distrustful"

            End If

        Else  'If the User has no Hardware.. They will normally be appeared as "Casual"
            ' Reached only when there are no hardware records at all. A sum of 0 from ISP-box
            ' items alone takes the "Casual" branch above.
            strUser_Appearance = "Casual"

        End If

        Return strUser_Appearance

    End Function

    'Retrieves the space required in the Dufflebag
    Public Function Retrieve_Dufflebag_Room() As Short
        ' Saved so the caller's hardware cursor survives the Nav scan. It is restored only when at
        ' least one record was found.
        Dim idxSaved_Hardware As Short = idxUser_Hardware

        Dim intDufflebag_Room As Short

        If Nav.db_User_Hardware("first", True) Then
            Do
                'Is this hardware on the User or within the User's ISPbox?
                If Not User_Hardware(idxUser_Hardware).blnISPBox Then
                    ' Only items carried on the user add their intRequired_Space. Items in the ISP
                    ' box take no room.
                    intDufflebag_Room += User_Hardware(idxUser_Hardware).intRequired_Space

                End If

            Loop Until Not Nav.db_User_Hardware("next", True)
            idxUser_Hardware = idxSaved_Hardware

        End If

        ' Returns 0 when there are no hardware records.
        Return intDufflebag_Room

    End Function

    'Inputs the name of an OS and outputs the Directory in which the Programs are stored at.
    Public Function Retrieve_OS_Programs_DIR(ByVal strOS As String) As String
        ' Only the first four CFG.OS entries are checked. A name that matches none of them returns
        ' Nothing.
        If strOS = CFG.OS(0).Name Then
            Return CFG.OS(0).Paths.Programs_DIR

        ElseIf strOS = CFG.OS(1).Name Then
            Return CFG.OS(1).Paths.Programs_DIR

        ElseIf strOS = CFG.OS(2).Name Then
            Return CFG.OS(2).Paths.Programs_DIR

        ElseIf strOS = CFG.OS(3).Name Then
            Return CFG.OS(3).Paths.Programs_DIR

        End If

    End Function

    'Inputs the name of an OS and outputs the Directory in which the System is stored at.
    Public Function Retrieve_OS_System_DIR(ByVal strOS As String) As String
        ' Only CFG.OS(0) to CFG.OS(3) are checked. An unmatched name returns Nothing.
        If strOS = CFG.OS(0).Name Then
            Return CFG.OS(0).Paths.System_DIR

        ElseIf strOS = CFG.OS(1).Name Then
            Return CFG.OS(1).Paths.System_DIR

        ElseIf strOS = CFG.OS(2).Name Then
            Return CFG.OS(2).Paths.System_DIR

        ElseIf strOS = CFG.OS(3).Name Then
            Return CFG.OS(3).Paths.System_DIR

        End If

    End Function

    'Inputs the name of an OS and outputs the Directory in which the Documents are stored at.
    Public Function Retrieve_OS_Documents_DIR(ByVal strOS As String) As String
        ' Only CFG.OS(0) to CFG.OS(3) are checked. An unmatched name returns Nothing.
        If strOS = CFG.OS(0).Name Then
            Return CFG.OS(0).Paths.Documents_DIR

        ElseIf strOS = CFG.OS(1).Name Then
            Return CFG.OS(1).Paths.Documents_DIR

        ElseIf strOS = CFG.OS(2).Name Then
            Return CFG.OS(2).Paths.Documents_DIR

        ElseIf strOS = CFG.OS(3).Name Then
            Return CFG.OS(3).Paths.Documents_DIR

        End If

    End Function

    'USED EXTENSIVELY WHILE STRING DATA VALUES ARE INTACT....SEE "IF blnData_MCFiles" COMMENTS BELOW to
    'see the COMPARISON between UNINTACT STRING DATA VALUES vs. INTACT VALUES
    'Inputs the Index of Data_MCFiles or User_File_Archive returns a StringData value;
    'this will return the TAG in the TAG file; TAG:445200 > 4452
    Public Function Retrieve_MCFTag(ByVal index As Short, _
                                    Optional ByVal blnData_MCFiles As Boolean = False) As String

        ' The flag chooses which table the index refers to. The same index means a different
        ' record in Data_MCFiles than in User_File_Archive.
        If blnData_MCFiles Then
            '*************FOR THE DATA_MCFILES DATABASE...INTACT STRING DATA VALUES IF FALSE :EXCEPT THE ELSE (TRUE)**************
            If Mid(Data_MCFiles(index).strFile_Data, 1, Len("[TAG]")) = "[TAG]" Then
                ' Takes the five characters after the "[TAG]" prefix. For example, "[TAG]12345abc"
                ' gives "12345". Shorter data gives fewer characters, and data without the prefix
                ' returns Nothing.
                Retrieve_MCFTag = Mid(Data_MCFiles(index).strFile_Data, "[TAG]".Length + 1, 5)

            End If

        Else                          'UNINTACT STRING DATA VALUES
            '*************FOR THE USER_FILE_ARCHIVE DATABASE...INTACT STRING DATA VALUES IF FALSE :EXCEPT THE ELSE (TRUE)**************
            '************************************TRUE :EXCEPT THE ELSE (FALSE)**************************************************
            If Mid(User_File_Archive(index).strFile_Data, 1, Len("[TAG]")) = "[TAG]" Then
                ' The same five-character read, taken from the User_File_Archive record.
                Retrieve_MCFTag = Mid(User_File_Archive(index).strFile_Data, "[TAG]".Length + 1, 5)

            End If

        End If

    End Function

    'Input File_Data String and retrieve a TAG!! Yes!!
    Public Function Retrieve_MCFTag(ByVal strFile_Data As String) As String
        '************Note strFile_Data String must be inputted as EXACT.**********************
        If strFile_Data = "" Then Exit Function

        ' An empty string leaves by the Exit Function above and returns Nothing. The data must
        ' start with "[TAG]" exactly for a tag to be found.
        If Mid(strFile_Data, 1, Len("[TAG]")) = "[TAG]" Then
            ' Returns at most five characters, the same as the index overload.
            Retrieve_MCFTag = Mid(strFile_Data, "[TAG]".Length + 1, 5)

        End If

    End Function

    'Inputs the Index of Data_MCFiles or User_File_Archive, and outputs the TAG REL_CHAR
    'for the s,d,m,e, or r TAGtype.  If blnCombine_Replace_Types = True, then the file type
    'that is passed "REPLACED" MC FILES is "r" but this can be altered to "e" or "r"
    Public Function Retrieve_MCFTag_Type(ByVal index As Short, _
                                         Optional ByVal blnData_MCFiles As Boolean = False, _
                                         Optional ByVal blnCombine_Replace_Types As Boolean = False) As String
        ' The tag search below moves idxData_MCFiles. It is restored before returning so the
        ' caller's cursor is unchanged.
        Dim idxSaved_Data_MCFiles As Short = idxData_MCFiles
        Dim TAG_Type As String
        ' A Nothing result counts as empty in the VB "=" test below, so an untagged file returns
        ' Nothing as its type.
        Dim TAG_Num As String = Retrieve_MCFTag(index, blnData_MCFiles)

        '************************************************************************************************
        '************************TYPE BY T A G ......"QUARANTINED FILES ONLY!!!"*************************
        '************************************************************************************************
        If Not TAG_Num = "" Then

            'Eliminating unneccesaray conditions....
            If blnData_MCFiles Then

                ' With the flag set, the type comes straight from the record at index, and no
                ' search is made.
                If Mid(Data_MCFiles(index).strProgram_Relations, 1, 2) = "s*" Then
                    TAG_Type = "s"

                ElseIf Mid(Data_MCFiles(index).strProgram_Relations, 1, 2) = "d*" Then
                    TAG_Type = "d"

                ElseIf Mid(Data_MCFiles(index).strProgram_Relations, 1, 2) = "m*" Then
                    TAG_Type = "m"

                ElseIf Mid(Data_MCFiles(index).strProgram_Relations, 1, 2) = "e*" Then
                    If blnCombine_Replace_Types Then
                        TAG_Type = "r"

                    Else
                        TAG_Type = "e"

                    End If

                ElseIf Mid(Data_MCFiles(index).strProgram_Relations, 1, 2) = "r*" Then
                    TAG_Type = "r"

                End If

            Else
                'Searches the Data_MCFile Database for the TAG that equals the TAG passed by
                'Retrieve_MCFTag(index, blnData_MCFiles).. The Retrieve_MCFTag function
                'will retrieve the TAG Number and then establish it to strTAG_Num variable..
                If Search.db_Data_MCFiles_Tags(TAG_Num, False, True) Then
                    'If it finds the Tag, the TAG type will return if the 1st 2 chars of the
                    'strProgram_Relations is "d",'"s", or "m". This variable will determine
                    'which identification the Quarantined File is....s = stolen; d= destroyed,
                    'and m = modified
                    If Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "s*" Then
                        TAG_Type = "s"

                    ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "d*" Then
                        TAG_Type = "d"

                    ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "m*" Then
                        TAG_Type = "m"

                    ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "e*" Then
                        If blnCombine_Replace_Types Then
                            TAG_Type = "r"

                        Else
                            TAG_Type = "e"

                        End If

                    ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "r*" Then
                        TAG_Type = "r"

                    End If

                End If

            End If

        End If

        ' Restored on every path, including when the tag is not found.
        idxData_MCFiles = idxSaved_Data_MCFiles

        ' Returns Nothing when the relation starts with none of "s*", "d*", "m*", "e*" or "r*".
        ' With blnCombine_Replace_Types set, "e*" is reported as "r".
        Return TAG_Type

    End Function

    'Inputs the Index of Data_MCFiles or User_File_Archive, and outputs the TAG REL_CHAR
    'for the s,d,m,e, or r TAGtype.  If blnCombine_Replace_Types = True, then the file type
    'that is passed "REPLACED" MC FILES is "r" but this can be altered to "e" or "r"
    Public Function Retrieve_MCFTag_Type(ByVal TAG_Num As String, _
                                         Optional ByVal blnCombine_Replace_Types As Boolean = False) As String
        ' Saved because the tag search moves idxData_MCFiles.
        Dim idxSaved_Data_MCFiles As Short = idxData_MCFiles
        Dim TAG_Type As String

        'Searches the Data_MCFile Database for the TAG that equals
        'the TAG NUMBER (passed)..
        If Search.db_Data_MCFiles_Tags(TAG_Num, False, True) Then
            'If it finds the Tag, the TAG type will return if the 1st 2 chars of the
            'strProgram_Relations is "d",'"s", or "m". This variable will determine
            'which identification the Quarantined File is....s = stolen; d= destroyed,
            'and m = modified
            If Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "s*" Then
                TAG_Type = "s"

            ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "d*" Then
                TAG_Type = "d"

            ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "m*" Then
                TAG_Type = "m"

            ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "e*" Then
                If blnCombine_Replace_Types Then
                    TAG_Type = "r"

                Else
                    TAG_Type = "e"

                End If

            ElseIf Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 1, 2) = "r*" Then
                TAG_Type = "r"

            End If

        End If
        ' Put back so the caller's Data_MCFiles position is unchanged.
        idxData_MCFiles = idxSaved_Data_MCFiles

        Return TAG_Type

    End Function

    'Determines the index number of the Affiliation
    Public Function Retrieve_Affiliation(ByVal idxFunding_Company As Short, ByVal idxTarget_Company As Short) As Short

        ' Maps target index 0 to 39 onto Aff1 to Aff40. Any other index falls through and returns
        ' the Short default of 0.
        If idxTarget_Company = 0 Then
            Return User_Companies(idxFunding_Company).Aff1

        ElseIf idxTarget_Company = 1 Then
            Return User_Companies(idxFunding_Company).Aff2

        ElseIf idxTarget_Company = 2 Then
            Return User_Companies(idxFunding_Company).Aff3

        ElseIf idxTarget_Company = 3 Then
            Return User_Companies(idxFunding_Company).Aff4

        ElseIf idxTarget_Company = 4 Then
            Return User_Companies(idxFunding_Company).Aff5

        ElseIf idxTarget_Company = 5 Then
            Return User_Companies(idxFunding_Company).Aff6

        ElseIf idxTarget_Company = 6 Then
            Return User_Companies(idxFunding_Company).Aff7

        ElseIf idxTarget_Company = 7 Then
            Return User_Companies(idxFunding_Company).Aff8

        ElseIf idxTarget_Company = 8 Then
            Return User_Companies(idxFunding_Company).Aff9

        ElseIf idxTarget_Company = 9 Then
            Return User_Companies(idxFunding_Company).Aff10

        ElseIf idxTarget_Company = 10 Then
            Return User_Companies(idxFunding_Company).Aff11

        ElseIf idxTarget_Company = 11 Then
            Return User_Companies(idxFunding_Company).Aff12

        ElseIf idxTarget_Company = 12 Then
            Return User_Companies(idxFunding_Company).Aff13

        ElseIf idxTarget_Company = 13 Then
            Return User_Companies(idxFunding_Company).Aff14

        ElseIf idxTarget_Company = 14 Then
            Return User_Companies(idxFunding_Company).Aff15

        ElseIf idxTarget_Company = 15 Then
            Return User_Companies(idxFunding_Company).Aff16

        ElseIf idxTarget_Company = 16 Then
            Return User_Companies(idxFunding_Company).Aff17

        ElseIf idxTarget_Company = 17 Then
            Return User_Companies(idxFunding_Company).Aff18

        ElseIf idxTarget_Company = 18 Then
            Return User_Companies(idxFunding_Company).Aff19

        ElseIf idxTarget_Company = 19 Then
            Return User_Companies(idxFunding_Company).Aff20

        ElseIf idxTarget_Company = 20 Then
            Return User_Companies(idxFunding_Company).Aff21

        ElseIf idxTarget_Company = 21 Then
            Return User_Companies(idxFunding_Company).Aff22

        ElseIf idxTarget_Company = 22 Then
            Return User_Companies(idxFunding_Company).Aff23

        ElseIf idxTarget_Company = 23 Then
            Return User_Companies(idxFunding_Company).Aff24

        ElseIf idxTarget_Company = 24 Then
            Return User_Companies(idxFunding_Company).Aff25

        ElseIf idxTarget_Company = 25 Then
            Return User_Companies(idxFunding_Company).Aff26

        ElseIf idxTarget_Company = 26 Then
            Return User_Companies(idxFunding_Company).Aff27

        ElseIf idxTarget_Company = 27 Then
            Return User_Companies(idxFunding_Company).Aff28

        ElseIf idxTarget_Company = 28 Then
            Return User_Companies(idxFunding_Company).Aff29

        ElseIf idxTarget_Company = 29 Then
            Return User_Companies(idxFunding_Company).Aff30

        ElseIf idxTarget_Company = 30 Then
            Return User_Companies(idxFunding_Company).Aff31

        ElseIf idxTarget_Company = 31 Then
            Return User_Companies(idxFunding_Company).Aff32

        ElseIf idxTarget_Company = 32 Then
            Return User_Companies(idxFunding_Company).Aff33

        ElseIf idxTarget_Company = 33 Then
            Return User_Companies(idxFunding_Company).Aff34

        ElseIf idxTarget_Company = 34 Then
            Return User_Companies(idxFunding_Company).Aff35

        ElseIf idxTarget_Company = 35 Then
            Return User_Companies(idxFunding_Company).Aff36

        ElseIf idxTarget_Company = 36 Then
            Return User_Companies(idxFunding_Company).Aff37

        ElseIf idxTarget_Company = 37 Then
            Return User_Companies(idxFunding_Company).Aff38

        ElseIf idxTarget_Company = 38 Then
            Return User_Companies(idxFunding_Company).Aff39

        ElseIf idxTarget_Company = 39 Then
            Return User_Companies(idxFunding_Company).Aff40

        End If

    End Function

    'Determines the index number of the Affiliation
    Public Function Retrieve_Affiliation(ByVal strFunding_Company As String, ByVal strTarget_Company As String) As Short

        Dim idxFunding_Company, idxTarget_Company As Short

        ' The second search overwrites idxUser_Companies. The funding index has to be copied out
        ' before it runs.
        If Search.db_User_Companies(strFunding_Company, False, True, True) Then
            idxFunding_Company = idxUser_Companies

            If Search.db_User_Companies(strTarget_Company, False, True, True) Then
                idxTarget_Company = idxUser_Companies

            Else  'If the Company does not exist, the Target will have no Affiliation with it. 
                ' An unknown company on either side gives 50, a fixed fallback value. The numeric
                ' lookup overload gives 0 for an index it does not map.
                Return 50

            End If

        Else  'If the Funding Company does not exist (such as when an Account is not made) it will 
            'default the Affiliation as "Neutral"
            Return 50

        End If

        ' The target company's position in User_Companies chooses the Aff field. Only positions 0
        ' to 39 are mapped, and any later position returns 0.
        If idxTarget_Company = 0 Then
            Return User_Companies(idxFunding_Company).Aff1

        ElseIf idxTarget_Company = 1 Then
            Return User_Companies(idxFunding_Company).Aff2

        ElseIf idxTarget_Company = 2 Then
            Return User_Companies(idxFunding_Company).Aff3

        ElseIf idxTarget_Company = 3 Then
            Return User_Companies(idxFunding_Company).Aff4

        ElseIf idxTarget_Company = 4 Then
            Return User_Companies(idxFunding_Company).Aff5

        ElseIf idxTarget_Company = 5 Then
            Return User_Companies(idxFunding_Company).Aff6

        ElseIf idxTarget_Company = 6 Then
            Return User_Companies(idxFunding_Company).Aff7

        ElseIf idxTarget_Company = 7 Then
            Return User_Companies(idxFunding_Company).Aff8

        ElseIf idxTarget_Company = 8 Then
            Return User_Companies(idxFunding_Company).Aff9

        ElseIf idxTarget_Company = 9 Then
            Return User_Companies(idxFunding_Company).Aff10

        ElseIf idxTarget_Company = 10 Then
            Return User_Companies(idxFunding_Company).Aff11

        ElseIf idxTarget_Company = 11 Then
            Return User_Companies(idxFunding_Company).Aff12

        ElseIf idxTarget_Company = 12 Then
            Return User_Companies(idxFunding_Company).Aff13

        ElseIf idxTarget_Company = 13 Then
            Return User_Companies(idxFunding_Company).Aff14

        ElseIf idxTarget_Company = 14 Then
            Return User_Companies(idxFunding_Company).Aff15

        ElseIf idxTarget_Company = 15 Then
            Return User_Companies(idxFunding_Company).Aff16

        ElseIf idxTarget_Company = 16 Then
            Return User_Companies(idxFunding_Company).Aff17

        ElseIf idxTarget_Company = 17 Then
            Return User_Companies(idxFunding_Company).Aff18

        ElseIf idxTarget_Company = 18 Then
            Return User_Companies(idxFunding_Company).Aff19

        ElseIf idxTarget_Company = 19 Then
            Return User_Companies(idxFunding_Company).Aff20

        ElseIf idxTarget_Company = 20 Then
            Return User_Companies(idxFunding_Company).Aff21

        ElseIf idxTarget_Company = 21 Then
            Return User_Companies(idxFunding_Company).Aff22

        ElseIf idxTarget_Company = 22 Then
            Return User_Companies(idxFunding_Company).Aff23

        ElseIf idxTarget_Company = 23 Then
            Return User_Companies(idxFunding_Company).Aff24

        ElseIf idxTarget_Company = 24 Then
            Return User_Companies(idxFunding_Company).Aff25

        ElseIf idxTarget_Company = 25 Then
            Return User_Companies(idxFunding_Company).Aff26

        ElseIf idxTarget_Company = 26 Then
            Return User_Companies(idxFunding_Company).Aff27

        ElseIf idxTarget_Company = 27 Then
            Return User_Companies(idxFunding_Company).Aff28

        ElseIf idxTarget_Company = 28 Then
            Return User_Companies(idxFunding_Company).Aff29

        ElseIf idxTarget_Company = 29 Then
            Return User_Companies(idxFunding_Company).Aff30

        ElseIf idxTarget_Company = 30 Then
            Return User_Companies(idxFunding_Company).Aff31

        ElseIf idxTarget_Company = 31 Then
            Return User_Companies(idxFunding_Company).Aff32

        ElseIf idxTarget_Company = 32 Then
            Return User_Companies(idxFunding_Company).Aff33

        ElseIf idxTarget_Company = 33 Then
            Return User_Companies(idxFunding_Company).Aff34

        ElseIf idxTarget_Company = 34 Then
            Return User_Companies(idxFunding_Company).Aff35

        ElseIf idxTarget_Company = 35 Then
            Return User_Companies(idxFunding_Company).Aff36

        ElseIf idxTarget_Company = 36 Then
            Return User_Companies(idxFunding_Company).Aff37

        ElseIf idxTarget_Company = 37 Then
            Return User_Companies(idxFunding_Company).Aff38

        ElseIf idxTarget_Company = 38 Then
            Return User_Companies(idxFunding_Company).Aff39

        ElseIf idxTarget_Company = 39 Then
            Return User_Companies(idxFunding_Company).Aff40

        End If

    End Function

    'Uses the name of the company passed and sifts through the Data_MCFiles (Sabotage Files only)
    'list to find one PRT_MOD file..It will continue to loop until it finds a file that starts with the 
    'destroyed tag ("d*"). If it finds a file matching that criteria, the randomly selects from the file(s)..
    Public Function Select_MCFile_To_Destroy(ByVal strCompany_Name As String) As String
        Dim intTotal_PRT_MODs As Short
        ' The name is cut to 8 characters first and then lowercased and trimmed. For example,
        ' "Data Co Ltd" becomes "Data Co " and then "d*data co". The relation must equal this
        ' string exactly.
        Dim strTag_Relation As String = "d*" & Mid(strCompany_Name, 1, 8).ToLower.Trim
        ' Holds the tags of the matches found, indexed from 0.
        Dim PRT_MOD_Files(100) As String

        'Searches the Data_Mcfiles and searched the Program_Relations for "d*=companyname"  (d*computex, d*valuesoft, etc..)
        If Nav.db_Data_MCFiles("first") Then
            Do
                'If it finds a CorreSPoinding tag.. 
                If Data_MCFiles(idxData_MCFiles).strProgram_Relations = strTag_Relation Then
                    'Save the TAG
                    PRT_MOD_Files(intTotal_PRT_MODs) = Retrieve_MCFTag(idxData_MCFiles, True)

                    'Increase the PRT_MOD file total
                    intTotal_PRT_MODs += 1

                End If

                'Searches for the next entry
            Loop Until Not Nav.db_Data_MCFiles("next")

        End If

        'Randomly selects a Tag number from the array
        If intTotal_PRT_MODs > 1 Then
            ' Passes 0 and count - 1 as the bounds, so the draw covers only the filled slots.
            Return PRT_MOD_Files(RandomNumber.Generate(0, (intTotal_PRT_MODs - 1), 0))

        ElseIf intTotal_PRT_MODs = 1 Then
            ' A single match is returned directly, without drawing a random number.
            Return PRT_MOD_Files(0)

        Else
            ' No match returns an empty string, not Nothing.
            Return ""

        End If

    End Function

    'Uses the name of the company passed and sifts through the Data_MCFiles (Sabotage Files only)
    'list to find one PRT_MOD file..It will continue to loop until it finds a file that starts with the 
    'stolen tag ("s*"). If it finds a file matching that criteria, the randomly selects from the file(s)..
    Public Function Select_MCFile_To_Steal(ByVal strCompany_Name As String) As String
        Dim intTotal_PRT_MODs As Short
        ' Built the same way as the destroy tag. For example, "Data Co Ltd" gives "s*data co".
        Dim strTag_Relation As String = "s*" & Mid(strCompany_Name, 1, 8).ToLower.Trim
        Dim PRT_MOD_Files(100) As String

        'Searches the Data_MCfiles and searched the Program_Relations for "s*=companyname"  (s*computex, s*valuesoft, etc..)
        If Nav.db_Data_MCFiles("first") Then
            Do
                'If it finds a CorreSPoinding tag.. 
                If Data_MCFiles(idxData_MCFiles).strProgram_Relations = strTag_Relation Then
                    'Save the TAG
                    PRT_MOD_Files(intTotal_PRT_MODs) = Retrieve_MCFTag(idxData_MCFiles, True)

                    'Increase the PRT_MOD file total
                    intTotal_PRT_MODs += 1

                End If

                'Searches for the next entry
            Loop Until Not Nav.db_Data_MCFiles("next")

        End If

        'Randomly selects a Tag number from the array
        If intTotal_PRT_MODs > 1 Then
            ' Draws over the filled slots only, using 0 and count - 1 as the bounds.
            Return PRT_MOD_Files(RandomNumber.Generate(0, (intTotal_PRT_MODs - 1), 0))

        ElseIf intTotal_PRT_MODs = 1 Then
            Return PRT_MOD_Files(0)

        Else
            ' No match returns an empty string.
            Return ""

        End If

    End Function

    'Uses the name of the company passed and sifts through the Data_MCFiles (Sabotage Files only)
    'list to find "e*" files that have a linked "r*" replacement file. If it finds files matching
    'that criteria, it randomly selects one pair from them..
    Public Function Select_MCFile_To_Replace(ByVal strCompany_Name As String, _
                                          ByRef strReplacee_Tag As String, _
                                          ByRef strReplacer_Tag As String) As Boolean

        Dim idxSaved_Data_MCFiles As Short
        Dim intTotal_PRT_MODs As Short
        ' Both tags use the same cut-then-trim rule. "Data Co Ltd" gives "e*data co" and "r*data
        ' co".
        Dim VirusTag_To_Replace As String = "e*" & Mid(strCompany_Name, 1, 8).ToLower.Trim
        Dim VirusTag_Replacement As String = "r*" & Mid(strCompany_Name, 1, 8).ToLower.Trim
        ' The two arrays are paired by index. Slot i always holds a replacee and its replacer.
        Dim aReplacee_Tags(100) As String
        Dim aReplacer_Tags(100) As String

        'Searches the Data_MCfiles and searched the Program_Relations for '"R*" & gets the Virus Tag
        'and Replacer Tag (R*computex, R*valuesoft, etc..)
        If Nav.db_Data_MCFiles("first") Then
            Do
                'If it finds a CorreSPoinding tag.. 
                If Data_MCFiles(idxData_MCFiles).strProgram_Relations = VirusTag_To_Replace Then
                    'Save the TAG
                    aReplacee_Tags(intTotal_PRT_MODs) = Retrieve_MCFTag(idxData_MCFiles, True)

                    'Lets find out if there is a Replacee for this specific Replacer Tag by first saving 
                    'the current Data_MCFFiles value and then searching the entire list of Data_MCFiles
                    'for a file that EQUALS "R*COMPANY, and if there is a file when passing that Data_MCFiles 
                    'record to the Database as a search criteria; It will be found
                    idxSaved_Data_MCFiles = idxData_MCFiles
                    ' Looks for a record with the same directory and file name that carries the
                    ' "r*" relation. An "e*" file with no such partner writes its tag into the
                    ' slot, but the count is not advanced, so the next pair overwrites it.
                    If Search.db_Data_MCFiles(Data_MCFiles(idxData_MCFiles).strFile_Directory & _
                                       Data_MCFiles(idxData_MCFiles).strFile_Name, _
                                       VirusTag_Replacement, False, True) Then
                        'Save the TAG of the R* E* :"LINKED" PAIR
                        aReplacer_Tags(intTotal_PRT_MODs) = Retrieve_MCFTag(idxData_MCFiles, True)

                        'Increase the PRT_MOD file total
                        intTotal_PRT_MODs += 1

                    End If

                    ' The search moved idxData_MCFiles. Restoring it makes the following Nav
                    ' "next" continue from the "e*" record instead of from the replacer.
                    idxData_MCFiles = idxSaved_Data_MCFiles

                End If

                'Searches for the next entry
            Loop Until Not Nav.db_Data_MCFiles("next")

        End If

        'Randomly selects a Tag number from the array
        If intTotal_PRT_MODs >= 1 Then
            ' One draw picks the pair, so the replacee and replacer always come from the same
            ' slot.
            Dim IDX As Short = RandomNumber.Generate(0, (intTotal_PRT_MODs - 1), 0)
            strReplacee_Tag = aReplacee_Tags(IDX)
            strReplacer_Tag = aReplacer_Tags(IDX)

            Return True

        Else
            ' The ByRef tags are left untouched when no pair is found.
            Return False

        End If

    End Function

    'Randomly selects the index of a virus owned by the current user
    Public Function Select_Random_Virus_Index()
        Dim bln_Fnd As Boolean = False
        Dim numRandom As Short
        Dim blnOwns_Any As Boolean = False

        ' Checks that at least one record in the drawn range belongs to the current user. If
        ' none does, no draw is made and 0 is returned.
        For idxCheck As Integer = 0 To Math.Min(CInt(intUser_Virus_Records), User_Virus.GetUpperBound(0))
            If User_Virus(idxCheck).strOwner = User_Data(idxUser_Data).strName Then blnOwns_Any = True
        Next

        Do Until bln_Fnd = True Or Not blnOwns_Any
            ' Draws with 0 and intUser_Virus_Records as the bounds.
            numRandom = RandomNumber.Generate(0, CInt(intUser_Virus_Records), 0)
            ' Keeps drawing until the drawn record's owner equals the current user's name.
            If User_Virus(numRandom).strOwner = User_Data(idxUser_Data).strName Then
                bln_Fnd = True

            End If

        Loop

        ' The function has no declared type, so the Short index is returned as an Object.
        Return numRandom

    End Function

End Module
