' Walks the splash screen the way a player does. To_Splash logs off and shuts the desktop down to
' reach it, and Back_To_Tester browses to the test profile, boots up and logs in again. Each test
' in SplashTests runs inside Game.Run, starts with To_Splash and ends with Back_To_Tester, so the
' shared fixture is left on the logged-in desktop. In between, the tests create and delete a
' second profile, open Options, Credits and Help, and check the splash layout.
Imports NorlaLor
Imports Xunit

''' <summary>The way from the desktop to the splash and back, as the player goes.</summary>
Friend Module Splash_Visit

    ''' <summary>Logs off and shuts the computer down: the splash shows.</summary>
    Public Function To_Splash(ByVal Game As GameFixture) As Splash
        ' Both icons are clicked on this one desktop form, Log off before Shut down, as the player
        ' would.
        Dim frmDesktop As mypc_desktop = Game.Open_Form(Of mypc_desktop)()
        Click(frmDesktop.picDesktop_Logoff)
        Click(frmDesktop.picDesktop_Shutdown)
        Dim frmSplash As Splash = Game.Open_Form(Of Splash)()
        Assert.NotNull(frmSplash)
        ' Lets pending work run once the splash appears, before the caller clicks on it.
        Game.Pump(200)
        Return frmSplash
    End Function

    ''' <summary>Goes to Tester's profile, boots up and logs in on the desktop.</summary>
    Public Sub Back_To_Tester(ByVal Game As GameFixture, ByVal frmSplash As Splash)
        ' At most one Next click per profile record bounds the search; the assertion after the
        ' loop fails if the test profile never shows.
        For intProfile As Integer = 1 To intUser_Data_Records
            If frmSplash.lblUser_Name.Text = GameFixture.Player_Name Then Exit For
            Click(frmSplash.btnNext)
        Next
        Assert.Equal(GameFixture.Player_Name, frmSplash.lblUser_Name.Text)
        Click(frmSplash.btnBoot_Up)
        Dim frmDesktop As mypc_desktop = Game.Open_Form(Of mypc_desktop)()
        frmDesktop.txtUser_Name.Text = GameFixture.Player_Name
        frmDesktop.txtPassword.Text = GameFixture.Player_Password
        ' No button is pressed after the two boxes are filled: the test expects login to follow
        ' from filling them, and the splash to be closed afterwards.
        Assert.True(blnUser_Logged_In)
        Assert.Equal(GameFixture.Player_Name, User_Data(idxUser_Data).strName)
        Assert.Null(Game.Open_Form(Of Splash)())
    End Sub

End Module

''' <summary>The splash: profiles, Boot Up, New User, Delete User, Options, Credits, Help.</summary>
<Collection("Game")>
Public Class SplashTests

    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    <Fact>
    Public Sub New_User_Adds_A_Profile_That_Back_And_Next_Browse_And_Delete_User_Removes_After_Its_Confirmation()
        Game.Run(Sub()
                     Dim frmSplash As Splash = To_Splash(Game)
                     ' Registered before the click, since the handler has to act on the New User
                     ' form once it shows.
                     Game.When_Shown(Of NewUser)(Sub(frmNewUser)
                                                     frmNewUser.txtUserName.Text = "rival"
                                                     frmNewUser.txtPassword.Text = "pass"
                                                     frmNewUser.chkFreelance.Checked = True
                                                     For intPoint As Integer = 1 To 3
                                                         frmNewUser.I_Increasor.PerformClick()
                                                         frmNewUser.D_Increasor.PerformClick()
                                                     Next
                                                     frmNewUser.btnCreate.PerformClick()
                                                     ' If Create left the form open, Cancel closes it so
                                                     ' the test is not held up by it.
                                                     If frmNewUser.Visible Then frmNewUser.btnCancel.PerformClick()
                                                 End Sub)
                     Click(frmSplash.btnNew_User)
                     ' A new character goes straight to its desktop, logged in.
                     Assert.True(blnUser_Logged_In)
                     Assert.Equal("rival", User_Data(idxUser_Data).strName)
                     frmSplash = To_Splash(Game)
                     ' Two profiles now: the test profile and rival.
                     Assert.Equal(2, intUser_Data_Records)

                     Dim Names As New List(Of String)
                     ' Back, then Next: with two profiles each click should show a different one,
                     ' as the distinct count below checks.
                     For Each btnBrowse As Control In {frmSplash.btnBack, frmSplash.btnNext}
                         Click(btnBrowse)
                         Names.Add(frmSplash.lblUser_Name.Text)
                         ' The info line and picture must describe whichever profile idxUser_Data
                         ' now selects.
                         Assert.StartsWith(User_Data(idxUser_Data).strName & " is currently located in " & User_Data(idxUser_Data).strLocation &
                                           " with " & FormatCurrency(User_Data(idxUser_Data).intCash) & " on hand", frmSplash.lblInfo.Text)
                         Assert.Same(GFX.Photo_People(User_Data(idxUser_Data).intCharacter), frmSplash.picPerson.Image)
                     Next
                     Assert.Equal(2, Names.Distinct().Count())

                     ' Delete User asks first: No keeps the profile.
                     If frmSplash.lblUser_Name.Text <> "rival" Then Click(frmSplash.btnNext)
                     ' Game.Answer sets No for the prompt, so this click only asks; the second
                     ' click, with no No set, is expected to delete rival.
                     Game.Answer(DialogResult.No)
                     Click(frmSplash.btnDelete_User)
                     Assert.Equal("Are you sure you want to delete rival?", Game.Prompts.Last())
                     Assert.Equal(2, intUser_Data_Records)
                     Click(frmSplash.btnDelete_User)
                     Assert.Equal(1, intUser_Data_Records)
                     ' After the deletion the splash shows the one remaining profile, the test
                     ' one.
                     Assert.Equal(GameFixture.Player_Name, frmSplash.lblUser_Name.Text)

                     Back_To_Tester(Game, frmSplash)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Options_Credits_And_Help_Open_From_The_Splash()
        Game.Run(Sub()
                     Dim frmSplash As Splash = To_Splash(Game)

                     Click(frmSplash.btnOptions)
                     ' The Options form must be open after its button is clicked, and closed after
                     ' its exit button.
                     Dim frmOptions As OPTIONS = Game.Open_Form(Of OPTIONS)()
                     Assert.NotNull(frmOptions)
                     Click(frmOptions.btnOptions_Exit)
                     Assert.Null(Game.Open_Form(Of OPTIONS)())
                     ' The splash is looked up again after Options closes rather than reused from
                     ' before.
                     frmSplash = Game.Open_Form(Of Splash)()
                     Game.Pump(200)

                     Click(frmSplash.btnCredits)
                     ' The button shows the Credits panel with its backdrop, and a click on the
                     ' credits label hides it again.
                     Assert.True(frmSplash.Credits.Visible)
                     Assert.Same(GFX.Backdrop_Credits, frmSplash.lblCredits.BackgroundImage)
                     Click(frmSplash.lblCredits)
                     Assert.False(frmSplash.Credits.Visible)
                     Game.Pump(200)

                     ' No browser here: Help shows where its page is.
                     Click(frmSplash.btnHelp)
                     ' The last prompt must end with the help page's path, and that file must
                     ' exist.
                     Assert.EndsWith(strHelp_DIR & "index.htm", Game.Prompts.Last())
                     Assert.True(IO.File.Exists(strHelp_DIR & "index.htm"))

                     Back_To_Tester(Game, frmSplash)
                 End Sub)
    End Sub

    <Fact>
    Public Sub The_Splash_Shown_Again_Keeps_Its_Buttons_Inside_Its_Client_Area()
        Game.Run(Sub()
                     Dim frmSplash As Splash = To_Splash(Game)
                     ' Only direct child controls whose names start with btn are checked, each for
                     ' lying wholly inside the client rectangle.
                     For Each ctlButton As Control In frmSplash.Controls
                         If ctlButton.Name.StartsWith("btn") Then Assert.True(frmSplash.ClientRectangle.Contains(ctlButton.Bounds), ctlButton.Name & " lies outside the splash")
                     Next
                     Back_To_Tester(Game, frmSplash)
                 End Sub)
    End Sub

    ' Exit calls End, which would end the test run: it is left to use by hand.

End Class
