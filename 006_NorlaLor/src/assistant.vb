''' <summary>
''' Runs the game's help assistant window in four layouts: a compact start view, a keyword search
''' over the help records, an alphabetical browse list of those records, and a scripted guided tour.
''' A search splits the typed question into words and scores each help record by how many of its
''' fields contain each word. The hits go into the combo box, and the matching help text is kept at
''' the same index for display. The tour is a queue of steps in Flight that Load_Flight_Sequence
''' fills through Add_Flight_Path before the Positioning timer starts. On each tick the timer either
''' counts down the current step's wait or lets Flight_Control play the next step, which moves the
''' window and then shows a line or runs a command through Tutor_Event_IS_Command. ProcessCmdKey
''' moves the window within the 768 by 544 desktop area and, during the tour, pauses, skips or ends
''' it.
''' </summary>
Public Class assistant

    ''' <summary>
    ''' One tour step. X and Y are the absolute screen point the window jumps to, and Wait is the
    ''' number of Positioning ticks the step holds before the next one plays. Message is either a
    ''' line to show or a command name that Tutor_Event_IS_Command carries out. Active marks a step
    ''' still to be played, and Flight_Control clears it once the step has run.
    ''' </summary>
    Structure sctFlight
        Dim X, Y, Wait As Short
        Dim Active As Boolean
        Dim Message As String
    End Structure

    ''' <summary>
    ''' 101 slots, indices 0 to 100. Parse_Words fills at most 100 of them, so the last slot stays
    ''' empty and ends the Do Until loop in btnAsk_Click, which walks the list up to the first empty
    ''' word.
    ''' </summary>
    Private strSearch_Words(100) As String 'collect the search words
    Private strSearch_Type As String 'collect the current search object type
    ''' <summary>
    ''' Help text of each listed search hit, kept at the same index as its entry in the results
    ''' combo. Search mode leaves that combo unsorted so the two indices stay aligned.
    ''' </summary>
    Private strMatched_Help_Data(75) As String 'collect the data
    ''' <summary>
    ''' Parallel arrays with one slot per help record that scored in the last search, in the order
    ''' the records were visited: the record index and its hit count. Download_Results stops at the
    ''' first zero count, so both must be zeroed before each search.
    ''' </summary>
    Private intMatch_Records(75), intMatches(75) As Short 'collect the matched record number
    ''' <summary>
    ''' Read by the click, key, closing and selection handlers to decide what they do. Only the
    ''' search, browse and tutorial branches of Control_Window and the END TUTOR step assign it.
    ''' </summary>
    Private form_mode As String = "standard" 'current window control mode, standard, tutorial, ect...

    ''' <summary>
    ''' 351 step slots, filled in order by Add_Flight_Path and played in index order by
    ''' Flight_Control.
    ''' </summary>
    Private Flight(350) As sctFlight 'store dialogue prompts information
    Private idxFlight As Short
    ''' <summary>
    ''' Ticks left before Positioning_Tick lets Flight_Control play the next step. Setting it to 1
    ''' makes the next step play on the second tick from now: one tick counts it down to 0 and the
    ''' following one plays the step.
    ''' </summary>
    Private intCurrent_Wait As Short
    ''' <summary>
    ''' Login for the server the tour connects to. It is read in Load_Flight_Sequence and copied
    ''' into two step texts while the steps are built.
    ''' </summary>
    Private strLogin_Name, strLogin_Pass As String

    ''' <summary>
    ''' Toggled by the P key in tutorial mode. While it is True, Positioning_Tick returns at once,
    ''' so neither the wait count nor the current step moves.
    ''' </summary>
    Private Playback_Paused As Boolean

    ''' <summary>
    ''' Returns the window to the start layout, reapplies the current skin, and restores the large
    ''' picture that tutorial mode swaps for the small one.
    ''' </summary>
    Public Sub Reload_Window()

        Control_Window("standard") 'reset the form
        Apply_Skin()
        Me.Pic.BackgroundImage = GFX.Photo_Mini_Vince

    End Sub

#Region "Form Procedure"
    ''' <summary>
    ''' Both this handler and assistant_Closing handle Closing. Cancelling here keeps the form open
    ''' on every close request, so such a request can only end a running tour.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Arrow keys nudge the window 10 pixels and clamp it to the 768 by 544 area whose top left
    ''' corner is intWindow_Child_Left, intWindow_Child_Top. For example, with the top 4 pixels
    ''' below that corner, Up puts it 6 pixels above, and the clamp returns it to the corner's row.
    ''' The function never assigns a result, so it returns False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Me.TopMost = True

        If keyData = Keys.Up Then
            Me.Top = Me.Top - 10
            If Me.Top < intWindow_Child_Top Then Me.Top = intWindow_Child_Top
        End If

        If keyData = Keys.Down Then
            Me.Top = Me.Top + 10
            ' The bottom edge is held at the area's bottom. With the tour height of 62, Top can go
            ' no lower than intWindow_Child_Top + 482.
            If Me.Top + Me.Height > intWindow_Child_Top + 544 Then Me.Top = intWindow_Child_Top + 544 - Me.Height
        End If

        If keyData = Keys.Left Then
            Me.Left = Me.Left - 10
            If Me.Left < intWindow_Child_Left Then Me.Left = intWindow_Child_Left
        End If

        If keyData = Keys.Right Then
            Me.Left = Me.Left + 10
            ' With the tour window opened to 405 wide, Left stops at intWindow_Child_Left + 363.
            If Me.Left + Me.Width > intWindow_Child_Left + 768 Then Me.Left = intWindow_Child_Left + 768 - Me.Width
        End If

        ' The keys below act only while the tour runs.
        If form_mode = "tutorial" Then

            ' P flips the pause flag. The timer keeps firing, but Positioning_Tick ignores every
            ' tick until P is pressed again.
            If keyData = Keys.P Then
                If Not Playback_Paused Then
                    Playback_Paused = True 'pause
                Else
                    Playback_Paused = False
                End If
            End If

            ' End reports the window's position relative to the desktop area, which is the same
            ' coordinate system Add_Flight_Path takes, so a step's point can be read off here. The
            ' timer is stopped around the modal box so that no step plays meanwhile.
            If keyData = Keys.End Then
                Positioning.Enabled = False
                MessageBox.Show("COORD X = " + CType(Me.Left - intWindow_Child_Left, String) + (ControlChars.NewLine + ("COORD Y = " + CType(Me.Top - intWindow_Child_Top, String))))
                Positioning.Enabled = True
            End If

            ' Escape stops the timer while asking. On Yes the desktop is unlocked and the tour
            ' ended; on any other answer the timer resumes at the same step. The key is ignored
            ' while Dialog_Visible reports true.
            If keyData = Keys.Escape AndAlso Not Dialog_Visible() Then 'stop tutorial
                Positioning.Enabled = False
                If Message_Prompt("Are you sure you want to quit the tutorial?", True, 1, False, True) = DialogResult.Yes Then
                    Tutor_Event_IS_Command("ENABLE WINDOW CONTROLS")
                    Tutor_Event_IS_Command("END TUTOR")
                Else
                    Positioning.Enabled = True
                End If

            End If

            ' PageDown cuts the current step short: with the wait at 1, the next step plays two
            ' ticks later, and the window stays hidden until Flight_Control reopens it.
            If keyData = Keys.PageDown Then 'pause tutorial to repsond to system dialogue
                intCurrent_Wait = 1
                Me.Visible = False
            End If

        End If

    End Function

    ''' <summary>
    ''' Ending the tour here means a close request during the tutorial unlocks the desktop and stops
    ''' the steps, even though Cancel_Close keeps the form open.
    ''' </summary>
    Private Sub assistant_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If form_mode = "tutorial" Then
            Tutor_Event_IS_Command("ENABLE WINDOW CONTROLS") 'make sure window controls are enabled
            Tutor_Event_IS_Command("END TUTOR") 'end the tutorial
        End If

    End Sub
#End Region

#Region "Button Click Event Handlers"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close_Assistant()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Control_Window("search")
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Control_Window("browse")
    End Sub

    ''' <summary>
    ''' Scores every help record against the parsed words. For each word, each of the record's help
    ''' data, assistant dialog and topic fields that HAS_Embedded_Value reports as holding it adds
    ''' one. With the words save and file, a record whose topic holds both and whose help data holds
    ''' save scores 3. A record scoring 0 leaves intMatch unchanged, so the next record reuses its
    ''' slot.
    ''' </summary>
    Private Sub btnAsk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAsk.Click
        Dim intMatch As Short
        Dim idxWords As Short

        ' Zeroing here keeps the previous search's counts from adding to this one's, since counts
        ' are only ever increased.
        Setup_New_Search() 'wipe past results
        txtHelp.Clear()

        If results.Text <> "" Then

            If Parse_Words() Then

                ' Parse_Words moves the record cursor while it looks up types, so the walk
                ' restarts from the first record here.
                If Nav.db_Data_Help("first") Then
                    Do

                        ' And binds tighter than Or, so a record passes when no type was named or
                        ' when its type equals the named one, ignoring case. The type field is
                        ' read for every record either way, because And does not short-circuit.
                        If (strSearch_Type <> "") And (Data_Help(idxData_Help).strType.ToLower = strSearch_Type.ToLower) Or (strSearch_Type = "") Then

                            idxWords = 0
                            ' Stops at the first empty slot, which Parse_Words leaves after the
                            ' last word.
                            Do Until strSearch_Words(idxWords) = ""
                                If HAS_Embedded_Value(Data_Help(idxData_Help).strHelp_Data, strSearch_Words(idxWords), False) Then
                                    intMatch_Records(intMatch) = CType(idxData_Help, Short)
                                    intMatches(intMatch) += 1
                                End If
                                If HAS_Embedded_Value(Data_Help(idxData_Help).strAssistant_Dialog, strSearch_Words(idxWords), False) Then
                                    intMatch_Records(intMatch) = idxData_Help
                                    intMatches(intMatch) += 1
                                End If
                                If HAS_Embedded_Value(Data_Help(idxData_Help).strTopic, strSearch_Words(idxWords), False) Then
                                    intMatch_Records(intMatch) = idxData_Help
                                    intMatches(intMatch) += 1
                                End If
                                idxWords = idxWords + 1
                            Loop
                        End If

                        ' Advancing only past a scoring record keeps the hits packed from slot 0,
                        ' with no zero count between them.
                        If intMatches(intMatch) > 0 Then intMatch = intMatch + 1

                    Loop While Nav.db_Data_Help("next") = True
                    ' Runs even when nothing scored. In that case the list stays empty and the
                    ' typed question stays in the box.
                    Download_Results()
                End If

            End If

        End If


    End Sub

