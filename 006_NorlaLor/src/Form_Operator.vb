''' <summary>
''' Keeps track of every window of the simulated desktop and opens, minimizes, restores and closes
''' them. It holds one reused instance of each form and two flags per window: ACTIVE means opened,
''' VISIBLE means shown rather than minimized. Two string arrays record the stacking order of open
''' windows and the taskbar's minimized entries. Launch_ routines open a closed window or restore a
''' minimized one. Minimize_ routines toggle a window between the two arrays. Close_ routines first
''' restore a minimized window invisibly so both arrays stay consistent, then clear the flags and
''' end the matching process. After each array change the desktop's close and minimize buttons are
''' hidden when the desktop itself is on top, and thin wrappers give other modules access to the
''' private forms.
''' </summary>
Module Form_Operator
    ''' <summary>
    ''' Latch for the F5 to F11 launch keys in HotKeys: it is set after each launch and cleared only
    ''' in Load_Active_Window, so further function-key launches are ignored until then. F1 does not
    ''' check it.
    ''' </summary>
    Public blnHotkey_GSI_Launcher_Active As Boolean
    Dim intLast_Terminal_Scroll As Integer
    ''' <summary>
    ''' VISIBLE flags are True while a window is on screen and False when it is hidden or minimized;
    ''' Window_Status combines them with the ACTIVE flags below.
    ''' </summary>
    Public blnWindow_Splash_VISIBLE As Boolean
    Public blnWindow_MYPC_Desktop_VISIBLE As Boolean
    Public blnWindow_MYPC_Taskbar_VISIBLE As Boolean
    Public blnWindow_MYPC_Sidebar_VISIBLE As Boolean
    Public blnWindow_Email_VISIBLE As Boolean
    Public blnWindow_PCQ_VISIBLE As Boolean
    Public blnWindow_Finance_VISIBLE As Boolean
    Public blnWindow_Terminal_VISIBLE As Boolean
    Public blnWindow_File_System_VISIBLE As Boolean
    Public blnWindow_JukeBox_VISIBLE As Boolean
    Public blnWindow_The_Street_VISIBLE As Boolean
    Public blnWindow_Downtown_VISIBLE As Boolean
    Public blnWindow_Dufflebag_VISIBLE As Boolean
    Public blnWindow_Options_VISIBLE As Boolean
    Public blnWindow_Notes_VISIBLE As Boolean
    Public blnWindow_Task_Manager_VISIBLE As Boolean
    Public blnWindow_Mail_Alert_VISIBLE As Boolean
    Public blnWindow_Assistant_VISIBLE As Boolean

    ''' <summary>
    ''' ACTIVE flags stay True from launch until close, and minimizing does not clear them.
    ''' Window_Status returns 0 when ACTIVE is False, 1 when ACTIVE is True but VISIBLE is False,
    ''' and 2 when both are True.
    ''' </summary>
    Public blnWindow_Splash_ACTIVE As Boolean
    Public blnWindow_MYPC_Desktop_ACTIVE As Boolean
    Public blnWindow_MYPC_Taskbar_ACTIVE As Boolean
    Public blnWindow_MYPC_Sidebar_ACTIVE As Boolean
    Public blnWindow_Email_ACTIVE As Boolean
    Public blnWindow_PCQ_ACTIVE As Boolean
    Public blnWindow_Finance_ACTIVE As Boolean
    Public blnWindow_Terminal_ACTIVE As Boolean
    Public blnWindow_File_System_ACTIVE As Boolean
    Public blnWindow_JukeBox_ACTIVE As Boolean
    Public blnWindow_The_Street_ACTIVE As Boolean
    Public blnWindow_Downtown_ACTIVE As Boolean
    Public blnWindow_Dufflebag_ACTIVE As Boolean
    Public blnWindow_Notes_ACTIVE As Boolean
    Public blnWindow_Assistant_ACTIVE As Boolean

    ''' <summary>
    ''' Global switch for the time column in CMDPrompt; when False no stamp is printed whatever the
    ''' caller passes for blnLocal_Time_Stamp.
    ''' </summary>
    Public blnTimestamp As Boolean = True

    ''' <summary>
    ''' The queue routines recompute these: False when "MYPC_Desktop" is at slot 0 of
    ''' strOpen_Windows, True otherwise. Load_Active_Window and Update_GSI_Button_Visibilities copy
    ''' them onto the desktop's btnClose and btnMinimize.
    ''' </summary>
    Public blnGSI_Button_Close_Visible As Boolean = True
    Public blnGSI_Button_Minimize_Visible As Boolean = True
    ''' <summary>
    ''' Lock_Desktop writes these together with blnGSI_Taskbar_Enabled, always to the same value.
    ''' </summary>
    Public blnGSI_Button_Close_Enabled As Boolean = True
    Public blnGSI_Button_Minimize_Enabled As Boolean = True

    ''' <summary>
    ''' GSI_Desktop_Icons and Launch_FBI_Arrest write blnGSI_Desktop_Enabled; Lock_Desktop does not
    ''' touch it or the sidebar flag.
    ''' </summary>
    Public blnGSI_Button_Sidebar_Enabled As Boolean = True
    Public blnGSI_Taskbar_Enabled As Boolean = True
    Public blnGSI_Desktop_Enabled As Boolean = True
    ''' <summary>
    ''' One instance of each form is created with the module and reused for the whole run; Show and
    ''' Hide act on the same object, so controls and fields keep their state between openings. Only
    ''' the taskbar instance is public.
    ''' </summary>
    Dim frmLoader As New loader
    Dim frmsplash As New Splash
    Dim frmMYPC_Desktop As New mypc_desktop
    Public frmMYPC_Taskbar As New mypc_taskbar
    Dim frmEmail As New email
    Dim frmPCQ As New PCQ
    Dim frmFinance As New Finance
    Dim frmTerminal As New terminal
    Dim frmFile_System As New File_System
    Dim frmJukeBox As New Jukebox
    Dim frmDufflebag As New dufflebag
    Dim frmThe_Street As New the_street
    Dim frmdowntown As New downtown
    Dim frmDialog As New Dialog
    Dim frmOptions As New options
    Dim frmNotes As New notes
    Dim frmTask_Manager As New tasks
    Dim frmMail_Alert As New mail_alert
    Dim frmAssistant As New assistant
    ''' <summary>
    ''' Stack of open windows, slots 0 to 15, with slot 0 on top. Entries are the names used in the
    ''' Select Case blocks below, such as "Terminal", "Explorer", "Finance Stats" and
    ''' "MYPC_Desktop". Unused slots start as Nothing, and VB's = treats Nothing as equal to "".
    ''' </summary>
    Public strOpen_Windows(15) As String
    ''' <summary>
    ''' Taskbar list of minimized windows. Add_Minimized_QUE and Remove_Minimized_QUE only use slots
    ''' 1 to 8; Remove_Minimized_QUE also reads slot 9. Each change is followed by
    ''' frmMYPC_Taskbar.Download_Taskbar.
    ''' </summary>
    Public strMinimized_Windows(9) As String

    ''' <summary>
    ''' Scans from slot 15 up to slot 1. From the slot where the name is found upward, each slot
    ''' takes the value of the slot above it, so the entries above the name move down one place and
    ''' close its gap; the name is then written to slot 0. Example: Jukebox|Terminal|PCQ with PCQ
    ''' moved gives PCQ|Jukebox|Terminal. If the name is not in the stack nothing shifts and slot 0
    ''' is simply overwritten.
    ''' </summary>
    Sub Move_To_Top_Window_QUE(ByVal strWindow_Name As String)
        'Example que to top command for jukebox
        'que - layer 0|1|2|3|4|5
        '      - Jukebox|Terminal|PCQ|Chat
        'des - layer 1|2|3|4|5|0
        '      - Terminal|PCQ|Chat|__________|Jukebox
        Dim blnFound As Boolean
        Dim intWindow_QUE_Index As Short
        ' Returning here avoids any shifting when the window is already on top.
        If strWindow_Name = strOpen_Windows(0) Then Exit Sub 'The window attempting to go on the top is already there
        For intWindow_QUE_Index = 15 To 1 Step -1
            If strOpen_Windows(intWindow_QUE_Index) = strWindow_Name Then
                blnFound = True
                strOpen_Windows(intWindow_QUE_Index) = strOpen_Windows(intWindow_QUE_Index - 1)
            End If
            If blnFound = True Then
                strOpen_Windows(intWindow_QUE_Index) = strOpen_Windows(intWindow_QUE_Index - 1)
            End If
        Next
        strOpen_Windows(0) = strWindow_Name
    End Sub
    ''' <summary>
    ''' Scans slots 0 to 14. From the matching slot on, each slot takes the value of the next one,
    ''' so everything below the name moves up one place. Example: Jukebox|Terminal|PCQ with Terminal
    ''' removed gives Jukebox|PCQ. Slot 15 is never cleared, and a name that is not present leaves
    ''' the stack unchanged. Only the first match sets the shift going.
    ''' </summary>
    Private Sub Remove_Window_QUE(ByVal strWindow_Name As String)
        'Example que shift up when closing/minimizing terminal
        'que - layer 0|1|2|3|4|5
        '      - Jukebox|Terminal|PCQ|Chat
        'des - layer 0|1|2|3|4|5
        '      - Jukebox|PCQ|Chat|â– |â– 
        Dim blnFound As Boolean
        Dim intWindow_QUE_Index As Short
        For intWindow_QUE_Index = 0 To 14
            If strOpen_Windows(intWindow_QUE_Index) = strWindow_Name Then
                blnFound = True
                strOpen_Windows(intWindow_QUE_Index) = strOpen_Windows(intWindow_QUE_Index + 1)
            End If
            If blnFound = True Then
                strOpen_Windows(intWindow_QUE_Index) = strOpen_Windows(intWindow_QUE_Index + 1)
            End If
        Next
        ' With the desktop on top no child window covers it, so its close and minimize buttons are
        ' hidden at once and the icons refreshed. The other branch only sets the flags; the
        ' buttons themselves are shown later by Update_GSI_Button_Visibilities or
        ' Load_Active_Window.
        If strOpen_Windows(0) = "MYPC_Desktop" Then
            blnGSI_Button_Close_Visible = False
            blnGSI_Button_Minimize_Visible = False
            frmMYPC_Desktop.btnClose.Visible = False
            frmMYPC_Desktop.btnMinimize.Visible = False
            Refresh_Window_Desktop_Icons()
        Else
            blnGSI_Button_Close_Visible = True
            blnGSI_Button_Minimize_Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Pushes every entry down one slot, dropping whatever was in slot 15, and places the new name
    ''' in slot 0. It does not look for an existing copy of the name. Each entry pushed down with a
    ''' recognized name goes to its Minimize_ routine with False. Those routines edit both arrays
    ''' themselves while this loop is still running.
    ''' </summary>
    Private Sub Add_Window_QUE(ByVal strWindow_Name As String)
        'Example que shift down when opening chat
        'que - layer 0|1|2|3|4|5
        '      - Jukebox|Terminal|PCQ|Chat
        'des - layer 0|1|2|3|4|5
        '      - Chat|Jukebox|Terminal|PCQ
        Dim intWindow_QUE_Index As Short
        For intWindow_QUE_Index = 15 To 1 Step -1
            strOpen_Windows(intWindow_QUE_Index) = strOpen_Windows(intWindow_QUE_Index - 1)
            If intWindow_QUE_Index > 0 Then
                ' "MYPC_Desktop", "Downtown" and unknown names are left as they are because they
                ' have no case here.
                Select Case strOpen_Windows(intWindow_QUE_Index) 'minimize the other windows except the one added
                    Case "Jukebox"
                        Minimize_Jukebox(False)
                    Case "Terminal"
                        Minimize_Terminal(False)
                    Case "Email"
                        Minimize_Email(False)
                    Case "PCQ"
                        Minimize_PCQ(False)
                    Case "Explorer"
                        Minimize_File_System(False)
                    Case "Finance Stats"
                        Minimize_Finance(False)
                    Case "Notes"
                        Minimize_Notes(False)
                End Select
            End If
        Next
        strOpen_Windows(0) = strWindow_Name
        ' Same button rule as in Remove_Window_QUE, applied after the new top entry is set.
        If strOpen_Windows(0) = "MYPC_Desktop" Then
            blnGSI_Button_Close_Visible = False
            blnGSI_Button_Minimize_Visible = False
            frmMYPC_Desktop.btnClose.Visible = False
            frmMYPC_Desktop.btnMinimize.Visible = False
            Refresh_Window_Desktop_Icons()
        Else
            blnGSI_Button_Close_Visible = True
            blnGSI_Button_Minimize_Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same upward shift as Remove_Window_QUE, but limited to slots 1 to 8 and reading up to slot
    ''' 9. The taskbar is redrawn from the updated list before the button flags are recomputed.
    ''' </summary>
    Private Sub Remove_Minimized_QUE(ByVal strWindow_Name As String)
        'Example que shift up when removing jukebox
        'que - layer 0|1|2|3|4|5
        '      - Jukebox|Terminal|PCQ|Chat
        'des - layer 0|1|2|3|4|5
        '      - Jukebox|PCQ|Chat|â– |â– 
        Dim blnFound As Boolean
        Dim intWindow_QUE_Index As Short
        For intWindow_QUE_Index = 1 To 8
            If strMinimized_Windows(intWindow_QUE_Index) = strWindow_Name Then
                blnFound = True
                strMinimized_Windows(intWindow_QUE_Index) = strMinimized_Windows(intWindow_QUE_Index + 1)
            End If
            If blnFound = True Then
                strMinimized_Windows(intWindow_QUE_Index) = strMinimized_Windows(intWindow_QUE_Index + 1)
            End If
        Next
        frmMYPC_Taskbar.Download_Taskbar()
        If strOpen_Windows(0) = "MYPC_Desktop" Then
            blnGSI_Button_Close_Visible = False
            blnGSI_Button_Minimize_Visible = False
            frmMYPC_Desktop.btnClose.Visible = False
            frmMYPC_Desktop.btnMinimize.Visible = False
            Refresh_Window_Desktop_Icons()
        Else
            blnGSI_Button_Close_Visible = True
            blnGSI_Button_Minimize_Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Writes the name into the first empty slot among 1 to 8. blnDone stops any later empty slot
    ''' from being filled too. When all eight are taken the name is not recorded.
    ''' </summary>
    Private Sub Add_Minimized_QUE(ByVal strWindow_Name As String)
        'Example que shift down on open floating windows and all ready floating windows
        'floating que - layer 0|1|2|3|4|5
        '             - Chat|PCQ|â– |â– |â– 
        'des - layer 0|1|2|3|4|5
        '      - Terminal|Chat|PCQ|â– |â– 
        Dim intWindow_QUE_Index As Short
        Dim blnDone As Boolean
        For intWindow_QUE_Index = 1 To 8
            ' Unset slots hold Nothing, which compares equal to "" here, so they count as free.
            If strMinimized_Windows(intWindow_QUE_Index) = "" And blnDone = False Then
                strMinimized_Windows(intWindow_QUE_Index) = strWindow_Name
                blnDone = True
            End If
        Next
        ' Slot 0 of the open stack is overwritten without shifting. The Minimize_ routines call
        ' this before Remove_Window_QUE, which then takes the name back out of slot 0 and moves
        ' the rest up.
        strOpen_Windows(0) = strWindow_Name
        frmMYPC_Taskbar.Download_Taskbar()
        If strOpen_Windows(0) = "MYPC_Desktop" Then
            blnGSI_Button_Close_Visible = False
            blnGSI_Button_Minimize_Visible = False
            frmMYPC_Desktop.btnClose.Visible = False
            frmMYPC_Desktop.btnMinimize.Visible = False
            Refresh_Window_Desktop_Icons()
        Else
            blnGSI_Button_Close_Visible = True
            blnGSI_Button_Minimize_Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Maps F5 to F11 to the launchers for file system, terminal, email, PCQ, finance, jukebox and
    ''' notes, each behind the launcher latch. F1 toggles the assistant without the latch, and other
    ''' keys are ignored.
    ''' </summary>
    Public Sub HotKeys(ByVal keyData As Keys)
        Select Case keyData
            Case Keys.F5
                If blnHotkey_GSI_Launcher_Active = False Then
                    Launch_File_System()
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F6
                If blnHotkey_GSI_Launcher_Active = False Then
                    Launch_Terminal()
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F7
                If blnHotkey_GSI_Launcher_Active = False Then
                    Launch_Email()
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F8
                If blnHotkey_GSI_Launcher_Active = False Then
                    ' -1 means no specific PCQ request, so Launch_PCQ only opens or restores the
                    ' window.
                    Launch_PCQ(-1)
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F9
                If blnHotkey_GSI_Launcher_Active = False Then
                    Launch_Finance()
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F10
                If blnHotkey_GSI_Launcher_Active = False Then
                    ' The latch is set even when the user is not logged in and no jukebox
                    ' launches, so the next function key also does nothing until
                    ' Load_Active_Window runs.
                    If blnUser_Logged_In Then Launch_Jukebox(True)
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F11
                If blnHotkey_GSI_Launcher_Active = False Then
                    Launch_Notes()
                    blnHotkey_GSI_Launcher_Active = True
                End If
            Case Keys.F1
                Launch_Assistant()
        End Select
    End Sub

    ''' <summary>
    ''' Loads strMedia_DIR &amp; strTrack_File &amp; ".swf" into the splash form's player; for
    ''' example a track "intro" becomes strMedia_DIR &amp; "intro.swf". Returns True when the
    ''' assignment does not throw.
    ''' </summary>
    Public Function Media_Player_Remote(ByVal strTrack_File As String) As Boolean
        Try
            frmsplash.Media_Player.Movie = strMedia_DIR & strTrack_File & ".swf"
            Return True
        Catch
            ' On any exception the result is False, a three-line dialog covering the full parent
            ' area is shown, audio is switched off, the jukebox is stopped, and
            ' Write_Configurations saves the setting so audio stays off on the next run.
            Media_Player_Remote = False
            Message_Prompt("Internal Audio Error Loading File." & vbCrLf & strMedia_DIR & strTrack_File & ".swf" & vbCrLf & "Music is Automatically Disabling.", False, 3, True)
            blnAudio_Enabled = False
            Jukebox_Commander("stop")
            Write_Configurations()
        End Try
    End Function
    ''' <summary>
    ''' Lets other modules drive the private jukebox form; mode is passed unchanged to Load_Track.
    ''' </summary>
    Public Sub Jukebox_Commander(ByVal mode As String)
        frmJukeBox.Load_Track(mode)
    End Sub
    Public Sub Reload_Street_Phreakbox_list()
        frmdowntown.Download_Phreakbox_List()
    End Sub

    ''' <summary>
    ''' Sets or clears TopMost only on the form named at slot 0 of the open stack. The desktop, the
    ''' street and unknown names are not handled here.
    ''' </summary>
    Public Sub Window_Visibilty_Protection(ByVal Enabled As Boolean)
        'Brings the top most window to the front
        Select Case strOpen_Windows(0)
            Case "Jukebox"
                If Enabled = True Then
                    frmJukeBox.TopMost = True
                Else
                    frmJukeBox.TopMost = False
                End If
            Case "Terminal"
                If Enabled = True Then
                    frmTerminal.TopMost = True
                Else
                    frmTerminal.TopMost = False
                End If

            Case "Email"
                If Enabled = True Then
                    frmEmail.TopMost = True
                Else
                    frmEmail.TopMost = False
                End If
            Case "PCQ"
                If Enabled = True Then
                    frmPCQ.TopMost = True
                Else
                    frmPCQ.TopMost = False
                End If
            Case "Explorer"
                If Enabled = True Then
                    frmFile_System.TopMost = True
                Else
                    frmFile_System.TopMost = False
                End If
            Case "Finance Stats"
                If Enabled = True Then
                    frmFinance.TopMost = True
                Else
                    frmFinance.TopMost = False
                End If
            Case "Downtown"
                If Enabled = True Then
                    frmdowntown.TopMost = True
                Else
                    frmdowntown.TopMost = False
                End If
            Case "Notes"
                If Enabled = True Then
                    frmNotes.TopMost = True
                Else
                    frmNotes.TopMost = False
                End If
        End Select
        ' The task manager is made TopMost whenever it is visible, even when Enabled is False, so
        ' it stays above the window just raised.
        If blnWindow_Task_Manager_VISIBLE = True Then frmTask_Manager.TopMost = True
    End Sub
    ''' <summary>
    ''' Only the close, minimize and taskbar flags change; blnGSI_Desktop_Enabled and the sidebar
    ''' flag keep their values.
    ''' </summary>
    Public Sub Lock_Desktop(ByVal blnLock As Boolean)
        If blnLock = True Then
            blnGSI_Button_Close_Enabled = False
            blnGSI_Button_Minimize_Enabled = False
            blnGSI_Taskbar_Enabled = False
        Else
            blnGSI_Button_Close_Enabled = True
            blnGSI_Button_Minimize_Enabled = True
            blnGSI_Taskbar_Enabled = True
        End If
    End Sub

    Public Sub Update_The_Street_Time()
        ' Title is built from the current user's location and LocalTime("T"), with no space before
        ' the parenthesis: a location "Harbor" gives "The Streets of Harbor(" then the time and
        ' ")".
        frmThe_Street.lblStreetTitle.Text = "The Streets of " & User_Data(idxUser_Data).strLocation & "(" & LocalTime("T") & ")"
    End Sub
    Public Sub Downtown_Proccess_Security()
        frmdowntown.Proccess_Security()
    End Sub
    ''' <summary>
    ''' Appends one message, or a ruled line, to the terminal log with an upper-case margin tag on
    ''' the left and an optional time column on the right. Long text is split into pieces of
    ''' intCMDLOG_Length characters. The text column's width argument is intCMDLOG_Length + 21 -
    ''' Len(strTime), so a stamp of 21 characters leaves 63 for text and no stamp leaves 84.
    ''' </summary>
    Public Sub CMDPrompt(ByVal strIncoming As String, Optional ByVal strMargin As String = "", Optional ByVal blnConvert_To_Lower As Boolean = False, Optional ByVal blnLocal_Time_Stamp As Boolean = True, Optional ByVal blnScroll_To_End As Boolean = True)
        Dim intCMDLOG_Length As Short = 63
        Dim chrLine_Character_Replacement As Char
        Dim strTime As String
        ' The wrapping loop below prints strIncoming_Temp, which is set from strIncoming
        ' after identifier removal and lower-casing. Those two steps therefore affect the empty
        ' check, the keyword tests and the text that gets wrapped.
        Dim strIncoming_Temp As String

        strTime = ""
        ' Identifiers are removed before anything else so that the empty check and the keyword
        ' tests see the cleaned text.
        strIncoming = Remove_GAME_Identifiers(strIncoming)
        ' Once the log holds more than 32000 characters it is cleared and a notice is written by a
        ' nested call. This runs before the empty check, so even an empty message can trigger it.
        ' The nested call relies on ResetText bringing Stored_Chars under the limit so it does not
        ' clear again.
        If frmTerminal.Terminal_IO.Stored_Chars > 32000 Then
            frmTerminal.Terminal_IO.ResetText()
            CMDPrompt("Terminal Self Cleaning...", "ALERT", False, blnLocal_Time_Stamp)
        End If
        ' Text that is empty after identifier removal prints nothing.
        If strIncoming = "" Then
            Exit Sub
        ElseIf blnConvert_To_Lower = True Then
            strIncoming = strIncoming.ToLower
        End If

        ' The tag goes into a field of width 5 followed by " // " and is upper-cased, so "alert"
        ' prints as "ALERT // " in front of every line.
        strMargin = Inflate.Inflate(strMargin, 5) & " // "
        strMargin = strMargin.ToUpper
        ' The time column needs both the global blnTimestamp and the per-call flag; otherwise
        ' strTime stays "" and the text column widens by 21.
        If blnTimestamp = True Then
            If blnLocal_Time_Stamp = True Then
                ' " // " is 4 characters, so with a width-17 stamp strTime is 21 characters long,
                ' which the 21 in the width formulas below allows for.
                strTime = " // " & Inflate.Inflate(LocalTime("td"), 17)
            End If
        End If
        ' The keywords "line", "dline" and "star", in any case, draw a rule of "-", "=" or "*"
        ' across the whole text column, followed by the time column.
        If strIncoming.ToLower = "line" Then
            frmTerminal.Terminal_IO.Append(strMargin & Inflate.Inflate("", intCMDLOG_Length + 21 - Len(strTime), , "-") & strTime, True)
        ElseIf strIncoming.ToLower = "dline" Then
            frmTerminal.Terminal_IO.Append(strMargin & Inflate.Inflate("", intCMDLOG_Length + 21 - Len(strTime), , "=") & strTime, True)
        ElseIf strIncoming.ToLower = "star" Then
            frmTerminal.Terminal_IO.Append(strMargin & Inflate.Inflate("", intCMDLOG_Length + 21 - Len(strTime), , "*") & strTime, True)
        ElseIf Mid(strIncoming.ToLower, 1, 1) = "/" Then
            If Len(strIncoming) > 1 Then
                chrLine_Character_Replacement = CChar(Mid(strIncoming, 2, 1))
                frmTerminal.Terminal_IO.Append(Inflate.Inflate(Inflate.Inflate(" ", 9, , chrLine_Character_Replacement) & Mid(strIncoming, 3, 100), 4 + intCMDLOG_Length + 5 + 21 - Len(strTime), , chrLine_Character_Replacement) & strTime, False)
            End If
        Else
            ' The loop prints the remaining text and then drops its first 63 characters, ending
            ' when fewer than 63 remain; the remainder, if any, gets one last line. A
            ' 150-character message leaves 87, then 24, giving three appends. A 63-character or
            ' 40-character message leaves "" after the first pass, because Mid past the end
            ' returns "", so it prints once.
            strIncoming_Temp = strIncoming
            Do
                frmTerminal.Terminal_IO.Append(strMargin & Inflate.Inflate(strIncoming_Temp, intCMDLOG_Length + 21 - Len(strTime)) & strTime, True)
                strIncoming_Temp = Mid(strIncoming_Temp, intCMDLOG_Length + 1, 10000)
            Loop Until Len(strIncoming_Temp) < intCMDLOG_Length
            If Len(strIncoming_Temp) > 0 Then frmTerminal.Terminal_IO.Append(strMargin & Inflate.Inflate(strIncoming_Temp, intCMDLOG_Length + 21 - Len(strTime)) & strTime, True)
        End If
    End Sub
    ''' <summary>
    ''' Forwarders from here on give other modules access to the private form instances without
    ''' exposing them.
    ''' </summary>
    Public Sub Slow_Time_Interval()
        frmMYPC_Taskbar.Slow_Clock()
    End Sub
    Public Sub Update_Task_Manager_Display()
        frmTask_Manager.Download_Tasks()
    End Sub
    ''' <summary>
    ''' Disconnects through the terminal form's own command; Close_Terminal calls this with False so
    ''' no notification is shown.
    ''' </summary>
    Public Sub Auto_Disconnect(ByVal blnNotification As Boolean)
        frmTerminal.CMD_Disconnect(blnNotification)
    End Sub
    Public Sub Refresh_Loading_Slider(ByVal strMessage As String)
        frmLoader.Update_Loading_Slider(strMessage, 0)
    End Sub
    Public Sub Refresh_The_Street_Mission_Agents()
        frmThe_Street.Download_Mission_Agents()
    End Sub
    ''' <summary>
    ''' Launch_Assistant is a toggle: it opens the assistant when closed but hides it when already
    ''' open, and Start_Tutorial runs in either case.
    ''' </summary>
    Public Sub Launch_Tutorial()
        Launch_Assistant()
        frmAssistant.Start_Tutorial()
    End Sub
    ''' <summary>
    ''' Puts the text in the terminal's command box and runs it, so external commands follow the
    ''' same path as typed ones. Type_Terminal_Command below only fills the box.
    ''' </summary>
    Public Sub Execute_Terminal_Command(ByVal External_Command As String)
        frmTerminal.txtCommand.Text = External_Command
        frmTerminal.Execute_Command()
    End Sub
    Public Sub Type_Terminal_Command(ByVal External_Command As String)
        frmTerminal.txtCommand.Text = External_Command
    End Sub
    ''' <summary>
    ''' Changes whether the nine desktop icons can be used, not whether they are shown;
    ''' Refresh_Window_Desktop_Icons controls visibility.
    ''' </summary>
    Public Sub GSI_Desktop_Icons(Optional ByVal Enabled As Boolean = True)
        blnGSI_Desktop_Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Email.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Explorer.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Finance.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Jukebox.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Logoff.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Notes.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_PCQ.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Shutdown.Enabled = Enabled
        frmMYPC_Desktop.picDesktop_Terminal.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' blnUser_Logged_In is set first because Refresh_Window_Desktop_Icons reads it to choose which
    ''' icons to show.
    ''' </summary>
    Public Sub Desktop_Login()
        blnUser_Logged_In = True
        Refresh_Window_Desktop_Icons()
        frmMYPC_Desktop.Logged_Out_Panel.Visible = False
        frmMYPC_Desktop.lblUser_Logged_In.Visible = True
        frmMYPC_Desktop.Show()
        frmMYPC_Taskbar.Normal_Clock()
        Switch_Taskbar(True)
    End Sub
    Public Sub Desktop_Logout()
        ' While a building infiltration is in progress the logged-out panel stays hidden, but the
        ' user is still marked logged out and the task manager and taskbar are forced closed.
        If blnBuilding_Infiltrated = False Then
            frmMYPC_Desktop.Logged_Out_Panel.Visible = True
        End If
        blnUser_Logged_In = False
        frmMYPC_Desktop.lblUser_Logged_In.Visible = False
        frmMYPC_Taskbar.Normal_Clock()
        Switch_Task_Manager(False, True)
        Switch_Taskbar(False, True)
    End Sub
    ''' <summary>
    ''' Only repositions the task manager, for example after the terminal's visibility changes,
    ''' because the "Tasks" placement depends on it.
    ''' </summary>
    Public Sub Move_Task_Manager()
        Prepare_Window("Tasks")
    End Sub
    ''' <summary>
    ''' Closes the assistant and clears TopMost on nine of the forms, some of which
    ''' Window_Visibilty_Protection may have set. The taskbar, desktop and downtown forms keep their
    ''' setting.
    ''' </summary>
    Public Sub Remove_Topmost_Fighters()
        Close_Assistant()
        frmEmail.TopMost = False
        frmPCQ.TopMost = False
        frmFinance.TopMost = False
        frmTerminal.TopMost = False
        frmFile_System.TopMost = False
        frmJukeBox.TopMost = False
        frmDufflebag.TopMost = False
        frmNotes.TopMost = False
        frmTask_Manager.TopMost = False
    End Sub
    ''' <summary>
    ''' True only when the logged-out panel and the flight progress panel are hidden and the
    ''' dufflebag is not visible. In every other case the function ends without Return and gives the
    ''' Boolean default False.
    ''' </summary>
    Public Function Desktop_Visibility() As Boolean
        If frmMYPC_Desktop.Logged_Out_Panel.Visible = False Then
            If frmMYPC_Desktop.Flight_Progress_Panel.Visible = False Then
                If blnWindow_Dufflebag_VISIBLE = False Then
                    Return True
                End If
            End If
        End If
    End Function
    Public Function Dialog_Visible() As Boolean
        Return frmDialog.Visible
    End Function

    ''' <summary>
    ''' Setting TopMost on and then off raises the desktop above the other windows without leaving
    ''' it pinned there.
    ''' </summary>
    Public Sub Force_Desktop_To_Front()
        frmMYPC_Desktop.TopMost = True
        frmMYPC_Desktop.TopMost = False
    End Sub

    ''' <summary>
    ''' The dialog covers the full 800x600 parent area when blnPrepare_Window_As_Parent is True, or
    ''' the 768x568 child area otherwise. The result is whatever DialogResult the dialog form holds
    ''' once Reload_Window_Messenger returns.
    ''' </summary>
    Public Function Message_Prompt(ByVal strMessage As String, Optional ByVal blnCreate_Yes_No_Buttons As Boolean = False, Optional ByVal intSpecific_Line_Count As Integer = 1, Optional ByVal blnPrepare_Window_As_Parent As Boolean = False, Optional ByVal blnCenter_Text As Boolean = True) As DialogResult
        If blnPrepare_Window_As_Parent = True Then
            Prepare_Window("Dialog_Parent")
        Else
            Prepare_Window("Dialog_Child")
        End If
        frmDialog.Reload_Window_Messenger(strMessage, blnCreate_Yes_No_Buttons, intSpecific_Line_Count, blnCenter_Text)
        Return frmDialog.DialogResult
    End Function
    ''' <summary>
    ''' Every launch path calls this after its window is set up, which shows the loader dialog over
    ''' the child area.
    ''' </summary>
    Public Sub GSI_Window_Loader()
        Prepare_Window("Dialog_Child")
        frmDialog.Reload_Window_Loader()
    End Sub
    ''' <summary>
    ''' Installer and uninstaller dialogs use the full parent area.
    ''' </summary>
    Public Sub Launch_Dialog_Program_Installer(ByVal strProgram_Relations As String, ByVal strApplication_Name As String)
        Prepare_Window("Dialog_Parent")
        frmDialog.Reload_Installing_Program(strProgram_Relations, strApplication_Name)
    End Sub
    Public Sub Launch_Dialog_Program_Uninstaller(ByVal strProgram_Relations As String, ByVal strApplication_Name As String)
        Prepare_Window("Dialog_Parent")
        frmDialog.Reload_Uninstalling_Program(strProgram_Relations, strApplication_Name)
    End Sub
    Public Sub Refresh_Window_Splash()
        frmsplash.Download_User_Data(True)
    End Sub
    Public Sub Refresh_Window_Finance()
        frmFinance.Download_Finance()
    End Sub
    Public Sub Refresh_Window_PCQ()
        frmPCQ.Reload_Window(-1)
    End Sub
    Public Sub Refresh_Window_The_Street()
        frmThe_Street.Generate_Dynamic_Street()
    End Sub
    Public Sub Refresh_Window_Downtown()
        frmdowntown.Download_Building_Profile()
    End Sub
    ''' <summary>
    ''' idxUser_File_Archive is saved at the start and restored at the end, so any navigation done
    ''' by calls in between, such as the PCQ authentication check, leaves the caller's position
    ''' unchanged.
    ''' </summary>
    Public Sub Refresh_Window_Desktop_Icons()
        Dim idxTemp As Short = idxUser_File_Archive
        ' Logged out hides the label and eight icons; the shutdown icon is left as it is in this
        ' branch.
        If blnUser_Logged_In = False Then
            frmMYPC_Desktop.lblUser_Logged_In.Visible = False
            frmMYPC_Desktop.picDesktop_Logoff.Visible = False
            frmMYPC_Desktop.picDesktop_Explorer.Visible = False
            frmMYPC_Desktop.picDesktop_Email.Visible = False
            frmMYPC_Desktop.picDesktop_Finance.Visible = False
            frmMYPC_Desktop.picDesktop_Jukebox.Visible = False
            frmMYPC_Desktop.picDesktop_Notes.Visible = False
            frmMYPC_Desktop.picDesktop_PCQ.Visible = False
            frmMYPC_Desktop.picDesktop_Terminal.Visible = False
        Else
            frmMYPC_Desktop.lblUser_Logged_In.Visible = True
            ' The logoff icon appears only once the user's demo mode is over.
            frmMYPC_Desktop.picDesktop_Logoff.Visible = User_Data(idxUser_Data).blnDemo_Mode_Over

            If Authenticate_GSI_Program_Launcher("pcq") = True Then
                frmMYPC_Desktop.picDesktop_PCQ.Visible = True
            Else
                frmMYPC_Desktop.picDesktop_PCQ.Visible = False
            End If
            frmMYPC_Desktop.picDesktop_Explorer.Visible = True
            frmMYPC_Desktop.picDesktop_Email.Visible = True
            frmMYPC_Desktop.picDesktop_Finance.Visible = True
            frmMYPC_Desktop.picDesktop_Jukebox.Visible = True
            frmMYPC_Desktop.picDesktop_Notes.Visible = True
            frmMYPC_Desktop.picDesktop_Terminal.Visible = True
            ' The shutdown icon is hidden while a countdown has begun and shown otherwise.
            If blnCountdown_Begun = True Then frmMYPC_Desktop.picDesktop_Shutdown.Visible = False Else frmMYPC_Desktop.picDesktop_Shutdown.Visible = True
        End If


        idxUser_File_Archive = idxTemp
    End Sub
    Public Sub Refresh_File_System()
        ' Reloads whatever path is currently in the address bar rather than a fixed location.
        frmFile_System.Download_User_HD(frmFile_System.AddressBar.Text)
    End Sub
    Public Sub Refresh_Email()
        frmEmail.Reload_Window()
    End Sub
    Public Sub Refresh_Terminal()
        frmTerminal.Download_PCQ()
        frmTerminal.Download_Routing_Table()
    End Sub

    ''' <summary>
    ''' Checks are made in priority order: an active assistant always hides the task manager, even
    ''' on a forced open; then a forced close; then a forced open; otherwise the current state is
    ''' toggled. Opening places it beside the terminal when the terminal is visible, reloads it and
    ''' switches the sidebar button to the skin's image index 2.
    ''' </summary>
    Public Sub Switch_Task_Manager(Optional ByVal blnForce_Open As Boolean = False, Optional ByVal blnForce_Close As Boolean = False)
        If blnWindow_Assistant_ACTIVE = True Then
            blnWindow_Task_Manager_VISIBLE = False
            frmTask_Manager.Hide()
        ElseIf blnForce_Close = True Then
            blnWindow_Task_Manager_VISIBLE = False
            frmTask_Manager.Hide()
        ElseIf blnForce_Open = True Then
            blnWindow_Task_Manager_VISIBLE = True
            Prepare_Window("Tasks")
            frmTask_Manager.Reload_Window()
            frmMYPC_Desktop.btnSidebar.BackgroundImage = Skins.imgbtnSidebar(2)
        ElseIf blnWindow_Task_Manager_VISIBLE = False Then
            blnWindow_Task_Manager_VISIBLE = True
            Prepare_Window("Tasks")
            frmTask_Manager.Reload_Window()
            frmMYPC_Desktop.btnSidebar.BackgroundImage = Skins.imgbtnSidebar(2)
        Else
            blnWindow_Task_Manager_VISIBLE = False
            frmTask_Manager.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Toggle; hiding also clears TopMost, and showing places the options form over the full parent
    ''' area before reloading it.
    ''' </summary>
    Public Sub Switch_Options()
        If blnWindow_Options_VISIBLE = True Then
            blnWindow_Options_VISIBLE = False
            frmOptions.Hide()
            frmOptions.TopMost = False
        Else
            blnWindow_Options_VISIBLE = True
            Prepare_Window("Options")
            frmOptions.Reload_Window()
        End If
    End Sub

    ''' <summary>
    ''' Shows the form named at slot 0, clears the hotkey latch so the next function key works
    ''' again, and copies the button flags onto the desktop. The desktop and unknown names show
    ''' nothing, but the latch is still cleared.
    ''' </summary>
    Public Sub Load_Active_Window()
        'shows the current top most window to show on screen
        Select Case strOpen_Windows(0)
            Case "Jukebox"
                frmJukeBox.Show()
            Case "Terminal"
                frmTerminal.Show()
            Case "Email"
                frmEmail.Show()
            Case "PCQ"
                frmPCQ.Show()
            Case "Explorer"
                frmFile_System.Show()
            Case "Finance Stats"
                frmFinance.Show()
            Case "Downtown"
                frmdowntown.Show()
            Case "Notes"
                frmNotes.Show()
        End Select
        blnHotkey_GSI_Launcher_Active = False

        If blnGSI_Button_Close_Visible = False Then
            frmMYPC_Desktop.btnClose.Visible = False
        Else
            frmMYPC_Desktop.btnClose.Visible = True
        End If
        If blnGSI_Button_Minimize_Visible = False Then
            frmMYPC_Desktop.btnMinimize.Visible = False
        Else
            frmMYPC_Desktop.btnMinimize.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Only the combination (False, True) hides the taskbar. Every other combination, including the
    ''' defaults and (True, True), shows it and makes it TopMost, so a call with no arguments shows
    ''' it rather than toggling.
    ''' </summary>
    Public Sub Switch_Taskbar(Optional ByVal blnForce_Visible As Boolean = False, Optional ByVal blnForce_Closed As Boolean = False)
        If blnForce_Visible = False And blnForce_Closed = True Then
            blnWindow_MYPC_Taskbar_VISIBLE = False
            frmMYPC_Taskbar.Hide()
        ElseIf blnForce_Visible = True And blnForce_Closed = False Then
            blnWindow_MYPC_Taskbar_VISIBLE = True
            frmMYPC_Taskbar.Show()
            frmMYPC_Taskbar.TopMost = True
        Else
            blnWindow_MYPC_Taskbar_VISIBLE = True
            frmMYPC_Taskbar.Show()
            frmMYPC_Taskbar.TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' Checks are made in the order forced close, forced open, then toggle. The message is used
    ''' only when opening. "Mail Alert" placement puts it in the bottom-right corner of the child
    ''' area.
    ''' </summary>
    Public Sub Switch_Mail_Alert(Optional ByVal strExternal_Message As String = "", Optional ByVal blnForce_Open As Boolean = False, Optional ByVal blnForce_Close As Boolean = False)
        If blnForce_Close = True Then
            blnWindow_Mail_Alert_VISIBLE = False
            frmMail_Alert.Hide()
        ElseIf blnForce_Open = True Then
            blnWindow_Mail_Alert_VISIBLE = True
            Prepare_Window("Mail Alert")
            frmMail_Alert.Reload_Window(strExternal_Message)
        ElseIf blnWindow_Mail_Alert_VISIBLE = False Then
            blnWindow_Mail_Alert_VISIBLE = True
            Prepare_Window("Mail Alert")
            frmMail_Alert.Reload_Window(strExternal_Message)
        Else
            blnWindow_Mail_Alert_VISIBLE = False
            frmMail_Alert.Hide()
        End If
    End Sub
    ''' <summary>
    ''' The two flags are not exclusive: with both True the window is opened and then closed at
    ''' once, and with neither nothing happens. Unlike Launch_Downtown this neither checks ACTIVE
    ''' nor hides the desktop.
    ''' </summary>
    Public Sub Switch_Downtown(Optional ByVal blnForce_Visible As Boolean = False, Optional ByVal blnForce_Closed As Boolean = False)
        If blnForce_Visible = True Then
            blnWindow_Downtown_VISIBLE = True
            blnWindow_Downtown_ACTIVE = True
            Prepare_Window("Downtown")
            frmdowntown.Show()
            frmdowntown.Reload_Window()
        End If
        If blnForce_Closed = True Then
            blnWindow_Downtown_VISIBLE = False
            blnWindow_Downtown_ACTIVE = False
            frmdowntown.Hide()
        End If
    End Sub
    ''' <summary>
    ''' A closed terminal is launched and a minimized one restored through the Minimize_Terminal
    ''' toggle; a terminal that is already visible is left alone.
    ''' </summary>
    Public Sub Maximize_Terminal()
        If blnWindow_Terminal_ACTIVE = False Then
            Launch_Terminal()
        ElseIf blnWindow_Terminal_ACTIVE = True And blnWindow_Terminal_VISIBLE = False Then
            Minimize_Terminal(False)
        End If
    End Sub
    Public Sub Launch_Loader()
        frmLoader.Reload_Window()
    End Sub
    ''' <summary>
    ''' The splash is shrunk to zero and then launched, and Prepare_Window gives it 800x600 unless
    ''' Launch_Splash exits early because the splash is already active. The loader is then hidden
    ''' and shrunk.
    ''' </summary>
    Public Sub Splash_First_Launch()
        frmsplash.Width = 0
        frmsplash.Height = 0
        Launch_Splash()
        frmLoader.Hide()
        frmLoader.Width = 0
        frmLoader.Height = 0
    End Sub
    ''' <summary>
    ''' The ACTIVE flag makes repeated calls no-ops until Close_Splash clears it.
    ''' </summary>
    Public Sub Launch_Splash()
        If blnWindow_Splash_ACTIVE = True Then
            Exit Sub
        Else
            blnWindow_Splash_VISIBLE = True
            blnWindow_Splash_ACTIVE = True
            Prepare_Window("Splash")
            frmsplash.Refresh_Screen_Buttons()
            frmsplash.Show()
        End If
    End Sub

    ''' <summary>
    ''' Street, desktop, taskbar clock and task manager are set up in that order, and the desktop is
    ''' shown last. The ACTIVE guard stops a second call from repeating it.
    ''' </summary>
    Public Sub Launch_MYPC_Desktop()
        If blnWindow_MYPC_Desktop_ACTIVE = True Then
            Exit Sub
        Else
            blnWindow_MYPC_Desktop_VISIBLE = True
            blnWindow_MYPC_Desktop_ACTIVE = True

            ' Showing the zero-size street form and hiding it at once makes the form load without
            ' being seen, before Reload_Window and street generation run on it.
            frmThe_Street.Height = 0
            frmThe_Street.Width = 0
            frmThe_Street.Show()
            frmThe_Street.Hide()
            frmThe_Street.Reload_Window()
            Refresh_Window_The_Street()
            ' Pushing "MYPC_Desktop" onto the stack hides the close and minimize buttons, since
            ' the desktop is then on top.
            Add_Window_QUE("MYPC_Desktop")
            Prepare_Window("Desktop")
            frmMYPC_Desktop.Reload_Window()
            frmMYPC_Taskbar.Normal_Clock()
            Initialize_Task_Manager(-1)
            Start_Proccess("system tasks", 1, "", "", False)
            frmMYPC_Desktop.Show()
        End If
    End Sub

    Public Sub Launch_MYPC_Taskbar()
        If blnWindow_MYPC_Taskbar_ACTIVE = True Then
            Exit Sub
        Else
            blnWindow_MYPC_Taskbar_VISIBLE = True
            blnWindow_MYPC_Taskbar_ACTIVE = True
            With frmMYPC_Taskbar
                ' The taskbar sits 16 pixels in from the left and bottom of the 800x600 parent
                ' area: top = parent top + 600 - 24 - 16 = parent top + 560, and width 768 = 800 -
                ' 2 * 16.
                .Top = (intWindow_Parent_Top + 600) - 24 - 16
                .Left = intWindow_Parent_Left + 16
                .Width = 768
                .Height = 24
            End With
            ' Unpauses the game when the taskbar first appears.
            PauseGame(False)
            frmMYPC_Taskbar.Reload_Window()
            frmMYPC_Taskbar.Show()
        End If
    End Sub
    ''' <summary>
    ''' Opens the email window when it is closed and the user is logged in, or restores it when
    ''' minimized; a visible window is only refreshed.
    ''' </summary>
    Public Sub Launch_Email()
        ' With blnCRC_Delayed_Validation_Failed set, the desktop logs out, the screen size is
        ' reset and End stops the whole program, so nothing after this runs. The same check opens
        ' each of the next four launchers.
        If blnCRC_Delayed_Validation_Failed = True Then
            Desktop_Logout()
            Reset_Screen_Size()
            End
        End If
        ' Flags are set before Add_Window_QUE so the status is already 2 when the other windows
        ' are minimized. The process name given to Start_Proccess is the one Close_Email later
        ' passes to End_Proccess.
        If Window_Status("Email") = 0 And blnUser_Logged_In = True Then
            blnWindow_Email_VISIBLE = True
            blnWindow_Email_ACTIVE = True
            Prepare_Window("Email")
            Add_Window_QUE("Email")
            frmEmail.Reload_Window()
            Start_Proccess("email.exe", 1, "", "", False)
            GSI_Window_Loader()
        ElseIf Window_Status("Email") = 1 Then
            Minimize_Email(False)
        End If
        ' Runs in every case, including when the user is not logged in or the window is already
        ' visible.
        frmEmail.Download_Folder_Messages()
    End Sub
    ''' <summary>
    ''' External_Request_Index of -1 means no specific request. When the window is minimized and an
    ''' index of 0 or more is given, it is reloaded with that index before being restored. A visible
    ''' window ignores the index.
    ''' </summary>
    Public Sub Launch_PCQ(Optional ByVal External_Request_Index As Integer = -1)
        If blnCRC_Delayed_Validation_Failed = True Then
            Desktop_Logout()
            Reset_Screen_Size()
            End
        End If
        If Window_Status("PCQ") = 0 And blnUser_Logged_In = True Then
            blnWindow_PCQ_VISIBLE = True
            blnWindow_PCQ_ACTIVE = True
            Prepare_Window("PCQ")
            Add_Window_QUE("PCQ")
            frmPCQ.Reload_Window(External_Request_Index)
            Start_Proccess("pcq.exe", 1, "", "", False)
            GSI_Window_Loader()
        ElseIf Window_Status("PCQ") = 1 And External_Request_Index > -1 Then
            frmPCQ.Reload_Window(External_Request_Index)
            Minimize_PCQ(False)
        ElseIf Window_Status("PCQ") = 1 Then
            Minimize_PCQ(False)
        End If
    End Sub
    Public Sub Launch_Finance()
        If blnCRC_Delayed_Validation_Failed = True Then
            Desktop_Logout()
            Reset_Screen_Size()
            End
        End If
        ' Same open-or-restore pattern as Launch_Email under the stack name "Finance Stats".
        If Window_Status("Finance Stats") = 0 And blnUser_Logged_In = True Then
            blnWindow_Finance_VISIBLE = True
            blnWindow_Finance_ACTIVE = True
            Prepare_Window("Finance Stats")
            Add_Window_QUE("Finance Stats")
            frmFinance.Reload_Window()
            Start_Proccess("finances.exe", 1, "", "", False)
            GSI_Window_Loader()
        ElseIf Window_Status("Finance Stats") = 1 Then
            Minimize_Finance(False)
        End If
    End Sub
    ''' <summary>
    ''' Same open-or-restore pattern under "Terminal". The request string is also passed to
    ''' Reload_Window when the terminal is opened fresh.
    ''' </summary>
    Public Sub Launch_Terminal(Optional ByVal External_Request_String As String = "")
        If blnCRC_Delayed_Validation_Failed = True Then
            Desktop_Logout()
            Reset_Screen_Size()
            End
        End If
        If Window_Status("Terminal") = 0 And blnUser_Logged_In = True Then
            blnWindow_Terminal_VISIBLE = True
            blnWindow_Terminal_ACTIVE = True
            Prepare_Window("Terminal")
            Add_Window_QUE("Terminal")
            frmTerminal.Reload_Window(External_Request_String)
            Start_Proccess("terminal.exe", 1, "", "", False)
            GSI_Window_Loader()
        ElseIf Window_Status("Terminal") = 1 Then
            Minimize_Terminal(False)
        End If
        ' Always runs, so the default "" clears any half-typed command even when the terminal was
        ' already visible.
        frmTerminal.txtCommand.Text = External_Request_String
    End Sub
    Public Sub Launch_File_System()
        If blnCRC_Delayed_Validation_Failed = True Then
            Desktop_Logout()
            Reset_Screen_Size()
            End
        End If
        ' Same pattern under the stack name "Explorer", paired with the process name
        ' "explorer.exe".
        If Window_Status("Explorer") = 0 And blnUser_Logged_In = True Then
            blnWindow_File_System_VISIBLE = True
            blnWindow_File_System_ACTIVE = True
            Prepare_Window("Explorer")
            Add_Window_QUE("Explorer")
            frmFile_System.Reload_Window()
            Start_Proccess("explorer.exe", 1, "", "", False)
            GSI_Window_Loader()
        ElseIf Window_Status("Explorer") = 1 Then
            Minimize_File_System(False)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the desktop with the full-screen street. Desktop, sidebar and taskbar are marked
    ''' not visible, and only the desktop form itself is hidden here. Close_The_Street reverses
    ''' this.
    ''' </summary>
    Public Sub Launch_The_Street()
        If blnWindow_The_Street_ACTIVE = True Then
            Exit Sub
        Else
            blnWindow_The_Street_VISIBLE = True
            blnWindow_The_Street_ACTIVE = True
            blnWindow_MYPC_Desktop_VISIBLE = False
            blnWindow_MYPC_Sidebar_VISIBLE = False
            blnWindow_MYPC_Taskbar_VISIBLE = False
            Prepare_Window("The Streets")
            frmThe_Street.Reload_Window()
            frmMYPC_Taskbar.Slow_Clock()
            frmMYPC_Taskbar.Slow_Clock()
            frmThe_Street.Show()
            frmMYPC_Desktop.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Same hand-over as Launch_The_Street, but the downtown form is shown before it is reloaded.
    ''' </summary>
    Public Sub Launch_Downtown()
        If blnWindow_Downtown_ACTIVE = True Then
            Exit Sub
        Else
            blnWindow_Downtown_VISIBLE = True
            blnWindow_Downtown_ACTIVE = True
            blnWindow_MYPC_Desktop_VISIBLE = False
            blnWindow_MYPC_Sidebar_VISIBLE = False
            blnWindow_MYPC_Taskbar_VISIBLE = False
            Prepare_Window("Downtown")
            frmdowntown.Show()
            frmdowntown.Reload_Window()
            frmMYPC_Desktop.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Launching needs no login here; HotKeys checks login before calling. A visible launch hides
    ''' the taskbar, and Minimize_Jukebox shows it again when the jukebox is minimized.
    ''' </summary>
    Public Sub Launch_Jukebox(ByVal Jukebox_Visible As Boolean)
        If Window_Status("Jukebox") = 0 Then
            blnWindow_JukeBox_VISIBLE = True
            blnWindow_JukeBox_ACTIVE = True
            Add_Window_QUE("Jukebox")
            ' For a hidden launch the window is collapsed and Close_JukeBox runs at once. Status
            ' is 2 at that point, so no restore happens and both flags are cleared. The lines
            ' after the If still run, so the form is reloaded and jukebox.exe started with the
            ' window not counted as open.
            If Jukebox_Visible = False Then
                frmJukeBox.Height = 0
                frmJukeBox.Width = 0
                Close_JukeBox()
            Else
                Prepare_Window("Jukebox")
                GSI_Window_Loader()
            End If
            Switch_Taskbar(False, True)

            frmJukeBox.Reload_Window()
            Start_Proccess("jukebox.exe", 1, "", "", False)
        ElseIf Window_Status("Jukebox") = 1 Then
            Minimize_Jukebox(False)
        End If
    End Sub
    ''' <summary>
    ''' The dufflebag covers the full parent area and does not use the window stack; the ACTIVE
    ''' guard makes repeat calls no-ops.
    ''' </summary>
    Public Sub Launch_Dufflebag()
        If blnWindow_Dufflebag_ACTIVE = True Then
            Exit Sub
        Else
            blnWindow_Dufflebag_VISIBLE = True
            blnWindow_Dufflebag_ACTIVE = True
            Prepare_Window("Dufflebag")
            frmDufflebag.Reload_Window()
            frmDufflebag.Show()
        End If
    End Sub
    ''' <summary>
    ''' The open path does not pause the game; only restoring through Minimize_Notes does, and
    ''' minimizing or closing unpauses it.
    ''' </summary>
    Public Sub Launch_Notes(Optional ByVal External_Request_String As String = "")
        If Window_Status("Notes") = 0 And blnUser_Logged_In = True Then
            blnWindow_Notes_VISIBLE = True
            blnWindow_Notes_ACTIVE = True
            Prepare_Window("Notes")
            Add_Window_QUE("Notes")
            frmNotes.Reload_Window(External_Request_String)
            Start_Proccess("notebook.exe", 1, "", "", False)
            GSI_Window_Loader()
        ElseIf Window_Status("Notes") = 1 Then
            Minimize_Notes(False)
        End If
    End Sub
    ''' <summary>
    ''' Toggle. While the assistant is active, Switch_Task_Manager keeps the task manager hidden.
    ''' </summary>
    Public Sub Launch_Assistant()
        If blnWindow_Assistant_ACTIVE = True Then
            blnWindow_Assistant_ACTIVE = False
            blnWindow_Assistant_VISIBLE = False
            frmAssistant.Hide()
        Else
            blnWindow_Assistant_ACTIVE = True
            blnWindow_Assistant_VISIBLE = True
            Prepare_Window("Assistant")
            frmAssistant.Reload_Window()
            frmAssistant.Show()

        End If
    End Sub
    ''' <summary>
    ''' Ends the demo stage: every window is torn down, the jail story is shown modally, and the
    ''' user's save data is then rebuilt behind a progress prompt before Shutdown(False). The
    ''' rebuild resets the clock and PC, resets company relationships, deletes hardware, viruses,
    ''' missions, queue entries, servers and the file archive, then issues new ones.
    ''' </summary>
    Public Sub Launch_FBI_Arrest()
        Dim FBI_Raid As New Jail
        Dim Prompt As New Progress_Bar
        Dim idxDummy As Short
        Dim dtmCurrent_Date As Date
        Dim strName As String = User_Data(idxUser_Data).strName
        ' The jail form covers the full 800x600 parent area.
        FBI_Raid.Left = intWindow_Parent_Left
        FBI_Raid.Top = intWindow_Parent_Top
        FBI_Raid.Height = 600
        FBI_Raid.Width = 800

        Switch_Taskbar(False, True)
        Switch_Task_Manager(False, True)
        Switch_Mail_Alert("", False, True)
        PauseGame(True)
        Close_Terminal()
        Close_Email()
        Close_Assistant()
        Close_File_System()
        Close_Finance()
        Close_JukeBox()
        Close_PCQ()
        Close_Notes()
        Close_Assistant()
        FBI_Raid.strDialogs(0) = "During the night, the police and FBI had stormed your apartment.  Shortly after they arrested you, the FBI sits you down in a small room and demands answers to questions you know nothing of.  They keep interrogating you and bring up the hard facts.  They had traced your IP address, recorded DNS and ISP logs, and verified their findings with information from the very computer Demetrius gave you.  All of their evidence points to your direct involvement in the recent high-tech digital crimes against some of the largest corporations in the world.  It was then that you realized Demetrius had set you up to deliberately take this fall."
        FBI_Raid.strDialogs(1) = "After being tried for obstruction of justice and violations of the computer crimes act, you were sentenced to 4 years in jail; after 6 months all charges were surprisingly dropped and you were set free.  You arranged to meet with Vince because you want to know who got you out of prison; in addition, you are determined to put Demetrius in a cage of his own.  Vince doesn’t know who changed your prison records; but he does agree that Demetrius’s actions were shady and all of his crew believes something must be done; however, they are too afraid to do something about it from the inside.  Vince gets you setup with the only notebook he can spare and after about an hour contemplating the future you receive a very enticing e-mail."
        FBI_Raid.Reload()
        ' ShowDialog blocks until the story form closes, so none of the data changes happen before
        ' the user dismisses it.
        FBI_Raid.ShowDialog()
        ' 17 matches the number of Advance calls below, counting the one with an empty message, so
        ' the bar ends full.
        Prompt.intTotal_Increments = 17
        Prompt.Reload("Please be patient while proccessing ...", True)
        ' The desktop is locked during the rebuild, and DoEvents lets the prompt paint before the
        ' long work starts.
        Lock_Desktop(True)
        blnGSI_Desktop_Enabled = False
        Application.DoEvents()


        Prompt.Advance("Modifiying User Data ...")
        dtmCurrent_Date = Nothing
        ' The game clock is set to 2:15 PM on the current day and month. The year is stored as its
        ' offset from 2000, and day 31 is stored as 30.
        dtmCurrent_Date = Now
        With User_Data(idxUser_Data)
            .blnDemo_Mode_Over = True
            .intInprisonments += 1
            .intTimeDay = CShort(dtmCurrent_Date.Day)
            .intTimeHour = 2
            .intTimeMinute = 15
            .intTimeMonth = CShort(dtmCurrent_Date.Month)
            .intTimeYear = CShort(dtmCurrent_Date.Year - 2000)
            .strTimeAMPM = "PM"
            If .intTimeDay = 31 Then .intTimeDay -= 1
        End With

        Prompt.Advance("Modifiying PC Data ...")
        With User_PC(idxUser_PC)
            .intPCQ_Version = 0
            .intSoftwareAge = 0
            .intPCQ_Space = 0
            .strIP = Generate_WANIP_Address()
            ' The PC is reset to the computer record at index 0. Bandwidth comes from its first
            ' matching connection flag in the order optical 1000, wireless 500, LAN 250, modem 50;
            ' with no flag set the old bandwidth is kept.
            .strNotebook_Model = Data_Computers(0).strName
            If Data_Computers(0).blnOptical = True Then
                .intBandwidth = 1000
            ElseIf Data_Computers(0).blnWireless = True Then
                .intBandwidth = 500
            ElseIf Data_Computers(0).blnLAN = True Then
                .intBandwidth = 250
            ElseIf Data_Computers(0).blnModem = True Then
                .intBandwidth = 50
            End If
            .intBenchmark = Data_Computers(0).intRating
        End With

        Prompt.Advance("Resting Corporate Relationships ...")
        ' Walks every company record with first/next and sets the relationship to 50.
        If Nav.db_User_Companies("first", True) = True Then
            Do
                User_Companies(idxUser_Companies).intUser_Relationship = 50
            Loop While Nav.db_User_Companies("next", True) = True
        End If
        Prompt.Advance("Removing Hardware ...")
        If Nav.db_User_Hardware("first", True) = True Then
            Do
                ' The shared index is saved before each Delete and restored after it, so the
                ' following "next" step starts from the same position whatever Delete does to the
                ' index. The same pattern is used for viruses, missions, queue entries, servers
                ' and the archive.
                idxDummy = idxUser_Hardware
                Delete.db_User_Hardware(idxUser_Hardware)
                idxUser_Hardware = idxDummy
            Loop While Nav.db_User_Hardware("next", True) = True
        End If

        Prompt.Advance("Destorying Viruses Relationships ...")
        If Nav.db_User_Virus("first", True) = True Then
            Do
                idxDummy = idxUser_Virus
                Delete.db_User_Virus(idxUser_Virus)
                idxUser_Virus = idxDummy
            Loop While Nav.db_User_Virus("next", True) = True
        End If

        Prompt.Advance("Perging Missions ...")
        If Nav.db_User_Missions("first", True) = True Then
            Do
                idxDummy = idxUser_Missions
                Delete.db_User_Missions(idxUser_Missions)
                idxUser_Missions = idxDummy
            Loop While Nav.db_User_Missions("next", True) = True
        End If

        Prompt.Advance("Perging QUES ...")
        If Nav.db_User_QUE("first", True) = True Then
            Do
                idxDummy = idxUser_QUE
                Delete.db_User_QUE(idxUser_QUE)
                idxUser_QUE = idxDummy
            Loop While Nav.db_User_QUE("next", True) = True
        End If

        Prompt.Advance("Initializing Servers ...")
        If Nav.db_User_Servers("first", True) = True Then
            Do
                idxDummy = idxUser_Servers
                ' Servers and archive entries are deleted with the extra flags False, and each
                ' table is sorted once after its loop rather than after every delete.
                Delete.db_User_Servers(idxUser_Servers, False)
                idxUser_Servers = idxDummy
            Loop While Nav.db_User_Servers("next", True) = True
            Sort.db_User_Servers()
        End If


        Prompt.Advance("Erasing File Archive ...")
        If Nav.db_User_File_Archive("first", True) = True Then
            Do
                idxDummy = idxUser_File_Archive
                Delete.db_User_File_Archive(idxUser_File_Archive, False, False)
                idxUser_File_Archive = idxDummy
            Loop While Nav.db_User_File_Archive("next", True) = True
            Sort.db_User_File_Archive()
        End If

        Prompt.Advance("")

        ' The subscription is removed and a fresh "Current Week" subscription entry is added to
        ' the archive.
        Remove_SS_Subscription(False)
        Add.db_User_File_Archive("users", "Current Week", "Subscription", "", 0, 0, 0, "Get Local Date", False, 3, True, False, True)
        Prompt.Advance("Issuing New Notebook")
        ' The old notebook is removed and computer 0 is added as the user's hardware with its
        ' size.
        Remove_Old_Notebook()
        With Data_Computers(0)
            Add.db_User_Hardware(.strName, False, 0, 0, 0, .intSize)
        End With


        Prompt.Advance("Creating New Continuous QUES")


        ' Five recurring queue entries are scheduled at different FutureTime offsets; their type
        ' codes are passed exactly as given.
        Add.db_User_QUE(32, FutureTime(0, 0, 2, False, False), "", "", "")
        Add.db_User_QUE(33, FutureTime(0, 0, 1, False, False), "", "", "")
        Add.db_User_QUE(35, FutureTime(0, 2, 0, False, False), "", "", "")
        Add.db_User_QUE(1, FutureTime(5, 0, 0, False, False), "", "", "")
        Add.db_User_QUE(2, FutureTime(0, 1, 0, False, False), "", "", "")


        ' A quarantine archive entry is created under the newly generated IP from the PC reset
        ' above.
        Add.db_User_File_Archive(User_PC(idxUser_PC).strIP, "global", "quarantine", "", 0, 0, 0, "Get Local Date", True, "", True, False, True)
        Prompt.Advance("Generating New Servers")
        Generate_User_Servers()
        Prompt.Advance("Generating Prove Your Worth")
        ' If this mission cannot be generated a message is shown, but the rebuild continues.
        If Generate_Static_Mission("Prove Your Worth 1", -1) = False Then
            Message_Prompt("Prove Your Worth 1 was unable to be generated.  Try deleteing this account and creating a new one.  If the problem persists please contact support@gamesite.example", False, 3, True, True)


        End If
        Prompt.Advance("Generating Static Missions")
        If Nav.db_Data_Missions("first") = True Then
            Do
                ' Every data mission not marked as a game mission gets a static mission.
                ' idxData_Missions is saved and restored around each call so the first/next walk
                ' is not disturbed.
                If Data_Missions(idxData_Missions).blnGame_Mission = False Then
                    idxDummy = idxData_Missions
                    Generate_Static_Mission("", idxData_Missions)
                    idxData_Missions = idxDummy
                End If
            Loop While Nav.db_Data_Missions("next") = True
        End If
        Prompt.Advance("Generating Dynamic Missions")
        Dim idxMission As Short
        ' The upper bound is evaluated once: companies / user records * 1.5 + 1, and CShort rounds
        ' halves to even. For example 20 companies and 4 users give 8.5, which becomes 8, so
        ' indexes 0 to 8 ask for nine missions.
        For idxMission = 0 To CShort((intUser_Companies_Records / intUser_Data_Records) * 1.5 + 1)
            ' Decrementing the loop variable repeats that index, so a failed generation is retried
            ' and does not count toward the total.
            If Generate_Dynamic_Missions("", "") = False Then idxMission = idxMission - 1
        Next
        Prompt.Advance("Preparing for Logoff ...")
        Lock_Desktop(False)
        blnGSI_Desktop_Enabled = True
        Shutdown(False)
    End Sub
    ''' <summary>
    ''' Arrest that sends the player back to the last save: windows are torn down, strArrest_Message
    ''' is shown in the jail form, the user databases are purged and the game shuts down without
    ''' credits.
    ''' </summary>
    Public Sub Launch_Arrest(ByVal strArrest_Message As String, ByVal intSentence_Years As Short)

        Dim FBI_Raid As New Jail
        Dim strName As String = User_Data(idxUser_Data).strName
        FBI_Raid.Left = intWindow_Parent_Left
        FBI_Raid.Top = intWindow_Parent_Top
        FBI_Raid.Height = 600
        FBI_Raid.Width = 800

        Switch_Taskbar(False, True)
        Switch_Task_Manager(False, True)
        Switch_Mail_Alert("", False, True)
        PauseGame(True)
        ' True tells Close_Downtown the user is leaving for good, so when no building is
        ' infiltrated the desktop does not return to its logged-out screen and the taskbar is not
        ' reshown.
        Close_Downtown(True)
        Close_Terminal()
        Close_Email()
        Close_File_System()
        Close_Finance()
        Close_JukeBox()
        Close_PCQ()
        Close_Notes()
        Close_Assistant()
        Switch_Taskbar(False, True)
        FBI_Raid.strDialogs(0) = strArrest_Message
        FBI_Raid.Reload()
        FBI_Raid.ShowDialog()
        FBI_Raid.Close()
        Message_Prompt("You have been caught, and instead of rotting in jail you will be returned to your last save until your quest is complete.")
        ' The profile marker is set to "User" before Perge_User_Databases runs.
        strCurrent_Database_Profile_Loaded = "User"
        Perge_User_Databases()
        Shutdown(False)
    End Sub

    ''' <summary>
    ''' Toggle. Minimizing records the window on the taskbar list, then removes it from the open
    ''' stack in that order, because Add_Minimized_QUE leaves the name in slot 0. Restoring does the
    ''' reverse and pushes the window on top, which minimizes the others. blnAfterwords_Close True
    ''' updates both arrays but skips Show; the Close_ routines use this.
    ''' </summary>
    Public Sub Minimize_Email(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_Email_VISIBLE = True Then
            blnWindow_Email_VISIBLE = False
            Add_Minimized_QUE("Email")
            Remove_Window_QUE("Email")
            frmEmail.Hide()
            Update_GSI_Button_Visibilities()
        Else
            blnWindow_Email_VISIBLE = True
            Remove_Minimized_QUE("Email")
            Add_Window_QUE("Email")
            Update_GSI_Button_Visibilities()
            frmEmail.Download_Folder_Messages() 'comment out and nothing will reread the format
            If blnAfterwords_Close = False Then frmEmail.Show()
        End If
    End Sub
    ''' <summary>
    ''' Same toggle for PCQ, with no reload on restore.
    ''' </summary>
    Public Sub Minimize_PCQ(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_PCQ_VISIBLE = True Then
            blnWindow_PCQ_VISIBLE = False
            Add_Minimized_QUE("PCQ")
            Remove_Window_QUE("PCQ")
            frmPCQ.Hide()
            Update_GSI_Button_Visibilities()
        Else
            blnWindow_PCQ_VISIBLE = True
            Remove_Minimized_QUE("PCQ")
            Add_Window_QUE("PCQ")
            Update_GSI_Button_Visibilities()
            If blnAfterwords_Close = False Then frmPCQ.Show()
        End If
    End Sub
    ''' <summary>
    ''' Same toggle; restoring refreshes the finance figures before the window is shown.
    ''' </summary>
    Public Sub Minimize_Finance(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_Finance_VISIBLE = True Then
            blnWindow_Finance_VISIBLE = False
            Add_Minimized_QUE("Finance Stats")
            Remove_Window_QUE("Finance Stats")
            frmFinance.Hide()
            Update_GSI_Button_Visibilities()
        Else
            blnWindow_Finance_VISIBLE = True
            Remove_Minimized_QUE("Finance Stats")
            Add_Window_QUE("Finance Stats")
            Refresh_Window_Finance()
            Update_GSI_Button_Visibilities()
            If blnAfterwords_Close = False Then frmFinance.Show()
        End If
    End Sub
    ''' <summary>
    ''' Minimizing also forces the task manager closed, since its "Tasks" placement is beside the
    ''' terminal. Restoring reloads the PCQ and routing table even when blnAfterwords_Close
    ''' suppresses Show.
    ''' </summary>
    Public Sub Minimize_Terminal(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_Terminal_VISIBLE = True Then
            blnWindow_Terminal_VISIBLE = False
            Add_Minimized_QUE("Terminal")
            Remove_Window_QUE("Terminal")
            frmTerminal.Hide()
            Update_GSI_Button_Visibilities()
            If blnWindow_Task_Manager_VISIBLE = True Then Switch_Task_Manager(False, True)
        Else
            blnWindow_Terminal_VISIBLE = True
            Remove_Minimized_QUE("Terminal")
            Add_Window_QUE("Terminal")
            Update_GSI_Button_Visibilities()
            If blnAfterwords_Close = False Then frmTerminal.Show()
            frmTerminal.Download_PCQ()
            frmTerminal.Download_Routing_Table()
        End If
    End Sub
    ''' <summary>
    ''' Restoring reloads the "CURRENT" folder before showing.
    ''' </summary>
    Public Sub Minimize_File_System(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_File_System_VISIBLE = True Then
            blnWindow_File_System_VISIBLE = False
            Add_Minimized_QUE("Explorer")
            Remove_Window_QUE("Explorer")
            frmFile_System.Hide()
            Update_GSI_Button_Visibilities()
        Else
            blnWindow_File_System_VISIBLE = True
            Remove_Minimized_QUE("Explorer")
            Add_Window_QUE("Explorer")
            Update_GSI_Button_Visibilities()
            frmFile_System.Download_User_HD("CURRENT")
            If blnAfterwords_Close = False Then frmFile_System.Show()
        End If
    End Sub
    ''' <summary>
    ''' The taskbar is shown while the jukebox is minimized and hidden again when it is restored.
    ''' </summary>
    Public Sub Minimize_Jukebox(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_JukeBox_VISIBLE = True Then
            blnWindow_JukeBox_VISIBLE = False
            Add_Minimized_QUE("Jukebox")
            Remove_Window_QUE("Jukebox")
            frmJukeBox.Hide()
            Switch_Taskbar(True)
            Update_GSI_Button_Visibilities()
        Else
            blnWindow_JukeBox_VISIBLE = True
            Remove_Minimized_QUE("Jukebox")
            Add_Window_QUE("Jukebox")
            Update_GSI_Button_Visibilities()
            Switch_Taskbar(False, True)
            If blnAfterwords_Close = False Then frmJukeBox.Show()
        End If

    End Sub
    ''' <summary>
    ''' The game is paused while notes are on screen and unpaused when they are minimized.
    ''' </summary>
    Public Sub Minimize_Notes(Optional ByVal blnAfterwords_Close As Boolean = False)
        If blnWindow_Notes_VISIBLE = True Then
            blnWindow_Notes_VISIBLE = False
            Add_Minimized_QUE("Notes")
            Remove_Window_QUE("Notes")
            frmNotes.Hide()
            Update_GSI_Button_Visibilities()
            PauseGame(False)
        Else
            blnWindow_Notes_VISIBLE = True
            Remove_Minimized_QUE("Notes")
            Add_Window_QUE("Notes")
            Update_GSI_Button_Visibilities()
            If blnAfterwords_Close = False Then frmNotes.Show()
            PauseGame(True)
        End If
    End Sub

    ''' <summary>
    ''' The splash is shrunk to zero as well as hidden, and both flags are cleared so Launch_Splash
    ''' can run again.
    ''' </summary>
    Public Sub Close_Splash()
        blnWindow_Splash_VISIBLE = False
        blnWindow_Splash_ACTIVE = False
        frmsplash.Width = 0
        frmsplash.Height = 0
        frmsplash.Hide()
    End Sub

    ''' <summary>
    ''' When a user is logged in the flag is cleared and the game saved before the desktop leaves
    ''' the stack. Closing always ends with the splash screen reloaded and shown.
    ''' </summary>
    Public Sub Close_MYPC_Desktop()
        blnWindow_MYPC_Desktop_VISIBLE = False
        blnWindow_MYPC_Desktop_ACTIVE = False
        If blnUser_Logged_In = True Then
            Prepare_Window("Dialog_Child")
            Initialize_Task_Manager(-1)
            blnUser_Logged_In = False
            SaveGame()
        End If
        Remove_Window_QUE("MYPC_Desktop")
        frmMYPC_Desktop.Hide()
        Refresh_Window_Splash()
        Launch_Splash()
    End Sub

    Public Sub Close_MYPC_Taskbar()
        blnWindow_MYPC_Taskbar_VISIBLE = False
        blnWindow_MYPC_Taskbar_ACTIVE = False
        frmMYPC_Taskbar.Hide()
        ' The taskbar clock timer is stopped as well as the form hidden.
        frmMYPC_Taskbar.Clock.Enabled = False
    End Sub
    ''' <summary>
    ''' Status 0 means nothing to do. A minimized window is first restored with blnAfterwords_Close
    ''' True, so it leaves the taskbar list and returns to the open stack without being shown, where
    ''' Remove_Window_QUE then takes it out. The same pattern is used by the other Close_ routines
    ''' for stack windows.
    ''' </summary>
    Public Sub Close_Email()
        If Window_Status("Email") = 0 Then Exit Sub
        If Window_Status("Email") = 1 Then Minimize_Email(True)

        blnWindow_Email_VISIBLE = False
        blnWindow_Email_ACTIVE = False
        Remove_Window_QUE("Email")
        End_Proccess("email.exe", -1)

        frmEmail.Hide()
    End Sub
    Public Sub Close_PCQ()
        If Window_Status("PCQ") = 0 Then Exit Sub
        If Window_Status("PCQ") = 1 Then Minimize_PCQ(True)
        blnWindow_PCQ_VISIBLE = False
        blnWindow_PCQ_ACTIVE = False
        Remove_Window_QUE("PCQ")
        End_Proccess("pcq.exe", -1)

        frmPCQ.Hide()
    End Sub
    Public Sub Close_Finance()
        If Window_Status("Finance Stats") = 0 Then Exit Sub
        If Window_Status("Finance Stats") = 1 Then Minimize_Finance(True)

        blnWindow_Finance_VISIBLE = False
        blnWindow_Finance_ACTIVE = False
        Remove_Window_QUE("Finance Stats")
        End_Proccess("finances.exe", -1)

        frmFinance.Hide()
    End Sub
    Public Sub Close_Terminal()
        If Window_Status("Terminal") = 0 Then Exit Sub
        If Window_Status("Terminal") = 1 Then Minimize_Terminal(True)

        blnWindow_Terminal_VISIBLE = False
        blnWindow_Terminal_ACTIVE = False
        ' The session is disconnected without notification, and the task manager is closed because
        ' it is placed next to the terminal.
        Auto_Disconnect(False)
        Remove_Window_QUE("Terminal")
        End_Proccess("terminal.exe", -1)


        frmTerminal.Hide()
        If blnWindow_Task_Manager_VISIBLE = True Then Switch_Task_Manager(False, True)
    End Sub
    Public Sub Close_File_System()
        If Window_Status("Explorer") = 0 Then Exit Sub
        If Window_Status("Explorer") = 1 Then Minimize_File_System(True)

        blnWindow_File_System_VISIBLE = False
        blnWindow_File_System_ACTIVE = False
        Remove_Window_QUE("Explorer")
        End_Proccess("explorer.exe", -1)

        frmFile_System.Hide()
    End Sub

    ''' <summary>
    ''' Returns from the street to the desktop showing its logged-out screen, with the taskbar clock
    ''' back to normal.
    ''' </summary>
    Public Sub Close_The_Street()
        blnWindow_The_Street_VISIBLE = False
        blnWindow_The_Street_ACTIVE = False
        blnWindow_MYPC_Desktop_VISIBLE = True
        frmThe_Street.Hide()

        frmMYPC_Desktop.Show()
        frmMYPC_Desktop.Return_To_Logged_Out()
        frmMYPC_Taskbar.Normal_Clock()

    End Sub
    ''' <summary>
    ''' The desktop is always shown. With a building infiltrated its logged-out panel is hidden and
    ''' the taskbar shown; otherwise, unless the user is logging out for good, it returns to the
    ''' logged-out screen and the taskbar is hidden.
    ''' </summary>
    Public Sub Close_Downtown(Optional ByVal Permanently_Logging_Out As Boolean = False)
        blnWindow_Downtown_VISIBLE = False
        blnWindow_Downtown_ACTIVE = False
        blnWindow_MYPC_Desktop_VISIBLE = True
        frmdowntown.Hide()
        frmMYPC_Desktop.Show()
        If blnBuilding_Infiltrated = True Then
            frmMYPC_Desktop.Logged_Out_Panel.Visible = False
            frmMYPC_Desktop.Show()
            Switch_Taskbar(True)
        ElseIf Permanently_Logging_Out = False Then
            frmMYPC_Desktop.Return_To_Logged_Out()
            Switch_Taskbar(False, True)
        End If
    End Sub
    Public Sub Close_JukeBox()
        If Window_Status("Jukebox") = 0 Then Exit Sub
        If Window_Status("Jukebox") = 1 Then Minimize_Jukebox(True)
        blnWindow_JukeBox_VISIBLE = False
        blnWindow_JukeBox_ACTIVE = False
        Remove_Window_QUE("Jukebox")
        End_Proccess("jukebox.exe", -1)
        frmJukeBox.Hide()
    End Sub
    ''' <summary>
    ''' Closing the dufflebag also returns the desktop to its logged-out screen.
    ''' </summary>
    Public Sub Close_DuffleBag()
        blnWindow_Dufflebag_VISIBLE = False
        blnWindow_Dufflebag_ACTIVE = False
        frmDufflebag.Hide()
        frmMYPC_Desktop.Return_To_Logged_Out()
    End Sub
    ''' <summary>
    ''' Notes unpause the game on close, matching the pause taken when they were restored.
    ''' </summary>
    Public Sub Close_Notes()
        If Window_Status("Notes") = 0 Then Exit Sub
        If Window_Status("Notes") = 1 Then Minimize_Notes(True)

        blnWindow_Notes_VISIBLE = False
        blnWindow_Notes_ACTIVE = False
        Remove_Window_QUE("Notes")
        End_Proccess("notebook.exe", -1)

        frmNotes.Hide()
        PauseGame(False)
    End Sub
    Public Sub Close_Assistant()
        blnWindow_Assistant_ACTIVE = False
        blnWindow_Assistant_VISIBLE = False
        frmAssistant.Hide()
    End Sub

    ''' <summary>
    ''' Child windows are closed first; each Close_ is a no-op for a window that is not open.
    ''' Close_MYPC_Desktop then saves if a user is logged in and brings back the splash, and the
    ''' default skin is reloaded.
    ''' </summary>
    Public Sub Shutdown(Optional ByVal blnShow_Credits As Boolean = False)
        Switch_Taskbar(False, True)
        Switch_Task_Manager(False, True)
        frmdowntown.Hide()
        frmThe_Street.Hide()
        Close_Assistant()
        Close_File_System()
        Close_Finance()
        Close_JukeBox()
        Close_PCQ()
        Close_Terminal()
        Close_Notes()
        Close_Email()
        Switch_Taskbar(False, True)
        Close_MYPC_Desktop()
        Close_MYPC_Taskbar()
        Skins.Load_Skin(strDefault_Skin_SHX)

        ' The donation message is shown until the registry value "DonationPrompted" reads "True",
        ' which is written right after, so it appears once per machine.
        If Tools.Tools.Return_Reg_Key("DonationPrompted") <> "True" Then
            Message_Prompt("If you enjoy this free release of NorlaLor please consider donating today at http://www.gamesite.example", , , , True)
            Tools.Tools.Create_Reg_Key("DonationPrompted", "True")
        End If

        If blnShow_Credits = True Then frmsplash.Show_Credits()
    End Sub

    ''' <summary>
    ''' Handles only the seven stack window names and "Downtown"; any other name, including
    ''' "MYPC_Desktop", falls through and gives the Integer default 0.
    ''' </summary>
    Private Function Window_Status(ByVal strWindow_Name As String) As Integer
        ' returns 0 if not open, 1 if open and minimized ,  2 if open and visible
        Select Case strWindow_Name
            Case "Jukebox"
                If blnWindow_JukeBox_ACTIVE = True Then
                    If blnWindow_JukeBox_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "Terminal"
                If blnWindow_Terminal_ACTIVE = True Then
                    If blnWindow_Terminal_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "Notes"
                If blnWindow_Notes_ACTIVE = True Then
                    If blnWindow_Notes_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "Email"
                If blnWindow_Email_ACTIVE = True Then
                    If blnWindow_Email_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "PCQ"
                If blnWindow_PCQ_ACTIVE = True Then
                    If blnWindow_PCQ_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "Explorer"
                If blnWindow_File_System_ACTIVE = True Then
                    If blnWindow_File_System_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "Finance Stats"
                If blnWindow_Finance_ACTIVE = True Then
                    If blnWindow_Finance_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If
            Case "Downtown"
                If blnWindow_Downtown_ACTIVE = True Then
                    If blnWindow_Downtown_VISIBLE = True Then
                        Return 2
                    Else
                        Return 1
                    End If
                Else
                    Return 0
                End If

        End Select
    End Function
    ''' <summary>
    ''' Places a window by name. Full-screen forms take the 800x600 parent area at the parent
    ''' origin. Child windows take the child origin, 768 wide and 544 high, or 568 for the child
    ''' dialog and jukebox. Names not listed move nothing.
    ''' </summary>
    Private Sub Prepare_Window(ByVal strWindow_Name As String)
        Select Case strWindow_Name
            Case "Mail Alert"
                With frmMail_Alert
                    ' Mail alert keeps its own size and is anchored to the bottom-right of the
                    ' child area: a 100-high alert gets top = child top + 444.
                    .Top = (intWindow_Child_Top + (544 - .Height))
                    .Left = (intWindow_Child_Left + (768 - .Width))
                End With
            Case "Tasks"
                With frmTask_Manager
                    ' With the terminal visible, the task manager's right edge sits 18 pixels
                    ' inside the terminal log's right edge: a log 740 wide and tasks 200 wide give
                    ' left = child left + 522.
                    If blnWindow_Terminal_VISIBLE = True Then
                        .Top = intWindow_Child_Top
                        .Left = intWindow_Child_Left + (frmTerminal.Terminal_IO.Width) - frmTask_Manager.Width - 18
                    Else
                        .Top = intWindow_Child_Top
                        .Left = intWindow_Child_Left
                    End If
                End With
            Case "Assistant"
                With frmAssistant
                    ' Centered in the child area; the / division gives a Double that is rounded
                    ' when assigned, so a 300-high form gets top = child top + 122.
                    .Top = (intWindow_Child_Top + ((544 - .Height) / 2))
                    .Left = (intWindow_Child_Left + ((768 - .Width) / 2))
                End With
            Case "Notes"
                With frmNotes
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 544
                End With
            Case "Dialog_Parent"
                With frmDialog
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "Dialog_Child"
                With frmDialog
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 568
                End With
            Case "Options"
                With frmOptions
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "Splash"
                With frmsplash
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "Desktop"
                With frmMYPC_Desktop
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "Dufflebag"
                With frmDufflebag
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "The Streets"
                With frmThe_Street
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "Downtown"
                With frmdowntown
                    .Top = intWindow_Parent_Top
                    .Left = intWindow_Parent_Left
                    .Width = 800
                    .Height = 600
                End With
            Case "Finance Stats"
                With frmFinance
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 544
                End With
            Case "Jukebox"
                With frmJukeBox
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 568
                End With
            Case "Explorer"
                With frmFile_System
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 544
                End With
            Case "Email"
                With frmEmail
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 544
                End With
            Case "PCQ"
                With frmPCQ
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 544
                End With
            Case "Terminal"
                With frmTerminal
                    .Top = intWindow_Child_Top
                    .Left = intWindow_Child_Left
                    .Width = 768
                    .Height = 544
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Copies the button flags onto the desktop's close and minimize buttons; the Minimize_
    ''' routines call this after each array change.
    ''' </summary>
    Private Sub Update_GSI_Button_Visibilities()
        If blnGSI_Button_Close_Visible = False Then
            frmMYPC_Desktop.btnClose.Visible = False
        Else
            frmMYPC_Desktop.btnClose.Visible = True
        End If
        If blnGSI_Button_Minimize_Visible = False Then
            frmMYPC_Desktop.btnMinimize.Visible = False
        Else
            frmMYPC_Desktop.btnMinimize.Visible = True
        End If
    End Sub
End Module
