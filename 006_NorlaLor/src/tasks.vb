''' <summary>
''' Shows each named entry of the shared Task_Manager array as one fixed-width row, and lets the
''' user change the priority of a user-initiated task or end it. Reload_Window applies the skin
''' colours, rebuilds the rows through Download_Tasks and shows the form. Each row ends with the
''' task's array index, and Proccess_ID reads that index back from the selected row for the priority
''' and End Task buttons. Closing is always cancelled, so the same form instance can be reloaded and
''' shown again, and command keys are first passed to Form_Operator.HotKeys.
''' </summary>
Public Class tasks
    Public Sub Reload_Window()
        Me.BackColor = GD.Skins.Forms.Backcolor
        GD.Skins.Apply(Me.lstTasks)
        GD.Skins.Apply(Me.Label1, 0)
        Download_Tasks()
        Me.Show()
    End Sub

    Protected Overrides Function ProcessCmdKey( _
    ByRef msg As System.Windows.Forms.Message, _
    ByVal keyData As System.Windows.Forms.Keys) _
    As Boolean
        ' The function has no Return statement, so it gives back False and the key still goes
        ' through normal processing after HotKeys.
        Form_Operator.HotKeys(keyData)
    End Function
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
    End Sub

    Sub Download_Tasks()
        ' The selection is saved before Clear so the same row can be reselected after the list is
        ' rebuilt.
        Dim lngMem As Short = lstTasks.SelectedIndex
        lstTasks.Items.Clear()
        idxTask_Manager = 0
        Do Until idxTask_Manager = Task_Manager.GetLength(0)
            ' Empty names are skipped, but the counter still advances, so the index at the end of
            ' each row matches the array slot.
            If Task_Manager(idxTask_Manager).strTask_Name <> "" Then
                Dim strInput As String = GD.Inflate.Inflate(idxTask_Manager, 3, False, " "c)
                strInput = strInput + GD.Inflate.Inflate(Task_Manager(idxTask_Manager).strTask_Name, 31, False, " "c)
                ' A priority outside 1 to 5 adds no label, which shifts the later columns left.
                If Task_Manager(idxTask_Manager).intPriority = 1 Then
                    strInput = strInput + GD.Inflate.Inflate("Very Low", 12, False, " "c)
                ElseIf Task_Manager(idxTask_Manager).intPriority = 2 Then
                    strInput = strInput + GD.Inflate.Inflate("Low", 12, False, " "c)
                ElseIf Task_Manager(idxTask_Manager).intPriority = 3 Then
                    strInput = strInput + GD.Inflate.Inflate("Normal", 12, False, " "c)
                ElseIf Task_Manager(idxTask_Manager).intPriority = 4 Then
                    strInput = strInput + GD.Inflate.Inflate("High", 12, False, " "c)
                ElseIf Task_Manager(idxTask_Manager).intPriority = 5 Then
                    strInput = strInput + GD.Inflate.Inflate("Very High", 12, False, " "c)
                End If
                strInput = strInput + GD.Inflate.Inflate(Task_Manager(idxTask_Manager).intCPU_Usage & "%", 4, False, " "c)
                strInput = strInput + GD.Inflate.Inflate(FutureTime(Task_Manager(idxTask_Manager).intETA_In_Minutes, 0, 0, True, False), 9, True, " "c)
                ' Proccess_ID reads the last four characters of the row, so index 7 gives "   7",
                ' which converts to 7.
                strInput = strInput & "          " & idxTask_Manager
                Me.lstTasks.Items.Add(strInput)
            End If
            idxTask_Manager = idxTask_Manager + 1
        Loop
        ' With 0 to 2 rows the height is 46, and each row from 3 to 6 adds 14; for example, 5 rows
        ' give 46 + 14 × 3 = 88. Above 6 rows the height stays at 102, the 6-row value.
        If Me.lstTasks.Items.Count >= 0 And Me.lstTasks.Items.Count <= 2 Then
            Me.Height = 46
        ElseIf Me.lstTasks.Items.Count <= 6 And Me.lstTasks.Items.Count > 2 Then
            Me.Height = 46 + (14 * (Me.lstTasks.Items.Count - 2))
        Else
            Me.Height = 102
        End If
        ' If the list is now shorter, setting the old index can fail; the error is ignored and no
        ' row is selected.
        Try
            Me.lstTasks.SelectedIndex = lngMem
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' When no row is selected, the function returns the default value 0.
    ''' </summary>
    Function Proccess_ID() As Int16
        If Me.lstTasks.SelectedIndex >= 0 Then
            Return Mid(Me.lstTasks.SelectedItem, Len(Me.lstTasks.SelectedItem) - 3, 4)
        End If
    End Function
    Private Sub btnPriority_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriority1.Click
        ' Only user-initiated tasks accept a new priority, and the CPU usages are recalculated
        ' right after it changes.
        If Task_Manager(Proccess_ID).blnUser_Initiated Then Task_Manager(Proccess_ID).intPriority = 1 : Update_Proccess_CPU_Usages()
    End Sub
    Private Sub btnPriority_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriority2.Click
        If Task_Manager(Proccess_ID).blnUser_Initiated Then Task_Manager(Proccess_ID).intPriority = 2 : Update_Proccess_CPU_Usages()
    End Sub
    ''' <summary>
    ''' The Handles clause decides which button runs this code, not the method name: btnPriority3
    ''' sets priority 3.
    ''' </summary>
    Private Sub btnPriority_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriority3.Click
        If Task_Manager(Proccess_ID).blnUser_Initiated Then Task_Manager(Proccess_ID).intPriority = 3 : Update_Proccess_CPU_Usages()
    End Sub
    Private Sub btnPriority_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriority4.Click
        If Task_Manager(Proccess_ID).blnUser_Initiated Then Task_Manager(Proccess_ID).intPriority = 4 : Update_Proccess_CPU_Usages()
    End Sub
    Private Sub btnPriority_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriority5.Click
        If Task_Manager(Proccess_ID).blnUser_Initiated Then Task_Manager(Proccess_ID).intPriority = 5 : Update_Proccess_CPU_Usages()
    End Sub

    Private Sub btnEnd_Task_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd_Task.Click
        Dim boolFound As Boolean
        Dim intLetter As Int16 = 1
        ' By default the lower-case whole name is used, which covers names that contain no space.
        Dim strFinds As String = Task_Manager(Proccess_ID).strTask_Name.ToLower
        If Task_Manager(Proccess_ID).blnUser_Initiated Then
            ' strFinds is the name up to its first space, in lower case, or the whole name (pscan,
            ' ipscan) when it has none.
            Do Until boolFound = True Or intLetter = Len(Task_Manager(Proccess_ID).strTask_Name)
                If Mid(Task_Manager(Proccess_ID).strTask_Name, intLetter, 1) = " " Then
                    strFinds = Mid(Task_Manager(Proccess_ID).strTask_Name, 1, intLetter - 1).ToLower
                    boolFound = True
                End If
                intLetter = intLetter + 1
            Loop
            ' The purge gets the first word of the name and the task's second optional data field,
            ' and then End_Proccess gets the full name and -1.
            QCheck.Perge(strFinds, Task_Manager(Proccess_ID).strOptional_Data2)
            End_Proccess(Task_Manager(Proccess_ID).strTask_Name, -1)
        End If
    End Sub

End Class