#End Region

#Region "Picture and Label Event Handlers"

    ''' <summary>
    ''' Outside the tour, a click on the picture starts it. During the tour, the click sets the wait
    ''' to 1 and calls Close_Assistant.
    ''' </summary>
    Private Sub Pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic.Click
        If form_mode <> "tutorial" Then
            Start_Tutorial()
            Me.lblTutorial.Visible = False
        Else
            intCurrent_Wait = 1
            Close_Assistant()
        End If
    End Sub

    ''' <summary>
    ''' The hint label shows only while the pointer is over the picture and no tour is running.
    ''' </summary>
    Private Sub Pic_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic.MouseEnter
        If form_mode <> "tutorial" Then Me.lblTutorial.Visible = True
    End Sub

    Private Sub Pic_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic.MouseLeave
        If form_mode <> "tutorial" Then Me.lblTutorial.Visible = False
    End Sub

    ''' <summary>
    ''' During the tour, clicking the speech text skips the rest of the current step, as PageDown
    ''' does.
    ''' </summary>
    Private Sub lblDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDialog.Click
        If form_mode = "tutorial" Then
            intCurrent_Wait = 1
            Me.Visible = False
        End If
    End Sub

#End Region

#Region "Form Control Functions"
    ''' <summary>
    ''' Sizes and shows the controls for one layout. Each branch centres the window in the 768 by
    ''' 544 desktop area, with Top = intWindow_Child_Top + (544 - Height) / 2 and likewise for Left.
    ''' Any unknown mode changes nothing.
    ''' </summary>
    Private Sub Control_Window(ByVal mode As String)
        mode = mode.ToLower 'force lowercase for comparisions

        ' This branch leaves form_mode as it is; the END TUTOR step sets it back to standard
        ' itself.
        If mode = "standard" Then
            Me.Pic.Top = 8
            Me.Pic.Left = 8
            Me.Pic.Width = 168
            Me.Pic.Height = 192
            Me.lblDialog.Visible = False
            Me.StartPosition = FormStartPosition.CenterScreen
            ' With the picture at 8, 8 and 168 wide, the window is 184 wide, so Left comes to
            ' intWindow_Child_Left + 292.
            Me.Width = Me.Pic.Left * 2 + Me.Pic.Width
            Me.Height = Me.btnSearch.Top + Me.btnSearch.Height + Me.Pic.Top
            Me.Top = intWindow_Child_Top + (544 - Me.Height) / 2
            Me.Left = intWindow_Child_Left + (768 - Me.Width) / 2

            Me.btnBrowse.Visible = True
            Me.btnSearch.Visible = True
            Me.btnAsk.Visible = False
            ' Hidden, but refilled with the prompt text, which Parse_Words treats as no question
            ' at all.
            Me.results.Visible = False
            Me.results.Text = "Type your question here."
            Me.results.Items.Clear()
            Me.txtHelp.Clear()
            Me.txtHelp.Visible = False
        ElseIf mode = "search" Then
            form_mode = "search"
            Me.Left = 100
            ' Wide enough for the help text box, plus a right margin equal to the picture's top
            ' offset.
            Me.Width = Me.txtHelp.Left + Me.txtHelp.Width + Me.Pic.Top
            Me.Height = Me.Pic.Top + Me.Pic.Height + 8
            Me.Top = intWindow_Child_Top + (544 - Me.Height) / 2
            Me.Left = intWindow_Child_Left + (768 - Me.Width) / 2

            Me.btnBrowse.Visible = False
            Me.btnSearch.Visible = False
            Me.btnAsk.Visible = True
            ' The combo fills the gap between the picture and the Ask button, minus one more
            ' margin of Pic.Left.
            Me.results.Width = Me.btnAsk.Left - 2 * Me.Pic.Left - Me.Pic.Width
            Me.results.Visible = True
            ' Editable so that a question can be typed, and unsorted so that each item's index
            ' matches its slot in strMatched_Help_Data.
            Me.results.DropDownStyle = ComboBoxStyle.DropDown
            Me.results.Sorted = False
            Me.results.Text = "Type your question here."
            Me.results.Items.Clear()
            Me.txtHelp.Clear()
            Me.txtHelp.Visible = True
            Me.results.Focus()
        ElseIf mode = "browse" Then
            form_mode = "browse"
            Me.Left = 100
            Me.Width = Me.txtHelp.Left + Me.txtHelp.Width + Me.Pic.Top
            Me.Height = Me.Pic.Top + Me.Pic.Height + 8
            Me.Top = intWindow_Child_Top + (544 - Me.Height) / 2
            Me.Left = intWindow_Child_Left + (768 - Me.Width) / 2

            Me.btnBrowse.Visible = False
            Me.btnSearch.Visible = False
            Me.btnAsk.Visible = False
            Me.results.Width = Me.txtHelp.Width
            Me.results.Visible = True
            ' Pick-only and sorted by item text. Because sorting breaks any link between index and
            ' record, each item carries its own record number for Record_ID.
            Me.results.DropDownStyle = ComboBoxStyle.DropDownList
            Me.results.Sorted = True
            Me.results.Items.Clear()
            Me.txtHelp.Clear()
            Me.txtHelp.Visible = True
            Download_Browse_Results() 'load the records
        ElseIf mode = "tutorial" Then
            ' Tour layout: a 50 by 60 picture at 2, 1 makes the window 104 by 62, until the first
            ' Close_Dialog in Load_Flight_Sequence shrinks it to 54 wide.
            form_mode = "tutorial"
            Me.Pic.Left = 2
            Me.Pic.Width = 50
            Me.Pic.Height = 60
            Me.Pic.Top = 1

            Me.Pic.BackgroundImage = GFX.Photo_Super_Mini_Vince
            Me.Width = Me.Pic.Left * 2 + Me.Pic.Width * 2
            Me.Height = Me.Pic.Top + Me.Pic.Height + Me.Pic.Top
            Me.Top = intWindow_Child_Top + (544 - Me.Height) / 2
            Me.Left = intWindow_Child_Left + (768 - Me.Width) / 2

            Me.btnBrowse.Visible = False
            Me.btnSearch.Visible = False
            Me.btnAsk.Visible = False
            Me.results.Visible = False
            Me.results.Items.Clear()
            Me.txtHelp.Clear()
            Me.txtHelp.Visible = False
            ' Emptied because the opening command step reopens the dialog without setting any
            ' text, and would otherwise show a line left over from earlier use.
            Me.lblDialog.Text = ""
        End If

    End Sub
