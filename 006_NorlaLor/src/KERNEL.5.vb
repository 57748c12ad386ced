' Helpers for a game's in-memory records. They pick an operable server for a company, list a
' directory's files, look up servers by name, split file names and paths, strip or flag characters
' in text, resolve linked file data, cut prefixes off file data, expand OS directory placeholders
' and report mission status. The shared cursors idxUser_Servers and idxUser_File_Archive are moved
' by the Search and Nav helpers. Most lookups here save those cursors first and restore them
' before returning, so a caller's current record survives the call. Scans start with Nav "first"
' (or an address) and then step with "next" or "ipnext" until the step returns False.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module Kernel

    ''' <summary>
    ''' Draws one of the company's four server slots at random. It returns the first drawn slot that
    ''' is non-empty, is found by Search and is marked operable. The cursor idxUser_Servers is not
    ''' saved here, so it is left wherever the last search put it.
    ''' </summary>
    Public Function Retrieve_Random_Active_Server(ByVal idxTarget_Company As Short, ByRef strTarget_Server_WANIP As String) As Boolean
        Dim blnDB_Found_Good_Server As Boolean
        Dim shtRandom_Server As Short
        Dim shtRESPONSE_Count As Short

        'SEE IF SELECTED COMPANY HAS HACKABLE NETWORKS

        shtRESPONSE_Count = 15
        ' Success leaves through Return, so the loop only ends on the attempt counter: at most 15
        ' draws. Draws can repeat a slot, so a company with one operable server among four can
        ' still get False.
        With User_Companies(idxTarget_Company)
            Do
                ' Only results 1 through 4 have branches; any other value just uses up one
                ' attempt.
                shtRandom_Server = RandomNumber.Generate(1, 4, 0)
                If shtRandom_Server = 1 Then
                    If .strServer1 <> "" Then
                        If Search.db_User_Servers(.strServer1, False) Then
                            ' After a successful search the record at idxUser_Servers is read, so
                            ' this relies on Search leaving the cursor on the match.
                            If User_Servers(idxUser_Servers).blnSystem_Operable Then
                                strTarget_Server_WANIP = .strServer1
                                Return True
                            End If
                        End If
                    End If
                ElseIf shtRandom_Server = 2 Then
                    If .strServer2 <> "" Then
                        If Search.db_User_Servers(.strServer2, False) Then
                            If User_Servers(idxUser_Servers).blnSystem_Operable Then
                                strTarget_Server_WANIP = .strServer2
                                Return True
                            End If
                        End If
                    End If
                ElseIf shtRandom_Server = 3 Then
                    If .strServer3 <> "" Then
                        If Search.db_User_Servers(.strServer3, False) Then
                            If User_Servers(idxUser_Servers).blnSystem_Operable Then
                                strTarget_Server_WANIP = .strServer3
                                Return True
                            End If
                        End If
                    End If
                ElseIf shtRandom_Server = 4 Then
                    If .strServer4 <> "" Then
                        If Search.db_User_Servers(.strServer4, False) Then
                            If User_Servers(idxUser_Servers).blnSystem_Operable Then
                                strTarget_Server_WANIP = .strServer4
                                Return True
                            End If
                        End If
                    End If
                End If

                shtRESPONSE_Count -= 1
            Loop Until blnDB_Found_Good_Server Or shtRESPONSE_Count <= 0
        End With

        ' Reached after all attempts fail; strTarget_Server_WANIP keeps whatever the caller passed
        ' in.
        Return False

    End Function
    ''' <summary>
    ''' Fills the caller's array with the full paths of the plain files stored directly under
    ''' strDirectory on the given address. It returns True only when the directory itself exists as
    ''' a [DIR] entry and the address scan starts.
    ''' </summary>
    Public Function Retrieve_Directory_Contents(ByVal strDirectory As String, ByVal strWANIP_Address As String, ByRef strFileNames As Array) As Boolean
        Dim shtContents As Short
        Dim shtSave_Index As Short
        Dim blnDB_Found_Dirs As Boolean

        ' Saved so the archive cursor can be put back at the end whatever path the function takes.
        shtSave_Index = idxUser_File_Archive

        'GATHER DIRECTORY CONTENTS (SAVE to ARRAY)

        If strWANIP_Address <> "" Then
            ' The alias "users" is replaced with the current user PC's IP before any lookup.
            If strWANIP_Address.ToLower = "users" Then strWANIP_Address = User_PC(idxUser_PC).strIP
        End If

        If Search.db_User_File_Archive(strDirectory, strWANIP_Address, False) Then
            ' The lookup must hit a directory entry; a file with this path makes the function
            ' return False.
            If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then

                ' Starts at the first archive record for this address; "ipnext" then walks the
                ' rest of that address's records.
                If Nav.db_User_File_Archive(strWANIP_Address, True) Then
                    Do
                        With User_File_Archive(idxUser_File_Archive)
                            ' An exact string match, so files in subdirectories are not collected,
                            ' and [DIR] entries are skipped on the next check.
                            If .strFile_Directory = strDirectory Then
                                If .strFile_Type <> "[DIR]" Then
                                    ' The caller's array length caps the result. With room for 10
                                    ' and 12 matching files, only the first 10 in scan order are
                                    ' kept, and the count is not returned.
                                    If shtContents < strFileNames.GetLength(0) Then
                                        ' Directory and name are joined with no separator added.
                                        strFileNames(shtContents) = .strFile_Directory & .strFile_Name
                                        shtContents += 1
                                    End If
                                End If
                            End If
                        End With
                    Loop While Nav.db_User_File_Archive("ipnext", True)
                    ' True even when no files were copied, for example for an empty directory.
                    blnDB_Found_Dirs = True
                Else
                    blnDB_Found_Dirs = False
                End If
            Else
                blnDB_Found_Dirs = False
            End If
        Else
            blnDB_Found_Dirs = False
        End If

        idxUser_File_Archive = shtSave_Index
        Return blnDB_Found_Dirs
    End Function
    ''' <summary>
    ''' Scans every server once and matches names against the company's three agent names. The WAN
    ''' IPs go into IPS(0), IPS(1) and IPS(2).
    ''' </summary>
    Public Function Retrieve_Agents_IPS(ByVal idxCompany As Short, ByRef IPS As Array) As Boolean
        Dim blnAgent1Found As Boolean
        Dim blnAgent2Found As Boolean
        Dim blnAgent3Found As Boolean
        Dim shtSaveIndex As Short

        shtSaveIndex = idxUser_Servers
        ' With no first record, IPS is untouched and the result is False.
        If Nav.db_User_Servers("first", True) Then
            Do
                ' Each slot takes the first server whose name matches and is then skipped. If two
                ' agent names are equal, both slots get the same server's IP.
                If blnAgent1Found = False Then
                    With User_Companies(idxCompany)
                        If .strAgent1 = User_Servers(idxUser_Servers).strName Then
                            blnAgent1Found = True
                            IPS(0) = User_Servers(idxUser_Servers).strWANIP_Address
                        End If
                    End With
                End If
                If blnAgent2Found = False Then
                    With User_Companies(idxCompany)
                        If .strAgent2 = User_Servers(idxUser_Servers).strName Then
                            blnAgent2Found = True
                            IPS(1) = User_Servers(idxUser_Servers).strWANIP_Address
                        End If
                    End With
                End If
                If blnAgent3Found = False Then
                    With User_Companies(idxCompany)
                        If .strAgent3 = User_Servers(idxUser_Servers).strName Then
                            blnAgent3Found = True
                            IPS(2) = User_Servers(idxUser_Servers).strWANIP_Address
                        End If
                    End With
                End If

            Loop Until blnAgent1Found And blnAgent2Found And blnAgent3Found OrElse Nav.db_User_Servers("next", True) = False
        End If
        idxUser_Servers = shtSaveIndex

        ' True only if all three agents were found; slots that were found stay filled even when
        ' the result is False.
        Return blnAgent1Found And blnAgent2Found And blnAgent3Found

    End Function
    ''' <summary>
    ''' Named wrappers like this one pass a fixed server name to Retrieve_SpecialGame_IP and return
    ''' its IP, or "" when no server has that name.
    ''' </summary>
    Public Function Retrieve_IONIX_Backbone_IP() As String
        Return Retrieve_SpecialGame_IP("T3 Ionix Backbone")
    End Function
    Public Function Retrieve_IONIX_MAIN_IP() As String
        Return Retrieve_SpecialGame_IP("Ionix Main")
    End Function
    ''' <summary>
    ''' A linear scan of User_Servers for the first server whose name equals Identifier exactly. It
    ''' returns that server's WAN IP, and the cursor is restored afterwards.
    ''' </summary>
    Public Function Retrieve_SpecialGame_IP(ByVal Identifier As String) As String
        Dim shtSaveIndex As Short
        Dim blnIP_Found As Boolean
        Dim Special_IP As String

        'Provides IP, must save index

        shtSaveIndex = idxUser_Servers
        ' Stays "" if the table is empty or no name matches.
        Special_IP = ""
        If Nav.db_User_Servers("first", True) Then
            Do
                If User_Servers(idxUser_Servers).strName = Identifier Then
                    Special_IP = User_Servers(idxUser_Servers).strWANIP_Address
                    blnIP_Found = True
                End If
            Loop Until blnIP_Found OrElse Nav.db_User_Servers("next", True) = False
        End If
        idxUser_Servers = shtSaveIndex
        Return Special_IP

    End Function
    ''' <summary>
    ''' Another fixed-name wrapper; the name must match the stored server name exactly for an IP to
    ''' come back.
    ''' </summary>
    Public Function Retrieve_Mordecais_IP() As String
        Return Retrieve_SpecialGame_IP("Demetrius Mordecai")
    End Function
    Public Function Retrieve_Naces_IP() As String
        Return Retrieve_SpecialGame_IP("Charles Nace")
    End Function
    Public Function Retrieve_USA_DEFENSE_IP() As String
        Return Retrieve_SpecialGame_IP("US Central Defense Network")
    End Function
    Public Function Retrieve_UK_DEFENSE_IP() As String
        Return Retrieve_SpecialGame_IP("UK Central Defense Network")
    End Function
    Public Function Retrieve_GERMAN_DEFENSE_IP() As String
        Return Retrieve_SpecialGame_IP("Germany Central Defense Net")
    End Function
    Public Function Retrieve_FRENCH_DEFENSE_IP() As String
        Return Retrieve_SpecialGame_IP("France Central Defense Network")
    End Function
    Public Function Retrieve_RUSSIAN_DEFENSE_IP() As String
        Return Retrieve_SpecialGame_IP("Russia Central Defense Network")
    End Function
    ''' <summary>
    ''' Walks backward from the last character to the last backslash and returns everything up to
    ''' and including it. For "C:\Docs\a.txt" the result is "C:\Docs\".
    ''' </summary>
    Public Function Trim_Filepath(ByVal strComplete_FilePath As String) As String
        Dim blnFilePath_Divided As Boolean
        Dim shtFP_Index As Short
        Dim strTrimmed_Filepath As String

        'TRIMS THE FILENAME FROM FILE PATH. - WORKS :D

        shtFP_Index = Len(strComplete_FilePath)
        ' For a string with no backslash, or an empty one, the result is never assigned, so
        ' Nothing is returned; VB string comparisons treat that as equal to "".
        Do Until blnFilePath_Divided Or shtFP_Index = 0
            If Mid(strComplete_FilePath, shtFP_Index, 1) = "\" Then
                'FOUND THE DIVISION
                strTrimmed_Filepath = Mid(strComplete_FilePath, 1, shtFP_Index)
                blnFilePath_Divided = True
            End If
            shtFP_Index -= 1
        Loop

        Return strTrimmed_Filepath

    End Function
    ''' <summary>
    ''' Looks for a dot three, two, then one character before the end and returns the dot plus what
    ''' follows. Names with longer extensions, no dot near the end, or length three or less give "".
    ''' </summary>
    Public Function Trim_File_Extension(ByVal strFile_Name_Or_File_Path As String) As String
        Dim strTrimmed_File_Name As String

        'Return ex: ".mp3"

        If Len(strFile_Name_Or_File_Path) > 3 Then

            ' Takes the last four characters. For "song.mp3" (length 8), Mid from 5 gives ".mp3".
            strTrimmed_File_Name = Mid(strFile_Name_Or_File_Path, Len(strFile_Name_Or_File_Path) - 3, 4)
            If Mid(strTrimmed_File_Name, 1, 1) = "." Then
                Return strTrimmed_File_Name
            End If

            ' Mid stops at the string's end, so this yields the last three characters. For "a.js",
            ' Mid from 2 gives ".js".
            strTrimmed_File_Name = Mid(strFile_Name_Or_File_Path, Len(strFile_Name_Or_File_Path) - 2, 4)
            If Mid(strTrimmed_File_Name, 1, 1) = "." Then
                Return strTrimmed_File_Name
            End If

            ' The last two characters. For "file.c", Mid from 5 gives ".c".
            strTrimmed_File_Name = Mid(strFile_Name_Or_File_Path, Len(strFile_Name_Or_File_Path) - 1, 4)
            If Mid(strTrimmed_File_Name, 1, 1) = "." Then
                Return strTrimmed_File_Name
            End If

            strTrimmed_File_Name = ""

        Else

            strTrimmed_File_Name = ""

        End If

        Return strTrimmed_File_Name

    End Function
    ''' <summary>
    ''' Maps a malware class name to its file extension, ignoring case. An unlisted class leaves
    ''' strExt unassigned, so Nothing is returned.
    ''' </summary>
    Public Function Virus_Extension(ByVal strClass As String) As String
        Dim strExt As String

        strClass = strClass.ToLower
        If strClass = "virus" Then
            strExt = ".vrs"
        ElseIf strClass = "trojan" Then
            strExt = ".trj"
        ElseIf strClass = "worm" Then
            strExt = ".wrm"
        End If

        Return strExt

    End Function
    ''' <summary>
    ''' Cleans user text in one left-to-right pass. Spaces become underscores and listed punctuation
    ''' is deleted. The directory flag keeps "\" and ":", and the email flag keeps "@".
    ''' </summary>
    Public Function Illegal_Text_Scanner(ByVal strIncoming As String, Optional ByVal blnString_IS_Directory As Boolean = False, Optional ByVal blnString_IS_Email As Boolean = False) As String

        Dim shtIllegal_Char_Index As Short
        Dim blnProceed As Boolean
        Dim strChar As String
        Dim strTemp As String

        ' Starting with a copy of the input means unchanged text is returned as is; an empty input
        ' skips the loop and returns "".
        strTemp = strIncoming

        shtIllegal_Char_Index = 1
        ' Len is re-read on every pass, so the end moves left as characters are removed.
        Do Until shtIllegal_Char_Index = Len(strIncoming) + 1
            blnProceed = False

            'Conv blank spaces to -,- to keep filepaths happy.
            strChar = Mid(strIncoming, shtIllegal_Char_Index, 1)
            If strChar = " " Then
                ' The replacement is an underscore, and the string length stays the same.
                strTemp = Mid(strIncoming, 1, shtIllegal_Char_Index - 1) & "_" & Mid(strIncoming, shtIllegal_Char_Index + 1, Len(strIncoming) - shtIllegal_Char_Index)
                strIncoming = strTemp
            End If

            If strChar = "/" Then
                blnProceed = True
            End If
            If strChar = "\" And blnString_IS_Directory = False Then
                blnProceed = True
            End If
            If strChar = "!" Then
                blnProceed = True
            End If
            If strChar = "@" And blnString_IS_Email = False Then
                blnProceed = True
            End If
            If strChar = "#" Then
                blnProceed = True
            End If
            If strChar = "$" Then
                blnProceed = True
            End If
            If strChar = "%" Then
                blnProceed = True
            End If
            If strChar = "^" Then
                blnProceed = True
            End If
            If strChar = "&" Then
                blnProceed = True
            End If
            If strChar = "*" Then
                blnProceed = True
            End If
            If strChar = "=" Then
                blnProceed = True
            End If
            If strChar = "+" Then
                blnProceed = True
            End If
            If strChar = "?" Then
                blnProceed = True
            End If
            If strChar = "'" Then
                blnProceed = True
            End If
            If strChar = "`" Then
                blnProceed = True
            End If

            If strChar = ":" And blnString_IS_Directory = False Then
                blnProceed = True
            End If

            If strChar = ";" Then
                blnProceed = True
            End If
            If strChar = "|" Then
                blnProceed = True
            End If
            If strChar = "<" Then
                blnProceed = True
            End If
            If strChar = ">" Then
                blnProceed = True
            End If
            If strChar = "," Then
                blnProceed = True
            End If

            If strChar = "[" Then
                blnProceed = True
            End If
            If strChar = "]" Then
                blnProceed = True
            End If
            If strChar = "{" Then
                blnProceed = True
            End If
            If strChar = "}" Then
                blnProceed = True
            End If
            If strChar = Chr(34) Then
                blnProceed = True
            End If
            ' Removes "~" and any character that compares greater than it under the active string
            ' comparison.
            If strChar >= "~" Then
                blnProceed = True
            End If

            If blnProceed Then
                ' The character at the current index is cut out. For "my file!.txt", the space
                ' becomes "_" at index 3 and the "!" at index 8 is removed, giving "my_file.txt".
                strTemp = Mid(strIncoming, 1, shtIllegal_Char_Index - 1) & Mid(strIncoming, shtIllegal_Char_Index + 1, Len(strIncoming) - shtIllegal_Char_Index)
                strIncoming = strTemp
                ' Stepping back cancels the increment below, so the character that shifted into
                ' this position is checked next.
                shtIllegal_Char_Index -= 1
            End If

            shtIllegal_Char_Index += 1
        Loop

        Return strTemp

    End Function
    ''' <summary>
    ''' Returns True if the path holds any flagged character. It also rewrites spaces as underscores
    ''' in the caller's variable through ByRef, even when it returns False.
    ''' </summary>
    Public Function Illegal_Filepath_Characters(ByRef strComplete_File_Path As String) As Boolean

        Dim shtIllegal_Char_Index As Short
        Dim blnIllegal_FilePath As Boolean
        Dim strChar As String

        ' Checking starts at the fourth character, so the first three are never examined or
        ' changed. The upper bound is fixed once, which is safe because the space rewrite keeps
        ' the length.
        For shtIllegal_Char_Index = 4 To Len(strComplete_File_Path) Step 1
            strChar = Mid(strComplete_File_Path, shtIllegal_Char_Index, 1)
            If strChar = " " Then
                strComplete_File_Path = Mid(strComplete_File_Path, 1, shtIllegal_Char_Index - 1) & "_" & Mid(strComplete_File_Path, shtIllegal_Char_Index + 1, Len(strComplete_File_Path) - shtIllegal_Char_Index)
            End If
            ' Unlike Illegal_Text_Scanner, "\" and the brackets and braces are not flagged here,
            ' while "~" is.
            If strChar = "/" Then blnIllegal_FilePath = True
            If strChar = "!" Then blnIllegal_FilePath = True
            If strChar = "@" Then blnIllegal_FilePath = True
            If strChar = "#" Then blnIllegal_FilePath = True
            If strChar = "$" Then blnIllegal_FilePath = True
            If strChar = "%" Then blnIllegal_FilePath = True
            If strChar = "^" Then blnIllegal_FilePath = True
            If strChar = "&" Then blnIllegal_FilePath = True
            If strChar = "*" Then blnIllegal_FilePath = True
            If strChar = "=" Then blnIllegal_FilePath = True
            If strChar = "+" Then blnIllegal_FilePath = True
            If strChar = "?" Then blnIllegal_FilePath = True
            If strChar = "'" Then blnIllegal_FilePath = True
            If strChar = "~" Then blnIllegal_FilePath = True
            If strChar = "`" Then blnIllegal_FilePath = True
            If strChar = ":" Then blnIllegal_FilePath = True
            If strChar = ";" Then blnIllegal_FilePath = True
            If strChar = "|" Then blnIllegal_FilePath = True
            If strChar = "<" Then blnIllegal_FilePath = True
            If strChar = ">" Then blnIllegal_FilePath = True
            If strChar = "," Then blnIllegal_FilePath = True
            If strChar = Chr(34) Then blnIllegal_FilePath = True
        Next shtIllegal_Char_Index

        Return blnIllegal_FilePath

    End Function
    ''' <summary>
    ''' Returns a file record's data. When the data starts with "[LINKED]", the number after the tag
    ''' selects a Data_File_Presets entry whose data is returned instead.
    ''' </summary>
    Public Function Replace_Linked_File_Data(Optional ByVal idxUser_File_Archive_Index As Short = -1, Optional ByVal blnAutoReplace As Boolean = True) As String
        Dim strDataFile As String

        ' -1 means the record at the current archive cursor.
        If idxUser_File_Archive_Index = -1 Then idxUser_File_Archive_Index = idxUser_File_Archive

        strDataFile = User_File_Archive(idxUser_File_Archive_Index).strFile_Data
        If Mid(User_File_Archive(idxUser_File_Archive_Index).strFile_Data, 1, Len("[LINKED]")) = "[LINKED]" Then
            Try
                'LINKED_FILE#
                strDataFile = Data_File_Presets(CInt(Mid(User_File_Archive(idxUser_File_Archive_Index).strFile_Data, Len("[LINKED]") + 1, 7).Trim)).strFile_Data
                ' With auto-replace on, the preset data is written into the record, so later reads
                ' no longer see the link.
                If blnAutoReplace Then User_File_Archive(idxUser_File_Archive_Index).strFile_Data = strDataFile
            Catch
                ' A number that fails to parse or an index outside the presets lands here, and the
                ' raw linked text is returned unchanged.
                strDataFile = User_File_Archive(idxUser_File_Archive_Index).strFile_Data
            End Try
        End If

        Return strDataFile

    End Function
    ''' <summary>
    ''' Strips a "[TAG]" prefix by dropping the first ten characters: the five of the tag and the
    ''' five that follow it. The result is capped at 30000 characters.
    ''' </summary>
    Public Function Remove_MCFTAG(ByVal strFile_Data As String) As String

        ' This branch has no Return, so empty input returns Nothing.
        If strFile_Data = "" Then

        ElseIf Mid(strFile_Data, 1, Len("[TAG]")) = "[TAG]" Then
            Return Mid(strFile_Data, 11, 30000)
        Else
            Return strFile_Data
        End If

    End Function
    ''' <summary>
    ''' Data starting with "infected:" (nine characters) is returned from position 33. That drops
    ''' the prefix plus the 23 characters after it, and the result is capped at 20000 characters.
    ''' </summary>
    Public Function Remove_Infection_Key(ByVal strFile_Data As String) As String

        If Mid(strFile_Data, 1, Len("infected:")) = "infected:" Then
            Return Mid(strFile_Data, Len("infected:") + 24, 20000)
        Else
            Return strFile_Data
        End If

    End Function
    ''' <summary>
    ''' Finds the first of the four configured OS entries whose name matches. It then replaces the
    ''' three placeholders, each with its trailing backslash, by that OS's configured paths.
    ''' </summary>
    Public Function Return_DIR_Formatting(ByVal strDirectory As String, ByVal OS_Name As String) As String
        Dim shtOS As Short

        For shtOS = 0 To 3 Step 1
            If OS_Name = CFG.OS(shtOS).Name Then
                ' The backslash is part of the replaced text, so any separator after the folder
                ' must come from the configured path itself.
                strDirectory = strDirectory.Replace("(documents)\", CFG.OS(shtOS).Paths.Documents_DIR)
                strDirectory = strDirectory.Replace("(programs)\", CFG.OS(shtOS).Paths.Programs_DIR)
                strDirectory = strDirectory.Replace("(system)\", CFG.OS(shtOS).Paths.System_DIR)
                Return strDirectory
            End If
        Next shtOS

        ' An unknown OS name returns the directory unchanged, placeholders included.
        Return strDirectory

    End Function
    ''' <summary>
    ''' Maps a mission title to its stored failed flag. An unlisted title reaches the end with no
    ''' Return and yields False.
    ''' </summary>
    Public Function IS_Mission_Failed(ByVal idxMission As Short) As Boolean
        Select Case User_Missions(idxMission).strMission_Title
            Case "Assignment #1"
                Return Mission_Status.blnMission_Practice1_Failed
            Case "Assignment #2"
                Return Mission_Status.blnMission_Practice2_Failed
            Case "Assignment #3"
                Return Mission_Status.blnMission_Practice3_Failed
            Case "The Real Deal"
                ' "The Real Deal" reads the Practice4 flag.
                Return Mission_Status.blnMission_Practice4_Failed
            Case "Prove Your Worth 1"
                Return Mission_Status.blnMission_Prove_Your_Worth1_Failed
            Case "Prove Your Worth 2"
                Return Mission_Status.blnMission_Prove_Your_Worth2_Failed
            Case "Prove Your Worth 3"
                Return Mission_Status.blnMission_Prove_Your_Worth3_Failed
            Case "Prove Your Worth 4"
                Return Mission_Status.blnMission_Prove_Your_Worth4_Failed
            Case "Prove Your Worth 5"
                Return Mission_Status.blnMission_Prove_Your_Worth5_Failed
            Case "Footprinting"
                Return Mission_Status.blnMission_Footprinting_Failed
            Case "Funding a War"
                Return Mission_Status.blnMission_Funding_a_War_Failed
            Case "Reconnaissance"
                Return Mission_Status.blnMission_Reconnaissance_Failed
            Case "Feedback"
                Return Mission_Status.blnMission_Feedback_Failed
            Case "Nuisances"
                Return Mission_Status.blnMission_Nuisances_Failed
        End Select
    End Function
    ''' <summary>
    ''' Builds three scratch arrays of 21 elements each (indexes 0 to 20) and goes straight to
    ''' Mission_Completion_Status. This overload does not check the stored completion flags.
    ''' </summary>
    Public Function IS_Mission_Complete(ByVal idxMission As Short, Optional ByRef blnWith_Respect_to_Server As Boolean = False) As Boolean
        Dim MCFile_Tags(20) As String
        Dim MCFile_Insertion(20) As String
        Dim MCFile_Removal(20) As String
        ' The server flag is passed ByRef, so a value set by the evaluation reaches this
        ' overload's caller too.
        Return Mission_Completion_Status(idxMission, MCFile_Tags, MCFile_Insertion, MCFile_Removal, blnWith_Respect_to_Server)
    End Function
    ''' <summary>
    ''' Returns True at once when the title's stored completion flag is set. Otherwise, or for an
    ''' unlisted title, it defers to Mission_Completion_Status with the caller's arrays.
    ''' </summary>
    Public Function IS_Mission_Complete(ByVal idxMission As Short, ByRef MCFile_Tags As Array, ByRef MCFile_Insertion As Array, ByRef MCFile_Removal As Array, Optional ByRef blnWith_Respect_to_Server As Boolean = False) As Boolean

        Select Case User_Missions(idxMission).strMission_Title
            Case "Assignment #1"
                If Mission_Status.blnMission_Practice1_Complete Then Return True
            Case "Assignment #2"
                If Mission_Status.blnMission_Practice2_Complete Then Return True
            Case "Assignment #3"
                If Mission_Status.blnMission_Practice3_Complete Then Return True
            Case "The Real Deal"
                If Mission_Status.blnMission_Practice4_Complete Then Return True
            Case "Prove Your Worth 1"
                If Mission_Status.blnMission_Prove_Your_Worth1_Complete Then Return True
            Case "Prove Your Worth 2"
                If Mission_Status.blnMission_Prove_Your_Worth2_Complete Then Return True
            Case "Prove Your Worth 3"
                If Mission_Status.blnMission_Prove_Your_Worth3_Complete Then Return True
            Case "Prove Your Worth 4"
                If Mission_Status.blnMission_Prove_Your_Worth4_Complete Then Return True
            Case "Prove Your Worth 5"
                If Mission_Status.blnMission_Prove_Your_Worth5_Complete Then Return True
            Case "Footprinting"
                If Mission_Status.blnMission_Footprinting_Complete Then Return True
            Case "Funding a War"
                If Mission_Status.blnMission_Funding_a_War_Complete Then Return True
            Case "Reconnaissance"
                If Mission_Status.blnMission_Reconnaissance_Complete Then Return True
            Case "Feedback"
                If Mission_Status.blnMission_Feedback_Complete Then Return True
            Case "Nuisances"
                If Mission_Status.blnMission_Nuisances_Complete Then Return True
            Case Else
        End Select

        ' On the early True paths above, this call is skipped, so the arrays and the server flag
        ' come back exactly as passed.
        Return Mission_Completion_Status(idxMission, MCFile_Tags, MCFile_Insertion, MCFile_Removal, blnWith_Respect_to_Server)

    End Function

End Module
