' Moves a per-table cursor over in-memory record arrays, one function per array, each keeping its
' position in a module-level index. A caller passes a mode word, compared case-insensitively. The
' function walks its array from the cursor, skipping records whose blnActive_Record flag is False.
' It returns True when it settles on a record. When no record qualifies it restores the starting
' cursor and returns False, so a failed move leaves the position as it was. Four functions also
' accept "null", which finds the first inactive slot in the whole array; the other four accept a
' numeric string that jumps to that position or to the next active record after it.
Partial Module DBControls
#Region " db Methods "
    Partial Public Class Navigate

        ''' <summary>
        ''' Moves idxData_People according to Mode and reports whether it now sits on a suitable
        ''' record. The modes are first, next, back, last and null; any other non-empty word falls
        ''' through to Return True without moving the cursor.
        ''' </summary>
        Public Function db_Data_People(ByVal Mode As String) As Boolean
            ' Each flag belongs to one mode's loop and ends it once an active record is found; all
            ' start False on every call.
            Dim _People_First_Exists, _People_Next_Exists, _People_Back_Exists, _People_Last_Exists As Boolean
            ' The null mode bypasses this guard, so it still runs when the actual record count is
            ' zero.
            If Not Mode.ToLower = "null" Then
                ' With records counted, a cursor beyond the count, or a record count equal to
                ' Nothing (zero for a number), resets the cursor to 0. It then leaves through Exit
                ' Function, which returns the Boolean default False, and the requested move is not
                ' carried out.
                If Not intData_People_Actual_Records = 0 Then
                    If idxData_People > intData_People_Actual_Records Or intData_People_Records = Nothing Then idxData_People = 0 : Exit Function
                Else : Exit Function
                End If
            End If
            ' Rejects an empty mode before the cursor has been touched.
            If Mode = "" Then Return False
            ' The branches below compare only against lower-case words, so First, NEXT and last
            ' all match after this.
            Mode = Mode.ToLower
            ' idxTmp keeps the starting position, and every failed search below writes it back
            ' into the cursor.
            Dim idxTmp As Integer = idxData_People
            If Mode = "first" Then
                idxData_People = 0
                ' Scans upward from 0 until an active record is found or the index reaches the
                ' actual record count. For example, with 4 records where 0 and 1 are inactive and
                ' 2 is active, the cursor stops at 2.
                Do Until _People_First_Exists = True Or idxData_People = intData_People_Actual_Records
                    If Data_People(idxData_People).blnActive_Record = True Then _People_First_Exists = True Else idxData_People = idxData_People + 1
                Loop
                If _People_First_Exists = False Then idxData_People = idxTmp : Return False
            End If
            If Mode = "next" Then
                ' The step comes before the test, so the current record is never chosen again. The
                ' loop stops when the cursor reaches or passes the last counted slot. With 5
                ' records and the cursor at 4, the body never runs, and next returns False with
                ' the cursor still at 4.
                Do Until _People_Next_Exists = True Or idxData_People >= intData_People_Actual_Records - 1
                    idxData_People = idxData_People + 1
                    If Data_People(idxData_People).blnActive_Record = True Then _People_Next_Exists = True
                Loop
                If _People_Next_Exists = False Then idxData_People = idxTmp : Return False
            End If
            If Mode = "back" Then
                ' The cursor is converted to Boolean here, which is true for any non-zero value,
                ' so a cursor at 0 has nothing before it and returns False at once. Otherwise it
                ' steps back one before testing.
                If idxData_People Then idxData_People = idxData_People - 1 Else Return False
                ' Walks downward until an active record is found or the index falls to -1, one
                ' below the first slot.
                Do Until _People_Back_Exists = True Or idxData_People = -1
                    If Data_People(idxData_People).blnActive_Record = True Then _People_back_Exists = True Else idxData_People = idxData_People - 1
                Loop
                If _People_back_Exists = False Then idxData_People = idxTmp : Return False
            End If
            If Mode = "last" Then
                ' Starts at the last counted slot and walks down. With 5 records where 4 is
                ' inactive and 3 is active, last settles on 3.
                idxData_People = intData_People_Actual_Records - 1
                Do Until _People_Last_Exists = True Or idxData_People = -1
                    If Data_People(idxData_People).blnActive_Record = True Then _People_Last_Exists = True Else idxData_People = idxData_People - 1
                Loop
                If _People_Last_Exists = False Then idxData_People = idxTmp : Return False
            End If
            ' Finds the first record whose active flag is False and leaves the cursor on it. The
            ' bound is the array's full length from GetLength(0), not the actual record count, so
            ' slots past the counted records are searched too.
            If Mode = "null" Then
                idxData_People = 0
                Do Until idxData_People = Data_People.GetLength(0)
                    If Data_People(idxData_People).blnActive_Record = False Then Return True
                    idxData_People = idxData_People + 1
                Loop
                ' Every slot in the array is active, so the cursor goes back and the call fails.
                idxData_People = idxTmp : Return False
            End If
            ' Reached after a successful move, and also for an unrecognised mode, which leaves the
            ' cursor where it was.
            Return True
        End Function

        ''' <summary>
        ''' Applies the same cursor rules to Data_Computers and idxData_Computers, with no null
        ''' mode; instead, a numeric Mode selects a starting position.
        ''' </summary>
        Public Function db_Data_Computers(ByVal Mode As String) As Boolean
            Dim _Computers_First_Exists, _Computers_Next_Exists, _Computers_back_Exists, _Computers_Last_Exists, _Computers_Current_Exists As Boolean
            ' This guard runs for every mode, so with zero actual records any call ends in False.
            ' The count compared with Nothing here is intData_Computer_Records.
            If Not intData_Computers_Actual_Records = 0 Then
                If idxData_Computers > intData_Computers_Actual_Records Or intData_Computer_Records = Nothing Then idxData_Computers = 0 : Exit Function
            Else : Exit Function
            End If
            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Computers
            If Mode = "first" Then
                idxData_Computers = 0
                Do Until _Computers_First_Exists = True Or idxData_Computers = intData_Computers_Actual_Records
                    If Data_Computers(idxData_Computers).blnActive_Record = True Then _Computers_First_Exists = True Else idxData_Computers = idxData_Computers + 1
                Loop
                If _Computers_First_Exists = False Then idxData_Computers = idxTmp : Return False
            End If
            If Mode = "next" Then
                ' The loop ends only when the cursor equals the last counted slot. With 6 records,
                ' the cursor at 2 and only record 5 active, the cursor steps through 3 and 4 and
                ' stops on 5 with True.
                Do Until _Computers_Next_Exists = True Or idxData_Computers = intData_Computers_Actual_Records - 1
                    idxData_Computers = idxData_Computers + 1
                    If Data_Computers(idxData_Computers).blnActive_Record = True Then _Computers_Next_Exists = True
                Loop
                If _Computers_Next_Exists = False Then idxData_Computers = idxTmp : Return False
            End If
            If Mode = "back" Then
                ' As in the other back branches, a cursor of 0 converts to False and nothing
                ' earlier is searched.
                If idxData_Computers Then idxData_Computers = idxData_Computers - 1 Else Return False
                Do Until _Computers_back_Exists = True Or idxData_Computers = -1
                    If Data_Computers(idxData_Computers).blnActive_Record = True Then _Computers_back_Exists = True Else idxData_Computers = idxData_Computers - 1
                Loop
                If _Computers_back_Exists = False Then idxData_Computers = idxTmp : Return False
            End If
            If Mode = "last" Then
                idxData_Computers = intData_Computers_Actual_Records - 1
                Do Until _Computers_Last_Exists = True Or idxData_Computers = -1
                    If Data_Computers(idxData_Computers).blnActive_Record = True Then _Computers_Last_Exists = True Else idxData_Computers = idxData_Computers - 1
                Loop
                If _Computers_Last_Exists = False Then idxData_Computers = idxTmp : Return False
            End If
            ' A Mode such as "3" passes IsNumeric and is converted with CInt to a target position;
            ' words like "first" never reach this branch.
            If IsNumeric(Mode) Then
                ' Only targets from 0 up to the actual count minus 1 are used. A number outside
                ' that range skips the block and reaches Return True with the cursor unchanged.
                If CInt(Mode) >= 0 And CInt(Mode) < intData_Computers_Actual_Records Then
                    idxData_Computers = CInt(Mode)
                    ' From the target the scan moves upward to the first active record. Asking for
                    ' 3 when 3 is inactive and 4 is active leaves the cursor at 4. If nothing
                    ' active remains before the count, the start position is restored and False
                    ' returned.
                    Do Until _Computers_Current_Exists = True Or idxData_Computers = intData_Computers_Actual_Records
                        If Data_Computers(idxData_Computers).blnActive_Record = True _
                            Then _Computers_Current_Exists = True Else idxData_Computers = idxData_Computers + 1
                    Loop
                    If _Computers_Current_Exists = False Then idxData_Computers = idxTmp : Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Gives Data_Hardware and idxData_Hardware the same first, next, back, last and
        ''' numeric-position behaviour as the computers function.
        ''' </summary>
        Public Function db_Data_Hardware(ByVal Mode As String) As Boolean
            Dim _Hardware_First_Exists, _Hardware_Next_Exists, _Hardware_back_Exists, _Hardware_Last_Exists, _Hardware_Current_Exists As Boolean
            ' An empty table, an index past intData_Hardware_Actual_Records, or a record count of
            ' Nothing makes every mode return False; the last two also set the cursor to 0.
            If Not intData_Hardware_Actual_Records = 0 Then
                If idxData_Hardware > intData_Hardware_Actual_Records Or intData_Hardware_Records = Nothing Then idxData_Hardware = 0 : Exit Function
            Else : Exit Function
            End If
            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Hardware
            If Mode = "first" Then
                idxData_Hardware = 0
                Do Until _Hardware_First_Exists = True Or idxData_Hardware = intData_Hardware_Actual_Records
                    If Data_Hardware(idxData_Hardware).blnActive_Record = True Then _Hardware_First_Exists = True Else idxData_Hardware = idxData_Hardware + 1
                Loop
                If _Hardware_First_Exists = False Then idxData_Hardware = idxTmp : Return False
            End If
            If Mode = "next" Then
                ' Step-then-test: with 3 records and the cursor at 0, next tests 1 and then 2, and
                ' stops at 2 whether or not that record is active.
                Do Until _Hardware_Next_Exists = True Or idxData_Hardware = intData_Hardware_Actual_Records - 1
                    idxData_Hardware = idxData_Hardware + 1
                    If Data_Hardware(idxData_Hardware).blnActive_Record = True Then _Hardware_Next_Exists = True
                Loop
                If _Hardware_Next_Exists = False Then idxData_Hardware = idxTmp : Return False
            End If
            If Mode = "back" Then
                If idxData_Hardware Then idxData_Hardware = idxData_Hardware - 1 Else Return False
                Do Until _Hardware_back_Exists = True Or idxData_Hardware = -1
                    If Data_Hardware(idxData_Hardware).blnActive_Record = True Then _Hardware_back_Exists = True Else idxData_Hardware = idxData_Hardware - 1
                Loop
                If _Hardware_back_Exists = False Then idxData_Hardware = idxTmp : Return False
            End If
            If Mode = "last" Then
                idxData_Hardware = intData_Hardware_Actual_Records - 1
                Do Until _Hardware_Last_Exists = True Or idxData_Hardware = -1
                    If Data_Hardware(idxData_Hardware).blnActive_Record = True Then _Hardware_Last_Exists = True Else idxData_Hardware = idxData_Hardware - 1
                Loop
                If _Hardware_Last_Exists = False Then idxData_Hardware = idxTmp : Return False
            End If
            ' Numeric mode for hardware: "0" with records 0 and 1 inactive and 2 active moves the
            ' cursor to 2. "7" with 5 records is out of range and changes nothing.
            If IsNumeric(Mode) Then
                If CInt(Mode) >= 0 And CInt(Mode) < intData_Hardware_Actual_Records Then
                    idxData_Hardware = CInt(Mode)
                    Do Until _Hardware_Current_Exists = True Or idxData_Hardware = intData_Hardware_Actual_Records
                        If Data_Hardware(idxData_Hardware).blnActive_Record = True _
                            Then _Hardware_Current_Exists = True Else idxData_Hardware = idxData_Hardware + 1
                    Loop
                    If _Hardware_Current_Exists = False Then idxData_Hardware = idxTmp : Return False
                End If
            End If
            ' Success, an out-of-range number and an unrecognised word all end here with True.
            Return True
        End Function

        ''' <summary>
        ''' Gives Data_Buildings and idxData_Buildings the same five kinds of move as the computers
        ''' and hardware functions, checked against intData_Buildings_Actual_Records.
        ''' </summary>
        Public Function db_Data_Buildings(ByVal Mode As String) As Boolean
            Dim _Buildings_First_Exists, _Buildings_Next_Exists, _Buildings_back_Exists, _Buildings_Last_Exists, _Buildings_Current_Exists As Boolean
            ' The validity guard precedes every mode, so a numeric jump is refused when no
            ' buildings are counted.
            If Not intData_Buildings_Actual_Records = 0 Then
                If idxData_Buildings > intData_Buildings_Actual_Records Or intData_Buildings_Records = Nothing Then idxData_Buildings = 0 : Exit Function
            Else : Exit Function
            End If
            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Buildings
            If Mode = "first" Then
                idxData_Buildings = 0
                Do Until _Buildings_First_Exists = True Or idxData_Buildings = intData_Buildings_Actual_Records
                    If Data_Buildings(idxData_Buildings).blnActive_Record = True Then _Buildings_First_Exists = True Else idxData_Buildings = idxData_Buildings + 1
                Loop
                If _Buildings_First_Exists = False Then idxData_Buildings = idxTmp : Return False
            End If
            If Mode = "next" Then
                Do Until _Buildings_Next_Exists = True Or idxData_Buildings = intData_Buildings_Actual_Records - 1
                    idxData_Buildings = idxData_Buildings + 1
                    If Data_Buildings(idxData_Buildings).blnActive_Record = True Then _Buildings_Next_Exists = True
                Loop
                If _Buildings_Next_Exists = False Then idxData_Buildings = idxTmp : Return False
            End If
            If Mode = "back" Then
                If idxData_Buildings Then idxData_Buildings = idxData_Buildings - 1 Else Return False
                ' The loop bound of -1 lets back test slot 0: from cursor 2 with only record 0
                ' active, it checks 1 and then 0, and stops there.
                Do Until _Buildings_back_Exists = True Or idxData_Buildings = -1
                    If Data_Buildings(idxData_Buildings).blnActive_Record = True Then _Buildings_back_Exists = True Else idxData_Buildings = idxData_Buildings - 1
                Loop
                If _Buildings_back_Exists = False Then idxData_Buildings = idxTmp : Return False
            End If
            If Mode = "last" Then
                idxData_Buildings = intData_Buildings_Actual_Records - 1
                Do Until _Buildings_Last_Exists = True Or idxData_Buildings = -1
                    If Data_Buildings(idxData_Buildings).blnActive_Record = True Then _Buildings_Last_Exists = True Else idxData_Buildings = idxData_Buildings - 1
                Loop
                If _Buildings_Last_Exists = False Then idxData_Buildings = idxTmp : Return False
            End If
            ' Forward search from a numeric position. Because it never looks backward, a target
            ' after the last active record fails and restores the starting cursor.
            If IsNumeric(Mode) Then
                If CInt(Mode) >= 0 And CInt(Mode) < intData_Buildings_Actual_Records Then
                    idxData_Buildings = CInt(Mode)
                    Do Until _Buildings_Current_Exists = True Or idxData_Buildings = intData_Buildings_Actual_Records
                        If Data_Buildings(idxData_Buildings).blnActive_Record = True _
                            Then _Buildings_Current_Exists = True Else idxData_Buildings = idxData_Buildings + 1
                    Loop
                    If _Buildings_Current_Exists = False Then idxData_Buildings = idxTmp : Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Navigates Data_Servers with idxData_Servers, offering the same modes as the people
        ''' function, including null.
        ''' </summary>
        Public Function db_Data_Servers(ByVal Mode As String) As Boolean
            Dim _Servers_First_Exists, _Servers_Next_Exists, _Servers_back_Exists, _Servers_Last_Exists As Boolean
            ' The null mode bypasses the count and cursor check, just as it does for people.
            If Not Mode.ToLower = "null" Then
                If Not intData_Servers_Actual_Records = 0 Then
                    If idxData_Servers > intData_Servers_Actual_Records Or intData_Servers_Records = Nothing Then idxData_Servers = 0 : Exit Function
                Else : Exit Function
                End If
            End If
            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Servers
            If Mode = "first" Then
                idxData_Servers = 0
                Do Until _Servers_First_Exists = True Or idxData_Servers = intData_Servers_Actual_Records
                    If Data_Servers(idxData_Servers).blnActive_Record = True Then _Servers_First_Exists = True Else idxData_Servers = idxData_Servers + 1
                Loop
                If _Servers_First_Exists = False Then idxData_Servers = idxTmp : Return False
            End If
            If Mode = "next" Then
                ' Unlike the people function, this loop stops only on equality with the last
                ' counted slot, not on passing it.
                Do Until _Servers_Next_Exists = True Or idxData_Servers = intData_Servers_Actual_Records - 1
                    idxData_Servers = idxData_Servers + 1
                    If Data_Servers(idxData_Servers).blnActive_Record = True Then _Servers_Next_Exists = True
                Loop
                If _Servers_Next_Exists = False Then idxData_Servers = idxTmp : Return False
            End If
            If Mode = "back" Then
                If idxData_Servers Then idxData_Servers = idxData_Servers - 1 Else Return False
                Do Until _Servers_back_Exists = True Or idxData_Servers = -1
                    If Data_Servers(idxData_Servers).blnActive_Record = True Then _Servers_back_Exists = True Else idxData_Servers = idxData_Servers - 1
                Loop
                If _Servers_back_Exists = False Then idxData_Servers = idxTmp : Return False
            End If
            If Mode = "last" Then
                idxData_Servers = intData_Servers_Actual_Records - 1
                Do Until _Servers_Last_Exists = True Or idxData_Servers = -1
                    If Data_Servers(idxData_Servers).blnActive_Record = True Then _Servers_Last_Exists = True Else idxData_Servers = idxData_Servers - 1
                Loop
                If _Servers_Last_Exists = False Then idxData_Servers = idxTmp : Return False
            End If
            ' Null mode scans the whole Data_Servers array for the first slot whose active flag is
            ' False and leaves the cursor on it. With slots 0 and 1 active and 2 inactive, it
            ' returns True at 2.
            If Mode = "null" Then
                idxData_Servers = 0
                Do Until idxData_Servers = Data_Servers.GetLength(0)
                    If Data_Servers(idxData_Servers).blnActive_Record = False Then Return True
                    idxData_Servers = idxData_Servers + 1
                Loop
                idxData_Servers = idxTmp : Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Navigates Data_Companies with idxData_Companies through the first, next, back, last and
        ''' null modes, keeping the same restore-on-failure rule.
        ''' </summary>
        Public Function db_Data_Companies(ByVal Mode As String) As Boolean
            Dim _Companies_First_Exists, _Companies_Next_Exists, _Companies_back_Exists, _Companies_Last_Exists As Boolean
            ' Skipped for null, so searching for a free slot works even with no companies counted.
            If Not Mode.ToLower = "null" Then
                If Not intData_Companies_Actual_Records = 0 Then
                    If idxData_Companies > intData_Companies_Actual_Records Or intData_Companies_Records = Nothing Then idxData_Companies = 0 : Exit Function
                Else : Exit Function
                End If
            End If

            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Companies

            ' Only a branch that finds an active record returns True; the cursor it finds is the
            ' new position for later next and back calls.
            If Mode = "first" Then
                idxData_Companies = 0
                Do Until _Companies_First_Exists = True Or idxData_Companies = intData_Companies_Actual_Records
                    If Data_Companies(idxData_Companies).blnActive_Record = True Then _Companies_First_Exists = True Else idxData_Companies = idxData_Companies + 1
                Loop
                If _Companies_First_Exists = False Then idxData_Companies = idxTmp : Return False
            End If

            If Mode = "next" Then
                Do Until _Companies_Next_Exists = True Or idxData_Companies = intData_Companies_Actual_Records - 1
                    idxData_Companies = idxData_Companies + 1
                    If Data_Companies(idxData_Companies).blnActive_Record = True Then _Companies_Next_Exists = True
                Loop
                If _Companies_Next_Exists = False Then idxData_Companies = idxTmp : Return False
            End If

            If Mode = "back" Then
                If idxData_Companies Then idxData_Companies = idxData_Companies - 1 Else Return False
                Do Until _Companies_back_Exists = True Or idxData_Companies = -1
                    If Data_Companies(idxData_Companies).blnActive_Record = True Then _Companies_back_Exists = True Else idxData_Companies = idxData_Companies - 1
                Loop
                If _Companies_back_Exists = False Then idxData_Companies = idxTmp : Return False
            End If

            If Mode = "last" Then
                idxData_Companies = intData_Companies_Actual_Records - 1
                Do Until _Companies_Last_Exists = True Or idxData_Companies = -1
                    If Data_Companies(idxData_Companies).blnActive_Record = True Then _Companies_Last_Exists = True Else idxData_Companies = idxData_Companies - 1
                Loop
                If _Companies_Last_Exists = False Then idxData_Companies = idxTmp : Return False
            End If

            ' Finds the first inactive slot across the full array length. If there is none, the
            ' cursor is restored on its own line before False is returned.
            If Mode = "null" Then
                idxData_Companies = 0
                Do Until idxData_Companies = Data_Companies.GetLength(0)
                    If Data_Companies(idxData_Companies).blnActive_Record = False Then Return True
                    idxData_Companies = idxData_Companies + 1
                Loop
                idxData_Companies = idxTmp
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Navigates Data_Missions with idxData_Missions using the same rules as the companies and
        ''' servers functions.
        ''' </summary>
        Public Function db_Data_Missions(ByVal Mode As String) As Boolean
            Dim _Missions_First_Exists, _Missions_Next_Exists, _Missions_back_Exists, _Missions_Last_Exists As Boolean

            ' An actual record count of zero blocks every mode but null, and those calls return
            ' False through Exit Function.
            If Not Mode.ToLower = "null" Then
                If Not intData_Missions_Actual_Records = 0 Then
                    If idxData_Missions > intData_Missions_Actual_Records Or intData_Missions_Records = Nothing Then idxData_Missions = 0 : Exit Function
                Else : Exit Function
                End If
            End If

            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Missions

            If Mode = "first" Then
                idxData_Missions = 0
                Do Until _Missions_First_Exists = True Or idxData_Missions = intData_Missions_Actual_Records
                    If Data_Missions(idxData_Missions).blnActive_Record = True Then _Missions_First_Exists = True Else idxData_Missions = idxData_Missions + 1
                Loop
                If _Missions_First_Exists = False Then idxData_Missions = idxTmp : Return False
            End If

            If Mode = "next" Then
                Do Until _Missions_Next_Exists = True Or idxData_Missions = intData_Missions_Actual_Records - 1
                    idxData_Missions = idxData_Missions + 1
                    If Data_Missions(idxData_Missions).blnActive_Record = True Then _Missions_Next_Exists = True
                Loop
                If _Missions_Next_Exists = False Then idxData_Missions = idxTmp : Return False
            End If

            ' Back needs a non-zero cursor. From 0 it fails without moving; from any later slot it
            ' looks for the nearest earlier active record.
            If Mode = "back" Then
                If idxData_Missions Then idxData_Missions = idxData_Missions - 1 Else Return False
                Do Until _Missions_back_Exists = True Or idxData_Missions = -1
                    If Data_Missions(idxData_Missions).blnActive_Record = True Then _Missions_back_Exists = True Else idxData_Missions = idxData_Missions - 1
                Loop
                If _Missions_back_Exists = False Then idxData_Missions = idxTmp : Return False
            End If

            If Mode = "last" Then
                idxData_Missions = intData_Missions_Actual_Records - 1
                Do Until _Missions_Last_Exists = True Or idxData_Missions = -1
                    If Data_Missions(idxData_Missions).blnActive_Record = True Then _Missions_Last_Exists = True Else idxData_Missions = idxData_Missions - 1
                Loop
                If _Missions_Last_Exists = False Then idxData_Missions = idxTmp : Return False
            End If

            ' The search for an inactive mission slot starts at 0 every time, whatever the cursor
            ' was, and runs to the array's full length.
            If Mode = "null" Then
                idxData_Missions = 0
                Do Until idxData_Missions = Data_Missions.GetLength(0)
                    If Data_Missions(idxData_Missions).blnActive_Record = False Then Return True
                    idxData_Missions = idxData_Missions + 1
                Loop
                idxData_Missions = idxTmp : Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Navigates Data_Ports with idxData_Ports through the first, next, back, last and
        ''' numeric-position modes, following the computers function's rules.
        ''' </summary>
        Public Function db_Data_Ports(ByVal Mode As String) As Boolean
            Dim _Ports_First_Exists, _Ports_Next_Exists, _Ports_back_Exists, _Ports_Last_Exists, _Ports_Current_Exists As Boolean

            ' The guard runs before every mode, so a stale cursor above
            ' intData_Ports_Actual_Records is reset to 0 and the call returns False.
            If Not intData_Ports_Actual_Records = 0 Then
                If idxData_Ports > intData_Ports_Actual_Records Or intData_Ports_Records = Nothing Then idxData_Ports = 0 : Exit Function
            Else : Exit Function
            End If

            If Mode = "" Then Return False
            Mode = Mode.ToLower
            Dim idxTmp As Integer = idxData_Ports

            If Mode = "first" Then
                idxData_Ports = 0
                Do Until _Ports_First_Exists = True Or idxData_Ports = intData_Ports_Actual_Records
                    If Data_Ports(idxData_Ports).blnActive_Record = True Then _Ports_First_Exists = True Else idxData_Ports = idxData_Ports + 1
                Loop
                If _Ports_First_Exists = False Then idxData_Ports = idxTmp : Return False
            End If

            If Mode = "next" Then
                Do Until _Ports_Next_Exists = True Or idxData_Ports = intData_Ports_Actual_Records - 1
                    idxData_Ports = idxData_Ports + 1
                    If Data_Ports(idxData_Ports).blnActive_Record = True Then _Ports_Next_Exists = True
                Loop
                If _Ports_Next_Exists = False Then idxData_Ports = idxTmp : Return False
            End If

            If Mode = "back" Then
                If idxData_Ports Then idxData_Ports = idxData_Ports - 1 Else Return False
                Do Until _Ports_back_Exists = True Or idxData_Ports = -1
                    If Data_Ports(idxData_Ports).blnActive_Record = True Then _Ports_back_Exists = True Else idxData_Ports = idxData_Ports - 1
                Loop
                If _Ports_back_Exists = False Then idxData_Ports = idxTmp : Return False
            End If

            ' With 3 ports where all are inactive, last walks 2, 1, 0 down to -1, then restores
            ' the start and returns False.
            If Mode = "last" Then
                idxData_Ports = intData_Ports_Actual_Records - 1
                Do Until _Ports_Last_Exists = True Or idxData_Ports = -1
                    If Data_Ports(idxData_Ports).blnActive_Record = True Then _Ports_Last_Exists = True Else idxData_Ports = idxData_Ports - 1
                Loop
                If _Ports_Last_Exists = False Then idxData_Ports = idxTmp : Return False
            End If

            ' A numeric Mode jumps to that port, or to the next active port after it. With 4 ports
            ' where 1 is inactive and 2 is active, "1" moves the cursor to 2.
            If IsNumeric(Mode) Then
                If CInt(Mode) >= 0 And CInt(Mode) < intData_Ports_Actual_Records Then
                    idxData_Ports = CInt(Mode)
                    Do Until _Ports_Current_Exists = True Or idxData_Ports = intData_Ports_Actual_Records
                        If Data_Ports(idxData_Ports).blnActive_Record = True _
                            Then _Ports_Current_Exists = True Else idxData_Ports = idxData_Ports + 1
                    Loop
                    If _Ports_Current_Exists = False Then idxData_Ports = idxTmp : Return False
                End If
            End If

            ' Returns True after a successful move, for an out-of-range number and for any
            ' unrecognised word; the last two leave the cursor unchanged.
            Return True
        End Function

    End Class
#End Region
End Module