#End Region

#Region "Search Engine Functions"
    ''' <summary>
    ''' Resets the search state: every word slot is emptied so the end marker is found, the type
    ''' filter is removed, and both match arrays are zeroed. The loop bounded by intMatch_Records
    ''' also clears intMatches, which works because both arrays have 76 slots.
    ''' </summary>
    Private Sub Setup_New_Search()
        Dim intSearch, intMatch As Short
        While intSearch <> strSearch_Words.GetLength(0)
            strSearch_Words(intSearch) = ""
            intSearch = intSearch + 1
        End While

        strSearch_Type = ""
        While intMatch <> intMatch_Records.GetLength(0)
            intMatch_Records(intMatch) = 0
            intMatches(intMatch) = 0
            intMatch = intMatch + 1
        End While

        Me.results.Items.Clear()
    End Sub

    ''' <summary>
    ''' Copies the packed hits into the combo in visit order, stopping at the first zero count.
    ''' intAverage holds the highest count so far, and the box text takes the dialog of the first
    ''' record to reach it. With counts 2, 5, 5 the text comes from the second hit, because a tie
    ''' does not replace it.
    ''' </summary>
    Private Sub Download_Results()
        Dim intMatch, intAverage As Short

        While intMatches(intMatch) <> 0

            Me.results.Items.Add(Data_Help(intMatch_Records(intMatch)).strAssistant_Dialog)
            ' Stored at the same index as the combo item just added, which is where
            ' results_SelectedIndexChanged reads it back.
            strMatched_Help_Data(intMatch) = Data_Help(intMatch_Records(intMatch)).strHelp_Data

            If intAverage < intMatches(intMatch) Then
                intAverage = intMatches(intMatch)
                results.Text = Data_Help(intMatch_Records(intMatch)).strAssistant_Dialog
            End If

            intMatch = intMatch + 1
        End While

    End Sub

    ''' <summary>
    ''' Lists every help record as its topic passed through Inflate, followed by its record number.
    ''' Record_ID can then recover the record from the last seven characters, wherever the sorted
    ''' list places the item.
    ''' </summary>
    Private Sub Download_Browse_Results()

        If Nav.db_Data_Help("first") Then
            Do
                Me.results.Items.Add(Inflate(Data_Help(idxData_Help).strTopic, 500, False, " "c) & CStr(CInt(idxData_Help)))
            Loop While Nav.db_Data_Help("next")
        End If
    End Sub

    ''' <summary>
    ''' Reads the record number from the last seven characters of the selected item. For an item
    ''' ending in five spaces and 42, Mid starts at the length minus 6, and the implicit conversion
    ''' to Short gives 42.
    ''' </summary>
    Private Function Record_ID() As Short
        Dim id As Short

        id = Mid(results.SelectedItem, Len(results.SelectedItem) - 6, 7)

        Return id
    End Function

    ''' <summary>
    ''' Splits the question at its spaces into strSearch_Words, each word without the ? . , ! at its
    ''' ends, leaving the last slot empty to end the list. A word that names a help record's type
    ''' also sets strSearch_Type. False when the question holds no word or is still the prompt text.
    ''' </summary>
    Private Function Parse_Words() As Boolean
        Dim idxWords As Short

        If results.Text = "Type your question here." Then Return False

        For Each strWord As String In results.Text.Split(" "c)
            strWord = strWord.Trim("?"c, "."c, ","c, "!"c)
            If strWord = "" Then Continue For
            If idxWords = strSearch_Words.GetUpperBound(0) Then Exit For
            strSearch_Words(idxWords) = strWord
            idxWords += 1

            ' Every record is checked for each word, so a later word naming a type replaces an
            ' earlier one. The word is kept in its typed case, and btnAsk_Click lowers both sides
            ' when comparing.
            If Nav.db_Data_Help("first") Then
                Do
                    If Data_Help(idxData_Help).strType.ToLower = strWord.ToLower Then strSearch_Type = strWord
                Loop While Nav.db_Data_Help("next")
            End If
        Next

        Return idxWords > 0
    End Function

#End Region

