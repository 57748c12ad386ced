' Exercises the PCQ virus shop window: ordering a virus paid from the bank and its delivery by
' mail, the refused orders, recoding, upgrading and deleting a contained virus, and the active
' scan's hold on the game clock. Each test opens the window through the desktop icon and works it
' with clicks and by editing the game's record arrays directly. It closes the window in a Finally
' so the next test in the shared Game collection starts without it. The helpers build a virus
' order, place a virus as if it were extracted into the vault, and look for active queue entries
' by event ID and virus name.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class PCQTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' Calls the protected OnClick through reflection, which raises the Click handlers of controls
    ''' such as picture boxes that have no PerformClick; an exception thrown by a handler comes back
    ''' wrapped in a TargetInvocationException.
    ''' </summary>
    Private Sub Click(ByVal ctlControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctlControl, {EventArgs.Empty})
    End Sub

    Private Function Open_PCQ() As PCQ
        Click(Game.Open_Form(Of mypc_desktop)().picDesktop_PCQ)
        ' Pumps messages for up to ten real seconds while the window opens; on timeout the caller
        ' gets Nothing.
        Dim Until As Date = Now.AddSeconds(10)
        Do While Game.Open_Form(Of PCQ)() Is Nothing AndAlso Now < Until
            Game.Pump(50)
        Loop
        Return Game.Open_Form(Of PCQ)()
    End Function

    Private Function Queued(ByVal strID As String, ByVal strVirus_Name As String) As Boolean
        ' Slots whose blnActive_Record is False are skipped, so only live entries match the ID and
        ' virus name.
        Return User_QUE.Any(Function(q) q.blnActive_Record AndAlso q.strID = strID AndAlso q.strOpt_Value1 = strVirus_Name)
    End Function

    ''' <summary>Designs a virus with the first script as its purpose and orders it.</summary>
    Private Sub Order_Virus(ByVal frmPCQ As PCQ, ByVal strName As String)
        frmPCQ.NewVirus.PerformClick()
        frmPCQ.Virus_Name.Text = strName
        ' Purpose selection opens on a left mouse down rather than on a click, so OnMouseDown is
        ' raised directly; the panel must be visible before a script can be picked.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmPCQ.Virus_Purpose, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
        Assert.True(frmPCQ.Purpose_Panel.Visible)
        ' The first listed script is accepted as the purpose, and then the order is placed.
        frmPCQ.lstPurposes.SelectedIndex = 0
        frmPCQ.btnAccept_Script.PerformClick()
        frmPCQ.VirusOrder.PerformClick()
    End Sub

    ''' <summary>What extracting the delivered virus does: it is contained and its file sits in the PCQ vault.</summary>
    Private Sub Contain(ByVal strName As String)
        Assert.True(Search.db_User_Virus(strName))
        ' Status and vault file are set by hand, the file named from the virus name plus the
        ' extension Virus_Extension gives for its class.
        User_Virus(idxUser_Virus).strStatus = "Contained"
        Dim strExtension As String = Virus_Extension(User_Virus(idxUser_Virus).strClass)
        Assert.True(Add.db_User_File_Archive("users", strName & strExtension, "c:\programs\pcq\vault\", strExtension, 1, 0, 0, "Get Local Date", False, "", False, True, True))
    End Sub

    ''' <summary>
    ''' The virus is built by its queued event 29 (Ques.Ordered_Virus) when the game clock reaches
    ''' its processing date and is then mailed by event 8, so the second half of this test needs the
    ''' kernel's queue dispatcher Ques.Check (Kernel.15.vb).
    ''' </summary>
    <Fact>
    Public Sub An_Ordered_Virus_Is_Paid_From_The_Bank_And_Its_Event_Mails_It_When_Built()
        Game.Run(Sub()
                     ' The money is added before the balance is read, so the expected balance
                     ' afterwards is that figure minus exactly the stored total cost.
                     User_Data(idxUser_Data).intBalance += 20000
                     Dim intBalance As Integer = User_Data(idxUser_Data).intBalance
                     Dim frmPCQ As PCQ = Open_PCQ()
                     Try
                     Order_Virus(frmPCQ, "OrderWorm")
                     Assert.True(Search.db_User_Virus("OrderWorm"))
                     Dim decCost As Integer = User_Virus(idxUser_Virus).intTotalCost
                     Assert.Equal("Building", User_Virus(idxUser_Virus).strStatus)
                     Assert.True(decCost > 0)
                     Assert.Equal(intBalance - decCost, User_Data(idxUser_Data).intBalance)
                     ' The last finance record is the order's payment, booked to the seller's
                     ' name.
                     Assert.True(Nav.db_User_Finance("last", True))
                     Assert.Equal("Viral Tech Inc.", User_Finance(idxUser_Finance).strContact)
                     Assert.True(Queued("29", "OrderWorm"))
                     Dim strAttachment As String = "OrderWorm.exe"
                     Dim Delivered As Func(Of sctUser_File_Archive, Boolean) = Function(f) f.blnActive_Record AndAlso f.strFile_Directory = "inbox:assembly@pcq.com" AndAlso f.strFile_Name.EndsWith("OrderWorm")
                     ' Up to 120 Time_Advance steps leave room for the build date and the mail;
                     ' the loop stops as soon as the delivered mail is found.
                     For intMinute As Integer = 1 To 120
                         Time_Advance()
                         ' The player dismisses each mail alert; while one shows, the next delivery waits an hour.
                         If Game.Open_Form(Of mail_alert)() IsNot Nothing Then Click(Game.Open_Form(Of mail_alert)().btnExit)
                         If User_File_Archive.Any(Delivered) Then Exit For
                     Next
                     ' Once built, the virus's event 29 entry is gone, and the attachment's data
                     ' begins with the extractor marker followed by the virus name.
                     Assert.False(Queued("29", "OrderWorm"))
                     Assert.True(User_File_Archive.Any(Function(f) f.blnActive_Record AndAlso f.strFile_Name = strAttachment AndAlso f.strFile_Data.StartsWith("extracttopcq:OrderWorm")))
                     Assert.True(User_File_Archive.Any(Delivered))
                     Finally
                         Close_PCQ()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub Orders_Without_A_Name_A_Purpose_Or_The_Money_Are_Refused()
        Game.Run(Sub()
                     Dim frmPCQ As PCQ = Open_PCQ()
                     Try
                     ' The record counts taken before the refused orders must be equal afterwards,
                     ' showing that no virus and no payment was booked.
                     Dim intVirus_Records As Integer = intUser_Virus_Records, intFinance_Records As Integer = intUser_Finance_Records
                     Game.Prompts.Clear()
                     ' The three refusals come in order: no name, then a name but no purpose, then
                     ' a full design with the balance set to zero, which is put back right after.
                     frmPCQ.NewVirus.PerformClick()
                     frmPCQ.VirusOrder.PerformClick()
                     frmPCQ.Virus_Name.Text = "NoPurpose"
                     frmPCQ.VirusOrder.PerformClick()
                     Dim intBalance As Integer = User_Data(idxUser_Data).intBalance
                     User_Data(idxUser_Data).intBalance = 0
                     Order_Virus(frmPCQ, "NoMoney")
                     User_Data(idxUser_Data).intBalance = intBalance
                     Assert.Equal({"Enter a Virus Name.", "Enter a Virus Purpose.", "You have insufficient Bank Funding to purchase this virus."}, Game.Prompts.ToArray())
                     Assert.Equal(intVirus_Records, intUser_Virus_Records)
                     Assert.Equal(intFinance_Records, intUser_Finance_Records)
                     ' Cancel drops the unfinished NoMoney design.
                     frmPCQ.OrderCancel.PerformClick()
                     Finally
                         Close_PCQ()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Contained_Virus_Is_Recoded_Upgraded_And_Deleted()
        Game.Run(Sub()
                     ' The added money funds two orders plus the recode and upgrade charges made
                     ' below.
                     User_Data(idxUser_Data).intBalance += 40000
                     Dim frmPCQ As PCQ = Open_PCQ()
                     Try
                     Order_Virus(frmPCQ, "KeepWorm")
                     Order_Virus(frmPCQ, "GoneWorm")
                     Contain("KeepWorm")
                     Contain("GoneWorm")
                     ' The window is closed and opened again after Contain changed the records
                     ' behind it, so its list is built from them.
                     Close_PCQ()
                     frmPCQ = Open_PCQ()
                     ' FindString matches by prefix and gives -1 when nothing matches; clearing
                     ' first makes setting the index a change.
                     Dim Select_Virus As Action(Of String) = Sub(strName)
                                                                 frmPCQ.VirusList.ClearSelected()
                                                                 frmPCQ.VirusList.SelectedIndex = frmPCQ.VirusList.FindString(strName)
                                                             End Sub
                     ' Recode: a No books nothing, a Yes is charged and queued with a confirmation e-mail.
                     Select_Virus("KeepWorm")
                     Dim intBalance As Integer = User_Data(idxUser_Data).intBalance
                     ' The first recode click meets a No and must leave the balance and queue
                     ' untouched; the second is charged, queues event 30, and writes a Recompile
                     ' Order mail naming the virus.
                     Game.Answer(DialogResult.No)
                     frmPCQ.ReCodeVirus.PerformClick()
                     Assert.Equal(intBalance, User_Data(idxUser_Data).intBalance)
                     Assert.False(Queued("30", "KeepWorm"))
                     frmPCQ.ReCodeVirus.PerformClick()
                     Assert.True(User_Data(idxUser_Data).intBalance < intBalance)
                     Assert.True(Queued("30", "KeepWorm"))
                     Assert.Contains(User_File_Archive, Function(f) f.blnActive_Record AndAlso f.strFile_Name.EndsWith("Recompile Order") AndAlso Multiline_Converter(f.strFile_Data, False, False).Contains("KeepWorm"))
                     ' Upgrade: a changed design is charged the upgrade cost and queued.
                     Select_Virus("KeepWorm")
                     ' Search leaves idxUser_Virus on KeepWorm, so the code sequence read next is
                     ' its own.
                     Assert.True(Search.db_User_Virus("KeepWorm"))
                     Dim intSequence As Integer = User_Virus(idxUser_Virus).intCodeSequence
                     intBalance = User_Data(idxUser_Data).intBalance
                     ' Upgrading, changing the AI part and ordering raises the code sequence by
                     ' one, charges intUpgradeCost and queues event 29 again.
                     frmPCQ.UpgradeVirus.PerformClick()
                     Click(frmPCQ.Virus_AI)
                     frmPCQ.VirusOrder.PerformClick()
                     Assert.True(Search.db_User_Virus("KeepWorm"))
                     Assert.Equal("Upgrading", User_Virus(idxUser_Virus).strStatus)
                     Assert.Equal(intSequence + 1, User_Virus(idxUser_Virus).intCodeSequence)
                     Assert.Equal(intBalance - User_Virus(idxUser_Virus).intUpgradeCost, User_Data(idxUser_Data).intBalance)
                     Assert.True(Queued("29", "KeepWorm"))
                     ' Delete: the virus leaves the vault and the list.
                     Select_Virus("GoneWorm")
                     ' A found index proves GoneWorm is listed before the delete.
                     Assert.NotEqual(-1, frmPCQ.VirusList.SelectedIndex)
                     frmPCQ.DeleteVirus.PerformClick()
                     ' The vault path is built with the class the form still shows after the
                     ' delete.
                     Assert.False(Search.db_User_File_Archive("c:\programs\pcq\vault\GoneWorm" & Virus_Extension(frmPCQ.Virus_Class.Text), "users", False))
                     Assert.Equal(-1, frmPCQ.VirusList.FindString("GoneWorm"))
                     Finally
                         Close_PCQ()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' The monitor counts the player's files through Nav.db_User_File_Archive("users"), which finds
    ''' the archive's start marker through Search; when that search fails the scan has no files.
    ''' </summary>
    <Fact>
    Public Sub The_Active_Scan_Pauses_The_Clock_Scans_Every_File_And_Resumes_It_When_Closed()
        Game.Run(Sub()
                     Dim frmPCQ As PCQ = Open_PCQ()
                     Try
                     Dim blnClock_During As Boolean = True, strEnd As String = ""
                     ' Runs while the monitor is up: it records whether the clock runs, waits up
                     ' to ninety real seconds for the finished text, keeps the percent label and
                     ' closes the window; the asserts after the click read those values.
                     Game.When_Shown(Of pcq_monitor)(Sub(frmMonitor)
                                                         blnClock_During = frmMYPC_Taskbar.Clock.Enabled
                                                         Dim Until As Date = Now.AddSeconds(90)
                                                         Do Until frmMonitor.lblCurrently_Scanning.Text = "Virus Scan Finnished" OrElse Now > Until
                                                             Game.Pump(100)
                                                         Loop
                                                         strEnd = frmMonitor.lblScan_Percent.Text
                                                         frmMonitor.Close()
                                                     End Sub)
                     Click(frmPCQ.btnScan)
                     Assert.False(blnClock_During)
                     ' FormatPercent(1, 1, ...) is one hundred percent with one decimal in the
                     ' current culture, such as 100.0% under an English culture.
                     Assert.Equal(FormatPercent(1, 1, TriState.False), strEnd)
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                     Finally
                         Close_PCQ()
                     End Try
                 End Sub)
    End Sub
End Class
