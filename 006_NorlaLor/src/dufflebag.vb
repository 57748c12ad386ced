''' <summary>
''' Shows the player's carried hardware in two lists and lets entries be removed: ordinary items in
''' lstHardware and ISP boxes in lstPhreakboxes. Each list row ends with its idxUser_Hardware value
''' after a long run of spaces. The remove handlers read the last four characters back as that
''' index, call Delete.db_User_Hardware, then rebuild the list from the data. Reload_Window applies
''' the skin and fills both lists. Every Closing event is cancelled.
''' </summary>
Public Class dufflebag


#Region "Form Functions"

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close_DuffleBag()
    End Sub

    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'because u gotta use alt+f4 to try to close this
        e.Cancel = True
    End Sub

    Private Sub btnRemove_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove_Item.Click
        If lstHardware.SelectedItem Is Nothing Then Exit Sub
        ' Parses the record index from the row's last four characters; a row ending "...   12"
        ' gives "  12", and CInt turns that into 12.
        Dim lngIndex As Integer = CInt(Mid(lstHardware.SelectedItem, Len(lstHardware.SelectedItem) - 3, 4))
        ' Rows whose first six characters match these notebook names are refused.
        If Mid(lstHardware.SelectedItem, 1, 6) = "Wizard" Or Mid(lstHardware.SelectedItem, 1, 6) = "Warloc" Or Mid(lstHardware.SelectedItem, 1, 6) = "Vanqui" Or Mid(lstHardware.SelectedItem, 1, 6) = "Celest" Or Mid(lstHardware.SelectedItem, 1, 6) = "Hybrid" Then
            Message_Prompt("You cannot remove your Notebook Computer.  It can only be replaced.", False, 1, False, True)
            Exit Sub
        ElseIf Mid(lstHardware.SelectedItem, 1, 9) = "Phreakbox" Or _
            Mid(lstHardware.SelectedItem, 1, 9) = "Phreakbox" Or _
            Mid(lstHardware.SelectedItem, 1, 9) = "Phreakbox" Then

            ' Confirming clears the user's phreakbox port count before the delete below runs;
            ' declining exits with nothing deleted.
            If Message_Prompt("Are you sure you want to remove your Phreakbox Commander?", True, 1, False, True) = MsgBoxResult.Yes Then
                User_Data(idxUser_Data).intPhreakboxPorts = 0
            Else
                Exit Sub
            End If
        End If
        Delete.db_User_Hardware(CShort(lngIndex))
        ' The list is rebuilt so the index suffixes on the rows match the data again.
        Download_User_Hardware()
    End Sub

    Private Sub btnRemove_PhreakBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove_PhreakBox.Click
        If lstPhreakboxes.SelectedItem Is Nothing Then Exit Sub

        ' An enabled box is switched off first, so intPhreakbox_Ports_Running drops by one for the
        ' removed box.
        If User_Hardware(Phreakbox_IDX).blnBOX_Enabled = True Then
            User_Hardware(Phreakbox_IDX).blnBOX_Enabled = False
            intPhreakbox_Ports_Running -= 1
        End If
        Delete.db_User_Hardware(CShort(Phreakbox_IDX))
        Reload_Street_Phreakbox_list()

        Download_Phreakbox_List()
    End Sub
#End Region

#Region "Public Functions"
    Public Sub Reload_Window()
        Panel.BackColor = Skins.Forms.Backcolor
        ' Uses the dither image when transparency dithers are on; otherwise uses the plain
        ' backdrop and back colour.
        If blnTransparency_Dithers = True Then
            Me.BackgroundImage = GFX.Dither
        Else
            Me.BackgroundImage = Skins.imgBackdrop_NonDither
            Me.BackColor = Skins.Forms.Backcolor
        End If

        Download_User_Hardware()
        Download_Phreakbox_List()

    End Sub

    Public Sub Download_User_Hardware()
        lstHardware.Items.Clear()
        Dim tmpRoom As Integer
        ' "first" and "next" step idxUser_Hardware through the records. If there are none, the
        ' list stays empty and tmpRoom stays 0.
        If Nav.db_User_Hardware("first", True) Then
            Do
                ' ISP boxes are skipped here and appear only in the phreakbox list.
                If User_Hardware(idxUser_Hardware).blnISPBox = False Then
                    Dim strTmp As String = ""
                    strTmp += Inflate.Inflate(User_Hardware(idxUser_Hardware).strName, 22, False, " "c)
                    strTmp += "  " & Inflate.Inflate(CStr(User_Hardware(idxUser_Hardware).intAmmo), 8, False, " "c)
                    strTmp += Inflate.Inflate(CStr(User_Hardware(idxUser_Hardware).intROF), 8, False, " "c)
                    strTmp += Inflate.Inflate(CStr(User_Hardware(idxUser_Hardware).intRequired_Space), 9, False, " "c)
                    ' Concealability values 0 to 4 map to words; any other value adds no text to
                    ' that column.
                    If User_Hardware(idxUser_Hardware).intConcealability = 0 Then
                        strTmp += Inflate.Inflate("Very Easy", 10, False, " "c)
                    ElseIf User_Hardware(idxUser_Hardware).intConcealability = 1 Then
                        strTmp += Inflate.Inflate("Easy", 10, False, " "c)
                    ElseIf User_Hardware(idxUser_Hardware).intConcealability = 2 Then
                        strTmp += Inflate.Inflate("Average", 10, False, " "c)
                    ElseIf User_Hardware(idxUser_Hardware).intConcealability = 3 Then
                        strTmp += Inflate.Inflate("Hard", 10, False, " "c)
                    ElseIf User_Hardware(idxUser_Hardware).intConcealability = 4 Then
                        strTmp += Inflate.Inflate("Very Hard", 10, False, " "c)
                    End If
                    ' The index is pushed far right, past the visible columns, for the
                    ' last-four-characters parsing.
                    strTmp += "                                     " & idxUser_Hardware
                    lstHardware.Items.Add(strTmp)

                    ' Only non-ISP items count toward the bag's used room.
                    tmpRoom += User_Hardware(idxUser_Hardware).intRequired_Space
                End If
            Loop Until Nav.db_User_Hardware("next", True) = False
        End If

        lblDufflebag_Room.Text = "Duffle Bag Room : " & CStr(tmpRoom) & "/" & CStr(User_Data(idxUser_Data).intDuffleBagSpace)
        lblPhreakbox_Ports.Text = "Phreakbox Ports : " & CStr(User_Data(idxUser_Data).intPhreakboxPorts)
        lblAppearance.Text = "Appearance : " & Retrieve_Appearance()

        ' With 30 of 60 used and a 200-wide back bar, the front becomes 0.5*200-4 = 96. When
        ' capacity is 0, tmpRoom is not less than it, so the else branch runs and no division
        ' happens.
        If tmpRoom < User_Data(idxUser_Data).intDuffleBagSpace Then
            Slider_Front.Width = ((tmpRoom / User_Data(idxUser_Data).intDuffleBagSpace) * Slider_Back.Width) - 4
        Else
            Slider_Front.Width = Slider_Back.Width - 1
        End If

    End Sub

    Private Sub Download_Phreakbox_List()
        lstPhreakboxes.Items.Clear()
        If Nav.db_User_Hardware("first", True) Then
            Do
                If User_Hardware(idxUser_Hardware).blnISPBox = True Then
                    If User_Hardware(idxUser_Hardware).blnBOX_Enabled = True Then
                        ' Status prefixes are both eight characters wide, so the names line up.
                        lstPhreakboxes.Items.Add("ACTIVE  " & User_Hardware(idxUser_Hardware).strName & "                                                     " & idxUser_Hardware)
                    Else
                        lstPhreakboxes.Items.Add("OFF     " & User_Hardware(idxUser_Hardware).strName & "                                                     " & idxUser_Hardware)
                    End If
                End If
            Loop Until Nav.db_User_Hardware("next", True) = False
        End If
    End Sub

    Private Function Phreakbox_IDX() As Integer
        ' Uses the same last-four-characters parsing as lstHardware rows. Callers check that an
        ' item is selected first.
        Return CInt(Mid(lstPhreakboxes.SelectedItem, Len(lstPhreakboxes.SelectedItem) - 3, 4))
    End Function

#End Region


End Class
