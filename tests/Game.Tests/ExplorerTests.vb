' Drives the player's file explorer through the shared game fixture, with each test running its
' whole body on the game's UI thread through Game.Run. Helpers open the explorer by launching it
' and waiting out the loader dialog, find a row by its name, raise a double-click through the
' protected OnDoubleClick, and type an address before pressing Enter. Tests seed files straight
' into the user file archive with Add_File and check the results by searching that archive; a
' successful search leaves the entry's index in idxUser_File_Archive, and the next read of the
' archive uses that index. Each Finally block removes what its test added and closes the window,
' because every test in the Game collection shares the same game state.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' The Explorer (File_System) on the player's PC: its list, address bar, editor and context menu,
''' driven as the player does (double-click on a row, Enter, the menu's items).
''' </summary>
<Collection("Game")>
Public Class ExplorerTests
    ''' <summary>
    ''' The collection fixture shared by every test in the Game collection, so files and windows a
    ''' test leaves behind are still there for the next test.
    ''' </summary>
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    Private Function Open_Explorer() As File_System
        ' Both waits below share one 20-second deadline, so a slow first wait shortens the second.
        ' If the explorer never shows, Assert.NotNull fails the test.
        Launch_File_System()
        Dim Until As Date = Now.AddSeconds(20)
        ' Open_Form returns only visible forms, so this loop polls until the window is actually
        ' shown. Pumping messages lets the launch's timers run in the meantime.
        Do While Game.Open_Form(Of File_System)() Is Nothing AndAlso Now < Until
            Game.Pump(50)
        Loop
        ' The launch shows the loader (Dialog) until its timer ends.
        Do While Game.Open_Form(Of Dialog)() IsNot Nothing AndAlso Now < Until
            Game.Pump(50)
        Loop
        Dim frmExplorer As File_System = Game.Open_Form(Of File_System)()
        Assert.NotNull(frmExplorer)
        Return frmExplorer
    End Function

    Private Function Rows(ByVal frmExplorer As File_System) As String
        ' Joins the rows with line feeds so that Assert.Contains can find a name anywhere in the
        ' listing as a plain substring.
        Return String.Join(vbLf, frmExplorer.File_List.Items.Cast(Of String)())
    End Function

    ''' <summary>Selects the row of the named entry (it must be listed).</summary>
    Private Sub Select_Row(ByVal frmExplorer As File_System, ByVal strName As String)
        ' A row matches only when it starts with the name followed by a space, so "plan.txt" does
        ' not match a "plan2.txt" row. When no row matches, FindIndex gives -1, which clears the
        ' selection, and the assertion below then fails.
        frmExplorer.File_List.SelectedIndex = frmExplorer.File_List.Items.Cast(Of String)().ToList().FindIndex(Function(r) r.StartsWith(strName & " "))
        Assert.True(frmExplorer.File_List.SelectedIndex >= 0, strName & " is not listed")
    End Sub

    Private Sub Double_Click(ByVal frmExplorer As File_System, ByVal strName As String)
        Select_Row(frmExplorer, strName)
        ' OnDoubleClick is protected on Control, so it is reached through reflection. It raises
        ' the list's DoubleClick event on the row Select_Row has just selected, as the player's
        ' double-click would.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmExplorer.File_List, {EventArgs.Empty})
    End Sub

    Private Sub Go_To(ByVal frmExplorer As File_System, ByVal strPath As String)
        ' The address is taken from the bar when Enter is pressed. An unknown folder leaves the
        ' listing unchanged, as the first test checks.
        frmExplorer.AddressBar.Text = strPath
        frmExplorer.btnEnter.PerformClick()
    End Sub

    Private Sub Remove_File(ByVal strPath As String)
        ' Search stores the index of the found entry in idxUser_File_Archive, and Delete then acts
        ' on that index. When the path is absent nothing is deleted, so cleanup can name paths a
        ' test may already have removed.
        If Search.db_User_File_Archive(strPath, "users", False) Then Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
    End Sub

    Private Sub Add_File(ByVal strName As String, ByVal strDirectory As String, ByVal strData As String)
        ' Stores the extensionless name from Trim_File_Extension alongside the full name. The
        ' other arguments are the same fixed values for every test file.
        Add.db_User_File_Archive("users", strName, strDirectory, Trim_File_Extension(strName), 30, 0, 0, "Get Local Date", False, strData, True, True, True)
    End Sub

    <Fact>
    Public Sub Browse_Opens_Folders_And_Goes_Up()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Try
                         Assert.Contains("documents\", Rows(frmExplorer))
                         ' Each double-click on a folder row enters that folder, so the address
                         ' bar ends up holding the path built from both steps.
                         Double_Click(frmExplorer, "documents\")
                         Double_Click(frmExplorer, "user\")
                         Assert.Equal("c:\documents\user\", frmExplorer.AddressBar.Text)
                         Assert.Contains("readme.txt", Rows(frmExplorer))
                         frmExplorer.btnDIRUP.PerformClick()
                         Assert.Equal("c:\documents\", frmExplorer.AddressBar.Text)
                         ' A folder that does not exist leaves the list where it was.
                         Go_To(frmExplorer, "c:\nowhere\")
                         Assert.Contains("user\", Rows(frmExplorer))
                     Finally
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Opens_Edits_And_Saves_A_Text_File()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     ' The file goes into the archive while the explorer is already open, so Go_To
                     ' has to relist the folder before its row can appear.
                     Add_File("diary.txt", "c:\documents\", "Day one.")
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         ' A .txt file opens in the explorer's own editor, txtSource, and not in a
                         ' separate window.
                         Double_Click(frmExplorer, "diary.txt")
                         Assert.True(frmExplorer.txtSource.Visible)
                         Assert.Equal("Day one.", frmExplorer.txtSource.Text)
                         frmExplorer.txtSource.Text = "Day one." & vbCrLf & "Day two."
                         ' Closing the editor writes the text back to the archive. The stored data
                         ' is passed through Multiline_Converter before comparing, so that it can
                         ' be checked against the CRLF text that was typed.
                         frmExplorer.btnClose.PerformClick()
                         Assert.False(frmExplorer.txtSource.Visible)
                         Assert.True(Search.db_User_File_Archive("c:\documents\diary.txt", "users", False))
                         ' Reads the entry at the index that the search on the line above has just
                         ' set.
                         Assert.Equal("Day one." & vbCrLf & "Day two.", Multiline_Converter.Converter(User_File_Archive(idxUser_File_Archive).strFile_Data, False, False))
                     Finally
                         Remove_File("c:\documents\diary.txt")
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Copy_Cut_Paste_Rename_And_Delete_A_File()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Add_File("plan.txt", "c:\documents\", "The plan.")
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         Select_Row(frmExplorer, "plan.txt")
                         ' Copy remembers the selected file. Paste, after moving to another
                         ' folder, writes a copy there and leaves the original in place, which the
                         ' two searches below confirm.
                         frmExplorer.btnCopy.PerformClick()
                         Go_To(frmExplorer, "c:\documents\user\")
                         frmExplorer.btnPaste.PerformClick()
                         Assert.True(Search.db_User_File_Archive("c:\documents\user\plan.txt", "users", False))
                         Assert.True(Search.db_User_File_Archive("c:\documents\plan.txt", "users", False))
                         ' Cut moves the copy back up, beside the original under a new name.
                         Select_Row(frmExplorer, "plan.txt")
                         ' At this point the selected row is the copy inside user\. The rename is
                         ' committed with btnEnter, the same button that the address bar uses.
                         frmExplorer.btnRename.PerformClick()
                         frmExplorer.txtRename.Text = "plan2.txt"
                         frmExplorer.btnEnter.PerformClick()
                         Assert.True(Search.db_User_File_Archive("c:\documents\user\plan2.txt", "users", False))
                         Select_Row(frmExplorer, "plan2.txt")
                         ' Cut followed by Paste moves the file: afterwards the source path is
                         ' gone and only the target exists.
                         frmExplorer.btnCut.PerformClick()
                         Go_To(frmExplorer, "c:\documents\")
                         frmExplorer.btnPaste.PerformClick()
                         Assert.False(Search.db_User_File_Archive("c:\documents\user\plan2.txt", "users", False))
                         Assert.True(Search.db_User_File_Archive("c:\documents\plan2.txt", "users", False))
                         Select_Row(frmExplorer, "plan2.txt")
                         ' Delete removes both the archive entry and the row, so the listing is
                         ' checked without navigating again.
                         frmExplorer.btnDelete.PerformClick()
                         Assert.False(Search.db_User_File_Archive("c:\documents\plan2.txt", "users", False))
                         Assert.DoesNotContain("plan2.txt", Rows(frmExplorer))
                     Finally
                         ' Names every path the test can leave behind at whatever step it stops.
                         ' Remove_File skips the paths that are already gone.
                         Remove_File("c:\documents\plan.txt")
                         Remove_File("c:\documents\user\plan.txt")
                         Remove_File("c:\documents\user\plan2.txt")
                         Remove_File("c:\documents\plan2.txt")
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub New_Folder_And_New_Macro_Appear_In_The_List()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         ' The new folder is named in txtDIR_Name and created with btnCreate_DIR.
                         ' The test then relists the parent folder before looking for it.
                         frmExplorer.btnNew_Directory.PerformClick()
                         frmExplorer.txtDIR_Name.Text = "stash"
                         frmExplorer.btnCreate_DIR.PerformClick()
                         Go_To(frmExplorer, "c:\documents\")
                         Assert.Contains("stash\", Rows(frmExplorer))
                         Double_Click(frmExplorer, "stash\")
                         Assert.Equal("c:\documents\stash\", frmExplorer.AddressBar.Text)
                         ' The macro's full name is not known to the test, so it only checks that
                         ' "new macro" and ".mcr" appear somewhere in the listing.
                         frmExplorer.btnNew_Macro.PerformClick()
                         Go_To(frmExplorer, "c:\documents\stash\")
                         Assert.Contains("new macro", Rows(frmExplorer))
                         Assert.Contains(".mcr", Rows(frmExplorer))
                     Finally
                         frmExplorer.Close()
                         ' The folder goes when its last file goes.
                         For Each strRow As String In frmExplorer.File_List.Items.Cast(Of String)().ToList()
                             Remove_File("c:\documents\stash\" & Trim(Left(strRow, 30)))
                         Next
                         Remove_File("c:\documents\stash\")
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub New_Memo_And_A_Note_Open_Notes()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Add_File("memo.nts", "c:\documents\", "Buy milk.")
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         Double_Click(frmExplorer, "memo.nts")
                         ' Gives the notes window time to show before the test looks for it.
                         Game.Pump(500)
                         Assert.NotNull(Game.Open_Form(Of notes)())
                         ' Closing the first notes window here means the second check can only
                         ' pass on a window opened by New Memo.
                         Close_Notes()
                         frmExplorer.btnNewMemmo.PerformClick()
                         Game.Pump(500)
                         Assert.NotNull(Game.Open_Form(Of notes)())
                     Finally
                         Close_Notes()
                         Remove_File("c:\documents\memo.nts")
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Script_Goes_To_The_Terminal_To_Run()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Add_File("ftp.scp", "c:\documents\", "script:21")
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         ' The explorer does not run the script itself. It opens the terminal with
                         ' a run: command for the file's full path, which ends in a colon.
                         Double_Click(frmExplorer, "ftp.scp")
                         Game.Pump(500)
                         Dim frmTerminal As terminal = Game.Open_Form(Of terminal)()
                         Assert.NotNull(frmTerminal)
                         Assert.Equal("run:c:\documents\ftp.scp:", frmTerminal.txtCommand.Text)
                     Finally
                         Close_Terminal()
                         Remove_File("c:\documents\ftp.scp")
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub An_Installer_Puts_The_Programs_Files_On_The_PC()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Add_File("port_scanner.exe", "c:\documents\", "install:pscan")
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         Double_Click(frmExplorer, "port_scanner.exe")
                         Game.Pump(500)
                         ' The fixture answers the install prompt by default, and the test finds
                         ' that prompt among the recorded Prompts. It then checks that the
                         ' program's files are in the archive (a data search for "pscan") and that
                         ' Authenticate_Program accepts the program.
                         Assert.Contains(Game.Prompts, Function(p) p.Contains("install port_scanner.exe"))
                         Assert.True(Search.db_User_File_Archive_Data("pscan", "users", False, True))
                         Assert.True(Authenticate_Program("pscan"))
                     Finally
                         Remove_File("c:\documents\port_scanner.exe")
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Virus_Scan_Runs_The_Active_Scan_Monitor()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Dim blnScanned As Boolean
                     Try
                         ' The fixture runs this handler only when a pcq_monitor shows as a modal
                         ' window. The handler records that the window showed and closes it, so
                         ' the click below can return.
                         Game.When_Shown(Of pcq_monitor)(Sub(f)
                                                             blnScanned = True
                                                             f.Close()
                                                         End Sub)
                         frmExplorer.btnVirus_Scan.PerformClick()
                         Assert.True(blnScanned)
                     Finally
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Encrypt_Compress_And_Their_Reverse_Run_In_The_Terminal()
        Game.Run(Sub()
                     Dim frmExplorer As File_System = Open_Explorer()
                     Add_File("secret.txt", "c:\documents\", "Top secret.")
                     ' The tools are the player's installed programs.
                     Generate_Files_From_Preset_Relation("subcrypt1", "macross", LocalTime("d"), "users", True)
                     Generate_Files_From_Preset_Relation("decrypt1", "macross", LocalTime("d"), "users", True)
                     Generate_Files_From_Preset_Relation("archiver1", "macross", LocalTime("d"), "users", True)
                     Try
                         Go_To(frmExplorer, "c:\documents\")
                         ' With no row selected the tool has no file to work on.
                         frmExplorer.File_List.SelectedIndex = -1
                         frmExplorer.btnEncrypt.PerformClick()
                         Game.Pump(500)
                         ' Passes when no terminal opened at all, or when the terminal received no
                         ' encrypt: command.
                         Assert.True(Game.Open_Form(Of terminal)() Is Nothing OrElse Not Game.Open_Form(Of terminal)().Terminal_IO.Text.Contains("encrypt:"))
                         Select_Row(frmExplorer, "secret.txt")
                         frmExplorer.btnEncrypt.PerformClick()
                         ' The terminal can take a moment to appear, so the test waits up to 10
                         ' seconds for it.
                         Dim Until As Date = Now.AddSeconds(10)
                         Do While Game.Open_Form(Of terminal)() Is Nothing AndAlso Now < Until
                             Game.Pump(50)
                         Loop
                         Dim frmTerminal As terminal = Game.Open_Form(Of terminal)()
                         Assert.NotNull(frmTerminal)
                         Assert.Contains("encrypt:c:\documents\secret.txt", frmTerminal.Terminal_IO.Text)
                         Assert.Contains("Initializing Subcrypt...", frmTerminal.Terminal_IO.Text)
                         ' Encryption finishes in game time, so the clock is advanced. The search
                         ' is repeated at each check because it is the search that sets the index
                         ' read next.
                         Advance_Until(Function() Search.db_User_File_Archive("c:\documents\secret.txt", "users", False) AndAlso User_File_Archive(idxUser_File_Archive).intEncrypted > 0)
                         Assert.True(Search.db_User_File_Archive("c:\documents\secret.txt", "users", False))
                         Assert.True(User_File_Archive(idxUser_File_Archive).intEncrypted > 0)
                         ' Relists c:\documents\ so that the row selected next reflects the file's
                         ' current entry. Decrypt and Compress are then clicked one right after
                         ' the other.
                         frmExplorer.Download_User_HD("c:\documents\")
                         Select_Row(frmExplorer, "secret.txt")
                         frmExplorer.btnDecrypt.PerformClick()
                         frmExplorer.btnCompress.PerformClick()
                         Advance_Until(Function() Search.db_User_File_Archive("c:\documents\secret.txt", "users", False) AndAlso User_File_Archive(idxUser_File_Archive).intEncrypted = 0 AndAlso User_File_Archive(idxUser_File_Archive).intCompressed > 0)
                         Assert.True(Search.db_User_File_Archive("c:\documents\secret.txt", "users", False))
                         Assert.Equal(0S, User_File_Archive(idxUser_File_Archive).intEncrypted)
                         Assert.True(User_File_Archive(idxUser_File_Archive).intCompressed > 0)
                         frmExplorer.btnDecompress.PerformClick()
                         Advance_Until(Function() Search.db_User_File_Archive("c:\documents\secret.txt", "users", False) AndAlso User_File_Archive(idxUser_File_Archive).intCompressed = 0)
                         Assert.True(Search.db_User_File_Archive("c:\documents\secret.txt", "users", False))
                         Assert.Equal(0S, User_File_Archive(idxUser_File_Archive).intCompressed)
                     Finally
                         Close_Terminal()
                         Remove_File("c:\documents\secret.txt")
                         frmExplorer.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' Runs the game clock a minute at a time until Done holds, for at most two game hours: the
    ''' delayed checksum event that every login queues comes three hours on at the earliest.
    ''' </summary>
    Private Sub Advance_Until(ByVal Done As Func(Of Boolean))
        ' Done is checked only after each minute, so even a condition that is already true costs
        ' one minute. If it never holds, the loop ends quietly and the assertions that follow
        ' report the failure.
        For intMinute As Integer = 1 To 120
            Time_Advance()
            If Done() Then Exit For
        Next
    End Sub
End Class
