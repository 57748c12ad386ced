' A command-line terminal window: the user types a line into txtCommand, and Execute_Command trims
' it, optionally rewrites Unix-style input into the colon form, then either stores pending
' variable data, dispatches a recognised tag through Command_Identifier, or falls back to
' directory navigation, login prompts and cheats. Reload_Window must run before use, because it
' clears the shared session state (login flags, last directories, connection flag), refreshes the
' routing table and PCQ list, reconnects and reskins the controls. While the user types,
' txtCommand_TextChanged shows a syntax hint, and the resize and mouse handlers keep the input
' width matched to the output area. The fields strCommand, strCommand_Arguments and
' strCommand_Line carry the current command between the parsing step, CMD_IS_Truncated_Navigation
' and the CMD_ handlers. Command_Argument_Parser splits an argument string on a separator into two
' or three ByRef outputs.
Partial Public Class terminal
    Inherits Form

    ' Command   = Tag Identifier to Determine Processing Method 
    ' Command line = Entire Line Written to Command Prompt Ex. "Connect:127.0.0.1:80"
    ' Command Arguments = Command line minus front Identifier Used to Determine Processing Method Ex. only "127.0.0.1:80" = Command Arguments 

#Region "Public Varibles"

    ''' <summary>
    ''' Read by the Select Case in Command_Identifier; CMD_IS_Truncated_Navigation overwrites it
    ''' with "c" when the typed text names an existing folder.
    ''' </summary>
    Dim strCommand As String                'Tag Identifier to Determine Processing Method 
    ''' <summary>
    ''' Replaced by CMD_IS_Truncated_Navigation with the full path, strLast_Opened_Directory
    ''' followed by the typed name, when that entry is found.
    ''' </summary>
    Dim strCommand_Arguments As String
    ''' <summary>
    ''' Compared with ".." in Execute_Command and used as a relative path by
    ''' CMD_IS_Truncated_Navigation, which may append or strip a trailing backslash on it.
    ''' </summary>
    Dim strCommand_Line As String           'Actual Line entered by user
    ''' <summary>
    ''' Command_Argument_Parser declares parameters with these same names, so inside it the names
    ''' mean the caller's ByRef variables, not these fields.
    ''' </summary>
    Dim strArgument1 As String
    Dim strArgument2 As String
    Dim strArgument3 As String

    ''' <summary>
    ''' Set back to 0 by Reload_Window on every reload.
    ''' </summary>
    Private idxLast_Command As Short

    ''' <summary>
    ''' Both start as "c:\" after each reload; strLast_Opened_Directory is put in front of relative
    ''' input when CMD_IS_Truncated_Navigation looks an entry up.
    ''' </summary>
    Dim strLast_Opened_Directory As String
    Dim strLast_Remote_Opened_Directory As String

    ''' <summary>
    ''' Cleared on reload together with the editor text.
    ''' </summary>
    Dim strEdit_File_MCFTag As String

    ''' <summary>
    ''' When True, Execute_Command takes the next non-empty line as the value for
    ''' strNew_Variable_Name instead of running it as a command.
    ''' </summary>
    Dim blnAwaiting_Variable_Data As Boolean
    Dim strNew_Variable_Name As String

#End Region

#Region "Controls"

    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents PCQ_List As System.Windows.Forms.ListBox
    Friend WithEvents Routing_Table As System.Windows.Forms.ListBox

    Friend WithEvents txtEditor As System.Windows.Forms.TextBox
    Friend WithEvents lblEditor As System.Windows.Forms.Label
    Friend WithEvents pnlEditor As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Label used as the save button; it is also passed as the sender when the "close" command
    ''' closes the editor.
    ''' </summary>
    Friend WithEvents btnSave As System.Windows.Forms.Label

    Friend WithEvents lblsyntax_guide As System.Windows.Forms.Label

    Friend WithEvents PCQ As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' Its width of 768 is taken as the expanded state by the double-click handler and the "toggle"
    ''' command.
    ''' </summary>
    Friend WithEvents Terminal_IO As Terminal_IO_Textbox
    Friend WithEvents pnlTerminal As System.Windows.Forms.Panel
    Friend WithEvents pnlInput As System.Windows.Forms.Panel

