''' <summary>
''' Lists news stories for a chosen newspaper and shows a story's text when its row is
''' double-clicked. On load and on every change of paper, the title is set and Download_Articles
''' rebuilds the list from the User_News records, keeping those for the selected paper or marked
''' "All". Each row ends with its record index, which Get_IDX reads back so the matching record's
''' content can be shown.
''' </summary>
Public Class newspaper

    Private Sub newpaper_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Make Form Default Size and Position
        Me.Top = GD.intWindow_Parent_Top
        Me.Left = GD.intWindow_Parent_Left
        Me.Width = 800
        Me.Height = 600

        'Setup Newspapers Combo
        Dim i As Short
        For i = 0 To CShort(lstPapers.Items.Count - 1)
            ' Selects the paper equal to the user's location; if none matches, the selection is
            ' left unchanged.
            If lstPapers.Items(CInt(i)) = User_Data(idxUser_Data).strLocation Then lstPapers.SelectedIndex = i
        Next i
        'Setup Label
        If lstPapers.Text = User_Data(idxUser_Data).strLocation Then
            lblTitle.Text = "News in " & lstPapers.Text
        Else
            lblTitle.Text = "News from " & lstPapers.Text
        End If

        Download_Articles()
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Hide()
        Me.Close()
    End Sub

    Private Sub lstPapers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPapers.SelectedIndexChanged
        'Setup Label
        If lstPapers.Text = User_Data(idxUser_Data).strLocation Then
            lblTitle.Text = "News in " & lstPapers.Text
        Else
            lblTitle.Text = "News from " & lstPapers.Text
        End If

        Download_Articles()
    End Sub

    Private Sub txtStory_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStory.MouseDown
        ' Sends focus back to the story list so the story text box does not keep focus when
        ' clicked.
        lstStories.Focus()
    End Sub

    Private Sub lstStories_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstStories.DoubleClick
        If Get_IDX() <> -1 Then
            txtStory.Text = Multiline_Converter.Converter(User_News(Get_IDX()).strContent, False, False)
        End If
    End Sub
    Private Function Get_IDX() As Short
        If lstStories.SelectedIndex >= 0 Then
            ' Mid is 1-based, so starting at Len - 5 takes the last six characters; a row ending "
            ' 42" trims to 42.
            Return CShort(Mid(lstStories.Text, Len(lstStories.Text) - 5, 50).Trim)
        Else
            Return -1
        End If
    End Function
    Private Sub Download_Articles()
        lstStories.Items.Clear()
        ' Each pass reads User_News at idxUser_News, relying on the "first" and "next" calls to
        ' move that index.
        If Nav.db_User_News("first", True) Then
            Do
                If User_News(idxUser_News).strNewspaper = lstPapers.Text Or User_News(idxUser_News).strNewspaper = "All" Then
                    ' The record index goes at the row's end so that Get_IDX can read it back from
                    ' there.
                    lstStories.Items.Add(Inflate.Inflate(User_News(idxUser_News).strDate, 10, False, " "c) & Inflate.Inflate(User_News(idxUser_News).strTopic, 150, False, " "c) & CInt(idxUser_News))
                End If
            Loop While Nav.db_User_News("next", True)
        End If
    End Sub
End Class
