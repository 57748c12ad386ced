Imports System.IO
Imports NorlaLor
Imports Xunit

''' <summary>The records of GD's tables, as text, to compare one table at two moments.</summary>
Public Module Records

    ''' <summary>Every active record of table (e.g. "User_QUE"), each as "field=value|...".</summary>
    Public Function Of_Table(ByVal strTable As String) As List(Of String)
        Dim GD_Type As Type = GetType(GD)
        Dim aryRecords As Array = GD_Type.GetField(strTable).GetValue(Nothing)
        Dim intCount As Integer = GD_Type.GetField("int" & strTable & "_Actual_Records").GetValue(Nothing)
        Dim lstRecords As New List(Of String)
        For idx As Integer = 0 To intCount - 1
            Dim objRecord As Object = aryRecords.GetValue(idx)
            If objRecord.blnActive_Record Then lstRecords.Add(As_Text(objRecord))
        Next
        Return lstRecords
    End Function

    ''' <summary>
    ''' The records read back equal the ones written, record by record. The server writer stores the
    ''' antivirus as its class number: the player's own "PCQ 1.0" (Kernel.vb) comes back as class 0, "PCQ".
    ''' </summary>
    Public Sub Assert_Same(ByVal strTable As String, ByVal lstWritten As List(Of String), ByVal lstRead As List(Of String))
        Assert.Equal(lstWritten.Count, lstRead.Count)
        For idx As Integer = 0 To lstWritten.Count - 1
            Assert.Equal(strTable & ": " & lstWritten(idx).Replace("strAntivirus=PCQ 1.0|", "strAntivirus=PCQ|"), strTable & ": " & lstRead(idx))
        Next
    End Sub

    Private Function As_Text(ByVal objValue As Object) As String
        ' The files write an empty text as a space, so a blank text reads back as "".
        If objValue Is Nothing OrElse (TypeOf objValue Is String AndAlso objValue.Trim() = "") Then Return ""
        If TypeOf objValue Is Array Then
            Return "[" & String.Join(",", DirectCast(objValue, Array).Cast(Of Object).Select(AddressOf As_Text)) & "]"
        End If
        If objValue.GetType().IsPrimitive OrElse TypeOf objValue Is String OrElse TypeOf objValue Is Decimal Then Return objValue.ToString()
        Return String.Join("|", objValue.GetType().GetFields().Select(Function(f) f.Name & "=" & As_Text(f.GetValue(objValue))))
    End Function

End Module

<Collection("Game")>
Public Class DataTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' The shipped data files load with the records they hold: a line each after the header, the
    ''' missions a record line and its text lines, the dialogs a line each under their headings.
    ''' </summary>
    <Fact>
    Public Sub Shipped_Data_Loads_With_Its_Counts()
        Game.Run(Sub()
                     Assert.Equal(New Integer() {69, 35, 32, 13, 10, 12, 121, 123, 21, 16, 14, 8, 30, 29},
                                  New Integer() {intData_People_Records, intData_Computer_Records, intData_Servers_Records,
                                                 intData_Companies_Records, intData_Missions_Records, intData_Ports_Records,
                                                 intData_File_Presets_Records, intData_MCFiles_Records, intData_Hardware_Records,
                                                 intData_Buildings_Records, intData_Virus_Records, intData_Help_Records,
                                                 intData_Passwords_Records, intData_Dialogs_Records})
                 End Sub)
    End Sub

    ''' <summary>
    ''' Each table written by its writer and read back by its reader gives the same records, every
    ''' field: the user tables of the player, the shipped game data.
    ''' </summary>
    <Fact>
    Public Sub Each_Reader_Reads_Back_What_Its_Writer_Wrote()
        Game.Run(Sub()
                     Dim strDatabase As String = strDatabase_DIR
                     strDatabase_DIR = Path.Combine(Path.GetTempPath(), "roundtrip" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
                     Directory.CreateDirectory(strDatabase_DIR)
                     ' A new player has no finance, virus or news records yet, and no queued event with three values.
                     Assert.True(Add.db_User_Finance("Round Trip", "Bank", "555-0100", 250, "4:00 PM 1.20.04"))
                     Assert.True(Add.db_User_Virus("Round Trip", "A test virus", "Annoy", CFG.Antiviruses.AV2, ".exe", 1.5, "56k", "Ready", 1, 2, True, False, True,
                                                   False, True, False, "smart", 30, 2, 60, 30, "1.20.04", "1.21.04", 0.1D, 0.25D, 0.5D, 0.75D, 0.9D, 500, 100))
                     Assert.Equal(100S, User_Virus(idxUser_Virus).intUpgradeCost)
                     Assert.True(Add.db_User_News("Round Trip", "The Daily", "First line.\nSecond line."))
                     Assert.True(Add.db_User_QUE("99", "4:00 PM 1.20.09", "Round Trip", "two", "three"))
                     Try
                         For Each strTable As String In {"User_Data", "User_PC", "User_Finance", "User_Virus", "User_Hardware", "User_Companies",
                                                        "User_QUE", "User_News", "User_Missions", "User_Servers", "User_File_Archive",
                                                        "Data_People", "Data_Computers", "Data_Servers", "Data_File_Presets", "Data_MCFiles",
                                                        "Data_Ports", "Data_Missions", "Data_Companies", "Data_Hardware", "Data_Buildings",
                                                        "Data_Virus", "Data_Help", "Data_Dialogs"}
                             Dim lstBefore As List(Of String) = Records.Of_Table(strTable)
                             Dim idxUser As Short = idxUser_Data, idxPC As Short = idxUser_PC
                             CallByName(Write_DB, "db_" & strTable, CallType.Method)
                             If strTable.StartsWith("Data_") Then
                                 ' The game reads its data once, at start, with the counts at zero.
                                 Dim GD_Type As Type = GetType(GD)
                                 GD_Type.GetField("int" & strTable.Replace("Data_Computers", "Data_Computer") & "_Records").SetValue(Nothing, 0S)
                                 GD_Type.GetField("int" & strTable & "_Actual_Records").SetValue(Nothing, 0S)
                                 If strTable = "Data_Dialogs" Then Array.Clear(Dialog_Totals, 0, Dialog_Totals.Length)
                             End If
                             Assert.True(CallByName(Read_DB, "db_" & strTable, CallType.Method), strTable & " failed to read")
                             idxUser_Data = idxUser : idxUser_PC = idxPC
                             Records.Assert_Same(strTable, lstBefore, Records.Of_Table(strTable))
                         Next
                     Finally
                         For idx As Short = 0 To intUser_QUE_Actual_Records - 1
                             If User_QUE(idx).strOpt_Value1 = "Round Trip" Then Delete.db_User_QUE(idx)
                         Next
                         For idx As Short = 0 To intUser_Finance_Actual_Records - 1
                             If User_Finance(idx).strContactNumber = "555-0100" Then Delete.db_User_Finance(idx)
                         Next
                         For idx As Short = 0 To intUser_Virus_Actual_Records - 1
                             If User_Virus(idx).strName = "Round Trip" Then Delete.db_User_Virus(idx)
                         Next
                         For idx As Short = 0 To intUser_News_Actual_Records - 1
                             If User_News(idx).strTopic = "Round Trip" Then Delete.db_User_News(idx)
                         Next
                         Directory.Delete(strDatabase_DIR, True)
                         strDatabase_DIR = strDatabase
                     End Try
                 End Sub)
    End Sub

End Class