#End Region

#Region "Re-Load/Shutdown Handlers"

    ''' <summary>
    ''' External_Request_String is only placed in the input box, not executed; the user still has to
    ''' press Enter.
    ''' </summary>
    Public Sub Reload_Window(Optional ByVal External_Request_String As String = "")
        QCheck.Perge("0", "")
        QCheck.Perge("21", "")
        QCheck.Perge("22", "")
        QCheck.Perge("10", "")
        QCheck.Perge("9", "")

        ' The current host is set to the user's own PC before the lists are downloaded and before
        ' CMD_Reconnect runs.
        strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP

        Download_Routing_Table()
        Download_PCQ()

        Add.db_User_QUE(1, FutureTime(10, 0, 0, False, False), "", "", "")

        idxLast_Command = 0

        strLast_Opened_Directory = "c:\"
        strLast_Remote_Opened_Directory = "c:\"

        ' Login counters and every awaiting-login flag are cleared so that Execute_Command does
        ' not resume a half-finished WAN or LAN login from the previous session.
        intLANLogin_Attempts = 0
        intWANLogin_Attempts = 0

        blnConnected_To_Server = False

        blnAwaiting_Firewall_Bypass = False

        blnAwaiting_WAN_Login_Name = False
        blnAwaiting_WAN_Login_Pass = False
        strRequired_WAN_Login_Name = ""
        strRequired_WAN_Login_Pass = ""

        blnAwaiting_LAN_Login_Name = False
        blnAwaiting_LAN_Login_Pass = False
        strRequired_LAN_Login_Name = ""
        strRequired_LAN_Login_Pass = ""

        Terminal_IO.BackColor = Color.Black

        Terminal_IO.Scrollbar_ForeColor = Skins.Sliders.Front
        Terminal_IO.Scrollbar_Backcolor = Skins.Sliders.Back
        Terminal_IO.ResetText()
        txtCommand.Text = External_Request_String

        ' CMD_Reconnect runs after the reset above, so it starts from a disconnected terminal with
        ' no pending login.
        CMD_Reconnect()
        txtCommand.Focus()
        Me.TopMost = False

        ' The editor panel fills the window but stays hidden, so terminal output is what shows by
        ' default.
        pnlEditor.Dock = DockStyle.Fill
        Terminal_IO.Visible = True
        pnlEditor.Visible = False
        txtEditor.Clear()
        strEdit_File_MCFTag = ""

        Skins.Apply(txtCommand, 4)
        ' The panel colour is copied after txtCommand is skinned so that the input strip matches
        ' the textbox.
        pnlInput.BackColor = txtCommand.BackColor
        Skins.Apply(btnEnter, 7)
        Skins.Apply(btnSave, 1)
        Skins.Apply(pnlEditor)
        Skins.Apply(lblEditor, 1)
        Skins.Apply(txtEditor, 4)

        Skins.Apply(PCQ_List)
        Skins.Apply(Routing_Table)

        Skins.Apply(lblsyntax_guide, 1)
        lblsyntax_guide.Visible = False
        lblsyntax_guide.BringToFront()

        ' While the window assistant is active the input is read-only, and btnEnter_Click also
        ' ignores clicks.
        txtCommand.ReadOnly = blnWindow_Assistant_ACTIVE

        Update_Guide()
    End Sub

#End Region

