' Checks the e-mail window end to end. A generated mail is delivered after game time passes, then
' read, its attachment saved and the mail deleted. Replies to the Solid Software offer subscribe
' and then unsubscribe. A click on the mail alert opens the window. Game minutes pass through
' Time_Advance calls, and the subscription test runs queued events at once through QCheck.Check.
' Local helpers click controls, wait by pumping the fixture, and find list rows by text.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class EmailTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' Calls the protected Control.OnClick by reflection, which raises Click without mouse input,
    ''' so it works on labels and buttons alike.
    ''' </summary>
    Private Sub Click(ByVal ctlControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctlControl, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Pumps the fixture in 50 ms steps for up to ten seconds, then returns the condition's final
    ''' value.
    ''' </summary>
    Private Function Wait_For(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Until As Date = Now.AddSeconds(10)
        Do Until Condition() OrElse Now > Until
            Game.Pump(50)
        Loop
        Return Condition()
    End Function

    ''' <summary>
    ''' Returns the index of the first row whose text contains the given text, or -1 when none does.
    ''' </summary>
    Private Function Index_Of(ByVal lstList As ListBox, ByVal strText As String) As Integer
        For intItem As Integer = 0 To lstList.Items.Count - 1
            If CStr(lstList.Items(intItem)).Contains(strText) Then Return intItem
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The message is delivered by its queued event 8 (Ques.Email) when the game clock reaches its
    ''' delivery time, so this test needs the kernel's queue dispatcher Ques.Check (Kernel.15.vb).
    ''' </summary>
    <Fact>
    Public Sub A_Generated_Email_Is_Listed_After_Its_Delivery_Time_Opens_Saves_Its_Attachment_And_Is_Deleted()
        Game.Run(Sub()
                     ' The mail is not listed until its delivery time has passed.
                     Assert.True(Generate_New_Email("Line one\nLine two", "Hello There", "friend@ionix.net", 2, True, "map.txt", ".txt", 1, 0, 0, False, "x marks the spot"))
                     Click(Game.Open_Form(Of mypc_desktop)().picDesktop_Email)
                     Assert.True(Wait_For(Function() Game.Open_Form(Of email)() IsNot Nothing))
                     Dim frmEmail As email = Game.Open_Form(Of email)()
                     Assert.Equal(-1, Index_Of(frmEmail.lstMessages, "Hello There"))
                     Dim Alerts As New List(Of String)
                     ' Game time advances a minute per step, for at most 180 steps. The loop stops
                     ' as soon as an alert from the sender has been seen.
                     For intMinute As Integer = 1 To 180
                         Time_Advance()
                         ' The player dismisses each mail alert; while one shows, the next delivery waits an hour.
                         If Game.Open_Form(Of mail_alert)() IsNot Nothing Then
                             Alerts.Add(Game.Open_Form(Of mail_alert)().lblMessage.Text)
                             Click(Game.Open_Form(Of mail_alert)().btnExit)
                         End If
                         If Alerts.Any(Function(strAlert) strAlert.Contains("friend@ionix.net")) Then Exit For
                     Next
                     Assert.Contains(Alerts, Function(strAlert) strAlert.Contains("friend@ionix.net"))
                     ' Synchronize refreshes the list; each row starts with the sender's address.
                     frmEmail.btnSynchronize.PerformClick()
                     Dim intMessage As Integer = Index_Of(frmEmail.lstMessages, "Hello There")
                     Assert.NotEqual(-1, intMessage)
                     Assert.StartsWith("friend@ionix.net", CStr(frmEmail.lstMessages.Items(intMessage)))
                     frmEmail.lstMessages.SelectedIndex = intMessage
                     ' The "\n" in the generated body becomes a line break in the message box.
                     Assert.Equal({"Line one", "Line two"}, frmEmail.txtMessage.Lines)
                     Assert.Equal({"map.txt"}, frmEmail.lstAttachments.Items.Cast(Of String)().ToArray())
                     ' The attachment is saved into the player's Documents folder on the player's
                     ' own PC, under the "users" address.
                     frmEmail.btnSave_Attachment.PerformClick()
                     Dim strSaved As String = Retrieve_OS_Documents_DIR("macross") & "map.txt"
                     Assert.True(Search.db_User_File_Archive(strSaved, "users", False))
                     ' Right after the search, the test reads the record at idxUser_File_Archive,
                     ' relying on the search leaving the match there.
                     Assert.Equal("x marks the spot", User_File_Archive(idxUser_File_Archive).strFile_Data)
                     ' The saved copy is removed so later tests start without it.
                     Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
                     frmEmail.btnDelete.PerformClick()
                     Assert.Equal(-1, Index_Of(frmEmail.lstMessages, "Hello There"))
                     ' Passes when navigation finds no first record, or when no active record is
                     ' the attachment or a file whose name ends with the subject.
                     Assert.False(Nav.db_User_File_Archive("first", True) AndAlso
                                  User_File_Archive.Any(Function(f) f.blnActive_Record AndAlso (f.strFile_Name = "map.txt" OrElse f.strFile_Name.EndsWith("Hello There"))))
                     Close_Email()
                 End Sub)
    End Sub

    ''' <summary>Replies to the newest mail with this subject, as the player types and sends it.</summary>
    Private Sub Reply(ByVal frmEmail As email, ByVal strSubject As String, ByVal strText As String)
        ' Synchronizes first so the newest mail with the subject is listed and selected.
        frmEmail.btnSynchronize.PerformClick()
        frmEmail.lstMessages.SelectedIndex = Index_Of(frmEmail.lstMessages, strSubject)
        Click(frmEmail.btnReply)
        ' A reply switches the window to writing, where Send shows. Once the reply is sent, Reply
        ' shows again.
        Assert.True(frmEmail.btnSend.Visible)
        frmEmail.txtMessage.Text = strText
        Click(frmEmail.btnSend)
        Assert.True(frmEmail.btnReply.Visible)
    End Sub

    ''' <summary>Runs the queue's code 2 poll of the Solid Software mailbox now.</summary>
    Private Sub Poll_Subscription()
        ' Queues code 2 at the current game time and runs the queue check at once instead of
        ' waiting for the clock.
        Add.db_User_QUE("2", LocalTime("td"))
        QCheck.Check()
    End Sub

    <Fact>
    Public Sub A_Reply_To_The_Solid_Software_Offer_Subscribes_And_A_Later_Reply_Unsubscribes()
        Game.Run(Sub()
                     ' The offer arrives as a mail, so game time is advanced and the list
                     ' synchronized at each step until it appears.
                     Offer_SS_Subscription()
                     Click(Game.Open_Form(Of mypc_desktop)().picDesktop_Email)
                     Assert.True(Wait_For(Function() Game.Open_Form(Of email)() IsNot Nothing))
                     Dim frmEmail As email = Game.Open_Form(Of email)()
                     For intMinute As Integer = 1 To 60
                         Time_Advance()
                         If Game.Open_Form(Of mail_alert)() IsNot Nothing Then Click(Game.Open_Form(Of mail_alert)().btnExit)
                         frmEmail.btnSynchronize.PerformClick()
                         If Index_Of(frmEmail.lstMessages, "Solid Software Offer") >= 0 Then Exit For
                     Next
                     Reply(frmEmail, "Solid Software Offer", "i would like to subscribe")
                     ' The reply is stored on the Solid Software server as a file named from the
                     ' player's daemon.net mailbox followed by the reply's subject.
                     Dim strMailbox As String = User_Data(idxUser_Data).strName & "@daemon.net"
                     Assert.True(Search.db_User_File_Archive(strMailbox & "Re: Solid Software Offer", Constant_Configurations.strSS_WAN_IP, False))
                     ' The poll consumes the reply. It turns the subscription on, sets the login
                     ' to the mailbox, removes the reply file and leaves an .exe file on that
                     ' server.
                     Poll_Subscription()
                     Assert.True(Retrieve_SS_Subscription_Status())
                     Assert.Equal(strMailbox, Retrieve_SS_Login_Username())
                     Assert.False(Search.db_User_File_Archive(strMailbox & "Re: Solid Software Offer", Constant_Configurations.strSS_WAN_IP, False))
                     Assert.Contains(User_File_Archive, Function(f) f.blnActive_Record AndAlso f.strIP_Address = Constant_Configurations.strSS_WAN_IP AndAlso f.strFile_Type = ".exe")
                     ' A later reply saying unsubscribe turns the subscription off at the next
                     ' poll.
                     Reply(frmEmail, "Solid Software Offer", "unsubscribe")
                     Poll_Subscription()
                     Assert.False(Retrieve_SS_Subscription_Status())
                     Close_Email()
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Click_On_The_Mail_Alert_Opens_The_Email_Window_And_Hides_The_Alert()
        Game.Run(Sub()
                     ' The alert is shown directly, without a delivered mail.
                     Switch_Mail_Alert("You have recieved a new e-mail message from friend@ionix.net", True, False)
                     Dim frmAlert As mail_alert = Game.Open_Form(Of mail_alert)()
                     Assert.NotNull(frmAlert)
                     ' Clicking the message hides the alert, clears its visible flag and opens the
                     ' e-mail window.
                     Click(frmAlert.lblMessage)
                     Assert.Null(Game.Open_Form(Of mail_alert)())
                     Assert.False(blnWindow_Mail_Alert_VISIBLE)
                     Assert.True(Wait_For(Function() Game.Open_Form(Of email)() IsNot Nothing))
                     Close_Email()
                 End Sub)
    End Sub
End Class