#Region "Tutorial Functions"
    ''' <summary>
    ''' Drives the tour. While a wait remains, each tick counts it down by one and shades the
    ''' dialog; once it reaches zero, Flight_Control plays the next step.
    ''' </summary>
    Private Sub Positioning_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Positioning.Tick
        Me.TopMost = True

        If Playback_Paused = True Then Exit Sub 'we encountered the pause command

        If intCurrent_Wait > 0 Then 'change gradually the color of the welcome dialog

            ' Only the last 15 ticks of a wait change the shade. The argument is wait / 15 * 50,
            ' so 9 ticks left gives 30 and 1 tick gives 3, while any longer wait uses 50.
            If intCurrent_Wait > 0 And intCurrent_Wait < 100 Then
                If intCurrent_Wait > 15 Then
                    lblDialog.BackColor = Affiliation_Color(50)
                Else
                    lblDialog.BackColor = Affiliation_Color(CType(intCurrent_Wait / 15 * 50, Short))
                End If
            Else
                lblDialog.BackColor = Affiliation_Color(50)
            End If

            intCurrent_Wait -= 1

        Else
            Flight_Control()
        End If

    End Sub

    ''' <summary>
    ''' Shows the help text for the chosen item. Browse mode finds the record through the number in
    ''' the item's text, and search mode through the matching index of strMatched_Help_Data. Other
    ''' modes ignore the event, as does a cleared selection.
    ''' </summary>
    Private Sub results_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles results.SelectedIndexChanged

        If results.SelectedIndex <> -1 Then

            If form_mode = "browse" Then
                txtHelp.Text = Multiline_Converter(Data_Help(Record_ID()).strHelp_Data, False, False)
            ElseIf form_mode = "search" Then
                txtHelp.Text = Multiline_Converter(strMatched_Help_Data(results.SelectedIndex), False, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes several desktop windows, switches to the tour layout and loads the steps. The timer
    ''' starts only after that, so the first tick already finds the full step list.
    ''' </summary>
    Public Sub Start_Tutorial()

        Me.Hide()
        PauseGame(True) 'pause the game while we start the tutorial (make sure all popup messages are closed)
        Close_File_System() 'make sure files are closed
        Close_Finance()
        Close_JukeBox()
        Close_PCQ()
        Close_Downtown(True)
        Close_Terminal()
        Control_Window("tutorial")
        Load_Flight_Sequence() 'load flight path for tutor
        Positioning.Enabled = True 'start tutor
    End Sub

    ''' <summary>
    ''' Fills Flight with the whole tour in play order. Each step gives a line or command name, a
    ''' target point relative to the desktop area, whether its wait scales with the text length, and
    ''' any extra ticks.
    ''' </summary>
    Private Sub Load_Flight_Sequence()

        ' Sets the tour window's sizes before any step runs; Flight_Control repeats this same
        ' close-then-open pair for every step.
        Close_Dialog()
        Open_Dialog()

        ' The login is looked up before the steps are built, because the two login steps below
        ' copy it into their text now. If the lookup finds nothing, the fields keep whatever they
        ' held before.
        If Search.db_User_Servers("121.54.97.35", False) Then 'set login environment
            strLogin_Name = Retrieve_Server_Login_Username(idxUser_Servers)
            strLogin_Pass = Retrieve_Server_Login_Password(idxUser_Servers)
            Generate_User_Server_Ports("121.54.97.35", False)
        End If

        ' The opening lock runs as a command on the first tick, so the desktop is locked before
        ' any line is shown.
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 11, 7, False)

        Add_Flight_Path("Hey, Have a seat my friend.", 250, 300)
        Add_Flight_Path("My name is Vince and I will be showing you around your new computer for the next few minutes.", 250, 300)
        Add_Flight_Path("Just sit back and listen to what I have to show you.  I will take care of the rest.", 250, 300)
        Add_Flight_Path("If at any time you need to stop and take a break just hit the [P] key for pause.", 250, 300)
        Add_Flight_Path("If you need to temporarily move me out of the way just hit one of the arrow keys.", 250, 300)
        Add_Flight_Path("If you need to leave for good then give a tap on the [ESCAPE] key in the top left corner of your keyboard.", 250, 300)

        'FILE EXPLORER
        Add_Flight_Path("Here we have the GUI File Explorer. You can use it to browse files and directories on your computer.", 68, 7)
        Add_Flight_Path("Let's go ahead and launch it.", 11, 7)
        ' Launch steps wait 151 ticks, and each is followed by another lock step, so the locks are
        ' applied again once the new window is open.
        Add_Flight_Path("LAUNCH EXPLORER", 11, 7, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 11, 7, False)
        Add_Flight_Path("Here we have your local root file listings. Root means base directory or C:\", 215, 283)
        Add_Flight_Path("Notice here are your files and directory names.", 80, 229)
        Add_Flight_Path("Each file has a size in Kilobytes.", 317, 226)
        Add_Flight_Path("Each File also has an extension. Directories have the [DIR] extension.", 428, 229)
        Add_Flight_Path("The E column stands for Encryption Level. All these files are 0 because they are not encrypted.", 497, 229)
        Add_Flight_Path("Similarly the C column stands for Compression Level. All these files are 0 again because they are not compressed.", 533, 229)
        Add_Flight_Path("This last field is the creation date of the file.", 602, 226)
        Add_Flight_Path("Here we have the address bar.  You can type directory paths into here for fast navigation.", 128, 10)
        Add_Flight_Path("It will also display what directory you are in and what file is open.", 128, 7)
        Add_Flight_Path("At the moment we are in the root directory of your computer; however, if we were in a sub directory, we could use this button to step back.", 77, 7)
        Add_Flight_Path("If you want to do some file exploring later just double click on a directory or File.", 215, 283)
        Add_Flight_Path("If you single click on a file and then right click, file options will be displayed.", 215, 283)
        Add_Flight_Path("Traditional Cut/Copy/Paste/Delete/Rename along with New Memmo/New Macro && Encrypt/Decrypt/Zip/Unzip && PCQ Active Scan will become available.", 215, 283)
        Add_Flight_Path("Depending on what type of file it is, it may launch a program or begin installing a program, or maybe just open up some file contents.", 215, 283)
        Add_Flight_Path("At the moment we should press on so I am going to bring you back to the desktop.", 215, 283)
        Add_Flight_Path("CLOSE EXPLORER", 215, 283, False)


        'TERMINAL
        Add_Flight_Path("This icon takes us to your terminal window.", 71, 77)
        Add_Flight_Path("The terminal is where most hacking takes place.", 71, 77)
        Add_Flight_Path("Lets go ahead and open the terminal window up.", 11, 77)
        Add_Flight_Path("LAUNCH TERMINAL", 11, 77, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 11, 77, False)
        Add_Flight_Path("As you can see right here your terminal is attempting to establish an internet connection.", 2, 35)
        Add_Flight_Path("However there was a connection error because no link exists.", 2, 35)
        Add_Flight_Path("That won't do us much good at the moment, so I am going to plug your box into our LAN.", 2, 35)
        Add_Flight_Path("Great, now all we have to do is type ""reconnect:"" into the command bar so the computer knows we are connected, and we're set.", 2, 35)
        Add_Flight_Path("This is the terminal command bar where we will execute that command by typing it in and pressing enter.", 137, 458)
        ' This typing step keeps the length-scaled wait: 24 characters give 24 / 150 * 200 = 32,
        ' and adding 23 and the 80 extra makes 135 ticks.
        Add_Flight_Path("*TYPE_COMMAND+reconnect:", 137, 458, , 80)
        ' Sets the LAN flag between typing reconnect: and running it, so the command runs with the
        ' connection already in place.
        Add_Flight_Path("CONNECT TO LAN", 137, 458, False)
        Add_Flight_Path("*COMMAND+reconnect:", 137, 458, False)
        Add_Flight_Path("If you need a list of all of the commands you can always type ""help""", 137, 458)
        Add_Flight_Path("*TYPE_COMMAND+help", 137, 458, False)
        Add_Flight_Path("Lets see what commands are predefined for us.", 137, 458)
        Add_Flight_Path("*COMMAND+help:", 137, 458, False)
        Add_Flight_Path("Here you can see we have a bunch of input commands with parameters.", 137, 458)
        ' The 200 extra ticks leave the help listing on screen longer.
        Add_Flight_Path("I am going to give you a few second to look over the list.", 137, 458, True, 200)
        Add_Flight_Path("As you can see most of these commands end with a colon.", 137, 458)
        Add_Flight_Path("It is necessary to have the colon because it identifies your input as a command.", 137, 458)
        Add_Flight_Path("Now I am going to expand the terminal viewing area by right clicking on the screen and hitting expand.", 746, 0)
        Add_Flight_Path("*COMMAND+expand:", 746, 0, False)
        Add_Flight_Path("Lets try viewing some of the same files we saw earlier in the GUI Explorer.", 746, 0)
        Add_Flight_Path("I am going to type ""c:\"" into the command bar and hit enter.", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+c:\", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+c:\", 746, 0, False)
        Add_Flight_Path("Sure enough here is a listing of the files from before in our root directory.", 746, 0)
        Add_Flight_Path("Now the navigation system built into the terminal is very helpful.", 746, 0)
        Add_Flight_Path("There are a few variations of the same command we can use to access the systems directory on this computer.", 746, 0)
        Add_Flight_Path("The systems directory is a sub directory located within c:\macross\ and we are currently at c:\", 746, 0)
        Add_Flight_Path("To do this we can type ""c:\macross\system\""", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+c:\macross\system\", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+c:\macross\system\", 746, 0, False)
        Add_Flight_Path("Here we are, and this was the most direct syntax used to reach the systems folder.", 746, 0)
        Add_Flight_Path("Now lets back up and do it again but slightly different.", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+c:\", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+c:\", 746, 0, False)
        Add_Flight_Path("We are back at the root again.  Lets just type ""macross"" this time because it is a sub directory contained within the root.", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+macross", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+c:\macross\", 746, 0, False)
        Add_Flight_Path("The system automatically knows that you have entered a shortened or truncated directory path and moves into that folder.", 746, 0)
        Add_Flight_Path("This works the same with files", 746, 0)
        Add_Flight_Path("Now here we have a new listing of files and sub directories.", 746, 0)
        Add_Flight_Path("If you scan through this listing you will see the folder for the systems directory.", 746, 0)
        Add_Flight_Path("Lets open it now like before by just typing ""system"".", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+system", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+c:\macross\system\", 746, 0, False)
        Add_Flight_Path("Great! We are back again in the systems directory.", 746, 0)
        Add_Flight_Path("Lets go ahead and clear the window by typing ""cls:"" so we can try something else.", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+cls:", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+cls:", 746, 0, False)
        Add_Flight_Path("I have already taken the liberty of installing some basic hacking utilities on this box, so we don't have to worry about that.", 746, 0)
        Add_Flight_Path("Lets start off by doing a whois: search.", 746, 0)
        Add_Flight_Path("A whois is a search or an online query, so it is more useful when you have a server name rather than its IP address.", 746, 0)
        Add_Flight_Path("Regardless, if you have either, the server name or the IP address, you can run the whois and it may return some useful information.", 746, 0)
        Add_Flight_Path("Lets try a whois: on the Solid Software file server.  I recently contacted them on your behalf because they have an archive of good utilities.", 746, 0)
        Add_Flight_Path("I think you will find their services very useful because they always have updates and newer products available.", 746, 0)
        Add_Flight_Path("Not to mention, they're annual subscription is cheap.", 746, 0)
        Add_Flight_Path("So all we know about them is that they have a file server and it probably has ""Solid Software"" in its registered name.", 746, 0)
        Add_Flight_Path("Let's try this search ""whois:solid software""", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+whois:solid software", 746, 0, False, 100)
        Add_Flight_Path("*COMMAND+whois:solid software", 746, 0, False, 200)
        Add_Flight_Path("There it is, the Solid Software's File Server IP Address,20.155.48.10", 746, 0)
        Add_Flight_Path("You might want to write that down incase you need it later.  I believe it's a static IP so it shouldn't change.", 746, 0)
        Add_Flight_Path("Now we are going to do some scans and connect to my private FTP server.", 746, 0)
        Add_Flight_Path("The first thing we need to find is the Wide Area Network IP address for my server.", 746, 0)
        Add_Flight_Path("Every computer connected to the internet has a WAN IP address.", 746, 0)
        Add_Flight_Path("Some servers are additionally situated behind Local Area Networks or LANs; however, mine is not so we shouldn't have a hard time connecting to it.", 746, 0)
        Add_Flight_Path("What we are going to do is an IP Ranged Scan.", 746, 0)
        Add_Flight_Path("This works by inputting 2 different IP addresses.  The scanner will then contact all addresses in-between to verify they are online.", 746, 0)
        Add_Flight_Path("So what I am going to type is the command for this scan.  ""ipscan:""", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+ipscan:", 746, 0, False, 0)
        Add_Flight_Path("Now notice how I only typed the command and a little box appeard on the right side of the command bar.", 746, 0)
        Add_Flight_Path("This is the syntax guide and for some commands, ""ipscan:"" included, it will display the proper input formatting for the command.", 746, 0)
        Add_Flight_Path("Notice ""ipscan:"" has two ""parameters"" or ""arguments"".  The first is the address we want to start, and the second where we will stop.", 746, 0)
        Add_Flight_Path("So now I am going to type in the rest since I don't expect you to know my IP address.", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+ipscan:118.20.15.90,125.100.201.20", 746, 0, False, 0)
        Add_Flight_Path("IP addresses have their own formatting.  4 Nodes separated by dots and in the integer range of 0-254", 746, 0)
        Add_Flight_Path("I am going to run the scanner and wait a few seconds to see what results we get.", 746, 0)
        Add_Flight_Path("*COMMAND+ipscan:118.20.15.90,125.100.201.20", 746, 0, False, 150)
        Add_Flight_Path("My server has a static or dedicated IP address so I know it is IP 121.54.97.35 because it never changes.", 746, 0)
        Add_Flight_Path("Some of these other IP’s that the scanner returned are just other online PC users or corporate servers.", 746, 0)
        Add_Flight_Path("Now lets see what ports are open on my box.", 746, 0)
        Add_Flight_Path("Ports are like doors and you cannot enter unless one is open.", 746, 0)
        Add_Flight_Path("To retrieve a listing of these ports we will use the port scanner, ""pscan:"".", 746, 0)
        Add_Flight_Path("The syntax for this command is relatively similar to that of the ""ipscan:""", 746, 0)
        Add_Flight_Path("I am going to type ""pscan:"" and then the parameter for my IP address, 121.54.97.35", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+pscan:121.54.97.35", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+pscan:121.54.97.35", 746, 0, False, 120)
        Add_Flight_Path("Well here is our list of ports, and unfortunately for me there are quite a few open.", 746, 0)
        Add_Flight_Path("There are 3 different types of ports.  File Upload ports are the easiest to gain access to because they are always open.", 746, 0)
        Add_Flight_Path("There are also Connection Ports.  These require login credentials before you can gain access.  Like the FTP port 21", 746, 0)
        Add_Flight_Path("Miscellaneous ports are your worst case scenario because there is no easy way to gain access to them.  Exploit scripts will probably have to be used.", 746, 0)
        Add_Flight_Path("Lets try gaining access to my server through the FTP port 21", 746, 0, True, 40)
        Add_Flight_Path("Lets to connect by typing ""connect:""", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+connect:", 746, 0, False, 50)
        Add_Flight_Path("Once again our syntax guide pops up to show us the command parameters.  Target IP address and port #", 746, 0)
        Add_Flight_Path("I will finish off the command by entering my IP address and port 21.  For FTP port 21.", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+connect:121.54.97.35:21", 746, 0, False, 0)
        Add_Flight_Path("*COMMAND+connect:121.54.97.35:21", 746, 0, False, 50)
        Add_Flight_Path("Normally you would be restricted access to a server like mine because you don't have a valid user account and password.", 746, 0)
        Add_Flight_Path("To get around that you would have to use some brute force generators or exploit scripts.", 746, 0)
        Add_Flight_Path("But since I'm here and I have an account, I will just type in my login username / password and we will be in.", 746, 0)
        ' The login name and password are sent as two separate terminal commands straight after
        ' connect: runs.
        Add_Flight_Path("*COMMAND+" + strLogin_Name, 746, 0, False)
        Add_Flight_Path("*COMMAND+" + strLogin_Pass, 746, 0, False)
        Add_Flight_Path("Now we are connected to my remote FTP server.", 746, 0)
        Add_Flight_Path("Let's do some file navigation like before.  This time all of the files will be remotely listed.", 746, 0)
        Add_Flight_Path("I’m going to bring up the root, ""c:\""", 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+c:\", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+c:\", 746, 0, False)
        Add_Flight_Path("Clearly you should see a large difference in file structure from your box to mine.", 746, 0)
        Add_Flight_Path("I am running a different, much more stable operating system called Fedora.", 746, 0)
        Add_Flight_Path("So what if my server has some different files in different locations;", 746, 0)
        Add_Flight_Path("One thing is for sure.  It is still a machine and no matter how it works internally,", 746, 0)
        Add_Flight_Path("as long as it is connect to the internet it is susceptible to our control.", 746, 0)
        Add_Flight_Path("It is going to take you some time to get used to the varying operating systems remote hosts may use;", 746, 0)
        Add_Flight_Path("never-the-less, once you understand them you will think nothing of the change.", 746, 0)
        ' The paths from CFG.OS(3) are copied into the step texts at load time, so later changes
        ' to that configuration do not reach a tour that is already loaded.
        Add_Flight_Path("Let me show you, the systems directory for Fedora is located at " + CFG.OS(3).Paths.System_DIR, 746, 0)
        Add_Flight_Path("*TYPE_COMMAND+" + CFG.OS(3).Paths.System_DIR, 746, 0, False, 70)
        Add_Flight_Path("*COMMAND+" + CFG.OS(3).Paths.System_DIR, 746, 0, False, 50)
        Add_Flight_Path("and the programs directory is at " + CFG.OS(3).Paths.Programs_DIR, 746, 0, True, 50)
        Add_Flight_Path("*TYPE_COMMAND+" + CFG.OS(3).Paths.Programs_DIR, 746, 0, False, 70)
        Add_Flight_Path("*COMMAND+" + CFG.OS(3).Paths.Programs_DIR, 746, 0, False, 50)
        Add_Flight_Path("Yeah I know I don't have that many programs installed at the moment.  I'm working on it though.", 746, 0)
        Add_Flight_Path("I am going to disconnect us from my server now by typing ""disconnect:""", 746, 0, True, 50)
        Add_Flight_Path("*TYPE_COMMAND+disconnect:", 746, 0, False, 70)
        Add_Flight_Path("*COMMAND+disconnect:", 746, 0, False, 50)
        Add_Flight_Path("I am going to write the terminal to an output file so you can refer to it later if you need assistance.", 746, 0, True, 30)
        Add_Flight_Path("*TYPE_COMMAND+write_log:", 746, 0, False, 50)
        Add_Flight_Path("*COMMAND+write_log:", 746, 0, False, 40)
        Add_Flight_Path("Remember you are not limited to the commands we have been using. There are lots more, and some come with programs you install.", 746, 0)
        Add_Flight_Path("The built in help command will also be very useful to you.  Make sure you familiarize yourself with all the commands.", 746, 0)
        Add_Flight_Path("Well that's a decent summary of the terminal and what it can do.", 746, 0)
        Add_Flight_Path("I am going to leave you plugged into our LAN so you will have internet access.", 746, 0)
        Add_Flight_Path("That should help you in the near future because I believe Demetrius wants to test your skill.", 746, 0)
        Add_Flight_Path("He will likely have some easy tasks prepared for you by the time we are done.", 746, 0)
        Add_Flight_Path("I am going to close the terminal so we can move on.", 746, 0)
        Add_Flight_Path("CLOSE TERMINAL", 746, 0, False)

        'E-MAIL
        Add_Flight_Path("Next I have to show you the e-mail client.  Lets go ahead and launch it.", 68, 145)
        Add_Flight_Path("LAUNCH E-MAIL", 68, 145, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 68, 145, False)
        Add_Flight_Path("Well it doesn't seem you have received any e-mails yet.  That won't last long.", 167, 109)
        Add_Flight_Path("Where I am pointing at now is where you will get a list of e-mail headers for the box you are in.", 167, 109)
        Add_Flight_Path("We are currently in your inbox.  If you want to move to another box you can right click for an options menu.", 167, 109)
        Add_Flight_Path("You can also click which folder you want to open right here.", 122, 223)
        Add_Flight_Path("When you receive new e-mails you will be notified by a popup window in your bottom right corner.", 600, 0)
        Add_Flight_Path("If you have the e-mail client open, you will have to synchronize your messages before you will be able to read them in your inbox.", 600, 0)
        Add_Flight_Path("The contents of the messages you open by double clicking in the e-mail header list will display here.", 245, 300)
        Add_Flight_Path("These operation buttons will allow you to create new messages, reply to messages, save file attachments, and remove old e-mails.", 125, 337)
        Add_Flight_Path("Finally the new message operation buttons will allow you to send or cancel the message you are currently working on, and attach files.", 125, 436)
        Add_Flight_Path("Enough with the e-mail you will get used to the client with a little practice.  Lets look at your PCQ.", 125, 436)
        Add_Flight_Path("CLOSE E-MAIL", 68, 211, False)

        'PCQ
        Add_Flight_Path("I have already installed a basic version of PCQ for you.", 68, 211)
        Add_Flight_Path("This utility is privately owned by PCQ Inc.  They allow clients like you and I to order viruses we can use while hacking.", 68, 211)
        Add_Flight_Path("Lets go ahead and launch it so we can get you acquainted.", 14, 211)
        Add_Flight_Path("LAUNCH PCQ", 14, 211, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 14, 211, False)
        Add_Flight_Path("Now that we have it up, let me show you the customizable power you have when designing all of your viruses.", 0, 484)
        Add_Flight_Path("This is where you can give your virus a name and description.", 407, 34)
        Add_Flight_Path("Below me you will be able to select what type of script the virus uses.", 575, 40)
        Add_Flight_Path("This is very important because it determines what the virus will do after you have run it.", 575, 40)
        Add_Flight_Path("These sliders will allow you to pick the virus class, what it infects, the bit-rate, and AI characteristics.", 575, 73)
        Add_Flight_Path("These are the rest of the characteristics you can pick which also greatly influence the malice of the virus.", 575, 178)
        Add_Flight_Path("After you have selected all the characteristics for your virus, the fields below will update with details.", 745, 265)
        Add_Flight_Path("These details include everything from ordering costs, final sizes, and processing dates,", 745, 265)
        Add_Flight_Path("to the percent probability of your viruses escaping quarantine on the most popular Antivirus Package on the market.", 745, 265)
        Add_Flight_Path("Otherwise the PCQ is mostly straightforward.  From time to time make sure you watch how much Quarantine Space you have left.", 752, 442)
        Add_Flight_Path("If you run out of space it is time to upgrade to a new PCQ version because your viruses could escape into your system.", 752, 442)
        Add_Flight_Path("If that ever happens you will need to run the PCQ active scan.  Active Scan will attempt to quarantine the viruses.", 752, 442)
        Add_Flight_Path("You can run an active scan from right here by clicking on the PCQ Logo.", 10, 70)
        Add_Flight_Path("Both the GUI File Explorer and the Terminal windows allow you to start the scanner as well.", 10, 70)
        Add_Flight_Path("If all else fails and you can't get the scanner running, the system will ask you to insert your Macross Restore CD.", 10, 70)
        Add_Flight_Path("This will restore all of your system files so you can continue working; however, it will not remove infections from installed programs.", 10, 70)
        Add_Flight_Path("Lets close the PCQ up and take a look at your finances.", 0, 484)
        Add_Flight_Path("CLOSE PCQ", 71, 280, False)

        'FINANCE
        Add_Flight_Path("We will take a quick look at your bank account with this Finance Wizard.", 71, 280)
        Add_Flight_Path("LAUNCH FINANCE", 182, 214, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 182, 214, False)
        Add_Flight_Path("Where I am located at the moment is where you will be able to view balance history and transactions.", 182, 214)
        Add_Flight_Path("You currently only have one transaction and it's from Demetrius.", 182, 214)
        Add_Flight_Path("The record displays whether the money is coming or leaving and from or to who.", 182, 118)
        Add_Flight_Path("The contact's account number is also listed with the transaction amount, and a dated timestamp.", 182, 118)
        Add_Flight_Path("Here you can view your current total balance, how much money you have in cash, how much you have on loan from the bank, and your total net worth.", 440, 412)
        Add_Flight_Path("If you want to make a transaction or update your loan amount you can use these buttons to do so.", 215, 412)
        Add_Flight_Path("You might want to take out a loan later because it doesn't look like Demetrius gave you that much to work with.", 182, 283)
        Add_Flight_Path("Careful though, loans are 9% interest and that can add up quickly.  You don't want to be in the hole with the bank.", 182, 283)
        Add_Flight_Path("Lets move onto one of my favorite areas, The Jukebox.", 182, 283)
        Add_Flight_Path("CLOSE FINANCE", 71, 346, False)

        'MUSIC JUKEBOX
        Add_Flight_Path("Here is our desktop icon to launch the Music Jukebox where we can switch songs and such...", 71, 346)
        Add_Flight_Path("LAUNCH JUKEBOX", 200, 7, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 200, 7, False)
        Add_Flight_Path("Here are the jukebox controls.  You can switch songs, stop and restart playback, and view current time left on a track.", 200, 7)
        Add_Flight_Path("Here is the list of tracks on your computer.", 200, 97)
        Add_Flight_Path("If you want to put playback mode into random just check or uncheck this box.", 0, 352)
        Add_Flight_Path("Lets checkout your notebook really quick because I have to get to a meeting.", 62, 406)
        Add_Flight_Path("CLOSE JUKEBOX", 71, 409, False)

        'NOTEBOOK
        Add_Flight_Path("This last icon is for your notebook.  Lets go ahead and launch it.", 71, 409)
        Add_Flight_Path("LAUNCH NOTES", 125, 91, False, 150)
        Add_Flight_Path("DISABLE WINDOW CONTROLS", 125, 91, False)
        Add_Flight_Path("Here is where your notes will be listed by title.  Like with the e-mail client.", 125, 91)
        Add_Flight_Path("The contents of your notes will display here.", 134, 307)
        Add_Flight_Path("If you need to create a new note or edit and delete others you can uses these operation buttons.", 719, 19)
        Add_Flight_Path("One of the neatest features when making notes is that you can set them to alarm you in the future.", 626, 193)
        Add_Flight_Path("And that wraps up the notebook.  I am going to close it now.", 626, 193)
        Add_Flight_Path("CLOSE NOTES", 527, 475, False)

        'THE CLOSING
        Add_Flight_Path("Lastly before I take off, you can view your profile by click on your name here.", 527, 475)
        Add_Flight_Path("If you need to shut your machine down click on this button on your desktop.", 719, 478)
        Add_Flight_Path("Your taskbar is right here and as you can see time has been ticking this whole time.", 743, 484)
        Add_Flight_Path("I can already tell I am going to be late for my meeting.", 743, 484)
        Add_Flight_Path("Anyways the clock displays the current time and the watch shows what time of day it is.", 743, 484)
        Add_Flight_Path("If you need to speed up time or slow it down you can use these buttons.  The middle one will pause the game.", 557, 484)
        Add_Flight_Path("Finally when you start opening a lot of windows up they will start collecting here in your taskbar.", 0, 484)
        Add_Flight_Path("You can re-open them from here and this button will raise the taskbar up so you will be able to see additional open windows.", 0, 484)
        Add_Flight_Path("Well that's it for me.  Hope that is enough to get you started.  If you need me you can page me by hitting the F1 Key.", 0, 484)
        ' The tour finishes by unlocking the desktop before END TUTOR stops the timer and clears
        ' the steps.
        Add_Flight_Path("ENABLE WINDOW CONTROLS", 0, 484, False)
        Add_Flight_Path("END TUTOR", 0, 484, False)
    End Sub

    ''' <summary>
    ''' Carries out a tour step that names a command and answers True; plain text answers False.
    ''' Windows open and close the way the desktop opens and closes them. *TYPE_COMMAND+ puts the
    ''' text after the plus in the terminal's command bar and *COMMAND+ runs it there.
    ''' </summary>
    Private Function Tutor_Event_IS_Command(ByVal strEvent As String) As Boolean
        ' The prefixes are tested before the Select, so any text can follow them. Mid is 1-based,
        ' so for "*TYPE_COMMAND+cls:", Mid(strEvent, 15) is "cls:".
        If Mid(strEvent, 1, 14) = "*TYPE_COMMAND+" Then
            Type_Terminal_Command(Mid(strEvent, 15))
            Return True
        ElseIf Mid(strEvent, 1, 9) = "*COMMAND+" Then
            ' The 9-character *COMMAND+ prefix works the same way: "*COMMAND+help:" runs help:.
            Execute_Terminal_Command(Mid(strEvent, 10))
            Return True
        End If

        Select Case strEvent
            Case "LAUNCH EXPLORER" : Launch_File_System()
            Case "CLOSE EXPLORER" : Close_File_System()
            Case "LAUNCH TERMINAL" : Launch_Terminal("")
            Case "CLOSE TERMINAL" : Close_Terminal()
            Case "LAUNCH E-MAIL" : Launch_Email()
            Case "CLOSE E-MAIL" : Close_Email()
            Case "LAUNCH PCQ" : Launch_PCQ(-1)
            Case "CLOSE PCQ" : Close_PCQ()
            Case "LAUNCH FINANCE" : Launch_Finance()
            Case "CLOSE FINANCE" : Close_Finance()
            Case "LAUNCH JUKEBOX" : Launch_Jukebox(True)
            Case "CLOSE JUKEBOX" : Close_JukeBox() : Switch_Taskbar(True, False)
            Case "LAUNCH NOTES" : Launch_Notes("")
            Case "CLOSE NOTES" : Close_Notes()
            Case "DISABLE WINDOW CONTROLS"
                ' The locks stand in for the pause Start_Tutorial sets, so game time runs again
                ' for the terminal's queued replies; Notes pauses it on launch as well.
                Lock_Desktop(True)
                GSI_Desktop_Icons(False)
                PauseGame(False)
            Case "ENABLE WINDOW CONTROLS"
                Lock_Desktop(False)
                GSI_Desktop_Icons(True)
            Case "CONNECT TO LAN" : blnConnected_To_Lan = True
            Case "END TUTOR"
                ' The timer stops first so that no tick plays a step while the tour shuts down.
                ' form_mode is reset before Close_Assistant, so if that close raises Closing,
                ' assistant_Closing does not end the tour a second time.
                Positioning.Enabled = False
                form_mode = "standard"
                ' The steps not played yet are dropped, so a later tutorial starts from its first.
                Array.Clear(Flight, 0, Flight.Length)
                Close_Assistant()
            ' Any other text is a dialog line. A line that exactly matched one of the names above
            ' would be carried out instead of shown.
            Case Else
                Return False
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Plays the lowest-numbered step still marked Active, and the window jumps to that step's
    ''' point. A command step runs and keeps the label's previous text, while a text step replaces
    ''' it; either way the step's wait starts and the dialog reopens. An empty message or no active
    ''' step leaves the wait at 0, so the next tick calls here again.
    ''' </summary>
    Private Sub Flight_Control()
        Dim idx As Short

        For idx = 0 To Flight.GetLength(0) - 1

            If Flight(idx).Active Then
                ' Close_Dialog shrinks the window back to picture size. Open_Dialog multiplies the
                ' width, so without this the window would widen 7.5 times more at every step.
                Close_Dialog()
                Flight(idx).Active = False
                Me.Top = Flight(idx).Y
                Me.Left = Flight(idx).X

                If Flight(idx).Message <> "" Then
                    If Not Tutor_Event_IS_Command(Flight(idx).Message) Then
                        lblDialog.Text = Flight(idx).Message
                    End If
                    intCurrent_Wait = Flight(idx).Wait
                    Open_Dialog()
                Else
                    Exit For
                End If

                Exit Sub
            End If

        Next

        intCurrent_Wait = 0
    End Sub

    ''' <summary>
    ''' Appends a step after the highest Active slot, or at slot 0 when none is active, which during
    ''' loading gives consecutive slots from 0. The point is stored in absolute screen coordinates
    ''' by adding the desktop area's corner.
    ''' </summary>
    Private Sub Add_Flight_Path(ByVal Message As String, ByVal X As Short, ByVal Y As Short, Optional ByVal blnWait As Boolean = True, Optional ByVal Additional_Wait As Short = 0)
        Dim idx, idxOpen As Short

        idxOpen = -1
        For idx = 0 To Flight.GetLength(0) - 1
            If Flight(idx).Active Then
                idxOpen = idx
            End If
        Next

        If idxOpen <> -1 Then
            idx = idxOpen + 1
        Else
            idx = 0
        End If

        Flight(idx).Active = True
        Flight(idx).Message = Message
        Flight(idx).X = X + intWindow_Child_Left
        Flight(idx).Y = Y + intWindow_Child_Top

        ' Steps with no reading wait last 1 tick plus the extra. Reading steps get length / 150 *
        ' 200 + 23 ticks plus the extra, rounded into a Short: "Let's go ahead and launch it." has
        ' 29 characters, which gives 38.67 + 23 = 61.67, stored as 62.
        If Not blnWait Then
            Flight(idx).Wait = 1 + Additional_Wait
        Else
            Flight(idx).Wait = (Len(Message) / 150 * 200) + 23 + Additional_Wait
        End If

    End Sub

    ''' <summary>
    ''' Hides the window and shrinks it to the picture with a 2-pixel side and 1-pixel top border,
    ''' which is 54 by 62 for the 50 by 60 tour picture. Pic.Left is reset to 2 because Open_Dialog
    ''' may have moved the picture to the right side.
    ''' </summary>
    Private Sub Close_Dialog()
        Me.Visible = False 'hide the assistant

        'realign the form
        Me.Pic.Top = 1
        Me.Pic.Left = 2
        Me.lblDialog.Left = 2
        Me.Width = Me.Pic.Left * 2 + Me.Pic.Width
        Me.Height = Me.Pic.Top * 2 + Me.Pic.Height
        Me.lblDialog.Top = Me.Pic.Top
        Me.lblDialog.Height = Me.Pic.Height
        Me.lblDialog.Visible = False 'hide the text box
    End Sub

    ''' <summary>
    ''' Widens the window 7.5 times to make room for the label, then picks a side. If the left edge
    ''' is at or before (768 + intWindow_Child_Left) / 2, the label goes to the right of the
    ''' picture. Otherwise the label goes left, the picture moves to the right end, and the window
    ''' shifts left by its whole new width, ending just left of the step's point. From 54 wide, the
    ''' window becomes 405 wide with a 351-wide label on either side.
    ''' </summary>
    Private Sub Open_Dialog()
        Dim newLeft As Short

        Me.lblDialog.Visible = True
        Me.Width *= 7.5
        If Me.Left <= (768 + intWindow_Child_Left) / 2 Then
            lblDialog.Left = Pic.Left + Pic.Width
            lblDialog.Width = Width - lblDialog.Left - 2
        Else
            lblDialog.Left = 2
            lblDialog.Width = Width - Pic.Width - 4
            Pic.Left = lblDialog.Left + lblDialog.Width
            newLeft = Left - Width
            Left = newLeft
        End If
        Me.Visible = True
    End Sub
#End Region

#Region "Screen Operations"
    ''' <summary>
    ''' Takes the form colours from Skins.Forms and styles each control through Skins.Apply; results
    ''' is styled with no second argument.
    ''' </summary>
    Private Sub Apply_Skin()
        Me.BackColor = Skins.Forms.Backcolor
        Me.ForeColor = Skins.Forms.Forecolor
        Skins.Apply(Me.btnAsk, 7)
        Skins.Apply(Me.btnBrowse, 7)
        Skins.Apply(Me.btnClose, 2)
        Skins.Apply(Me.btnSearch, 7)
        Skins.Apply(Me.lblDialog, 0)
        Skins.Apply(Me.lblTutorial, 0)
        Skins.Apply(Me.txtHelp, 4)
        Skins.Apply(Me.results)
    End Sub
#End Region

End Class
