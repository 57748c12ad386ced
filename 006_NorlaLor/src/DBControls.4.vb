' Adds rows to two in-memory tables held in GD, user missions and user news, as methods of
' Add_Record. Each add asks RowSalvager for a free row index. If none is free it restores the
' previous index, shows a prompt and returns False. Otherwise it raises the record counters, marks
' the row active and owned by the current user (GD.idxUser_Data), then fills the fields; an
' exception while filling hands the row to the matching GD.Delete method. News with a positive
' delay is not written here but queued through GD.Add.db_User_QUE.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module DBControls
    Partial Class Add_Record

        ''' <summary>
        ''' The three MCFile arrays are read at indexes 0 to 19, so each needs at least 20 elements
        ''' from index 0; element i goes to slot number i+1. A shorter array throws inside the Try
        ''' and ends in the rollback. With Option Strict Off, each element is converted to its
        ''' field's type at run time. The result is True only when every field was written; every
        ''' early exit leaves the Boolean default, False.
        ''' </summary>
        Public Function db_User_Missions(ByVal blnGame_Mission As Boolean, ByVal intMission_Level As Short, ByVal strFunded_By As String, ByVal strAgent_Contact As String, ByVal strTarget_Company As String, ByVal strTarget_Server_WANIP As String, ByVal intFunder_Trust_Earned As Short, ByVal intTarget_Trust_Lost As Short, ByVal intTarget_Market_Loss As Short, ByVal strMission_Title As String, ByVal intMission_Payment As Short, ByVal intMission_Deadline As Short, ByVal intMin_Funder_Trust As Short, ByVal blnWhen_Server_Destroyed As Boolean, ByVal blnWhen_Server_Taken_Offline As Boolean, ByVal blnWhen_MCFiles_Dealt As Boolean, ByVal strContinued_Mission As String, ByVal strRetaliation_Mission As String, ByVal strBriefing As String, ByVal strBroadcast_Successfull As String, ByVal strBroadcast_Failure As String, ByVal strEmail_Successfull As String, ByVal strEmail_Failure As String, ByVal MCFile_Tags As System.Array, ByVal MCFile_Insertions As System.Array, ByVal MCFile_Removals As System.Array) As Boolean

            Dim idxRow As Integer

            ' GD.idxUser_Missions is shared state, so its old value is kept here and restored if
            ' RowSalvager reports -1. That way a failed add does not leave -1 behind for other
            ' code that reads the index.
            idxRow = GD.idxUser_Missions
            GD.idxUser_Missions = RowSalvager("User_Missions")

            ' A result of -1 means the table has no reusable slot. In that case nothing is written
            ' and no counter changes.
            If GD.idxUser_Missions = -1 Then
                GD.idxUser_Missions = CShort(idxRow)
                Form_Operator.Message_Prompt("There are no available record slots in " & DBAdapter.strUser_Missions_FileName, False, 1, False, True)
                Exit Function
            End If

            Try
                ' The counter is raised before any field is written, so the rollback in the Catch
                ' runs against an already counted row. At 32767 the addition gives 32768, CShort
                ' throws OverflowException, and that also goes to the Catch.
                GD.intUser_Missions_Records = CShort(GD.intUser_Missions_Records + 1)
                ' The actual-record count is capped at the array's first-dimension length. For
                ' example, with 100 rows it stops at 100 even if intUser_Missions_Records keeps
                ' climbing.
                If GD.intUser_Missions_Actual_Records < GD.User_Missions.GetLength(0) Then
                    GD.intUser_Missions_Actual_Records = CShort(GD.intUser_Missions_Actual_Records + 1)
                End If

                GD.User_Missions(GD.idxUser_Missions).blnActive_Record = True
                ' The owner is the name in the current user's User_Data row, so GD.idxUser_Data
                ' must already point at a valid row.
                GD.User_Missions(GD.idxUser_Missions).strOwner = GD.User_Data(GD.idxUser_Data).strName

                With GD.User_Missions(GD.idxUser_Missions)
                    .blnGame_Mission = blnGame_Mission
                    ' A new mission always starts as not taken, whatever the caller intends.
                    .blnTaken_Mission = False
                    .strFunded_By = strFunded_By
                    .strAgent_Contact = strAgent_Contact
                    .strTarget_Company = strTarget_Company
                    .strTarget_Server_WANIP = strTarget_Server_WANIP
                    .intFunder_Trust_Earned = intFunder_Trust_Earned
                    .intTarget_Trust_Lost = intTarget_Trust_Lost
                    .intTarget_Market_Loss = intTarget_Market_Loss
                    .strMission_Title = strMission_Title
                    .intMission_Level = intMission_Level
                    .intMission_Payment = intMission_Payment
                    .intMission_Deadline = intMission_Deadline
                    .intMin_Funder_Trust = intMin_Funder_Trust
                    .blnWhen_Server_Destroyed = blnWhen_Server_Destroyed
                    .blnWhen_Server_Taken_Offline = blnWhen_Server_Taken_Offline
                    .blnWhen_MCFiles_Dealt = blnWhen_MCFiles_Dealt
                    .strContinued_Mission = strContinued_Mission
                    .strRetaliation_Mission = strRetaliation_Mission
                    .strBriefing = strBriefing
                    .strBroadcast_Successfull = strBroadcast_Successfull
                    .strBroadcast_Failure = strBroadcast_Failure
                    .strEMail_Successfull = strEmail_Successfull
                    .strEMail_Failure = strEmail_Failure
                    ' Each of the 20 MCFile slots takes its tag, insertion and removal from the
                    ' same array position. For example, slot 3 reads index 2 of all three arrays.
                    .MCFiles.Tag1 = MCFile_Tags(0)
                    .MCFiles.Insertion1 = MCFile_Insertions(0)
                    .MCFiles.Removal1 = MCFile_Removals(0)
                    .MCFiles.Tag2 = MCFile_Tags(1)
                    .MCFiles.Insertion2 = MCFile_Insertions(1)
                    .MCFiles.Removal2 = MCFile_Removals(1)
                    .MCFiles.Tag3 = MCFile_Tags(2)
                    .MCFiles.Insertion3 = MCFile_Insertions(2)
                    .MCFiles.Removal3 = MCFile_Removals(2)
                    .MCFiles.Tag4 = MCFile_Tags(3)
                    .MCFiles.Insertion4 = MCFile_Insertions(3)
                    .MCFiles.Removal4 = MCFile_Removals(3)
                    .MCFiles.Tag5 = MCFile_Tags(4)
                    .MCFiles.Insertion5 = MCFile_Insertions(4)
                    .MCFiles.Removal5 = MCFile_Removals(4)
                    .MCFiles.Tag6 = MCFile_Tags(5)
                    .MCFiles.Insertion6 = MCFile_Insertions(5)
                    .MCFiles.Removal6 = MCFile_Removals(5)
                    .MCFiles.Tag7 = MCFile_Tags(6)
                    .MCFiles.Insertion7 = MCFile_Insertions(6)
                    .MCFiles.Removal7 = MCFile_Removals(6)
                    .MCFiles.Tag8 = MCFile_Tags(7)
                    .MCFiles.Insertion8 = MCFile_Insertions(7)
                    .MCFiles.Removal8 = MCFile_Removals(7)
                    .MCFiles.Tag9 = MCFile_Tags(8)
                    .MCFiles.Insertion9 = MCFile_Insertions(8)
                    .MCFiles.Removal9 = MCFile_Removals(8)
                    .MCFiles.Tag10 = MCFile_Tags(9)
                    .MCFiles.Insertion10 = MCFile_Insertions(9)
                    .MCFiles.Removal10 = MCFile_Removals(9)
                    .MCFiles.Tag11 = MCFile_Tags(10)
                    .MCFiles.Insertion11 = MCFile_Insertions(10)
                    .MCFiles.Removal11 = MCFile_Removals(10)
                    .MCFiles.Tag12 = MCFile_Tags(11)
                    .MCFiles.Insertion12 = MCFile_Insertions(11)
                    .MCFiles.Removal12 = MCFile_Removals(11)
                    .MCFiles.Tag13 = MCFile_Tags(12)
                    .MCFiles.Insertion13 = MCFile_Insertions(12)
                    .MCFiles.Removal13 = MCFile_Removals(12)
                    .MCFiles.Tag14 = MCFile_Tags(13)
                    .MCFiles.Insertion14 = MCFile_Insertions(13)
                    .MCFiles.Removal14 = MCFile_Removals(13)
                    .MCFiles.Tag15 = MCFile_Tags(14)
                    .MCFiles.Insertion15 = MCFile_Insertions(14)
                    .MCFiles.Removal15 = MCFile_Removals(14)
                    .MCFiles.Tag16 = MCFile_Tags(15)
                    .MCFiles.Insertion16 = MCFile_Insertions(15)
                    .MCFiles.Removal16 = MCFile_Removals(15)
                    .MCFiles.Tag17 = MCFile_Tags(16)
                    .MCFiles.Insertion17 = MCFile_Insertions(16)
                    .MCFiles.Removal17 = MCFile_Removals(16)
                    .MCFiles.Tag18 = MCFile_Tags(17)
                    .MCFiles.Insertion18 = MCFile_Insertions(17)
                    .MCFiles.Removal18 = MCFile_Removals(17)
                    .MCFiles.Tag19 = MCFile_Tags(18)
                    .MCFiles.Insertion19 = MCFile_Insertions(18)
                    .MCFiles.Removal19 = MCFile_Removals(18)
                    .MCFiles.Tag20 = MCFile_Tags(19)
                    .MCFiles.Insertion20 = MCFile_Insertions(19)
                    .MCFiles.Removal20 = MCFile_Removals(19)
                End With

            Catch
                ' Rollback: the half-written row is deleted, which lowers the counter, so a
                ' failed add returns False.
                GD.Delete.db_User_Missions(GD.idxUser_Missions)
                Exit Function
            End Try

            ' This is reached only after all fields, including all 20 MCFile slots, were assigned
            ' without an exception.
            db_User_Missions = True

        End Function

        ''' <summary>
        ''' A positive intTime_Delay_in_Minutes defers the news to the queue. Zero, which is the
        ''' default, or a negative value writes the row immediately.
        ''' </summary>
        Public Function db_User_News(ByVal strTopic As String, ByVal strNewspaper As String, ByVal strContent As String, Optional ByVal intTime_Delay_in_Minutes As Short = 0) As Boolean

            Dim idxRow As Integer

            If intTime_Delay_in_Minutes > 0 Then
                ' Topic and newspaper are joined with "~>" into one queue field, for example
                ' "Markets" and "Daily" become "Markets~>Daily". The content goes in the next
                ' field, and the delay is passed as FutureTime's first argument. This function
                ' returns whatever db_User_QUE returns, and no User_News row or counter is
                ' touched.
                db_User_News = GD.Add.db_User_QUE(CStr(38), Kernel.FutureTime(intTime_Delay_in_Minutes, 0, 0, False, False), strTopic & "~>" & strNewspaper, strContent, "")
                Exit Function
            End If

            ' The same save-and-restore of the shared index as in db_User_Missions keeps
            ' GD.idxUser_News from being left at -1 when the table is full.
            idxRow = GD.idxUser_News
            GD.idxUser_News = RowSalvager("User_News")

            If GD.idxUser_News = -1 Then
                GD.idxUser_News = CShort(idxRow)
                Form_Operator.Message_Prompt("There are no available record slots in " & DBAdapter.strUser_News_FileName, False, 1, False, True)
                Exit Function
            End If

            Try
                ' The counter is raised before writing, as for missions, so an overflow past 32767
                ' or any later exception is handled by the Catch.
                GD.intUser_News_Records = CShort(GD.intUser_News_Records + 1)
                If GD.intUser_News_Actual_Records < GD.User_News.GetLength(0) Then
                    GD.intUser_News_Actual_Records = CShort(GD.intUser_News_Actual_Records + 1)
                End If

                GD.User_News(GD.idxUser_News).blnActive_Record = True
                ' The owner again comes from the current user's row, so GD.idxUser_Data must be
                ' valid at call time.
                GD.User_News(GD.idxUser_News).strOwner = GD.User_Data(GD.idxUser_Data).strName

                With GD.User_News(GD.idxUser_News)
                    .strTopic = strTopic
                    ' The date is not supplied by the caller. It is stamped from LocalTime("d") at
                    ' the moment the row is written.
                    .strDate = LocalTime("d")
                    .strNewspaper = strNewspaper
                    .strContent = strContent
                End With

            Catch
                ' Rollback: the partial row is deleted, which lowers the counter, so a failed add
                ' returns False.
                GD.Delete.db_User_News(GD.idxUser_News)
                Exit Function
            End Try

            ' True means the row is active, owned and fully filled. Both the no-slot path and the
            ' rollback path leave the result False.
            db_User_News = True

        End Function

    End Class
End Module
