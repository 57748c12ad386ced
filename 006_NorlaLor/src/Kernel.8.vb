' Keeps three pieces of the simulated machine's state in step. The first is a fixed-size
' Task_Manager table of processes, whose CPU shares are recomputed whenever one starts or ends.
' The second is an in-game clock stored on the current User_Data record; Time_Advance moves it one
' minute per call, and LocalTime and FutureTime format it or project it forward. The third is a
' routing table of WAN addresses whose slot 0 holds the player's own PC. Many methods loop with
' module-level index fields such as idxTask_Manager, idxRouting and idxUser_Servers rather than
' locals, so a call can move an index another caller was using; Update_Proccess_CPU_Usages
' restores idxTask_Manager and Add_Routing_Connection restores idxUser_Servers. A chained
' archive-file check and a comparison of the executable's checksum against a registry value
' complete the module.
Partial Module Kernel
    ''' <summary>
    ''' Returns True only when five archive checks pass in a fixed order, against the USA, UK,
    ''' German, French and Russian defense addresses; each stage runs only if the one before it set
    ''' its flag, so a failure anywhere leaves the later stages unchecked.
    ''' </summary>
    Public Function Evaluate_Apocalypse() As Boolean
        Dim blnNorth_America_Dismantle As Boolean
        Dim blnEurope_Denmark_Dismantle As Boolean
        Dim blnEurope_Germany_Dismantle As Boolean
        Dim blnEurope_France_Dismantle As Boolean
        Dim blnAsia_Russia_Dismantle As Boolean

        ' Looks up an archive file by the tag and the address from Retrieve_USA_DEFENSE_IP; the
        ' data tested below is the record at idxUser_File_Archive once this search has returned
        ' True.
        If Search.db_User_File_Archive_MCFTags("33680", Retrieve_USA_DEFENSE_IP(), False, True) = True Then
            ' Accepts the line with or without one space after the equals sign, e.g.
            ' "Abort=secret" or "Abort= secret" where secret is the current user's
            ' strIONIX_Password; any other spacing fails.
            If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "Abort=" & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                blnNorth_America_Dismantle = True
            ElseIf HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "Abort= " & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                blnNorth_America_Dismantle = True
            End If
        End If
        If blnNorth_America_Dismantle = True Then
            If Search.db_User_File_Archive_MCFTags("78146", Retrieve_UK_DEFENSE_IP(), False, True) = True Then
                If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "Abort=" & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnEurope_Denmark_Dismantle = True
                ElseIf HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "Abort= " & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnEurope_Denmark_Dismantle = True
                End If
            End If
        End If
        If blnEurope_Denmark_Dismantle = True Then
            If Search.db_User_File_Archive_MCFTags("12581", Retrieve_GERMAN_DEFENSE_IP(), False, True) = True Then
                ' The German and later stages use their own keywords in place of "Abort" but
                ' follow the same two-spelling test.
                If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "Abbruch=" & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnEurope_Germany_Dismantle = True
                ElseIf HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "Abbruch= " & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnEurope_Germany_Dismantle = True
                End If
            End If
        End If
        If blnEurope_Germany_Dismantle = True Then
            If Search.db_User_File_Archive_MCFTags("13370", Retrieve_FRENCH_DEFENSE_IP(), False, True) = True Then
                If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "arret=" & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnEurope_France_Dismantle = True
                ElseIf HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "arret= " & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnEurope_France_Dismantle = True
                End If
            End If
        End If
        If blnEurope_France_Dismantle = True Then
            If Search.db_User_File_Archive_MCFTags("46125", Retrieve_RUSSIAN_DEFENSE_IP(), False, True) = True Then
                If HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "klar=" & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnAsia_Russia_Dismantle = True
                ElseIf HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "klar= " & User_Data(idxUser_Data).strIONIX_Password, False) = True Then
                    blnAsia_Russia_Dismantle = True
                End If
            End If
        End If
        ' If the last flag is False no Return runs, so the Boolean default False comes back.
        If blnAsia_Russia_Dismantle Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Claims the first inactive Task_Manager slot for a new named process and returns True; when
    ''' the name is already present or no slot is free it shows a message, writes nothing and
    ''' returns the default False.
    ''' </summary>
    Public Function Start_Proccess(ByVal strTask_Name As String, ByVal intPriority As Short, Optional strOptional_Data1 As String = "", Optional strOptional_Data2 As String = "", Optional blnUser_Initiated As Boolean = False) As Boolean
        Dim blnAvailable_Record_Found As Boolean
        Dim blnSuccessfully_Added As Boolean
        idxTask_Manager = 0
        ' The duplicate check scans every slot, active or not; cleared slots hold "", so an empty
        ' strTask_Name matches any cleared slot and is reported as already running.
        Do Until idxTask_Manager = Task_Manager.GetLength(0)
            If Task_Manager(idxTask_Manager).strTask_Name = strTask_Name Then
                Form_Operator.CMDPrompt("Proccess Already Running.", "Error", False, True, True)
                Exit Function
            End If
            idxTask_Manager += 1S
        Loop
        idxTask_Manager = 0
        ' Stops at the first free slot, leaving idxTask_Manager pointing at it for the writes
        ' below.
        Do Until blnAvailable_Record_Found = True Or idxTask_Manager = Task_Manager.GetLength(0)
            If Task_Manager(idxTask_Manager).blnActive_Record = False Then
                blnAvailable_Record_Found = True
            Else
                idxTask_Manager += 1S
            End If
        Loop
        If blnAvailable_Record_Found = False Then
            Call Form_Operator.Message_Prompt("Unable to locate available record slot for this proccess.", False, 1S, False, True)
            Exit Function
        Else
            Task_Manager(idxTask_Manager).blnActive_Record = True
            Task_Manager(idxTask_Manager).strTask_Name = strTask_Name
            Task_Manager(idxTask_Manager).intPriority = intPriority
            Task_Manager(idxTask_Manager).intCPU_Usage = 0
            Task_Manager(idxTask_Manager).intETA_In_Minutes = 0
            Task_Manager(idxTask_Manager).strOptional_Data1 = strOptional_Data1
            Task_Manager(idxTask_Manager).strOptional_Data2 = strOptional_Data2
            Task_Manager(idxTask_Manager).blnUser_Initiated = blnUser_Initiated
            ' The CPU shares are recomputed only after the slot is filled, because
            ' Update_Proccess_CPU_Usages reads the priority and user flag just written.
            intRunning_Proccesses += 1S
            Update_Proccess_CPU_Usages()
            blnSuccessfully_Added = True
        End If
        Return blnSuccessfully_Added
    End Function
    ''' <summary>
    ''' Ends a process by name, clearing only the first slot whose name matches, or directly by slot
    ''' index when one is given; the index path clears that slot and lowers intRunning_Proccesses
    ''' without looking at its contents.
    ''' </summary>
    Public Function End_Proccess(ByVal strProccess_Name As String, Optional intProccess_Index As Short = -1) As Boolean
        Dim blnProccess_Found As Boolean
        Dim blnSuccessfully_Ended As Boolean
        idxTask_Manager = 0
        If intProccess_Index = -1 Then
            Do Until blnProccess_Found = True Or idxTask_Manager = Task_Manager.GetLength(0)
                If Task_Manager(idxTask_Manager).strTask_Name = strProccess_Name Then
                    Call Initialize_Task_Manager(idxTask_Manager)
                    intRunning_Proccesses -= 1S
                    blnProccess_Found = True
                End If
                idxTask_Manager += 1S
            Loop
            ' An unmatched name jumps past the CPU update and returns False.
            If blnProccess_Found = False Then
                GoTo Exit_Function
            End If
        Else
            Call Initialize_Task_Manager(intProccess_Index)
            intRunning_Proccesses -= 1S
        End If
        Call Update_Proccess_CPU_Usages()
        blnSuccessfully_Ended = True
Exit_Function:
        Return blnSuccessfully_Ended
    End Function
    ''' <summary>
    ''' With the default -1 every slot is reset and the running count zeroed. With an index only
    ''' that slot is reset: the loop index is pointed at it, then jumped to the array length after
    ''' one pass. idxTask_Manager is left at 0 either way.
    ''' </summary>
    Public Sub Initialize_Task_Manager(Optional idxSpecific_Index As Short = -1)
        If Not idxSpecific_Index = -1 Then
            idxTask_Manager = idxSpecific_Index
        Else
            idxTask_Manager = 0
            intRunning_Proccesses = 0
        End If
        Do Until idxTask_Manager = Task_Manager.GetLength(0)
            With Task_Manager(idxTask_Manager)
                .blnActive_Record = False
                .strTask_Name = ""
                .intPriority = 0S
                .intCPU_Usage = 0S
                .intETA_In_Minutes = 0S
                .strOptional_Data1 = ""
                .strOptional_Data2 = ""
                .blnUser_Initiated = False
            End With
            If idxSpecific_Index = -1 Then
                idxTask_Manager += 1S
            Else
                idxTask_Manager = Task_Manager.GetLength(0)
            End If
        Loop
        idxTask_Manager = 0S
    End Sub
    ''' <summary>
    ''' Splits the PC's benchmark among processes. Each non-user-initiated task with a priority gets
    ''' a fixed 2, capacity shrinks by 2 percent per such task, and user-initiated tasks share the
    ''' rest in proportion to priority. Example: benchmark 100, two system tasks, user priorities 30
    ''' and 50 gives capacity 96, ratio (96/100*100)/80 = 1.2, and usages 36 and 60.
    ''' </summary>
    Public Sub Update_Proccess_CPU_Usages()
        Dim intTotal_Resource_Needed As Short
        Dim intTotal_Resource_Allowed As Short
        Dim intNonUserInitiatedTasks As Short
        Dim decResource_Reduction As Decimal
        ' Saved because the loops below reuse the shared idxTask_Manager, which a caller may still
        ' be using; it is put back at the end.
        Dim idxStart_Pos As Short = idxTask_Manager
        Dim intMax_CPU As Short = User_PC(idxUser_PC).intBenchmark
        'Calculate the amount of resources allocated to Non User-Initiated Tasks.
        idxTask_Manager = 0S
        Do Until idxTask_Manager = Task_Manager.GetLength(0)
            With Task_Manager(idxTask_Manager)
                ' Inactive slots are excluded here only by their cleared priority of 0, since the
                ' active flag is not tested.
                If Not .blnUser_Initiated = True And .intPriority > 0S Then
                    .intCPU_Usage = 2S
                    intNonUserInitiatedTasks += 1S
                End If
            End With
            idxTask_Manager += 1S
        Loop
        'Adjust total available resources based on the amount of resources used by non user-initiated tasks.
        intMax_CPU = CShort(intMax_CPU * ((100S - (intNonUserInitiatedTasks * 2S)) / 100))
        'Calculate the total priority of all user-initiated tasks.
        idxTask_Manager = 0S
        Do Until idxTask_Manager = Task_Manager.GetLength(0)
            With Task_Manager(idxTask_Manager)
                If .blnUser_Initiated = True Then
                    intTotal_Resource_Needed += Task_Manager(idxTask_Manager).intPriority
                End If
            End With
            idxTask_Manager += 1S
        Loop
        'Calculate Resource Reduction Needed IF total priority exceeds maximum usable resource(s).
        If intMax_CPU <= 0S Then
            decResource_Reduction = 1D
        ElseIf intTotal_Resource_Needed > 0S Then
            ' The ratio is capacity as a percentage of the benchmark divided by total user
            ' priority, so it exceeds 1 whenever the total priority is below that percentage.
            decResource_Reduction = CDec((intMax_CPU / User_PC(idxUser_PC).intBenchmark * 100) / intTotal_Resource_Needed)
        End If
        'Adjust user-initiated proccesses based on the resource reduction ratio.
        idxTask_Manager = 0S
        Do Until idxTask_Manager = Task_Manager.GetLength(0)
            With Task_Manager(idxTask_Manager)
                If .blnActive_Record = True Then
                    If .intPriority > 0S Then
                        If .blnUser_Initiated = True Then
                            ' CShort rounds each product, so the user shares need not sum exactly
                            ' to the capacity percentage.
                            .intCPU_Usage = CShort(decResource_Reduction * .intPriority)
                        End If
                    End If
                End If
            End With
            idxTask_Manager += 1S
        Loop
        'Update Window - Task_Manager
        Form_Operator.Update_Task_Manager_Display()
        idxTask_Manager = idxStart_Pos
    End Sub
    ''' <summary>
    ''' Formats the clock on the current User_Data record: "t" gives hour:minutes AM/PM, "d" gives
    ''' month.day.year, and "td" gives both; the mode is matched without regard to case, and any
    ''' other mode leaves the result unset. Example: 9:05 PM on month 3, day 7, year 4 gives "9:05
    ''' PM 3.07.04".
    ''' </summary>
    Public Function LocalTime(ByVal Mode As String) As String
        Dim strFinalTime As String
        Dim strFinalMinutes As String
        Dim strFinalMonth As String
        Dim strFinalDay As String
        ' Despite its name, strFinalMonth holds the year. Minutes, day and year are padded to two
        ' digits; hour and month are not.
        strFinalMinutes = User_Data(idxUser_Data).intTimeMinute
        strFinalMonth = User_Data(idxUser_Data).intTimeYear
        strFinalDay = User_Data(idxUser_Data).intTimeDay
        If Len(strFinalMinutes) = 1S Then
            strFinalMinutes = "0" & User_Data(idxUser_Data).intTimeMinute
        Else
            strFinalMinutes = User_Data(idxUser_Data).intTimeMinute
        End If
        If Len(strFinalMonth) = 1S Then
            strFinalMonth = "0" & User_Data(idxUser_Data).intTimeYear
        Else
            strFinalMonth = User_Data(idxUser_Data).intTimeYear
        End If
        If Len(strFinalDay) = 1S Then
            strFinalDay = "0" & User_Data(idxUser_Data).intTimeDay
        Else
            strFinalDay = User_Data(idxUser_Data).intTimeDay
        End If
        Mode = Mode.ToLower()
        If Mode = "td" Then
            strFinalTime = User_Data(idxUser_Data).intTimeHour & ":" & strFinalMinutes & " " & User_Data(idxUser_Data).strTimeAMPM & " " & User_Data(idxUser_Data).intTimeMonth & "." & strFinalDay & "." & strFinalMonth
        End If
        If Mode = "t" Then
            strFinalTime = User_Data(idxUser_Data).intTimeHour & ":" & strFinalMinutes & " " & User_Data(idxUser_Data).strTimeAMPM
        End If
        If Mode = "d" Then
            strFinalTime = User_Data(idxUser_Data).intTimeMonth & "." & strFinalDay & "." & strFinalMonth
        End If
        Return strFinalTime
    End Function
    ''' <summary>
    ''' Projects the clock forward by the given minutes, hours and days without changing User_Data,
    ''' and formats the result like LocalTime. All-zero input returns the current time, and any
    ''' other total below one minute returns an unset string.
    ''' </summary>
    Public Function FutureTime(Optional ByVal Minutes As Short = 1S, Optional ByVal Hours As Short = 0S, Optional ByVal Days As Short = 0S, Optional ByVal blnOnly_Time As Boolean = False, Optional ByVal blnOnly_Date As Boolean = False) As String
        Dim strFinalTime As String
        Dim strFinalMonth As String
        Dim strFinalDay As String
        Dim strFinalMinutes As String
        Dim intUnit_Cnt As Integer
        Dim intMinutes As Integer
        Dim intHour As Integer = User_Data(idxUser_Data).intTimeHour
        Dim intMinute As Integer = User_Data(idxUser_Data).intTimeMinute
        Dim strAMPM As String = User_Data(idxUser_Data).strTimeAMPM
        Dim intMonth As Integer = User_Data(idxUser_Data).intTimeMonth
        Dim intDay As Integer = User_Data(idxUser_Data).intTimeDay
        Dim intYear As Integer = User_Data(idxUser_Data).intTimeYear
        If Minutes = 0S And Hours = 0S And Days = 0S Then
            If blnOnly_Time = True Then
                strFinalTime = LocalTime("t")
            ElseIf blnOnly_Date = True Then
                strFinalTime = LocalTime("d")
            Else
                strFinalTime = LocalTime("td")
            End If
            GoTo Exit_Function
        End If
        ' Everything is converted to minutes first, then consumed largest unit first: each whole
        ' day of 1440 and each whole hour of 60 is subtracted, and the remainder is counted up one
        ' minute at a time through intUnit_Cnt. Example: 90 minutes adds one hour, leaves 30, then
        ' takes 30 single-minute steps.
        intMinutes = CInt(Days * 24 * 60 + Hours * 60 + Minutes)
        If intMinutes < 1 Then
            GoTo Exit_Function
        End If
Begin:
        If intMinutes >= 1 Then
            If intUnit_Cnt < intMinutes Then
                ' Months are treated as 30 days: day 31 rolls to day 1 of the next month, and
                ' month 13 rolls to month 1 of the next year.
                If intMinutes >= 1440 Then
                    'Add 1 day.
                    intDay += 1S
                    If intDay = 31S Then
                        intDay = 1S
                        intMonth += 1S
                    End If
                    If intMonth = 13S Then
                        intMonth = 1S
                        intYear += 1S
                    End If
                    intMinutes -= 1440
                ElseIf intMinutes >= 60 Then
                    'Add 1 hour.
                    intHour += 1S
                    ' Reaching hour 12 flips AM/PM, and the flip from PM to AM also starts a new
                    ' day, so noon and midnight are the change points rather than hour 1.
                    If intHour = 12S And strAMPM = "AM" Then
                        strAMPM = "PM"
                    ElseIf intHour = 12S And strAMPM = "PM" Then
                        strAMPM = "AM"
                        intDay += 1S
                    End If
                    If intHour = 13S Then
                        intHour = 1S
                    End If
                    If intDay = 31S Then
                        intDay = 1S
                        intMonth += 1S
                    End If
                    If intMonth = 13S Then
                        intMonth = 1S
                        intYear += 1S
                    End If
                    intMinutes -= 60
                Else
                    'Add 1 minute.
                    intMinute += 1S
                    If intMinute = 60S Then
                        intHour += 1S
                        intMinute = 0S
                    End If
                    ' The minute branch flips AM/PM only on the exact stroke of 12:00, the same
                    ' rule Time_Advance uses, so stepping the real clock can arrive at the
                    ' projected string.
                    If intHour = 12S And intMinute = 0S And strAMPM = "AM" Then
                        strAMPM = "PM"
                    ElseIf intHour = 12S And intMinute = 0S And strAMPM = "PM" Then
                        strAMPM = "AM"
                        intDay += 1S
                    End If
                    If intHour = 13S Then
                        intHour = 1S
                    End If
                    If intDay = 31S Then
                        intDay = 1S
                        intMonth += 1S
                    End If
                    If intMonth = 13S Then
                        intMonth = 1S
                        intYear += 1S
                    End If
                    intUnit_Cnt += 1
                End If

                ' Loops until the remainder is fully counted; intMinutes no longer shrinks in the
                ' minute branch, so intUnit_Cnt reaching it is what ends the loop.
                GoTo Begin
            End If
        End If
        If Len(CStr(intMinute)) = 1S Then
            strFinalMinutes = "0" & CStr(intMinute)
        Else
            strFinalMinutes = CStr(intMinute)
        End If
        If Len(CStr(intYear)) = 1S Then
            strFinalMonth = "0" & CStr(intYear)
        Else
            strFinalMonth = CStr(intYear)
        End If
        If Len(CStr(intDay)) = 1S Then
            strFinalDay = "0" & CStr(intDay)
        Else
            strFinalDay = CStr(intDay)
        End If
        If blnOnly_Time = True Then
            strFinalTime = CStr(intHour) & ":" & strFinalMinutes & " " & strAMPM
        ElseIf blnOnly_Date = True Then
            strFinalTime = CStr(intMonth) & "." & strFinalDay & "." & strFinalMonth
        Else
            strFinalTime = CStr(intHour) & ":" & strFinalMinutes & " " & strAMPM & " " & CStr(intMonth) & "." & strFinalDay & "." & strFinalMonth
        End If
Exit_Function:
        Return strFinalTime
    End Function
    ''' <summary>
    ''' Moves the stored date back by Days (a value from RandomNumber.Generate with 40 and 390 when
    ''' Days is 0), formats it through FutureTime, then restores the saved day, month and year.
    ''' Because FutureTime is passed one minute, the result is one minute after the current time on
    ''' the earlier date.
    ''' </summary>
    Public Function PastTime(Optional ByVal Days As Short = 0S, Optional ByVal blnOnly_Time As Boolean = False, Optional ByVal blnOnly_Date As Boolean = False) As String
        Dim CurrentDay As Short = User_Data(idxUser_Data).intTimeDay
        Dim CurrentMonth As Short = User_Data(idxUser_Data).intTimeMonth
        Dim CurrentYear As Short = User_Data(idxUser_Data).intTimeYear
        Dim strPastTime As String
        If Days = 0S Then
            Days = CShort(RandomNumber.Generate(40, 390, 0))
        End If
        With User_Data(idxUser_Data)
Begin:
            If Days > 0S Then
                ' Stepping back uses the same 30-day months: day 0 becomes day 30 of the previous
                ' month, and month 0 becomes month 12 of the previous year.
                .intTimeDay -= 1S
                If .intTimeDay = 0S Then
                    .intTimeDay = 30S
                    .intTimeMonth -= 1S
                End If
                If .intTimeMonth = 0S Then
                    .intTimeMonth = 12S
                    .intTimeYear -= 1S
                End If
                Days -= 1S
                GoTo Begin
            End If
            ' The date fields must be put back only after this call, because FutureTime reads the
            ' shifted values straight from User_Data.
            strPastTime = FutureTime(1S, 0S, 0S, blnOnly_Time, blnOnly_Date)
            .intTimeDay = CurrentDay
            .intTimeMonth = CurrentMonth
            .intTimeYear = CurrentYear
        End With
        Return strPastTime
    End Function
    ''' <summary>
    ''' Advances the game clock by exactly one minute using the same rollover rules as FutureTime,
    ''' then runs QCheck.Check and refreshes the displays and buttons that depend on the time.
    ''' </summary>
    Public Sub Time_Advance()
        With User_Data(idxUser_Data)
            .intTimeMinute += 1S
            If User_Data(idxUser_Data).intTimeMinute = 60S Then
                .intTimeHour += 1S
                User_Data(idxUser_Data).intTimeMinute = 0S
            End If
            ' The AM/PM flip happens only at 12:00, and only the PM-to-AM flip adds a day, so
            ' midnight starts the new date.
            If User_Data(idxUser_Data).intTimeHour = 12S And User_Data(idxUser_Data).intTimeMinute = 0S And User_Data(idxUser_Data).strTimeAMPM = "AM" Then
                User_Data(idxUser_Data).strTimeAMPM = "PM"
            ElseIf User_Data(idxUser_Data).intTimeHour = 12S And User_Data(idxUser_Data).intTimeMinute = 0S And User_Data(idxUser_Data).strTimeAMPM = "PM" Then
                User_Data(idxUser_Data).strTimeAMPM = "AM"
                .intTimeDay += 1S
            End If
            If User_Data(idxUser_Data).intTimeHour = 13S Then
                User_Data(idxUser_Data).intTimeHour = 1S
            End If
            If User_Data(idxUser_Data).intTimeDay = 31S Then
                User_Data(idxUser_Data).intTimeDay = 1S
                .intTimeMonth += 1S
            End If
            If User_Data(idxUser_Data).intTimeMonth = 13S Then
                User_Data(idxUser_Data).intTimeMonth = 1S
                .intTimeYear += 1S
            End If
        End With
        Call QCheck.Check()
        Form_Operator.Update_Task_Manager_Display()
        ' Minute 1 comes once per hour, so the clock picture and the Downtown window are redrawn
        ' hourly rather than on every tick.
        If User_Data(idxUser_Data).intTimeMinute = 1S Then
            frmMYPC_Taskbar.picClock.Refresh()
        End If
        If blnWindow_The_Street_ACTIVE = True Then
            frmMYPC_Taskbar.Normal_Clock()
            Update_The_Street_Time()
        End If
        If blnWindow_Downtown_ACTIVE = True Then
            If User_Data(idxUser_Data).intTimeMinute = 1S Then
                Refresh_Window_Downtown()
            End If
        End If
        ' While a building is infiltrated only the security processing runs and the speed buttons
        ' are left as they were; otherwise the assistant window disables them, and with neither
        ' they are enabled.
        If blnBuilding_Infiltrated = True Then
            Downtown_Proccess_Security()
        ElseIf blnWindow_Assistant_ACTIVE = True Then
            frmMYPC_Taskbar.Normal_Clock()
            frmMYPC_Taskbar.btnSlowDown.Enabled = False
            frmMYPC_Taskbar.btnSpeedup.Enabled = False
            frmMYPC_Taskbar.btnPause.Enabled = False
        Else
            frmMYPC_Taskbar.btnSlowDown.Enabled = True
            frmMYPC_Taskbar.btnSpeedup.Enabled = True
            frmMYPC_Taskbar.btnPause.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Steps the clock a minute at a time until its "td" string equals the target from FutureTime,
    ''' so Time_Advance's checks run for every minute in between; all-zero input makes the target
    ''' the current time and no step is taken.
    ''' </summary>
    Public Sub Time_Warp(ByVal intMinutes As Short, ByVal intHours As Short, ByVal intDays As Short)
        Dim Final_Time As String = FutureTime(intMinutes, intHours, intDays)
        Do Until LocalTime("td") = Final_Time
            Call Time_Advance()
        Loop
    End Sub
    ''' <summary>
    ''' Day runs from 8:00 AM through 7:59 PM; 12 PM counts as day and 12 AM as night. For example,
    ''' 7 PM is day and 8 PM is night.
    ''' </summary>
    Public Function TimeofDay() As String
        If User_Data(idxUser_Data).intTimeHour = 12S And User_Data(idxUser_Data).strTimeAMPM = "PM" Then
            Return "day"
        ElseIf User_Data(idxUser_Data).intTimeHour = 12S And User_Data(idxUser_Data).strTimeAMPM = "AM" Then
            Return "night"
        ElseIf User_Data(idxUser_Data).intTimeHour >= 8S And User_Data(idxUser_Data).strTimeAMPM = "AM" Then
            Return "day"
        ElseIf User_Data(idxUser_Data).intTimeHour < 8S And User_Data(idxUser_Data).strTimeAMPM = "PM" Then
            Return "day"
        Else
            Return "night"
        End If
    End Function
    ''' <summary>
    ''' Returns the Boolean default False whenever TimeofDay gives "night".
    ''' </summary>
    Public Function IS_Daytime() As Boolean
        If TimeofDay() = "day" Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Airports are closed only during the 11 PM hour and from 1:00 to 5:59 AM; every other hour,
    ''' including 12 AM, 6 to 11 AM, 12 PM and 1 to 10 PM, returns False.
    ''' </summary>
    Public Function Airports_Closed() As Boolean
        If User_Data(idxUser_Data).intTimeHour = 12S And User_Data(idxUser_Data).strTimeAMPM = "PM" Then
            Return False
        ElseIf User_Data(idxUser_Data).intTimeHour = 12S And User_Data(idxUser_Data).strTimeAMPM = "AM" Then
            Return False
        ElseIf User_Data(idxUser_Data).intTimeHour >= 6S And User_Data(idxUser_Data).strTimeAMPM = "AM" Then
            Return False
        ElseIf User_Data(idxUser_Data).intTimeHour <= 10S And User_Data(idxUser_Data).strTimeAMPM = "PM" Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Appends a WAN address to the first empty routing slot and returns True. It returns False
    ''' when the address is already in the table, when the table is full, or when verification is on
    ''' and Search.db_User_Servers reports no match.
    ''' </summary>
    Public Function Add_Routing_Connection(ByVal strWANIP_Address As String, Optional ByVal blnVerify_Active_IP As Boolean = True) As Boolean
        Dim blnSuccessfully_Added As Boolean
        Dim idxSpecific_User_Server_Index As Short = idxUser_Servers
        Dim idxActive_User_File_index As Short = idxUser_File_Archive
        ' Slot 0 is reserved for the player's PC; if the table has never been seeded it is filled
        ' here, counting one hop, before any server is added.
        If strRouting_WANIP(0) = "" Then
            strRouting_WANIP(0) = User_PC(idxUser_PC).strIP
            intRouting_Bandwidth(0) = User_PC(idxUser_PC).intBandwidth
            intUser_Bandwidth = intRouting_Bandwidth(0)
            intRouting_HOPS = 1S
        End If
        If blnVerify_Active_IP = False Then
            GoTo Cont
        End If
        If Search.db_User_Servers(strWANIP_Address, False) = False Then
            GoTo Exit_Function
        End If
