' Runs a note through new, save, edit and delete in the notes window opened from the desktop. It
' checks the list's count and the note alarms queued for the note. It also checks that the taskbar
' clock is paused while the window is open and runs again once the desktop is closed.
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class NotesTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>The alarms queued for a note (event 31), as "time|file".</summary>
    Private Shared Function Alarms() As List(Of String)
        Dim Found As New List(Of String)
        ' Nav walks the queue from its first record; when it returns False there are no records
        ' and an empty list is returned.
        If Nav.db_User_QUE("first", True) Then
            Do
                If User_QUE(idxUser_QUE).strID = "31" Then Found.Add(User_QUE(idxUser_QUE).strTime_Date & "|" & User_QUE(idxUser_QUE).strOpt_Value1)
            Loop While Nav.db_User_QUE("next", True)
        End If
        Return Found
    End Function

    <Fact>
    Public Sub New_Save_Edit_And_Delete_A_Note_With_An_Alarm()
        Game.Run(Sub()
                     Click(Game.Open_Form(Of mypc_desktop)().picDesktop_Notes)
                     Assert.True(Wait_For(Game, Function() Game.Open_Form(Of notes)() IsNot Nothing))
                     Dim frmNotes As notes = Game.Open_Form(Of notes)()
                     Assert.False(frmMYPC_Taskbar.Clock.Enabled)
                     Dim intNotes As Integer = frmNotes.lstNotes.Items.Count

                     Click(frmNotes.btnNew)
                     frmNotes.txtSubject.Text = "Groceries"
                     frmNotes.txtNote.Text = "milk" & vbCrLf & "eggs"
                     frmNotes.chkAlarm.Checked = True
                     ' Checking the alarm fills in the default time FutureTime(10, 0, 0, ...); the
                     ' hour button gives the same call with its second argument raised by one.
                     Assert.Equal(FutureTime(10, 0, 0, False, False), frmNotes.txtAlarm_Time.Text)
                     Click(frmNotes.btnHour_Add)
                     Dim strAlarm As String = FutureTime(10, 1, 0, False, False)
                     Assert.Equal(strAlarm, frmNotes.txtAlarm_Time.Text)
                     Click(frmNotes.btnSave)
                     Assert.Equal(intNotes + 1, frmNotes.lstNotes.Items.Count)
                     ' The note's file is its subject plus .nts, and its alarm entry carries that
                     ' file name after the time.
                     Assert.Contains(strAlarm & "|Groceries.nts", Alarms())

                     ' Clearing the selection first makes the new index a change even if Groceries
                     ' was already selected, so the list loads the note into the boxes.
                     frmNotes.lstNotes.SelectedIndex = -1
                     frmNotes.lstNotes.SelectedIndex = frmNotes.lstNotes.Items.Cast(Of String).ToList().FindIndex(Function(s) s.StartsWith("Groceries"))
                     Assert.Equal("milk" & vbCrLf & "eggs", frmNotes.txtNote.Text)
                     Click(frmNotes.btnEdit)
                     frmNotes.txtNote.Text = "milk"
                     Click(frmNotes.btnSave)
                     ' The count is unchanged, so the edited note replaced the old one rather than
                     ' adding a second, and the test expects no alarm left for it.
                     Assert.Equal(intNotes + 1, frmNotes.lstNotes.Items.Count)
                     Assert.DoesNotContain(Alarms(), Function(s) s.EndsWith("|Groceries.nts"))
                     frmNotes.lstNotes.SelectedIndex = -1
                     frmNotes.lstNotes.SelectedIndex = frmNotes.lstNotes.Items.Cast(Of String).ToList().FindIndex(Function(s) s.StartsWith("Groceries"))
                     Assert.Equal("milk", frmNotes.txtNote.Text)

                     Click(frmNotes.btnDelete)
                     Assert.Equal(intNotes, frmNotes.lstNotes.Items.Count)
                     Click(Game.Open_Form(Of mypc_desktop)().btnClose)
                     Assert.Null(Game.Open_Form(Of notes)())
                     ' The clock runs again only once notes has closed along with the desktop.
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                 End Sub)
    End Sub

End Class
