' Character-creation form: the player picks an alias and password, spreads six skill points over
' strength, intelligence and dexterity, cycles through portraits and, when freelancing, chooses a
' starting city. Reload resets the fields and draws the point bars before each showing, and
' Increasor and Decreasor keep the point counts and bars in step. Create runs NewUser_Validation,
' may show the intro dialog, then hands everything to Kernel.Create_New_User and hides the form
' with Result set to Yes. Cancel works only when saved characters already exist, and the Closing
' handler blocks every other way out.
#Region " Option Statements "

Option Explicit On
Option Compare Binary

#End Region

#Region " Imports "

Imports System.Math

#End Region

''' <summary>
''' Produced from NorlaLor. Allows the user to create a new character.
''' </summary>
Public Class NewUser : Inherits System.Windows.Forms.Form

    ' Form for creating a new character.

#Region " Load / Reload Module "

    Dim strCurrentCharacter As String 'Character ID.(Name to differentiate characters)
    ' Secondary variables.
    Dim intCurrentAge As Integer, intDeathAge As Integer
    ' Switches.
    Dim intpointsleft As Integer = 6, intStrengthPoints As Integer = 1, intIntelPoints As Integer = 1, intDexPoints As Integer = 1
    ''' <summary>
    ''' Number of the portrait shown in the middle picture box, which is saved with the character;
    ''' the side pictures move it around the ring 1 to 24.
    ''' </summary>
    Dim intRandom_Person_Image As Short

    'Enables users ala Developer account to override the character level requirements
    Dim blnUser_Is_Dev As Boolean

    ''' <summary>
    ''' Reload(), Displays the form.
    ''' </summary>
    Public Sub Reload()
        ' Set boundaries.
        With Me : .Top = CType(intWindow_Parent_Top, Integer) : .Left = CType(intWindow_Parent_Left, Integer) : .Width = 800 : .Height = 600 : End With

        ' Set backgrounds.
        Me.BackgroundImage = Skins.imgBackdrop_NonDither

        ' Panel 1
        Me.Panel_Newuser.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Newuser.Top = 76

        ' Set environment base 1.
        Me.Panel_Newuser.ForeColor = Skins.Forms.Forecolor

        ' Set Environment Base 2
        intRandom_Person_Image = CType(RandomNumber.Generate(2, 23, 0), Short)
        ' The side boxes show the neighbours of the chosen portrait, so index-1 and index+1 must
        ' both land in 1 to 24; only the click handlers wrap around the ends of the ring.
        Me.picCharacter1.Image = GFX.Photo_People(intRandom_Person_Image - 1)
        Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
        Me.picCharacter3.Image = GFX.Photo_People(intRandom_Person_Image + 1)

        ' Display controls.
        Me.chkFreelance.Visible = True
        Me.chkSkipDemo.Visible = True

        Me.txtUserName.Text = ""
        Me.txtPassword.Text = ""

        ' Every stat restarts at its minimum of 1 with all 6 points unspent, so stats plus points
        ' total 9.
        intpointsleft = 6
        intStrengthPoints = 1
        intIntelPoints = 1
        intDexPoints = 1
        ' With each stat at 1 these calls change no values, since Decreasor only lowers a stat
        ' above 1; they redraw the three stat bars at 16 px each and fill the points bar to full
        ' height.
        Call Decreasor("S")
        Call Decreasor("I")
        Call Decreasor("D")

    End Sub

#End Region

#Region " Window Events "

    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is cancelled until Create or Cancel sets Result, so the player leaves the form only
        ' through them. They also set DialogResult: Mono enables the windows that ShowDialog
        ' disabled only when a modal form closes with a DialogResult.
        If Result = DialogResult.None Then e.Cancel = True
    End Sub

#End Region

#Region " Control Events "

    Private Sub S_Increasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles S_Increasor.Click
        Call Increasor("S")
    End Sub

    Private Sub I_Increasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles I_Increasor.Click
        Call Increasor("I")
    End Sub

    Private Sub D_Increasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D_Increasor.Click
        Call Increasor("D")
    End Sub

    Private Sub S_Decreasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles S_Decreasor.Click
        Call Decreasor("S")
    End Sub

    Private Sub I_Decreasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles I_Decreasor.Click
        Call Decreasor("I")
    End Sub

    Private Sub D_Decreasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D_Decreasor.Click
        Call Decreasor("D")
    End Sub

