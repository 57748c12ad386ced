' Runs the subscription storyline and several timed background jobs for the simulated PC. The
' subscription methods write their state into "Subscription" records under "users" in the file
' archive and schedule queue entries. The queue handlers SS_Fees_Due and Subscription read that
' state back and call Create_SS_Subscription or Remove_SS_Subscription. Each countdown routine
' runs one tick per call and re-queues itself with the remaining ticks until they reach zero, then
' updates the archived file. IP_Scanner reports matching servers in ascending order as queue
' messages, and these methods move the shared cursors idxUser_QUE, idxUser_Servers,
' idxUser_File_Archive and idxTask_Manager.
Imports NorlaLor.Constants.clsConstants
Imports vb = Microsoft.VisualBasic

Partial Module Kernel



    ''' <summary>
    ''' Offers to restore backup databases after strDatabase_Filename fails to load. If the user
    ''' accepts, a full restore, a partial restore and missing backups each get their own message;
    ''' the game restarts whatever the answer.
    ''' </summary>
    Private Sub User_Database_Loading_Error(ByVal strDatabase_Filename As String)

        ' Passed to Load_Database_Backups and shown only in the partial-restore message, so it is
        ' read only on that path.
        Dim strError_List As String
        If Form_Operator.Message_Prompt("Could not load " & strDatabase_Filename & vbNewLine _
            & "Would you like to reload your backup databases from the last time you launched this account?", True, 3, True, True) = DialogResult.Yes Then
            ' A restore is tried only when backups exist; otherwise the user is told none were
            ' made for this account.
            If DBAdapter.Do_Backups_Exist() Then
                If DBAdapter.Load_Database_Backups(strError_List) Then
                    Form_Operator.Message_Prompt("Databases Successfully Restored.  Please Restart NorlaLor.", False, 1, True, True)
                Else
                    Form_Operator.Message_Prompt("Not All Databases Were Successfully Restored." & vbNewLine _
                        & "Please Restart NorlaLor." & vbNewLine & vbNewLine & strError_List, False, 1, True, True)
                End If
            Else
                Form_Operator.Message_Prompt("Database backups have not already been created for this account.", False, 1, True, True)
            End If

        End If
        ' Reached on every path, including when the prompt is declined, so a load failure always
        ' ends in a restart.
        Restart_Game()

    End Sub

    ''' <summary>
    ''' Mails the subscription offer, writes the four Subscription records with their non-subscriber
    ''' values, and queues another offer entry.
    ''' </summary>
    Public Sub Offer_SS_Subscription()

        ' VB string literals do not treat "\n" as an escape, so these backslash-n pairs reach
        ' Generate_New_Email as typed characters.
        Dim strMessage As String = "Hello " & User_Data(idxUser_Data).strName & "," & _
            "\n\n     On behalf of Solid Software Solutions I would like to inform you about a great opportunity for inexpensive software. " & _
            " We here at SS take pride in releasing the latest software packages for a small weekly subscription fee.  This means you will save" & _
            " thousands on all of the latest products since you will be paying one fee instead of dozens at your local retailer.  If you would like" & _
            " to take me up for this offer just reply to this e-mail and say you would like to subscribe.  We will get you setup with an account" & _
            " ASAP." & _
            "\n\n                        Thanks, \n                            Warren Hale"

        Generate_New_Email(strMessage, "Solid Software Offer", "admin@solidsoftware.com", 20, False, "", "", 0, 0, 0, False, "")

        ' The four values written here are the non-subscriber state. "Current Week" starts at
        ' "-1", which Create_SS_Subscription tests to choose the first countdown delay.
        Add.db_User_File_Archive("users", "Subscription Login", "Subscription", "", 0, 0, 0, "Get Local Date", False, "paid user", True, False, True)
        Add.db_User_File_Archive("users", "SS Subscriber", "Subscription", "", 0, 0, 0, "Get Local Date", False, "False", True, False, True)
        Add.db_User_File_Archive("users", "Subscriber Fee", "Subscription", "", 0, 0, 0, "Get Local Date", False, "0", True, False, True)
        ' Of the three subscription methods, only this one writes "Current Week".
        ' Remove_SS_Subscription leaves it alone, so a returning subscriber keeps the week count
        ' and the fee based on it.
        Add.db_User_File_Archive("users", "Current Week", "Subscription", "", 0, 0, 0, "Get Local Date", False, "-1", True, False, True)

        ' Queues another Offer_SS_Subscription entry at FutureTime(0, 2, 0).
        Add.db_User_QUE(CStr(QUE_ID.Offer_SS_Subscription), FutureTime(0, 2, 0, False, False), "", "", "")


    End Sub
    Public Sub Create_SS_Subscription()

        ' Multiplies by 100 by appending "00" to the text of week + 2. Week -1 gives "100", week 0
        ' gives "200" and week 3 gives "500".
        Dim strFee As String = CStr(Retrieve_SS_Subscription_Week() + 2) & "00"

        Dim strMessage As String = "Welcome " & User_Data(idxUser_Data).strName & "," & _
            "\n\n     On behalf of Solid Software I just want to thank you for subscribing"
        ' The login shown to the player is the player's name plus a fixed domain, and the same
        ' string is stored as the "Subscription Login" record below. Subscription compares mailbox
        ' directories against this exact form.
        strMessage = strMessage & " to the only service of its kind.  With your new account on our server you will be able to" & _
            " download the latest software packages as they are released.  These packages are not free of" & _
            " course; however, you will save thousands with this subscription, instead of paying full price" & _
            " at your local retailer.  You can login to our server immediately." & _
            "\n\nYour Username is " & User_Data(idxUser_Data).strName & "@daemon.net" & _
            "\n\nStatic IP: 20.155.48.10 on FTP port 21" & _
            "\n\n                       Thanks, \n                          Warren Hale"


        ' Marks the player as subscribed and stores the fee figure computed above alongside the
        ' login.
        Add.db_User_File_Archive("users", "Subscription Login", "Subscription", "", 0, 0, 0, "Get Local Date", False, User_Data(idxUser_Data).strName & "@daemon.net", True, False, True)
        Add.db_User_File_Archive("users", "SS Subscriber", "Subscription", "", 0, 0, 0, "Get Local Date", False, "True", True, False, True)
        Add.db_User_File_Archive("users", "Subscriber Fee", "Subscription", "", 0, 0, 0, "Get Local Date", False, strFee, True, False, True)

        Generate_New_Email(strMessage, "Subscriber Notice", "admin@solidsoftware.com", 1, False, "", "", 0, 0, 0, False, "")

        ' Still at the starting week of -1, so this is a first subscription and it gets the
        ' FutureTime(10, 0, 0) delay. A returning subscriber, whose week was advanced by
        ' SS_Fees_Due, gets FutureTime(0, 7, 3) instead.
        If Retrieve_SS_Subscription_Week() = -1 Then
            Add.db_User_QUE(CStr(QUE_ID.SS_Subscription_Countdown), FutureTime(10, 0, 0, False, False), "", "", "")
        Else
            Add.db_User_QUE(CStr(QUE_ID.SS_Subscription_Countdown), FutureTime(0, 7, 3, False, False), "", "", "")
        End If
        ' Queues a QUE_ID.Subscription entry. Remove_SS_Subscription purges entries with this ID
        ' and with the countdown ID.
        Add.db_User_QUE(CStr(QUE_ID.Subscription), FutureTime(20, 7, 3, False, False), "", "", "")


    End Sub

    ''' <summary>
    ''' blnForced_Unsubscribe is True when SS_Fees_Due could not take payment. The default False is
    ''' the voluntary removal requested through Subscription.
    ''' </summary>
    Public Sub Remove_SS_Subscription(Optional ByVal blnForced_Unsubscribe As Boolean = False)

        Dim strMessage As String

        ' Only the email text depends on the flag; purging and record writes are the same for both
        ' kinds of removal.
        If blnForced_Unsubscribe Then
            strMessage = _
            "Dear " & User_Data(idxUser_Data).strName & "," & _
            "\n\nIt has recently come to our attention that you do not have sufficient funding to continue to pay for our services.  We at Solid Solutions" & _
            " are sorry to have to remove you from our subscribers list; however, in the future if you would like to re-subscribe you can contact" & _
            " us at admin@solidsolutions.com.  Please state that you would like to subscribe." & _
            "\n\n                          Thanks, \n                             Warren Hale"
        Else
            strMessage = _
            "Dear " & User_Data(idxUser_Data).strName & "," & _
            "\n\nWe at Solid Solutions are sorry to see you leave our growing network.  In the future if you would like to re-subscribe you can contact" & _
            " us at admin@solidsolutions.com.  Please state that you would like to subscribe." & _
            "\n\n                          Thanks, \n                             Warren Hale"
        End If

        Generate_New_Email(strMessage, "Subscriber Removal", "admin@solidsoftware.com", 20, False, "", "", 0, 0, 0, False, "")

        ' Purges every pending countdown and subscription entry, whatever their optional values,
        ' so no further fee or mailbox check fires for a removed subscriber.
        QCheck.Perge(CStr(QUE_ID.SS_Subscription_Countdown))
        QCheck.Perge(CStr(QUE_ID.Subscription))

        ' Writes the same three values as the offer, but not "Current Week".
        Add.db_User_File_Archive("users", "Subscription Login", "Subscription", "", 0, 0, 0, "Get Local Date", False, "paid user", True, False, True)
        Add.db_User_File_Archive("users", "SS Subscriber", "Subscription", "", 0, 0, 0, "Get Local Date", False, "False", True, False, True)
        Add.db_User_File_Archive("users", "Subscriber Fee", "Subscription", "", 0, 0, 0, "Get Local Date", False, "0", True, False, True)

    End Sub

    Partial Public Class Ques


        '##    List Of all Ques ID's


        Public ID As sctQUE_Identifiers


        '##    EndList Of all ID's


        Public Sub Perge(ByVal ID As String, Optional ByVal strKey As String = "")
            ' The ID is lowercased here and each stored ID is lowercased below, so the ID match
            ' ignores case. strKey is compared as given against either optional value.
            ID = ID.ToLower
            ' Walks the whole queue from its first record, moving the shared idxUser_QUE cursor as
            ' it goes.
            If Nav.db_User_QUE("first", True) Then
                Do
                    If User_QUE(idxUser_QUE).strID.ToLower = ID Then
                        ' An empty strKey deletes every entry with this ID. A non-empty key
                        ' deletes only entries whose first or second optional value equals it.
                        If strKey <> "" Then
                            If User_QUE(idxUser_QUE).strOpt_Value1 = strKey Then
                                Delete.db_User_QUE(idxUser_QUE)
                            ElseIf User_QUE(idxUser_QUE).strOpt_Value2 = strKey Then
                                Delete.db_User_QUE(idxUser_QUE)
                            End If
                        Else
                            Delete.db_User_QUE(idxUser_QUE)
                        End If
                    End If
                Loop While Nav.db_User_QUE("next", True)
            End If
        End Sub
        Private Sub IP_Scanner()

            ' The scan runs only while an "ipscan" task exists. That task's two optional data
            ' fields hold the start and end addresses of the range.
            Dim intTask_Index As Short = Retrieve_Task_Number("ipscan")

            If intTask_Index <> -1 Then

                ' Each name declares a four-element Integer array, one element per octet.
                Dim intIP_Start(3), intCurrent_IP(3), intIP_End(3) As Integer
                Dim intIP_Value_Current As Short
                Dim strIP_Val_Start As String = Task_Manager(intTask_Index).strOptional_Data1
                Dim strIP_Val_End As String = Task_Manager(intTask_Index).strOptional_Data2
                Dim intLast_Value As Short
                Dim intLast_Index, intMin_Index As Integer
                ' Holds 51 slots, but the collection loop stops at 50 matches, so at most 50 are
                ' filled.
                Dim intIP_Value(50) As Long, strIP(50) As String
                Dim strError, strCurrent_IP As String

                Parse_IP_Address(strIP_Val_Start, intIP_Start(0), intIP_Start(1), intIP_Start(2), intIP_Start(3))
                Parse_IP_Address(strIP_Val_End, intIP_End(0), intIP_End(1), intIP_End(2), intIP_End(3)) 'Apply to db_User_Servers search function to find applicable ip's
                If Nav.db_User_Servers("first", True) Then
                    Do
                        ' A server address that does not parse sends its error text to the queue
                        ' and abandons the whole scan at that point.
                        strError = Parse_IP_Address(User_Servers(idxUser_Servers).strWANIP_Address, intCurrent_IP(0), intCurrent_IP(1), intCurrent_IP(2), intCurrent_IP(3))
                        If strError <> "" Then
                            Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), strError, "Error", "")
                            Exit Sub
                        End If
                        'Test for the match
                        If IP_Value(intIP_Start) <= IP_Value(intCurrent_IP) And IP_Value(intCurrent_IP) <= IP_Value(intIP_End) Then
                            intLast_Index += 1
                            strIP(intLast_Index - 1) = User_Servers(idxUser_Servers).strWANIP_Address
                        End If
                    Loop Until intLast_Index = 50 OrElse Nav.db_User_Servers("next", True) = False
                End If

                ' Re-parses each collected address into its IP_Value number, which the ordering
                ' pass below needs.
                Do Until intLast_Value = intLast_Index
                    strError = Parse_IP_Address(strIP(intLast_Value), intCurrent_IP(0), intCurrent_IP(1), intCurrent_IP(2), intCurrent_IP(3))
                    intIP_Value(intLast_Value) = IP_Value(intCurrent_IP)
                    intLast_Value += 1
                Loop

                ' A single match is printed directly as entry 1, with no ordering pass.
                If intLast_Index = 1 Then
                    Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "line", "", "")
                    Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "IP: " & Inflate(1%, 2, True, " "c) & " -----> " & strIP(0), "", "")
                ElseIf intLast_Index > 0 Then
                    Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "line", "", "")
                    intLast_Value = 0
                    ' Selection sort by printing. Each outer pass finds the smallest remaining
                    ' value, prints it, then overwrites it with 256256256256, which is above any
                    ' four-octet IP_Value. For example, values 10000000005 and 10000000002 print
                    ' .2 as entry 1 and .5 as entry 2.
                    Do Until intLast_Value = intLast_Index
                        ' intLast_Value doubles as the inner scan counter, so the outer position
                        ' is saved here and restored after the inner loop.
                        intIP_Value_Current = intLast_Value
                        intLast_Value = 0
                        Dim l_Current As Long = 256256256256
                        Do Until intLast_Value = intLast_Index
                            If intIP_Value(intLast_Value) < l_Current Then
                                l_Current = intIP_Value(intLast_Value)
                                intMin_Index = intLast_Value
                                strCurrent_IP = strIP(intLast_Value)
                            End If
                            intLast_Value += 1
                        Loop
                        intIP_Value(intMin_Index) = 256256256256
                        intLast_Value = intIP_Value_Current
                        ' Printing stops once the queue count is within 20 of the queue array's
                        ' upper bound, and a "Maximum Return IPS Reached." line is sent instead.
                        If intUser_QUE_Records < User_QUE.GetUpperBound(0) - 20 Then
                            Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "IP: " & Inflate(intLast_Value + 1, 2, True, " "c) & " -----> " & strCurrent_IP, "", "")
                        Else
                            Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "Maximum Return IPS Reached.", "Scan", "")
                            Exit Do
                        End If
                        intLast_Value += 1
                    Loop
                End If
                Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "line", "", "")
                ' The completion time printed is the same FutureTime(1, 0, 0, ...) value used to
                ' schedule these lines.
                Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "Scan Completed : " & FutureTime(1, 0, 0, False, False), "", "")
                If intLast_Index >= 50 Then
                    Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "IP Addresses Collected : Max(" & CStr(50) & ")", "", "")
                Else
                    Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "IP Addresses Collected : " & CStr(intLast_Index), "", "")
                End If
                ' The final line is tagged "EXIT", and then the "ipscan" task is ended.
                Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), "Terminating IP Scanner", "EXIT", "")
                End_Proccess("ipscan", -1)
            End If

        End Sub
        Private Function IP_Value(ByVal intOctets() As Integer) As Long
            Return CLng(intOctets(0)) * 1000000000L + CLng(intOctets(1)) * 1000000L + CLng(intOctets(2)) * 1000L + intOctets(3)
        End Function
        ''' <summary>
        ''' Runs one tick per call. The remaining ticks and the path travel in the re-queued entry's
        ''' optional values, so each call carries on the countdown where the last one stopped.
        ''' </summary>
        Private Sub Decrypt_Countdown(ByVal intRemaining_Ticks As Short, ByVal strFile_Path As String)

            Dim t As Short = CShort(Len(strFile_Path))
            Dim blnContinue_Parent, blnBreak_Out, blnFound_Task As Boolean
            Dim strFile_Name As String
            Dim intStep As Short

            ' Scans backwards for the last backslash and takes up to 40 characters after it as the
            ' file name. A path with no backslash leaves blnBreak_Out False, and nothing happens.
            Do Until t = 0 Or blnBreak_Out
                If Mid(strFile_Path, t, 1) = "\" Then
                    strFile_Name = Mid(strFile_Path, t + 1, 40)
                    blnBreak_Out = True
                End If
                t -= 1%
            Loop
            If blnBreak_Out Then
                idxTask_Manager = 0%
                ' Leaves idxTask_Manager on the task named "decrypt " plus the file name. The
                ' lookup, Start_Proccess and End_Proccess build that name the same way, so all
                ' three must stay identical.
                Do Until idxTask_Manager = Task_Manager.GetLength(0) Or blnFound_Task
                    If Task_Manager(idxTask_Manager).strTask_Name = "decrypt " & strFile_Name Then
                        blnFound_Task = True
                        Exit Do
                    End If
                    idxTask_Manager += 1%
                Loop
                If blnFound_Task = False Then
                    ' On the first tick no task exists yet, so one is started and passed the
                    ' remaining ticks and the path.
                    Start_Proccess("decrypt " & strFile_Name, 3%, CStr(intRemaining_Ticks), strFile_Path, True)
                End If
                If intRemaining_Ticks > 0 Then
                    ' Step = CPU usage percent × benchmark / 20. For example, 50% usage with a
                    ' benchmark of 200 gives 0.5 × 200 / 20 = 5 ticks per call.
                    intStep = CShort(Task_Manager(idxTask_Manager).intCPU_Usage / 100 * User_PC(idxUser_PC).intBenchmark / 20)
                    ' Forcing at least 1 keeps the countdown moving and keeps the division for the
                    ' ETA from being by zero.
                    If intStep <= 0 Then intStep = 1%
                    intRemaining_Ticks -= intStep
                    ' The ETA is the number of further calls at the current step. For example, 100
                    ' ticks less a step of 5 leaves 95, and 95 / 5 gives 19.
                    Task_Manager(idxTask_Manager).intETA_In_Minutes = CShort(intRemaining_Ticks / intStep)
                    ' Re-queues this countdown at FutureTime(1, 0, 0, ...) with the new remaining
                    ' count first and the path second.
                    Add.db_User_QUE(CStr(QUE_ID.Private_Encrypt_Count_Down), FutureTime(1, 0, 0, False, False), CStr(intRemaining_Ticks), strFile_Path, "")
                Else
                    ' Once no ticks are left, the task is ended. The file's encryption is cleared
                    ' only if the path is found in the archive of the current host.
                    End_Proccess("decrypt " & strFile_Name, -1)
                    If Search.db_User_File_Archive(strFile_Path, strCurrent_Host_WAN_IP, False) Then
                        User_File_Archive(idxUser_File_Archive).intEncrypted = 0
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), " ", "", "")
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), strFile_Name & " Encryption removed.", "DONE", "")
                        blnContinue_Parent = True
                    End If
                End If

            End If


        End Sub
        ''' <summary>
        ''' Works tick by tick like Decrypt_Countdown, under the task name "subcrypt " plus the file
        ''' name and its own queue ID. On completion it sets an encryption level instead of clearing
        ''' it.
        ''' </summary>
        Private Sub Encrypt_Countdown(ByVal intRemaining_Ticks As Short, ByVal strFile_Path As String)

            Dim t As Short = CShort(Len(strFile_Path))
            Dim blnContinue_Parent, blnBreak_Out, blnFound_Task As Boolean
            Dim intCurrent_Encryption As Integer
            Dim strFile_Name As String
            Dim intStep As Short
            Do Until t = 0 Or blnBreak_Out
                If Mid(strFile_Path, t, 1) = "\" Then
                    strFile_Name = Mid(strFile_Path, t + 1, 40)
                    blnBreak_Out = True
                End If
                t -= 1%
            Loop
            If blnBreak_Out Then
                idxTask_Manager = 0%
                Do Until idxTask_Manager = Task_Manager.GetLength(0) Or blnFound_Task
                    If Task_Manager(idxTask_Manager).strTask_Name = "subcrypt " & strFile_Name Then
                        blnFound_Task = True
                        Exit Do
                    End If
                    idxTask_Manager += 1%
                Loop
                If blnFound_Task = False Then
                    Start_Proccess("subcrypt " & strFile_Name, 3%, CStr(intRemaining_Ticks), strFile_Path, True)
                End If

                If intRemaining_Ticks > 0 Then
                    intStep = CShort(Task_Manager(idxTask_Manager).intCPU_Usage / 100 * User_PC(idxUser_PC).intBenchmark / 20)
                    If intStep <= 0 Then intStep = 1%
                    intRemaining_Ticks -= intStep
                    Task_Manager(idxTask_Manager).intETA_In_Minutes = CShort(intRemaining_Ticks / intStep)
                    Add.db_User_QUE(CStr(QUE_ID.Public_Encrypt_Count_Down), FutureTime(1, 0, 0, False, False), CStr(intRemaining_Ticks), strFile_Path, "")
                Else
                    End_Proccess("subcrypt " & strFile_Name, -1)
                    If Search.db_User_File_Archive(strFile_Path, strCurrent_Host_WAN_IP, False) Then
                        ' The level stored on the file is whatever Authenticate_Program leaves in
                        ' intCurrent_Encryption for the "subcrypt" program.
                        Authenticate_Program("subcrypt", intCurrent_Encryption, 100%, False)
                        User_File_Archive(idxUser_File_Archive).intEncrypted = CShort(intCurrent_Encryption)
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), " ", "", "")
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), strFile_Name & " is finnished being Encrypted.", "DONE", "")
                        blnContinue_Parent = True
                    End If
                End If

            End If


        End Sub
        ''' <summary>
        ''' Works tick by tick like the other countdowns, under the task name "compress " plus the
        ''' file name. The final compression level comes from the "archiver" program.
        ''' </summary>
        Private Sub Compress_Countdown(ByVal intRemaining_Ticks As Short, ByVal strFile_Path As String)

            Dim t As Short = CShort(Len(strFile_Path))
            Dim blnBreak_Out, blnFound_Task, blnContinue_Parent As Boolean
            Dim intCurrent_Compression As Integer
            Dim strFile_Name As String
            Dim intStep As Short
            Do Until t = 0 Or blnBreak_Out
                If Mid(strFile_Path, t, 1) = "\" Then
                    strFile_Name = Mid(strFile_Path, t + 1, 40)
                    blnBreak_Out = True
                End If
                t -= 1%
            Loop
            If blnBreak_Out Then
                idxTask_Manager = 0%
                Do Until idxTask_Manager = Task_Manager.GetLength(0) Or blnFound_Task
                    If Task_Manager(idxTask_Manager).strTask_Name = "compress " & strFile_Name Then
                        blnFound_Task = True
                        Exit Do
                    End If
                    idxTask_Manager += 1%
                Loop
                If blnFound_Task = False Then
                    Start_Proccess("compress " & strFile_Name, 3%, CStr(intRemaining_Ticks), strFile_Path, True)
                End If

                If intRemaining_Ticks > 0 Then
                    intStep = CShort(Task_Manager(idxTask_Manager).intCPU_Usage / 100 * User_PC(idxUser_PC).intBenchmark / 20)
                    If intStep <= 0 Then intStep = 1%
                    intRemaining_Ticks -= intStep
                    Task_Manager(idxTask_Manager).intETA_In_Minutes = CShort(intRemaining_Ticks / intStep)
                    Add.db_User_QUE(CStr(QUE_ID.Compress_Count_Down), FutureTime(1, 0, 0, False, False), CStr(intRemaining_Ticks), strFile_Path, "")
                Else
                    End_Proccess("compress " & strFile_Name, -1)
                    If Search.db_User_File_Archive(strFile_Path, strCurrent_Host_WAN_IP, False) Then
                        ' The compression level written to the file is the value
                        ' Authenticate_Program leaves in intCurrent_Compression.
                        Authenticate_Program("archiver", intCurrent_Compression, 100%, False)
                        User_File_Archive(idxUser_File_Archive).intCompressed = CShort(intCurrent_Compression)
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), " ", "", "")
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), strFile_Name & " Compression complete.", "DONE", "")
                        blnContinue_Parent = True
                    End If
                End If

            End If

        End Sub
        ''' <summary>
        ''' Works tick by tick like the other countdowns, under the task name "decomp " plus the
        ''' file name. On completion it sets the file's compression to 0.
        ''' </summary>
        Private Sub Decompress_Countdown(ByVal intRemaining_Ticks As Short, ByVal strFile_Path As String)

            Dim t As Short = CShort(Len(strFile_Path))
            Dim blnBreak_Out, blnFound_Task, blnContinue_Parent As Boolean
            Dim strFile_Name As String
            Dim intStep As Short

            Do Until t = 0 Or blnBreak_Out
                If Mid(strFile_Path, t, 1) = "\" Then
                    strFile_Name = Mid(strFile_Path, t + 1, 40)
                    blnBreak_Out = True
                End If
                t -= 1%
            Loop
            If blnBreak_Out Then
                idxTask_Manager = 0%
                Do Until idxTask_Manager = Task_Manager.GetLength(0) Or blnFound_Task
                    If Task_Manager(idxTask_Manager).strTask_Name = "decomp " & strFile_Name Then
                        blnFound_Task = True
                        Exit Do
                    End If
                    idxTask_Manager += 1%
                Loop
                If blnFound_Task = False Then
                    Start_Proccess("decomp " & strFile_Name, 3%, CStr(intRemaining_Ticks), strFile_Path, True)
                End If
                If intRemaining_Ticks > 0 Then
                    intStep = CShort(Task_Manager(idxTask_Manager).intCPU_Usage / 100 * User_PC(idxUser_PC).intBenchmark / 20)
                    If intStep <= 0 Then intStep = 1%
                    intRemaining_Ticks -= intStep
                    Task_Manager(idxTask_Manager).intETA_In_Minutes = CShort(intRemaining_Ticks / intStep)
                    Add.db_User_QUE(CStr(QUE_ID.Decompress_Count_Down), FutureTime(1, 0, 0, False, False), CStr(intRemaining_Ticks), strFile_Path, "")
                Else
                    End_Proccess("decomp " & strFile_Name, -1)
                    If Search.db_User_File_Archive(strFile_Path, strCurrent_Host_WAN_IP, False) Then
                        ' Decompression only resets the compression field and leaves encryption
                        ' untouched.
                        User_File_Archive(idxUser_File_Archive).intCompressed = 0
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), " ", "", "")
                        Add.db_User_QUE(CStr(QUE_ID.Error), FutureTime(1, 0, 0, False, False), strFile_Name & " is finnished being Decompressed.", "DONE", "")
                        blnContinue_Parent = True
                    End If
                End If
            End If

        End Sub


        Private Sub SS_Fees_Due()

            ' Builds the fee the same way as Create_SS_Subscription, then halves it. Week 0 gives
            ' "200", so 100 is charged; week 1 gives "300", so 150 is charged.
            Dim intCurrent_Fee As Short = CShort(CStr(Retrieve_SS_Subscription_Week() + 2) & "00")
            ' CShort rounds the halved value, which matters only if the fee text is odd.
            intCurrent_Fee = CShort(intCurrent_Fee / 2)

            ' The subscription continues only when Add.db_User_Finance returns True. In that case
            ' the week goes up by one, which raises the next charge, and the next due date is
            ' queued.
            If Add.db_User_Finance("To", "Solid Software", "47279", intCurrent_Fee, LocalTime("td")) Then
                Add.db_User_File_Archive("users", "Current Week", "Subscription", "", 0, 0, 0, "Get Local Date", False, CStr(Retrieve_SS_Subscription_Week() + 1), True, False, True)
                Add.db_User_QUE(CStr(QUE_ID.SS_Subscription_Countdown), FutureTime(0, 0, 5, False, False), "", "", "")
            Else
                ' Failing to pay is a forced removal, so the email explains the lack of funds.
                Remove_SS_Subscription(True)
            End If

        End Sub
        ''' <summary>
        ''' Reads the player's mailbox on the subscription server and acts on the first message that
        ''' changes the subscription state.
        ''' </summary>
        Private Sub Subscription()
            Dim blnFound, blnSubscribe, blnUnSubscribe As Boolean
            ' Navigation moves the shared archive cursor, so it is saved here and restored when
            ' the method ends.
            Dim intCurrent_Index As Short = idxUser_File_Archive
            ' Walks the archive records for the subscription server's address, with "ipnext"
            ' stepping to the next one.
            If Nav.db_User_File_Archive("20.155.48.10", True) Then
                Do
                    If User_File_Archive(idxUser_File_Archive).strFile_Directory = User_Data(idxUser_Data).strName & "@daemon.net" Then
                        ' A file counts as a request if its name or its data contains the keyword.
                        If HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Name, "subscribe", False) Or HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "subscribe", False) Then
                            blnSubscribe = True
                        End If
                        ' "remove" is treated the same as "unsubscribe".
                        If HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Name, "unsubscribe", False) Or HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "unsubscribe", False) Or _
                            HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Name, "remove", False) Or HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Data, "remove", False) Then
                            blnUnSubscribe = True
                        End If
                    End If
                    ' Every file in the player's mailbox directory is deleted once it is read, before
                    ' the request is acted on (a new subscription sorts the archive), so each request
                    ' is acted on once.
                    If User_File_Archive(idxUser_File_Archive).strFile_Directory = User_Data(idxUser_Data).strName & "@daemon.net" Then Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
                    ' The flags are not reset between files, so they build up as the loop goes.
                    ' When both are set, the unsubscribe branch wins, and each branch acts only if
                    ' the current status differs.
                    If blnSubscribe And blnUnSubscribe = False Then
                        If Retrieve_SS_Subscription_Status() = False Then
                            Create_SS_Subscription()
                            Generate_SS_Programs(True)
                            ' Setting blnFound ends the loop after the first change in status. Any
                            ' later mailbox files stay for a later run.
                            blnFound = True
                        End If
                    ElseIf blnUnSubscribe Then
                        If Retrieve_SS_Subscription_Status() Then
                            Remove_SS_Subscription()
                            blnFound = True
                        End If
                    End If
                Loop Until blnFound OrElse Nav.db_User_File_Archive("ipnext", True) = False
            End If
            ' Puts the archive cursor back where the caller left it, even after deletions and the
            ' records written by Create_SS_Subscription or Remove_SS_Subscription.
            idxUser_File_Archive = intCurrent_Index
        End Sub


    End Class


End Module
