''' <summary>
''' Drives a playlist window that plays tracks one after another and shows the current track's
''' remaining time beside its title. Reload_Window lays out the player buttons and fills the list
''' from the shared song arrays. It enables the controls only when audio is both installed and
''' enabled. Each button and the list's double-click go through Load_Track, which moves the
''' selection, passes the item to Media_Player_Remote and starts the Tracker timer with the track
''' length. Each tick counts the time down and, at zero, calls Load_Track again for the next track
''' or a random one.
''' </summary>
Public Class Jukebox
    ''' <summary>
    ''' Minutes and seconds still to play. Load_Track sets them and Tracker_Tick counts them down.
    ''' </summary>
    Private DurationMinutes As Integer
    Private DurationSeconds As Integer
    ''' <summary>
    ''' Whole length of the current track in seconds, taken from intSong_Length.
    ''' </summary>
    Private intTrackLength As Integer
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Public Sub Reload_Window()
        Dim idxActive_Track As Integer
        ' Read before Items.Clear, because clearing the list drops the selection to -1. Without
        ' this the highlighted track would be lost on every reload.
        idxActive_Track = Playlist.SelectedIndex
        btnBack.Image = GFX.Icon_Player_Back(0)
        btnPlay.Image = GFX.Icon_Player_Play(0)
        btnNext.Image = GFX.Icon_Player_Next(0)
        btnStop.Image = GFX.Icon_Player_Stop(0)
        'player X,Y
        btnBack.Top = lblSong_Title.Top + lblSong_Title.Height + 10
        btnBack.Left = 4
        btnPlay.Top = btnBack.Top
        btnPlay.Left = btnBack.Left + btnBack.Width
        btnNext.Top = btnPlay.Top
        btnNext.Left = btnPlay.Left + btnPlay.Width
        btnStop.Top = btnNext.Top
        btnStop.Left = btnNext.Left + btnNext.Width
        'playlist Y
        Playlist.Top = btnBack.Top + btnBack.Height + 10
        'picture header image
        picNathan_Profitt_Logo.Image = GFX.Backdrop_CyneBex_Logo
        btnBack.Enabled = True
        btnPlay.Enabled = True
        btnStop.Enabled = True
        btnNext.Enabled = True
        Playlist.Enabled = True
        ' idxPlaylist is the shared index that Load_Track and Tracker_Tick also read. Here it
        ' serves as the loop counter and ends equal to intPlaylist_Records.
        If blnAudio_Installed Then
            Playlist.Items.Clear()
            idxPlaylist = 0
            While idxPlaylist <> intPlaylist_Records
                Playlist.Items.Add(strSong_Names(idxPlaylist))
                idxPlaylist = idxPlaylist + 1
            End While
            If idxActive_Track <> -1 Then
                Playlist.SelectedIndex = idxActive_Track
            Else
                Playlist.SelectedIndex = 0
            End If
        End If
        ' All controls were enabled above. They are turned off again if audio is either missing or
        ' switched off.
        If blnAudio_Installed = False Or blnAudio_Enabled = False Then
            btnBack.Enabled = False
            btnPlay.Enabled = False
            btnStop.Enabled = False
            btnNext.Enabled = False
            Playlist.Enabled = False
        End If
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        HotKeys(keyData)
        ' Nothing converts to False, so the key is reported as not handled and normal processing
        ' continues after HotKeys sees it.
        Return Nothing
    End Function
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Close_JukeBox()
        ' The close is cancelled, so the form is never disposed by the user closing it.
        ' Close_JukeBox runs in its place.
        e.Cancel = True
    End Sub
    Public Sub Load_Track(ByVal Mode As String)
        DurationMinutes = 0
        DurationSeconds = 0
        ' The timer is halted first so that Stop, or any early Exit Sub, leaves the countdown
        ' stopped with both durations at zero.
        Tracker.Enabled = False
        ' Lowercasing lets callers pass "Play" or "Next" and still match these tests.
        Mode = Mode.ToLower
        If Mode = "play" Then
            Media_Player_Remote("1")
            ' With nothing selected Play takes the first track, as Reload_Window selects it.
            If Playlist.SelectedIndex = -1 Then Playlist.SelectedIndex = 0
        End If
        If Mode = "stop" Then
            ' Stop sends the same "1" command that Play sends before it starts a track, then
            ' returns without restarting the timer.
            Media_Player_Remote("1")
            Exit Sub
        End If
        If Mode = "back" Then
            Try
                ' Stepping back from index 0 gives -1, so the first track is selected again and
                ' played. Going lower throws, and the Catch selects the first track.
                Playlist.SelectedIndex -= 1
                If Playlist.SelectedIndex <= -1 Then
                    Playlist.SelectedIndex = 0
                End If
            Catch
                Try
                    Playlist.SelectedIndex = 0
                Catch
                    Exit Sub
                End Try
            End Try
        ElseIf Mode = "next" Then
            Try
                ' Stepping past the last item throws, and the Catch wraps to the first track. If
                ' the list is empty, selecting 0 also throws and the routine exits.
                Playlist.SelectedIndex += 1
            Catch
                Try
                    Playlist.SelectedIndex = 0
                Catch
                    Exit Sub
                End Try
            End Try
        End If
        If Mode = "rnd" Then
            Playlist.SelectedIndex = RandomNumber.Generate(0, intPlaylist_Records - 1, 0)
        End If
        ' The shared index is synced to the selection so that the title, length and later ticks
        ' all refer to the playing track.
        idxPlaylist = Playlist.SelectedIndex
        Media_Player_Remote(Playlist.SelectedItem)
        lblSong_Title.Text = strSong_Names(idxPlaylist)
        intTrackLength = intSong_Length(idxPlaylist)
        ' The length splits into minutes and seconds, so 200 s gives 3:20 and 180 s gives 3:00.
        DurationMinutes = intTrackLength \ 60
        DurationSeconds = intTrackLength Mod 60
        Tracker.Enabled = True
    End Sub
    Private Sub Tracker_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tracker.Tick
        ' Runs once per second (Interval 1000). Below zero the seconds roll to 59 and the minutes
        ' drop, so the label shows "2:00" and then "1:59". At 0:00 the next track loads.
        DurationSeconds = DurationSeconds - 1
        If DurationSeconds < 0 Then
            DurationSeconds = 59
            DurationMinutes -= 1
        End If
        ' A single-digit value gets a leading zero, so 3 minutes 5 seconds shows as "3:05" rather
        ' than "3:5".
        If Len(CStr(DurationSeconds)) = 1 Then
            lblSong_Title.Text = strSong_Names(idxPlaylist) & "  " & DurationMinutes & ":0" & DurationSeconds
        Else
            lblSong_Title.Text = strSong_Names(idxPlaylist) & "  " & DurationMinutes & ":" & DurationSeconds
        End If
        'load up next track or load a random next track
        If DurationMinutes < 0 Or (DurationMinutes = 0 And DurationSeconds = 0) Then
            If chkRandom.Checked Then
                Load_Track("rnd")
            Else
                Load_Track("Next")
            End If
        End If

    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' The flag is checked at click time, separately from the Enabled state that Reload_Window
        ' set.
        If blnAudio_Enabled = False Then Exit Sub
        Load_Track("Play")
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        If blnAudio_Enabled = False Then Exit Sub
        Load_Track("Stop")
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If blnAudio_Enabled = False Then Exit Sub
        Load_Track("Next")
    End Sub
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If blnAudio_Enabled = False Then Exit Sub
        Load_Track("Back")
    End Sub
    ''' <summary>
    ''' Index 0 is the normal icon and index 1 the hover icon. Each button swaps between them on
    ''' enter and leave.
    ''' </summary>
    Private Sub btnBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.MouseLeave
        btnBack.Image = GFX.Icon_Player_Back(0)
    End Sub
    Private Sub btnBack_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.MouseEnter
        btnBack.Image = GFX.Icon_Player_Back(1)
    End Sub
    Private Sub btnPlay_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.MouseLeave
        btnPlay.Image = GFX.Icon_Player_Play(0)
    End Sub
    Private Sub btnPlay_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.MouseEnter
        btnPlay.Image = GFX.Icon_Player_Play(1)
    End Sub
    Private Sub btnNext_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.MouseLeave
        btnNext.Image = GFX.Icon_Player_Next(0)
    End Sub
    Private Sub btnNext_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.MouseEnter
        btnNext.Image = GFX.Icon_Player_Next(1)
    End Sub
    Private Sub btnStop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.MouseLeave
        btnStop.Image = GFX.Icon_Player_Stop(0)
    End Sub
    Private Sub btnStop_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.MouseEnter
        btnStop.Image = GFX.Icon_Player_Stop(1)
    End Sub
    Private Sub Playlist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Playlist.DoubleClick
        If blnAudio_Enabled = False Then Exit Sub
        ' Play keeps the current selection, so the double-clicked item is the one that plays.
        Load_Track("Play")
    End Sub
    Private Sub picNathan_Profitt_Logo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNathan_Profitt_Logo.Click
        ' TopMost is dropped and the game paused before the site opens, so the browser window can
        ' come to the front.
        Me.TopMost = False
        PauseGame(True)
        Internet_Explorer("http://www.cynebex.example")
    End Sub
End Class
