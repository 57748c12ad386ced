' Runs a simulated file browser over the in-memory User_File_Archive records, with copy, cut,
' paste, rename, delete, new directory and new macro commands, and a text view for opening and
' editing a file. Every archive walk moves the shared cursor idxUser_File_Archive through Nav,
' Search, Add and Delete, so several handlers save and restore that cursor around calls that move
' it. Download_User_HD writes each record's archive index at the end of its list row, and File_ID
' reads it back, so the selected row leads straight to its record. Download_File_Information opens
' a file into txtSource and records its path and tag, and btnClose_Click later uses those to write
' the edited text back.
Imports System.ComponentModel

Public Class File_System
    ''' <summary>
    ''' Archive index of the entry on the clipboard. -1 means the clipboard is empty; btnPaste_Click
    ''' exits on -1 and sets it back to -1 after every paste.
    ''' </summary>
    Private intClipboardFILE_ID As Integer = -1
    ''' <summary>
    ''' Set True by Copy and False by Cut. Paste reads it to choose between adding duplicate records
    ''' and rewriting the directories of the existing ones.
    ''' </summary>
    Private blnCopyMode As Boolean 'Otherwise, it's a "CUT"
    ''' <summary>
    ''' Set by btnRename_Click. When txtRename is visible, btnEnter_Click uses it to tell a rename
    ''' from a create. Reload_Window is the only place that clears it.
    ''' </summary>
    Private blnRenaming As Boolean
    ''' <summary>
    ''' Directory to return to. It is what "CURRENT" means in Download_User_HD, where btnClose_Click
    ''' goes back to, and the fallback when an entered path lists nothing.
    ''' </summary>
    Private Previous_DIR As String = "c:\"
    ''' <summary>
    ''' Full path (directory plus name) of the file shown in txtSource. btnClose_Click searches for
    ''' it to find the record to save into.
    ''' </summary>
    Private strOpen_File_Path As String
    ''' <summary>
    ''' Tag taken from the opened file's data by Retrieve_MCFTag. When it is non-empty,
    ''' btnClose_Click puts it back in front of the saved text and then clears it.
    ''' </summary>
    Private strMCTAG As String

