Public Class Dialog

    ''' <summary>
    ''' Shows a message modally with OK, or with Yes and No. Each button carries its own
    ''' DialogResult, so a click closes ShowDialog and Message_Prompt reads the answer from
    ''' DialogResult. The caller has already sized and placed the form through Prepare_Window.
    ''' </summary>
    Public Sub Reload_Window_Messenger(ByVal strMessage As String, Optional ByVal blnCreate_Yes_No_Buttons As Boolean = False, Optional ByVal intSpecific_Line_Count As Integer = 1, Optional ByVal blnCenter_Text As Boolean = True)
        ' A launch still loading is finished first; a visible form cannot be shown modally.
        Finish_Loader()
        Hide()
        ' Mono's ShowDialog disables every open form, this one too while it keeps the handle of
        ' an earlier Show (the loader, the progress bar), so that handle goes first.
        DestroyHandle()
        Prepare_Panel(strMessage, intSpecific_Line_Count, blnCenter_Text, blnCreate_Yes_No_Buttons, False)
        TopMost = True
        ShowDialog()
        TopMost = False
    End Sub

    ''' <summary>
    ''' The short loading step of every program launch. The Loading timer fills the bar and then
    ''' shows the launched window through Load_Active_Window, which also frees the launch hotkeys
    ''' again. The timer lets the hotkey that started the launch set its flag before that happens.
    ''' </summary>
    Public Sub Reload_Window_Loader()
        Finish_Loader()
        Prepare_Panel("Loading...", 1, True, False, True)
        slider_top.Width = 0
        TopMost = True
        Show()
        Loading.Enabled = True
    End Sub

    ''' <summary>
    ''' Asks first, then puts the files of the program's preset relation on the player's PC the
    ''' way new-user setup does.
    ''' </summary>
    Public Sub Reload_Installing_Program(ByVal strProgram_Relations As String, ByVal strApplication_Name As String)
        Reload_Window_Messenger("Would you like to install " & strApplication_Name & "?", True, 1, True)
        If DialogResult <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Show_Progress("Installing " & strApplication_Name & "...")
        Generate_Files_From_Preset_Relation(strProgram_Relations, "macross", LocalTime("d"), "users", True)
        Hide()
        TopMost = False

        Refresh_After_Setup()
    End Sub

    ''' <summary>
    ''' Asks first, then removes from the player's PC every file that the program's preset
    ''' relation installs, each looked up at the path Generate_Files_From_Preset_Relation gives it.
    ''' </summary>
    Public Sub Reload_Uninstalling_Program(ByVal strProgram_Relations As String, ByVal strApplication_Name As String)
        Reload_Window_Messenger("Would you like to uninstall " & strApplication_Name & "?", True, 1, True)
        If DialogResult <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Show_Progress("Uninstalling " & strApplication_Name & "...")
        If Nav.db_Data_File_Presets("first") = True Then
            Do
                With Data_File_Presets(idxData_File_Presets)
                    If LCase(.strProgram_Relations) = LCase(strProgram_Relations) Then
                        If GD.Search.db_User_File_Archive(Return_DIR_Formatting(.strFile_Directory, "macross") & .strFile_Name, "users", False) Then
                            GD.Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
                        End If
                    End If
                End With
            Loop While Nav.db_Data_File_Presets("next")
        End If
        Hide()
        TopMost = False

        Refresh_After_Setup()
    End Sub

    ''' <summary>
    ''' A close request on the shown, non-modal form is cancelled so the instance is kept; a modal
    ''' prompt closes normally, which only hides it.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Modal = False Then e.Cancel = True
    End Sub

    Private Sub Loading_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Loading.Tick
        ' Twenty ticks fill the bar.
        slider_top.Width += CInt(slider_back.Width / 20)
        If slider_top.Width >= slider_back.Width Then Finish_Loader()
    End Sub

    '-----------------------
    '-----------------------
    '-----------------------

    ''' <summary>
    ''' Ends a pending launch: stops the timer, hides the form and shows the launched window. Does
    ''' nothing when no launch is loading.
    ''' </summary>
    Private Sub Finish_Loader()
        If Loading.Enabled = False Then Exit Sub
        Loading.Enabled = False
        Hide()
        TopMost = False
        Form_Operator.Load_Active_Window()
    End Sub

    ''' <summary>
    ''' Shows the bar filling over about half a second before the caller does the work.
    ''' </summary>
    Private Sub Show_Progress(ByVal strMessage As String)
        Prepare_Panel(strMessage, 1, True, False, True)
        TopMost = True
        Show()
        For intStep As Integer = 1 To 20
            slider_top.Width = CInt(slider_back.Width * intStep / 20)
            pnlDialog.Refresh()
            Threading.Thread.Sleep(25)
        Next
    End Sub

    Private Sub Refresh_After_Setup()
        Form_Operator.Refresh_File_System()
        Form_Operator.Refresh_Window_Desktop_Icons()
        Form_Operator.Refresh_Terminal()
    End Sub

    ''' <summary>
    ''' Skins the form, fills the message label and shows either the buttons or the bar below it.
    ''' The label is as tall as the wrapped message needs, and never less than intLine_Count lines;
    ''' the panel then fits the label and is centred in the form.
    ''' </summary>
    Private Sub Prepare_Panel(ByVal strMessage As String, ByVal intLine_Count As Integer, ByVal blnCenter_Text As Boolean, ByVal blnYes_No As Boolean, ByVal blnSlider As Boolean)
        Dim intHeight As Integer
        Apply_Skin()

        lblMessage.Text = strMessage
        If blnCenter_Text = True Then
            lblMessage.TextAlign = ContentAlignment.MiddleCenter
        Else
            lblMessage.TextAlign = ContentAlignment.MiddleLeft
        End If
        intHeight = TextRenderer.MeasureText(strMessage, lblMessage.Font, New Size(lblMessage.Width, 0), TextFormatFlags.WordBreak).Height
        If intHeight < intLine_Count * lblMessage.Font.Height Then intHeight = intLine_Count * lblMessage.Font.Height
        lblMessage.Height = intHeight

        btnOK.Visible = Not blnSlider And Not blnYes_No
        btnYes.Visible = Not blnSlider And blnYes_No
        btnNo.Visible = Not blnSlider And blnYes_No
        slider_back.Visible = blnSlider
        slider_top.Visible = blnSlider

        btnOK.Top = lblMessage.Top + lblMessage.Height + 8
        btnYes.Top = btnOK.Top
        btnNo.Top = btnOK.Top
        slider_back.Top = btnOK.Top
        slider_top.Top = btnOK.Top
        pnlDialog.Height = btnOK.Top + btnOK.Height + 16

        ' Centres the panel, e.g. (800 - 456) / 2 = 172.
        pnlDialog.Left = CInt((Width - pnlDialog.Width) / 2)
        pnlDialog.Top = CInt((Height - pnlDialog.Height) / 2)
    End Sub

    Private Sub Apply_Skin()
        slider_back.BackColor = Skins.Sliders.Back
        slider_top.BackColor = Skins.Sliders.Front
        slider_back.BackgroundImage = Skins.imgLoading_Bar(0I)
        slider_top.BackgroundImage = Skins.imgLoading_Bar(1I)
        If blnTransparency_Dithers Then
            pnlDialog.BackColor = Skins.Forms.Backcolor
            BackgroundImage = GFX.Dither
        Else
            pnlDialog.BackColor = Color.Transparent
            BackgroundImage = Skins.imgBackdrop_NonDither
        End If
        Skins.Apply(lblMessage, 3)
        Skins.Apply(btnOK, 7)
        Skins.Apply(btnYes, 7)
        Skins.Apply(btnNo, 7)
    End Sub

End Class