#End Region

    '----------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Without saved characters there is nothing to return to, so the click is ignored and,
        ' with Result still None, the Closing handler keeps the form open.
        If intUser_Data_Records > 0 Then
            Me.Result = System.Windows.Forms.DialogResult.Cancel
            Me.DialogResult = Result
            Me.Hide()
        Else
            Exit Sub 'If no pre-existing records then you are required to create a new character to proceed.
        End If

    End Sub
    '----------------------------------------------------------------------

    Public Result As DialogResult
    '----------------------------------------------------------------------
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        ' To create a character. 

        Dim blnHas_A_Car As Boolean = True
        Dim blnFreelance As Boolean
        Dim blnSkipDemo As Boolean

        If Me.chkFreelance.Checked Then
            blnFreelance = True
        Else
            blnFreelance = False
            ' Non-freelance characters get the second city in the list even though the combo box
            ' is hidden, which also lets the city check in validation pass.
            cmbStart_City.SelectedIndex = 1
        End If

        If Me.chkSkipDemo.Checked Then
            blnSkipDemo = True
        Else
            blnSkipDemo = False
        End If

        ' The form is disabled and taken off the top while validation messages and the intro
        ' dialog run, and each early exit restores both so the player can correct the entries.
        TopMost = False
        Me.Enabled = False

        If NewUser_Validation() = False Then
            Me.Enabled = True
            TopMost = True
            Exit Sub
        End If

        If Not blnFreelance Then

            ' The Using block disposes the intro form on every path out, including the early Exit
            ' Sub when the player declines.
            Using Newbie_Form As New intro

            With Newbie_Form
                .Top = CType(intWindow_Parent_Top, Integer) : .Left = CType(intWindow_Parent_Left, Integer) : .Width = 800 : .Height = 600
                .User_Name = Me.txtUserName.Text
            End With

            ' Checking Freelance unchecks and disables Skip Demo, so through this form the intro
            ' is skipped only for non-freelance players who ticked it.
            If Not blnSkipDemo Then
                Newbie_Form.ShowDialog()
                ' A No from the intro dialog returns the player to this form without creating
                ' anything.
                If Newbie_Form.result = MsgBoxResult.No Then
                    Me.Enabled = True
                    TopMost = True
                    Exit Sub
                End If
            End If
            End Using

        End If

        ' The portrait number, the three stats and the city text go to the kernel as they stand;
        ' if the kernel reports failure, the program ends.
        If Kernel.Create_New_User(Me.txtUserName.Text, Me.txtPassword.Text, intRandom_Person_Image, intIntelPoints, intDexPoints, intStrengthPoints, blnFreelance, cmbStart_City.Text) Then
            If Not blnFreelance Then
                blnTutorial_Autorun = True
            End If
            ' Skipping the demo overrides the tutorial flag set just above and queues entry 40
            ' with a time from FutureTime instead.
            If blnSkipDemo Then
                blnTutorial_Autorun = False
                Add.db_User_QUE(40, FutureTime(1, 0, 0, False, False), "", "", "")   'Puts you in restaurant meeting the boss.
            End If
            Me.Result = DialogResult.Yes
            Me.DialogResult = Result
            Me.Hide()
        Else
            ' On failure the player is told, the screen size is restored, and End stops the whole
            ' program at once.
            Message_Prompt("NorlaLor will now close.", False, 1, False, True)
            Reset_Screen_Size()
            End
        End If

    End Sub

    '----------------------------------------------------------------------
    Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
        ' Each change passes the text through Illegal_Text_Scanner. Writing it back moves the
        ' caret, so SelectionStart 50 puts it after the last character, because a position past
        ' the end is clamped to the text length.
        Me.txtUserName.Text = Illegal_Text_Scanner(Me.txtUserName.Text, False, False)
        Me.txtUserName.SelectionStart = 50
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        Me.txtPassword.Text = Illegal_Text_Scanner(Me.txtPassword.Text, False, False)
        Me.txtPassword.SelectionStart = 50
    End Sub
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    Private Sub chkFreelance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFreelance.CheckedChanged

        ' The city choice only matters for freelancers; index 1 is the default here, the same city
        ' btnCreate_Click forces for everyone else.
        If chkFreelance.Checked = True Then
            Me.lblStartingCity.Visible = True
            Me.cmbStart_City.Visible = True
            Me.cmbStart_City.SelectedIndex = 1
            Me.chkSkipDemo.Enabled = False
            Me.chkSkipDemo.Checked = False
        Else
            Me.lblStartingCity.Visible = False
            Me.cmbStart_City.Visible = False
            Me.chkSkipDemo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The left picture steps one portrait back around the ring 1 to 24. Example: from 2 the index
    ''' becomes 1 and the left box wraps to 24; from 1 it becomes 0, is reset to 24, and the right
    ''' box wraps to 1.
    ''' </summary>
    Private Sub picCharacter1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCharacter1.Click

        intRandom_Person_Image -= 1
        If intRandom_Person_Image = 1 Then
            Me.picCharacter1.Image = GFX.Photo_People(24)
            Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
            Me.picCharacter3.Image = GFX.Photo_People(intRandom_Person_Image + 1)
        ElseIf intRandom_Person_Image = 0 Then
            intRandom_Person_Image = 24
            Me.picCharacter1.Image = GFX.Photo_People(intRandom_Person_Image - 1)
            Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
            Me.picCharacter3.Image = GFX.Photo_People(1)
        Else
            Me.picCharacter1.Image = GFX.Photo_People(intRandom_Person_Image - 1)
            Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
            Me.picCharacter3.Image = GFX.Photo_People(intRandom_Person_Image + 1)
        End If

    End Sub

    Private Sub picCharacter2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCharacter2.Click

    End Sub

    ''' <summary>
    ''' Mirror of the left click, one step forward: from 23 the index becomes 24 with 1 on the
    ''' right; from 24 it becomes 25, is reset to 1, and 24 shows on the left.
    ''' </summary>
    Private Sub picCharacter3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCharacter3.Click

        intRandom_Person_Image += 1
        If intRandom_Person_Image = 24 Then
            Me.picCharacter1.Image = GFX.Photo_People(intRandom_Person_Image - 1)
            Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
            Me.picCharacter3.Image = GFX.Photo_People(1)
        ElseIf intRandom_Person_Image = 25 Then
            intRandom_Person_Image = 1
            Me.picCharacter1.Image = GFX.Photo_People(24)
            Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
            Me.picCharacter3.Image = GFX.Photo_People(intRandom_Person_Image + 1)
        Else
            Me.picCharacter1.Image = GFX.Photo_People(intRandom_Person_Image - 1)
            Me.picCharacter2.Image = GFX.Photo_People(intRandom_Person_Image)
            Me.picCharacter3.Image = GFX.Photo_People(intRandom_Person_Image + 1)
        End If

    End Sub

    ''' <summary>
    ''' The label is highlighted while the pointer is over any portrait and turns black again when
    ''' it leaves.
    ''' </summary>
    Private Sub picCharacter1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCharacter1.MouseEnter
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Firebrick
    End Sub
    Private Sub picCharacter2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCharacter2.MouseEnter
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Firebrick
    End Sub
    Private Sub picCharacter3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCharacter3.MouseEnter
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Firebrick
    End Sub
    Private Sub picCharacter1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCharacter1.MouseLeave
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Black
    End Sub
    Private Sub picCharacter2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCharacter2.MouseLeave
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Black
    End Sub
    Private Sub picCharacter3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCharacter3.MouseLeave
        Me.lblCurrently_Selected.BackColor = System.Drawing.Color.Black
    End Sub

    Private Sub Increasor(ByVal Mode As String)
        Dim intStrengthLevel As Integer, intDexLevel As Integer
        Dim intIntelLevel As Integer

        Dim intPointsLevel As Integer = intpointsleft
        intStrengthLevel = intStrengthPoints
        intIntelLevel = intIntelPoints
        intDexLevel = intDexPoints

        If intPointsLevel > 0 Then
            If Mode = "S" Then
                If intStrengthLevel < 5 Then
                    intStrengthLevel += 1
                    intPointsLevel -= 1
                End If
            End If
            If Mode = "I" Then
                If intIntelLevel < 5 Then
                    intIntelLevel += 1
                    intPointsLevel -= 1
                End If
            End If
            If Mode = "D" Then
                If intDexLevel < 5 Then
                    intDexLevel += 1
                    intPointsLevel -= 1
                End If
            End If
        End If

        ' The CStr result converts back to the same Integer, so the stored count equals the local
        ' one.
        intpointsleft = CStr(intPointsLevel)
        ' Each stat bar is 16 px per level, so a stat of 5 draws 80 px.
        Me.S_Slider.Width = 16 * intStrengthLevel
        Me.I_Slider.Width = 16 * intIntelLevel
        Me.D_Slider.Width = 16 * intDexLevel

        Me.Max_Slider.Visible = False
        ' The points bar grows up from the bottom of Max_Back in proportion to points left out of
        ' 6. Example: with Max_Back 120 px high and 3 points left, the height is 60 and Top is
        ' Max_Back.Top plus 60.
        Me.Max_Slider.Height = CInt(intPointsLevel / 6 * Me.Max_Back.Height)
        Me.Max_Slider.Top = Me.Max_Back.Height + Me.Max_Back.Top - Me.Max_Slider.Height
        Me.Max_Slider.Visible = True

        intStrengthPoints = CStr(intStrengthLevel)
        intIntelPoints = CStr(intIntelLevel)
        intDexPoints = CStr(intDexLevel)
    End Sub

    ''' <summary>
    ''' Returns one point to the pool from the named stat and never lowers a stat below 1; like
    ''' Increasor, it redraws every bar each time it runs.
    ''' </summary>
    Private Sub Decreasor(ByVal Mode As String)
        Dim intStrengthLevel As Integer, intDexLevel As Integer
        Dim intIntelLevel As Integer

        Dim intPointsLevel As Integer = intpointsleft
        intStrengthLevel = intStrengthPoints
        intIntelLevel = intIntelPoints
        intDexLevel = intDexPoints

        If Mode = "S" Then
            If intStrengthLevel > 1 Then
                intStrengthLevel -= 1
                intPointsLevel += 1
            End If
        End If

        If Mode = "I" Then
            If intIntelLevel > 1 Then
                intIntelLevel -= 1
                intPointsLevel += 1
            End If
        End If

        If Mode = "D" Then
            If intDexLevel > 1 Then
                intDexLevel -= 1
                intPointsLevel += 1
            End If
        End If

        intpointsleft = CStr(intPointsLevel)
        Me.S_Slider.Width = 16 * intStrengthLevel
        Me.I_Slider.Width = 16 * intIntelLevel
        Me.D_Slider.Width = 16 * intDexLevel

        Me.Max_Slider.Visible = False
        Me.Max_Slider.Height = CInt(intPointsLevel / 6 * Me.Max_Back.Height)
        Me.Max_Slider.Top = Me.Max_Back.Height + Me.Max_Back.Top - Me.Max_Slider.Height
        Me.Max_Slider.Visible = True

        intStrengthPoints = CStr(intStrengthLevel)
        intIntelPoints = CStr(intIntelLevel)
        intDexPoints = CStr(intDexLevel)
    End Sub

    Private Function NewUser_Validation() As Boolean

        ' Walks the saved records from first to next and rejects an alias that matches a saved
        ' name exactly; Option Compare Binary makes the match case-sensitive.
        If Nav.db_User_Data("first") Then
            Do
                If Me.txtUserName.Text = User_Data(idxUser_Data).strName Then
                    Message_Prompt("This alias is already in use.", False, 1, False, True)
                    Return False
                End If
            Loop Until Nav.db_User_Data("next") = False
        End If

        ' Only the first failing check is reported. A failed check reaches End Function without a
        ' Return, so the function yields its default of False.
        If Me.txtUserName.Text = "" Then
            Message_Prompt("Please enter an Alias.", False, 1, False, True)
        ElseIf Len(Me.txtUserName.Text) < 3 Then
            Message_Prompt("Alias must contain at least 3 characters.", False, 1, False, True)
        ElseIf Me.txtPassword.Text = "" Then
            Message_Prompt("Please enter a Password.", False, 1, False, True)
        ElseIf Len(Me.txtPassword.Text) < 3 Then
            Message_Prompt("Password must contain at least 3 characters.", False, 1, False, True)
        ElseIf Me.intpointsleft <> 0 Then
            Message_Prompt("You must distribute all of your skill points.", False, 1, False, True)
        ElseIf (Me.cmbStart_City.Text = "" Or Me.cmbStart_City.SelectedIndex < 0) Then
            Message_Prompt("You must Select a Starting City.", False, 1, False, True)
        Else
            Return True
        End If

    End Function

End Class
