' Drives the three story forms, Jail, Apocalypse and The_End, through handlers that
' Game.When_Shown runs once each form shows, since the shown form holds the test until it closes.
' Each handler stores what it sees in local variables, and the test asserts on them after the form
' closes. Each test first saves whether the taskbar clock is running and ends by calling PauseGame
' with the opposite, so the shared game clock is left as found.
Imports NorlaLor
Imports Xunit

''' <summary>
''' The story screens: the prison scene of an arrest, the apocalypse and the end. A click on the
''' apocalypse's picture ends the program (End), so that one is closed instead of clicked.
''' </summary>
<Collection("Game")>
Public Class StoryTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    <Fact>
    Public Sub Prison_Pages_Through_The_Sentence_And_Resumes_The_Clock()
        Game.Run(Sub()
                     Dim blnClock As Boolean = frmMYPC_Taskbar.Clock.Enabled
                     Dim FBI_Raid As New Jail
                     ' Set before Reload, so this is the page the handler reads from the dialog
                     ' label.
                     FBI_Raid.strDialogs(0) = "Sentenced to 10 years."
                     FBI_Raid.Reload()
                     ' Reload alone is expected to stop the clock, before the form is shown.
                     Assert.False(frmMYPC_Taskbar.Clock.Enabled)
                     Assert.NotNull(FBI_Raid.picPrison.BackgroundImage)
                     Dim strPage As String = "", blnPage_Shown As Boolean
                     Game.When_Shown(Of Jail)(Sub(f)
                                                  ' A click on the picture shows the first page; the
                                                  ' click on the dialog label then moves past it,
                                                  ' after which the form is expected to be hidden.
                                                  StreetTests.Raise(f.picPrison, "Click")
                                                  strPage = f.lblDialog.Text : blnPage_Shown = f.lblDialog.Visible
                                                  StreetTests.Raise(f.lblDialog, "Click")
                                              End Sub)
                     FBI_Raid.ShowDialog()
                     Assert.Equal("Sentenced to 10 years.", strPage)
                     Assert.True(blnPage_Shown)
                     Assert.False(FBI_Raid.Visible)
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                     PauseGame(Not blnClock)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Apocalypse_Shows_The_War_Over_A_Paused_Game()
        Game.Run(Sub()
                     Dim blnClock As Boolean = frmMYPC_Taskbar.Clock.Enabled
                     Dim blnPicture, blnTaskbar, blnPaused As Boolean
                     Game.When_Shown(Of Apocalypse)(Sub(f)
                                                        blnPicture = f.picEnding.BackgroundImage IsNot Nothing
                                                        blnTaskbar = frmMYPC_Taskbar.Visible
                                                        blnPaused = Not frmMYPC_Taskbar.Clock.Enabled
                                                        f.Close()
                                                    End Sub)
                     Dim frmApocalypse As New Apocalypse
                     ' Reload shows the form here, unlike the Jail test, which calls ShowDialog
                     ' itself, so the handler's values are set when Reload returns.
                     frmApocalypse.Reload()
                     Assert.True(blnPicture)
                     Assert.False(blnTaskbar)
                     Assert.True(blnPaused)
                     ' The apocalypse hid the taskbar; it is switched back on for the tests that
                     ' follow.
                     Switch_Taskbar(True)
                     PauseGame(Not blnClock)
                 End Sub)
    End Sub

    <Fact>
    Public Sub The_End_Tells_The_Story_Page_By_Page()
        Game.Run(Sub()
                     Dim blnClock As Boolean = frmMYPC_Taskbar.Clock.Enabled
                     Dim Pages As New List(Of String)
                     Game.When_Shown(Of The_End)(Sub(f)
                                                     ' Each click on the picture moves one page on; text
                                                     ' is kept only while the form still shows, so the
                                                     ' closing click adds nothing.
                                                     Do While f.Visible
                                                         StreetTests.Raise(f.picEnding, "Click")
                                                         If f.Visible Then Pages.Add(f.lblThe_End.Text)
                                                     Loop
                                                 End Sub)
                     Dim frmThe_End As New The_End
                     frmThe_End.Reload()
                     ' Seven pages, the last being the closing line; the profile's company must
                     ' stand where the [SOURCE] placeholder was.
                     Assert.Equal(7, Pages.Count)
                     Assert.Contains("Vince Volterra", Pages(0))
                     Assert.DoesNotContain("[SOURCE]", String.Join(" ", Pages))
                     Assert.Contains(User_Data(idxUser_Data).strSOURCE_Company, Pages(0))
                     Assert.Equal("The End...", Pages(6))
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                     PauseGame(Not blnClock)
                 End Sub)
    End Sub

End Class
