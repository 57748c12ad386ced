' Keeps one shared cursor index per table (idxUser_Hardware, idxUser_Companies and so on) and
' moves it over the module-level record arrays, stopping only on records whose blnActive_Record is
' set and for which Confirm_User_Owns_Record also returns True. Each navigator takes a mode
' string, moves its own index, and returns True when it lands on a match. When a search fails, the
' index is put back to its value on entry and False is returned. Confirm_User_Owns_Record receives
' only the table name and the owner flag, and it is called right after the index moves, so its
' answer is tied to the shared index at that moment. The file-archive navigator also keeps
' NAV_Archive_IP between calls: an address call sets it, and later "ipnext" calls read it.
Imports System.Data.OleDb
Partial Module DBControls
#Region "DB Classes"
    ''' <summary>
    ''' DB Record Navigation Functions
    ''' </summary>
    ''' <remarks>By extension any public sub or function in this class may be called as though it belonged to a given table
    ''' ex: 
    ''' Instead of calling the 'generic' function "db_Navigate(ByVal Table As String)" with table being the name of the table being searched as such:
    ''' "Call NAV.db_Navigate("User_Hardware")"
    ''' we may call the extended function that executes the exact same code but as though belonging to "User_Hardware" such that we only pass "Mode":
    ''' "Call NAV.db_User_Hardware(strMode)
    ''' 
    ''' The point being: the code stays the same, all we do is add an intuitive interface for the programmer
    ''' so that functions which can be extended to apply to a given table can be called from that table instead of being passed an argument reference to that table. 
    ''' This keeps the code easier to read and facilitates coding through intuitive design.
    ''' 
    ''' That said, only the generic functions need actually be called as all other functions are simply a call to the corresponding generic function with the parameters
    ''' of the 'table extension' function passed to it as ByRef arguments - so the code you see below will also be executed, it does not result in redundant code
    ''' being processed.
    ''' </remarks>
    Partial Public Class Navigate

        ''' <summary>
        ''' db Record Navigator: User_Hardware
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_Hardware(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' Handles "first", "next", "back" and "last" only, with no numeric mode. Any other
            ' non-empty string falls past every block and returns True with idxUser_Hardware
            ' unchanged. Both flags start False on each call, so every loop begins with nothing
            ' found.
            Dim loop_start, found As Boolean
            ' With no actual records the call ends here and returns the Boolean default, False,
            ' before the index is touched.
            If intUser_Hardware_Actual_Records = 0 Then Exit Function
            ' An index above the actual count is reset to 0 and the call fails, but an index
            ' exactly equal to the count passes this test. A zero intUser_Hardware_Records also
            ' resets and fails, even when the actual count is non-zero.
            If idxUser_Hardware > intUser_Hardware_Actual_Records Or intUser_Hardware_Records = 0 Then
                idxUser_Hardware = 0
                Exit Function
            End If
            ' An empty mode fails without moving the index. Lower-casing afterwards lets callers
            ' pass "First" or "NEXT".
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            ' Saved so that each failed search below can put the cursor back, leaving the caller's
            ' position intact whenever False is returned.
            Dim Stored_Index As Integer = idxUser_Hardware
            'Get First Record
            If Mode = "first" Then
                idxUser_Hardware = 0
                ' Scans upward from 0 and stops on a match or when the index equals the count, one
                ' past the last element; the restore below keeps that out-of-range value from
                ' escaping. VB "And" evaluates both operands, so Confirm_User_Owns_Record runs
                ' even for inactive records.
                Do Until loop_start Or idxUser_Hardware = intUser_Hardware_Actual_Records
                    If User_Hardware(idxUser_Hardware).blnActive_Record And Confirm_User_Owns_Record("User_Hardware", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_Hardware += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_Hardware = Stored_Index
                    Return False
                End If
            End If
            If Mode = "next" Then
                ' Steps forward before testing, so the current record is never selected again.
                ' Example: count 5, index 1, record 2 inactive, record 3 active and owned; the
                ' index goes to 2, fails, then to 3, matches, and the call returns True at 3. If
                ' the index already sits at 4, the loop body never runs and the call fails.
                Do Until found Or idxUser_Hardware = intUser_Hardware_Actual_Records - 1
                    idxUser_Hardware += 1
                    If User_Hardware(idxUser_Hardware).blnActive_Record And Confirm_User_Owns_Record("User_Hardware", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_Hardware = Stored_Index
                    Return False
                End If
            End If
            'Get Previous Record
            If Mode = "back" Then
                ' Record 0 has nothing before it. Return 0 converts to False, and no restore is
                ' needed because the index has not moved.
                If idxUser_Hardware = 0 Then Return 0
                idxUser_Hardware -= 1
                ' Walks downward until a match or -1, and reaching -1 means no earlier active,
                ' owned record exists. Example: index 3, records 2 and 1 inactive, record 0 active
                ' and owned gives index 0 and True.
                Do Until found Or idxUser_Hardware = -1
                    If User_Hardware(idxUser_Hardware).blnActive_Record And Confirm_User_Owns_Record("User_Hardware", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Hardware -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Hardware = Stored_Index
                    Return False
                End If
            End If
            'Get Last Record
            If Mode = "last" Then
                ' Starts at the top element (count minus 1) and searches downward, so "last" lands
                ' on the highest active, owned record rather than simply the final slot.
                idxUser_Hardware = intUser_Hardware_Actual_Records - 1
                Do Until found Or idxUser_Hardware = -1
                    If User_Hardware(idxUser_Hardware).blnActive_Record And Confirm_User_Owns_Record("User_Hardware", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Hardware -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Hardware = Stored_Index
                    Return False
                End If
            End If
            ' Reached after any successful branch, and also when Mode matched none of the words
            ' above.
            Return True
        End Function

        ''' <summary>
        ''' db Record Navigator: User_Companies
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_Companies(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' Same word modes as the hardware navigator plus a numeric mode. A string holding an
            ' index jumps there and searches forward.
            Dim loop_start, found As Boolean
            If intUser_Companies_Actual_Records = 0 Then Exit Function
            ' Only an index strictly above intUser_Companies_Actual_Records is reset here. The
            ' mode branches below rebuild the index from scratch for "first", "last" and numeric
            ' modes, so only "next" and "back" depend on where it starts.
            If idxUser_Companies > intUser_Companies_Actual_Records Or intUser_Companies_Records = 0 Then
                idxUser_Companies = 0
                Exit Function
            End If
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            Dim Stored_Index As Integer = idxUser_Companies
            'Get First Record
            If Mode = "first" Then
                idxUser_Companies = 0
                Do Until loop_start Or idxUser_Companies = intUser_Companies_Actual_Records
                    If User_Companies(idxUser_Companies).blnActive_Record And Confirm_User_Owns_Record("User_Companies", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_Companies += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_Companies = Stored_Index
                    Return False
                End If
            End If
            ' These mode tests are separate If blocks, not an ElseIf chain. A word like "first"
            ' cannot also equal "next" or pass IsNumeric, so at most one block acts on any call.
            If Mode = "next" Then
                Do Until found Or idxUser_Companies = intUser_Companies_Actual_Records - 1
                    idxUser_Companies += 1
                    If User_Companies(idxUser_Companies).blnActive_Record And Confirm_User_Owns_Record("User_Companies", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_Companies = Stored_Index
                    Return False
                End If
            End If
            'Get Previous Record
            If Mode = "back" Then
                If idxUser_Companies = 0 Then Return 0
                idxUser_Companies -= 1
                Do Until found Or idxUser_Companies = -1
                    If User_Companies(idxUser_Companies).blnActive_Record And Confirm_User_Owns_Record("User_Companies", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Companies -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Companies = Stored_Index
                    Return False
                End If
            End If
            'Get Last Record
            If Mode = "last" Then
                idxUser_Companies = intUser_Companies_Actual_Records - 1
                Do Until found Or idxUser_Companies = -1
                    If User_Companies(idxUser_Companies).blnActive_Record And Confirm_User_Owns_Record("User_Companies", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Companies -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Companies = Stored_Index
                    Return False
                End If
            End If
            ' Accepts any string IsNumeric allows whose CInt value lies from 0 to count minus 1,
            ' then searches forward from that index inclusive. Example: Mode "3" with record 3
            ' inactive and record 4 active and owned ends at index 4 with True. Mode "9" with a
            ' count of 5 fails the range test, skips this block, and returns True with the index
            ' unchanged.
            If IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intUser_Companies_Actual_Records Then
                idxUser_Companies = CInt(Mode)
                ' The bound here is the count itself, so a scan that runs off the top stops one
                ' past the last element and is undone by the restore below.
                Do Until found Or idxUser_Companies = intUser_Companies_Actual_Records
                    If User_Companies(idxUser_Companies).blnActive_Record And Confirm_User_Owns_Record("User_Companies", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Companies += 1
                    End If
                Loop
                If Not found Then
                    idxUser_Companies = Stored_Index
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' db Record Navigator: User_QUE
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_QUE(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' The queue navigator follows the same guards and modes as the companies navigator,
            ' including the numeric mode.
            Dim loop_start, found As Boolean
            ' Return 0 converts to False, the same result the other navigators get from Exit
            ' Function.
            If intUser_QUE_Actual_Records = 0 Then Return 0
            If idxUser_QUE > intUser_QUE_Actual_Records Or intUser_QUE_Records = 0 Then
                idxUser_QUE = 0
                Exit Function
            End If
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            Dim Stored_Index As Integer = idxUser_QUE
            'Get First Record
            If Mode = "first" Then
                idxUser_QUE = 0
                Do Until loop_start Or idxUser_QUE = intUser_QUE_Actual_Records
                    If User_QUE(idxUser_QUE).blnActive_Record And Confirm_User_Owns_Record("User_QUE", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_QUE += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_QUE = Stored_Index
                    Return False
                End If
            End If
            If Mode = "next" Then
                ' Stops once the index reaches the last element, so a cursor already on the last
                ' record cannot advance and the call fails with the index restored.
                Do Until found Or idxUser_QUE = intUser_QUE_Actual_Records - 1
                    idxUser_QUE += 1
                    If User_QUE(idxUser_QUE).blnActive_Record And Confirm_User_Owns_Record("User_QUE", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_QUE = Stored_Index
                    Return False
                End If
            End If
            'Get Previous Record
            If Mode = "back" Then
                If idxUser_QUE = 0 Then Return 0
                idxUser_QUE -= 1
                Do Until found Or idxUser_QUE = -1
                    If User_QUE(idxUser_QUE).blnActive_Record And Confirm_User_Owns_Record("User_QUE", Owner_Dependant) Then
                        found = True
                    Else : idxUser_QUE -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_QUE = Stored_Index
                    Return False
                End If
            End If
            'Get Last Record
            If Mode = "last" Then
                ' Unlike "first", this search never looks at the current position; it always
                ' restarts from the top of the array.
                idxUser_QUE = intUser_QUE_Actual_Records - 1
                Do Until found Or idxUser_QUE = -1
                    If User_QUE(idxUser_QUE).blnActive_Record And Confirm_User_Owns_Record("User_QUE", Owner_Dependant) Then
                        found = True
                    Else : idxUser_QUE -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_QUE = Stored_Index
                    Return False
                End If
            End If
            ' The numeric scan starts at the requested index itself. A Mode naming an active,
            ' owned record selects exactly that record, and otherwise the next qualifying one
            ' above it is selected.
            If IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intUser_QUE_Actual_Records Then
                idxUser_QUE = CInt(Mode)
                Do Until found Or idxUser_QUE = intUser_QUE_Actual_Records
                    If User_QUE(idxUser_QUE).blnActive_Record And Confirm_User_Owns_Record("User_QUE", Owner_Dependant) Then
                        found = True
                    Else : idxUser_QUE += 1
                    End If
                Loop
                If Not found Then
                    idxUser_QUE = Stored_Index
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' db Record Navigator: User_File_Archive
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_File_Archive(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' Tests its modes in a single ElseIf chain, so exactly one branch runs. Besides the
            ' usual modes it accepts "users", "ipnext" and address strings, and it keeps
            ' NAV_Archive_IP between calls to link an address lookup with the "ipnext" calls that
            ' follow.
            Dim loop_start, found As Boolean
            If intUser_File_Archive_Actual_Records = 0 Then Exit Function
            If idxUser_File_Archive > intUser_File_Archive_Actual_Records Or intUser_File_Archive_Records = 0 Then
                idxUser_File_Archive = 0
                Exit Function
            End If
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            ' "users" is replaced by the strIP of the User_PC record at idxUser_PC, so the rest of
            ' the chain treats it like any other address string. idxUser_PC must already point at
            ' a valid PC record.
            If Mode = "users" Then Mode = User_PC(idxUser_PC).strIP
            Dim Stored_Index As Short = idxUser_File_Archive
            'Get First Record
            If Mode = "first" Then
                ' Resetting to 0 means "first" ignores both the entry position and any address
                ' sequence in progress. NAV_Archive_IP is left as it was.
                idxUser_File_Archive = 0
                Do Until loop_start Or idxUser_File_Archive = intUser_File_Archive_Actual_Records
                    If User_File_Archive(idxUser_File_Archive).blnActive_Record And Confirm_User_Owns_Record("User_File_Archive", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_File_Archive += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_File_Archive = Stored_Index
                    Return False
                End If
            ElseIf Mode = "next" Then
                ' Plain "next" ignores NAV_Archive_IP and moves to the next active, owned record
                ' regardless of its address.
                Do Until found Or idxUser_File_Archive = intUser_File_Archive_Actual_Records - 1
                    idxUser_File_Archive += 1
                    If User_File_Archive(idxUser_File_Archive).blnActive_Record And Confirm_User_Owns_Record("User_File_Archive", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_File_Archive = Stored_Index
                    Return False
                End If
            ElseIf Mode = "ipnext" Then 'allows us to check for all IP_Address occurences in User_File_Archive
                ' "ipnext" only works after an address call has set NAV_Archive_IP. Without that,
                ' it fails at once with the index unmoved.
                If NAV_Archive_IP = "" Then Exit Function
                ' Only the single next record is tested. It must carry the remembered
                ' strIP_Address and pass the ownership check, and blnActive_Record is not
                ' consulted in this mode. Any mismatch ends the sequence.
                idxUser_File_Archive += 1
                If User_File_Archive(idxUser_File_Archive).strIP_Address = NAV_Archive_IP AndAlso Confirm_User_Owns_Record("User_File_Archive", Owner_Dependant) Then
                    Return True
                End If
                ' On a miss the index is restored and NAV_Archive_IP is cleared, so further
                ' "ipnext" calls fail immediately until another address call sets it again.
                ' Callers can therefore repeat "ipnext" until it returns False.
                idxUser_File_Archive = Stored_Index
                NAV_Archive_IP = ""
                Return False
            ElseIf Mode = "back" Then
                If idxUser_File_Archive = 0 Then Return 0
                idxUser_File_Archive -= 1
                Do Until found Or idxUser_File_Archive = -1
                    If User_File_Archive(idxUser_File_Archive).blnActive_Record And Confirm_User_Owns_Record("User_File_Archive", Owner_Dependant) Then
                        found = True
                    Else : idxUser_File_Archive -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_File_Archive = Stored_Index
                    Return False
                End If
            ElseIf Mode = "last" Then
                ' The backward search from the top is the same as the other navigators' "last",
                ' with the ElseIf chain guaranteeing no later branch runs afterwards.
                idxUser_File_Archive = intUser_File_Archive_Actual_Records - 1
                Do Until found Or idxUser_File_Archive = -1
                    If User_File_Archive(idxUser_File_Archive).blnActive_Record And Confirm_User_Owns_Record("User_File_Archive", Owner_Dependant) Then
                        found = True
                    Else : idxUser_File_Archive -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_File_Archive = Stored_Index
                    Return False
                End If
            ElseIf Parse_IP_Address(Mode, 0, 0, 0, 0) = "" Then 'check if we have a valid Archive Address
                ' The search is called with False as its last argument. When it fails, this call
                ' returns False with no restore of Stored_Index on this path.
                If Not Search.db_User_File_Archive("!Archivestart", Mode, False) Then Return False 'if not, search for one. not owner_dependant so we can get the first 'unowned' record
                idxUser_File_Archive += 1 'increment + 1 to counteract second negative value
                ' Storing the address that was just searched for lets later "ipnext" calls
                ' continue from the record reached here.
                NAV_Archive_IP = Mode 'set up so we can effectively check for all IP Addresses
            ElseIf IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intUser_File_Archive_Actual_Records Then
                idxUser_File_Archive = CInt(Mode)
                Do Until found Or idxUser_File_Archive = intUser_File_Archive_Actual_Records
                    If User_File_Archive(idxUser_File_Archive).blnActive_Record And Confirm_User_Owns_Record("User_File_Archive", Owner_Dependant) Then
                        found = True
                    Else : idxUser_File_Archive += 1
                    End If
                Loop
                If Not found Then
                    idxUser_File_Archive = Stored_Index
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' db Record Navigator: User_Servers
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_Servers(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' Has no numeric mode but adds "null", which finds a free slot instead of a record.
            ' Failures assign False to the function name and Exit Function, which gives the same
            ' result as Return False.
            Dim loop_start, found As Boolean
            ' This guard runs before any mode, so "null" also fails when the actual count is 0,
            ' even though that mode never reads the count itself.
            If intUser_Servers_Actual_Records = 0 Then Exit Function
            If idxUser_Servers > intUser_Servers_Actual_Records Or intUser_Servers_Records = 0 Then
                idxUser_Servers = 0
                Exit Function
            End If
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            Dim Stored_Index As Integer = idxUser_Servers
            'Get First Record
            If Mode = "first" Then
                idxUser_Servers = 0
                Do Until loop_start Or idxUser_Servers = intUser_Servers_Actual_Records
                    If User_Servers(idxUser_Servers).blnActive_Record And Confirm_User_Owns_Record("User_Servers", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_Servers += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_Servers = Stored_Index
                    db_User_Servers = False
                    Exit Function
                End If
            End If
            If Mode = "next" Then
                ' The same step-then-test forward search as the other navigators. The result is
                ' written through the function name, but the outcome on failure is identical.
                Do Until found Or idxUser_Servers = intUser_Servers_Actual_Records - 1
                    idxUser_Servers += 1
                    If User_Servers(idxUser_Servers).blnActive_Record And Confirm_User_Owns_Record("User_Servers", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_Servers = Stored_Index
                    db_User_Servers = False
                    Exit Function
                End If
            End If
            'Get Previous Record
            If Mode = "back" Then
                If idxUser_Servers = 0 Then Return 0
                idxUser_Servers -= 1
                Do Until found Or idxUser_Servers = -1
                    If User_Servers(idxUser_Servers).blnActive_Record And Confirm_User_Owns_Record("User_Servers", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Servers -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Servers = Stored_Index
                    db_User_Servers = False
                    Exit Function
                End If
            End If
            'Get Last Record
            If Mode = "last" Then
                idxUser_Servers = intUser_Servers_Actual_Records - 1
                Do Until found Or idxUser_Servers = -1
                    If User_Servers(idxUser_Servers).blnActive_Record And Confirm_User_Owns_Record("User_Servers", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Servers -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Servers = Stored_Index
                    db_User_Servers = False
                    Exit Function
                End If
            End If
            'return the first null record
            If Mode = "null" Then
                ' "null" scans the full allocated length of User_Servers through GetLength(0), not
                ' the actual-record count, and ignores ownership. It returns True with
                ' idxUser_Servers on the first slot whose blnActive_Record is False. Example: five
                ' slots with 0 to 2 active and 3 inactive give index 3.
                idxUser_Servers = 0
                Do While idxUser_Servers <> User_Servers.GetLength(0)
                    If Not User_Servers(idxUser_Servers).blnActive_Record Then
                        Return True
                    Else : idxUser_Servers += 1
                    End If
                Loop
                ' Every slot was active, so there is no free slot. The index is restored and the
                ' call fails.
                idxUser_Servers = Stored_Index
                db_User_Servers = False : Exit Function
            End If
            Return True
        End Function

        ''' <summary>
        ''' db Record Navigator: User_Missions
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_Missions(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' The missions navigator supports the same word modes and numeric mode as the
            ' companies navigator, and sets its result through the function name rather than
            ' Return.
            Dim loop_start, found As Boolean
            If intUser_Missions_Actual_Records = 0 Then Exit Function
            If idxUser_Missions > intUser_Missions_Actual_Records Or intUser_Missions_Records = 0 Then
                idxUser_Missions = 0
                Exit Function
            End If
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            Dim Stored_Index As Integer = idxUser_Missions
            'Get First Record
            If Mode = "first" Then
                idxUser_Missions = 0
                ' Stops on the first active record that Confirm_User_Owns_Record accepts. With
                ' Owner_Dependant passed as False, that function decides whether ownership still
                ' matters.
                Do Until loop_start Or idxUser_Missions = intUser_Missions_Actual_Records
                    If User_Missions(idxUser_Missions).blnActive_Record And Confirm_User_Owns_Record("User_Missions", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_Missions += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_Missions = Stored_Index
                    db_User_Missions = False
                    Exit Function
                End If
            End If
            If Mode = "next" Then
                Do Until found Or idxUser_Missions = intUser_Missions_Actual_Records - 1
                    idxUser_Missions += 1
                    If User_Missions(idxUser_Missions).blnActive_Record And Confirm_User_Owns_Record("User_Missions", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_Missions = Stored_Index
                    db_User_Missions = False
                    Exit Function
                End If
            End If
            'Get Previous Record
            If Mode = "back" Then
                ' Return 0 here still yields False even though the rest of this function sets its
                ' result through the function name.
                If idxUser_Missions = 0 Then Return 0
                idxUser_Missions -= 1
                Do Until found Or idxUser_Missions = -1
                    If User_Missions(idxUser_Missions).blnActive_Record And Confirm_User_Owns_Record("User_Missions", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Missions -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Missions = Stored_Index
                    db_User_Missions = False
                    Exit Function
                End If
            End If
            'Get Last Record
            If Mode = "last" Then
                idxUser_Missions = intUser_Missions_Actual_Records - 1
                Do Until found Or idxUser_Missions = -1
                    If User_Missions(idxUser_Missions).blnActive_Record And Confirm_User_Owns_Record("User_Missions", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Missions -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_Missions = Stored_Index
                    db_User_Missions = False
                    Exit Function
                End If
            End If
            ' A numeric Mode outside 0 to count minus 1 skips this block, and the final assignment
            ' still reports success with the index unchanged.
            If IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intUser_Missions_Actual_Records Then
                idxUser_Missions = CInt(Mode)
                Do Until found Or idxUser_Missions = intUser_Missions_Actual_Records
                    If User_Missions(idxUser_Missions).blnActive_Record And Confirm_User_Owns_Record("User_Missions", Owner_Dependant) Then
                        found = True
                    Else : idxUser_Missions += 1
                    End If
                Loop
                If Not found Then
                    idxUser_Missions = Stored_Index
                    db_User_Missions = False
                    Exit Function
                End If
            End If
            ' Assigning True to the function name and reaching End Function returns it, which is
            ' the same as the Return True used in the earlier navigators.
            db_User_Missions = True
        End Function

        ''' <summary>
        ''' db Record Navigator: User_News
        ''' </summary>
        ''' <param name="Mode"></param>
        ''' <param name="Owner_Dependant"></param>
        ''' <returns>success</returns>
        ''' <remarks></remarks>
        Public Function db_User_News(ByVal Mode As String, Optional ByVal Owner_Dependant As Boolean = True) As Boolean
            ' The news navigator repeats the missions logic over User_News with idxUser_News,
            ' including the numeric mode and results set through the function name.
            Dim loop_start, found As Boolean
            If intUser_News_Actual_Records = 0 Then Exit Function
            If idxUser_News > intUser_News_Actual_Records Or intUser_News_Records = 0 Then
                idxUser_News = 0
                Exit Function
            End If
            If Mode = "" Then Exit Function
            Mode = Mode.ToLower
            Dim Stored_Index As Integer = idxUser_News
            'Get First Record
            If Mode = "first" Then
                idxUser_News = 0
                Do Until loop_start Or idxUser_News = intUser_News_Actual_Records
                    If User_News(idxUser_News).blnActive_Record And Confirm_User_Owns_Record("User_News", Owner_Dependant) Then
                        loop_start = True
                    Else : idxUser_News += 1
                    End If
                Loop
                If Not loop_start Then
                    idxUser_News = Stored_Index
                    db_User_News = False
                    Exit Function
                End If
            End If
            If Mode = "next" Then
                ' The loop ends at count minus 1 after an increment, so the highest index it can
                ' test is the last element.
                Do Until found Or idxUser_News = intUser_News_Actual_Records - 1
                    idxUser_News += 1
                    If User_News(idxUser_News).blnActive_Record And Confirm_User_Owns_Record("User_News", Owner_Dependant) Then
                        found = True
                    End If
                Loop
                If Not found Then
                    idxUser_News = Stored_Index
                    db_User_News = False
                    Exit Function
                End If
            End If
            'Get Previous Record
            If Mode = "back" Then
                If idxUser_News = 0 Then Return 0
                idxUser_News -= 1
                Do Until found Or idxUser_News = -1
                    If User_News(idxUser_News).blnActive_Record And Confirm_User_Owns_Record("User_News", Owner_Dependant) Then
                        found = True
                    Else : idxUser_News -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_News = Stored_Index
                    db_User_News = False
                    Exit Function
                End If
            End If
            'Get Last Record
            If Mode = "last" Then
                ' Searching down from the top element means inactive or unowned trailing records
                ' are skipped, landing on the highest one that qualifies.
                idxUser_News = intUser_News_Actual_Records - 1
                Do Until found Or idxUser_News = -1
                    If User_News(idxUser_News).blnActive_Record And Confirm_User_Owns_Record("User_News", Owner_Dependant) Then
                        found = True
                    Else : idxUser_News -= 1
                    End If
                Loop
                If Not found Then
                    idxUser_News = Stored_Index
                    db_User_News = False
                    Exit Function
                End If
            End If
            ' Jumps to the requested index and searches upward inclusively, so the caller may get
            ' a later record than the one named. On failure the index is restored.
            If IsNumeric(Mode) AndAlso CInt(Mode) >= 0 AndAlso CInt(Mode) < intUser_News_Actual_Records Then
                idxUser_News = CInt(Mode)
                Do Until found Or idxUser_News = intUser_News_Actual_Records
                    If User_News(idxUser_News).blnActive_Record And Confirm_User_Owns_Record("User_News", Owner_Dependant) Then
                        found = True
                    Else : idxUser_News += 1
                    End If
                Loop
                If Not found Then
                    idxUser_News = Stored_Index
                    db_User_News = False
                    Exit Function
                End If
            End If
            ' Success covers every path that did not exit early, including a Mode that matched no
            ' branch.
            db_User_News = True
        End Function
    End Class
#End Region

End Module