#Region "Form Control Procedures"
    ''' <summary>
    ''' Only the designer controls are built here; per-session state is reset in Reload_Window.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Puts the window back to a fresh state at the root with an empty clipboard and no rename
    ''' pending, relists c:\ and reskins. In assistant mode it also locks the navigation controls;
    ''' the context menu is locked separately when it pops up.
    ''' </summary>
    Public Sub Reload_Window()
        ' Sizes the editor to fill the area below the address bar, so it can cover the file list
        ' when a file is opened.
        txtSource.Height = Me.Height - AddressBar.Height
        txtSource.Top = AddressBar.Height
        Me.Previous_DIR = "c:\"
        Me.blnCopyMode = False
        Me.blnRenaming = False
        Me.intClipboardFILE_ID = -1
        ' This also sets AddressBar to "c:\", which the later navigation handlers read as the
        ' current directory.
        Me.Download_User_HD("c:\")
        Me.Apply_Skin()
        If blnWindow_Assistant_ACTIVE = True Then
            btnClose.Enabled = False
            btnEnter.Enabled = False
            AddressBar.ReadOnly = True
            File_List.Enabled = False
            btnDIRUP.Enabled = False
        Else
            btnClose.Enabled = True
            btnEnter.Enabled = True
            AddressBar.ReadOnly = False
            File_List.Enabled = True
            btnDIRUP.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Every key is passed to HotKeys first. The function never assigns a result, so it returns
    ''' False: the key counts as not handled and still reaches the focused control. The base
    ''' implementation is not called.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        HotKeys(keyData)
    End Function
    ''' <summary>
    ''' The close is cancelled every time, so the form object survives. Close_File_System handles
    ''' dismissing the window instead.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Close_File_System()
        e.Cancel = True

    End Sub
    Private Sub File_List_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles File_List.MouseEnter
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' Moves up one level by dropping characters from the end until the rest ends in "\". For
    ''' example "c:\games\saves\" loses "\", then "s", "e", "v", "a", "s", and stops at "c:\games\".
    ''' It does nothing at the root or while a file is open in txtSource.
    ''' </summary>
    Private Sub btnDIRUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDIRUP.Click
        Dim blnBreak As Boolean
        Dim strSource As String = AddressBar.Text
        If AddressBar.Text = "c:\" Then
            Exit Sub
        End If
        If txtSource.Visible = False Then
            Do Until blnBreak = True Or Len(strSource) = 0
                strSource = Mid(strSource, 1, Len(strSource) - 1)
                If Mid(strSource, Len(strSource), 1) = "\" Then

                    blnBreak = True
                End If
            Loop

            ' Nothing was left, so the listing falls back to the root.
            If Len(strSource) = 0 Then
                Download_User_HD("c:\")
            Else
                Download_User_HD(strSource)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Has three modes. If txtRename is visible, it finishes a rename or creates an entry. If the
    ''' address has a dot fourth from the end, it opens that file. Otherwise it navigates to the
    ''' typed directory.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim strFilePath As String
        Dim strSource As String
        Dim strSub As String
        Dim blnFound As Boolean
        ' File_ID returns 0 when nothing is selected, so intIndex is only meaningful in the rename
        ' branch.
        Dim intIndex As Integer = File_ID()
        If txtRename.Visible = True Then
            If blnRenaming = True Then 'Ensure we are actually renaming a file.
                ' A name counts as having an extension when its fourth-last character is a dot.
                ' For example, in "notes.txt" the length is 9 and position 6 is ".". The name is
                ' then split into type and name.
                If Len(txtRename.Text) > 3 AndAlso Mid(txtRename.Text, Len(txtRename.Text) - 3, 1) = "." Then 'Rename and produce a new name
                    User_File_Archive(intIndex).strFile_Type = Trim_File_Extension(txtRename.Text)
                    User_File_Archive(intIndex).strFile_Name = Trim_Filename(txtRename.Text)
                ElseIf User_File_Archive(intIndex).strFile_Type = "[DIR]" Then  'Rename a sub directory
                    Nav.db_User_File_Archive("first", True)
                    strSource = User_File_Archive(intIndex).strFile_Directory & User_File_Archive(intIndex).strFile_Name
                    Do
                        strSub = Mid(User_File_Archive(idxUser_File_Archive).strFile_Directory, 1, Len(strSource))
                        If strSub = strSource Then
                            User_File_Archive(idxUser_File_Archive).strFile_Directory = User_File_Archive(intIndex).strFile_Directory & txtRename.Text & Mid(User_File_Archive(idxUser_File_Archive).strFile_Directory, Len(strSource), 50)
                        End If
                    Loop Until Nav.db_User_File_Archive("next", True) = False
                    ' The directory's own record is renamed last, with the trailing "\" that
                    ' directory names carry.
                    User_File_Archive(intIndex).strFile_Name = txtRename.Text & "\"
                Else
                    Exit Sub
                End If
            Else 'We may be attempting to create a new file, folder, or match?
                ' Creates a record named after the typed text in the current address. Its type
                ' comes from the last four characters, and the other fields are copied from
                ' whatever record the cursor is on.
                If txtRename.Text <> "" Then
                    Add.db_User_File_Archive("users", txtRename.Text, AddressBar.Text, Return_Filename_Extension(txtRename.Text, True), User_File_Archive(idxUser_File_Archive).intFile_Size, User_File_Archive(idxUser_File_Archive).intEncrypted, User_File_Archive(idxUser_File_Archive).intCompressed, User_File_Archive(idxUser_File_Archive).strFile_Data, User_File_Archive(idxUser_File_Archive).blnFile_System, User_File_Archive(idxUser_File_Archive).strFile_Data, True, False, True)
                End If
            End If
            ' Both branches end by relisting the address and giving the list, the up button and
            ' the address bar back to the user.
            Me.Download_User_HD(AddressBar.Text)
            txtRename.Text = ""
            txtRename.Visible = False
            File_List.Enabled = True
            btnDIRUP.Enabled = True
            AddressBar.ReadOnly = False
        ElseIf Len(AddressBar.Text) > 3 AndAlso Mid(AddressBar.Text, Len(AddressBar.Text) - 3, 1) = "." Then 'You are attempting to open a file
            Nav.db_User_File_Archive("first", True)
            Do
                strFilePath = User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name
                If strFilePath = AddressBar.Text Then
                    blnFound = True
                ElseIf Nav.db_User_File_Archive("next", True) = False Then
                    Exit Sub
                End If
            Loop Until blnFound = True
            Download_File_Information()
        Else
            ' Stored directory paths end in "\", so "c:\games" becomes "c:\games\" before it is
            ' compared.
            If Mid(AddressBar.Text, Len(AddressBar.Text), 1) <> "\" Then
                AddressBar.Text &= "\"
            End If
            Download_User_HD(AddressBar.Text)
            ' A directory that lists nothing, including an empty one, sends the view back to
            ' Previous_DIR.
            If File_List.Items.Count = 0 Then Download_User_HD(Previous_DIR)
            txtSource.Visible = False
            btnClose.Visible = False
            Properties.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' Saves the editor back into the opened file. Search puts the cursor on strOpen_File_Path. The
    ''' text is then converted in the direction opposite to the one used on open, and if the file
    ''' had a tag, "[TAG]" plus the tag goes first. After that, the layout Download_File_Information
    ''' moved to the top row is restored and Previous_DIR is listed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If Search.db_User_File_Archive(strOpen_File_Path, "users", False) Then
            If strMCTAG <> "" Then
                User_File_Archive(idxUser_File_Archive).strFile_Data = "[TAG]" & strMCTAG & Multiline_Converter.Converter(Return_GAME_Identifiers(Me.txtSource.Text), True, False)
                strMCTAG = ""
            Else
                User_File_Archive(idxUser_File_Archive).strFile_Data = Multiline_Converter.Converter(Me.txtSource.Text, True, False)
            End If
        Else
            Message_Prompt("Modifications were unable to be saved.", False, 1, False, True)
        End If
        btnDIRUP.Top = 24
        btnDIRUP.Left = 52
        AddressBar.Top = btnDIRUP.Top
        AddressBar.Left = btnDIRUP.Left + btnDIRUP.Width
        btnClose.Top = btnDIRUP.Top
        btnClose.Left = AddressBar.Left + AddressBar.Width
        txtSource.Visible = False
        File_List.Visible = True
        btnClose.Visible = False

        btnEnter.Visible = True
        Properties.Visible = False
        AddressBar.ReadOnly = False
        Download_User_HD(Previous_DIR)

    End Sub
    Private Sub lblProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProperties.Click
        ' Any height from 5 to 50 counts as collapsed and expands to the full form height;
        ' anything else collapses to 24.
        If Properties.Height >= 5 And Properties.Height <= 50 Then
            Properties.Height = Me.Height
        Else
            Properties.Height = 24
        End If
    End Sub
    Private Sub Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Properties.Click
        Properties.BringToFront()
        ' Unlike the label, only a height of exactly 24 counts as collapsed here. The panel is
        ' also brought to the front first.
        If Properties.Height = 24 Then
            Properties.Height = Me.Height
        Else
            Properties.Height = 24
        End If
    End Sub
