' Drives the jukebox window inside the shared game fixture. The test switches audio on, opens the
' jukebox from the desktop, clicks its buttons, and after each click checks which movie file the
' splash form's Media_Player was last given. Movie reads that value through reflection, and
' Frm_Player_Reset sets it to Nothing, so a later assertion shows that a click set it again rather
' than leaving the old value there. The registry value and the audio flag the test changes are
' saved first and written back at the end, so later tests in the Game collection see the state
' they had.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' xUnit does not run classes of the same collection in parallel, which these tests need because
''' they change static game state.
''' </summary>
<Collection("Game")>
Public Class JukeboxTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>The Movie the Flash stand-in on the Splash was last given.</summary>
    Private Shared Function Movie() As String
        ' The splash form is held only in a non-public static field of Form_Operator, so it is
        ' read by reflection; the lookup is case-sensitive, and a misspelt name makes GetField
        ' return Nothing and the call throw.
        Dim frmSplash As Splash = GetType(Form_Operator).GetField("frmsplash", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Return frmSplash.Media_Player.Movie
    End Function

    <Fact>
    Public Sub Play_Stop_Next_Back_And_Random_Hand_The_Tracks_To_The_Player()
        Game.Run(Sub()
                     ' Audio is installed: GD reads the registry value at its start-up and
                     ' Load_Game reads the playlist then, both before the fixture's first test.
                     Dim strAudio_Installed As String = Tools.Tools.Return_Reg_Key("Audio Installed")
                     Tools.Tools.Create_Reg_Key("Audio Installed", "1")
                     blnAudio_Installed = True
                     ' The playlist is read only when no records are loaded yet.
                     If intPlaylist_Records = 0 Then Read_Playlist()

                     Click(Game.Open_Form(Of mypc_desktop)().picDesktop_Jukebox)
                     Assert.True(Wait_For(Game, Function() Game.Open_Form(Of Jukebox)() IsNot Nothing))
                     Dim frmJukebox As Jukebox = Game.Open_Form(Of Jukebox)()
                     ' The jukebox lists the playlist's two tracks in record order.
                     Assert.Equal({"Silent Track A", "Silent Track B"}, frmJukebox.Playlist.Items.Cast(Of String).ToArray())
                     Assert.True(frmJukebox.btnPlay.Enabled)

                     ' Selecting index 1 and pressing Play gives the player strMedia_DIR & "Silent
                     ' Track B" & ".swf", and the title label shows the bare name.
                     frmJukebox.Playlist.SelectedIndex = 1
                     Click(frmJukebox.btnPlay)
                     Assert.Equal(strMedia_DIR & "Silent Track B.swf", Movie())
                     Assert.Equal("Silent Track B", frmJukebox.lblSong_Title.Text)
                     Click(frmJukebox.btnStop)
                     ' Stop hands the player 1.swf and disables the Tracker timer, so no countdown
                     ' runs while stopped.
                     Assert.Equal(strMedia_DIR & "1.swf", Movie())
                     Assert.False(frmJukebox.Tracker.Enabled)
                     ' After Stop on the second track, Next gives the first and Next again the
                     ' second.
                     Click(frmJukebox.btnNext)
                     Assert.Equal(strMedia_DIR & "Silent Track A.swf", Movie())
                     Click(frmJukebox.btnNext)
                     Assert.Equal(strMedia_DIR & "Silent Track B.swf", Movie())
                     Click(frmJukebox.btnBack)
                     Assert.Equal(strMedia_DIR & "Silent Track A.swf", Movie())
                     ' Back on the first track plays it again, its countdown running.
                     Frm_Player_Reset(frmJukebox)
                     ' The player was cleared just before, so seeing the same movie after Back
                     ' shows the click set it again.
                     Click(frmJukebox.btnBack)
                     Assert.Equal(strMedia_DIR & "Silent Track A.swf", Movie())
                     Assert.True(frmJukebox.Tracker.Enabled)
                     Frm_Player_Reset(frmJukebox)
                     ' Play with no new selection replays the current track.
                     Click(frmJukebox.btnPlay)
                     Assert.Equal(strMedia_DIR & "Silent Track A.swf", Movie())
                     Assert.Equal("Silent Track A", frmJukebox.lblSong_Title.Text)

                     ' Random: when the track's countdown runs out, a random track plays.
                     frmJukebox.chkRandom.Checked = True
                     ' A length of 0 minutes 1 second makes the countdown run out about a second
                     ' after it restarts, instead of after the track's full length.
                     frmJukebox.GetType().GetField("DurationMinutes", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmJukebox, 0)
                     frmJukebox.GetType().GetField("DurationSeconds", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmJukebox, 1)
                     Frm_Player_Reset(frmJukebox)
                     ' The player was cleared first, so a non-Nothing movie means the timer has
                     ' picked a track.
                     Assert.True(Wait_For(Game, Function() Movie() IsNot Nothing))
                     ' The random pick may be either track, so only membership is checked.
                     Assert.Contains(Movie(), {strMedia_DIR & "Silent Track A.swf", strMedia_DIR & "Silent Track B.swf"})
                     Assert.True(frmJukebox.Tracker.Enabled)

                     ' Stop runs before Random is cleared, which keeps the timer from starting
                     ' another track while the form closes.
                     Click(frmJukebox.btnStop)
                     frmJukebox.chkRandom.Checked = False
                     ' Closing the desktop also closes the jukebox and brings back the taskbar.
                     Click(Game.Open_Form(Of mypc_desktop)().btnClose)
                     Assert.Null(Game.Open_Form(Of Jukebox)())
                     Assert.True(frmMYPC_Taskbar.Visible)
                     blnAudio_Installed = False
                     Tools.Tools.Create_Reg_Key("Audio Installed", strAudio_Installed)
                 End Sub)
    End Sub

    ''' <summary>Clears the player's Movie so that the next track it is given shows.</summary>
    Private Shared Sub Frm_Player_Reset(ByVal frmJukebox As Jukebox)
        ' Same reflection lookup as Movie, here used to write the value rather than read it.
        Dim frmSplash As Splash = GetType(Form_Operator).GetField("frmsplash", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        frmSplash.Media_Player.Movie = Nothing
    End Sub

End Class
