' Keeps a list of text notes, each stored as one user file archive record whose data is the
' five-character "note:" tag, a 15-character subject, a 20-character alarm time and then the
' converted note body. Download_Notes_List walks the archive with GD.Nav, keeps only note records
' for the current PC, and builds fixed-width list rows. Download_Note_Data then parses the
' selected record back into the text boxes by the same character positions. The New, Edit, Save
' and Cancel buttons switch between a read-only browse mode and an edit mode, and Apply_Skin must
' run after each switch because its styling depends on ReadOnly. An optional alarm is kept as
' minute, hour and day offsets and queued as a type 31 reminder when the note is saved.
Option Explicit On          'Variables explicitly declared in code

Imports GD

Public Class notes

    Const intTotal_Note_Length As Int16 = 10000
    Const strNote_File_Extension As String = ".nts"
    ''' <summary>
    ''' Five characters long, which is why the subject starts at position 6, the alarm at 21 and the
    ''' body at 41 when records are read back.
    ''' </summary>
    Const strNote_File_Identifier As String = "note:"
    ''' <summary>
    ''' Used both as the directory a note is saved under and as the directory filter and search
    ''' prefix when notes are read back, so these must stay the same string.
    ''' </summary>
    Const strNotes_Filepath As String = "c:\notes\"

    ''' <summary>
    ''' Offsets from the current time that are handed to Kernel.FutureTime, shared by all six adjust
    ''' buttons and reset to 10 minutes, 0 hours and 0 days whenever the alarm box is ticked.
    ''' </summary>
    Dim intFuture_Minutes As Int16
    Dim intFuture_Hours As Int16
    Dim intFuture_Days As Int16

    ''' <summary>
    ''' Clears the form and rebuilds the list, selecting strLoad_File if it names a listed note.
    ''' When the assistant window is active, editing controls are disabled so the notes can only be
    ''' viewed.
    ''' </summary>
    Sub Reload_Window(Optional ByVal strLoad_File As String = "")

        Apply_Skin()

        Kernel.PauseGame(True)

        txtAlarm_Time.Text = ""
        txtNote.Text = ""
        txtSubject.Text = ""

        Call Download_Notes_List(strLoad_File)
        Call Refresh_Time_Button_Captions()

        If Form_Operator.blnWindow_Assistant_ACTIVE = True Then
            lstNotes.Enabled = False
            btnNew.Enabled = False
            btnDelete.Enabled = False
            btnSave.Enabled = False
            chkAlarm.Enabled = False
        Else
            lstNotes.Enabled = True
            btnNew.Enabled = True
            btnDelete.Enabled = True
            btnSave.Enabled = True
            ' The alarm box stays disabled in both branches, because only New and Edit enable it.
            chkAlarm.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Every command key is passed to Form_Operator.HotKeys, so the form's hotkeys behave the same
    ''' as the rest of the program's.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Form_Operator.HotKeys(keyData)
    End Function

    ''' <summary>
    ''' The close is cancelled so the form object survives and can be shown again through
    ''' Reload_Window, while Form_Operator.Close_Notes handles hiding it.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Form_Operator.Close_Notes()
        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Enters edit mode with empty fields, so saving writes a new record named after the subject
    ''' typed here.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        btnDelete.Visible = False
        btnNew.Visible = False
        btnEdit.Visible = False
        btnCancel.Visible = True
        btnSave.Visible = True
        chkAlarm.Enabled = True
        lstNotes.Enabled = False
        txtSubject.ReadOnly = False
        txtNote.ReadOnly = False

        txtNote.Text = ""
        txtSubject.Text = ""
        txtAlarm_Time.Text = ""

        txtSubject.Focus()

        Call Apply_Skin()

    End Sub

    ''' <summary>
    ''' Enters edit mode like New but keeps the loaded subject, alarm and body. Changing the subject
    ''' saves under a new file name and leaves the old record in place.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        btnDelete.Visible = False
        btnNew.Visible = False
        btnEdit.Visible = False
        btnCancel.Visible = True
        btnSave.Visible = True
        chkAlarm.Enabled = True
        lstNotes.Enabled = False
        txtSubject.ReadOnly = False
        txtNote.ReadOnly = False

        txtNote.Focus()

        Call Apply_Skin()

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim strNew_Note_File As String

        If txtSubject.Text = "" Then
            Form_Operator.Message_Prompt("Enter a Note Title.", False, 1, False, True)
            Exit Sub
        End If

        ' A subject made only of spaces would give a file name with no visible title, so it is
        ' rejected the same way as an empty one.
        If txtSubject.Text.Trim = "" Then
            Form_Operator.Message_Prompt("Enter a Note Title.", False, 1, False, True)
            Exit Sub
        End If

        ' The record is assembled in a fixed layout. Inflate is relied on to give exactly 15 and
        ' 20 characters, since the reading code uses fixed offsets.
        strNew_Note_File += strNote_File_Identifier
        strNew_Note_File += Inflate(txtSubject.Text, 15, False, " "c)
        strNew_Note_File += Inflate(txtAlarm_Time.Text, 20, False, " "c)
        strNew_Note_File += Multiline_Converter(txtNote.Text, True, False)
        ' The size argument is the length in thousands of characters, rounded by CInt. For
        ' example, 2600 characters gives 2.6 and is rounded to 3, while 2500 gives 2.5 and is
        ' rounded to 2 by banker's rounding.
        Call GD.Add.db_User_File_Archive("users", txtSubject.Text & strNote_File_Extension, strNotes_Filepath, strNote_File_Extension, CInt(Len(strNew_Note_File) / 1000), 0, 0, "Get Local Date", False, strNew_Note_File, True, False, True)
        ' Any reminder already queued under type 31 for the saved file is removed first, so
        ' that saving again does not leave a second reminder. The 31 must match the one passed to
        ' db_User_QUE below.
        Kernel.QCheck.Perge(31, txtSubject.Text & strNote_File_Extension)

        If chkAlarm.Checked = True Then
            ' The reminder names the saved file; a new note is not the selected row.
            Call GD.Add.db_User_QUE(31, txtAlarm_Time.Text, txtSubject.Text & strNote_File_Extension, "", "")
        End If

        btnDelete.Visible = True
        btnNew.Visible = True
        btnEdit.Visible = True
        btnCancel.Visible = False
        btnSave.Visible = False
        lstNotes.Enabled = True
        txtSubject.ReadOnly = True
        txtNote.ReadOnly = True
        ' Clearing the check raises chkAlarm_CheckedChanged, which also blanks the alarm text and
        ' disables the time buttons.
        chkAlarm.Checked = False
        chkAlarm.Enabled = False

        txtSubject.Clear()
        txtNote.Clear()
        txtAlarm_Time.Text = ""
        Call Refresh_Time_Button_Captions()

        ' Reloading with no file name selects the first row, not the note just saved.
        Call Download_Notes_List()
        Call Apply_Skin()

        lstNotes.Focus()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' The reminder is purged before the record is deleted, so no type 31 reminder is left
        ' pointing at a missing file.
        Kernel.QCheck.Perge(31, Get_Filename())

        ' The search sets GD.idxUser_File_Archive to the record it found, and the delete call then
        ' removes the record at that index.
        If GD.Search.db_User_File_Archive(strNotes_Filepath & Get_Filename(), "users", False) Then
            Call GD.Delete.db_User_File_Archive(GD.idxUser_File_Archive, True, True)
        End If

        txtSubject.Clear()
        txtNote.Clear()
        chkAlarm.Enabled = False
        txtAlarm_Time.Text = ""

        Call Download_Notes_List()
        Call Apply_Skin()

        lstNotes.Focus()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        btnDelete.Visible = True
        btnNew.Visible = True
        btnEdit.Visible = True
        btnCancel.Visible = False
        btnSave.Visible = False
        lstNotes.Enabled = True
        txtSubject.ReadOnly = True
        txtNote.ReadOnly = True
        chkAlarm.Checked = False
        chkAlarm.Enabled = False

        txtSubject.Clear()
        txtNote.Clear()
        txtAlarm_Time.Text = ""
        lstNotes.Focus()
        Call Refresh_Time_Button_Captions()
        Call Apply_Skin()

    End Sub

    ''' <summary>
    ''' Unticking clears the alarm and locks the adjust buttons. Ticking starts the alarm 10 minutes
    ''' from now.
    ''' </summary>
    Private Sub chkAlarm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlarm.CheckedChanged

        If chkAlarm.Checked = False Then
            txtAlarm_Time.Text = ""
            btnMinute_Add.Enabled = False
            btnHour_Add.Enabled = False
            btnDay_Add.Enabled = False
            btnMinute_Sub.Enabled = False
            btnHour_Sub.Enabled = False
            btnDay_Sub.Enabled = False
        Else

            intFuture_Minutes = 10
            intFuture_Hours = 0
            intFuture_Days = 0
            txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
            Call Refresh_Time_Button_Captions()

            btnMinute_Add.Enabled = True
            btnHour_Add.Enabled = True
            btnDay_Add.Enabled = True
            btnMinute_Sub.Enabled = True
            btnHour_Sub.Enabled = True
            btnDay_Sub.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' There is no upper limit on the count; each click moves the alarm one more minute ahead and
    ''' rewrites both minute captions.
    ''' </summary>
    Private Sub btnMinute_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinute_Add.Click

        intFuture_Minutes += 1
        txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
        btnMinute_Add.Text = Inflate("Minutes+", 10, False, " "c) & Inflate(CStr(intFuture_Minutes), 3, True, " "c)
        btnMinute_Sub.Text = Inflate("Minutes-", 10, False, " "c) & Inflate(CStr(intFuture_Minutes), 3, True, " "c)

    End Sub

    Private Sub btnMinute_Sub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinute_Sub.Click

        ' Offsets are kept at zero or above, so the alarm is never set before the current time. A
        ' click at zero only recomputes the time.
        If intFuture_Minutes >= 1 Then
            intFuture_Minutes -= 1
        End If
        txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
        Call Refresh_Time_Button_Captions()

    End Sub

    Private Sub btnHour_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHour_Add.Click

        intFuture_Hours += 1
        txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
        btnHour_Add.Text = Inflate("Hours+", 10, False, " "c) & Inflate(CStr(intFuture_Hours), 3, True, " "c)
        btnHour_Sub.Text = Inflate("Hours-", 10, False, " "c) & Inflate(CStr(intFuture_Hours), 3, True, " "c)

    End Sub

    Private Sub btnHour_Sub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHour_Sub.Click

        If intFuture_Hours >= 1 Then
            intFuture_Hours -= 1
        End If
        txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
        Call Refresh_Time_Button_Captions()

    End Sub

    Private Sub btnDay_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDay_Add.Click

        intFuture_Days += 1
        txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
        btnDay_Add.Text = Inflate("Days+", 10, False, " "c) & Inflate(CStr(intFuture_Days), 3, True, " "c)
        btnDay_Sub.Text = Inflate("Days-", 10, False, " "c) & Inflate(CStr(intFuture_Days), 3, True, " "c)

    End Sub

    Private Sub btnDay_Sub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDay_Sub.Click

        If intFuture_Days >= 1 Then
            intFuture_Days -= 1
        End If
        txtAlarm_Time.Text = Kernel.FutureTime(intFuture_Minutes, intFuture_Hours, intFuture_Days, False, False)
        Call Refresh_Time_Button_Captions()

    End Sub

    Private Sub txtSubject_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged

        txtSubject.Text = Kernel.Illegal_Text_Scanner(txtSubject.Text, False, False)
        ' Moving the caret to position 50 puts it at the end of the text, since WinForms limits
        ' SelectionStart to the text length. Without this, the scanner's rewrite of Text would
        ' send the caret back to the start.
        txtSubject.SelectionStart = 50

    End Sub

    Private Sub txtNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged
        ' The 40 is the header of tag, subject and alarm. For example, a 960-character note shows
        ' 10000 - (960 + 40) = 9000 remaining.
        lblChars_Remaining.Text = "Characters Remaining " & CStr(intTotal_Note_Length - (Len(Me.txtNote.Text) + 40))
    End Sub

    Private Sub lstNotes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstNotes.SelectedIndexChanged

        ' A selection of -1, seen when the list is cleared, is ignored so no empty file name is
        ' searched.
        If lstNotes.SelectedIndex >= 0 Then

            btnEdit.Enabled = True
            btnDelete.Enabled = True

            Call Download_Note_Data()

        End If

    End Sub

    '-----------------------
    '-----------------------
    '-----------------------

    Private Sub Refresh_Time_Button_Captions()

        ' Rebuilds all six captions from the current offsets, padding the label to 10 characters
        ' and the count to 3.
        btnMinute_Add.Text = Inflate("Minutes +", 10, False, " "c) & Inflate(CStr(intFuture_Minutes), 3, True, " "c)
        btnHour_Add.Text = Inflate("Hours +", 10, False, " "c) & Inflate(CStr(intFuture_Hours), 3, True, " "c)
        btnDay_Add.Text = Inflate("Days +", 10, False, " "c) & Inflate(CStr(intFuture_Days), 3, True, " "c)

        btnMinute_Sub.Text = Inflate("Minutes -", 10, False, " "c) & Inflate(CStr(intFuture_Minutes), 3, True, " "c)
        btnHour_Sub.Text = Inflate("Hours -", 10, False, " "c) & Inflate(CStr(intFuture_Hours), 3, True, " "c)
        btnDay_Sub.Text = Inflate("Days -", 10, False, " "c) & Inflate(CStr(intFuture_Days), 3, True, " "c)

    End Sub

    ''' <summary>
    ''' Rows are rebuilt from the whole archive. A row is kept only if its IP matches the current
    ''' PC, its directory and type are the note ones and its data starts with the note tag.
    ''' </summary>
    Private Sub Download_Notes_List(Optional ByVal strLoad_File As String = "")

        Dim strDisplay As String

        Me.lstNotes.Items.Clear()

        ' GD.Nav moves the shared idxUser_File_Archive index, so every User_File_Archive lookup in
        ' the loop reads the current record.
        If GD.Nav.db_User_File_Archive("first", True) Then

            Do

                If User_PC(idxUser_PC).strIP = User_File_Archive(idxUser_File_Archive).strIP_Address _
                AndAlso (User_File_Archive(idxUser_File_Archive).strFile_Directory = strNotes_Filepath _
                And User_File_Archive(idxUser_File_Archive).strFile_Type = strNote_File_Extension) _
                AndAlso Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, 1, Len(strNote_File_Identifier)) = strNote_File_Identifier Then

                    ' Row columns are subject (23), archive date (20), alarm (50) and file name
                    ' (100). Get_Filename depends on the file name being the last 100 characters.
                    strDisplay = Inflate(Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, 6, 15), 23, False, " "c)
                    strDisplay += Inflate(User_File_Archive(idxUser_File_Archive).strFile_Date, 20, False, " "c)
                    strDisplay += Inflate(Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, 21, 20), 50, False, " "c)
                    strDisplay += Inflate(User_File_Archive(idxUser_File_Archive).strFile_Name, 100, False, " "c)

                    Me.lstNotes.Items.Add(strDisplay)

                End If

            Loop While GD.Nav.db_User_File_Archive("next", True)

        End If

        If strLoad_File <> "" And lstNotes.Items.Count > 0 Then
            lstNotes.SelectedIndex = 0
            ' Each step raises lstNotes_SelectedIndexChanged. If no row matches, the last row is
            ' left selected, and that note is loaded.
            Do Until Get_Filename() = strLoad_File Or lstNotes.SelectedIndex = lstNotes.Items.Count - 1
                lstNotes.SelectedIndex += 1
            Loop
            Call Download_Note_Data()
        ElseIf lstNotes.Items.Count > 0 Then
            lstNotes.SelectedIndex = 0
            Call Download_Note_Data()
        End If

        ' With no notes, the list, Delete and Edit are disabled so none of them acts on an empty
        ' selection.
        If lstNotes.Items.Count < 1 Then
            lstNotes.Enabled = False
            btnDelete.Enabled = False
            btnEdit.Enabled = False
        Else
            lstNotes.Enabled = True
            btnDelete.Enabled = True
            btnEdit.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' If the search finds nothing, the text boxes keep their previous contents.
    ''' </summary>
    Private Sub Download_Note_Data()

        If GD.Search.db_User_File_Archive(strNotes_Filepath & Get_Filename(), "users", False) Then
            ' The subject and alarm are trimmed because they were padded when saved.
            txtSubject.Text = Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, Len(strNote_File_Identifier) + 1, 15).Trim
            txtAlarm_Time.Text = Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, 21, 20).Trim
            ' The body is converted back with the opposite flags from those used in btnSave_Click.
            txtNote.Text = Multiline_Converter(Mid(User_File_Archive(idxUser_File_Archive).strFile_Data, 41, 10000), False, True)

        End If

    End Sub

    Private Function Get_Filename() As String

        If lstNotes.SelectedIndex >= 0 Then
            Try
                ' The window starts 100 characters before the end of the row, where the padded
                ' file name column lies. Trim removes the padding around the name, and any error
                ' gives an empty name.
                Get_Filename = Mid(CStr(lstNotes.SelectedItem), (Len(lstNotes.SelectedItem) - 100), 100).Trim
            Catch
                Get_Filename = ""
            End Try
        End If

    End Function

    '-----------------------
    '-----------------------
    '-----------------------

    Private Sub Apply_Skin()

        ' Restyles every control from the current skin. It must run after ReadOnly changes,
        ' because read-only text boxes get the invisible style and editable ones the normal style.
        Me.BackgroundImage = GD.Skins(1)
        Me.BackColor = Skins.Forms.Backcolor
        Me.ForeColor = Skins.Forms.Forecolor

        Call GD.Skins.Apply(Note_Container)

        Call GD.Skins.Apply(lblTitle, GD.Enum_Skins_Labels.normal)
        Call GD.Skins.Apply(lblField_Title, GD.Enum_Skins_Labels.normal)
        Call GD.Skins.Apply(lblSubject, GD.Enum_Skins_Labels.normal)

        Call GD.Skins.Apply(txtAlarm_Time, GD.Enum_Skins_Labels.invisible)
        Call GD.Skins.Apply(lstNotes)

        If txtSubject.ReadOnly = True Then
            Call GD.Skins.Apply(txtSubject, GD.Enum_Skins_Textboxes.invisible)
        Else
            Call GD.Skins.Apply(txtSubject, GD.Enum_Skins_Textboxes.normal)
        End If

        If txtNote.ReadOnly = True Then
            Call GD.Skins.Apply(txtNote, GD.Enum_Skins_Textboxes.invisible)
        Else
            Call GD.Skins.Apply(txtNote, GD.Enum_Skins_Textboxes.normal)
        End If

        Call GD.Skins.Apply(lblAlarm_Time, GD.Enum_Skins_Labels.normal)
        Call GD.Skins.Apply(txtAlarm_Time, GD.Enum_Skins_Labels.normal)

        chkAlarm.BackColor = GD.Skins.Labels.Back
        chkAlarm.ForeColor = GD.Skins.Labels.Fore

        Call GD.Skins.Apply(btnNew, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnSave, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnEdit, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnCancel, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnDelete, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnDay_Add, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnDay_Sub, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnMinute_Add, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnMinute_Sub, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnHour_Add, GD.Enum_Skins_Buttons.SquareNormal)
        Call GD.Skins.Apply(btnHour_Sub, GD.Enum_Skins_Buttons.SquareNormal)

    End Sub

End Class