#Region "Display Handlers"
    ''' <summary>
    ''' txtCommand.Focus in the ElseIf is a call, so unless the editor is showing, focus is moved to
    ''' the command box before any key is handled. No return value is assigned, so the function
    ''' returns False and the key still goes on to normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If pnlEditor.Visible Then
        ElseIf txtCommand.Focus Then
        Else
            txtCommand.Focus()
        End If

        ' Ctrl+R or the Up arrow recalls the previous command; every other key goes to HotKeys.
        If keyData = (Keys.Control Or Keys.R) Or keyData = Keys.Up Then
            Recall_Last_Command()
        Else
            HotKeys(keyData)
        End If
    End Function

    ''' <summary>
    ''' The close is always cancelled after Close_Terminal runs, so closing the window never
    ''' disposes the form and Reload_Window can reuse it.
    ''' </summary>
    Private Sub Cancel_Close(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Close_Terminal()
        e.Cancel = True
    End Sub

#End Region

#Region "Execution Subs"
    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        If blnWindow_Assistant_ACTIVE Then Exit Sub
        Execute_Command()
    End Sub

    Private Sub btnAdd_Route_Click(sender As Object, e As EventArgs) Handles btnAdd_Route.Click
        ' Only prefills the tag so the user can type the IP; clearroutes below executes at once.
        txtCommand.Text = "route:"
    End Sub

    Private Sub btnClear_Routes_Click(sender As Object, e As EventArgs) Handles btnClear_Routes.Click
        txtCommand.Text = "clearroutes:"
        Execute_Command()
    End Sub

#End Region
#Region "Templated Buttons"
    Private Sub btnRefresh_Routes_Click(sender As Object, e As EventArgs) Handles btnRefresh_Routes.Click
        Download_Routing_Table()
    End Sub

    Private Sub btnRefresh_PCQ_Click(sender As Object, e As EventArgs) Handles btnRefresh_PCQ.Click
        Download_PCQ()
    End Sub

    Private Sub PCQ_List_DoubleClick(sender As Object, e As EventArgs) Handles PCQ_List.DoubleClick
        ' The first 18 characters of the entry are taken as the name and trimmed, so "Worm" padded
        ' with spaces becomes "launch:Worm". The command is prefilled, not run.
        If PCQ_List.SelectedIndex >= 0 Then txtCommand.Text = "launch:" & Mid(PCQ_List.SelectedItem, 1, 18).Trim()
    End Sub
#End Region

#Region "Visual Display Update TXT Scanning Subs"

    ''' <summary>
    ''' Hints are chosen by the first match in order. Longer tags that end in a shorter one are
    ''' tested first (unzip before zip, decrypt before encrypt, ipscan before pscan), and connect
    ''' explicitly excludes disconnect and reconnect.
    ''' </summary>
    Private Sub txtCommand_TextChanged(sender As Object, e As EventArgs) Handles txtCommand.TextChanged
        Dim strSyntax As String = ""

        If Not txtCommand.Text = "" Then
            ' Tagged hints are only considered once a colon has been typed.
            If HAS_Embedded_Value(txtCommand.Text, ":", False) Then
                If HAS_Embedded_Value(txtCommand.Text, "download:", False) Then
                    strSyntax = "CMD DOWNLOAD:[Filepath]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "upload:", False) Then
                    strSyntax = "CMD UPLOAD:[Complete Local Filepath]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "run:", False) Then
                    strSyntax = "CMD RUN:[Script Filepath]:[IP]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "unzip:", False) Then
                    strSyntax = "CMD UNZIP:[Filepath];[Priority]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "zip:", False) Then
                    strSyntax = "CMD ZIP:[Filepath];[Priority]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "decrypt:", False) Then
                    strSyntax = "CMD DECRYPT:[Filepath];[Priority]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "encrypt:", False) Then
                    strSyntax = "CMD ENCRYPT:[Filepath];[Priority]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "ipscan:", False) Then
                    strSyntax = "CMD IPSCAN:[Starting IP],[Ending IP]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "pscan:", False) Then
                    strSyntax = "CMD PSCAN:[WAN IP Address]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "connect:", False) And Not HAS_Embedded_Value(txtCommand.Text, "disconnect:", False) And Not HAS_Embedded_Value(txtCommand.Text, "reconnect:", False) Then
                    strSyntax = "CMD CONNECT:[IP Address]:[Port #]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "login:", False) Then
                    strSyntax = "CMD LOGIN:[Username]:[Password]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "whois:", False) Then
                    strSyntax = "CMD WHOIS:[WAN IP Address] or [Search String]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "pcq.l:", False) Then
                    strSyntax = "CMD PCQ.L:[Contained Virus Name]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "pcq.l:", False) Then
                    strSyntax = "CMD PCQ.L:[Contained Virus Name]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "open:", False) Then
                    strSyntax = "CMD OPEN:[Filepath]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "delete:", False) Then
                    strSyntax = "CMD DELETE:[Filepath]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "rename:", False) Then
                    strSyntax = "CMD RENAME:[Source] [Destination]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "copy:", False) Then
                    strSyntax = "CMD COPY:[Source] to [Destination]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "launch:", False) Then
                    strSyntax = "CMD LAUNCH:[Virus Name]"
                ElseIf HAS_Embedded_Value(txtCommand.Text, "route:", False) Then
                    strSyntax = "CMD ROUTE:[WAN IP infected with HUB]"

                Else
                    strSyntax = ""
                End If
            End If

            ' The Unix checks run after the colon checks and override any hint found there. They
            ' match a prefix that includes the trailing space, so "ls" with no space shows no
            ' hint.
            If blnUnixSupport Then
                If Truncate(txtCommand.Text, 3) = "ls " Then
                    strSyntax = "CMD LS [Filepath]"
                ElseIf Truncate(txtCommand.Text, 3) = "rm " Then
                    strSyntax = "CMD RM [Filepath]"
                ElseIf Truncate(txtCommand.Text, 3) = "cp " Then
                    strSyntax = "CMD CP [Filepath]"
                ElseIf Truncate(txtCommand.Text, 6) = "rsync " Then
                    strSyntax = "CMD RSYNC [Absolute Filepath]"
                ElseIf Truncate(txtCommand.Text, 5) = "bash " Then
                    strSyntax = "CMD BASH [Script Filepath]:[IP]"
                ElseIf Truncate(txtCommand.Text, 6) = "emacs " Then
                    strSyntax = "CMD EMACS [Filepath]"
                ElseIf Truncate(txtCommand.Text, 5) = "gzip " Then
                    strSyntax = "CMD GZIP [Filepath];[Priority]"
                ElseIf Truncate(txtCommand.Text, 7) = "gunzip " Then
                    strSyntax = "CMD GUNZIP [Filepath];[Priority]"
                ElseIf Truncate(txtCommand.Text, 7) = "rename " Then
                    strSyntax = "CMD RENAME [Source] [Destination]"
                End If
            End If

        End If

        ' The label appears only for a non-empty hint, and Update_Guide runs on every text change.
        If strSyntax <> "" Then
            lblsyntax_guide.Text = strSyntax
            lblsyntax_guide.BringToFront()
            lblsyntax_guide.Visible = True
        Else
            lblsyntax_guide.Visible = False
        End If
        Update_Guide()
    End Sub

#End Region

#Region "Visual Resize Handlers"
    Private Sub Terminal_IO_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Terminal_IO.MouseDoubleClick
        ' Same width rule as the "toggle" command: at 768 the terminal collapses, otherwise it
        ' expands.
        If Terminal_IO.Width = 768 Then
            CMD_Collapse_Terminal()
        Else
            CMD_Expand_Terminal()
        End If
    End Sub

    Private Sub Terminal_IO_SizeChanged(sender As Object, e As System.EventArgs) Handles Terminal_IO.SizeChanged
        ' Keeps the panel and input box as wide as the output whenever it is resized.
        pnlTerminal.Width = Terminal_IO.Width
        txtCommand.Width = Terminal_IO.Width
        Update_Guide()
    End Sub

    ''' <summary>
    ''' Also fires when TextChanged shows or hides the hint, so the guide layout follows the label's
    ''' visibility.
    ''' </summary>
    Private Sub lblsyntax_guide_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles lblsyntax_guide.VisibleChanged
        Update_Guide()
    End Sub

    ''' <summary>
    ''' Clicking the output returns focus to the input and re-syncs its width.
    ''' </summary>
    Private Sub Terminal_IO_MouseDown(sender As Object, e As MouseEventArgs) Handles Terminal_IO.MouseDown
        txtCommand.Focus()
        txtCommand.Width = Terminal_IO.Width
        Update_Guide()
    End Sub

#End Region

#Region "Command Parsing"
    ''' <summary>
    ''' The order is: reject empty text, trim, apply the Unix rewrite so later steps see the colon
    ''' form, then branch. Every branch except the editor exit ends by clearing the input and
    ''' scrolling the output.
    ''' </summary>
    Public Sub Execute_Command()

        If txtCommand.Text = "" Then Exit Sub

        txtCommand.Text = txtCommand.Text.Trim

        ' This runs even while a variable value is awaited, so a value such as "rm a.txt" is
        ' stored as "delete:a.txt".
        If blnUnixSupport Then Unix_Command_Interpreter()

        ' A pending variable takes priority over every command, including login prompts.
        If blnAwaiting_Variable_Data = True Then
            If Not txtCommand.Text = "" Then
                ' The flag is cleared before Set_Var, so a failed store does not leave the
                ' terminal waiting; on failure the running macro is ended.
                blnAwaiting_Variable_Data = False
                If Set_Var(strNew_Variable_Name, txtCommand.Text) Then
                    strNew_Variable_Name = ""
                Else
                    CMDPrompt("Error Creating Variable " & strNew_Variable_Name & ".  Too Many Already Defined.", "ERROR", False, True, True)
                    End_Macro()
                End If
            End If
        ElseIf Extract_Command() = True Then

            ' Any recognised command other than force.lib or force.gen, typed during a pending WAN
            ' login, disconnects first and is then still dispatched.
            If blnAwaiting_WAN_Login_Name Or blnAwaiting_WAN_Login_Pass Then
                If Not Me.strCommand = "force.lib" And Not Me.strCommand = "force.gen" Then
                    CMD_Disconnect(True)
                End If
            End If

            ' While the editor is visible only "close" is dispatched, and this early exit leaves
            ' the typed text in the box.
            If txtEditor.Visible = True And Not strCommand = "close" Then Exit Sub
            Command_Identifier()

        Else
            ' Fallback when Extract_Command fails, in this order: ".." goes up a directory, a
            ' pending login name or password goes to CMD_User_Login, then cheats, then relative
            ' folder navigation, and only then the error.
            If strCommand_Line = ".." Then
                CMD_UP_Directory()
            ElseIf blnAwaiting_WAN_Login_Name = True Then
                CMD_User_Login()
            ElseIf blnAwaiting_WAN_Login_Pass = True Then
                CMD_User_Login()
            ElseIf CMD_Cheats() Then
            ElseIf CMD_IS_Truncated_Navigation() Then
                ' A folder match has set strCommand to "c", so this dispatch browses the folder.
                Command_Identifier()
            Else
                CMDPrompt("Unidentified Command: " & strCommand_Line, "Error", False, True, True)
            End If
        End If

        txtCommand.Clear()
        txtCommand.Focus()
        Terminal_IO.Scroll_To_End()
    End Sub

    ''' <summary>
    ''' Returns False and prints an error holding only the tag when strCommand matches no case.
    ''' </summary>
    Private Function Command_Identifier() As Boolean
        Dim blnAuthorized_Command As Boolean = True
        Dim blnRecognized_Command As Boolean = True

        Select Case strCommand
            Case "cls"
                Terminal_IO.ResetText()
            Case "help"
                CMD_Help()
            Case "write_log"
                CMD_Write_Log()
            Case "c"
                ' "c" is also the tag CMD_IS_Truncated_Navigation sets after it finds a folder.
                CMD_Browse("c:")
            Case "l"
                CMD_Browse("l:")
            Case "timestamp"
                CMD_Timestamp()
            Case "expand"
                CMD_Expand_Terminal()
            Case "collapse"
                CMD_Collapse_Terminal()


            ' File commands call CMD_IS_Truncated_Navigation first and ignore its result. The
            ' Select has already branched, so the file handler still runs, but with
            ' strCommand_Arguments made absolute when the lookup succeeds, e.g. "open:doc.txt"
            ' gives "c:\doc.txt" if that entry exists.
            Case "open"
                CMD_IS_Truncated_Navigation()
                CMD_Open_Doc()
            Case "close"
                ' Closes through the same handler signature as the save label, with btnSave as the
                ' sender.
                CMD_Close_Doc(btnSave, EventArgs.Empty)
            Case "connect"
                CMD_Connect()
            Case "reconnect"
                CMD_Reconnect()
            Case "disconnect"
                CMD_Disconnect(True)
            Case "dis"
                CMD_Disconnect(True)
            Case "download"
                CMD_IS_Truncated_Navigation()
                CMD_Download()
            Case "upload"
                CMD_IS_Truncated_Navigation()
                CMD_Upload()
            Case "delete"
                CMD_IS_Truncated_Navigation()
                CMD_Delete_File()
            Case "rename"
                CMD_IS_Truncated_Navigation()
                CMD_Rename_File()
            Case "copy"
                CMD_Copy_File()
            Case "login"
                CMD_LAN_Login()
            Case "refresh"
                CMD_Refresh()
            Case "ipscan"
                CMD_IPScan()
            Case "pscan"
                CMD_PScan()
            Case "zip"
                CMD_IS_Truncated_Navigation()
                CMD_Compress()
            Case "unzip"
                CMD_IS_Truncated_Navigation()
                CMD_Decompress()
            Case "decrypt"
                CMD_IS_Truncated_Navigation()
                CMD_Decrypt()
            Case "encrypt"
                CMD_IS_Truncated_Navigation()
                CMD_Encrypt()
            Case "launch"
                CMD_PCQ_Launch()
            Case "virusscan"
                CMD_Virus_Scan()
            Case "run"
                CMD_Run()
            Case "force.gen"
                CMD_Login_Generator()
            Case "force.lib"
                CMD_Library_Generator()
            Case "route"
                CMD_Add_Route()
            Case "clearroutes"
                ' The table is downloaded again right after clearing so the list shows the empty
                ' table.
                Clear_Routing_Table()
                Download_Routing_Table()
            Case "whois"
                CMD_Whois()
            Case "toggle"
                If Terminal_IO.Width = 768 Then
                    CMD_Collapse_Terminal()
                Else
                    CMD_Expand_Terminal()
                End If
            Case Else
                blnRecognized_Command = False
        End Select

        If blnRecognized_Command = False Then
            CMDPrompt("Unidentified Command: " & strCommand, "Error", False, True, True)
        End If
        Return blnRecognized_Command
    End Function

    ''' <summary>
    ''' Rewrites txtCommand in place: exact aliases first, then prefix forms. For "gunzip a.zip"
    ''' (length 12) the prefix matches and Mid from position 8 for 5 characters gives "unzip:a.zip".
    ''' "ls x" becomes the bare "x", which Execute_Command then handles through the navigation
    ''' fallback.
    ''' </summary>
    Private Function Unix_Command_Interpreter() As String
        If Not txtCommand.Text = "" Then
            Dim strCommand_Argument As String = txtCommand.Text

            Dim intLen As Short = Len(strCommand_Argument)
            Select Case strCommand_Argument
                Case "man"
                    strCommand_Argument = "help:"
                Case "ls ~", "~"
                    strCommand_Argument = "c:\"
                Case "ls .", "."
                    strCommand_Argument = "refresh:"
                Case "ls .."
                    strCommand_Argument = ".."
                Case Else
                    ' Each prefix test requires the text to be longer than the prefix, so a prefix
                    ' with nothing after it is left unchanged.
                    If intLen > 3 AndAlso Mid(strCommand_Argument, 1, 3) = "ls " Then
                        strCommand_Argument = Mid(strCommand_Argument, 4, intLen - 3)
                    ElseIf intLen > 3 AndAlso Mid(strCommand_Argument, 1, 3) = "rm " Then
                        strCommand_Argument = "delete:" & Mid(strCommand_Argument, 4, intLen - 3)
                    ElseIf intLen > 3 AndAlso Mid(strCommand_Argument, 1, 3) = "cp " Then
                        strCommand_Argument = "download:" & Mid(strCommand_Argument, 4, intLen - 3)
                    ElseIf intLen > 5 AndAlso Mid(strCommand_Argument, 1, 5) = "bash " Then
                        strCommand_Argument = "run:" & Mid(strCommand_Argument, 6, intLen - 5)
                    ElseIf intLen > 5 AndAlso Mid(strCommand_Argument, 1, 5) = "gzip " Then
                        strCommand_Argument = "zip:" & Mid(strCommand_Argument, 6, intLen - 5)
                    ElseIf intLen > 6 AndAlso Mid(strCommand_Argument, 1, 6) = "rsync " Then
                        strCommand_Argument = "upload:" & Mid(strCommand_Argument, 7, intLen - 6)
                    ElseIf intLen > 6 AndAlso Mid(strCommand_Argument, 1, 6) = "emacs " Then
                        strCommand_Argument = "open:" & Mid(strCommand_Argument, 7, intLen - 6)
                    ElseIf intLen > 7 AndAlso Mid(strCommand_Argument, 1, 7) = "gunzip " Then
                        strCommand_Argument = "unzip:" & Mid(strCommand_Argument, 8, intLen - 7)
                    ElseIf intLen > 7 AndAlso Mid(strCommand_Argument, 1, 7) = "rename " Then
                        strCommand_Argument = "rename:" & Mid(strCommand_Argument, 8, intLen - 7)
                    End If
            End Select

            txtCommand.Text = strCommand_Argument
        End If
    End Function

    ''' <summary>
    ''' Scans with 1-based Mid for strIdentifier and returns True only when exactly
    ''' intArguments_To_Return pieces were filled. Only 2 or 3 are handled; any other count never
    ''' fills a piece and fails. Example: "a,b,c" with 3 finds the comma at 2 (arg1 "a"), then the
    ''' comma at 4 (arg2 "b"), and arg3 is the rest, "c".
    ''' </summary>
    Private Function Command_Argument_Parser(ByVal intArguments_To_Return As Integer, ByVal strCommand_Arguments As String, ByRef strArgument1 As String, Optional ByRef strArgument2 As String = "", Optional ByRef strArgument3 As String = "", Optional strIdentifier As String = ",", Optional blnDisplay_Notification As Boolean = True) As Boolean
        Try
            Dim intScanner As Integer
            Dim intStartValue As Integer
            Dim intArg_Identifier As Integer
            Dim strStartValue As String

            Dim Var_Priority As Short = Parse_Command_Priority(strCommand_Arguments)

            intScanner = 1
            intStartValue = 1

            ' Text no longer than the separator, or text ending in the separator, is rejected
            ' before scanning, through the Catch below and its notification. This means an empty
            ' trailing argument such as "a," never parses.
            If Not Len(strCommand_Arguments) <= Len(strIdentifier) Then
                If Mid(strCommand_Arguments, Len(strCommand_Arguments) - Len(strIdentifier) + 1, Len(strIdentifier)) = strIdentifier Then
                    Throw New ArgumentException(strCommand_Arguments)
                End If
            Else
                Throw New ArgumentException(strCommand_Arguments)
            End If


            If Not Len(strCommand_Arguments) = 0 Then
                ' The loop stops once enough pieces are filled or the scanner passes the end of
                ' the text.
                Do Until intArguments_To_Return - intArg_Identifier = 0 Or intScanner = Len(strCommand_Arguments) + 1
                    If Mid(strCommand_Arguments, intScanner, Len(strIdentifier)) = strIdentifier Then

                        strStartValue = Mid(strCommand_Arguments, intStartValue, intScanner - intStartValue)
                        intStartValue = intScanner + Len(strIdentifier)
                        ' Skips the rest of a multi-character separator; the +1 at the end of the
                        ' loop then moves past its last character.
                        intScanner = intScanner + Len(strIdentifier) - 1

                        If intArguments_To_Return = 3 And intArg_Identifier = 0 Then
                            strArgument1 = strStartValue
                            intArg_Identifier = intArg_Identifier + 1
                        ElseIf intArguments_To_Return = 3 And intArg_Identifier = 1 Then
                            strArgument2 = strStartValue
                            intArg_Identifier = intArg_Identifier + 1

                            ' The last piece is everything after the second separator, up to 50
                            ' characters, so "a,b,c,d" gives "c,d".
                            strArgument3 = Mid(strCommand_Arguments, intScanner + 1, 50)
                            intArg_Identifier = intArg_Identifier + 1
                        ElseIf intArguments_To_Return = 2 And intArg_Identifier = 0 Then
                            strArgument1 = strStartValue
                            intArg_Identifier = intArg_Identifier + 1
                            ' In the two-argument case the remainder after the first separator, up
                            ' to 50 characters, becomes the second piece.
                            strArgument2 = Mid(strCommand_Arguments, intScanner + 1, 50)
                            intArg_Identifier = intArg_Identifier + 1
                        End If
                    End If
                    intScanner = intScanner + 1
                Loop
            End If

            ' With too few separators the count falls short, the error is shown unless suppressed,
            ' and the function returns its default of False.
            If intArguments_To_Return - intArg_Identifier = 0 Then
                Command_Argument_Parser = True
            Else
                If blnDisplay_Notification Then
                    CMDPrompt("Error Parseing Command Arguments.", "Error", False, True, True)
                    txtCommand.Clear()
                    txtCommand.Focus()
                End If
            End If

        Catch
            ' Reports the same message as a short count, which includes the rejections thrown
            ' before the scan.
            If blnDisplay_Notification Then
                CMDPrompt("Error Parseing Command Arguments.", "Error", False, True, True)
                txtCommand.Clear()
                txtCommand.Focus()
            End If
            Command_Argument_Parser = False

        End Try
    End Function

    ''' <summary>
    ''' Makes two lookups relative to strLast_Opened_Directory, first with the whole command line
    ''' and then with the arguments. Text with no extension is treated as a folder and gets a
    ''' trailing backslash. For last directory "c:\" and "docs", the lookup is "c:\docs\", and a hit
    ''' sets strCommand "c" and arguments "c:\docs\".
    ''' </summary>
    Private Function CMD_IS_Truncated_Navigation() As Boolean
        ' Passed to both lookups as the host that is searched.
        Dim WAN_Traversal As String = strCurrent_Host_WAN_IP

        If Trim_File_Extension(strCommand_Line) = "" Then
            If Not strCommand_Line.EndsWith("\") Then strCommand_Line = strCommand_Line & "\"
        End If

        If Search.db_User_File_Archive(strLast_Opened_Directory & strCommand_Line, WAN_Traversal, False) = True Then
            CMD_IS_Truncated_Navigation = True
            strCommand = "c"
            strCommand_Arguments = strLast_Opened_Directory & strCommand_Line
        Else
            strCommand_Line = strCommand_Line.TrimEnd("\")
        End If
        ' The second lookup only runs when the first failed. On failure it strips strCommand_Line,
        ' so strCommand_Arguments keeps any backslash added here.
        If Not CMD_IS_Truncated_Navigation Then
            If Trim_File_Extension(strCommand_Arguments) = "" Then
                If Not strCommand_Arguments.EndsWith("\") Then strCommand_Arguments = strCommand_Arguments & "\"
            End If

            If Search.db_User_File_Archive(strLast_Opened_Directory & strCommand_Arguments, WAN_Traversal, False) = True Then
                CMD_IS_Truncated_Navigation = True
                strCommand = "c"
                strCommand_Arguments = strLast_Opened_Directory & strCommand_Arguments
            Else
                strCommand_Line = strCommand_Line.TrimEnd("\")
            End If
        End If
    End Function

    ''' <summary>
    ''' Each column label goes through Inflate with its width (30, 10, 6, 3, 3, 10) and a space
    ''' fill, and "dline" is sent right after the header.
    ''' </summary>
    Private Sub Display_User_HD_Header()
        Dim strHeader As String = ""

        strHeader = strHeader + Inflate("File Name", 30, False, " "c)
        strHeader = strHeader + Inflate("Size", 10, False, " "c)
        strHeader = strHeader + Inflate("Type", 6, False, " "c)
        strHeader = strHeader + Inflate("E", 3, False, " "c)
        strHeader = strHeader + Inflate("C", 3, False, " "c)
        strHeader = strHeader + Inflate("Date", 10, False, " "c)

        CMDPrompt(strHeader, "DIR", False, True, True)
        CMDPrompt("dline", "", False, True, True)
    End Sub
#End Region

End Class
