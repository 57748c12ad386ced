''' <summary>
''' Shows a settings window whose checkboxes mirror and toggle flags on the shared GD object.
''' Reload_Window copies GD's current settings into the controls and shows the form on top. Each
''' click handler then flips one GD flag, sets its checkbox to match, and applies any side effect at
''' once, such as changing screen resolution, starting or stopping audio, or converting databases.
''' Closing the form the normal way is always cancelled, so the exit button is the way out: it saves
''' the configuration and then calls the splash and options routines.
''' </summary>
Public Class options

    ''' <summary>
    ''' Call this before each showing, because the click handlers flip GD flags and assume each
    ''' checkbox already matches its flag. When video or audio is not installed, that option is
    ''' disabled and forced unchecked, whatever the stored preference is.
    ''' </summary>
    Public Sub Reload_Window()
        If GD.blnTransparency_Dithers = True Then
            Me.BackgroundImage = GD.GFX.Dither
            Options_Panel.BackColor = GD.Skins.Forms.Backcolor
        Else
            Me.BackgroundImage = GD.Skins.imgBackdrop_NonDither
            Options_Panel.BackColor = Color.Transparent
        End If

        ' The encryption option is hidden on every reload, so the user never sees it here.
        chkEncryption.Visible = False

        If GD.blnFull_Screen_Mode = True Then
            chkFullscreen.Checked = True
        Else
            chkFullscreen.Checked = False
        End If

        If GD.blnVideo_Installed = False Then
            chkVideo_Play_on_Start.Enabled = False
            chkVideo_Play_on_Start.Checked = False
        Else

            If GD.blnVideo_Play_on_Start = True Then
                chkVideo_Play_on_Start.Checked = True
            Else
                chkVideo_Play_on_Start.Checked = False
            End If

        End If

        If GD.blnAudio_Installed = False Then
            chkAudio.Enabled = False
            chkAudio.Checked = False
        Else
            If GD.blnAudio_Enabled = True Then
                chkAudio.Checked = True
            Else
                chkAudio.Checked = False
            End If
        End If


        If GD.blnUnixSupport = True Then
            chkUnixSupport.Checked = True
        Else
            chkUnixSupport.Checked = False
        End If

        If GD.blnTransparency_Dithers = True Then
            chkDithers.Checked = True
        Else
            chkDithers.Checked = False
        End If

        TopMost = True
        Me.Show()

    End Sub

    ''' <summary>
    ''' Cancelling every Closing event keeps the form alive so Reload_Window can show it again
    ''' later; btnOptions_Exit is the way out instead.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
    End Sub




    Private Sub chkEncryption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEncryption.Click
        If GD.RFE.Enabled = True Then
            GD.RFE.Enabled = False
            chkEncryption.Checked = False
            Kernel.Convert_Databases()
        Else
            GD.RFE.Enabled = True
            chkEncryption.Checked = True
            chkEncryption.Text = "Converting Databases Please be Patient"
            ' DoEvents lets the new caption paint before Convert_Databases runs on the UI thread.
            Application.DoEvents()
            Kernel.Convert_Databases()
            chkEncryption.Text = "Database Encryption Enabled"
        End If
    End Sub

    Private Sub chkFullscreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFullscreen.Click
        If GD.blnFull_Screen_Mode = True Then
            GD.blnFull_Screen_Mode = False
            chkFullscreen.Checked = False
            ' Leaving full screen restores the saved user resolution and centres the 800x600
            ' parent window on it. For example, a saved 1024x768 gives top (768-600)/2 = 84 and
            ' left (1024-800)/2 = 112, and the child window sits 16 further in, at 100 and 128.
            Shell(GD.strInstall_DIR & "change_res.exe " & GD.intWindow_User_Backup_Width & " " & GD.intWindow_User_Backup_Height)
            GD.intWindow_Parent_Top = (GD.intWindow_User_Backup_Height - 600) / 2
            GD.intWindow_Parent_Left = (GD.intWindow_User_Backup_Width - 800) / 2

            GD.intWindow_Child_Top = GD.intWindow_Parent_Top + 16
            GD.intWindow_Child_Left = GD.intWindow_Parent_Left + 16
        Else
            GD.blnFull_Screen_Mode = True
            chkFullscreen.Checked = True
            ' Entering full screen sets the display to 800x600 and waits for change_res.exe to
            ' finish, started minimized with focus, before pinning the parent window to the
            ' origin.
            Shell(GD.strInstall_DIR & "change_res.exe 800 600", 2, True)

            GD.intWindow_Parent_Top = 0
            GD.intWindow_Parent_Left = 0

            GD.intWindow_Child_Top = 16
            GD.intWindow_Child_Left = 16

        End If
    End Sub

    Private Sub chkVideo_Play_on_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVideo_Play_on_Start.Click
        If GD.blnVideo_Play_on_Start = True Then
            GD.blnVideo_Play_on_Start = False
            chkVideo_Play_on_Start.Checked = False
        Else
            GD.blnVideo_Play_on_Start = True
            chkVideo_Play_on_Start.Checked = True
        End If
    End Sub

    Private Sub chkAudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAudio.Click
        If GD.blnAudio_Enabled = True Then
            GD.blnAudio_Enabled = False
            chkAudio.Checked = False
            ' The jukebox is stopped or started right away, so the audio change takes effect at
            ' once.
            Jukebox_Commander("stop")
        Else
            GD.blnAudio_Enabled = True
            chkAudio.Checked = True
            Jukebox_Commander("play")
            chkAudio.Checked = True
        End If
    End Sub

    Private Sub chkDithers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDithers.Click
        If GD.blnTransparency_Dithers = True Then
            GD.blnTransparency_Dithers = False
            chkDithers.Checked = False
            ' This uses the same background and panel choice as Reload_Window, so the look changes
            ' while the window stays open.
            Me.BackgroundImage = GD.Skins.imgBackdrop_NonDither
            Options_Panel.BackColor = Color.Transparent
        Else
            GD.blnTransparency_Dithers = True
            chkDithers.Checked = True
            Me.BackgroundImage = GD.GFX.Dither
            Options_Panel.BackColor = GD.Skins.Forms.Backcolor
        End If
    End Sub

    Private Sub chkUnixSupport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnixSupport.Click
        If GD.blnUnixSupport = True Then
            GD.blnUnixSupport = False
            chkUnixSupport.Checked = False
        Else
            GD.blnUnixSupport = True
            chkUnixSupport.Checked = True
        End If
    End Sub

    Private Sub btnOptions_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions_Exit.Click
        chkEncryption.Text = "Database Encryption Enabled"
        ' Settings are saved first; then the splash is closed and relaunched before Switch_Options
        ' is called.
        Write_Configurations()
        Close_Splash()
        Launch_Splash()
        Switch_Options()
    End Sub

End Class