#End Region

#Region "Context Menu Procedures"
    ''' <summary>
    ''' Puts the selected entry on the clipboard as a cut. Types .vrs, .trj and .wrm are refused
    ''' with a message, and entries with an empty type are ignored.
    ''' </summary>
    Private Sub btnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCut.Click
        Dim intIndex As Integer = File_ID()
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        If User_File_Archive(intIndex).strFile_Type = ".vrs" Or User_File_Archive(intIndex).strFile_Type = ".trj" Or User_File_Archive(intIndex).strFile_Type = ".wrm" Then
            Message_Prompt("Your Viruses cannot be moved outside of your PCQ", False, 1, False, True)
        ElseIf User_File_Archive(intIndex).strFile_Type <> "" Then
            intClipboardFILE_ID = intIndex
            Me.blnCopyMode = False
        End If
    End Sub
    ''' <summary>
    ''' Same as cut, but in copy mode, so paste adds duplicates instead of moving the records.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim intIndex As Integer = File_ID()
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        If User_File_Archive(intIndex).strFile_Type = ".vrs" Or User_File_Archive(intIndex).strFile_Type = ".trj" Or User_File_Archive(intIndex).strFile_Type = ".wrm" Then
            Message_Prompt("Viruses cannot be Copied.", False, 1, False, True)
        ElseIf User_File_Archive(intIndex).strFile_Type <> "" Then
            intClipboardFILE_ID = intIndex
            Me.blnCopyMode = True
        End If
    End Sub
    ''' <summary>
    ''' Pastes into the directory in AddressBar. A copy adds new records; a cut rewrites the
    ''' directory fields of the existing records. For a directory, every archive record is checked:
    ''' entries directly inside it are placed under AddressBar plus the directory name, and deeper
    ''' entries keep the path after the old prefix.
    ''' </summary>
    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        If intClipboardFILE_ID = -1 Then Exit Sub 'No file in ClipBoard
        If blnCopyMode = True Then 'Copy
            Dim shtOriginal_Idx As Short
            Dim shtRename_Idx As Short
            Dim strOLD_Filepath As String
            If User_File_Archive(intClipboardFILE_ID).strFile_Type = "[DIR]" AndAlso Nav.db_User_File_Archive("first", True) Then
                Do
                    ' Add moves the shared cursor, so its position is saved before each Add and
                    ' restored afterwards, letting the Nav "next" walk continue from the right
                    ' record.
                    With User_File_Archive(idxUser_File_Archive)
                        If .strFile_Directory = (User_File_Archive(intClipboardFILE_ID).strFile_Directory & User_File_Archive(intClipboardFILE_ID).strFile_Name) Then
                            shtOriginal_Idx = idxUser_File_Archive
                            Add.db_User_File_Archive("users", .strFile_Name, AddressBar.Text & User_File_Archive(intClipboardFILE_ID).strFile_Name, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, .strFile_Date, .blnFile_System, .strFile_Data, True, False, False)
                            idxUser_File_Archive = shtOriginal_Idx
                        ElseIf HAS_Embedded_Value.HAS_Embedded_Value(.strFile_Directory, (User_File_Archive(intClipboardFILE_ID).strFile_Directory & User_File_Archive(intClipboardFILE_ID).strFile_Name), False) = True Then
                            ' For example, copying directory "b\" from "c:\a\" (old path
                            ' "c:\a\b\", 7 characters) into "c:\z\": an entry in "c:\a\b\x\" gives
                            ' Mid(…, 7) = "\x\", and dropping its first character leaves "x\". The
                            ' new directory is "c:\z\b\x\".
                            strOLD_Filepath = Mid(.strFile_Directory, Len(User_File_Archive(intClipboardFILE_ID).strFile_Directory & User_File_Archive(intClipboardFILE_ID).strFile_Name), 100)
                            shtRename_Idx = idxUser_File_Archive
                            Add.db_User_File_Archive("users", .strFile_Name, AddressBar.Text & User_File_Archive(intClipboardFILE_ID).strFile_Name & Mid(strOLD_Filepath, 2, 100), .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, .strFile_Date, .blnFile_System, .strFile_Data, True, False, False)
                            idxUser_File_Archive = shtRename_Idx
                        End If
                    End With
                Loop Until Nav.db_User_File_Archive("next", True) = False
            End If
            ' The pasted entry itself is added into the current address last. Then the clipboard
            ' is emptied, the archive is sorted and the list is refreshed.
            With User_File_Archive(intClipboardFILE_ID)
                Add.db_User_File_Archive("users", .strFile_Name, AddressBar.Text, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, .strFile_Date, .blnFile_System, .strFile_Data, True, False, False)
            End With
            intClipboardFILE_ID = -1
            Sort.db_User_File_Archive()

            Download_User_HD(AddressBar.Text)
        Else 'This is a Matching Cut, just re-direct the file
            Dim strOLD_Filepath As String
            If User_File_Archive(intClipboardFILE_ID).strFile_Type = "[DIR]" AndAlso Nav.db_User_File_Archive("first", True) = True Then
                Do
                    With User_File_Archive(idxUser_File_Archive)
                        If .strFile_Directory = (User_File_Archive(intClipboardFILE_ID).strFile_Directory & User_File_Archive(intClipboardFILE_ID).strFile_Name) Then
                            .strFile_Directory = AddressBar.Text & User_File_Archive(intClipboardFILE_ID).strFile_Name
                        ElseIf HAS_Embedded_Value.HAS_Embedded_Value(.strFile_Directory, (User_File_Archive(intClipboardFILE_ID).strFile_Directory & User_File_Archive(intClipboardFILE_ID).strFile_Name), False) = True Then
                            strOLD_Filepath = Mid(.strFile_Directory, Len(User_File_Archive(intClipboardFILE_ID).strFile_Directory & User_File_Archive(intClipboardFILE_ID).strFile_Name), 100)
                            .strFile_Directory = AddressBar.Text & User_File_Archive(intClipboardFILE_ID).strFile_Name & Mid(strOLD_Filepath, 2, 100)
                        End If
                    End With
                Loop Until Nav.db_User_File_Archive("next", True) = False
            End If
            ' Finally the cut entry itself moves into the current address.
            User_File_Archive(intClipboardFILE_ID).strFile_Directory = AddressBar.Text
            intClipboardFILE_ID = -1
            Sort.db_User_File_Archive()
            Download_User_HD(AddressBar.Text)

        End If
    End Sub
    ''' <summary>
    ''' Deletes the selection. For a directory, after a Yes on the prompt, every non-directory
    ''' record in it or below it is deleted first. The record at the target path is then deleted
    ''' after the sort. For a plain file only that last step applies, because the target path is the
    ''' file itself.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim intIndex As Integer = File_ID()
        ' Built before the selection check, from index 0 when nothing is selected. It is not used
        ' on that path.
        Dim strTarget_Directory As String = User_File_Archive(intIndex).strFile_Directory & User_File_Archive(intIndex).strFile_Name
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        If User_File_Archive(intIndex).strFile_Type = "[DIR]" AndAlso _
            Message_Prompt("Are you sure you want to delete " & User_File_Archive(intIndex).strFile_Name & " and all of its contents?", True, 1, False, True) = Windows.Forms.DialogResult.Yes AndAlso _
            Nav.db_User_File_Archive("first", True) = True Then
            Do
                If User_File_Archive(idxUser_File_Archive).strFile_Directory = strTarget_Directory Then 'Delete the Directory
                    ' Directory records inside the target are skipped by this loop and are not
                    ' deleted here.
                    If User_File_Archive(idxUser_File_Archive).strFile_Type <> "[DIR]" Then
                        Dim shtIdx_Storage As Short = idxUser_File_Archive
                        ' Deleting a virus type also refreshes the PCQ window, the terminal and
                        ' the containment data. The cursor is restored after each Delete so the
                        ' walk can carry on.
                        If User_File_Archive(idxUser_File_Archive).strFile_Type = ".vrs" Or User_File_Archive(idxUser_File_Archive).strFile_Type = ".trj" Or User_File_Archive(idxUser_File_Archive).strFile_Type = ".wrm" Then
                            Delete.db_User_File_Archive(idxUser_File_Archive, False, True)
                            Refresh_Window_PCQ()
                            Refresh_Terminal()
                            Retrieve_PCQ_Containment()
                        Else
                            Delete.db_User_File_Archive(idxUser_File_Archive, False, True)
                        End If
                        idxUser_File_Archive = shtIdx_Storage
                    End If
                ElseIf HAS_Embedded_Value.HAS_Embedded_Value(User_File_Archive(idxUser_File_Archive).strFile_Directory, strTarget_Directory, False) = True AndAlso User_File_Archive(idxUser_File_Archive).strFile_Type <> "[DIR]" Then
                    Dim shtIdx_Storage As Short = idxUser_File_Archive
                    If User_File_Archive(idxUser_File_Archive).strFile_Type = ".vrs" Or User_File_Archive(idxUser_File_Archive).strFile_Type = ".trj" Or User_File_Archive(idxUser_File_Archive).strFile_Type = ".wrm" Then
                        Delete.db_User_File_Archive(idxUser_File_Archive, False, True)
                        Refresh_Window_PCQ()
                        Refresh_Terminal()
                        Retrieve_PCQ_Containment()
                    Else
                        Delete.db_User_File_Archive(idxUser_File_Archive, False, True)
                    End If
                    idxUser_File_Archive = shtIdx_Storage
                End If
            Loop Until Nav.db_User_File_Archive("next", True) = False
        End If
        Sort.db_User_File_Archive()
        ' Search positions the cursor on the target record, and that cursor is what Delete
        ' receives.
        If Search.db_User_File_Archive(strTarget_Directory, "users", False) Then Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
        Me.Download_User_HD(AddressBar.Text)
    End Sub
    ''' <summary>
    ''' Starts a rename by putting the current name into txtRename and locking the list and address
    ''' bar. btnEnter_Click finishes it. Virus types are sent to PCQ instead.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        Dim intIndex As Integer = File_ID()
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        If User_File_Archive(intIndex).strFile_Type = ".vrs" Or User_File_Archive(intIndex).strFile_Type = ".trj" Or User_File_Archive(intIndex).strFile_Type = ".wrm" Then
            Message_Prompt("Use PCQ to rename " & User_File_Archive(intIndex).strFile_Name & User_File_Archive(intIndex).strFile_Type, False, 1, False, True)
            Exit Sub
        End If
        txtRename.Text = User_File_Archive(intIndex).strFile_Name
        txtRename.Visible = True
        File_List.Enabled = False
        AddressBar.ReadOnly = True
        Me.blnRenaming = True
        txtRename.Focus()

    End Sub
    ''' <summary>
    ''' Each of the four zip and encryption commands opens the terminal with a command of the form
    ''' verb, colon, path, and then executes the same command. The path is AddressBar plus the
    ''' selected name, and Download_User_HD keeps AddressBar equal to the listed directory.
    ''' </summary>
    Private Sub btnDecompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecompress.Click
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        Launch_Terminal("unzip:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
        Execute_Terminal_Command("unzip:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
    End Sub
    Private Sub btnEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncrypt.Click
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        Launch_Terminal("encrypt:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
        Execute_Terminal_Command("encrypt:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
    End Sub
    Private Sub btnDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecrypt.Click
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        Launch_Terminal("decrypt:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
        Execute_Terminal_Command("decrypt:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
    End Sub
    Private Sub btnCompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompress.Click
        If File_List.SelectedIndex = -1 Then Exit Sub 'A File is not selected.
        Launch_Terminal("zip:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
        Execute_Terminal_Command("zip:" & AddressBar.Text & User_File_Archive(File_ID()).strFile_Name)
    End Sub
    ''' <summary>
    ''' Locks the rest of the window while the name panel is open. btnCreate_DIR_Click unlocks
    ''' everything and hides the panel again.
    ''' </summary>
    Private Sub btnNew_Directory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew_Directory.Click
        File_List.Enabled = False
        AddressBar.ReadOnly = True
        btnEnter.Enabled = False
        btnDIRUP.Enabled = False
        btnClose.Enabled = False
        pnlNewDIR.Visible = True
        txtDIR_Name.Focus()
    End Sub
    ''' <summary>
    ''' Removes the listed characters from the name. Dropping every "." also keeps btnEnter's dot
    ''' test from treating the new path as a file. The directory is made by adding a placeholder
    ''' .TMP record named NEWDIRECTORY inside the new path, then looking it up by that full path and
    ''' deleting it. No [DIR] record is added here directly.
    ''' </summary>
    Private Sub btnCreate_DIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate_DIR.Click
        If txtDIR_Name.Text <> "" Then 'Is the textbox empty?
            Try
                txtDIR_Name.Text = txtDIR_Name.Text.Replace(".", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("\", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("/", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("}", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("{", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("-", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("=", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("*", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("|", "")
                txtDIR_Name.Text = txtDIR_Name.Text.Replace("+", "")
            Catch
            End Try
            Add.db_User_File_Archive("users", "NEWDIRECTORY", Trim_Filepath(AddressBar.Text) & txtDIR_Name.Text & "\", ".TMP", 0, 0, 0, "Get Local Date", False, "", True, False, True)
            If Search.db_User_File_Archive(Trim_Filepath(AddressBar.Text) & txtDIR_Name.Text & "\NEWDIRECTORY", "users", False) Then _
                Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
        End If
        ' This cleanup runs even when the name was empty, so cancelling just means confirming with
        ' an empty box.
        txtDIR_Name.Clear()
        File_List.Enabled = True
        AddressBar.ReadOnly = False
        btnEnter.Enabled = True
        btnDIRUP.Enabled = True
        btnClose.Enabled = True
        pnlNewDIR.Visible = False
        ' "CURRENT" relists Previous_DIR, not necessarily the address shown.
        Download_User_HD("CURRENT")
    End Sub
    Private Sub btnNew_Macro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew_Macro.Click
        ' The name is "new macro" followed by two results of RandomNumber.Generate(0, 9, 0) and
        ' ".mcr". It is saved with size 1 and data of a single space.
        Add.db_User_File_Archive("users", "new macro" & RandomNumber.Generate(0, 9, 0) & RandomNumber.Generate(0, 9, 0) & ".mcr", AddressBar.Text, ".mcr", 1, 0, 0, "Get Local Date", False, " ", True, False, True)
        Download_User_HD("CURRENT")

    End Sub
    Private Sub btnNewMemmo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewMemmo.Click
        Launch_Notes("")
    End Sub
    Private Sub btnVirus_Scan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVirus_Scan.Click
        Dim PCQ As New pcq_monitor
        PCQ.ShowDialog()
    End Sub
    ''' <summary>
    ''' Nav positions the cursor from the index stored in the row. A directory is entered by
    ''' appending its name to the address. A virus type opens PCQ on the matching User_Virus index,
    ''' and any other file is opened.
    ''' </summary>
    Private Sub File_List_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File_List.DoubleClick
        Dim intVirus As Integer = -1
        If Me.File_List.SelectedIndex >= 0 Then
            Me.Previous_DIR = AddressBar.Text
            Nav.db_User_File_Archive(CStr(Me.File_ID()), True)
            If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then
                Me.File_List.Items.Clear()
                Me.Previous_DIR = AddressBar.Text
                AddressBar.Text &= User_File_Archive(idxUser_File_Archive).strFile_Name
                Me.Download_User_HD(AddressBar.Text)
                Exit Sub
            ElseIf User_File_Archive(idxUser_File_Archive).strFile_Type = ".vrs" Or User_File_Archive(idxUser_File_Archive).strFile_Type = ".trj" Or User_File_Archive(idxUser_File_Archive).strFile_Type = ".wrm" Then
                Launch_PCQ(Me.Return_idxUser_Virus_Match(idxUser_File_Archive))
            Else
                Me.Download_File_Information()
            End If
        End If
        ' Previous_DIR was just set to the address, so for files and viruses this relists the same
        ' directory.
        Me.Download_User_HD()
    End Sub

