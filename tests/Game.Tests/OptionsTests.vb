Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class OptionsTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' The splash's Options: each box shows its setting and its click switches it (full screen
    ''' through change_res, the game running on), Exit saves them to the registry, and the window
    ''' opened again shows them. Video and audio can be switched only where they are installed.
    ''' </summary>
    <Fact>
    Public Sub Options_Switch_Each_Setting_And_Save_Them_To_The_Registry()
        Game.Run(Sub()
                     Dim blnVideo_Was_Installed As Boolean = blnVideo_Installed, blnAudio_Was_Installed As Boolean = blnAudio_Installed
                     Shut_Down(Game)
                     Try
                         Dim frmSplash As Splash = Game.Open_Form(Of Splash)()
                         Click(frmSplash.btnOptions)
                         Dim frmOptions As options = Game.Open_Form(Of options)()
                         Assert.False(frmOptions.chkVideo_Play_on_Start.Enabled Or frmOptions.chkAudio.Enabled)
                         Click(frmOptions.btnOptions_Exit)

                         ' An installation with the intro video and the music: the loader reads the playlist
                         ' and the splash starts the Jukebox.
                         blnVideo_Installed = True : blnAudio_Installed = True
                         If intPlaylist_Records = 0 Then Read_Playlist()
                         Launch_Jukebox(False)
                         Dim strKeys As String() = {"Full Screen", "Video Autoplay", "Audio Enabled", "Dithering", "Unix Support"}
                         For Each blnFirst_Round As Boolean In {True, False}
                             Dim aryBefore As String() = strKeys.Select(Function(k) Tools.Tools.Return_Reg_Key(k)).ToArray()
                             Dim aryFlags As Boolean() = {blnFull_Screen_Mode, blnVideo_Play_on_Start, blnAudio_Enabled, blnTransparency_Dithers, blnUnixSupport}
                             Click(frmSplash.btnOptions)
                             frmOptions = Game.Open_Form(Of options)()
                             Dim aryBoxes As CheckBox() = {frmOptions.chkFullscreen, frmOptions.chkVideo_Play_on_Start, frmOptions.chkAudio, frmOptions.chkDithers, frmOptions.chkUnixSupport}
                             Assert.Equal(aryFlags, aryBoxes.Select(Function(c) c.Checked).ToArray())
                             For Each chkBox As CheckBox In aryBoxes
                                 Click(chkBox)
                             Next
                             Assert.Equal(aryFlags.Select(Function(b) Not b).ToArray(), aryBoxes.Select(Function(c) c.Checked).ToArray())
                             Assert.Equal(If(blnFull_Screen_Mode, 0, (intWindow_User_Backup_Height - 600) \ 2), intWindow_Parent_Top)
                             Click(frmOptions.btnOptions_Exit)
                             Assert.Null(Game.Open_Form(Of options)())
                             Assert.NotNull(Game.Open_Form(Of Splash)())
                             Assert.Equal(aryFlags.Select(Function(b) If(b, "0", "1")).ToArray(), strKeys.Select(Function(k) Tools.Tools.Return_Reg_Key(k)).ToArray())
                             Assert.Equal(aryFlags.Select(Function(b) If(b, "1", "0")).ToArray(), aryBefore)
                         Next
                     Finally
                         blnVideo_Installed = blnVideo_Was_Installed : blnAudio_Installed = blnAudio_Was_Installed
                         Boot_Up_And_Log_In(Game)
                     End Try
                 End Sub)
    End Sub

End Class
