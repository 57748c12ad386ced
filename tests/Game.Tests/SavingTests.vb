Imports System.IO
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>What the player does to leave the desktop for the splash and come back.</summary>
Public Module Player

    ''' <summary>Clicks a control as the player does: its Click handlers run.</summary>
    Public Sub Click(ByVal ctlControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctlControl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Shuts the desktop down (the prompt answered Yes): the game saves and the splash shows.</summary>
    Public Sub Shut_Down(ByVal Game As GameFixture)
        Click(Game.Open_Form(Of mypc_desktop)().picDesktop_Shutdown)
        Game.Pump(200)
        Assert.NotNull(Game.Open_Form(Of Splash)())
    End Sub

    ''' <summary>Boots the player's computer up from the splash and logs in.</summary>
    Public Sub Boot_Up_And_Log_In(ByVal Game As GameFixture)
        Click(Game.Open_Form(Of Splash)().btnBoot_Up)
        Dim frmDesktop As mypc_desktop = Game.Open_Form(Of mypc_desktop)()
        frmDesktop.txtUser_Name.Text = GameFixture.Player_Name
        frmDesktop.txtPassword.Text = GameFixture.Player_Password
        Game.Pump(200)
        Assert.True(blnUser_Logged_In)
    End Sub

    ''' <summary>A key pressed in a form, through its ProcessCmdKey.</summary>
    Public Sub Press(ByVal frmForm As Form, ByVal keyData As Keys)
        frmForm.GetType().GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmForm, {New Message, keyData})
    End Sub

    ''' <summary>Lets the game run until Condition holds (a launch shows its window after Dialog's loader timer).</summary>
    Public Function Wait_For(ByVal Game As GameFixture, ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Until As Date = Now.AddSeconds(10)
        Do Until Condition() OrElse Now > Until
            Game.Pump(50)
        Loop
        Return Condition()
    End Function

End Module

''' <summary>
''' The game's start-up in an application domain of its own: GD's module reads the registry once,
''' when first used.
''' </summary>
Public Class Start_Up
    Inherits MarshalByRefObject

    ''' <summary>blnFirstUse after GD's start-up, and the registry's "Reset" after it.</summary>
    Public Function First_Use() As String
        Return blnFirstUse & " " & Tools.Tools.Return_Reg_Key("Reset")
    End Function

    Public Shared Function Run() As String
        Dim Domain As AppDomain = AppDomain.CreateDomain("Start-up", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Return DirectCast(Domain.CreateInstanceAndUnwrap(GetType(Start_Up).Assembly.FullName, GetType(Start_Up).FullName), Start_Up).First_Use()
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Function
End Class

<Collection("Game")>
Public Class SavingTests
    Private ReadOnly Game As GameFixture

    Private Shared ReadOnly User_Tables As String() = {"User_Finance", "User_Virus", "User_Hardware", "User_Companies", "User_QUE",
                                                      "User_News", "User_Missions", "User_Servers", "User_File_Archive"}

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' Shutting down saves the profile; loading it again (as the next start does) gives the same
    ''' records, and writes the backups.
    ''' </summary>
    <Fact>
    Public Sub Shutdown_Saves_The_Profile_And_Loading_It_Gives_The_Same_Records()
        Game.Run(Sub()
                     Shut_Down(Game)
                     Dim dicSaved As Dictionary(Of String, List(Of String)) = User_Tables.ToDictionary(Function(t) t, AddressOf Records.Of_Table)
                     Dim lstData As List(Of String) = Records.Of_Table("User_Data"), lstPC As List(Of String) = Records.Of_Table("User_PC")
                     Assert.True(File.Exists(strDatabase_DIR & GameFixture.Player_Name & "_QUE.dat"))
                     If File.Exists(strDatabase_Backup_DIR & strUser_QUE_FileName & ".bck") Then File.Delete(strDatabase_Backup_DIR & strUser_QUE_FileName & ".bck")

                     ' Nothing of the profile in memory, as at the next start.
                     Dim idxUser As Short = idxUser_Data
                     Assert.True(Read_DB.db_User_Data() And Read_DB.db_User_PC())
                     idxUser_Data = idxUser
                     strCurrent_Database_Profile_Loaded = ""
                     Perge_User_Databases()
                     Assert.True(Load_Users_Profile(GameFixture.Player_Name))

                     Records.Assert_Same("User_Data", lstData, Records.Of_Table("User_Data"))
                     Records.Assert_Same("User_PC", lstPC, Records.Of_Table("User_PC"))
                     For Each strTable As String In User_Tables
                         Records.Assert_Same(strTable, dicSaved(strTable), Records.Of_Table(strTable))
                     Next
                     Assert.True(Do_Backups_Exist())
                     Boot_Up_And_Log_In(Game)
                 End Sub)
    End Sub

    ''' <summary>
    ''' The reset ResetDatabases schedules ("Reset" = "1"): the next start is a first use, and it
    ''' stores "0" so that only one start resets. (That start's Load_Game then deletes the profiles, after
    ''' its integrity check, which a test can't pass.)
    ''' </summary>
    <Fact>
    Public Sub A_Scheduled_Reset_Makes_The_Next_Start_A_First_Use()
        Dim strRegistry As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "registry")
        Try
            Tools.Tools.Create_Reg_Key("Reset", "1")
            Wait_For_Registry(strRegistry, "1")
            Assert.Equal("True 0", Start_Up.Run())
            Tools.Tools.Create_Reg_Key("Reset", "0")
            Wait_For_Registry(strRegistry, "0")
            Assert.Equal("False 0", Start_Up.Run())
        Finally
            Tools.Tools.Create_Reg_Key("Reset", "0")
        End Try
    End Sub

    ''' <summary>Mono writes the registry to its files a few seconds after a change.</summary>
    Private Shared Sub Wait_For_Registry(ByVal strRegistry As String, ByVal strReset As String)
        Dim Until As Date = Now.AddSeconds(15)
        Do Until Now > Until OrElse Directory.GetFiles(strRegistry, "values.xml", SearchOption.AllDirectories).Any(Function(f) Text.RegularExpressions.Regex.IsMatch(File.ReadAllText(f), "name=""Reset""\s+type=""string"">" & strReset & "<"))
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>
    ''' A profile file that can't be read any more (what User_Database_Loading_Error offers to mend)
    ''' is brought back from the backups the last load wrote.
    ''' </summary>
    <Fact>
    Public Sub A_Damaged_Profile_File_Is_Restored_From_Its_Backup()
        Game.Run(Sub()
                     Write_DB.db_User_Missions()
                     Assert.True(Save_Database_Backups())
                     Dim strMissions As String = strDatabase_DIR & strUser_Missions_FileName
                     Dim strSaved As String = File.ReadAllText(strMissions)
                     Dim lstMissions As List(Of String) = Records.Of_Table("User_Missions")
                     File.WriteAllText(strMissions, File.ReadAllLines(strMissions)(0) & vbCrLf & "damaged" & vbCrLf)
                     Try
                         Assert.False(Read_DB.db_User_Missions())
                         Assert.True(Do_Backups_Exist())
                         Assert.True(Load_Database_Backups())
                         Assert.Equal(strSaved, File.ReadAllText(strMissions))
                         Assert.True(Read_DB.db_User_Missions())
                         Records.Assert_Same("User_Missions", lstMissions, Records.Of_Table("User_Missions"))
                     Finally
                         If File.ReadAllText(strMissions) <> strSaved Then File.WriteAllText(strMissions, strSaved)
                     End Try
                 End Sub)
    End Sub

End Class
