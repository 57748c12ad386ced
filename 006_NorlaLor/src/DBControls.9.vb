Option Strict Off
Option Explicit On
Partial Module DBControls

    Partial Public Class Find_Record

        '---------------------------------------------------------------------------------------
        ' Procedure : db_User_File_Archive
        ' DateTime  : 1/16/2007 12:24
        ' Purpose   : This function uses the tag based data file index functions to locate a file.
        '---------------------------------------------------------------------------------------
        '
        Public Function db_User_File_Archive_MCFTags(ByVal strSearch_Key As String, ByVal strWANIP_Address As String, Optional ByVal blnBackup_Index As Boolean = False, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' This is a record-by-record scan, not a binary search. An empty key or an empty
            ' address returns False without moving the index.
            Dim idx As Short = GD.idxUser_File_Archive

            'Exit Function if the search key is empty.
            If strSearch_Key = "" Then Exit Function

            ' With an empty address nothing is searched and the result is False.
            If strWANIP_Address <> "" Then
                'If "USERS" is specified, use the current public IP address.
                If strWANIP_Address.ToLower = "users" Then
                    strWANIP_Address = GD.User_PC(GD.idxUser_PC).strIP
                End If
                If GD.Nav.db_User_File_Archive(strWANIP_Address, Owner_Dependant) = True Then
                    Do
                        ' Only the tag is compared against the lowered key, and the tag itself is
                        ' not lowered, so only tags stored in lower case can match. The loop stops
                        ' on the first match and leaves the index there.
                        If Retrieve_MCFTag(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data) = strSearch_Key.ToLower() Then
                            db_User_File_Archive_MCFTags = True
                        End If
                    Loop Until db_User_File_Archive_MCFTags = True OrElse GD.Nav.db_User_File_Archive("ipnext", Owner_Dependant) = False
                End If

                'Restore the index to the caller's point of origin if requested.
                If blnBackup_Index = True Then
                    GD.idxUser_File_Archive = idx
                End If

            End If

        End Function

        '---------------------------------------------------------------------------------------
        ' Procedure : db_User_File_Archive_Data
        ' DateTime  : 1/16/2007 12:24
        ' Purpose   : This function uses the tag based data file index functions to locate a file.
        '---------------------------------------------------------------------------------------
        '
        Public Function db_User_File_Archive_Data(ByVal strSearch_Key As String, ByVal strWANIP_Address As String, Optional ByVal blnBackup_Index As Boolean = False, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            Dim idx As Short = GD.idxUser_File_Archive

            'Exit Function if the search key is empty.
            If strSearch_Key = "" Then Exit Function

            'Compare file searches in lower case space.
            strSearch_Key = strSearch_Key.ToLower()

            If strWANIP_Address <> "" Then
                'If "USERS" is specified, use the current public IP address.
                If strWANIP_Address.ToLower = "users" Then
                    strWANIP_Address = GD.User_PC(GD.idxUser_PC).strIP
                End If
                If GD.Nav.db_User_File_Archive(strWANIP_Address, Owner_Dependant) = True Then
                    Do
                        ' A VB string comparison treats Nothing as equal to "", so this guard
                        ' keeps ToLower from running on Nothing. The data is built twice for each
                        ' record that passes.
                        If Replace_Linked_File_Data(GD.idxUser_File_Archive, False) <> "" Then
                            If Replace_Linked_File_Data(GD.idxUser_File_Archive, False).ToLower() = strSearch_Key Then
                                db_User_File_Archive_Data = True
                            End If
                        End If
                    Loop Until db_User_File_Archive_Data = True OrElse GD.Nav.db_User_File_Archive("ipnext", Owner_Dependant) = False
                End If

                'Restore the index to the caller's point of origin if requested.
                If blnBackup_Index = True Then
                    GD.idxUser_File_Archive = idx
                End If

            End If
        End Function

        '---------------------------------------------------------------------------------------
        ' Procedure : db_Data_People
        ' DateTime  : 5/7/2006
        ' Purpose   : Perform a binary search on the name of the person.
        '---------------------------------------------------------------------------------------
        '
        Public Function db_Data_People(ByVal strSearch_Key As String, Optional ByVal blnBackup_Index As Boolean = False) As Boolean
            Dim idx As Short = GD.idxData_People

            ' intLow starts at 0 because a Short defaults to zero.
            Dim intHigh As Short = GD.intData_People_Records, intLow As Short
            Dim intFail_Safe As Short = 30

            'First, let's begin the search by taking a stab at the center of the array. Even if the array only contains 2-5 records, perseverance pays off.
            GD.idxData_People = GD.intData_People_Records * 0.5
            Try

                ' 30 probes is well over the roughly 15 halvings a Short range needs, so the
                ' counter only matters when the index stalls. A stalled search ends with False
                ' even if the key exists.
                Do Until db_Data_People Or intFail_Safe = 0

                    'If the search key matches our current position in the array, we have obviously found the correct record.
                    If strSearch_Key = GD.Data_People(GD.idxData_People).strName Then
                        db_Data_People = True

                    ElseIf strSearch_Key < GD.Data_People(GD.idxData_People).strName Then
                        'If the search is at a position lower than our search key, then we will need to move to a higher position.
                        intHigh = GD.idxData_People
                        ' The step is a Double, and the result is rounded to even when stored back
                        ' in the Short. With 10 records the probe starts at 5, goes to 2 when the
                        ' key is lower (5 - 2.5 = 2.5, rounded to 2), and goes to 8 when it is
                        ' higher (5 + 2.5 = 7.5, rounded to 8). Once intHigh and intLow are 1
                        ' apart, the step can round so that the index no longer moves, and only
                        ' intFail_Safe ends the loop.
                        GD.idxData_People -= (intHigh - intLow) * 0.5
                    Else
                        'If the search is at a position higher than our search key, then we will need to move to a lower position.
                        intLow = GD.idxData_People
                        GD.idxData_People += (intHigh - intLow) * 0.5
                    End If
                    intFail_Safe -= 1
                Loop

            Catch
                ' An index that leaves the array throws. The exception is swallowed, the index is
                ' set to 0 and the result stays False.
                GD.idxData_People = 0
            End Try

            'Restore the index to the caller's point of origin if requested.
            If blnBackup_Index = True Then
                ' With a restore, the found position is discarded and only the Boolean tells the
                ' caller the record exists.
                GD.idxData_People = idx
            End If

            Return db_Data_People
        End Function

        '---------------------------------------------------------------------------------------
        ' Procedure : db_User_File_Archive
        ' DateTime  : 10/19/2006
        ' Purpose   : Copy a user file to the next available database index.
        '---------------------------------------------------------------------------------------
        '
        Public Function db_User_File_Archive(ByVal strSearch_Key As String, Optional ByVal strWANIP_Address As String = "users", Optional ByVal blnBackup_Index As Boolean = False) As Boolean
            ' This runs a binary search on the composite key first, then a linear scan if that
            ' fails. On success the index is left at the match unless blnBackup_Index is set.
            Dim strFull_Key As String

            'Store current index
            Dim idx As Short = GD.idxUser_File_Archive

            ' strFull_Key keeps the key before lowering and before the address prefix, so the
            ' fallback can compare it against directory and name alone.
            strFull_Key = strSearch_Key
            Dim intHigh As Short = GD.intUser_File_Archive_Records, intLow As Short
            Dim intFail_Safe As Short = 30

            'First, let's begin the search by taking a stab at the center of the array. Even if the array only contains 2-5 records, perseverance pays off.
            GD.idxUser_File_Archive = GD.intUser_File_Archive_Records * 0.5

            If strSearch_Key = "" Then
                'Restore the index to the caller's point of origin if requested.
                If blnBackup_Index = True Then
                    GD.idxUser_File_Archive = idx
                End If
                Exit Function
            End If

            'When performing file searches, the search key is not case sensitive.
            strSearch_Key = strSearch_Key.ToLower()

            If strWANIP_Address <> "" Then
                'If "USERS" is specified, use the current public IP address.
                If strWANIP_Address.ToLower = "users" Then
                    strWANIP_Address = GD.User_PC(GD.idxUser_PC).strIP
                End If
                ' This composite key must be built exactly like the sort key in
                ' Sort_Records.db_User_File_Archive, including the pad width of 15. Because the
                ' key was lowered and the record side is not, the binary pass only matches
                ' directory and file names stored in lower case.
                strSearch_Key = GD.PadRight.Pad(strWANIP_Address, 15) & strSearch_Key
                Try

                    Do Until db_User_File_Archive Or intFail_Safe = 0

                        'If the search key matches our current position in the array, we have obviously found the correct record.
                        If strSearch_Key = GD.PadRight.Pad(GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address, 15) & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name Then
                            db_User_File_Archive = True

                        ElseIf strSearch_Key < GD.PadRight.Pad(GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address, 15) & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name Then
                            'If the search is at a position lower than our search key, then we will need to move to a higher position.
                            intHigh = GD.idxUser_File_Archive
                            GD.idxUser_File_Archive -= (intHigh - intLow) * 0.5
                        Else
                            'If the search is at a position higher than our search key, then we will need to move to a lower position.
                            intLow = GD.idxUser_File_Archive
                            GD.idxUser_File_Archive += (intHigh - intLow) * 0.5
                        End If
                        intFail_Safe -= 1
                    Loop

                Catch
                    GD.idxUser_File_Archive = 0
                End Try

                'If the binary search failed, we will need to resort to using a file search through the array. This is our standard failsafe to ensure something goes wrong ever. NEVER FAIL, EVER!
                If db_User_File_Archive = False Then
                    ' The fallback uses the address without padding and strFull_Key in the
                    ' caller's original case. It stops on the first match and leaves the index
                    ' there. The binary pass may have left the index past the last record, where the
                    ' navigator refuses even "first", so the walk starts from the top.
                    GD.idxUser_File_Archive = 0
                    If GD.Nav.db_User_File_Archive("first", True) = True Then
                        Do
                            If GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address = strWANIP_Address Then
                                If GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name = strFull_Key Then
                                    db_User_File_Archive = True
                                End If
                            End If
                        Loop Until db_User_File_Archive = True OrElse GD.Nav.db_User_File_Archive("next", True) = False
                    End If
                End If

                'Restore the index to the caller's point of origin if requested.
                If blnBackup_Index = True Then
                    GD.idxUser_File_Archive = idx
                End If
                ' Exit Function returns whatever the function variable holds, which is True only
                ' if one of the two passes matched.
                Exit Function
            Else
                ' With an empty address nothing is searched and False is returned.
                Return db_User_File_Archive

            End If

        End Function

        '---------------------------------------------------------------------------------------
        ' Procedure : db_User_Servers
        ' DateTime  : 3/23/2006
        '---------------------------------------------------------------------------------------
        '
        Public Function db_User_Servers(ByVal strSearch_Key As String, Optional ByVal blnBackup_Index As Boolean = False) As Boolean
            ' Addresses are matched exactly, with no case folding, in both the binary pass and the
            ' fallback.
            Dim strFull_Key As String
            'Store current index
            Dim idx As Short = GD.idxUser_Servers

            strFull_Key = strSearch_Key
            Dim intHigh As Short = GD.intUser_Servers_Records, intLow As Short
            Dim intFail_Safe As Short = 30

            'First, let's begin the search by taking a stab at the center of the array. Even if the array only contains 2-5 records, perseverance pays off.
            GD.idxUser_Servers = GD.intUser_Servers_Records * 0.5

            If strSearch_Key = "" Then
                'Restore the index to the caller's point of origin if requested.
                If blnBackup_Index = True Then
                    GD.idxUser_Servers = idx
                End If
                Exit Function
            End If

            Try

                Do Until db_User_Servers Or intFail_Safe = 0

                    'If the search key matches our current position in the array, we have obviously found the correct record.
                    If strSearch_Key = GD.User_Servers(GD.idxUser_Servers).strWANIP_Address Then
                        db_User_Servers = True

                    ElseIf strSearch_Key < GD.User_Servers(GD.idxUser_Servers).strWANIP_Address Then
                        'If the search is at a position lower than our search key, then we will need to move to a higher position.
                        intHigh = GD.idxUser_Servers
                        GD.idxUser_Servers -= (intHigh - intLow) * 0.5
                    Else
                        'If the search is at a position higher than our search key, then we will need to move to a lower position.
                        intLow = GD.idxUser_Servers
                        GD.idxUser_Servers += (intHigh - intLow) * 0.5
                    End If
                    intFail_Safe -= 1
                Loop

            Catch
                GD.idxUser_Servers = 0
            End Try

            'If the binary search failed, we will need to resort to using a servers search through the array. This is our standard failsafe to ensure something goes wrong ever. NEVER FAIL, EVER!
            If db_User_Servers = False Then
                If GD.Nav.db_User_Servers("first", True) = True Then
                    Do
                        ' The fallback compares the key exactly as the caller passed it.
                        If GD.User_Servers(GD.idxUser_Servers).strWANIP_Address = strFull_Key Then
                            db_User_Servers = True
                        End If
                    Loop Until db_User_Servers = True OrElse GD.Nav.db_User_Servers("next", True) = False
                End If
            End If

            'Restore the index to the caller's point of origin if requested.
            If blnBackup_Index = True Then
                GD.idxUser_Servers = idx
            End If
        End Function
    End Class

    ''' <summary>
    ''' Each sort is a bidirectional bubble sort. Active records end up in ascending key order at
    ''' the front, with inactive ones after them. The Find_Record binary searches depend on this
    ''' order and on these exact keys.
    ''' </summary>
    Public Class Sort_Records
        '---------------------------------------------------------------------------------------
        ' Procedure : db_Data_People
        ' DateTime  : 10/19/2006
        ' Purpose   : One incredibly cool function to sort the People directory alphabetically.
        '---------------------------------------------------------------------------------------
        '
        Public Sub db_Data_People()
            Dim flag As Boolean = True
            Dim idx, limit0 As Short
            ' Every index here is a Short, so the array must hold no more than 32767 elements.
            Dim limit1 As Short = GD.Data_People.GetLength(0)
            Dim temp0 As Short = 0
            While flag
                flag = False
                idx = temp0
                ' A Dim with no initializer inside a loop keeps its value from the previous pass.
                ' It is only read after a pass in which flag became True, which means it was set
                ' in that pass.
                Dim temp1 As Short
                ' This keeps idx + 1 inside the limit, so the last pair compared is limit1 - 2 and
                ' limit1 - 1.
                While idx + 2 <= limit1

                    'Sort only the active records.
                    If GD.Data_People(idx + 1).blnActive_Record = True Then

                        'Move all of the non-active records to the bottom of the array.
                        If GD.Data_People(idx).blnActive_Record = True Then
                            If GD.Data_People(idx).strName > GD.Data_People(idx + 1).strName Then
                                ' Reversing a two-element range swaps the neighbours. The strict >
                                ' leaves equal names in their existing order.
                                System.Array.Reverse(GD.Data_People, idx, 2)
                                temp1 = idx
                                flag = True
                            End If
                        Else
                            ' An inactive record followed by an active one is always swapped, so
                            ' inactive records sink toward the end. Two inactive records, or an
                            ' active record followed by an inactive one, are never swapped, so
                            ' inactive records keep their relative order.
                            System.Array.Reverse(GD.Data_People, idx, 2)
                            temp1 = idx
                            flag = True
                        End If
                    End If
                    idx += 1S
                End While
                ' No swap happened past temp1 + 1, so everything from there up is final. For
                ' example, a last swap at 7 gives limit1 = 8, and the next forward pass stops at
                ' the pair 6 and 7.
                limit1 = temp1 + 1
                If Not flag Then Exit While
                flag = False
                ' The backward pass starts with the pair limit1 - 1 and limit1.
                idx = limit1 - 1
                While idx >= temp0
                    'Sort only the active records.
                    If GD.Data_People(idx + 1).blnActive_Record = True Then
                        'Move all of the non-active records to the bottom of the array.
                        If GD.Data_People(idx).blnActive_Record = True Then
                            If GD.Data_People(idx).strName > GD.Data_People(idx + 1).strName Then
                                System.Array.Reverse(GD.Data_People, idx, 2)
                                limit0 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.Data_People, idx, 2)
                            limit0 = idx
                            flag = True
                        End If
                    End If
                    idx -= 1S
                End While
                ' Everything below the lowest swap of the backward pass is final, so the next
                ' forward pass starts there. limit0 is not reset, but it is only used after a pass
                ' that swapped.
                temp0 = limit0
            End While
        End Sub

        '---------------------------------------------------------------------------------------
        ' Procedure : db_Data_MCFiles
        ' DateTime  : 10/19/2006
        ' Purpose   : One incredibly cool function to sort the Data_MCFiles directory alphabetically.
        '---------------------------------------------------------------------------------------
        '
        Public Sub db_Data_MCFiles()
            Dim flag As Boolean = True
            Dim idx, limit0 As Short
            Dim limit1 As Short = GD.Data_MCFiles.GetLength(0)
            Dim temp0 As Short = 0
            While flag
                flag = False
                idx = temp0
                Dim temp1 As Short
                While idx + 2 <= limit1

                    'Sort only the active records.
                    If GD.Data_MCFiles(idx + 1).blnActive_Record = True Then

                        'Move all of the non-active records to the bottom of the array.
                        If GD.Data_MCFiles(idx).blnActive_Record = True Then

                            ' The key is characters 3 to 10 of strProgram_Relations, then the
                            ' directory, then the name. For example, "ABCDEFGHIJKL" contributes
                            ' "CDEFGHIJ", and a value shorter than 3 characters contributes an
                            ' empty string.
                            If (Mid$(GD.Data_MCFiles(idx).strProgram_Relations, 3, 8) & GD.Data_MCFiles(idx).strFile_Directory & GD.Data_MCFiles(idx).strFile_Name) > (Mid$(GD.Data_MCFiles(idx + 1).strProgram_Relations, 3, 8) & GD.Data_MCFiles(idx + 1).strFile_Directory & GD.Data_MCFiles(idx + 1).strFile_Name) Then
                                System.Array.Reverse(GD.Data_MCFiles, idx, 2)
                                temp1 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.Data_MCFiles, idx, 2)
                            temp1 = idx
                            flag = True
                        End If
                    End If
                    idx += 1S
                End While
                limit1 = temp1 + 1
                If Not flag Then Exit While
                flag = False
                idx = limit1 - 1
                While idx >= temp0
                    'Sort only the active records.
                    If GD.Data_MCFiles(idx + 1).blnActive_Record = True Then
                        'Move all of the non-active records to the bottom of the array.
                        If GD.Data_MCFiles(idx).blnActive_Record = True Then
                            If (Mid$(GD.Data_MCFiles(idx).strProgram_Relations, 3, 8) & GD.Data_MCFiles(idx).strFile_Directory & GD.Data_MCFiles(idx).strFile_Name) > (Mid$(GD.Data_MCFiles(idx + 1).strProgram_Relations, 3, 8) & GD.Data_MCFiles(idx + 1).strFile_Directory & GD.Data_MCFiles(idx + 1).strFile_Name) Then
                                System.Array.Reverse(GD.Data_MCFiles, idx, 2)
                                limit0 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.Data_MCFiles, idx, 2)
                            limit0 = idx
                            flag = True
                        End If
                    End If
                    idx -= 1S
                End While
                temp0 = limit0
            End While
        End Sub

        '---------------------------------------------------------------------------------------
        ' Procedure : db_User_Servers
        ' DateTime  : 10/19/2006
        ' Purpose   : One incredibly cool function to sort the Servers alphabetically.
        '---------------------------------------------------------------------------------------
        '
        Public Sub db_User_Servers()
            Dim flag As Boolean = True
            Dim idx, limit0 As Short
            Dim limit1 As Short = GD.User_Servers.GetLength(0)
            Dim temp0 As Short = 0
            While flag
                flag = False
                idx = temp0
                Dim temp1 As Short
                While idx + 2 <= limit1

                    'Sort only the active records.
                    If GD.User_Servers(idx + 1).blnActive_Record = True Then

                        'Move all of the non-active records to the bottom of the array.
                        If GD.User_Servers(idx).blnActive_Record = True Then
                            ' The search in Find_Record.db_User_Servers compares strWANIP_Address
                            ' with the same operators, so both must use the same key.
                            If GD.User_Servers(idx).strWANIP_Address > GD.User_Servers(idx + 1).strWANIP_Address Then
                                System.Array.Reverse(GD.User_Servers, idx, 2)
                                temp1 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.User_Servers, idx, 2)
                            temp1 = idx
                            flag = True
                        End If
                    End If
                    idx += 1S
                End While
                limit1 = temp1 + 1
                If Not flag Then Exit While
                flag = False
                idx = limit1 - 1
                While idx >= temp0
                    'Sort only the active records.
                    If GD.User_Servers(idx + 1).blnActive_Record = True Then
                        'Move all of the non-active records to the bottom of the array.
                        If GD.User_Servers(idx).blnActive_Record = True Then
                            If GD.User_Servers(idx).strWANIP_Address > GD.User_Servers(idx + 1).strWANIP_Address Then
                                System.Array.Reverse(GD.User_Servers, idx, 2)
                                limit0 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.User_Servers, idx, 2)
                            limit0 = idx
                            flag = True
                        End If
                    End If
                    idx -= 1S
                End While
                temp0 = limit0
            End While
        End Sub

        '---------------------------------------------------------------------------------------
        ' Procedure : db_User_File_Archive
        ' DateTime  : 10/19/2006
        ' Purpose   : One incredibly cool function to sort the User_File_Archive alphabetically.
        '---------------------------------------------------------------------------------------
        '
        Public Sub db_User_File_Archive()
            Dim flag As Boolean = True
            Dim idx, limit0 As Short
            Dim limit1 As Short = GD.User_File_Archive.GetLength(0)
            Dim temp0 As Short = 0
            While flag
                flag = False
                idx = temp0
                Dim temp1 As Short
                While idx + 2 <= limit1

                    'Sort only the active records.
                    If GD.User_File_Archive(idx + 1).blnActive_Record = True Then

                        'Move all of the non-active records to the bottom of the array.
                        If GD.User_File_Archive(idx).blnActive_Record = True Then

                            ' This must stay identical to the key built in
                            ' Find_Record.db_User_File_Archive, or its binary search will probe in
                            ' the wrong order.
                            If (GD.PadRight.Pad(GD.User_File_Archive(idx).strIP_Address, 15) & GD.User_File_Archive(idx).strFile_Directory & GD.User_File_Archive(idx).strFile_Name) > (GD.PadRight.Pad(GD.User_File_Archive(idx + 1).strIP_Address, 15) & GD.User_File_Archive(idx + 1).strFile_Directory & GD.User_File_Archive(idx + 1).strFile_Name) Then
                                System.Array.Reverse(GD.User_File_Archive, idx, 2)
                                temp1 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.User_File_Archive, idx, 2)
                            temp1 = idx
                            flag = True
                        End If
                    End If
                    idx += 1S
                End While
                limit1 = temp1 + 1
                If Not flag Then Exit While
                flag = False
                idx = limit1 - 1
                While idx >= temp0
                    'Sort only the active records.
                    If GD.User_File_Archive(idx + 1).blnActive_Record = True Then
                        'Move all of the non-active records to the bottom of the array.
                        If GD.User_File_Archive(idx).blnActive_Record = True Then
                            If (GD.PadRight.Pad(GD.User_File_Archive(idx).strIP_Address, 15) & GD.User_File_Archive(idx).strFile_Directory & GD.User_File_Archive(idx).strFile_Name) > (GD.PadRight.Pad(GD.User_File_Archive(idx + 1).strIP_Address, 15) & GD.User_File_Archive(idx + 1).strFile_Directory & GD.User_File_Archive(idx + 1).strFile_Name) Then
                                System.Array.Reverse(GD.User_File_Archive, idx, 2)
                                limit0 = idx
                                flag = True
                            End If
                        Else
                            System.Array.Reverse(GD.User_File_Archive, idx, 2)
                            limit0 = idx
                            flag = True
                        End If
                    End If
                    idx -= 1S
                End While
                temp0 = limit0
            End While
        End Sub
    End Class


End Module
