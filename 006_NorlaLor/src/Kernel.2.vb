' Builds the simulated file archive (User_File_Archive) from the template tables Data_MCFiles and
' Data_File_Presets. It also decides whether a mission starts a chain and interprets "install:"
' and "uninst:" file data strings. All of it works through shared global cursors such as
' idxUser_Servers, idxData_MCFiles, idxData_File_Presets, idxData_Missions and
' idxUser_File_Archive. Search and Nav calls move these cursors, and the record at a cursor is
' only valid to read after the call that positioned it succeeds, so the order of calls matters.
' Preset paths beginning with "(programs)", "(system)" or "(documents)" are rewritten to the
' directories returned for the target OS before records are added through
' Add.db_User_File_Archive.
Option Explicit On

Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports System.Media
Imports System.Reflection

Partial Module Kernel

    ''' <summary>
    ''' Handles six addresses from the Retrieve_* functions in a fixed order. For each one it
    ''' positions the server record, finds an MCFiles entry by tag and spawns that entry's "misc"
    ''' files into the entry's directory using the server's OS preset. The first failure returns
    ''' False at once, so servers earlier in the order keep their new files and later ones get none.
    ''' </summary>
    Public Function Generate_Apocalypse()
        Dim strMain_IP As String = Retrieve_IONIX_MAIN_IP()
        Dim strUSA_IP As String = Retrieve_USA_DEFENSE_IP()
        Dim strUK_IP As String = Retrieve_UK_DEFENSE_IP()
        Dim strGermany_IP As String = Retrieve_GERMAN_DEFENSE_IP()
        Dim strFrance_IP As String = Retrieve_FRENCH_DEFENSE_IP()
        Dim strRussia_IP As String = Retrieve_RUSSIAN_DEFENSE_IP()

        ' The lookup must succeed before User_Servers(idxUser_Servers) is read, because
        ' strOS_Preset below comes from the record this search positions.
        If Search.db_User_Servers(strMain_IP, False) = True Then

            ' The tag search leaves idxData_MCFiles on the matched entry. Its strFile_Directory is
            ' read as an argument before Generate_MCFiles runs and restarts that cursor from
            ' "first", so the spawning directory is captured first.
            If Search.db_Data_MCFiles_Tags("04688", False, True) = True Then
                If Generate_MCFiles("misc", strMain_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

            ' The second tag for the main address reuses the same server record, so it relies on
            ' idxUser_Servers still pointing at it after the first Generate_MCFiles call.
            If Search.db_Data_MCFiles_Tags("47955", False, True) = True Then
                If Generate_MCFiles("misc", strMain_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If

        ' Each remaining address follows the same lookup, tag and spawn pattern with exactly one
        ' tag. Here the lookup result is tested directly rather than compared with True.
        If Search.db_User_Servers(strUSA_IP, False) Then

            If Search.db_Data_MCFiles_Tags("33680", False, True) = True Then
                If Generate_MCFiles("misc", strUSA_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If

        If Search.db_User_Servers(strUK_IP, False) Then

            If Search.db_Data_MCFiles_Tags("78146", False, True) = True Then
                If Generate_MCFiles("misc", strUK_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If

        If Search.db_User_Servers(strGermany_IP, False) Then

            If Search.db_Data_MCFiles_Tags("12581", False, True) = True Then
                If Generate_MCFiles("misc", strGermany_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If

        If Search.db_User_Servers(strFrance_IP, False) Then

            If Search.db_Data_MCFiles_Tags("13370", False, True) = True Then
                If Generate_MCFiles("misc", strFrance_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If

        If Search.db_User_Servers(strRussia_IP, False) Then

            If Search.db_Data_MCFiles_Tags("46125", False, True) = True Then
                If Generate_MCFiles("misc", strRussia_IP, User_Servers(idxUser_Servers).strOS_Preset, Data_MCFiles(idxData_MCFiles).strFile_Directory, False) = False Then
                    Return False
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If

        ' Every Generate_MCFiles call above passes False for sorting, so the archive is sorted
        ' once here, after all six servers have been populated.
        Sort.db_User_File_Archive()

        Return True

    End Function

    ''' <summary>
    ''' Adds one archive record for every preset whose strProgram_Relations matches strRelation,
    ''' ignoring case. An IP of "users" means the current user PC's address, and an empty creation
    ''' date means LocalTime("d").
    ''' </summary>
    Public Sub Generate_Files_From_Preset_Relation(ByVal strRelation As String, ByVal strOS As String, ByVal strCreation_Date As String, Optional ByVal strIP_Address As String = "users", Optional ByVal blnMerge_Sort As Boolean = False)

        ' An empty relation, an empty OS or an explicitly empty IP exits without adding anything.
        If strRelation = "" Then
            Exit Sub
        End If

        If strOS = "" Then
            Exit Sub
        End If

        If strIP_Address = "" Then
            Exit Sub
        End If

        ' The relation is lowercased here and each preset relation is lowercased when compared, so
        ' "PScan" matches a preset stored as "pscan".
        strRelation = strRelation.ToLower

        If strIP_Address = "users" Then
            strIP_Address = User_PC(idxUser_PC).strIP
        End If

        If strCreation_Date = "" Then
            strCreation_Date = LocalTime("d")
        End If

        Dim strFile_Directory As String ' outside loop for optimization

        If Nav.db_Data_File_Presets("first") = True Then
            Do

                ' Presets with no relation can never match and are skipped.
                If Data_File_Presets(idxData_File_Presets).strProgram_Relations = "" Then
                Else

                    If Data_File_Presets(idxData_File_Presets).strProgram_Relations.ToLower = strRelation Then

                        ' redefine filepath
                        With Data_File_Presets(idxData_File_Presets)

                            ' A prefixed path is rebuilt by skipping the prefix plus one separator
                            ' character and keeping up to 50 characters. For example,
                            ' "(programs)\pcq" gives Mid(...,12,50) = "pcq", which is appended to
                            ' the OS programs directory.
                            If Mid(.strFile_Directory, 1, Len("(programs)")) = "(programs)" Then
                                strFile_Directory = Retrieve_OS_Programs_DIR(strOS) & Mid(.strFile_Directory, Len("(programs)") + 2, 50)

                            ElseIf Mid(.strFile_Directory, 1, Len("(system)")) = "(system)" Then
                                strFile_Directory = Retrieve_OS_System_DIR(strOS) & Mid(.strFile_Directory, Len("(system)") + 2, 50)

                            ElseIf Mid(.strFile_Directory, 1, Len("(documents)")) = "(documents)" Then
                                strFile_Directory = Retrieve_OS_Documents_DIR(strOS) & Mid(.strFile_Directory, Len("(documents)") + 2, 50)

                            Else
                                ' A path without a known prefix is stored as written.
                                strFile_Directory = .strFile_Directory
                            End If

                            ' A preset with empty data is stored with empty data. Otherwise the
                            ' record does not copy the data; it stores "[LINKED]" plus the
                            ' preset's index, so index 7 gives "[LINKED]7" and refers back to the
                            ' preset by its position.
                            If .strFile_Data = "" Then

                                ' The two calls in each pair differ only in the last argument,
                                ' which passes blnMerge_Sort through to Add.
                                If blnMerge_Sort = True Then
                                    Add.db_User_File_Archive(strIP_Address, .strFile_Name, strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, strCreation_Date, .blnFile_System, "", True, False, True)
                                Else
                                    Add.db_User_File_Archive(strIP_Address, .strFile_Name, strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, strCreation_Date, .blnFile_System, "", True, False, False)
                                End If

                            Else

                                If blnMerge_Sort = True Then
                                    Add.db_User_File_Archive(strIP_Address, .strFile_Name, strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, strCreation_Date, .blnFile_System, "[LINKED]" & CStr(idxData_File_Presets), True, False, True)
                                Else
                                    Add.db_User_File_Archive(strIP_Address, .strFile_Name, strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, strCreation_Date, .blnFile_System, "[LINKED]" & CStr(idxData_File_Presets), True, False, False)
                                End If

                            End If

                        End With
                    End If

                End If

            Loop While Nav.db_Data_File_Presets("next")

        End If

    End Sub


    ''' <summary>
    ''' Copies every non-directory MCFiles entry owned by strCompany whose stored directory equals
    ''' strSpawning_Directory into the archive for strIP_Address, mapping prefixed paths for strOS.
    ''' </summary>
    Public Function Generate_MCFiles(ByVal strCompany As String, ByVal strIP_Address As String, ByVal strOS As String, ByVal strSpawning_Directory As String, Optional ByVal blnSort_When_Finnished As Boolean = False) As Boolean

        Dim strFile_Directory As String
        ' The creation date is drawn once per call from RandomNumber.Generate(14, 50, 0), so every
        ' file spawned by one call shares the same date.
        Dim strFile_Creation_Date As String = PastTime(CShort(RandomNumber.Generate(14, 50, 0)), False, True)

        ' Exit Function with no value set returns False for a Boolean function.
        If strCompany = "" Then
            Exit Function
        End If

        ' The company is lowercased, cut to 8 characters and trimmed so it can be compared with
        ' characters 3 to 10 of strProgram_Relations. For example, a relations value of "xxmisc
        ' " yields Mid(...,3,8) = "misc    ", which trims to "misc". The stored side is not
        ' lowercased, so it must already be lowercase to match.
        strCompany = strCompany.ToLower
        strCompany = Truncate.Truncate(strCompany, 8)
        strCompany = strCompany.Trim

        If Nav.db_Data_MCFiles("first") = True Then
            Do

                If Data_MCFiles(idxData_MCFiles).strProgram_Relations = "" Then
                Else

                    If Mid(Data_MCFiles(idxData_MCFiles).strProgram_Relations, 3, 8).Trim = strCompany Then

                        ' The directory is compared in its stored form, before any prefix mapping,
                        ' and entries typed "[DIR]" are not copied.
                        If Data_MCFiles(idxData_MCFiles).strFile_Directory = strSpawning_Directory Then
                            If Data_MCFiles(idxData_MCFiles).strFile_Type <> "[DIR]" Then

                                With Data_MCFiles(idxData_MCFiles)

                                    ' Entries whose tag type from Retrieve_MCFTag_Type is "r" are
                                    ' skipped.
                                    If Retrieve_MCFTag_Type(idxData_MCFiles, True, False) <> "r" Then

                                        If Mid(.strFile_Directory, 1, Len("(programs)")) = "(programs)" Then
                                            strFile_Directory = Retrieve_OS_Programs_DIR(strOS) & Mid(.strFile_Directory, Len("(programs)") + 2, 50)

                                        ElseIf Mid(.strFile_Directory, 1, Len("(system)")) = "(system)" Then
                                            strFile_Directory = Retrieve_OS_System_DIR(strOS) & Mid(.strFile_Directory, Len("(system)") + 2, 50)

                                        ElseIf Mid(.strFile_Directory, 1, Len("(documents)")) = "(documents)" Then
                                            strFile_Directory = Retrieve_OS_Documents_DIR(strOS) & Mid(.strFile_Directory, Len("(documents)") + 2, 50)
                                        Else
                                            strFile_Directory = .strFile_Directory
                                        End If

                                        ' Unlike the preset version, this copies strFile_Data
                                        ' directly. If an add fails the function returns at once,
                                        ' leaving the records added so far in place and unsorted.
                                        If Add.db_User_File_Archive(strIP_Address, .strFile_Name, strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, strFile_Creation_Date, .blnFile_System, .strFile_Data, True, False, False) = False Then
                                            Return False
                                        End If
                                    End If
                                End With
                            End If
                        End If
                    End If
                End If

            Loop While Nav.db_Data_MCFiles("next")

            ' Sorting happens only when the caller asks for it. Generate_Apocalypse passes False
            ' and sorts once at the end instead.
            If blnSort_When_Finnished = True Then
                Sort.db_User_File_Archive()
            End If

            ' Returns True whenever the table could be walked, even if no entry matched.
            Return True
        Else
            ' False here means Nav could not move to a first MCFiles entry.
            Return False
        End If

    End Function


    ''' <summary>
    ''' Returns True if idxMission is the first mission of a new mission chain.
    ''' </summary>
    ''' <param name="idxMission">Index of the mission to test.</param>
    Public Function Static_Mission_Begins_Chain(ByVal idxMission As Short) As Boolean

        ' Nav moves the global idxData_Missions, so the caller's position is saved here and
        ' restored on both exits.
        Dim idxActive As Short = idxData_Missions

        If Nav.db_Data_Missions("first") = True Then
            Do

                ' The mission is skipped when compared with itself. If any other mission names
                ' this mission's title in strContinued_Mission, the answer is False. For example,
                ' if mission B continues "A", then A returns False.
                If idxMission <> idxData_Missions Then
                    If Data_Missions(idxData_Missions).strContinued_Mission = Data_Missions(idxMission).strMission_Title Then
                        idxData_Missions = idxActive
                        Return False
                    End If
                End If

            Loop While Nav.db_Data_Missions("next") = True
        End If

        ' No other mission continues this one, so the cursor is restored and True is returned.
        idxData_Missions = idxActive

        Return True

    End Function


    ' DO NOT RENAME FOLLOWING SUBS UNLESS FILESYSTEM IS CHANGED TO PREVENT A GLOBAL VALUE DEPENDANCY

    Public Function IS_Installer(ByVal strFile_Data_To_Match As String, Optional ByRef strInstaller_Program_Relations As String = "") As Boolean

        ' Matching is exact and case-sensitive. For most entries the relation returned is the text
        ' after "install:" (Mid from position 9), so "install:decrypt3" gives "decrypt3".
        If strFile_Data_To_Match = "install:pscan" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:ipscan" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq1" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 1

            ' PCQ space is version times 100, so "install:pcq7" sets version 7 and space 700. The
            ' largest case, version 10, gives 1000, which fits in a Short.
            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq2" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 2

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq3" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 3

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq4" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 4

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq5" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 5

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq6" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 6

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq7" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 7

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq8" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 8

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq9" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 9

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:pcq10" Then
            strInstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Version = 10

            User_PC(idxUser_PC).intPCQ_Space = CShort(User_PC(idxUser_PC).intPCQ_Version * 100)
            Return True

        ElseIf strFile_Data_To_Match = "install:decrypt1" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:decrypt2" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:decrypt3" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:decrypt4" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:decrypt5" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:subcrypt1" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:subcrypt2" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:subcrypt3" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:subcrypt4" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:subcrypt5" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:archiver1" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:archiver2" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "install:archiver3" Then
            strInstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("install:") + 1, 30)
            Return True
        Else
            ' For unrecognised data the ByRef relation keeps whatever value the caller passed.
            Return False

        End If
    End Function

    ''' <summary>
    ''' Mirrors IS_Installer for the "uninst:" prefix. The relation is the text after it (Mid from
    ''' position 8), so "uninst:archiver2" gives "archiver2".
    ''' </summary>
    Public Function IS_Uninstaller(ByVal strFile_Data_To_Match As String, Optional ByRef strUninstaller_Program_Relations As String = "") As Boolean

        If strFile_Data_To_Match = "uninst:pscan" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:ipscan" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:pcq" Then
            ' Uninstalling PCQ zeroes its space and version, closes it through Form_Operator, then
            ' deletes the current user's archived files under the PCQ vault path.
            strUninstaller_Program_Relations = "pcq"
            User_PC(idxUser_PC).intPCQ_Space = 0
            User_PC(idxUser_PC).intPCQ_Version = 0
            Form_Operator.Close_PCQ()

            ' Walks the archive with the "users" filter. Only records whose owner equals the
            ' current user's name are examined.
            If Nav.db_User_File_Archive("users", True) Then
                Do

                    ' The index is saved before the Delete call and restored after it, so the next
                    ' "next" step continues from the position this pass started at, whatever
                    ' Delete does to the cursor.
                    Dim idxCurrent_File As Short = idxUser_File_Archive

                    If User_File_Archive(idxUser_File_Archive).strOwner = User_Data(idxUser_Data).strName Then
                        ' A file is removed when HAS_Embedded_Value finds "c:\programs\pcq\vault\"
                        ' in its directory, so files in subfolders of the vault are removed as
                        ' well.
                        If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Directory, "c:\programs\pcq\vault\", False) Then

                            Delete.db_User_File_Archive(idxUser_File_Archive, False, True)

                        End If
                    End If

                    idxUser_File_Archive = idxCurrent_File

                Loop While Nav.db_User_File_Archive("next", True)
            End If

            Return True

        ElseIf strFile_Data_To_Match = "uninst:ipscan" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:decrypt1" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:decrypt2" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:decrypt3" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:decrypt4" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:decrypt5" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:subcrypt1" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:subcrypt2" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:subcrypt3" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:subcrypt4" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:subcrypt5" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:archiver1" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:archiver2" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True

        ElseIf strFile_Data_To_Match = "uninst:archiver3" Then
            strUninstaller_Program_Relations = Mid(strFile_Data_To_Match, Len("uninst:") + 1, 30)
            Return True
        Else
            ' Unrecognised data returns False and leaves the ByRef relation unchanged.
            Return False

        End If
    End Function

End Module