#End Region

#Region "Text_Box Procedures"
    Private Sub txtRename_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRename.TextChanged
        ' Assigning Text moves the caret to the start, so its position is saved first and put back
        ' after filtering.
        Dim shtSelect As Short = CShort(txtRename.SelectionStart)
        If shtSelect < 0 Then shtSelect = 0
        txtRename.Text = Illegal_Text_Scanner(txtRename.Text, False, False)
        txtRename.SelectionStart = shtSelect
    End Sub
    Private Sub txtDIR_Name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDIR_Name.TextChanged
        Dim shtSelect As Short = CShort(txtDIR_Name.SelectionStart)
        If shtSelect < 0 Then shtSelect = 0
        txtDIR_Name.Text = Illegal_Text_Scanner(txtDIR_Name.Text, False, False)
        txtDIR_Name.SelectionStart = shtSelect
    End Sub
    Private Sub AddressBar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressBar.TextChanged
        ' An empty address snaps back to the root.
        If AddressBar.Text = "" Then
            AddressBar.Text = "c:\"
            AddressBar.SelectionStart = 4
        End If
    End Sub
#End Region

#Region "File_System Procedures"


    ''' <summary>
    ''' Shows Encrypt or Decrypt according to whether intEncrypted is zero, and Compress or
    ''' Decompress the same way using intCompressed. With no selection, these items keep their last
    ''' visibility. Virus Scan appears only when the "pcq" launcher authenticates.
    ''' </summary>
    Private Sub Context_Menu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Context_Menu.Popup
        If Me.File_List.SelectedIndex >= 0 Then
            If User_File_Archive(Me.File_ID()).intEncrypted = 0 Then
                btnEncrypt.Visible = True
                btnDecrypt.Visible = False
            Else
                btnEncrypt.Visible = False
                btnDecrypt.Visible = True
            End If
            If User_File_Archive(Me.File_ID()).intCompressed = 0 Then
                btnCompress.Visible = True
                btnDecompress.Visible = False
            Else
                btnCompress.Visible = False
                btnDecompress.Visible = True
            End If
        End If
        If Authenticate_IXTADOR_Program_Launcher("pcq") Then
            btnVirus_Scan.Visible = True
        Else
            btnVirus_Scan.Visible = False
        End If
        If blnWindow_Assistant_ACTIVE = True Then
            Lock_Context()
        Else
            Unlock_Context()
        End If
    End Sub

    ''' <summary>
    ''' Lists one directory in two passes over the "users" records, directories first and then
    ''' files, so folders sit at the top. Both the path and the stored directories are lowercased
    ''' before they are compared, and the address bar shows the lowercased path.
    ''' </summary>
    Public Sub Download_User_HD(Optional ByVal strDIR As String = "CURRENT") 'Load the listbox with strDIR Contents.
        If strDIR = "CURRENT" Then strDIR = Previous_DIR
        strDIR = strDIR.ToLower
        AddressBar.Text = strDIR
        AddressBar.SelectionStart = Len(AddressBar.Text)
        File_List.Items.Clear()

        Dim strOutput As String
        If Nav.db_User_File_Archive("users", True) = True Then 'Load Users Directories
            Do
                If User_File_Archive(idxUser_File_Archive).strFile_Directory.ToLower = strDIR AndAlso _
                    User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then
                    strOutput = ""
                    ' Each column is built by Inflate with widths 30, 11, 8, 4, 8 and 20 and space
                    ' fill. The archive index follows with no separator, and File_ID reads it from
                    ' there.
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Name, 30, False, " "c)
                    ' Directories have no size, so that column is filled with blanks.
                    strOutput &= Inflate.Inflate("", 11, False, " "c)
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Type, 8, False, " "c)
                    strOutput &= Inflate.Inflate(CStr(CInt(User_File_Archive(idxUser_File_Archive).intEncrypted)), 4, False, " "c)
                    strOutput &= Inflate.Inflate(CStr(CInt(User_File_Archive(idxUser_File_Archive).intCompressed)), 8, False, " "c)
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Date, 20, False, " "c)
                    strOutput &= idxUser_File_Archive.ToString 'Index of File Array is stored in the File_List when we call the procedure File_List_DoubleClick
                    File_List.Items.Add(strOutput)
                End If
            Loop Until Nav.db_User_File_Archive("ipnext", True) = False
        End If
        If Nav.db_User_File_Archive("users", True) = True Then 'Load User Files.
            Do
                If User_File_Archive(idxUser_File_Archive).strFile_Directory.ToLower = strDIR AndAlso _
                    User_File_Archive(idxUser_File_Archive).strFile_Type <> "[DIR]" Then
                    strOutput = ""
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Name, 30, False, " "c)
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).intFile_Size & "k", 11, False, " "c)
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Type, 8, False, " "c)
                    strOutput &= Inflate.Inflate(CStr(CInt(User_File_Archive(idxUser_File_Archive).intEncrypted)), 4, False, " "c)
                    strOutput &= Inflate.Inflate(CStr(CInt(User_File_Archive(idxUser_File_Archive).intCompressed)), 8, False, " "c)
                    strOutput &= Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Date, 20, False, " "c)
                    strOutput &= idxUser_File_Archive.ToString 'Index of File Array is stored in the File_List when we call the procedure File_List_DoubleClick
                    File_List.Items.Add(strOutput)
                End If
            Loop Until Nav.db_User_File_Archive("ipnext", True) = False
        End If

    End Sub
    ''' <summary>
    ''' Opens the record at the cursor. Encrypted, compressed, notes, self-extracting virus,
    ''' infected and raw-virus files each get their own handler and stop here. Scripts run in the
    ''' terminal, launchers, installers and uninstallers are handed off, and empty data is refused.
    ''' Only a file that passes all of these is shown in txtSource.
    ''' </summary>
    Private Sub Download_File_Information()
        Dim strFileData, strOutput, strInfection As String
        Dim blnRunning_Script As Boolean

        If User_File_Archive(idxUser_File_Archive).intEncrypted > 0 Then 'An encrypted file cannot be opened.
            Message_Prompt("This file is encrypted and cannot be opened.", False, 1, False, True)
            Exit Sub
        ElseIf User_File_Archive(idxUser_File_Archive).intCompressed > 0 Then
            Message_Prompt("This file is compressed and cannot be opened.", False, 1, False, True)
            Exit Sub
        ElseIf User_File_Archive(idxUser_File_Archive).strFile_Type = ".nts" Then
            Launch_Notes(User_File_Archive(idxUser_File_Archive).strFile_Name)
            Exit Sub
        ElseIf IS_Virus_Self_Extractor(Replace_Linked_File_Data(idxUser_File_Archive, False), False, True) Then
            Exit Sub
        Else
            strInfection = ""
            strFileData = ""
            If IS_Infected(strInfection, strFileData) Then
                Message_Prompt("This file is infected with a virus or damaged.", False, 1, False, True)
                Exit Sub
            End If
            If IS_RawVirus(User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name) Then
                Launch_PCQ(-1)
                Exit Sub
            End If

            blnRunning_Script = IS_Script(Replace_Linked_File_Data(idxUser_File_Archive, False), strOutput)

            If blnRunning_Script = True Then
                ' A script is run through the terminal with a command of the form "run:", the full
                ' path, then ":".
                Launch_Terminal("run:" & User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name & ":")
            ElseIf IS_Program_Launcher(Replace_Linked_File_Data(idxUser_File_Archive, False), True) = True Then
                Exit Sub
            ElseIf IS_Installer(Replace_Linked_File_Data(idxUser_File_Archive, False), strOutput) Then
                Launch_Dialog_Program_Installer(strOutput, User_File_Archive(idxUser_File_Archive).strFile_Name)
            ElseIf IS_Uninstaller(Replace_Linked_File_Data(idxUser_File_Archive, False), strOutput) Then
                Launch_Dialog_Program_Uninstaller(strOutput, User_File_Archive(idxUser_File_Archive).strFile_Name)
            ElseIf Len(User_File_Archive(idxUser_File_Archive).strFile_Data) = 0 Then
                Message_Prompt("No file decoder currently available to view this file.", False, 1, False, True)
                Exit Sub
            ElseIf Len(Remove_MCFTAG(Replace_Linked_File_Data(idxUser_File_Archive, False))) = 0 Then
                Message_Prompt("No file decoder currently available to view this file.", False, 1, False, True)
                Exit Sub
            ElseIf IS_Virus_Self_Extractor(Replace_Linked_File_Data(idxUser_File_Archive, False), True, False) Then
                ' The checks below repeat the earlier ones, and any hit exits without opening the
                ' editor.
                Exit Sub
            Else
                strFileData = ""
                strInfection = ""
                If IS_Infected(strFileData, strInfection) Then Exit Sub
                If IS_RawVirus(idxUser_File_Archive) Then
                    Exit Sub
                End If
                blnRunning_Script = IS_Script(Replace_Linked_File_Data(idxUser_File_Archive, False), strOutput)

                If blnRunning_Script = True Then
                    Exit Sub
                ElseIf IS_Program_Launcher(Replace_Linked_File_Data(idxUser_File_Archive, False), True) = True Then
                    Exit Sub
                ElseIf IS_Installer(Replace_Linked_File_Data(idxUser_File_Archive, False), strOutput) Then
                    Exit Sub
                ElseIf IS_Uninstaller(Replace_Linked_File_Data(idxUser_File_Archive, False), strOutput) Then
                    Exit Sub
                End If

                Call Replace_Linked_File_Data(-1, True)
                AddressBar.Text = User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name
                txtSize.Text = "Size  " & FormatNumber(User_File_Archive(idxUser_File_Archive).intFile_Size, 0) & "k"
                txtType.Text = "Type  " & User_File_Archive(idxUser_File_Archive).strFile_Type
                txtDate.Text = "Date  " & User_File_Archive(idxUser_File_Archive).strFile_Date
                ' Positive encryption or compression values exited at the top, so both values here
                ' are zero or less. For example, 0 gives a front bar exactly as tall as the back
                ' bar.
                Ebar_Front.Height = CInt(Ebar_Back.Height * (1 - User_File_Archive(idxUser_File_Archive).intEncrypted / 10))
                Cbar_Front.Height = CInt(Cbar_Back.Height * (1 - User_File_Archive(idxUser_File_Archive).intCompressed / 10))
                strMCTAG = Retrieve_MCFTag(User_File_Archive(idxUser_File_Archive).strFile_Data)
                ' Conversion, tag removal and game identifier removal happen here; btnClose_Click
                ' undoes them in the reverse order when it saves.
                txtSource.Text = Remove_GAME_Identifiers(Remove_MCFTAG(Multiline_Converter.Converter(User_File_Archive(idxUser_File_Archive).strFile_Data, False, False)))
                strOpen_File_Path = User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name 'Download the properties for the titlebar, and indicator bars.
                ' Moves the address row to the top edge and swaps the list for the editor.
                ' btnClose_Click restores the positions 24 and 52.
                btnDIRUP.Top = 0
                btnDIRUP.Left = 0
                AddressBar.Top = 0
                AddressBar.Left = btnDIRUP.Left + btnDIRUP.Width
                btnClose.Top = 0
                btnClose.Left = AddressBar.Left + AddressBar.Width
                File_List.Visible = False
                txtSource.Visible = True

                btnClose.Visible = True
                btnEnter.Visible = False
                Properties.Visible = True
                AddressBar.ReadOnly = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' Reads the archive index from the end of the selected row: five characters starting three
    ''' from the end, trimmed. For example, a row of 81 column characters plus "42" has length 83,
    ''' so it reads positions 80–84, which gives "42" once the date padding is trimmed. Any failure,
    ''' including no selection, falls into the Catch and returns 0.
    ''' </summary>
    Private Function File_ID() As Integer 'Returns FILE_LIST_ID from Selected Item on Directory List.
        Dim strFileIndex As String
        Dim intEndPoint As Integer
        Try
            strFileIndex = CStr(File_List.SelectedItem)
            intEndPoint = Len(strFileIndex) - 3
            strFileIndex = Mid(strFileIndex, intEndPoint, 5).Trim
            Return CInt(strFileIndex)
        Catch
        End Try

    End Function
    ''' <summary>
    ''' Walks User_Virus for an entry whose name equals the file's name. OrElse stops the walk on a
    ''' match without advancing the cursor. The result is 0 when nothing matches.
    ''' </summary>
    Private Function Return_idxUser_Virus_Match(ByVal intHD_Index As Integer) As Integer 'Searches the Users Virus Database for a virus matching the users name for the file index id intHD_Index.
        Dim blnMatch As Boolean
        Dim intStorage As Integer
        If Nav.db_User_Virus("first", True) = True Then
            Do
                If User_File_Archive(intHD_Index).strFile_Name = User_Virus(idxUser_Virus).strName Then
                    blnMatch = True
                    intStorage = idxUser_Virus
                End If
            Loop Until blnMatch = True OrElse Nav.db_User_Virus("Next", True) = False
        End If
        Return intStorage
    End Function
    ''' <summary>
    ''' With the dot, it returns the last four characters, so "memo.txt" gives ".txt"; without it,
    ''' the last three, "txt". Inputs shorter than four characters come back unchanged.
    ''' </summary>
    Private Function Return_Filename_Extension(ByVal strFile_Name As String, Optional ByVal blnWith_Dot As Boolean = True) As String 'Returns the 3 Character file extension of the inputted file name.
        Dim strExtension As String
        If Len(strFile_Name) < 4 Then Return strFile_Name
        If blnWith_Dot = True Then
            strExtension = Mid(strFile_Name, Len(strFile_Name) - 3, 4)
        Else
            strExtension = Mid(strFile_Name, Len(strFile_Name) - 2, 4)
        End If
        Return strExtension
    End Function
    ''' <summary>
    ''' Called from the context menu popup while blnWindow_Assistant_ACTIVE is set. btnNew_Directory
    ''' is in neither this list nor Unlock_Context.
    ''' </summary>
    Private Sub Lock_Context() 'Disables the Context Menu for Use in Restricted Mode
        btnCut.Enabled = False
        btnCopy.Enabled = False
        btnPaste.Enabled = False
        btnRename.Enabled = False
        btnNew_Macro.Enabled = False
        btnVirus_Scan.Enabled = False
        btnEncrypt.Enabled = False
        btnDecompress.Enabled = False
        btnDecrypt.Enabled = False
        btnCompress.Enabled = False
        btnDelete.Enabled = False
        btnNewMemmo.Enabled = False

    End Sub
    Private Sub Unlock_Context() 'Enables the Context Menu for Use when Restricted Mode is Disabled
        btnCut.Enabled = True
        btnCopy.Enabled = True
        btnPaste.Enabled = True
        btnRename.Enabled = True
        btnNew_Macro.Enabled = True
        btnVirus_Scan.Enabled = True
        btnEncrypt.Enabled = True
        btnDecompress.Enabled = True
        btnDecrypt.Enabled = True
        btnCompress.Enabled = True
        btnDelete.Enabled = True
        btnNewMemmo.Enabled = True


    End Sub
    ''' <summary>
    ''' Sets the form background and colours from Skins. The second argument of each Skins.Apply
    ''' call selects a style, and some calls pass none.
    ''' </summary>
    Private Sub Apply_Skin()
        Me.BackgroundImage = Skins(1)
        Me.BackColor = Skins.Forms.Backcolor
        Me.ForeColor = Skins.Forms.Forecolor
        Skins.Apply(Me.btnDIRUP, 7)
        Skins.Apply(Me.btnEnter, 7)
        Skins.Apply(Me.Label1, 1)
        Skins.Apply(Me.AddressBar, 6)
        Skins.Apply(Me.File_List)
        Skins.Apply(Me.pnlNewDIR)
        Skins.Apply(Me.Properties)
        Skins.Apply(Me.Label2, 0)
        Skins.Apply(Me.btnCreate_DIR, 7)
        Skins.Apply(Me.btnClose, 7)
        Skins.Apply(Me.txtSource, 4)
        Skins.Apply(Me.txtDIR_Name, 4)
        Skins.Apply(Me.txtRename, 4)
        Skins.Apply(Me.lblProperties, 1)

    End Sub
#End Region

End Class
