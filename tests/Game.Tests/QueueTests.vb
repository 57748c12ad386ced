' Tests the timed event queue by adding entries due now with Add.db_User_QUE and running
' QCheck.Check directly instead of waiting for the clock. It then checks what each handler left in
' files, news, servers, tasks, the balance and the queue itself. Most tests snapshot the active
' entries first, delete whatever is new at the end and remove the files they made, since the Game
' collection shares one fixture. The last tests call kernel checks on file content, servers,
' identifiers and launchers directly, restoring any record they change.
Imports NorlaLor
Imports Xunit

''' <summary>
''' The timed event queue (Kernel.Ques.Check, run by the clock each game minute) and the kernel
''' members its handlers and the windows rest on.
''' </summary>
<Collection("Game")>
Public Class QueueTests

    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>The active queue entries as index and ID, to put the queue back afterwards.</summary>
    Private Function Queue_Snapshot() As HashSet(Of String)
        ' Each key joins slot index, ID and due time, so a slot reused for a different entry
        ' during the test does not pass as one that was there before.
        Dim Entries As New HashSet(Of String)
        For idx As Integer = 0 To intUser_QUE_Actual_Records - 1
            If User_QUE(idx).blnActive_Record Then Entries.Add(idx & "|" & User_QUE(idx).strID & "|" & User_QUE(idx).strTime_Date)
        Next
        Return Entries
    End Function

    Private Sub Remove_New_Entries(ByVal Before As HashSet(Of String))
        ' Deletes every active entry whose key is missing from the snapshot, including entries the
        ' handlers queued for themselves.
        For idx As Short = 0 To CShort(intUser_QUE_Actual_Records - 1)
            If User_QUE(idx).blnActive_Record AndAlso Not Before.Contains(idx & "|" & User_QUE(idx).strID & "|" & User_QUE(idx).strTime_Date) Then Delete.db_User_QUE(idx)
        Next
    End Sub

    ''' <summary>
    ''' Scans every slot up to the actual record count, keeping active entries with the given ID.
    ''' </summary>
    Private Function Entries(ByVal strID As String) As List(Of sctUser_Que)
        Dim Found As New List(Of sctUser_Que)
        For idx As Integer = 0 To intUser_QUE_Actual_Records - 1
            If User_QUE(idx).blnActive_Record AndAlso User_QUE(idx).strID = strID Then Found.Add(User_QUE(idx))
        Next
        Return Found
    End Function

    Private Function Add_File(ByVal strDirectory As String, ByVal strName As String, ByVal strData As String) As Short
        ' The extension passed is the name from its last dot on, for example .txt for
        ' queue_src.txt; the search then sets idxUser_File_Archive, which is returned as the new
        ' file's index.
        Add.db_User_File_Archive("users", strName, strDirectory, Mid(strName, InStrRev(strName, ".")), 1, 0, 0, "Get Local Date", False, strData, True, True, True)
        Assert.True(Search.db_User_File_Archive(strDirectory & strName, "users", False))
        Return idxUser_File_Archive
    End Function

    Private Sub Remove_File(ByVal strPath As String)
        ' Does nothing when the path is not found, so cleanup can name files a handler may not
        ' have made.
        If Search.db_User_File_Archive(strPath, "users", False) Then Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
    End Sub

    Private Function News_Count(ByVal strTopic As String) As Integer
        ' Counts in the function's implicit return variable, which starts at 0, over every row of
        ' User_News.
        For idx As Integer = 0 To User_News.GetLength(0) - 1
            If User_News(idx).blnActive_Record AndAlso User_News(idx).strTopic = strTopic Then News_Count += 1
        Next
    End Function

    <Fact>
    Public Sub Dispatcher_Fires_Due_Entries_Once_And_Leaves_Later_Ones()
        Game.Run(Sub()
                     Dim Before = Queue_Snapshot()
                     ' Two ID 38 entries, one due now and one later; the text before ~> is what
                     ' the test then counts as the news topic.
                     Add.db_User_QUE("38", LocalTime("td"), "Queue Test Due~>All", "due")
                     Add.db_User_QUE("38", FutureTime(5, 0, 0, False, False), "Queue Test Later~>All", "later")
                     ' Check runs twice, so a due entry left in the queue after firing would show
                     ' up as a second news item.
                     QCheck.Check()
                     QCheck.Check()
                     Assert.Equal(1, News_Count("Queue Test Due"))
                     Assert.Equal(0, News_Count("Queue Test Due Later"))
                     ' Only the later entry may remain, with its value unchanged.
                     Dim Pending = Entries("38")
                     Assert.Equal(1, Pending.Count)
                     Assert.Equal("Queue Test Later~>All", Pending(0).strOpt_Value1)
                     Remove_New_Entries(Before)
                 End Sub)
    End Sub

    ''' <summary>The player's companies' affiliations, row by row (Aff1 to Aff40).</summary>
    Private Function Affiliations() As List(Of Short())
        Dim Rows As New List(Of Short())
        If Nav.db_User_Companies("first", True) Then
            Do
                Dim Company As Object = User_Companies(idxUser_Companies)
                ' CallByName reads Aff1 to Aff40 by name through late binding, and each value is
                ' turned into a Short, giving one 40-element array per company.
                Rows.Add(Enumerable.Range(1, 40).Select(Function(n) CShort(CallByName(Company, "Aff" & n, CallType.Get))).ToArray())
            Loop While Nav.db_User_Companies("next", True)
        End If
        Return Rows
    End Function

    <Fact>
    Public Sub Affiliation_Scramble_Shifts_Each_Pair_By_At_Most_One_And_Queues_Itself_Again()
        Game.Run(Sub()
                     Dim Old_Rows = Affiliations()
                     ' Existing ID 33 entries are deleted first so that exactly one can be found
                     ' after the handler queues itself again.
                     For idx As Integer = 0 To intUser_QUE_Actual_Records - 1
                         If User_QUE(idx).blnActive_Record AndAlso User_QUE(idx).strID = "33" Then Delete.db_User_QUE(idx)
                     Next
                     Add.db_User_QUE("33", LocalTime("td"))
                     QCheck.Check()
                     Dim New_Rows = Affiliations()
                     Assert.Equal(Old_Rows.Count, New_Rows.Count)
                     ' Row by row, each new value minus the old: every shift must lie in -1 to 1
                     ' and at least one must be non-zero, so 3 to 4 passes while 3 to 5 fails.
                     Dim Shifts = Old_Rows.Zip(New_Rows, Function(o, n) o.Zip(n, Function(a, b) b - a)).SelectMany(Function(r) r).ToList()
                     Assert.All(Shifts, Sub(intShift) Assert.InRange(intShift, -1, 1))
                     Assert.Contains(Shifts, Function(intShift) intShift <> 0)
                     Dim Pending = Entries("33")
                     Assert.Equal(1, Pending.Count)
                     ' The entry the handler queued again is due at FutureTime(0, 2, 1, ...).
                     Assert.Equal(FutureTime(0, 2, 1, False, False), Pending(0).strTime_Date)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Copy_Counts_Down_Then_The_File_Arrives()
        Game.Run(Sub()
                     Dim Before = Queue_Snapshot()
                     Dim idxSource As Short = Add_File("c:\", "queue_src.txt", "copied text")
                     ' The value holds two fixed ten-character fields: the countdown, starting at
                     ' 2, then the source file's index; the destination path is the last argument.
                     Add.db_User_QUE("20", LocalTime("td"), "2".PadRight(10) & CStr(idxSource).PadRight(10), "c:\queue_dst.txt")
                     ' After one Check the countdown goes from 2 to 1, the copy does not exist
                     ' yet, and the entry is queued again at FutureTime(1, 0, 0, ...).
                     QCheck.Check()
                     Assert.False(Search.db_User_File_Archive("c:\queue_dst.txt", "users", False))
                     Dim Pending = Entries("20")
                     Assert.Equal(1, Pending.Count)
                     Assert.Equal(FutureTime(1, 0, 0, False, False), Pending(0).strTime_Date)
                     Assert.Equal("1", Mid(Pending(0).strOpt_Value1, 1, 10).Trim)
                     ' Instead of waiting, the re-queued entry's due time is set back to now so
                     ' the next Check takes it; at count 1 that run writes the copy with the
                     ' source's data and leaves no ID 20 entry.
                     For idx As Integer = 0 To intUser_QUE_Actual_Records - 1
                         If User_QUE(idx).blnActive_Record AndAlso User_QUE(idx).strID = "20" Then User_QUE(idx).strTime_Date = LocalTime("td")
                     Next
                     QCheck.Check()
                     Assert.True(Search.db_User_File_Archive("c:\queue_dst.txt", "users", False))
                     Assert.Equal("copied text", User_File_Archive(idxUser_File_Archive).strFile_Data)
                     Assert.Empty(Entries("20"))
                     Remove_File("c:\queue_dst.txt")
                     Remove_File("c:\queue_src.txt")
                     Remove_New_Entries(Before)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Decompress_Countdown_Ends_With_The_File_Decompressed()
        Game.Run(Sub()
                     Dim Before = Queue_Snapshot()
                     Dim idx As Short = Add_File("c:\", "queue_zip.txt", "packed")
                     ' The file is marked compressed with 3 and the entry's value is "0"; one
                     ' Check clears the mark and ends the task named decomp plus the file name, so
                     ' Retrieve_Task_Number gives -1.
                     User_File_Archive(idx).intCompressed = 3
                     Add.db_User_QUE("25", LocalTime("td"), "0", "c:\queue_zip.txt")
                     QCheck.Check()
                     Assert.True(Search.db_User_File_Archive("c:\queue_zip.txt", "users", False))
                     Assert.Equal(0, CInt(User_File_Archive(idxUser_File_Archive).intCompressed))
                     Assert.Equal(-1, CInt(Retrieve_Task_Number("decomp queue_zip.txt")))
                     Remove_File("c:\queue_zip.txt")
                     Remove_New_Entries(Before)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Port_Scan_Lists_The_Running_Ports_And_Ends_The_Scanner()
        Game.Run(Sub()
                     Dim Before = Queue_Snapshot()
                     ' A pscan task is started on the server's address before its entry; one Check
                     ' is expected to write the scan's output as entries with ID 0 and to end the
                     ' task.
                     Start_Proccess("pscan", 3, "121.54.97.35", "", True)
                     Add.db_User_QUE("22", LocalTime("td"), "0", "121.54.97.35")
                     QCheck.Check()
                     Dim Lines = Entries("0").Select(Function(q) q.strOpt_Value1).ToList()
                     Assert.Contains("Port: 21 FTP closed", Lines)
                     Assert.Contains("Terminating Port Scanner", Lines)
                     Assert.Equal(-1, CInt(Retrieve_Task_Number("pscan")))
                     Remove_New_Entries(Before)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Loan_Payment_Takes_The_Interest_In_Daytime()
        Game.Run(Sub()
                     Dim Before = Queue_Snapshot()
                     Dim intHour As Short = User_Data(idxUser_Data).intTimeHour, strAMPM As String = User_Data(idxUser_Data).strTimeAMPM
                     Dim intBalance As Integer = User_Data(idxUser_Data).intBalance
                     ' The clock is set to 10 AM, with a loan of 1000 and a balance of 500; the
                     ' expected 380 means 120 is taken, twelve percent of the loan, and one ID 32
                     ' entry more than before remains queued.
                     User_Data(idxUser_Data).intTimeHour = 10 : User_Data(idxUser_Data).strTimeAMPM = "AM"
                     User_Data(idxUser_Data).intLoan = 1000 : User_Data(idxUser_Data).intBalance = 500
                     Dim intPending As Integer = Entries("32").Count
                     Add.db_User_QUE("32", LocalTime("td"))
                     QCheck.Check()
                     Assert.Equal(380, User_Data(idxUser_Data).intBalance)
                     Assert.Equal(intPending + 1, Entries("32").Count)
                     ' The loan, balance and clock are put back before the new entries are
                     ' removed.
                     User_Data(idxUser_Data).intLoan = 0 : User_Data(idxUser_Data).intBalance = intBalance
                     User_Data(idxUser_Data).intTimeHour = intHour : User_Data(idxUser_Data).strTimeAMPM = strAMPM
                     Remove_New_Entries(Before)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Virus_Entry_Empties_The_Hosts_Quarantine()
        Game.Run(Sub()
                     Dim Before = Queue_Snapshot()
                     ' The quarantine file lists two viruses after its marker; the entry run
                     ' against the player's own address leaves just the marker.
                     Dim idx As Short = Add_File("c:\", "queue_q.dat", "quarantine: worm01 trojan02")
                     Add.db_User_QUE("empty_definitions42", LocalTime("td"), "", User_PC(idxUser_PC).strIP)
                     QCheck.Check()
                     Assert.True(Search.db_User_File_Archive("c:\queue_q.dat", "users", False))
                     Assert.Equal("quarantine:", User_File_Archive(idxUser_File_Archive).strFile_Data)
                     Remove_File("c:\queue_q.dat")
                     ' A corruptor on a host that holds only a folder finds no file to infect, and the game goes on.
                     Add.db_User_File_Archive("10.9.8.7", "start", "!Archive", " ", 0, 0, 0, "Get Local Date", False, "", True, True, False)
                     Add.db_User_File_Archive("10.9.8.7", "empty\", "c:\", "[DIR]", 0, 0, 0, "Get Local Date", False, "", True, True)
                     Add.db_User_QUE("corruptor42", LocalTime("td"), "1", "10.9.8.7")
                     QCheck.Check()
                     For Each strPath As String In {"!Archivestart", "c:\empty\"}
                         Assert.True(Search.db_User_File_Archive(strPath, "10.9.8.7", False))
                         Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
                     Next
                     Remove_New_Entries(Before)
                 End Sub)
    End Sub

    <Fact>
    Public Sub File_Content_Members_Read_What_Files_Hold()
        Game.Run(Sub()
                     ' After the infected marker come the name padded to 20 characters, then the
                     ' code and a space before the text; IS_Infected splits these into Worm03 and
                     ' 42 through its ByRef arguments.
                     Dim idx As Short = Add_File("c:\", "queue_inf.txt", "infected:" & "Worm03".PadRight(20) & "42 " & "text")
                     Dim strName As String = "", strCode As String = ""
                     Assert.True(IS_Infected(strName, strCode))
                     Assert.Equal("Worm03", strName) : Assert.Equal("42", strCode)
                     User_File_Archive(idx).strFile_Data = "text"
                     ' Once the marker is gone, no infection is found.
                     Assert.False(IS_Infected("", ""))
                     Remove_File("c:\queue_inf.txt")

                     Dim strPort As String = ""
                     ' The script marker yields its port, 21 here, through the ByRef argument; a
                     ' bare program name is not a script.
                     Assert.True(IS_Script("script:21", strPort)) : Assert.Equal("21", strPort)
                     Assert.False(IS_Script("pscan", strPort))
                     Assert.True(IS_Program_Launcher("pscan", False))
                     Assert.False(IS_Program_Launcher("install:pscan", False))
                     Assert.True(IS_Virus_Self_Extractor("extracttopcq:worm.wrm", True, False))
                     Assert.False(IS_Virus_Self_Extractor("worm.wrm", True, False))
                     Assert.True(IS_File_Program_Critical(".exe")) : Assert.False(IS_File_Program_Critical(".txt"))

                     Dim idxQuarantine As Short = Add_File("c:\", "queue_q2.dat", "quarantine: worm01 trojan02")
                     Assert.True(IS_Quarantine_Record(idxQuarantine))
                     ' Matching is by whole name: trojan02 is found, its prefix trojan0 is not,
                     ' and index -1 gives False.
                     Assert.True(IS_Virus_Remotely_Quarantined(idxQuarantine, "trojan02"))
                     Assert.False(IS_Virus_Remotely_Quarantined(idxQuarantine, "trojan0"))
                     Assert.False(IS_Virus_Remotely_Quarantined(-1, "trojan02"))
                     User_File_Archive(idxQuarantine).strFile_Data = "worm01"
                     ' Without the quarantine marker the same record no longer counts as a
                     ' quarantine.
                     Assert.False(IS_Quarantine_Record(idxQuarantine))
                     Remove_File("c:\queue_q2.dat")

                     ' The shared quarantineglobal record gets a name appended and then its
                     ' original text back, so the check goes from True to False.
                     Assert.True(Search.db_User_File_Archive("quarantineglobal", "users", False))
                     Dim strGlobal As String = User_File_Archive(idxUser_File_Archive).strFile_Data
                     User_File_Archive(idxUser_File_Archive).strFile_Data = strGlobal & " queueworm01"
                     Assert.True(IS_Virus_Globally_Quarantined("queueworm01"))
                     User_File_Archive(idxUser_File_Archive).strFile_Data = strGlobal
                     Assert.False(IS_Virus_Globally_Quarantined("queueworm01"))

                     Add_File("c:\programs\pcq\vault\", "queueworm.wrm", "")
                     ' A file in the PCQ vault counts as a raw virus; a path with no record does
                     ' not.
                     Assert.True(IS_RawVirus("c:\programs\pcq\vault\queueworm.wrm"))
                     Assert.False(IS_RawVirus("c:\queue_none.wrm"))
                     Remove_File("c:\programs\pcq\vault\queueworm.wrm")

                     Dim strOS As String = CFG.OS(1).Name
                     ' boot.ini in the first configured OS's system folder is preset-derived; an
                     ' unknown path is not.
                     Assert.True(IS_Preset_Derived(Retrieve_OS_System_DIR(strOS) & "boot.ini", strOS, ""))
                     Assert.False(IS_Preset_Derived("c:\queue_none.txt", strOS, ""))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Network_Members_Answer_From_The_Servers()
        Game.Run(Sub()
                     Const strVolterra As String = "121.54.97.35"
                     ' The lookup also leaves idxUser_Servers on the found server, which the next
                     ' asserts read.
                     Assert.True(IS_Active_IP_Address(strVolterra))
                     Assert.Equal(strVolterra, User_Servers(idxUser_Servers).strWANIP_Address)
                     Assert.False(IS_Active_IP_Address("1.2.3.4"))
                     Assert.True(IS_Running_Port(strVolterra, "21"))
                     Assert.False(IS_Running_Port(strVolterra, "2"))
                     Dim strOpen As String = User_Servers(idxUser_Servers).strOpen_Ports
                     ' Open ports carry a trailing asterisk; 23 matches 23* while 2 does not, so a
                     ' port must match in full.
                     User_Servers(idxUser_Servers).strOpen_Ports = "23*"
                     Assert.True(IS_Open_Port(idxUser_Servers, "23"))
                     Assert.False(IS_Open_Port(idxUser_Servers, "2"))
                     User_Servers(idxUser_Servers).strOpen_Ports = strOpen
                     Assert.True(IS_Game_Server(strVolterra))
                     Assert.False(IS_Game_Server(User_PC(idxUser_PC).strIP))

                     Dim strRunning As String = User_Servers(idxUser_Servers).strRunning_Ports
                     ' With False the running ports stay as they were; with True they are
                     ' generated again, after which 1080 is not running and 23 is, and the
                     ' original list is then put back.
                     Assert.True(Generate_User_Server_Ports(strVolterra, False))
                     Assert.Equal(strRunning, User_Servers(idxUser_Servers).strRunning_Ports)
                     Assert.True(Generate_User_Server_Ports(strVolterra, True))
                     Assert.False(IS_Running_Port(strVolterra, "1080"))
                     Assert.True(IS_Running_Port(strVolterra, "23"))
                     User_Servers(idxUser_Servers).strRunning_Ports = strRunning
                 End Sub)
    End Sub

    <Fact>
    Public Sub Identifiers_And_Launchers()
        Game.Run(Sub()
                     ' %USER becomes the fixture's player name, and the reverse call turns that
                     ' name back into %USER.
                     Dim strShown As String = Remove_GAME_Identifiers("Hi %USER")
                     Assert.Equal("Hi " & GameFixture.Player_Name, strShown)
                     Assert.Equal("Hi %USER", Return_GAME_Identifiers(strShown))

                     ' The GSI launcher check passes only once port_scanner.exe holding pscan
                     ' exists in c:\programs\sly\; with that file marked encrypted, the IXTADOR
                     ' check fails.
                     Assert.False(Authenticate_GSI_Program_Launcher("pscan"))
                     Dim idx As Short = Add_File("c:\programs\sly\", "port_scanner.exe", "pscan")
                     Assert.True(Authenticate_GSI_Program_Launcher("pscan"))
                     User_File_Archive(idx).intEncrypted = 1
                     Assert.False(Authenticate_IXTADOR_Program_Launcher("pscan"))
                     Remove_File("c:\programs\sly\port_scanner.exe")
                 End Sub)
    End Sub

End Class
