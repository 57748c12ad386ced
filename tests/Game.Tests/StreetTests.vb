' Drives the desktop's logged-out side through the game's own click handlers. Each test logs off,
' presses a button that leads to travel, the newspaper, the duffle bag, the street shops or
' downtown, and checks the shared User_Data, User_PC and User_Hardware records. It then puts back
' the values it changed. Raise, Find and Game_Form use reflection to reach protected event
' methods, nested controls and the forms Form_Operator holds in private static fields. Log_Off
' opens every test and Log_Back_In ends it, except downtown, which logs back in only when the
' logged-out panel is showing again.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' Logged out: the desktop's logged-out panel (Logoff) leads to travel, the newspaper, the duffle
''' bag, The Street and Downtown; each test logs back in at the end.
''' </summary>
<Collection("Game")>
Public Class StreetTests
    ''' <summary>
    ''' The fixture xUnit hands in for the Game collection; Run, Pump, Prompts, Answer, When_Shown
    ''' and Open_Form below all go through it.
    ''' </summary>
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>Raises a control's protected On... event method, as the player's click does.</summary>
    Friend Shared Sub Raise(ByVal Target As Control, ByVal strEvent As String)
        ' Looks the method up on the control's runtime type with NonPublic and Instance flags and
        ' a single EventArgs parameter, then invokes it with EventArgs.Empty, so the control's own
        ' handlers run as for a real click or double-click. A misspelt event name makes GetMethod
        ' return Nothing and the Invoke then throws a NullReferenceException.
        Target.GetType().GetMethod("On" & strEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(Target, {EventArgs.Empty})
    End Sub

    ''' <summary>A control the form keeps Protected, by its name.</summary>
    Friend Shared Function Find(ByVal Owner As Form, ByVal strName As String) As Control
        ' The True argument searches the whole child tree, so a button inside a panel is found;
        ' Single fails the test when no control, or more than one, has that name.
        Return Owner.Controls.Find(strName, True).Single()
    End Function

    ''' <summary>One of the game's forms, which Form_Operator keeps.</summary>
    Friend Shared Function Game_Form(Of T As Form)(ByVal strName As String) As T
        ' The field is Shared, hence the Nothing passed to GetValue; the Object read is converted
        ' to T on return, so a wrong T fails with an invalid cast and a wrong field name with a
        ' null reference.
        Return GetType(Form_Operator).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>
    ''' Clicks the logoff icon and insists the logged-out panel shows before handing back the
    ''' desktop, whose travel, newspaper, duffle bag, street and downtown buttons the tests press
    ''' next.
    ''' </summary>
    Friend Shared Function Log_Off() As mypc_desktop
        Dim frmMYPC_Desktop As mypc_desktop = Game_Form(Of mypc_desktop)("frmMYPC_Desktop")
        Raise(frmMYPC_Desktop.picDesktop_Logoff, "Click")
        Assert.True(frmMYPC_Desktop.Logged_Out_Panel.Visible)
        Return frmMYPC_Desktop
    End Function

    ''' <summary>
    ''' Undoes Log_Off with the panel's own button and checks both the global logged-in flag and the
    ''' hidden panel, so the next test in the collection starts from the normal desktop.
    ''' </summary>
    Friend Shared Sub Log_Back_In()
        Dim frmMYPC_Desktop As mypc_desktop = Game_Form(Of mypc_desktop)("frmMYPC_Desktop")
        Raise(frmMYPC_Desktop.btnLog_Back_In, "Click")
        Assert.True(blnUser_Logged_In)
        Assert.False(frmMYPC_Desktop.Logged_Out_Panel.Visible)
    End Sub

    <Fact>
    Public Sub Travel_Flies_To_Another_City_For_Its_Fare()
        Game.Run(Sub()
                     ' Home location and clock are saved first because the flight moves the
                     ' player, and the game state is shared with the tests that follow.
                     Dim strHome As String = User_Data(idxUser_Data).strLocation
                     Dim intHour As Short = User_Data(idxUser_Data).intTimeHour, strAMPM As String = User_Data(idxUser_Data).strTimeAMPM
                     ' 10 AM keeps the trip inside opening hours; the night test shows 2 AM being
                     ' refused.
                     User_Data(idxUser_Data).intTimeHour = 10 : User_Data(idxUser_Data).strTimeAMPM = "AM"
                     ' Extra balance so the fare can be paid; intBalance is read after the top-up,
                     ' so the comparison below sees only the fare.
                     User_Data(idxUser_Data).intBalance += 1000
                     Dim intBalance As Integer = User_Data(idxUser_Data).intBalance
                     Dim frmDesktop As mypc_desktop = Log_Off()
                     Raise(frmDesktop.btnTravel, "Click")
                     Assert.True(frmDesktop.Travel_Panel.Visible)
                     ' The destination always differs from home: from Boston the LA button is
                     ' pressed, from anywhere else the Boston button.
                     Dim strDestination As String = If(strHome = "Boston", "Los Angeles", "Boston")
                     Raise(If(strHome = "Boston", frmDesktop.btnLA, frmDesktop.btnBoston), "Click")
                     Assert.Equal(strDestination, User_Data(idxUser_Data).strLocation)
                     Assert.True(User_Data(idxUser_Data).intBalance < intBalance, "the fare was not paid")
                     Assert.True(frmDesktop.Flight_Progress_Panel.Visible)
                     ' The flight panel shows for ten seconds, then the logged-out panel is back.
                     Game.Pump(11000)
                     Assert.False(frmDesktop.Flight_Progress_Panel.Visible)
                     Assert.True(frmDesktop.Logged_Out_Panel.Visible)
                     ' Location and clock are put back before logging in again.
                     User_Data(idxUser_Data).strLocation = strHome
                     User_Data(idxUser_Data).intTimeHour = intHour : User_Data(idxUser_Data).strTimeAMPM = strAMPM
                     Log_Back_In()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Travel_Is_Refused_At_Night()
        Game.Run(Sub()
                     Dim intHour As Short = User_Data(idxUser_Data).intTimeHour, strAMPM As String = User_Data(idxUser_Data).strTimeAMPM
                     User_Data(idxUser_Data).intTimeHour = 2 : User_Data(idxUser_Data).strTimeAMPM = "AM"
                     Dim frmDesktop As mypc_desktop = Log_Off()
                     ' Cleared so that Single below sees only the refusal; no prompt, or two,
                     ' would fail it.
                     Game.Prompts.Clear()
                     Raise(frmDesktop.btnTravel, "Click")
                     Assert.False(frmDesktop.Travel_Panel.Visible)
                     Assert.Contains("closed for the night", Game.Prompts.Single())
                     ' The saved clock is restored before logging back in.
                     User_Data(idxUser_Data).intTimeHour = intHour : User_Data(idxUser_Data).strTimeAMPM = strAMPM
                     Log_Back_In()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Newspaper_Lists_The_Local_News_And_Reads_A_Story()
        Game.Run(Sub()
                     ' A delayed story waits in the queue (code 38) until the clock reaches it.
                     Add.db_User_News("Street test headline", User_Data(idxUser_Data).strLocation, "Street test story", 3)
                     ' Four clock ticks, one more than the 3 given to the story, take it out of
                     ' the queue before the paper opens.
                     For intMinute As Integer = 1 To 4
                         Time_Advance()
                     Next
                     Dim frmDesktop As mypc_desktop = Log_Off()
                     Dim strTitle As String = "", strStory As String = ""
                     ' The handler is registered before the button is pressed and does all its
                     ' work, Exit included, while the newspaper is shown; the title and story come
                     ' back through the captured variables and are asserted after the click
                     ' returns.
                     Game.When_Shown(Of newspaper)(Sub(f)
                                                       strTitle = f.lblTitle.Text
                                                       ' FindIndex gives -1 when the headline is not
                                                       ' listed, which leaves no story selected for the
                                                       ' double-click.
                                                       f.lstStories.SelectedIndex = f.lstStories.Items.Cast(Of String).ToList().FindIndex(Function(s) s.Contains("Street test headline"))
                                                       Raise(f.lstStories, "DoubleClick")
                                                       strStory = f.txtStory.Text
                                                       Raise(f.btnExit, "Click")
                                                   End Sub)
                     Raise(frmDesktop.btnNewspaper, "Click")
                     Assert.Equal("News in " & User_Data(idxUser_Data).strLocation, strTitle)
                     Assert.Contains("Street test story", strStory)
                     Assert.True(frmDesktop.Logged_Out_Panel.Visible)
                     Log_Back_In()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Dufflebag_Lists_The_Hardware_Carried_And_Removes_A_Hub()
        Game.Run(Sub()
                     ' A hub bought by another test would stay listed after this one goes.
                     For idx As Short = 0 To CShort(intUser_Hardware_Actual_Records - 1)
                         If User_Hardware(idx).blnActive_Record AndAlso User_Hardware(idx).strName.StartsWith("Phreakbox") Then Delete.db_User_Hardware(idx)
                     Next
                     ' Both adds are asserted, so a refused add stops the test here instead of at
                     ' a missing list entry.
                     Assert.True(Add.db_User_Hardware("Phreakbox 3 Port Hub", False, 0, 0, 0, 2))
                     Assert.True(Add.db_User_Hardware("Viper 9mm", False, 15, 2, 1, 2))
                     ' Three ports to match the hub just added, so its removal can be seen taking
                     ' them back to 0.
                     User_Data(idxUser_Data).intPhreakboxPorts = 3
                     Dim frmDesktop As mypc_desktop = Log_Off()
                     Raise(frmDesktop.btnDuffle_Bag, "Click")
                     Dim frmBag As dufflebag = Game.Open_Form(Of dufflebag)()
                     Assert.NotNull(frmBag)
                     ' A function rather than a stored list, so each call reads the list box as it
                     ' stands after the latest removal.
                     Dim Items = Function() frmBag.lstHardware.Items.Cast(Of String).ToList()
                     ' The notebook is carried in the bag.
                     Assert.Contains(Items(), Function(s) s.StartsWith(User_PC(idxUser_PC).strNotebook_Model))
                     Assert.StartsWith("Duffle Bag Room : ", frmBag.lblDufflebag_Room.Text)
                     ' Remove Item on the hub, answered Yes: only the hub goes, and its ports with it.
                     frmBag.lstHardware.SelectedIndex = Items().FindIndex(Function(s) s.StartsWith("Phreakbox"))
                     ' The Yes is queued before the click so the confirmation Remove Item asks for
                     ' is answered without a real dialog.
                     Game.Answer(DialogResult.Yes)
                     frmBag.btnRemove_Item.PerformClick()
                     Assert.DoesNotContain(Items(), Function(s) s.StartsWith("Phreakbox"))
                     Assert.Contains(Items(), Function(s) s.StartsWith(User_PC(idxUser_PC).strNotebook_Model))
                     Assert.Contains(Items(), Function(s) s.StartsWith("Viper 9mm"))
                     Assert.Equal(0, CInt(User_Data(idxUser_Data).intPhreakboxPorts))
                     ' The weapon is removed as well so later tests don't find it in the bag; no
                     ' answer is queued and the result is not checked.
                     frmBag.lstHardware.SelectedIndex = Items().FindIndex(Function(s) s.StartsWith("Viper 9mm"))
                     frmBag.btnRemove_Item.PerformClick()
                     Raise(frmBag.btnExit, "Click")
                     Assert.False(frmBag.Visible)
                     Log_Back_In()
                 End Sub)
    End Sub

    <Fact>
    Public Sub The_Street_Sells_A_Computer_And_Hardware()
        Game.Run(Sub()
                     Dim intCash As Integer = User_Data(idxUser_Data).intCash
                     Dim strNotebook As String = User_PC(idxUser_PC).strNotebook_Model
                     ' 30000 in cash so the first computer and the first hardware item can both be
                     ' afforded; the original cash is restored near the end.
                     User_Data(idxUser_Data).intCash = 30000
                     Dim frmDesktop As mypc_desktop = Log_Off()
                     Raise(frmDesktop.btnThe_Streets, "Click")
                     Dim frmStreet As the_street = Game.Open_Form(Of the_street)()
                     Assert.NotNull(frmStreet)
                     Assert.False(frmDesktop.Visible)
                     ' A computer dealer's stock, then one of his computers bought.
                     Assert.True(frmStreet.lstComputers.Items.Count > 0)
                     frmStreet.lstComputers.SelectedIndex = 0
                     Raise(frmStreet.lstComputers, "DoubleClick")
                     Assert.True(frmStreet.Panel_View_Items.Visible)
                     Raise(frmStreet.picItem1, "Click")
                     ' Name and price are read from Data_Computers at idxData_Computers once
                     ' picItem1 has been clicked.
                     Dim strComputer As String = Data_Computers(idxData_Computers).strName
                     ' A notebook as good as the one owned is bought as well.
                     User_PC(idxUser_PC).intBenchmark = Data_Computers(idxData_Computers).intRating
                     Raise(Find(frmStreet, "btnPurchase"), "Click")
                     ' Checked only when the first computer differs from the owned notebook; then
                     ' the model changes and cash falls by its price, so a 12000 computer leaves
                     ' 18000.
                     If strComputer <> strNotebook Then
                         Assert.Equal(strComputer, User_PC(idxUser_PC).strNotebook_Model)
                         Assert.Equal(30000 - Data_Computers(idxData_Computers).intPrice, User_Data(idxUser_Data).intCash)
                     End If
                     ' A hardware dealer's item bought with the cash on hand.
                     User_Data(idxUser_Data).intCash = 30000
                     Dim intStrength As Short = User_Data(idxUser_Data).intStrength, intIntel As Short = User_Data(idxUser_Data).intIntel, intDex As Short = User_Data(idxUser_Data).intDex, intSpace As Short = User_Data(idxUser_Data).intDuffleBagSpace
                     ' Strength, intelligence and dexterity at 5 and a bag space of 1000 are set
                     ' for this purchase and restored from the saved values right after it.
                     User_Data(idxUser_Data).intStrength = 5 : User_Data(idxUser_Data).intIntel = 5 : User_Data(idxUser_Data).intDex = 5 : User_Data(idxUser_Data).intDuffleBagSpace = 1000
                     frmStreet.lstHardware.SelectedIndex = 0
                     Raise(frmStreet.lstHardware, "DoubleClick")
                     Raise(frmStreet.picItem1, "Click")
                     Dim strItem As String = Data_Hardware(idxData_Hardware).strName
                     Raise(Find(frmStreet, "btnPurchase"), "Click")
                     ' An item already owned gets a "You already own" hint instead of a sale, and
                     ' then nothing more is checked.
                     If Not frmStreet.lblHint.Text.StartsWith("You already own") Then
                         Assert.StartsWith(strItem & " purchased for", frmStreet.lblHint.Text)
                         Assert.Equal(30000 - Data_Hardware(idxData_Hardware).intPrice, User_Data(idxUser_Data).intCash)
                     End If
                     User_Data(idxUser_Data).intStrength = intStrength : User_Data(idxUser_Data).intIntel = intIntel : User_Data(idxUser_Data).intDex = intDex : User_Data(idxUser_Data).intDuffleBagSpace = intSpace
                     ' The shop is left first, then the street is exited, after which the street
                     ' form must be hidden and the desktop visible again.
                     Raise(frmStreet.btnLeave_Shop, "Click")
                     Raise(frmStreet.btnEXIT, "Click")
                     Assert.False(frmStreet.Visible)
                     Assert.True(frmDesktop.Visible)
                     User_Data(idxUser_Data).intCash = intCash
                     Log_Back_In()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Downtown_Infiltrates_A_Building_And_Runs_Away()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Log_Off()
                     Raise(frmDesktop.btnDowntown, "Click")
                     Dim frmDowntown As downtown = Game.Open_Form(Of downtown)()
                     Assert.NotNull(frmDowntown)
                     Assert.True(frmDowntown.lstBuildings.Items.Count > 0)
                     ' The form opens on the building at idxData_Buildings.
                     Assert.Equal(Data_Buildings(idxData_Buildings).strName, frmDowntown.txtBuildingName.Text)
                     ' The first profile already counts the people in at this hour.
                     Dim Shares As Object() = GetType(downtown).GetField("decPopulationShifts", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmDowntown)
                     ' Turns the 12-hour clock into an index by adding 12 when PM differs from the
                     ' hour being 12: 3 PM gives 15, 12 PM gives 12, 1 AM gives 1.
                     Dim intHour As Integer = User_Data(idxUser_Data).intTimeHour + If((User_Data(idxUser_Data).strTimeAMPM = "PM") <> (User_Data(idxUser_Data).intTimeHour = 12), 12, 0)
                     ' CInt rounds halves to even, so 250 employees at a 0.25 share is 62.5 and
                     ' shows as 62.
                     Dim intEmployees As Integer = CInt(Data_Buildings(idxData_Buildings).intEmployees * Shares(intHour))
                     ' A building with nobody in at the current hour fails here.
                     Assert.True(intEmployees > 0)
                     Assert.Equal(CStr(intEmployees), frmDowntown.txtBuildingActiveEmployees.Text)
                     ' At noon the day's share counts, not the night's.
                     Dim intTimeHour As Integer = User_Data(idxUser_Data).intTimeHour, strTimeAMPM As String = User_Data(idxUser_Data).strTimeAMPM
                     User_Data(idxUser_Data).intTimeHour = 12 : User_Data(idxUser_Data).strTimeAMPM = "PM"
                     ' The profile is reloaded with the clock at 12 PM, so the count uses index
                     ' 12.
                     frmDowntown.Download_Building_Profile()
                     Assert.Equal(CStr(CInt(Data_Buildings(idxData_Buildings).intEmployees * Shares(12))), frmDowntown.txtBuildingActiveEmployees.Text)
                     ' The saved clock is put back before the infiltration.
                     User_Data(idxUser_Data).intTimeHour = intTimeHour : User_Data(idxUser_Data).strTimeAMPM = strTimeAMPM
                     ' The alert is cleared so the infiltration starts unnoticed.
                     blnSecurity_Alerted = False
                     frmDowntown.btnInfiltrate.PerformClick()
                     Assert.True(blnBuilding_Infiltrated)
                     Assert.True(frmDowntown.pnlInfiltrated.Visible)
                     ' Not yet located, the suspect leaves by the front door unseen.
                     blnSecurity_Alerted = False : blnSuspect_Located = False
                     ' Exiting ends the infiltration, closes downtown and returns to the desktop.
                     frmDowntown.btnExit1.PerformClick()
                     Assert.False(blnBuilding_Infiltrated)
                     Assert.False(frmDowntown.Visible)
                     Assert.True(frmDesktop.Visible)
                     ' The desktop may come back with or without the logged-out panel, so the test
                     ' logs in only when the panel shows.
                     If frmDesktop.Logged_Out_Panel.Visible Then Log_Back_In()
                 End Sub)
    End Sub

End Class
