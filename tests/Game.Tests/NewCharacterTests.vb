' Drives a new character from the splash's New User button. Handlers registered with When_Shown
' answer the intro and the creation form while those windows are up. The test then checks the
' saved user, the desktop and the assistant, boots the same user again from the splash, and
' finally deletes it and returns to Tester. The handlers must be registered before the button
' click, because the intro and the form are shown and finished within that click. Tests in the
' Game collection run one at a time on the one GameFixture, so the cleanup at the end shapes what
' the later tests find.
Imports NorlaLor
Imports Xunit

''' <summary>Character creation from the splash: its checks, the intro's scenes, the first desktop.</summary>
<Collection("Game")>
Public Class NewCharacterTests

    ''' <summary>
    ''' The shared fixture xUnit injects for the Game collection; every step of the test runs inside
    ''' its Run.
    ''' </summary>
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    <Fact>
    Public Sub A_Character_Needs_An_Alias_And_All_Its_Points_And_Without_Freelance_Meets_Demetrius_First()
        Game.Run(Sub()
                     Dim frmSplash As Splash = To_Splash(Game)
                     Dim Scenes As New List(Of String)
                     Dim Portrait As Image = Nothing
                     ' Records the opening line, then one line per click on the picture until YES
                     ' appears, so the sixteen scenes checked below are the first line plus
                     ' fifteen clicks.
                     Game.When_Shown(Of intro)(Sub(frmIntro)
                                                   Scenes.Add(frmIntro.lblDialog.Text)
                                                   Do Until frmIntro.btnYES.Visible
                                                       Click(frmIntro.pic)
                                                       Scenes.Add(frmIntro.lblDialog.Text)
                                                   Loop
                                                   Click(frmIntro.btnYES)
                                               End Sub)
                     ' Each refusal is read from the last prompt the fixture captured: a password
                     ' alone lacks the alias, and the alias alone still leaves points
                     ' undistributed.
                     Game.When_Shown(Of NewUser)(Sub(frmNewUser)
                                                     frmNewUser.txtPassword.Text = "pass"
                                                     frmNewUser.btnCreate.PerformClick()
                                                     Assert.Equal("Please enter an Alias.", Game.Prompts.Last())
                                                     frmNewUser.txtUserName.Text = "rookie"
                                                     frmNewUser.btnCreate.PerformClick()
                                                     Assert.Equal("You must distribute all of your skill points.", Game.Prompts.Last())
                                                     Assert.True(frmNewUser.Visible)
                                                     ' A stat stops at 5, and spent points stop the rest.
                                                     For intPoint As Integer = 1 To 6
                                                         frmNewUser.S_Increasor.PerformClick()
                                                     Next
                                                     ' At 16 pixels a point, a width of 80 shows strength
                                                     ' stopped at 5 although the button was clicked six
                                                     ' times.
                                                     Assert.Equal(5 * 16, frmNewUser.S_Slider.Width)
                                                     ' The expected end values Intel 2, Dex 2, Strength 5
                                                     ' fit stats starting at 1 with six points: strength
                                                     ' spends four and dexterity two, the first
                                                     ' intelligence click finds none left, the dexterity
                                                     ' decrease frees one, and the second intelligence
                                                     ' click takes it.
                                                     frmNewUser.D_Increasor.PerformClick()
                                                     frmNewUser.D_Increasor.PerformClick()
                                                     frmNewUser.I_Increasor.PerformClick()
                                                     frmNewUser.D_Decreasor.PerformClick()
                                                     frmNewUser.I_Increasor.PerformClick()
                                                     ' Clicking the third portrait shows it in
                                                     ' picCharacter2; that Image object is kept so
                                                     ' Assert.Same can check by reference that the saved
                                                     ' character index points at it.
                                                     Click(frmNewUser.picCharacter3)
                                                     Portrait = frmNewUser.picCharacter2.Image
                                                     frmNewUser.chkFreelance.Checked = False
                                                     frmNewUser.btnCreate.PerformClick()
                                                     ' If creation left the form open, Cancel ends the
                                                     ' modal path so the click below returns and the
                                                     ' asserts after it can run.
                                                     If frmNewUser.Visible Then frmNewUser.btnCancel.PerformClick()
                                                 End Sub)
                     Click(frmSplash.btnNew_User)

                     ' Sixteen scenes, the player's alias in them, and the question at the last.
                     Assert.Equal(16, Scenes.Count)
                     ' The alias typed in the form is substituted into the intro's dialog.
                     Assert.Contains("So tell me rookie, do you like Brandy.", Scenes)
                     Assert.Equal("What say you, will you join me.", Scenes.Last())
                     ' The first desktop, logged in, with the tutorial.
                     Assert.True(blnUser_Logged_In)
                     Assert.Equal("rookie", User_Data(idxUser_Data).strName)
                     Assert.Equal({2, 2, 5}, {User_Data(idxUser_Data).intIntel, User_Data(idxUser_Data).intDex, User_Data(idxUser_Data).intStrength})
                     Assert.Same(Portrait, GFX.Photo_People(User_Data(idxUser_Data).intCharacter))
                     Assert.NotNull(Game.Open_Form(Of mypc_desktop)())
                     Assert.NotNull(Game.Open_Form(Of assistant)())
                     Launch_Assistant()

                     ' After the creation's modal path the splash answers again and boots rookie.
                     frmSplash = To_Splash(Game)
                     Assert.True(frmSplash.Enabled)
                     ' One press of Next is expected to bring rookie up when the splash shows
                     ' another user first.
                     If frmSplash.lblUser_Name.Text <> "rookie" Then Click(frmSplash.btnNext)
                     Click(frmSplash.btnBoot_Up)
                     ' Setting the two boxes is all the login takes; no button is clicked before
                     ' the assert that the user is logged in.
                     Game.Open_Form(Of mypc_desktop)().txtUser_Name.Text = "rookie"
                     Game.Open_Form(Of mypc_desktop)().txtPassword.Text = "pass"
                     Assert.True(blnUser_Logged_In)
                     Assert.Equal("rookie", User_Data(idxUser_Data).strName)

                     ' Back to Tester; rookie goes.
                     frmSplash = To_Splash(Game)
                     If frmSplash.lblUser_Name.Text <> "rookie" Then Click(frmSplash.btnNext)
                     Click(frmSplash.btnDelete_User)
                     ' Back_To_Tester brings the fixture's player back for the tests that follow
                     ' in the collection.
                     Back_To_Tester(Game, frmSplash)
                     ' The tutorial's steps still running show the assistant again (see the report): closed.
                     If Game.Open_Form(Of assistant)() IsNot Nothing Then Launch_Assistant()
                 End Sub)
    End Sub

End Class
