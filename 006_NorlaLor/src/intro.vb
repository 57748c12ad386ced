''' <summary>
''' Runs a click-through intro cutscene that ends with a yes/no choice. A shared frame counter,
''' starting at 1, picks both the image file "&lt;frame&gt;.gif" in the intro graphics folder and
''' the matching line of dialog. Each click on the picture advances the frame; at frame 16 the Yes
''' and No buttons appear. Either button stores the answer in result, and the slow_exit timer then
''' hides the form. Because the Closing handler cancels every close, the form stays alive after
''' hiding, so its public fields can still be read.
''' </summary>
Public Class intro
    Dim frame As Short = 1
    Public User_Name As String
    Public result As MsgBoxResult
    Private Sub intro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Top = intWindow_Parent_Top
        Me.Left = intWindow_Parent_Left
        Me.Width = 800
        Me.Height = 600

        ' Frame 1 loads "1.gif"; the form places itself using the parent-window position globals.
        pic.BackgroundImage = Load_Image.Load(strGraphics_DIR & "intro\" & frame & ".gif")

        lblDialog.Text = Dialog()
    End Sub

    Private Sub intro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This cancels every close request, including the Close call in slow_exit_Tick, so hiding
        ' is what actually takes the form off screen.
        e.Cancel = True
    End Sub

    Private Sub pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic.Click
        ' The counter is incremented before the range checks, so after frame 16 it keeps growing
        ' on each click while nothing else changes.
        frame += 1

        ' Frame 16 is the last picture and line, and it reveals the choice buttons. For example,
        ' the click from 15 to 16 shows the buttons and still loads "16.gif".
        If frame = 16 Then
            btnNO.Visible = True
            btnYES.Visible = True
        ElseIf frame > 16 Then
            Exit Sub
        End If

        pic.BackgroundImage = Load_Image.Load(strGraphics_DIR & "intro\" & frame & ".gif")

        lblDialog.Text = Dialog()
    End Sub

    ''' <summary>
    ''' No return type is declared, so it returns Object. Frames outside 1 to 16 match no branch and
    ''' return Nothing, but callers only reach it with frames 1 to 16.
    ''' </summary>
    Private Function Dialog()
        If frame = 1 Then
            Return "Come in, Come in...  Whew it sure is cold out there today.  Let me just find that light so we won't be lost in the dark."

        ElseIf frame = 2 Then
            Return "Ah... Here it is. [CLICK]"
        ElseIf frame = 3 Then
            Return "First, let me re-introduce myself:  My name is Demetrius Mordecai, owner of the largest digital conglomerate the world has ever known."
        ElseIf frame = 4 Then
            Return "My empire has affected your life in more ways than you know.  Unfortunately business at this level is no longer just business."
        ElseIf frame = 5 Then
            Return "It is more like chess; in fact, it's the best game of chess you have ever played except you will always draw.  There will never be a winner because as each player prevails, they grow weaker until it is time for the next opponent."
        ElseIf frame = 6 Then
            Return "I know most of what I said doesn't make very much sense, but to be in business and control an empire is to be at constant WAR."
        ElseIf frame = 7 Then
            Return "So tell me " & User_Name & ", do you like Brandy."
        ElseIf frame = 8 Then
            Return "Here you are, that will be sure to warm you up.  Go ahead and have a seat."
        ElseIf frame = 9 Then
            Return "Let's get down to business."
        ElseIf frame = 10 Then
            Return "Would you like to know why I really invited you up here..."
        ElseIf frame = 11 Then
            Return "Cigarette?" & vbNewLine & User_Name & ": No Thanks."
        ElseIf frame = 12 Then
            Return "........ Really; Fair Enough.  [Crushes them in his Palm]"
        ElseIf frame = 13 Then
            Return User_Name & " I brought you up here because I see potential.  I see a true ally in war and that is valuable."
        ElseIf frame = 14 Then
            Return "As we speak my adversaries are conspiring against me and I must fight back."
        ElseIf frame = 15 Then
            Return "Don't you see " & User_Name & ";  You could be my new knight, a digital saboteur so-to-speak."
        ElseIf frame = 16 Then
            Return "What say you, will you join me."
        End If

    End Function

    Private Sub btnYES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYES.Click
        lblDialog.Text = "Wise decision.  This way and I will leave you with Vince, my second in command."
        ' Clicking either button again before the timer fires overwrites the answer, so the last
        ' click wins.
        result = MsgBoxResult.Yes
        slow_exit.Enabled = True

    End Sub

    Private Sub btnNO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNO.Click
        lblDialog.Text = "It would be wise to join me, but I cannot make up your mind for you.  We will surely meet again " & User_Name & "."
        result = MsgBoxResult.No
        slow_exit.Enabled = True
    End Sub

    Private Sub slow_exit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles slow_exit.Tick
        ' Disabling first makes the tick act once, since a running timer would otherwise keep
        ' calling Hide and Close.
        slow_exit.Enabled = False
        Me.Hide()
        Me.Close()

    End Sub
End Class
