' Keeps the in-memory record tables held in GD consistent while records are added and walked.
' Add_Record's helpers add a "[DIR]" archive entry for each missing parent folder of a path, swap
' a file archive entry toward the front while its address-and-path key sorts lower, format the
' current user's game clock as text, and find the first inactive slot in a named table. Navigate's
' db_ functions move a shared cursor such as GD.idxUser_Data to the first, next, previous, last or
' a numbered active record. When no such record exists they restore the cursor and return False.
' Generate_SUB_Directories scans through GD.Nav.db_User_File_Archive and saves and restores
' GD.idxUser_File_Archive around that scan, because navigation moves the shared cursor.
Imports UnvAdapter.Database
Imports Check.Error_Checking

Partial Module DBControls

    Partial Class Add_Record

        ''' <summary>
        ''' Gives each folder on strDirectory_File_Path below its first segment its own "[DIR]"
        ''' record for the host. For "C:\Games\Saves\" it splits out "C:\", "Games\" and "Saves\"
        ''' and builds the running paths "C:\", "C:\Games\" and "C:\Games\Saves\". It then adds a
        ''' record named "Games\" in "C:\" and one named "Saves\" in "C:\Games\", unless a record
        ''' for that host already joins directory and name to the same path. Text after the last
        ''' backslash is ignored, so a trailing file name gets no record.
        ''' </summary>
        Private Sub Generate_SUB_Directories(ByVal strDirectory_File_Path As String, _
                                             ByVal strHost_IP_Address As String, _
                                             ByVal strCreation_Date As String, _
                                             ByVal blnFile_Merge As Boolean)

            Dim blnDirectoryEntry As Boolean
            Dim shtInt1 As Short, shtCount As Short, shtDirectoryCount As Short
            ' The scans below move the shared archive cursor through GD.Nav, so its starting value
            ' is kept here and put back at the end.
            Dim shtUserFileArchivePointer As Short = GD.idxUser_File_Archive
            ' 1-based start of the segment being cut out; it moves to just past each backslash as
            ' one is found.
            Dim shtParsingSeparatorCounter As Short = 1

            ' Both arrays hold 16 entries (indexes 0 to 15). Unfilled entries are Nothing, which
            ' VB compares equal to "", so the Do While loops below end at the first unfilled slot.
            Dim strFolderArray(15), strPathArray(15) As String

            ' An empty or one-character path has no folder to create.
            If Len(strDirectory_File_Path) <= 1 Then

                Exit Sub

            End If

            For shtInt1 = 1 To Len(strDirectory_File_Path)

                If Mid(strDirectory_File_Path, shtInt1, Len("\")) = "\" Then
                    ' Each segment keeps its trailing backslash, e.g. "Games\". The length is end
                    ' position minus start position plus one, so the backslash is included.
                    strFolderArray(shtCount) = Mid(strDirectory_File_Path, shtParsingSeparatorCounter, (shtInt1 - shtParsingSeparatorCounter) + 1)

                    shtParsingSeparatorCounter = shtInt1 + 1

                    shtCount += 1

                End If

            Next shtInt1

            ' A path with no backslash yields no segments, so nothing is added, but the cursor is
            ' still restored below.
            If shtCount > 0 Then
                ' The first segment seeds the running path and never gets a record of its own.
                Dim strFile As String = strFolderArray(shtDirectoryCount)
                strPathArray(shtDirectoryCount) = strFile

                shtDirectoryCount += 1

                ' Each running path is the previous one plus the next segment, so strPathArray(n)
                ' is the full folder path down to segment n.
                Do While strFolderArray(shtDirectoryCount) <> ""
                    strPathArray(shtDirectoryCount) = strFile & strFolderArray(shtDirectoryCount)

                    strFile = strPathArray(shtDirectoryCount)

                    shtDirectoryCount += 1

                Loop


                ' Starting at 1 means strPathArray(shtDirectoryCount - 1) below is always the
                ' parent path of the entry being checked.
                shtDirectoryCount = 1

                Do While strPathArray(shtDirectoryCount) <> ""

                    ' Walks the archive through navigation from the first record. Directory and
                    ' name are joined for the match because folder records store the segment, with
                    ' its backslash, as the name and the parent path as the directory.
                    If GD.Nav.db_User_File_Archive("first", True) Then
                        blnDirectoryEntry = False

                        Do

                            If GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address = strHost_IP_Address And _
                               GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & _
                               GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name = strPathArray(shtDirectoryCount) Then

                                blnDirectoryEntry = True

                            End If

                        Loop While blnDirectoryEntry = False AndAlso GD.Nav.db_User_File_Archive("next", True)

                    End If

                    ' When no match was found, the folder is added as a "[DIR]" entry with zero
                    ' sizes. Its name is the folder segment and its directory is the parent path,
                    ' and blnFile_Merge is passed through as given.
                    If blnDirectoryEntry = False Then
                        GD.Add.db_User_File_Archive( _
                           strHost_IP_Address, _
                           strFolderArray(shtDirectoryCount), _
                           strPathArray(shtDirectoryCount - 1), _
                           "[DIR]", _
                           0, _
                           0, _
                           0, _
                           strCreation_Date, _
                           True, _
                           "", _
                           True, _
                           False, _
                           blnFile_Merge _
                           )

                    End If
                    shtDirectoryCount += 1

                Loop

            End If

            ' Puts the archive cursor back where the caller left it, since the navigation calls
            ' above moved it.
            GD.idxUser_File_Archive = shtUserFileArchivePointer

        End Sub

        ''' <summary>
        ''' Swaps archive entries toward the front, starting at index
        ''' GD.intUser_File_Archive_Actual_Records, while the key from strWANIP_Address and
        ''' strFile_Path sorts before the preceding active record's key. It returns True and leaves
        ''' GD.idxUser_File_Archive at the stopping slot in two cases: it meets an active record
        ''' whose key is not greater, or it reaches the front with record 0 inactive, where the
        ''' cursor is set to 0. Otherwise it returns False and restores the cursor.
        ''' </summary>
        Private Function File_Merge(ByVal strFile_Path As String, _
                                    ByVal strWANIP_Address As String) As Boolean

            Dim blnPriorRecord As Boolean
            Dim shtIDX_User_File_Archive_Loop As Short
            ' The address goes through PadRight.Pad with width 15, the length of the longest
            ' dotted IPv4 text. Stored keys get the same treatment, and comparisons are plain
            ' string comparisons.
            Dim strMergeString As String = PadRight.Pad(strWANIP_Address, 15) & strFile_Path

            ' Saved so the cursor can be put back when no place is found.
            shtIDX_User_File_Archive_Loop = GD.idxUser_File_Archive

            ' Starts one past the highest used index; each step compares against the entry at idx
            ' - 1.
            GD.idxUser_File_Archive = GD.intUser_File_Archive_Actual_Records

            ' Ends at the first active record whose key is not greater than the merge key, or when
            ' idx reaches 0.
            Do Until blnPriorRecord = True Or GD.idxUser_File_Archive <= 0

                'Priority on merging is in order of lowest WANIP address followed by Files Path and then Filename
                If GD.User_File_Archive(GD.idxUser_File_Archive - 1).blnActive_Record = True Then
                    If strMergeString < PadRight.Pad(GD.User_File_Archive(GD.idxUser_File_Archive - 1).strIP_Address, 15) & _
                       GD.User_File_Archive(GD.idxUser_File_Archive - 1).strFile_Directory & _
                       GD.User_File_Archive(GD.idxUser_File_Archive - 1).strFile_Name Then

                        ' Array.Reverse over a length of 2 swaps the adjacent entries at idx - 1
                        ' and idx. This moves the later entry one place toward the front before
                        ' the scan continues one index lower.
                        Array.Reverse(GD.User_File_Archive, GD.idxUser_File_Archive - 1, 2)

                        ' The cursor follows the moved entry down so the next comparison is
                        ' against the record before it.
                        GD.idxUser_File_Archive -= 1
                    Else

                        blnPriorRecord = True
                    End If
                Else
                    ' Inactive entries are stepped over without a swap.
                    GD.idxUser_File_Archive -= 1
                End If
            Loop

            ' Reaching the front with an inactive entry 0 counts as success at slot 0.
            If blnPriorRecord = False And GD.User_File_Archive(GD.idxUser_File_Archive).blnActive_Record = False Then
                blnPriorRecord = True
                GD.idxUser_File_Archive = 0
            End If

            ' With no place found, the cursor is restored, but swaps already made stay in the
            ' array.
            If blnPriorRecord = False Then GD.idxUser_File_Archive = shtIDX_User_File_Archive_Loop

            File_Merge = blnPriorRecord

        End Function

        ''' <summary>
        ''' Formats the game clock of the current user record GD.idxUser_Data as text. Mode is
        ''' case-insensitive: "t" gives the time, "d" the date and "td" both. Minute, day and year
        ''' get a leading zero when they are one digit; hour and month do not. For example, hour 9,
        ''' minute 5, "PM", month 3, day 7 and year 4 with "td" give "9:05 PM 3.07.04". Any other
        ''' mode returns Nothing, the String default.
        ''' </summary>
        Private Function LocalTime(ByVal Mode As String) As String

            Dim strYear As String, strDay As String

            ' The number is converted to text here so its length can be checked below.
            Dim strTemp As String = (GD.User_Data(GD.idxUser_Data).intTimeMinute)

            strYear = CInt(GD.User_Data(GD.idxUser_Data).intTimeYear)
            strDay = CInt(GD.User_Data(GD.idxUser_Data).intTimeDay)

            ' One character means a value from 0 to 9, which gets a leading zero; longer values
            ' are used as they are.
            If Len(strTemp) = 1 Then
                strTemp = "0" & GD.User_Data(GD.idxUser_Data).intTimeMinute
            Else : strTemp = GD.User_Data(GD.idxUser_Data).intTimeMinute
            End If


            ' Year is padded the same way, so year 4 shows as "04", while a year with two or more
            ' digits is left whole.
            If Len(strYear) = 1 Then
                strYear = "0" & GD.User_Data(GD.idxUser_Data).intTimeYear
            Else : strYear = GD.User_Data(GD.idxUser_Data).intTimeYear
            End If

            If Len(strDay) = 1 Then
                strDay = "0" & GD.User_Data(GD.idxUser_Data).intTimeDay
            Else : strDay = GD.User_Data(GD.idxUser_Data).intTimeDay
            End If


            ' Lower-cased so "TD", "Td" and "td" all select the same format.
            Mode = Mode.ToLower

            If Mode = "td" Then

                LocalTime = (GD.User_Data(GD.idxUser_Data).intTimeHour) & ":" & strTemp & " " _
                                 & GD.User_Data(GD.idxUser_Data).strTimeAMPM & " " _
                                 & (GD.User_Data(GD.idxUser_Data).intTimeMonth) & "." & strDay & "." & strYear


            End If

            If Mode = "t" Then
                LocalTime = (GD.User_Data(GD.idxUser_Data).intTimeHour) & ":" & strTemp & " " _
                                 & GD.User_Data(GD.idxUser_Data).strTimeAMPM
            End If

            If Mode = "d" Then

                LocalTime = (GD.User_Data(GD.idxUser_Data).intTimeMonth) & "." _
                    & strDay & "." & strYear
            End If

        End Function
        ''' <summary>
        ''' Returns the index of the first inactive slot in the table named by mode,
        ''' case-insensitive, so a new record can reuse it. It returns -1 for an empty or unknown
        ''' name, when the table's record count equals its array length, or when no inactive slot
        ''' exists. The scan starts at shtRecord, which is never assigned and so is 0.
        ''' </summary>
        Private Function RowSalvager(ByVal mode As String) As Short

            Dim shtLoop As Short, shtRecord As Short

            If mode = "" Then

                Return -1

            End If

            mode = mode.ToLower

            Select Case mode

                Case "user_file_archive"

                    ' A record count equal to the array length is taken to mean the table is full,
                    ' and the scan is skipped. With 10 slots and 7 records, the scan runs from 0
                    ' and returns the first inactive index.
                    If GD.intUser_File_Archive_Records <> GD.User_File_Archive.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_File_Archive.GetLength(0) - 1

                            If GD.User_File_Archive(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                ' This case and those after it follow the same pattern, each against its own count
                ' field and array.
                Case "user_que"

                    If GD.intUser_QUE_Records <> GD.User_QUE.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_QUE.GetLength(0) - 1

                            If GD.User_QUE(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_servers"

                    If GD.intUser_Servers_Records <> GD.User_Servers.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Servers.GetLength(0) - 1

                            If GD.User_Servers(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_data"

                    If GD.intUser_Data_Records <> GD.User_Data.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Data.GetLength(0) - 1

                            If GD.User_Data(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_pc"

                    If GD.intUser_PC_Records <> GD.User_PC.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_PC.GetLength(0) - 1

                            If GD.User_PC(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_finance"

                    If GD.intUser_Finance_Records <> GD.User_Finance.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Finance.GetLength(0) - 1

                            If GD.User_Finance(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_virus"

                    If GD.intUser_Virus_Records <> GD.User_Virus.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Virus.GetLength(0) - 1

                            If GD.User_Virus(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_hardware"


                    If GD.intUser_Hardware_Records <> GD.User_Hardware.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Hardware.GetLength(0) - 1

                            If GD.User_Hardware(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_missions"

                    If GD.intUser_Missions_Records <> GD.User_Missions.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Missions.GetLength(0) - 1

                            If GD.User_Missions(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_companies"

                    If GD.intUser_Companies_Records <> GD.User_Companies.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_Companies.GetLength(0) - 1

                            If GD.User_Companies(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

                Case "user_news"

                    If GD.intUser_News_Records <> GD.User_News.GetLength(0) Then

                        For shtLoop = shtRecord To GD.User_News.GetLength(0) - 1

                            If GD.User_News(shtLoop).blnActive_Record = False Then


                                Return shtLoop

                            End If

                        Next

                    End If

            End Select

            ' Reached when the name matched no case or when no inactive slot was found.
            RowSalvager = -1

        End Function

    End Class

    Partial Class Navigate

        Private NAV_Archive_IP As String

        ''' <summary>
        ''' Moves the shared cursor GD.idxUser_Data to an active User_Data record chosen by Mode.
        ''' Mode is "first", "next", "back", "last", or a number meaning the first active record at
        ''' or after that index. It returns True after a move; when no active record qualifies, the
        ''' cursor goes back to where it was and False is returned. A word matching no branch, or a
        ''' number outside 0 to Actual_Records - 1, leaves the cursor unchanged and still returns
        ''' True.
        ''' </summary>
        Public Function db_User_Data(ByVal Mode As String) As Boolean

            ' Processor is never set, so each Return Processor returns False.
            Dim Processor As Boolean, blnPriorRecord As Boolean, blnSecondRecord As Boolean, blnPreviousRecord As Boolean
            Dim blnNextRecordFirstOccurance As Boolean, blnLastRecordFirstOccurance As Boolean
            Dim intIDX_Address_Loop As Integer

            ' With no stored records there is nothing to navigate to.
            If GD.intUser_Data_Actual_Records = 0 Then

                Return Processor

            End If

            ' A cursor beyond the used range, or a zero record count, resets the cursor to 0 and
            ' fails. The check is strict, so a cursor equal to Actual_Records passes it.
            If GD.idxUser_Data > GD.intUser_Data_Actual_Records Or GD.intUser_Data_Records = 0 Then
                GD.idxUser_Data = 0

                Return False

            End If

            If Mode = "" Then

                Return Processor

            End If

            Mode = Mode.ToLower

            ' Saved so any failed search can restore the cursor.
            intIDX_Address_Loop = GD.idxUser_Data

            If Mode = "first" Then

                GD.idxUser_Data = 0

                ' Walks upward from 0; Actual_Records is one past the last usable index and ends
                ' the search.
                Do Until blnPriorRecord Or GD.idxUser_Data = GD.intUser_Data_Actual_Records

                    If GD.User_Data(GD.idxUser_Data).blnActive_Record Then
                        blnPriorRecord = True
                    Else : GD.idxUser_Data += 1
                    End If

                Loop


                If blnPriorRecord = False Then

                    GD.idxUser_Data = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "next" Then

                ' Steps before checking, so the current record is never chosen, and at the last
                ' index the loop does not run and the call fails. With Actual_Records 5, cursor 1,
                ' record 2 inactive and record 3 active, the cursor ends at 3 and True is
                ' returned.
                Do Until blnSecondRecord Or GD.idxUser_Data = (GD.intUser_Data_Actual_Records - 1)
                    GD.idxUser_Data += 1
                    If GD.User_Data(GD.idxUser_Data).blnActive_Record Then blnSecondRecord = True

                Loop
                If blnSecondRecord = False Then
                    GD.idxUser_Data = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "back" Then

                ' At index 0 there is no earlier record to move to.
                If GD.idxUser_Data = 0 Then

                    Return Processor

                End If

                GD.idxUser_Data -= 1

                ' Walks down until an active record is found or the index reaches -1, one before
                ' the front.
                Do Until blnPreviousRecord Or GD.idxUser_Data = -1
                    If GD.User_Data(GD.idxUser_Data).blnActive_Record Then
                        blnPreviousRecord = True
                    Else : GD.idxUser_Data -= 1
                    End If

                Loop
                If blnPreviousRecord = False Then
                    GD.idxUser_Data = intIDX_Address_Loop

                    Return Processor

                End If

            End If


            If Mode = "last" Then

                ' Searches downward from the highest used index.
                GD.idxUser_Data = GD.intUser_Data_Actual_Records - 1

                Do Until blnLastRecordFirstOccurance Or GD.idxUser_Data = -1

                    If GD.User_Data(GD.idxUser_Data).blnActive_Record Then blnLastRecordFirstOccurance = True Else GD.idxUser_Data -= 1
                Loop
                If blnLastRecordFirstOccurance = False Then
                    GD.idxUser_Data = intIDX_Address_Loop

                    Return Processor

                End If
            End If

            ' A numeric Mode picks a starting index. For example, "3" with record 3 inactive and
            ' record 4 active lands on 4.
            If IsNumeric(Mode) Then

                If CInt(Mode) >= 0 And CInt(Mode) < GD.intUser_Data_Actual_Records Then

                    GD.idxUser_Data = CInt(Mode)

                    Do Until blnNextRecordFirstOccurance Or GD.idxUser_Data = GD.intUser_Data_Actual_Records

                        If GD.User_Data(GD.idxUser_Data).blnActive_Record Then
                            blnNextRecordFirstOccurance = True
                        Else : GD.idxUser_Data += 1
                        End If

                    Loop

                    If blnNextRecordFirstOccurance = False Then
                        GD.idxUser_Data = intIDX_Address_Loop

                        Return Processor

                    End If

                End If
            End If

            ' Reached by every successful branch and by any mode that no branch handles.
            db_User_Data = True

        End Function

        ''' <summary>
        ''' Same navigation as db_User_Data over GD.User_PC with cursor GD.idxUser_PC. A record
        ''' qualifies only if it is active and Confirm_User_Owns_Record("User_PC", Owner_Dependant)
        ''' also returns True. Only the table name and the flag are passed to that check.
        ''' </summary>
        Public Function db_User_PC(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean

            Dim Processor As Boolean, blnPriorRecord As Boolean, blnSecondRecord As Boolean, blnPreviousRecord As Boolean
            Dim blnNextRecordFirstOccurance As Boolean, blnLastRecordFirstOccurance As Boolean
            Dim intIDX_Address_Loop As Integer

            If GD.intUser_PC_Actual_Records = 0 Then

                Return Processor

            End If

            If GD.idxUser_PC > GD.intUser_PC_Actual_Records Or GD.intUser_PC_Records = 0 Then
                GD.idxUser_PC = 0
                ' Exit Function returns the default False after the cursor is reset to 0, the same
                ' result as Return Processor elsewhere.
                Exit Function
            End If

            If Mode = "" Then

                Return Processor

            End If

            Mode = Mode.ToLower

            intIDX_Address_Loop = GD.idxUser_PC

            If Mode = "first" Then

                GD.idxUser_PC = 0

                Do Until blnPriorRecord Or GD.idxUser_PC = GD.intUser_PC_Actual_Records

                    ' And, unlike AndAlso, evaluates both sides, so the ownership check runs for
                    ' inactive records too.
                    If GD.User_PC(GD.idxUser_PC).blnActive_Record And Confirm_User_Owns_Record("User_PC", Owner_Dependant) Then
                        blnPriorRecord = True
                    Else : GD.idxUser_PC += 1
                    End If

                Loop


                If blnPriorRecord = False Then

                    GD.idxUser_PC = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "next" Then

                Do Until blnSecondRecord Or GD.idxUser_PC = (GD.intUser_PC_Actual_Records - 1)
                    GD.idxUser_PC += 1
                    ' Each step checks both activity and ownership; the scan stops at the last
                    ' index without wrapping around.
                    If GD.User_PC(GD.idxUser_PC).blnActive_Record And Confirm_User_Owns_Record("User_PC", Owner_Dependant) Then blnSecondRecord = True

                Loop
                If blnSecondRecord = False Then
                    GD.idxUser_PC = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "back" Then

                ' Moving back from index 0 fails at once without touching the cursor.
                If GD.idxUser_PC = 0 Then

                    Return Processor

                End If

                GD.idxUser_PC -= 1

                Do Until blnPreviousRecord Or GD.idxUser_PC = -1
                    If GD.User_PC(GD.idxUser_PC).blnActive_Record And Confirm_User_Owns_Record("User_PC", Owner_Dependant) Then
                        blnPreviousRecord = True
                    Else : GD.idxUser_PC -= 1
                    End If

                Loop
                If blnPreviousRecord = False Then
                    GD.idxUser_PC = intIDX_Address_Loop

                    Return Processor

                End If

            End If


            If Mode = "last" Then

                GD.idxUser_PC = GD.intUser_PC_Actual_Records - 1

                Do Until blnLastRecordFirstOccurance Or GD.idxUser_PC = -1

                    ' From the top down, the first active record that passes the ownership check
                    ' becomes the cursor.
                    If GD.User_PC(GD.idxUser_PC).blnActive_Record And Confirm_User_Owns_Record("User_PC", Owner_Dependant) Then blnLastRecordFirstOccurance = True Else GD.idxUser_PC -= 1
                Loop
                If blnLastRecordFirstOccurance = False Then
                    GD.idxUser_PC = intIDX_Address_Loop

                    Return Processor

                End If
            End If

            If IsNumeric(Mode) Then

                If CInt(Mode) >= 0 And CInt(Mode) < GD.intUser_PC_Actual_Records Then

                    ' The requested index is only a starting point; the scan moves upward past
                    ' records that are inactive or fail the ownership check.
                    GD.idxUser_PC = CInt(Mode)

                    Do Until blnNextRecordFirstOccurance Or GD.idxUser_PC = GD.intUser_PC_Actual_Records

                        If GD.User_PC(GD.idxUser_PC).blnActive_Record And Confirm_User_Owns_Record("User_PC", Owner_Dependant) Then
                            blnNextRecordFirstOccurance = True
                        Else : GD.idxUser_PC += 1
                        End If

                    Loop

                    If blnNextRecordFirstOccurance = False Then
                        GD.idxUser_PC = intIDX_Address_Loop

                        Return Processor

                    End If

                End If
            End If

            ' Set only when no branch bailed out, including for unhandled modes.
            db_User_PC = True

        End Function

        ''' <summary>
        ''' Same navigation as db_User_PC for GD.User_Finance and cursor GD.idxUser_Finance, with
        ''' ownership checked under the table name "User_Finance".
        ''' </summary>
        Public Function db_User_Finance(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean

            Dim Processor As Boolean, blnPriorRecord As Boolean, blnSecondRecord As Boolean, blnPreviousRecord As Boolean
            Dim blnNextRecordFirstOccurance As Boolean, blnLastRecordFirstOccurance As Boolean
            Dim intIDX_Address_Loop As Integer

            If GD.intUser_Finance_Actual_Records = 0 Then

                Return Processor

            End If

            If GD.idxUser_Finance > GD.intUser_Finance_Actual_Records Or GD.intUser_Finance_Records = 0 Then
                GD.idxUser_Finance = 0
                ' Returns the default False after resetting the cursor to 0.
                Exit Function
            End If

            If Mode = "" Then

                Return Processor

            End If

            Mode = Mode.ToLower

            intIDX_Address_Loop = GD.idxUser_Finance

            If Mode = "first" Then

                GD.idxUser_Finance = 0

                Do Until blnPriorRecord Or GD.idxUser_Finance = GD.intUser_Finance_Actual_Records

                    ' Both conditions are evaluated for every record visited, since And does not
                    ' short-circuit.
                    If GD.User_Finance(GD.idxUser_Finance).blnActive_Record And Confirm_User_Owns_Record("User_Finance", Owner_Dependant) Then
                        blnPriorRecord = True
                    Else : GD.idxUser_Finance += 1
                    End If

                Loop


                If blnPriorRecord = False Then

                    GD.idxUser_Finance = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "next" Then

                ' The loop bound is the last usable index, so "next" from the final record fails
                ' and restores the cursor.
                Do Until blnSecondRecord Or GD.idxUser_Finance = (GD.intUser_Finance_Actual_Records - 1)
                    GD.idxUser_Finance += 1
                    If GD.User_Finance(GD.idxUser_Finance).blnActive_Record And Confirm_User_Owns_Record("User_Finance", Owner_Dependant) Then blnSecondRecord = True

                Loop
                If blnSecondRecord = False Then
                    GD.idxUser_Finance = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "back" Then

                If GD.idxUser_Finance = 0 Then

                    Return Processor

                End If

                GD.idxUser_Finance -= 1

                ' The loop can end at -1; that case is caught below and the saved cursor is
                ' restored.
                Do Until blnPreviousRecord Or GD.idxUser_Finance = -1
                    If GD.User_Finance(GD.idxUser_Finance).blnActive_Record And Confirm_User_Owns_Record("User_Finance", Owner_Dependant) Then
                        blnPreviousRecord = True
                    Else : GD.idxUser_Finance -= 1
                    End If

                Loop
                If blnPreviousRecord = False Then
                    GD.idxUser_Finance = intIDX_Address_Loop

                    Return Processor

                End If

            End If


            If Mode = "last" Then

                GD.idxUser_Finance = GD.intUser_Finance_Actual_Records - 1

                Do Until blnLastRecordFirstOccurance Or GD.idxUser_Finance = -1

                    If GD.User_Finance(GD.idxUser_Finance).blnActive_Record And Confirm_User_Owns_Record("User_Finance", Owner_Dependant) Then blnLastRecordFirstOccurance = True Else GD.idxUser_Finance -= 1
                Loop
                If blnLastRecordFirstOccurance = False Then
                    GD.idxUser_Finance = intIDX_Address_Loop

                    Return Processor

                End If
            End If

            If IsNumeric(Mode) Then

                ' Numbers at or beyond Actual_Records skip this block and fall through to the True
                ' result.
                If CInt(Mode) >= 0 And CInt(Mode) < GD.intUser_Finance_Actual_Records Then

                    GD.idxUser_Finance = CInt(Mode)

                    Do Until blnNextRecordFirstOccurance Or GD.idxUser_Finance = GD.intUser_Finance_Actual_Records

                        If GD.User_Finance(GD.idxUser_Finance).blnActive_Record And Confirm_User_Owns_Record("User_Finance", Owner_Dependant) Then
                            blnNextRecordFirstOccurance = True
                        Else : GD.idxUser_Finance += 1
                        End If

                    Loop

                    If blnNextRecordFirstOccurance = False Then
                        GD.idxUser_Finance = intIDX_Address_Loop

                        Return Processor

                    End If

                End If
            End If

            db_User_Finance = True

        End Function
        ''' <summary>
        ''' Same navigation as db_User_PC for GD.User_Virus and cursor GD.idxUser_Virus, with
        ''' ownership checked under the table name "User_Virus".
        ''' </summary>
        Public Function db_User_Virus(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean

            Dim Processor As Boolean, blnPriorRecord As Boolean, blnSecondRecord As Boolean, blnPreviousRecord As Boolean
            Dim blnNextRecordFirstOccurance As Boolean, blnLastRecordFirstOccurance As Boolean
            Dim intIDX_Address_Loop As Integer

            If GD.intUser_Virus_Actual_Records = 0 Then

                Return Processor

            End If

            If GD.idxUser_Virus > GD.intUser_Virus_Actual_Records Or GD.intUser_Virus_Records = 0 Then
                GD.idxUser_Virus = 0
                ' Returns the default False after resetting the cursor to 0.
                Exit Function
            End If

            If Mode = "" Then

                Return Processor

            End If

            Mode = Mode.ToLower

            intIDX_Address_Loop = GD.idxUser_Virus

            If Mode = "first" Then

                GD.idxUser_Virus = 0

                Do Until blnPriorRecord Or GD.idxUser_Virus = GD.intUser_Virus_Actual_Records

                    ' The first record that is active and passes the ownership check becomes the
                    ' cursor; if none does, the saved cursor is restored.
                    If GD.User_Virus(GD.idxUser_Virus).blnActive_Record And Confirm_User_Owns_Record("User_Virus", Owner_Dependant) Then
                        blnPriorRecord = True
                    Else : GD.idxUser_Virus += 1
                    End If

                Loop


                If blnPriorRecord = False Then

                    GD.idxUser_Virus = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "next" Then

                Do Until blnSecondRecord Or GD.idxUser_Virus = (GD.intUser_Virus_Actual_Records - 1)
                    GD.idxUser_Virus += 1
                    ' A record qualifies only if active and owned as judged by
                    ' Confirm_User_Owns_Record with the Owner_Dependant flag.
                    If GD.User_Virus(GD.idxUser_Virus).blnActive_Record And Confirm_User_Owns_Record("User_Virus", Owner_Dependant) Then blnSecondRecord = True

                Loop
                If blnSecondRecord = False Then
                    GD.idxUser_Virus = intIDX_Address_Loop

                    Return Processor

                End If

            End If

            If Mode = "back" Then

                If GD.idxUser_Virus = 0 Then

                    Return Processor

                End If

                ' Starts one below the current record so the current one is not picked again.
                GD.idxUser_Virus -= 1

                Do Until blnPreviousRecord Or GD.idxUser_Virus = -1
                    If GD.User_Virus(GD.idxUser_Virus).blnActive_Record And Confirm_User_Owns_Record("User_Virus", Owner_Dependant) Then
                        blnPreviousRecord = True
                    Else : GD.idxUser_Virus -= 1
                    End If

                Loop
                If blnPreviousRecord = False Then
                    GD.idxUser_Virus = intIDX_Address_Loop

                    Return Processor

                End If

            End If


            If Mode = "last" Then

                ' Highest used index; records above Actual_Records - 1 are never visited.
                GD.idxUser_Virus = GD.intUser_Virus_Actual_Records - 1

                Do Until blnLastRecordFirstOccurance Or GD.idxUser_Virus = -1

                    If GD.User_Virus(GD.idxUser_Virus).blnActive_Record And Confirm_User_Owns_Record("User_Virus", Owner_Dependant) Then blnLastRecordFirstOccurance = True Else GD.idxUser_Virus -= 1
                Loop
                If blnLastRecordFirstOccurance = False Then
                    GD.idxUser_Virus = intIDX_Address_Loop

                    Return Processor

                End If
            End If

            If IsNumeric(Mode) Then

                If CInt(Mode) >= 0 And CInt(Mode) < GD.intUser_Virus_Actual_Records Then

                    ' Starting from the requested index, the first qualifying record at or after
                    ' it is chosen.
                    GD.idxUser_Virus = CInt(Mode)

                    Do Until blnNextRecordFirstOccurance Or GD.idxUser_Virus = GD.intUser_Virus_Actual_Records

                        If GD.User_Virus(GD.idxUser_Virus).blnActive_Record And Confirm_User_Owns_Record("User_Virus", Owner_Dependant) Then
                            blnNextRecordFirstOccurance = True
                        Else : GD.idxUser_Virus += 1
                        End If

                    Loop

                    If blnNextRecordFirstOccurance = False Then
                        GD.idxUser_Virus = intIDX_Address_Loop

                        Return Processor

                    End If

                End If
            End If

            ' Success result for every branch that found a record and for modes no branch handles.
            db_User_Virus = True

        End Function
    End Class
End Module