Cont:
        idxRouting = 0S
        Do Until blnSuccessfully_Added = True Or idxRouting = strRouting_WANIP.GetLength(0)
            If strRouting_WANIP(idxRouting) = "" Then
                strRouting_WANIP(idxRouting) = strWANIP_Address
                ' Security level and bandwidth come from the User_Servers record at
                ' idxUser_Servers as left after the search; when verification is skipped, that is
                ' whatever index was current before the call.
                intRouting_Node_Security_Level(idxRouting) = User_Servers(idxUser_Servers).intSecurity_Level
                intRouting_Bandwidth(idxRouting) = User_Servers(idxUser_Servers).intBandwidth
                ' Route bandwidth is recomputed after each new node, and intRouting_HOPS counts
                ' slot 0 as the first hop.
                Call Retrieve_Routing_Bandwidth()
                intRouting_HOPS += 1S
                blnSuccessfully_Added = True
            ElseIf strRouting_WANIP(idxRouting) = strWANIP_Address Then
                GoTo Exit_Function
            End If
            idxRouting += 1S
        Loop
Exit_Function:
        ' idxUser_Servers is restored on every exit path, so the lookup above does not move the
        ' caller's position.
        idxUser_Servers = idxSpecific_User_Server_Index
        Return blnSuccessfully_Added
    End Function
    ''' <summary>
    ''' Removes one address and shifts every later entry left one slot so the table stays packed;
    ''' the scan starts at slot 1, so the player's PC in slot 0 is never removed. Example with five
    ''' slots [PC, A, B, C, ""]: deleting A gives [PC, B, C, "", ""].
    ''' </summary>
    Public Sub Delete_Routing_Connection(ByVal strWANIP_Address As String)
        idxRouting = 1S
        Dim blnDelete_Initiated As Boolean
        ' The loop stops one short of the end because each step copies from idxRouting + 1; the
        ' last slot is matched separately below.
        Do Until idxRouting = strRouting_WANIP.GetLength(0) - 1S
            If blnDelete_Initiated = True Then
                strRouting_WANIP(idxRouting) = strRouting_WANIP(idxRouting + 1S)
                intRouting_Node_Security_Level(idxRouting) = intRouting_Node_Security_Level(idxRouting + 1S)
                intRouting_Bandwidth(idxRouting) = intRouting_Bandwidth(idxRouting + 1S)
            ElseIf strWANIP_Address = strRouting_WANIP(idxRouting) Then
                strRouting_WANIP(idxRouting) = strRouting_WANIP(idxRouting + 1S)
                intRouting_Node_Security_Level(idxRouting) = intRouting_Node_Security_Level(idxRouting + 1S)
                intRouting_Bandwidth(idxRouting) = intRouting_Bandwidth(idxRouting + 1S)
                blnDelete_Initiated = True
                intRouting_HOPS -= 1S
            End If
            idxRouting += 1S
        Loop
        If blnDelete_Initiated = False And strWANIP_Address = strRouting_WANIP(idxRouting) Then
            blnDelete_Initiated = True
            intRouting_HOPS -= 1S
        End If
        ' After a match the last slot is emptied, since its value was either copied down or was
        ' the deleted entry, and bandwidth is recomputed; an address not in the table changes
        ' nothing.
        If blnDelete_Initiated = True Then
            strRouting_WANIP(idxRouting) = ""
            intRouting_Node_Security_Level(idxRouting) = 0S
            intRouting_Bandwidth(idxRouting) = 0S
            Call Retrieve_Routing_Bandwidth()
        End If
    End Sub
    ''' <summary>
    ''' Empties every slot, then reseeds slot 0 with the player's PC and its bandwidth, leaving a
    ''' one-hop table.
    ''' </summary>
    Public Sub Clear_Routing_Table()
        idxRouting = 0S
        Do Until idxRouting = strRouting_WANIP.GetLength(0)
            strRouting_WANIP(idxRouting) = ""
            intRouting_Node_Security_Level(idxRouting) = 0S
            intRouting_Bandwidth(idxRouting) = 0S
            idxRouting += 1S
        Loop
        strRouting_WANIP(0) = User_PC(idxUser_PC).strIP
        intRouting_Bandwidth(0) = User_PC(idxUser_PC).intBandwidth
        intUser_Bandwidth = intRouting_Bandwidth(0)
        intRouting_HOPS = 1S
    End Sub
    ''' <summary>
    ''' Compares a CRC of the running executable with the value stored under the "Checks" registry
    ''' key, decrypted by RFE. On a match the CRC is saved and marked valid; on a mismatch the
    ''' "Registration" key is overwritten with an empty string. Both paths set
    ''' blnCRC_Validation_Run.
    ''' </summary>
    Public Function Check_CRC() As Boolean
        Dim blnRFE_Enabled As Boolean = RFE.Enabled
        Dim strCRC As String = Checksum.CRC.Get_CRC(System.Windows.Forms.Application.ExecutablePath)
        ' RFE is switched on only for the decrypt and its previous Enabled state is put back
        ' immediately afterwards, so the rest of the program sees no change.
        RFE.Enabled = True
        Dim strRef_CRC As String = RFE.Decrypt(Tools.Tools.Return_Reg_Key("Checks"), 25S)
        RFE.Enabled = blnRFE_Enabled
        If strCRC = strRef_CRC Then
            blnCRC_Valid = True
            strCRC_Value = strCRC
            blnCRC_Validation_Run = True
            Return True
        Else
            Call Tools.Tools.Create_Reg_Key("Registration", "")
            blnCRC_Validation_Run = True
            Return False
        End If
    End Function
End Module
