Option Explicit On          'Variables explicitly declared in code

Imports GD

Public Class email

    ''' <summary>
    ''' A message is a file of this type on the player's PC. Its name is a three-digit code and the
    ''' subject, its data the body, and its directory the sender, with this tag in front once the
    ''' message has been delivered (Kernel__LoadData.vb, Email).
    ''' </summary>
    Const strEmail_File_Extension As String = ".eml"
    Const strInbox_Identifier As String = "inbox:"

    ''' <summary>
    ''' Directory and name of each listed message, in the order of lstMessages.
    ''' </summary>
    Dim strMessage_Keys As New List(Of String)
    ''' <summary>
    ''' Name (code and subject) of the open message, which is also the directory its attachments
    ''' are stored under.
    ''' </summary>
    Dim strMessage_Name As String

    Public Sub Reload_Window()

        Apply_Skin()

        Show_Reply(False)
        lstAttachments.Items.Clear()
        btnDelete.Enabled = False
        btnReply.Enabled = False
        btnSave_Attachment.Enabled = False

    End Sub

    ''' <summary>
    ''' Synchronizes the inbox: lists every delivered message on the player's PC with its sender,
    ''' subject and date. The archive index is restored afterwards.
    ''' </summary>
    Public Sub Download_Folder_Messages()

        Dim idxTemp As Short = idxUser_File_Archive
        Dim strDisplay As String

        lstMessages.Items.Clear()
        strMessage_Keys.Clear()
        Show_Reply(False)
        lstAttachments.Items.Clear()
        btnDelete.Enabled = False
        btnReply.Enabled = False
        btnSave_Attachment.Enabled = False

        If GD.Nav.db_User_File_Archive("first", True) Then
            Do
                With User_File_Archive(idxUser_File_Archive)
                    If .strIP_Address = User_PC(idxUser_PC).strIP AndAlso .strFile_Type = strEmail_File_Extension _
                    AndAlso Mid(.strFile_Directory, 1, Len(strInbox_Identifier)) = strInbox_Identifier Then
                        ' The subject follows the three-digit code in the name.
                        strDisplay = Inflate(Mid(.strFile_Directory, Len(strInbox_Identifier) + 1), 22, False, " "c)
                        strDisplay += Inflate(Mid(.strFile_Name, 4), 28, False, " "c)
                        strDisplay += .strFile_Date
                        lstMessages.Items.Add(strDisplay)
                        strMessage_Keys.Add(.strFile_Directory & .strFile_Name)
                    End If
                End With
            Loop While GD.Nav.db_User_File_Archive("next", True)
        End If

        idxUser_File_Archive = idxTemp

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returns False, so every key still goes on to the focused control.
        Form_Operator.HotKeys(keyData)
    End Function

    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' The window is only hidden by Close_Email, so the same instance is shown again.
        Form_Operator.Close_Email()
        e.Cancel = True

    End Sub

    Private Sub lstMessages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMessages.SelectedIndexChanged

        ' Items.Clear sets the index to -1, which raises this event, so that case is skipped.
        If lstMessages.SelectedIndex >= 0 Then
            If GD.Search.db_User_File_Archive(strMessage_Keys(lstMessages.SelectedIndex), "users", False) Then
                strMessage_Name = User_File_Archive(idxUser_File_Archive).strFile_Name
                txtMessage.Text = Multiline_Converter(User_File_Archive(idxUser_File_Archive).strFile_Data, False, False)
                Download_Attachments()
                btnDelete.Enabled = True
                btnReply.Enabled = True
            End If
        End If

    End Sub

    Private Sub btnSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSynchronize.Click
        Download_Folder_Messages()
    End Sub

    ''' <summary>
    ''' Copies the selected attachment into the documents folder of the player's PC, where the
    ''' Explorer can open it. The attachment stays with its message.
    ''' </summary>
    Private Sub btnSave_Attachment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave_Attachment.Click

        Dim strSave_Directory As String = Retrieve_OS_Documents_DIR("macross")

        If lstAttachments.SelectedIndex < 0 Then Exit Sub

        If GD.Search.db_User_File_Archive(strMessage_Name & CStr(lstAttachments.SelectedItem), "users", False) Then
            With User_File_Archive(idxUser_File_Archive)
                If GD.Add.db_User_File_Archive("users", .strFile_Name, strSave_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", .blnFile_System, .strFile_Data, False, True, True) Then
                    Form_Operator.Message_Prompt("The attachment has been saved to " & strSave_Directory & CStr(lstAttachments.SelectedItem), False, 1, False, True)
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Deletes the open message together with its attachments, then lists the inbox again.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If lstMessages.SelectedIndex < 0 Then Exit Sub

        For Each strAttachment As String In lstAttachments.Items
            If GD.Search.db_User_File_Archive(strMessage_Name & strAttachment, "users", False) Then
                GD.Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
            End If
        Next
        If GD.Search.db_User_File_Archive(strMessage_Keys(lstMessages.SelectedIndex), "users", False) Then
            GD.Delete.db_User_File_Archive(idxUser_File_Archive, True, False)
        End If

        Download_Folder_Messages()

    End Sub

    Private Sub btnReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReply.Click
        If lstMessages.SelectedIndex < 0 Then Exit Sub
        Show_Reply(True)
        txtMessage.Focus()
    End Sub

    ''' <summary>
    ''' Files the reply in the player's mailbox on the Solid Software server, a mail file named by
    ''' its subject, where the subscription poll reads it (Kernel.10.vb, Subscription). The poll
    ''' starts at the server archive's start marker, so the archive is made first when no
    ''' connection or mission has made it yet (no expiry or intrusion detection is queued).
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim strReply As String = Multiline_Converter(txtMessage.Text, True, False)
        Generate_Server_File_Archive(Constant_Configurations.strSS_WAN_IP, "PastTime", "")
        GD.Add.db_User_File_Archive(Constant_Configurations.strSS_WAN_IP, "Re: " & Mid(strMessage_Name, 4), User_Data(idxUser_Data).strName & "@daemon.net", strEmail_File_Extension, Len(strReply), 0, 0, "Get Local Date", False, strReply, True, True, True)
        Download_Folder_Messages()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Download_Folder_Messages()
    End Sub

    '-----------------------
    '-----------------------
    '-----------------------

    ''' <summary>
    ''' Turns the message area into the reply being written (True), with Send and Cancel, or back
    ''' into the reader of the inbox (False). It starts empty either way.
    ''' </summary>
    Private Sub Show_Reply(ByVal blnWriting As Boolean)

        txtMessage.Clear()
        txtMessage.ReadOnly = Not blnWriting
        lstMessages.Enabled = Not blnWriting
        btnReply.Visible = Not blnWriting
        btnSend.Visible = blnWriting
        btnCancel.Visible = blnWriting

    End Sub

    ''' <summary>
    ''' Lists the attachments of the open message: the files on the player's PC whose directory is
    ''' the message's name (Kernel.vb, Generate_New_Email). The first one is selected.
    ''' </summary>
    Private Sub Download_Attachments()

        lstAttachments.Items.Clear()

        If GD.Nav.db_User_File_Archive("first", True) Then
            Do
                If User_File_Archive(idxUser_File_Archive).strIP_Address = User_PC(idxUser_PC).strIP _
                AndAlso User_File_Archive(idxUser_File_Archive).strFile_Directory = strMessage_Name Then
                    lstAttachments.Items.Add(User_File_Archive(idxUser_File_Archive).strFile_Name)
                End If
            Loop While GD.Nav.db_User_File_Archive("next", True)
        End If

        If lstAttachments.Items.Count > 0 Then lstAttachments.SelectedIndex = 0
        btnSave_Attachment.Enabled = lstAttachments.Items.Count > 0

    End Sub

    Private Sub Apply_Skin()

        Me.BackgroundImage = GD.Skins(1)
        Me.BackColor = Skins.Forms.Backcolor
        Me.ForeColor = Skins.Forms.Forecolor

        Call GD.Skins.Apply(Mail_Container)

        Call GD.Skins.Apply(lblTitle, 0)
        Call GD.Skins.Apply(lblField_Title, 0)
        Call GD.Skins.Apply(lblFolder, 0)
        Call GD.Skins.Apply(lblAttachments, 0)

        Call GD.Skins.Apply(lstMessages)
        Call GD.Skins.Apply(lstAttachments)
        Call GD.Skins.Apply(txtMessage, 6)

        Call GD.Skins.Apply(btnSynchronize, 7)
        Call GD.Skins.Apply(btnSave_Attachment, 7)
        Call GD.Skins.Apply(btnDelete, 7)
        Call GD.Skins.Apply(btnReply, 7)
        Call GD.Skins.Apply(btnSend, 7)
        Call GD.Skins.Apply(btnCancel, 7)

    End Sub

End Class
