' Exercises the freelance mission system on the fixture's loaded game. The tests cover the
' missions on offer, static generation from a data template and random dynamic generation,
' offering and accepting through The Street, and what the queue handlers do when an entry falls
' due. Small helpers find a mission by title in User_Missions, find a queue entry by code and
' title in User_QUE, test for tagged files on a server and count mail files, and Assert_Valid
' checks a record's links to companies, servers and people. The street tests reuse StreetTests'
' helpers to log off, raise control events and log back in. Run_Due invokes a private QCheck
' handler by reflection on a marked queue entry. The tests change shared records and leave some
' changed, such as taken, paid or failed missions.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' Missions: the freelance player's missions on offer, their generation, the offer and acceptance
''' on The Street's Downtown tile, and the evaluation at the deadline.
''' </summary>
<Collection("Game")>
Public Class MissionTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    Private Shared Function Find_Mission(ByVal strTitle As String) As Short
        ' FindIndex gives -1 when no active record has the title; inactive slots with the same
        ' title are ignored.
        Return Array.FindIndex(User_Missions, Function(m) m.blnActive_Record AndAlso m.strMission_Title = strTitle)
    End Function

    Private Shared Function Queued(ByVal strID As String, ByVal strTitle As String) As Integer
        ' strID holds the entry's code ("3", "4" or "36" in these tests) and strOpt_Value1 the
        ' mission title.
        Return Array.FindIndex(User_QUE, Function(q) q.blnActive_Record AndAlso q.strID = strID AndAlso q.strOpt_Value1 = strTitle)
    End Function

    Private Shared Function Files_On(ByVal strWANIP As String, ByVal strTag As String) As Boolean
        ' The completion test deletes the entry at idxUser_File_Archive right after this returns
        ' True, so it relies on this search leaving that index on the match.
        Return Search.db_User_File_Archive_MCFTags(strTag, strWANIP, False, True)
    End Function

    Private Shared Function Mission_Tags(ByVal idxMission As Short) As String()
        ' Each array has slots 0 to 20 for Load_MCFiles to fill; unused slots stay empty and are
        ' filtered out.
        Dim MCFile_Tags(20), MCFile_Insertions(20), MCFile_Removals(20) As String
        Load_MCFiles(idxMission, MCFile_Tags, MCFile_Insertions, MCFile_Removals)
        Return MCFile_Tags.Where(Function(t) t <> "").ToArray()
    End Function

    Private Shared Function Mails() As Integer
        ' Mail is counted as active archive files of type .eml, and the tests compare counts taken
        ' before and after an action.
        Return User_File_Archive.Count(Function(f) f.blnActive_Record AndAlso f.strFile_Type = ".eml")
    End Function

    ''' <summary>A mission record the street and the evaluation can work with.</summary>
    Private Shared Sub Assert_Valid(ByVal idxMission As Short, Optional ByVal blnFiles_Planted As Boolean = True)
        With User_Missions(idxMission)
            ' Every link the record names must exist among companies, servers and people, or the
            ' Street and the evaluation could not resolve it.
            Assert.NotEqual("", .strMission_Title)
            Assert.True(Search.db_User_Companies(.strFunded_By, False, True, True), .strMission_Title & ": no funder " & .strFunded_By)
            Assert.True(Search.db_User_Companies(.strTarget_Company, False, True, True), .strMission_Title & ": no target " & .strTarget_Company)
            Assert.True(Search.db_User_Servers(.strTarget_Server_WANIP, False), .strMission_Title & ": no target server " & .strTarget_Server_WANIP)
            Assert.True(Search.db_Data_People(.strAgent_Contact, False), .strMission_Title & ": no agent " & .strAgent_Contact)
            Assert.NotEqual("", .strBriefing)
            ' A briefing still holding "[EMAIL-" has text left unsubstituted.
            Assert.DoesNotContain("[EMAIL-", .strBriefing)
            Assert.NotEqual("", .strEMail_Successfull)
            Assert.NotEqual("", .strEMail_Failure)
            ' Both payment and deadline must be above zero.
            Assert.True(.intMission_Payment > 0 AndAlso .intMission_Deadline > 0, .strMission_Title)
            ' What the player must deal with is on the target (until another mission on the same
            ' file is done).
            If blnFiles_Planted Then
                ' Only tags whose type is not "r" must already be on the target server.
                For Each strTag As String In Mission_Tags(idxMission)
                    If Retrieve_MCFTag_Type(strTag) <> "r" Then Assert.True(Files_On(.strTarget_Server_WANIP, strTag), .strMission_Title & ": file " & strTag & " not on the target")
                Next
            End If
        End With
    End Sub

    <Fact>
    Public Sub A_New_Freelancer_Has_Missions_On_Offer()
        Game.Run(Sub()
                     Dim Offered As List(Of Short) = Enumerable.Range(0, User_Missions.Length).Select(Function(i) CShort(i)) _
                         .Where(Function(i) User_Missions(i).blnActive_Record AndAlso Not User_Missions(i).blnGame_Mission AndAlso Not User_Missions(i).blnTaken_Mission).ToList()
                     ' More than ten freelance missions must be offered, each active, not a game
                     ' mission and not yet taken.
                     Assert.True(Offered.Count > 10, Offered.Count & " missions on offer")
                     For Each idxMission As Short In Offered
                         ' Offers are not yet taken, so their files are not required to be on the
                         ' target.
                         Assert_Valid(idxMission, False)
                         ' A freelance offer is withdrawn when its time is up (code 3).
                         If User_Missions(idxMission).intMission_Level > 0 Then Assert.True(Queued("3", User_Missions(idxMission).strMission_Title) >= 0)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub Static_And_Dynamic_Generation_Make_Valid_Records()
        Game.Run(Sub()
                     ' The static template Payroll Shuffle, made again from its template.
                     Dim idxOld As Short = Find_Mission("Payroll Shuffle")
                     ' The existing copy is deleted so the rebuilt one is the only active record
                     ' with that title for Find_Mission to find.
                     If idxOld >= 0 Then Delete.db_User_Missions(idxOld)
                     Assert.True(Search.db_Data_Missions("Payroll Shuffle", False, True))
                     ' The search leaves idxData_Missions on the template; it is copied before a
                     ' later search moves it.
                     Dim idxTemplate As Short = idxData_Missions
                     Assert.True(Generate_Static_Mission("", idxTemplate))
                     Dim idxMission As Short = Find_Mission("Payroll Shuffle")
                     Assert.True(idxMission >= 0)
                     Assert_Valid(idxMission)
                     With User_Missions(idxMission)
                         ' Funder, target server, a payment of 700 and the briefing's file name
                         ' all come fixed from the template, and a new record is not yet taken.
                         Assert.Equal("Helix Biolabs", .strFunded_By)
                         Assert.Equal("64.38.112.17", .strTarget_Server_WANIP)
                         Assert.Equal(700S, .intMission_Payment)
                         Assert.False(.blnTaken_Mission)
                         Assert.Contains("payroll.dat", .strBriefing)
                     End With
                     ' A later link of a chain is not made on its own.
                     Assert.True(Search.db_Data_Missions("The Real Deal", False, True))
                     Assert.False(Generate_Static_Mission("", idxData_Missions))

                     ' A freelance mission between two companies, drawn until a draw succeeds (about one in ten does).
                     Dim Before As HashSet(Of String) = New HashSet(Of String)(User_Missions.Where(Function(m) m.blnActive_Record).Select(Function(m) m.strMission_Title))
                     Dim blnMade As Boolean
                     ' At about one success in ten, all 1000 tries failing has a chance near
                     ' 0.9^1000, about 1.7e-46.
                     For intTry As Integer = 1 To 1000
                         blnMade = Generate_Dynamic_Missions("", "")
                         If blnMade Then Exit For
                     Next
                     Assert.True(blnMade)
                     idxMission = Array.FindIndex(User_Missions, Function(m) m.blnActive_Record AndAlso Not Before.Contains(m.strMission_Title))
                     Assert.True(idxMission >= 0)
                     Assert_Valid(idxMission)
                     With User_Missions(idxMission)
                         ' A dynamic mission has a level from 1 to 20, a title beginning with its
                         ' target's name and ": ", a funder other than its target, and a queued
                         ' withdrawal (code 3).
                         Assert.InRange(.intMission_Level, 1S, 20S)
                         Assert.StartsWith(.strTarget_Company & ": ", .strMission_Title)
                         Assert.NotEqual(.strFunded_By, .strTarget_Company)
                         Assert.True(Queued("3", .strMission_Title) >= 0)
                     End With
                 End Sub)
    End Sub

    ''' <summary>
    ''' Opens The Street from the logged-out desktop and the Downtown tile's agent who offers
    ''' strTitle, with its briefing shown.
    ''' </summary>
    Private Shared Function Open_Mission(ByVal strTitle As String) As the_street
        ' The Street is reached from the logged-out desktop, so the player is logged off first and
        ' logged back in by Leave_The_Street.
        Dim frmDesktop As mypc_desktop = StreetTests.Log_Off()
        StreetTests.Raise(frmDesktop.btnThe_Streets, "Click")
        Dim frmStreet As the_street = StreetTests.Game_Form(Of the_street)("frmThe_Street")
        Assert.True(frmStreet.Visible)
        Assert.True(frmStreet.lstMissions.Items.Count > 0)
        ' Double-clicking each agent fills lstAgent_Missions with that agent's offers, and the
        ' first agent offering the title is used.
        For intAgent As Integer = 0 To frmStreet.lstMissions.Items.Count - 1
            frmStreet.lstMissions.SelectedIndex = intAgent
            StreetTests.Raise(frmStreet.lstMissions, "DoubleClick")
            If frmStreet.lstAgent_Missions.Items.Contains(strTitle) Then
                frmStreet.lstAgent_Missions.SelectedItem = strTitle
                Assert.True(frmStreet.pnlMission.Visible)
                Return frmStreet
            End If
        Next
        ' Ends the test with a message when no agent offers the title.
        Throw New Xunit.Sdk.XunitException(strTitle & " is offered by no agent")
    End Function

    Private Shared Sub Leave_The_Street(ByVal frmStreet As the_street)
        ' Leaves the shop, exits the Street and logs back in, undoing what Open_Mission did.
        StreetTests.Raise(frmStreet.btnLeave_Shop, "Click")
        StreetTests.Raise(frmStreet.btnEXIT, "Click")
        StreetTests.Log_Back_In()
    End Sub

    Private Shared Sub Accept(ByVal frmStreet As the_street)
        ' The accept button is looked up by control name through StreetTests.Find.
        StreetTests.Raise(StreetTests.Find(frmStreet, "btnAccept_Mission"), "Click")
    End Sub

    <Fact>
    Public Sub Accept_Takes_A_Mission_Only_With_Enough_Trust()
        Game.Run(Sub()
                     ' Takes the first active freelance mission (level above zero) not yet taken.
                     Dim idxMission As Short = Array.FindIndex(User_Missions, Function(m) m.blnActive_Record AndAlso m.intMission_Level > 0 AndAlso Not m.blnTaken_Mission)
                     Dim strTitle As String = User_Missions(idxMission).strMission_Title
                     Assert.True(Search.db_User_Companies(User_Missions(idxMission).strFunded_By, False, True, True))
                     ' The search leaves idxUser_Companies on the funder, which is kept before
                     ' other searches move it.
                     Dim idxFunder As Short = idxUser_Companies
                     ' The funder's trust is saved and restored at the end; the mission itself
                     ' stays taken.
                     Dim intTrust As Short = User_Companies(idxFunder).intUser_Relationship
                     Dim intMails As Integer = Mails()
                     Dim frmStreet As the_street = Open_Mission(strTitle)
                     Assert.Contains(User_Missions(idxMission).strFunded_By, frmStreet.btnFunder.Text)
                     ' The payment is shown as currency with no decimal places.
                     Assert.Equal(FormatCurrency(User_Missions(idxMission).intMission_Payment, 0), frmStreet.lblMission_Pays.Text)
                     Assert.NotEqual("", frmStreet.lblDescription.Text)

                     ' Too little trust: refused, the mission stays on offer.
                     User_Companies(idxFunder).intUser_Relationship = User_Missions(idxMission).intMin_Funder_Trust - 1S
                     ' Trust one below the minimum is refused; a minimum of 5 with trust 4 gives
                     ' the hint and no deadline entry (code 4).
                     Accept(frmStreet)
                     Assert.Contains("does not trust you enough", frmStreet.lblHint.Text)
                     Assert.False(User_Missions(idxMission).blnTaken_Mission)
                     Assert.True(Queued("4", strTitle) < 0)

                     ' Enough trust: taken, evaluated at its deadline and briefed by mail.
                     User_Companies(idxFunder).intUser_Relationship = User_Missions(idxMission).intMin_Funder_Trust
                     ' Trust exactly at the minimum is accepted, so the check lets equal trust
                     ' through.
                     Accept(frmStreet)
                     Assert.Contains("accepted", frmStreet.lblHint.Text)
                     Assert.True(User_Missions(idxMission).blnTaken_Mission)
                     ' Accepting queues the deadline entry (code 4) and the hourly check (code
                     ' 36), sends a mail and removes the title from the agent's list.
                     Assert.True(Queued("4", strTitle) >= 0)
                     Assert.True(Queued("36", strTitle) >= 0)
                     Assert.True(Mails() > intMails)
                     Assert.DoesNotContain(strTitle, frmStreet.lstAgent_Missions.Items.Cast(Of String))
                     User_Companies(idxFunder).intUser_Relationship = intTrust
                     Leave_The_Street(frmStreet)
                 End Sub)
    End Sub

    ''' <summary>
    ''' What the queue's dispatcher (Ques.Check) does when the deadline entry (code 4) of a
    ''' mission falls due: it points idxUser_QUE at the entry, runs its handler and drops it.
    ''' </summary>
    Private Shared Sub Evaluate_At_Deadline(ByVal strTitle As String)
        Run_Due("4", "Evaluate_Mission", strTitle)
    End Sub

    Private Shared Sub Run_Due(ByVal strID As String, ByVal strHandler As String, ByVal strTitle As String)
        ' The handler reads the global idxUser_QUE, so it must point at the entry before the call.
        idxUser_QUE = Queued(strID, strTitle)
        Assert.True(idxUser_QUE >= 0, "no entry " & strID & " queued for " & strTitle)
        Dim idxEntry As Integer = idxUser_QUE
        ' The entry is marked "due" so it can be found again afterwards; a handler may queue a new
        ' entry with the same code and title, and only the marked one is dropped.
        User_QUE(idxEntry).strOpt_Value2 = "due"
        ' QCheck's handlers are private instance methods, invoked by name with no arguments.
        QCheck.GetType().GetMethod(strHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(QCheck, Nothing)
        idxEntry = Array.FindIndex(User_QUE, Function(q) q.blnActive_Record AndAlso q.strID = strID AndAlso q.strOpt_Value1 = strTitle AndAlso q.strOpt_Value2 = "due")
        ' If the handler already removed the entry, FindIndex gives -1 and nothing is deleted.
        If idxEntry >= 0 Then Delete.db_User_QUE(idxEntry)
    End Sub

    <Fact>
    Public Sub An_Offer_Left_Untaken_Is_Replaced_And_A_Taken_One_Is_Checked_Hourly()
        Game.Run(Sub()
                     Dim Offered As Func(Of Integer) = Function() User_Missions.Count(Function(m) m.blnActive_Record AndAlso m.intMission_Level > 0 AndAlso Not m.blnTaken_Mission)
                     Dim intOffered As Integer = Offered()
                     Dim Offer As sctUser_Missions = User_Missions.First(Function(m) m.blnActive_Record AndAlso m.intMission_Level > 0 AndAlso Not m.blnTaken_Mission)
                     Dim strTitle As String = Offer.strMission_Title
                     Run_Due("3", "Inactive_Mission", strTitle)
                     ' The new offer may draw the same target and level, and so the same title, but not the same offer.
                     Assert.False(User_Missions.Any(Function(m) m.blnActive_Record AndAlso m.strMission_Title = strTitle AndAlso m.strBriefing = Offer.strBriefing AndAlso m.intMission_Payment = Offer.intMission_Payment AndAlso m.intMission_Deadline = Offer.intMission_Deadline))
                     ' One offer withdrawn and one made leave the number of offers unchanged.
                     Assert.Equal(intOffered, Offered())

                     ' A taken mission not yet done is checked again an hour later.
                     Dim idxMission As Short = Array.FindIndex(User_Missions, Function(m) m.blnActive_Record AndAlso m.intMission_Level > 0 AndAlso Not m.blnTaken_Mission AndAlso m.blnWhen_MCFiles_Dealt)
                     strTitle = User_Missions(idxMission).strMission_Title
                     ' Take_Mission accepts the mission directly, without going through the
                     ' Street.
                     Assert.True(Take_Mission(idxMission))
                     ' The check runs on an undone mission, so the mission stays and a fresh
                     ' hourly entry replaces the marked one, while its deadline entry remains.
                     Run_Due("36", "Pre_Evaluate_Mission", strTitle)
                     Assert.True(Find_Mission(strTitle) >= 0)
                     Assert.True(Queued("36", strTitle) >= 0)
                     Assert.True(Queued("4", strTitle) >= 0)
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Completed_Mission_Pays_At_Its_Deadline_And_A_Failed_One_Does_Not()
        Game.Run(Sub()
                     ' Clean Sweep: delete Ardent Energy's drill survey from 38.100.21.9.
                     Dim frmStreet As the_street = Open_Mission("Clean Sweep")
                     Accept(frmStreet)
                     Leave_The_Street(frmStreet)
                     Dim idxMission As Short = Find_Mission("Clean Sweep")
                     ' Its values are read before evaluation, which removes the record.
                     Dim Mission As sctUser_Missions = User_Missions(idxMission)
                     Assert.True(Mission.blnTaken_Mission)
                     ' A taken mission is not complete while its target still holds its files.
                     Assert.False(IS_Mission_Complete(idxMission), "complete before its file was deleted")
                     For Each strTag As String In Mission_Tags(idxMission)
                         ' Each tag is deleted repeatedly until the search finds none, since
                         ' several files may carry the same tag.
                         Do While Files_On(Mission.strTarget_Server_WANIP, strTag)
                             Delete.db_User_File_Archive(idxUser_File_Archive)
                         Loop
                     Next
                     Dim intBalance As Integer = User_Data(idxUser_Data).intBalance
                     Dim intMails As Integer = Mails()
                     Evaluate_At_Deadline("Clean Sweep")
                     ' Completion adds exactly the mission's payment to the balance and sends one
                     ' mail.
                     Assert.Equal(intBalance + Mission.intMission_Payment, User_Data(idxUser_Data).intBalance)
                     Assert.Equal(intMails + 1, Mails())
                     ' Evaluation removes the mission and its hourly check.
                     Assert.True(Find_Mission("Clean Sweep") < 0)
                     Assert.True(Queued("36", "Clean Sweep") < 0)

                     ' A mission left undone fails: no pay, less trust, the failure mail.
                     idxMission = Array.FindIndex(User_Missions, Function(m) m.blnActive_Record AndAlso m.intMission_Level > 0 AndAlso Not m.blnTaken_Mission AndAlso m.blnWhen_MCFiles_Dealt)
                     Mission = User_Missions(idxMission)
                     frmStreet = Open_Mission(Mission.strMission_Title)
                     Assert.True(Search.db_User_Companies(Mission.strFunded_By, False, True, True))
                     Dim idxFunder As Short = idxUser_Companies
                     ' Trust is raised to at least the minimum so Accept succeeds; trust 3 with a
                     ' minimum of 5 becomes 5.
                     User_Companies(idxFunder).intUser_Relationship = Math.Max(User_Companies(idxFunder).intUser_Relationship, Mission.intMin_Funder_Trust)
                     Dim intTrust As Short = User_Companies(idxFunder).intUser_Relationship
                     Accept(frmStreet)
                     Leave_The_Street(frmStreet)
                     intBalance = User_Data(idxUser_Data).intBalance
                     intMails = Mails()
                     Evaluate_At_Deadline(Mission.strMission_Title)
                     Assert.Equal(intBalance, User_Data(idxUser_Data).intBalance)
                     ' Failure lowers the funder's trust by intFunder_Trust_Earned, leaves the
                     ' balance as it was and sends one mail.
                     Assert.Equal(intTrust - Mission.intFunder_Trust_Earned, User_Companies(idxFunder).intUser_Relationship)
                     Assert.Equal(intMails + 1, Mails())
                     Assert.True(Find_Mission(Mission.strMission_Title) < 0)
                 End Sub)
    End Sub

End Class
