' Answers lookup questions over the kernel's shared in-memory tables. It checks that a program the
' user owns is usable, and it retrieves port, task, preset-count, subscription, configuration,
' password, virus-defense, company-owner and server-grade values. Most routines save a shared
' cursor index such as GD.idxUser_File_Archive, GD.idxData_Ports or idxTask_Manager, move it
' through Nav or Search calls, and put it back before returning so the caller's position survives.
' Authenticate_Program relies on Search leaving GD.idxUser_File_Archive on the matched record and
' on Retrieve_Preset_Total_Files for its health percentage. It reports problems through
' Add.db_User_QUE with a FutureTime stamp.
Partial Module Kernel

    ''' <summary>
    ''' Lowercases the genre, then probes the users archive for that genre's program files in a
    ''' fixed order and takes the first one found. It rejects a program whose own file is encrypted,
    ''' compressed or infected. Otherwise it walks every archive entry against the preset table to
    ''' count matched and damaged files. Version and health go back through the ByRef arguments.
    ''' Every early exit restores GD.idxUser_File_Archive, as does the normal end.
    ''' </summary>
    Public Function Authenticate_Program(ByVal strProgram_Genre As String, Optional ByRef intReturn_Version As Short = 0, Optional ByRef intOperating_Percent As Short = 100, Optional ByVal blnTerminal_Submit_Enabled As Boolean = True) As Boolean
        ' The caller's archive cursor, written back on every exit path because the searches below
        ' move it.
        Dim idxUser_File_Archive_Origin As Short = GD.idxUser_File_Archive 'File System
        Dim blnProgram_Operational As Boolean 'Virus,Decryption & subcryption system
        Dim blnDont_Check_Data As Boolean 'No critical data check
        Dim intProgram_Operational_File_Stack As Short 'Files scanned-input
        Dim strProper_Executable_File_Name As String 'Operational File name
        Dim blnAllow_Search As Boolean 'File system
        ' Stays -1 unless a search matches, and it is only used as an index when blnAllow_Search
        ' is True, which happens in the same branch that assigns it.
        Dim idxUser_File_Archive As Short = -1 'File system
        Dim intCritical_Files_Damaged As Short 'Files scanned-counter
        Dim strFile_Path As String 'File system
        Dim strParam_2 As String 'File system
        Dim strParam_3 As String 'File system

        ' Makes the genre match case-insensitive, so "Decrypt" and "DECRYPT" both select the
        ' decrypt branch. An unknown genre falls through with blnAllow_Search False.
        strProgram_Genre = strProgram_Genre.ToLower
        If strProgram_Genre = "decrypt" Then
            'Decrypt Defined
            If Search.db_User_File_Archive_Data("decrypt1", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                ' The successful search leaves GD.idxUser_File_Archive on the found record, which
                ' is captured just above. Versions are tried lowest first, so a user holding both
                ' decrypt2 and decrypt4 is reported as version 2.
                intReturn_Version = 1
                strProper_Executable_File_Name = "decrypt1"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("decrypt2", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 2
                strProper_Executable_File_Name = "decrypt2"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("decrypt3", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 3
                strProper_Executable_File_Name = "decrypt3"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("decrypt4", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 4
                strProper_Executable_File_Name = "decrypt4"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("decrypt5", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 5
                strProper_Executable_File_Name = "decrypt5"
                blnAllow_Search = True
            End If
        ElseIf strProgram_Genre = "subcrypt" Then
            'Subcrypt Defined
            If Search.db_User_File_Archive_Data("subcrypt1", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                ' Same lowest-version-first rule as the decrypt branch: subcrypt1 wins over any
                ' higher subcrypt file.
                intReturn_Version = 1
                strProper_Executable_File_Name = "subcrypt1"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("subcrypt2", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 2
                strProper_Executable_File_Name = "subcrypt2"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("subcrypt3", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 3
                strProper_Executable_File_Name = "subcrypt3"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("subcrypt4", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 4
                strProper_Executable_File_Name = "subcrypt4"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("subcrypt5", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 5
                strProper_Executable_File_Name = "subcrypt5"
                blnAllow_Search = True
            End If
        ElseIf strProgram_Genre = "archiver" Then
            'Archiver Defined
            If Search.db_User_File_Archive_Data("archiver1", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                ' Only three archiver versions are probed, so an archiver4 file would not be
                ' recognised here.
                intReturn_Version = 1
                strProper_Executable_File_Name = "archiver1"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("archiver2", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 2
                strProper_Executable_File_Name = "archiver2"
                blnAllow_Search = True
            ElseIf Search.db_User_File_Archive_Data("archiver3", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 3
                strProper_Executable_File_Name = "archiver3"
                blnAllow_Search = True
            End If
        ElseIf strProgram_Genre = "ipscan" Then
            'Ip Scan Defined
            If Search.db_User_File_Archive_Data("ipscan", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                ' The scanners exist in one version only, so a found file always reports version
                ' 1.
                intReturn_Version = 1
                strProper_Executable_File_Name = "ipscan"
                blnAllow_Search = True
            End If
        ElseIf strProgram_Genre = "pscan" Then
            'Port Scan Defined
            If Search.db_User_File_Archive_Data("pscan", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 1
                strProper_Executable_File_Name = "pscan"
                blnAllow_Search = True
            End If
        ElseIf strProgram_Genre = "login_generator" Then
            'Login Generator Defined
            If Search.db_User_File_Archive_Data("login_generator", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 1
                strProper_Executable_File_Name = "login_generator"
                ' Setting this skips the preset-file scan below, so the function returns True as
                ' soon as the program file itself passes the layer and infection checks, and
                ' intOperating_Percent keeps whatever value the caller passed.
                blnDont_Check_Data = True
                blnAllow_Search = True
            End If
        ElseIf strProgram_Genre = "library_generator" Then
            'Library Generator Defined
            If Search.db_User_File_Archive_Data("library_generator", "users", False, True) Then
                'Get
                idxUser_File_Archive = GD.idxUser_File_Archive
                intReturn_Version = 1
                strProper_Executable_File_Name = "library_generator"
                ' Same shortcut as login_generator: no preset scan and no operating-status
                ' message.
                blnDont_Check_Data = True
                blnAllow_Search = True
            End If
        End If
        'Check
        If blnAllow_Search Then
            'Determine Integrity of Archive
            If User_File_Archive(idxUser_File_Archive).intEncrypted > 0 Or User_File_Archive(idxUser_File_Archive).intCompressed > 0 Then
                'Notify
                If blnTerminal_Submit_Enabled Then
                    ' GD.idxUser_File_Archive still points at the record the search just found, so
                    ' the message names the rejected program file. The program fails if either the
                    ' encrypted or the compressed counter is above zero.
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(GD.idxUser_File_Archive).strFile_Name & " executable is broken.", "Error", "")
                End If
                'End Module
                Authenticate_Program = False
                ' Restore before leaving so callers keep their archive position after a failure.
                GD.idxUser_File_Archive = idxUser_File_Archive_Origin
                Exit Function
            Else
                'Determine Infection Status
                strParam_2 = ""
                strParam_3 = ""
                ' The infection test runs only when the file has no encryption or compression
                ' layer, and any positive result rejects the program outright.
                If IS_Infected(strParam_2, strParam_3) Then
                    'Notify
                    If blnTerminal_Submit_Enabled Then
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(GD.idxUser_File_Archive).strFile_Name & " executable is infected.", "Error", "")
                    End If
                    'End Module
                    Authenticate_Program = False
                    GD.idxUser_File_Archive = idxUser_File_Archive_Origin
                    Exit Function
                End If
            End If
            'Return Success
            Authenticate_Program = True
            'Does Data Require Critical Check?
            If Not blnDont_Check_Data Then
                'Critical Files
                If intReturn_Version > 0 Then
                    'Start with First User_File_Archive
                    If Nav.db_User_File_Archive("users", True) Then
                        'Search User_File_Archive
                        Do
                            'Start with first file in presets
                            If Nav.db_Data_File_Presets("first") Then
                                'Set Termination
                                blnProgram_Operational = False
                                ' Reset for each archive entry so the inner loop stops at the
                                ' first preset that matches this entry. An entry matches a preset
                                ' related to the program when its full path equals the preset
                                ' path. It also matches when the preset directory starts with
                                ' (programs), (system) or (documents): that token plus one
                                ' character is dropped and the rest is appended to the OS
                                ' directory. For example, "(programs)\tools\" keeps "tools\" from
                                ' character 12 on.
                                Do
                                    'Lock on to the program only on its designated path
                                    If Data_File_Presets(idxData_File_Presets).strProgram_Relations = strProper_Executable_File_Name Then
                                        'Path
                                        strFile_Path = User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & User_File_Archive(GD.idxUser_File_Archive).strFile_Name
                                        'Local, (Programs), (System) or (Documents)
                                        If strFile_Path = Data_File_Presets(idxData_File_Presets).strFile_Directory & Data_File_Presets(idxData_File_Presets).strFile_Name _
                                            OrElse Retrieve_OS_Programs_DIR(CFG.OS(1).Name) & Mid(Data_File_Presets(idxData_File_Presets).strFile_Directory, Len("(programs)") + 2, 100) & Data_File_Presets(idxData_File_Presets).strFile_Name = strFile_Path _
                                            OrElse Retrieve_OS_System_DIR(CFG.OS(1).Name) & Mid(Data_File_Presets(idxData_File_Presets).strFile_Directory, Len("(system)") + 2, 100) & Data_File_Presets(idxData_File_Presets).strFile_Name = strFile_Path _
                                            OrElse Retrieve_OS_Documents_DIR(CFG.OS(1).Name) & Mid(Data_File_Presets(idxData_File_Presets).strFile_Directory, Len("(documents)") + 2, 100) & Data_File_Presets(idxData_File_Presets).strFile_Name = strFile_Path Then
                                            'Found it!
                                            blnProgram_Operational = True
                                            'Stack one file scanned
                                            intProgram_Operational_File_Stack = intProgram_Operational_File_Stack + 1
                                            'Does user_file_archive file have a decryption layer?
                                            If User_File_Archive(GD.idxUser_File_Archive).intEncrypted > 0 Then
                                                'File
                                                If IS_File_Program_Critical(Data_File_Presets(idxData_File_Presets).strFile_Type) Then
                                                    'Notify
                                                    If blnTerminal_Submit_Enabled Then
                                                        ' A matched file still adds to the scanned stack
                                                        ' even when its preset type is not program-critical,
                                                        ' but only critical types count as damaged. An
                                                        ' encryption layer is checked before compression, so
                                                        ' a file with both counts once.
                                                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & User_File_Archive(GD.idxUser_File_Archive).strFile_Name & " is encrypted.", "Error", "")
                                                    End If
                                                    'Stack 1 Crit damage file
                                                    intCritical_Files_Damaged = intCritical_Files_Damaged + 1
                                                End If
                                                'Does user_file_archive file have a compressed layer?
                                            ElseIf User_File_Archive(GD.idxUser_File_Archive).intCompressed > 0 Then
                                                'File
                                                If IS_File_Program_Critical(Data_File_Presets(idxData_File_Presets).strFile_Type) Then
                                                    'Notify
                                                    If blnTerminal_Submit_Enabled Then
                                                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & User_File_Archive(GD.idxUser_File_Archive).strFile_Name & " is compressed.", "Error", "")
                                                    End If
                                                    'Stack 1 Crit damage file
                                                    intCritical_Files_Damaged = intCritical_Files_Damaged + 1
                                                End If
                                            Else
                                                'Check data for infection
                                                strParam_3 = ""
                                                strParam_2 = ""
                                                ' Infection is tested only on matched files with
                                                ' neither layer, and again counts as damage only for
                                                ' program-critical preset types.
                                                If IS_Infected(strParam_3, strParam_2) Then
                                                    'File
                                                    If IS_File_Program_Critical(Data_File_Presets(idxData_File_Presets).strFile_Type) Then
                                                        'Notify
                                                        If blnTerminal_Submit_Enabled Then
                                                            Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & User_File_Archive(GD.idxUser_File_Archive).strFile_Name & " is infected.", "Error", "")
                                                        End If
                                                        'Stack 1 crit damage file
                                                        intCritical_Files_Damaged = intCritical_Files_Damaged + 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                    'Soon as known file with same name as current File_Archive, found
                                    If blnProgram_Operational Then
                                        'End Module
                                        Exit Do
                                    End If
                                Loop Until Not Nav.db_Data_File_Presets("next")
                            Else
                                'File system
                                'ERROR
                                'End Module
                                Authenticate_Program = False
                                ' A preset table that cannot be positioned at its first row fails
                                ' the whole check, even though Authenticate_Program was already
                                ' set True above.
                                GD.idxUser_File_Archive = idxUser_File_Archive_Origin
                                Exit Function
                            End If
                            'Search user_file_archive
                        Loop Until Not Nav.db_User_File_Archive("ipnext", True)
                        'Operating percent
                        Try
                            ' Counts are Short and "/" yields a Double, rounded back into a Short.
                            ' For example, 4 matched files, 1 damaged and 5 related presets give
                            ' (4-1)/5*100 = 60. Matches are counted per archive entry, so
                            ' duplicate files can push the value above 100.
                            intOperating_Percent = (intProgram_Operational_File_Stack - intCritical_Files_Damaged) / Retrieve_Preset_Total_Files(strProper_Executable_File_Name, False) * 100
                        Catch
                            ' A preset total of 0 makes the division produce Infinity or NaN, and
                            ' converting that to Short throws. Any such failure reports 1 percent
                            ' rather than aborting.
                            intOperating_Percent = 1
                        End Try
                        'Script stack: immediate/callback
                        If blnTerminal_Submit_Enabled Then
                            'Decrypt
                            If strProper_Executable_File_Name = "decrypt1" Or strProper_Executable_File_Name = "decrypt2" Or strProper_Executable_File_Name = "decrypt3" Or strProper_Executable_File_Name = "decrypt4" Or strProper_Executable_File_Name = "decrypt5" Then
                                ' Only a degraded program (below 100) gets a status line.
                                ' FormatPercent with 0 decimals turns 60 into "60%", prefixed by
                                ' the display name and the version, for example "Decrypter v2.0".
                                If intOperating_Percent < 100 Then
                                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Decrypter v" & intReturn_Version & ".0" & " Operating Status: " & FormatPercent(intOperating_Percent / 100, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), "", "")
                                End If
                                'Subcrypt
                            ElseIf strProper_Executable_File_Name = "subcrypt1" Or strProper_Executable_File_Name = "subcrypt2" Or strProper_Executable_File_Name = "subcrypt3" Or strProper_Executable_File_Name = "subcrypt4" Or strProper_Executable_File_Name = "subcrypt5" Then
                                If intOperating_Percent < 100 Then
                                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Subcrypt v" & intReturn_Version & ".0" & " Operating Status: " & FormatPercent(intOperating_Percent / 100, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), "", "")
                                End If
                                'Archiver
                            ElseIf strProper_Executable_File_Name = "archiver1" Or strProper_Executable_File_Name = "archiver2" Or strProper_Executable_File_Name = "archiver3" Then
                                If intOperating_Percent < 100 Then
                                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Archiver v" & intReturn_Version & ".0" & " Operating Status: " & FormatPercent(intOperating_Percent / 100, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), "", "")
                                End If
                                'Ipscan
                            ElseIf strProper_Executable_File_Name = "ipscan" Then
                                If intOperating_Percent < 100 Then
                                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "IPScanner v" & intReturn_Version & ".0" & " Operating Status: " & FormatPercent(intOperating_Percent / 100, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), "", "")
                                End If
                                'pscan
                            ElseIf strProper_Executable_File_Name = "pscan" Then
                                If intOperating_Percent < 100 Then
                                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Port Scanner v" & intReturn_Version & ".0" & " Operating Status: " & FormatPercent(intOperating_Percent / 100, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), "", "")
                                End If
                            End If
                        End If
                        'Return Success
                        Authenticate_Program = True
                        'Search for User_File_Archive
                    Else
                        'ERROR
                        'End Module
                        Authenticate_Program = False
                        ' Reached when the user archive cannot be positioned at its first entry,
                        ' so no file scan is possible.
                        GD.idxUser_File_Archive = idxUser_File_Archive_Origin
                        Exit Function
                    End If
                    'No Version detected- ERROR
                Else
                    'Notify
                    If blnTerminal_Submit_Enabled Then
                        ' Reached only when intReturn_Version is not positive after a program file
                        ' was found.
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Unable to Locate Executable", "Error", "")
                    End If
                    'End Module
                    GD.idxUser_File_Archive = idxUser_File_Archive_Origin
                    Authenticate_Program = False
                    Exit Function
                End If
                'Just Return TRUE
            Else
                'Return Success
                Authenticate_Program = True
            End If
            'Negative
        Else
            'Notify
            If blnTerminal_Submit_Enabled Then
                ' Covers both an unknown genre and a known genre with none of its program files in
                ' the users archive.
                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Executable could not be located", "Error", "")
            End If
            'End Module
            Authenticate_Program = False
            GD.idxUser_File_Archive = idxUser_File_Archive_Origin
            Exit Function
        End If
        'Restore Kernel's File_Archive Pointer
        GD.idxUser_File_Archive = idxUser_File_Archive_Origin
    End Function
    ''' <summary>
    ''' Returns the position in Data_Ports of the entry with the given port number, or -1. blnFound
    ''' is never set, so the scan always runs to the last row, and with duplicate port numbers the
    ''' last match wins. GD.idxData_Ports is restored afterwards.
    ''' </summary>
    Public Function Retrieve_Port_Index(ByVal intPort_Number As Short) As Short
        Dim blnFound As Boolean
        Dim idxData_Ports_Origin As Short = GD.idxData_Ports

        Retrieve_Port_Index = -1
        If Nav.db_Data_Ports("first") Then
            Do
                If Data_Ports(GD.idxData_Ports).intPort = intPort_Number Then
                    Retrieve_Port_Index = GD.idxData_Ports
                End If
            Loop Until blnFound OrElse Not Nav.db_Data_Ports("next")
        End If

        GD.idxData_Ports = idxData_Ports_Origin
    End Function
    ''' <summary>
    ''' Maps the port's type code to a label: 1 gives "File Upload", 2 gives "Connection", and any
    ''' other code gives "Miscellaneous". An unknown port number leaves the String result at
    ''' Nothing. The scan runs to the end, so the last matching row decides.
    ''' </summary>
    Public Function Retrieve_Port_Type(ByVal intPort_Number As Short) As String
        Dim blnFound As Boolean
        Dim idxData_Ports_Origin As Short = GD.idxData_Ports

        If Nav.db_Data_Ports("first") Then
            Do
                If Data_Ports(GD.idxData_Ports).intPort = intPort_Number Then
                    If Data_Ports(GD.idxData_Ports).intType = 1 Then
                        Retrieve_Port_Type = "File Upload"
                    ElseIf Data_Ports(GD.idxData_Ports).intType = 2 Then
                        Retrieve_Port_Type = "Connection"
                    Else
                        Retrieve_Port_Type = "Miscellaneous"
                    End If
                End If
            Loop Until blnFound OrElse Not Nav.db_Data_Ports("next")
        End If

        GD.idxData_Ports = idxData_Ports_Origin
    End Function
    ''' <summary>
    ''' Returns the level of the last matching port row, or 0 when the port number is absent or the
    ''' table is empty. The caller's port cursor is restored.
    ''' </summary>
    Public Function Retrieve_Port_Level(ByVal intPort_Number As Short) As Short
        Dim blnFound As Boolean
        Dim idxData_Ports_Origin As Short = GD.idxData_Ports

        If Nav.db_Data_Ports("first") Then
            Do
                If Data_Ports(GD.idxData_Ports).intPort = intPort_Number Then
                    Retrieve_Port_Level = Data_Ports(GD.idxData_Ports).intLevel
                End If
            Loop Until blnFound OrElse Not Nav.db_Data_Ports("next")
        End If

        GD.idxData_Ports = idxData_Ports_Origin
    End Function
    ''' <summary>
    ''' Finds the first Task_Manager slot whose task name equals the argument exactly, which makes
    ''' the test case-sensitive, and returns -1 when none does. It borrows the shared
    ''' idxTask_Manager as its loop counter and puts the original value back before returning.
    ''' </summary>
    Public Function Retrieve_Task_Number(ByVal strProccess_Name As String) As Short
        Dim HasBeenFound As Boolean
        Dim idxTask_Manager_Origin As Short = idxTask_Manager
        Dim Proccess_Name As String

        idxTask_Manager = 0
        ' The index only advances on a mismatch, so on a hit it still points at the matching slot
        ' when the loop ends. An empty array ends the loop at once and yields -1.
        Do Until HasBeenFound Or idxTask_Manager = Task_Manager.GetLength(0)
            'Local Proccess Established
            Proccess_Name = Task_Manager(idxTask_Manager).strTask_Name

            'Search for Proccess
            If Proccess_Name = strProccess_Name Then
                HasBeenFound = True
            Else
                idxTask_Manager = idxTask_Manager + 1
            End If
        Loop

        'Validity
        If Not HasBeenFound Then
            Retrieve_Task_Number = -1
        Else
            Retrieve_Task_Number = idxTask_Manager
        End If

        'Return Kernel to original point
        idxTask_Manager = idxTask_Manager_Origin
    End Function
    ''' <summary>
    ''' Counts preset rows whose program relation equals the argument, ignoring case. With
    ''' blnCheck_Program_Relevance True, only rows of program-critical file types count. The result
    ''' defaults to 0 when nothing matches, which sends Authenticate_Program's percentage into its
    ''' Catch branch. GD.idxData_File_Presets is restored at the end.
    ''' </summary>
    Public Function Retrieve_Preset_Total_Files(ByVal strProgram_Relations As String, Optional ByVal blnCheck_Program_Relevance As Boolean = False) As Short
        Dim idxData_File_Presets_Origin As Short = GD.idxData_File_Presets 'Store

        'Find File_Presets/operating system
        If Nav.db_Data_File_Presets("first") Then
            Do
                'Path
                If Data_File_Presets(GD.idxData_File_Presets).strProgram_Relations.ToLower = strProgram_Relations.ToLower Then
                    'Program Relevant
                    If blnCheck_Program_Relevance Then
                        'Relevant
                        If IS_File_Program_Critical(Data_File_Presets(GD.idxData_File_Presets).strFile_Type) Then
                            'Stack up file presets
                            Retrieve_Preset_Total_Files = Retrieve_Preset_Total_Files + 1
                        End If
                    Else
                        'Stack up file presets
                        Retrieve_Preset_Total_Files = Retrieve_Preset_Total_Files + 1
                    End If
                End If
            Loop Until Not Nav.db_Data_File_Presets("next")
        End If

        ' Restore so a caller iterating presets is not disturbed by this count.
        GD.idxData_File_Presets = idxData_File_Presets_Origin
    End Function
    ''' <summary>
    ''' Returns the data of the users-archive record named "SubscriptionSubscription Login", or
    ''' Nothing when no such record exists. The saved index is held in a String and converted back
    ''' on restore.
    ''' </summary>
    Public Function Retrieve_SS_Login_Username() As String
        Dim idxUser_File_Archive_Origin As String = idxUser_File_Archive

        'Establish
        If Search.db_User_File_Archive("SubscriptionSubscription Login", "users", False) Then Retrieve_SS_Login_Username = User_File_Archive(idxUser_File_Archive).strFile_Data

        'Restore
        idxUser_File_Archive = idxUser_File_Archive_Origin
    End Function
    ''' <summary>
    ''' The record's text is converted implicitly to Boolean, so "True", "False" or numeric text
    ''' work, with "0" giving False. Other text raises an InvalidCastException. A missing record
    ''' returns False.
    ''' </summary>
    Public Function Retrieve_SS_Subscription_Status() As Boolean
        Dim idxUser_File_Archive_Origin As String = idxUser_File_Archive

        'Establish
        If Search.db_User_File_Archive("SubscriptionSS Subscriber", "users", False) Then Retrieve_SS_Subscription_Status = User_File_Archive(idxUser_File_Archive).strFile_Data

        'Restore
        idxUser_File_Archive = idxUser_File_Archive_Origin
    End Function
    ''' <summary>
    ''' The fee is copied only when the record exists and its data is numeric. Text "25" returns 25,
    ''' "12.6" rounds to 13, and missing or non-numeric data returns 0.
    ''' </summary>
    Public Function Retrieve_SS_Subscription_Fee() As Short
        Dim idxUser_File_Archive_Origin As String = idxUser_File_Archive

        'Establish
        If Search.db_User_File_Archive("SubscriptionSubscriber Fee", "users", False) Then If IsNumeric(User_File_Archive(idxUser_File_Archive).strFile_Data) Then Retrieve_SS_Subscription_Fee = User_File_Archive(idxUser_File_Archive).strFile_Data

        'Restore
        idxUser_File_Archive = idxUser_File_Archive_Origin
    End Function
    ''' <summary>
    ''' Same rules as the fee: numeric data is converted to Short, and anything else leaves the
    ''' result at 0.
    ''' </summary>
    Public Function Retrieve_SS_Subscription_Week() As Short
        Dim idxUser_File_Archive_Origin As String = idxUser_File_Archive

        'Establish
        If Search.db_User_File_Archive("SubscriptionCurrent Week", "users", False) Then If IsNumeric(User_File_Archive(idxUser_File_Archive).strFile_Data) Then Retrieve_SS_Subscription_Week = User_File_Archive(idxUser_File_Archive).strFile_Data

        'Restore
        idxUser_File_Archive = idxUser_File_Archive_Origin
    End Function
    ''' <summary>
    ''' Searches Applications before Exploit_Scripts and returns the description of the first entry
    ''' whose distribution file equals the name exactly. When neither list matches, the result is
    ''' Nothing.
    ''' </summary>
    Public Function Retrieve_SS_Program_Description(ByVal strProgram_Name As String) As String
        Dim idxCFG_Entry As Short

        'Search Applications
        For idxCFG_Entry = 0 To CFG.Applications.GetLength(0) - 1
            'Find it
            If strProgram_Name = CFG.Applications(idxCFG_Entry).Distribution_File Then
                'Return Value
                Return CFG.Applications(idxCFG_Entry).Description
            End If
        Next
        'Search Exploit Scripts
        For idxCFG_Entry = 0 To CFG.Exploit_Scripts.GetLength(0) - 1
            'Find it
            If strProgram_Name = CFG.Exploit_Scripts(idxCFG_Entry).Distribution_File Then
                'Return Value
                Return CFG.Exploit_Scripts(idxCFG_Entry).Description
            End If
        Next
    End Function
    ''' <summary>
    ''' Reverse lookup by distribution file name, with Applications taking precedence over
    ''' Exploit_Scripts. Returns Nothing when no entry matches.
    ''' </summary>
    Public Function Retrieve_SS_Application_Name(ByVal strDistribution_Filename As String) As String
        Dim idxCFG_Entry As Short

        'Search Applications
        For idxCFG_Entry = 0 To CFG.Applications.GetLength(0) - 1
            'Find it
            If CFG.Applications(idxCFG_Entry).Distribution_File = strDistribution_Filename Then
                'Return Value
                Return CFG.Applications(idxCFG_Entry).Name
            End If
        Next
        'Search Exploit Scripts
        For idxCFG_Entry = 0 To CFG.Exploit_Scripts.GetLength(0) - 1
            'Find it
            If CFG.Exploit_Scripts(idxCFG_Entry).Distribution_File = strDistribution_Filename Then
                'Return Value
                Return CFG.Exploit_Scripts(idxCFG_Entry).Name
            End If
        Next
    End Function
    ''' <summary>
    ''' The server record holds an index into Data_Passwords rather than the text itself. Any
    ''' exception, such as a server or password index outside its array, returns the fixed fallback
    ''' string instead.
    ''' </summary>
    Public Function Retrieve_Server_Login_Username(ByVal idxUser_Server As Short) As String
        Try
            Retrieve_Server_Login_Username = Data_Passwords(User_Servers(idxUser_Server).idxLogin_Username)
        Catch
            Retrieve_Server_Login_Username = "god"
        End Try
    End Function
    ''' <summary>
    ''' Same indirection and fallback as the username lookup, using the server's password index.
    ''' </summary>
    Public Function Retrieve_Server_Login_Password(ByVal idxUser_Server As Short) As String
        Try
            Retrieve_Server_Login_Password = Data_Passwords(User_Servers(idxUser_Server).idxLogin_Password)
        Catch
            Retrieve_Server_Login_Password = "god"
        End Try
    End Function
    ''' <summary>
    ''' Looks up the virus by name and returns the defense value stored for the named antivirus. The
    ''' comparison with the five configured names is exact and case-sensitive. An unknown virus
    ''' returns 5, while a known virus paired with an unrecognised antivirus name returns 0.
    ''' idxUser_Virus is restored afterwards.
    ''' </summary>
    Public Function Retrieve_Virus_Defense(ByVal strVirus_Name As String, ByVal strAVSystem As String) As Double
        Dim idxUser_Virus_Origin As Short = idxUser_Virus

        'Establish
        If Search.db_User_Virus(strVirus_Name, False, True, True) Then
            'Defense
            If strAVSystem = CFG.Antiviruses.AV1 Then
                Retrieve_Virus_Defense = User_Virus(idxUser_Virus).decAV1
            ElseIf strAVSystem = CFG.Antiviruses.AV2 Then
                Retrieve_Virus_Defense = User_Virus(idxUser_Virus).decAV2
            ElseIf strAVSystem = CFG.Antiviruses.AV3 Then
                Retrieve_Virus_Defense = User_Virus(idxUser_Virus).decAV3
            ElseIf strAVSystem = CFG.Antiviruses.AV4 Then
                Retrieve_Virus_Defense = User_Virus(idxUser_Virus).decAV4
            ElseIf strAVSystem = CFG.Antiviruses.AV5 Then
                Retrieve_Virus_Defense = User_Virus(idxUser_Virus).decAV5
            End If
        Else
            Retrieve_Virus_Defense = 5
        End If
        'Restore
        idxUser_Virus = idxUser_Virus_Origin
    End Function
    ''' <summary>
    ''' Returns the index of the first company that lists the address in any of its four server
    ''' slots, or -1 when none does. Unlike most lookups here, it does not save or restore
    ''' idxUser_Companies, so the cursor stays wherever the scan stopped.
    ''' </summary>
    Public Function Retrieve_Owner_of_Server(ByVal strWANIP_Address As String) As Short
        If Nav.db_User_Companies("first", True) Then
            'Locate company
            Do
                'Alias
                With User_Companies(idxUser_Companies)
                    ' Each Return leaves straight from inside the With block and the loop, so
                    ' earlier companies take precedence.
                    If .strServer1 = strWANIP_Address Then Return idxUser_Companies
                    If .strServer2 = strWANIP_Address Then Return idxUser_Companies
                    If .strServer3 = strWANIP_Address Then Return idxUser_Companies
                    If .strServer4 = strWANIP_Address Then Return idxUser_Companies
                End With
            Loop Until Not Nav.db_User_Companies("next", True)
        End If
        'Default "NON-OWNER COMPANY"
        Return -1
    End Function
    ''' <summary>
    ''' Builds a score for the server: an antivirus tier (100 to 500, matched ignoring case), plus
    ''' benchmark, plus bandwidth/20, plus 100 per security level, plus 50 when a LAN address is
    ''' set. For example, AV3, benchmark 40, bandwidth 1000, security 2 and a LAN address give
    ''' 300+40+50+200+50 = 640. An unknown address scores 0.
    ''' </summary>
    Public Function Retrieve_Server_Grade(ByVal strWANIP_Address As String) As Short
        Dim idxUser_Servers_Origin As Short = idxUser_Servers
        Dim intGrade As Short

        'Locate Server
        If Search.db_User_Servers(strWANIP_Address, False) Then
            ' An antivirus name matching none of the five configured names adds nothing, but the
            ' other terms still count.
            If User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV1.ToLower Then
                intGrade += 100
            ElseIf User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV2.ToLower Then
                intGrade += 200
            ElseIf User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV3.ToLower Then
                intGrade += 300
            ElseIf User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV4.ToLower Then
                intGrade += 400
            ElseIf User_Servers(idxUser_Servers).strAntivirus.ToLower = CFG.Antiviruses.AV5.ToLower Then
                intGrade += 500
            End If
            intGrade += User_Servers(idxUser_Servers).intBenchmark
            ' The division yields a Double that is rounded into the Short total, so bandwidth 30
            ' adds 2. A total above 32767 would overflow the Short and throw.
            intGrade += User_Servers(idxUser_Servers).intBandwidth / 20
            intGrade += User_Servers(idxUser_Servers).intSecurity_Level * 100
            ' Any non-empty LAN address earns the flat bonus, whatever its value.
            If User_Servers(idxUser_Servers).strLANIP_Address <> "" Then intGrade += 50
        End If
        'Reset
        idxUser_Servers = idxUser_Servers_Origin
        ' The server cursor is already restored, so only the computed score leaves the function.
        Retrieve_Server_Grade = intGrade
    End Function
End Module
