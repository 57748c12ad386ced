''' <summary>
''' Builds a table of mission levels when an instance is created and supplies randomly picked
''' subject lines for mission-result emails. The Run_Setup field initializer calls
''' Setup_Mission_Levels during construction, so Levels is populated before any caller can read it.
''' Each level pairs a display name with one or two task numbers matching the IDS members and a
''' Market_Loss figure. The two subject functions do not touch the table and create a new random
''' generator on every call.
''' </summary>
Friend Class Missions_Configurations

#Region "Public Variables"

    ''' <summary>
    ''' Upper bound 20 gives 21 elements, but only indices 1 to 20 are filled, so index 0 keeps a
    ''' Nothing name and zero values.
    ''' </summary>
    Public Levels(20) As sctMission_Levels

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' Levels must stay declared above this field, because field initializers run in declaration
    ''' order and the array has to exist before the setup call writes into it.
    ''' </summary>
    Private Run_Setup As Boolean = Setup_Mission_Levels()

#End Region

#Region "Subs & Functions"

    ''' <summary>
    ''' Members count up from 1, so Retrieve_File is 11; Setup_Mission_Levels stores these numbers
    ''' as plain Shorts in Type1 and Type2.
    ''' </summary>
    Public Enum IDS As Integer

        Delete_File = 1
        Delete_Files
        Steal_File
        Steal_Files
        Modify_File
        Modify_Files
        Replace_File
        Replace_Files
        Destroy_Server
        Take_Offline
        Retrieve_File

    End Enum

    ''' <summary>
    ''' Type2 stays 0 on every level that sets only Type1.
    ''' </summary>
    Public Structure sctMission_Levels

        Dim Name As String
        Dim Market_Loss As Short
        Dim Type1 As Short
        Dim Type2 As Short

    End Structure

    Public Function Mission_Completed_Email_Subject() As String

        Dim X As Short
        Dim Random_Number As New Tools.Tools.Generators.RandomNumber

        ' Each If returns on its own value; anything Generate gives other than 0 to 4 falls
        ' through to the final subject.
        X = Random_Number.Generate(0, 5, 0)
        If X = 0 Then Return "Mission Completed"
        If X = 1 Then Return "Mission Successfull"
        If X = 2 Then Return "A Job Well Done"
        If X = 3 Then Return "Excellent Work"
        If X = 4 Then Return "Great Job"

        Return "Mission Done"

    End Function

    Public Function Mission_Failed_Email_Subject() As String

        Dim X As Short
        Dim Random_Number As New Tools.Tools.Generators.RandomNumber

        ' Same selection as the completed subjects, with the final Return catching any value
        ' outside 0 to 4.
        X = Random_Number.Generate(0, 5, 0)
        If X = 0 Then Return "Mission Unsuccessfull"
        If X = 1 Then Return "Mission Uncompleted"
        If X = 2 Then Return "Failed to Complete"
        If X = 3 Then Return "Failed Mission"
        If X = 4 Then Return "Uncompleted Mission"

        Return "Unsuccessfull Mission"

    End Function

    Private Function Setup_Mission_Levels() As Boolean

        ' Worked example: level 3 pairs Type1 1 (Delete_File) with Type2 3 (Steal_File), and level
        ' 18 pairs 10 (Take_Offline) with 9 (Destroy_Server).
        Levels(1).Name = "DESTORY FILE"
        Levels(1).Type1 = 1
        Levels(1).Market_Loss = 3
        Levels(2).Name = "STEAL FILE"
        Levels(2).Type1 = 3
        Levels(2).Market_Loss = 4
        Levels(3).Name = "STEAL AND DESTORY FILE"
        Levels(3).Type1 = 1
        Levels(3).Type2 = 3
        Levels(3).Market_Loss = 4
        Levels(4).Name = "REPLACE FILE"
        Levels(4).Type1 = 7
        Levels(4).Market_Loss = 5
        Levels(5).Name = "MODIFY SMALL FILE"
        Levels(5).Type1 = 5
        Levels(5).Market_Loss = 6
        Levels(6).Name = "MODIFY SMALL FILE & STEAL"
        Levels(6).Type1 = 5
        Levels(6).Type2 = 3
        Levels(6).Market_Loss = 7
        Levels(7).Name = "DESTORY FILE[S]"
        Levels(7).Type1 = 2
        Levels(7).Market_Loss = 8
        Levels(8).Name = "STEAL FILE[S]"
        Levels(8).Type1 = 4
        Levels(8).Market_Loss = 8
        Levels(9).Name = "STEAL AND DESTORY FILE[S]"
        Levels(9).Type1 = 2
        Levels(9).Type2 = 4
        Levels(9).Market_Loss = 9
        Levels(10).Name = "REPLACE FILE[S]"
        Levels(10).Type1 = 8
        Levels(10).Market_Loss = 10
        Levels(11).Name = "MODIFY SMALL FILE[S]"
        Levels(11).Type1 = 6
        Levels(11).Market_Loss = 11
        Levels(12).Name = "MODIFY SMALL FILE[S] & STEAL"
        Levels(12).Type1 = 6
        Levels(12).Type2 = 4
        Levels(12).Market_Loss = 12
        Levels(13).Name = "MODIFY LARGE FILE"
        Levels(13).Type1 = 5
        Levels(13).Market_Loss = 13
        Levels(14).Name = "MODIFY LARGE FILE & STEAL"
        Levels(14).Type1 = 5
        Levels(14).Type2 = 3
        Levels(14).Market_Loss = 14
        Levels(15).Name = "MODIFY LARGE FILE[S]"
        Levels(15).Type1 = 6
        Levels(15).Market_Loss = 16
        Levels(16).Name = "MODIFY LARGE FILE[S] & STEAL"
        Levels(16).Type1 = 6
        Levels(16).Type2 = 4
        Levels(16).Market_Loss = 18
        Levels(17).Name = "TAKE SERVER OFFLINE"
        Levels(17).Type1 = 10
        Levels(17).Market_Loss = 20
        Levels(18).Name = "TAKE SERVER OFFLINE OR DESTORY"
        Levels(18).Type1 = 10
        Levels(18).Type2 = 9
        Levels(18).Market_Loss = 22
        Levels(19).Name = "DESTROY SERVER"
        Levels(19).Type1 = 9
        Levels(19).Market_Loss = 25
        ' Market_Loss never decreases from level 1's 3 up to level 19's 25; level 20 drops back to
        ' 6.
        Levels(20).Name = "RETRIEVE STOLEN FILES"
        Levels(20).Type1 = 11
        Levels(20).Market_Loss = 6

    End Function

#End Region

End Class
