' Moves shared record cursors over several in-memory tables and searches those tables by key. Each
' Navigate function takes a mode string: "first", "next", "back" or "last", plus "null" or a
' numeric index for some tables. It steps a module-level index over an array, skipping records
' whose blnActive_Record is False, and restores the previous index whenever a search fails. The
' Find_Record functions can reset to the first active record, then test the record under the
' cursor and call Nav's function of the same name with "next" until a match or the end. They leave
' the cursor on the match unless asked to restore it. Parse_IP_Address splits a dotted address
' into four integers returned by reference, and Confirm_User_Owns_Record compares a record's owner
' with the current user; callers must position the shared indexes before any call that reads the
' current record.
Partial Module DBControls
    Partial Public Class Navigate
        ''' <summary>
        ''' Moves idxData_File_Presets according to Mode and reports success. "first", "next",
        ''' "back" and "last" only land on records whose blnActive_Record is True, while "null"
        ''' looks for a free slot. A failed search puts the index back where it was, and any other
        ''' non-empty mode string falls through to the final Return True with the index untouched.
        ''' </summary>
        Public Function db_Data_File_Presets(ByVal Mode As String) As Boolean
            'If you recieve parameter "null", this function will search for the first
            'inactive record. It will return TRUE if it finds one, and FALSE if it finds
            'None.
            Dim blnFirst_Found As Boolean
            Dim blnNext_Found As Boolean
            Dim blnBack_Found As Boolean
            Dim blnLast_Found As Boolean
            ' The count guards are skipped for "null" so a free slot can still be found when
            ' nothing is active. Exit Function in this Boolean function returns False, its default
            ' value.
            If Mode.ToLower <> "null" Then
                If intData_File_Presets_Actual_Records = 0 Then Exit Function
                ' An index past the actual-record count, or a Records count of zero, snaps the
                ' cursor back to slot 0 and fails without searching.
                If idxData_File_Presets > intData_File_Presets_Actual_Records Or intData_File_Presets_Records = 0 Then idxData_File_Presets = 0 : Exit Function
            End If
            ' This runs after the guards, so with no actual records an empty mode has already left
            ' through Exit Function; either way the result is False.
            If Mode = "" Then Return False

            Mode = Mode.ToLower
            ' Every failing branch below restores the cursor from this copy, so callers never see
            ' a half-finished scan position.
            Dim IDX_BACKUP As Integer = idxData_File_Presets

            'HANDLES THE FIRST REACH OF THE DATABASE CHECKING FOR THE FIRST ACTIVE RECORD METHOD
            If Mode = "first" Then
                ' Scans upward from slot 0 and stops on the first active record or at the
                ' actual-record count. For example, with three records flagged inactive, inactive,
                ' active, the index goes 0, 1, 2 and stops at 2.
                idxData_File_Presets = 0
                While Not (blnFirst_Found Or idxData_File_Presets = intData_File_Presets_Actual_Records)
                    If Data_File_Presets(idxData_File_Presets).blnActive_Record = True Then
                        blnFirst_Found = True
                    Else
                        idxData_File_Presets += 1
                    End If
                End While

                If Not blnFirst_Found Then
                    idxData_File_Presets = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR NEXT ACTIVE RECORD
            If Mode = "next" Then
                ' Steps before testing, so the current record is never matched again, and stops at
                ' the last actual slot. With 4 records, the cursor at 1, record 2 inactive and
                ' record 3 active, the index moves to 2, then 3, and succeeds. When the cursor
                ' already sits on slot 3 the body never runs and the call fails.
                While Not (blnNext_Found Or idxData_File_Presets = intData_File_Presets_Actual_Records - 1)
                    idxData_File_Presets += 1
                    If Data_File_Presets(idxData_File_Presets).blnActive_Record = True Then
                        blnNext_Found = True
                    End If
                End While

                If Not blnNext_Found Then
                    idxData_File_Presets = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR PREVIOUS ACTIVE RECORD
            If Mode = "back" Then
                ' Nothing lies before slot 0, so this fails at once without touching the index.
                If idxData_File_Presets = 0 Then Return False
                idxData_File_Presets -= 1
                ' -1 marks running off the front of the array; the branch below then restores the
                ' saved index.
                While Not (blnBack_Found Or idxData_File_Presets = -1)
                    If Data_File_Presets(idxData_File_Presets).blnActive_Record = True Then
                        blnBack_Found = True
                    Else
                        idxData_File_Presets -= 1
                    End If
                End While
                If Not blnBack_Found Then
                    idxData_File_Presets = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR LAST ACTIVE RECORD
            If Mode = "last" Then
                ' Walks down from the highest actual slot; with no active record the index reaches
                ' -1 and is restored.
                idxData_File_Presets = intData_File_Presets_Actual_Records - 1
                While Not (blnLast_Found Or idxData_File_Presets = -1)
                    If Data_File_Presets(idxData_File_Presets).blnActive_Record = True Then
                        blnLast_Found = True
                    Else
                        idxData_File_Presets -= 1
                    End If
                End While
                If Not blnLast_Found Then
                    idxData_File_Presets = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR FIRST AVAILABLE NULL RECORD
            If Mode = "null" Then
                ' Bounds the scan by the array's allocated length rather than the actual-record
                ' count, so unused slots past the counted region can be returned. On success the
                ' cursor is left on the free slot for the caller to fill.
                idxData_File_Presets = 0
                While Not (idxData_File_Presets = Data_File_Presets.GetLength(0))
                    If Data_File_Presets(idxData_File_Presets).blnActive_Record = False Then
                        Return True
                    Else
                        idxData_File_Presets += 1
                    End If
                End While
                ' Every slot is active, so there is no free slot and the cursor returns to its
                ' saved value.
                idxData_File_Presets = IDX_BACKUP
                Return False
            End If

            'IF NO PARAMETERS ARE MET, KEEPS CURRENT RECORD LOCATION AND RETURNS TRUE.
            Return True

        End Function
        ''' <summary>
        ''' Applies the same cursor rules as db_Data_File_Presets to idxData_MCFiles and
        ''' Data_MCFiles, including the "null" mode that finds the first inactive slot.
        ''' </summary>
        Public Function db_Data_MCFiles(ByVal Mode As String) As Boolean
            'If you recieve parameter "null", this function will search for the first
            'inactive record. It will return TRUE if it finds one, and FALSE if it finds
            'None.
            Dim blnFirst_Found As Boolean
            Dim blnNext_Found As Boolean
            Dim blnBack_Found As Boolean
            Dim blnLast_Found As Boolean
            ' As above, "null" bypasses the count guards; any other mode on an empty table returns
            ' False.
            If Mode.ToLower <> "null" Then
                If intData_MCFiles_Actual_Records = 0 Then Exit Function
                If idxData_MCFiles > intData_MCFiles_Actual_Records Or intData_MCFiles_Records = 0 Then idxData_MCFiles = 0 : Exit Function
            End If
            If Mode = "" Then Return False

            Mode = Mode.ToLower
            ' Saved so each failed branch can restore the cursor.
            Dim IDX_BACKUP As Integer = idxData_MCFiles

            'HANDLES THE FIRST REACH OF THE DATABASE CHECKING FOR THE FIRST ACTIVE RECORD METHOD
            If Mode = "first" Then
                idxData_MCFiles = 0
                While Not (blnFirst_Found Or idxData_MCFiles = intData_MCFiles_Actual_Records)
                    If Data_MCFiles(idxData_MCFiles).blnActive_Record = True Then
                        blnFirst_Found = True
                    Else
                        idxData_MCFiles += 1
                    End If
                End While

                If Not blnFirst_Found Then
                    idxData_MCFiles = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR NEXT ACTIVE RECORD
            If Mode = "next" Then
                ' Advances before testing. For example, with 5 records, the cursor at 2 and only
                ' record 4 active, the index passes 3 and stops on 4. If no active record follows,
                ' the index ends at slot 4 and the failure branch below restores it.
                While Not (blnNext_Found Or idxData_MCFiles = intData_MCFiles_Actual_Records - 1)
                    idxData_MCFiles += 1
                    If Data_MCFiles(idxData_MCFiles).blnActive_Record = True Then
                        blnNext_Found = True
                    End If
                End While

                If Not blnNext_Found Then
                    idxData_MCFiles = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR PREVIOUS ACTIVE RECORD
            If Mode = "back" Then
                ' A cursor already at slot 0 has no earlier record, so this fails without moving.
                If idxData_MCFiles = 0 Then Return False
                idxData_MCFiles -= 1
                While Not (blnBack_Found Or idxData_MCFiles = -1)
                    If Data_MCFiles(idxData_MCFiles).blnActive_Record = True Then
                        blnBack_Found = True
                    Else
                        idxData_MCFiles -= 1
                    End If
                End While
                If Not blnBack_Found Then
                    idxData_MCFiles = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR LAST ACTIVE RECORD
            If Mode = "last" Then
                ' Walks down from the top actual slot to -1; reaching -1 means no active record
                ' exists.
                idxData_MCFiles = intData_MCFiles_Actual_Records - 1
                While Not (blnLast_Found Or idxData_MCFiles = -1)
                    If Data_MCFiles(idxData_MCFiles).blnActive_Record = True Then
                        blnLast_Found = True
                    Else
                        idxData_MCFiles -= 1
                    End If
                End While
                If Not blnLast_Found Then
                    idxData_MCFiles = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR FIRST AVAILABLE NULL RECORD
            If Mode = "null" Then
                idxData_MCFiles = 0
                ' Uses the array length, not the actual-record count, so allocated but uncounted
                ' slots qualify as free.
                While Not (idxData_MCFiles = Data_MCFiles.GetLength(0))
                    If Data_MCFiles(idxData_MCFiles).blnActive_Record = False Then
                        Return True
                    Else
                        idxData_MCFiles += 1
                    End If
                End While
                idxData_MCFiles = IDX_BACKUP
                Return False
            End If

            'IF NO PARAMETERS ARE MET, KEEPS CURRENT RECORD LOCATION AND RETURNS TRUE.
            Return True

        End Function
        ''' <summary>
        ''' Moves idxData_Virus like the other navigators, but has no "null" mode; a numeric Mode
        ''' jumps to that index instead. The count guards here apply to every mode, so an empty
        ''' table always returns False.
        ''' </summary>
        Public Function db_Data_Virus(ByVal Mode As String) As Boolean
            Dim blnFirst_Found As Boolean
            Dim blnNext_Found As Boolean
            Dim blnBack_Found As Boolean
            Dim blnLast_Found As Boolean
            Dim blnIndex_Found As Boolean
            ' Exit Function returns False, the Boolean default.
            If intData_Virus_Actual_Records = 0 Then Exit Function
            If idxData_Virus > intData_Virus_Actual_Records Or intData_Virus_Records = 0 Then idxData_Virus = 0 : Exit Function
            If Mode = "" Then Return False

            Mode = Mode.ToLower
            ' Each failing branch below restores the cursor from this copy.
            Dim IDX_BACKUP As Integer = idxData_Virus

            'HANDLES THE FIRST REACH OF THE DATABASE CHECKING FOR THE FIRST ACTIVE RECORD METHOD
            If Mode = "first" Then
                idxData_Virus = 0
                While Not (blnFirst_Found Or idxData_Virus = intData_Virus_Actual_Records)
                    If Data_Virus(idxData_Virus).blnActive_Record = True Then
                        blnFirst_Found = True
                    Else
                        idxData_Virus += 1
                    End If
                End While

                If Not blnFirst_Found Then
                    idxData_Virus = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR NEXT ACTIVE RECORD
            If Mode = "next" Then
                ' Advances before testing, so the current record is skipped; an already-last
                ' cursor makes the call fail at once.
                While Not (blnNext_Found Or idxData_Virus = intData_Virus_Actual_Records - 1)
                    idxData_Virus += 1
                    If Data_Virus(idxData_Virus).blnActive_Record = True Then
                        blnNext_Found = True
                    End If
                End While

                If Not blnNext_Found Then
                    idxData_Virus = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR PREVIOUS ACTIVE RECORD
            If Mode = "back" Then
                ' Slot 0 has no predecessor, so this fails without moving the cursor.
                If idxData_Virus = 0 Then Return False
                idxData_Virus -= 1
                While Not (blnBack_Found Or idxData_Virus = -1)
                    If Data_Virus(idxData_Virus).blnActive_Record = True Then
                        blnBack_Found = True
                    Else
                        idxData_Virus -= 1
                    End If
                End While
                If Not blnBack_Found Then
                    idxData_Virus = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR LAST ACTIVE RECORD
            If Mode = "last" Then
                ' Starts at the highest actual slot and walks down to the -1 sentinel.
                idxData_Virus = intData_Virus_Actual_Records - 1
                While Not (blnLast_Found Or idxData_Virus = -1)
                    If Data_Virus(idxData_Virus).blnActive_Record = True Then
                        blnLast_Found = True
                    Else
                        idxData_Virus -= 1
                    End If
                End While
                If Not blnLast_Found Then
                    idxData_Virus = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES TO THE INDEX LOCATION SPECIFIED.
            If IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intData_Virus_Actual_Records Then
                ' A numeric Mode from 0 to one less than the actual-record count lands on that
                ' slot, or on the next active one after it. For example, Mode "2" with record 2
                ' inactive and record 3 active leaves the index at 3. AndAlso stops CInt from
                ' running on text such as "first", and a number outside the range skips this block
                ' and reaches Return True unchanged.
                idxData_Virus = CInt(Mode)
                While Not (blnIndex_Found Or idxData_Virus = intData_Virus_Actual_Records)
                    If Data_Virus(idxData_Virus).blnActive_Record = True Then
                        blnIndex_Found = True
                    Else
                        idxData_Virus += 1
                    End If
                End While

                ' No active record exists at or after the requested index, so the cursor goes back
                ' to its saved value.
                If Not blnIndex_Found Then
                    idxData_Virus = IDX_BACKUP
                    Return False
                End If
            End If


            'IF NO PARAMETERS ARE MET, KEEPS CURRENT RECORD LOCATION AND RETURNS TRUE.
            Return True

        End Function
        ''' <summary>
        ''' Moves idxData_Help with the same modes as db_Data_Virus, including the numeric jump, and
        ''' fails on an empty table for every mode.
        ''' </summary>
        Public Function db_Data_Help(ByVal Mode As String) As Boolean
            Dim blnFirst_Found As Boolean
            Dim blnNext_Found As Boolean
            Dim blnBack_Found As Boolean
            Dim blnLast_Found As Boolean
            Dim blnIndex_Found As Boolean
            If intData_Help_Actual_Records = 0 Then Exit Function
            If idxData_Help > intData_Help_Actual_Records Or intData_Help_Records = 0 Then idxData_Help = 0 : Exit Function
            If Mode = "" Then Return False

            Mode = Mode.ToLower
            ' Each failing branch below restores the cursor from this copy.
            Dim IDX_BACKUP As Integer = idxData_Help

            'HANDLES THE FIRST REACH OF THE DATABASE CHECKING FOR THE FIRST ACTIVE RECORD METHOD
            If Mode = "first" Then
                idxData_Help = 0
                While Not (blnFirst_Found Or idxData_Help = intData_Help_Actual_Records)
                    If Data_Help(idxData_Help).blnActive_Record = True Then
                        blnFirst_Found = True
                    Else
                        idxData_Help += 1
                    End If
                End While

                If Not blnFirst_Found Then
                    idxData_Help = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR NEXT ACTIVE RECORD
            If Mode = "next" Then
                ' Advances before testing and stops at the last actual slot.
                While Not (blnNext_Found Or idxData_Help = intData_Help_Actual_Records - 1)
                    idxData_Help += 1
                    If Data_Help(idxData_Help).blnActive_Record = True Then
                        blnNext_Found = True
                    End If
                End While

                If Not blnNext_Found Then
                    idxData_Help = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR PREVIOUS ACTIVE RECORD
            If Mode = "back" Then
                ' At slot 0 there is nothing earlier, so the call fails immediately.
                If idxData_Help = 0 Then Return False
                idxData_Help -= 1
                While Not (blnBack_Found Or idxData_Help = -1)
                    If Data_Help(idxData_Help).blnActive_Record = True Then
                        blnBack_Found = True
                    Else
                        idxData_Help -= 1
                    End If
                End While
                If Not blnBack_Found Then
                    idxData_Help = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES THROUGH AND SEARCHES FOR LAST ACTIVE RECORD
            If Mode = "last" Then
                ' Scans down from the top; -1 means every record is inactive.
                idxData_Help = intData_Help_Actual_Records - 1
                While Not (blnLast_Found Or idxData_Help = -1)
                    If Data_Help(idxData_Help).blnActive_Record = True Then
                        blnLast_Found = True
                    Else
                        idxData_Help -= 1
                    End If
                End While
                If Not blnLast_Found Then
                    idxData_Help = IDX_BACKUP
                    Return False
                End If
            End If

            'NAVIGATES TO THE INDEX LOCATION SPECIFIED.
            If IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intData_Help_Actual_Records Then
                ' Lands on the requested slot or the first active one after it. For example, Mode
                ' "0" with record 0 active stays at 0, and CInt rounds text like "1.4" to 1.
                idxData_Help = CInt(Mode)
                While Not (blnIndex_Found Or idxData_Help = intData_Help_Actual_Records)
                    If Data_Help(idxData_Help).blnActive_Record = True Then
                        blnIndex_Found = True
                    Else
                        idxData_Help += 1
                    End If
                End While

                ' Nothing active from the requested slot onward; restore and fail.
                If Not blnIndex_Found Then
                    idxData_Help = IDX_BACKUP
                    Return False
                End If
            End If


            'IF NO PARAMETERS ARE MET, KEEPS CURRENT RECORD LOCATION AND RETURNS TRUE.
            Return True

        End Function
    End Class
        ''' <summary>
        ''' Walks the address one character at a time with 1-based Mid and fills a node each time a
        ''' dot is found. It returns an error string on failure; on success no value is assigned, so
        ''' the String result is Nothing. The node outputs are ByRef and written as each part
        ''' parses, so earlier nodes can hold values even when an error is returned.
        ''' </summary>
        Public Function Parse_IP_Address(ByVal strIncoming_IP As String, _
                                 Optional ByRef Return_Node1 As Integer = Nothing, _
                                 Optional ByRef Return_Node2 As Integer = Nothing, _
                                 Optional ByRef Return_Node3 As Integer = Nothing, _
                                 Optional ByRef Return_Node4 As Integer = Nothing) As String

            'RECIEVES STRING OF IP ADDRESS, VALIDATES TO MAKE SURE ONLY NUMBERS ARE USED
            'AND THAT THE IP ADDRESS HAS 3 DECIMALS IN IT, RETURNING NOTHING
            'IF VALID OR A ERROR MESSAGE IF NOT
            Dim bln(2) As Boolean
            ' Starts at 1 because Mid positions are 1-based.
            Dim loc_x As Short = 1
            ' Position of the most recent dot; each segment is the text between it and the next
            ' dot.
            Dim location_x As Integer
            Try
                ' And binds tighter than Or, so the loop ends when all three dots are seen or
                ' loc_x reaches the string length. The final character is never tested as a dot,
                ' so "1.2.3." leaves bln(2) False and yields the error; a one-character string
                ' skips the loop entirely.
                While Not (bln(0) And bln(1) And bln(2) Or loc_x = Len(strIncoming_IP))
                    If bln(0) = False Then
                        If Mid(strIncoming_IP, loc_x, 1) = "." Then
                            bln(0) = True
                            If IsNumeric(Mid(strIncoming_IP, 1, loc_x - 1)) Then
                                Return_Node1 = CInt(Mid(strIncoming_IP, 1, loc_x - 1))
                            Else
                                Return "Program failed to Parse [IP ADDRESS]"
                            End If
                            location_x = loc_x
                        End If
                    ElseIf bln(1) = False Then
                        If Mid(strIncoming_IP, loc_x, 1) = "." Then
                            bln(1) = True
                            ' The length is loc_x minus the position just after the previous dot.
                            ' In the example the second dot is at 8, giving Mid(…, 5, 3) = "168".
                            If IsNumeric(Mid(strIncoming_IP, location_x + 1, loc_x - (location_x + 1))) Then
                                Return_Node2 = CInt(Mid(strIncoming_IP, location_x + 1, loc_x - (location_x + 1)))
                            Else
                                Return "Program failed to Parse [IP ADDRESS]"
                            End If
                            location_x = loc_x
                        End If
                    ElseIf bln(2) = False Then
                        If Mid(strIncoming_IP, loc_x, 1) = "." Then
                            bln(2) = True
                            ' In the example the third dot is at 10, giving Mid(…, 9, 1) = "0".
                            If IsNumeric(Mid(strIncoming_IP, location_x + 1, loc_x - (location_x + 1))) Then
                                Return_Node3 = CInt(Mid(strIncoming_IP, location_x + 1, loc_x - (location_x + 1)))
                            Else
                                Return "Program failed to Parse [IP ADDRESS]"
                            End If
                            location_x = loc_x

                            ' The fourth part is read as soon as the third dot appears, taking at
                            ' most three characters after it: Mid(…, 11, 3) = "15". Any characters
                            ' beyond those three are never read, and the loop exits because all
                            ' three flags are now set.
                            If IsNumeric(Mid(strIncoming_IP, location_x + 1, 3)) Then
                                Return_Node4 = CInt(Mid(strIncoming_IP, location_x + 1, 3))
                            Else
                                Return "Program failed to Parse [IP ADDRESS]"
                            End If
                        End If
                    End If
                    loc_x += 1
                End While
            Catch
                Return "Program failed to Parse [IP ADDRESS]"
            End Try

            ' Reached with fewer than three dots found; on success execution falls through to End
            ' Function and returns Nothing.
            If bln(0) = False Or bln(1) = False Or bln(2) = False Then
                Return "Program failed to Parse [IP ADDRESS]"
            End If

        End Function
    Partial Public Class Navigate
        ''' <summary>
        ''' Returns False only for the "user_pc" database when owner checking is requested and the
        ''' record under idxUser_PC has an owner other than the name on the record under
        ''' idxUser_Data. Both indexes must already point at the intended records.
        ''' </summary>
        Private Function Confirm_User_Owns_Record(ByVal database As String, _
                                                   ByVal Owner_Dependant As Boolean) As Boolean

            'Users that are of lesser clearance levels than administrator can only delete
            'records that are assigned to their own name.

            database = database.ToLower
            ' Callers that don't need an ownership check pass False and always succeed.
            If Owner_Dependant = False Then Return True
            Select Case database
                Case "user_pc"

                    ' Exact, case-sensitive text comparison. Any database name other than
                    ' "user_pc" falls through to True.
                    If User_PC(idxUser_PC).strOwner <> User_Data(idxUser_Data).strName Then
                        Return False
                    End If
            End Select
            Return True

        End Function
    End Class
    Partial Public Class Find_Record
        ''' <summary>
        ''' Case-insensitive search of User_Virus by strName through the shared idxUser_Virus
        ''' cursor. With blnReset_Index True it starts from the first active record; with False it
        ''' starts wherever the cursor already points. On a match the cursor stays there unless
        ''' blnBackup_Index restores the starting value, and Owner_Dependant is passed to each Nav
        ''' call.
        ''' </summary>
        Public Function db_User_Virus(ByVal strSearch_Key As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True, _
                                   Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            Dim blnFound As Boolean
            ' Captured before the reset, so blnBackup_Index returns the cursor to where the caller
            ' had it, not to the first record.
            Dim idxBackup = idxUser_Virus

            If blnReset_Index Then
                ' If no first record can be reached, fail before reading any record.
                If Nav.db_User_Virus("first", Owner_Dependant) = False Then Return False
            End If

            ' A Nothing string also equals "" in VB, so a missing key returns False here too. The
            ' reset above has already moved the cursor, and no backup restore happens on this
            ' path.
            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            ' Tests the current record before asking for the next one, so the starting record is
            ' included. The loop ends on a match or when the "next" call returns False.
            Do
                If User_Virus(idxUser_Virus).strName.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_User_Virus("next", Owner_Dependant)
            ' Without this, a failed search leaves the cursor wherever the last navigation left
            ' it.
            If blnBackup_Index = True Then idxUser_Virus = idxBackup

            Return blnFound

        End Function
        ''' <summary>
        ''' Same search pattern over User_Missions, matching strMission_Title without regard to
        ''' case.
        ''' </summary>
        Public Function db_User_Missions(ByVal strSearch_Key As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True, _
                                   Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            Dim blnFound As Boolean
            ' Captured before the reset so the caller's position can be restored.
            Dim idxBackup = idxUser_Missions

            If blnReset_Index Then
                If Nav.db_User_Missions("first", Owner_Dependant) = False Then Return False
            End If

            ' An empty or Nothing key returns False after the reset has already moved the cursor.
            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                ' The current record is checked first, so with blnReset_Index False the caller's
                ' own record can match.
                If User_Missions(idxUser_Missions).strMission_Title.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_User_Missions("next", Owner_Dependant)
            If blnBackup_Index = True Then idxUser_Missions = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Same search pattern over User_Companies by strName, with ownership passed through to
        ''' navigation.
        ''' </summary>
        Public Function db_User_Companies(ByVal strSearch_Key As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True, _
                                   Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxUser_Companies

            If blnReset_Index Then
                If Nav.db_User_Companies("first", Owner_Dependant) = False Then Return False
            End If

            ' Empty or Nothing key: False, with the cursor already reset.
            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                If User_Companies(idxUser_Companies).strName.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_User_Companies("next", Owner_Dependant)
            If blnBackup_Index = True Then idxUser_Companies = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Searches Data_Virus by strAlias; navigation here takes no owner argument.
        ''' </summary>
        Public Function db_Data_Virus(ByVal strSearch_Key As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxData_Virus

            If blnReset_Index Then
                If Nav.db_Data_Virus("first") = False Then Return False
            End If

            ' Empty or Nothing key: False, with the cursor already moved by the reset.
            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                ' Both sides are lowercased, so "ABC" matches an alias stored as "abc".
                If Data_Virus(idxData_Virus).strAlias.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_Virus("next")
            If blnBackup_Index = True Then idxData_Virus = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Searches Data_Hardware by strName, case-insensitive.
        ''' </summary>
        Public Function db_Data_Hardware(ByVal strSearch_Key As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxData_Hardware

            If blnReset_Index Then
                If Nav.db_Data_Hardware("first") = False Then Return False
            End If

            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                If Data_Hardware(idxData_Hardware).strName.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_Hardware("next")
            If blnBackup_Index = True Then idxData_Hardware = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Searches Data_Computers by strName, case-insensitive.
        ''' </summary>
        Public Function db_Data_Computers(ByVal strSearch_Key As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxData_Computers

            If blnReset_Index Then
                If Nav.db_Data_Computers("first") = False Then Return False
            End If

            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                If Data_Computers(idxData_Computers).strName.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_Computers("next")
            If blnBackup_Index = True Then idxData_Computers = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' A server matches when either its WAN address text or its name equals the key, so one key
        ''' serves both lookups.
        ''' </summary>
        Public Function db_Data_Servers(ByVal strSearch_Key As String, _
                                 Optional ByVal blnBackup_Index As Boolean = False, _
                                 Optional ByVal blnReset_Index As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxData_Servers

            If blnReset_Index Then
                If Nav.db_Data_Servers("first") = False Then Return False
            End If

            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                If Data_Servers(idxData_Servers).strWANIP_Address.ToLower = strSearch_Key Then blnFound = True
                If Data_Servers(idxData_Servers).strName.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_Servers("next")
            If blnBackup_Index = True Then idxData_Servers = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Searches Data_Missions by strMission_Title, case-insensitive.
        ''' </summary>
        Public Function db_Data_Missions(ByVal strSearch_Key As String, _
                                  Optional ByVal blnBackup_Index As Boolean = False, _
                                  Optional ByVal blnReset_Index As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxData_Missions

            If blnReset_Index Then
                If Nav.db_Data_Missions("first") = False Then Return False
            End If

            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                If Data_Missions(idxData_Missions).strMission_Title.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_Missions("next")
            If blnBackup_Index = True Then idxData_Missions = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Matches a file by its directory and name joined together, plus its relation tag. Both
        ''' inputs are checked before any reset, so a missing key or tag returns False with the
        ''' cursor untouched.
        ''' </summary>
        Public Function db_Data_MCFiles(ByVal strSearch_Key As String, _
                                        ByVal strRelation_TAG As String, _
                                   Optional ByVal blnBackup_Index As Boolean = False, _
                                   Optional ByVal blnReset_Index As Boolean = True) As Boolean

            'NOTE****FILES MUST HAVE THEIR RELATION TAG SPECIFIED.
            Dim blnFound As Boolean
            Dim idxBackup = idxData_MCFiles

            If strSearch_Key = "" Then Exit Function
            ' Exit Function returns False when no relation tag is given.
            If strRelation_TAG = "" Then
                'RELATION TAG MUST BE SPECIFIED IN USAGE.
                Exit Function
            Else
                strSearch_Key = strSearch_Key.ToLower
                ' Only the argument is trimmed and lowercased; strProgram_Relations is compared as
                ' stored, so a stored tag must already be lowercase and trimmed to match.
                strRelation_TAG = strRelation_TAG.ToLower.Trim
                If blnReset_Index Then
                    If Nav.db_Data_MCFiles("first") = False Then Exit Function
                End If

                'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
                Do
                    ' The key must include the directory. For example, strFile_Directory "sys\"
                    ' and strFile_Name "a.dat" join to "sys\a.dat", which is lowercased before
                    ' comparing.
                    If (Data_MCFiles(idxData_MCFiles).strFile_Directory & Data_MCFiles(idxData_MCFiles).strFile_Name).ToLower = strSearch_Key AndAlso _
                        Data_MCFiles(idxData_MCFiles).strProgram_Relations = strRelation_TAG Then blnFound = True
                Loop While blnFound = False AndAlso Nav.db_Data_MCFiles("next")
                ' Restores the cursor captured before the reset when blnBackup_Index is True.
                If blnBackup_Index = True Then idxData_MCFiles = idxBackup

                Return blnFound
            End If

        End Function
        ''' <summary>
        ''' Searches Data_Companies by strName, case-insensitive.
        ''' </summary>
        Public Function db_Data_Companies(ByVal strSearch_Key As String, _
                         Optional ByVal blnBackup_Index As Boolean = False, _
                         Optional ByVal blnReset_Index As Boolean = True) As Boolean
            Dim blnFound As Boolean
            Dim idxBackup = idxData_Companies

            If blnReset_Index Then
                If Nav.db_Data_Companies("first") = False Then Return False
            End If

            If strSearch_Key = "" Then Exit Function

            'MAKE SEARCH KEY LOWER CASE FOR FILE NAMES
            strSearch_Key = strSearch_Key.ToLower
            Do
                If Data_Companies(idxData_Companies).strName.ToLower = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_Companies("next")
            If blnBackup_Index = True Then idxData_Companies = idxBackup

            Return blnFound
        End Function
        ''' <summary>
        ''' Walks the same idxData_MCFiles cursor as db_Data_MCFiles but compares the value from
        ''' Retrieve_MCFTag with the key. The key is not lowercased, so the match is case-sensitive,
        ''' unlike the other searches here.
        ''' </summary>
        Public Function db_Data_MCFiles_Tags(ByVal strSearch_Key As String, _
                                         Optional ByVal blnBackup_Index As Boolean = False, _
                                         Optional ByVal blnReset_Index As Boolean = True) As Boolean

            Dim blnFound As Boolean
            Dim idxBackup = idxData_MCFiles

            If blnReset_Index Then
                If Nav.db_Data_MCFiles("first") = False Then Return False
            End If

            If strSearch_Key = "" Then Exit Function
            Do
                ' Uses plain = on strings, so "Tag" and "tag" do not match.
                If Retrieve_MCFTag(idxData_MCFiles, True) = strSearch_Key Then blnFound = True
            Loop While blnFound = False AndAlso Nav.db_Data_MCFiles("next")
            If blnBackup_Index = True Then idxData_MCFiles = idxBackup

            Return blnFound

        End Function

    End Class
End Module
