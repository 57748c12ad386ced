Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Threading
Public Class mypc_taskbar
    Inherits Form

#Region "User Functionality"

    Public Sub Reload_Window()
        '##########################################################
        'Assign the default commands.
        '##########################################################

        'Update Time.
        PC_Clock.Text = LocalTime("TD")

        'Refresh the clock image box.
        picClock.Refresh()

        'Apply Skin.
        Apply_Skin()
    End Sub

    ''' <summary>
    ''' Every close request is cancelled, so closing this form by key or by a Close call from code
    ''' does nothing.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '##########################################################
        'This command overwrites the ALT+F4 key press.
        '##########################################################

        'Cancel form closure.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' The return value is never set, so it is False and the key still goes on to normal handling
    ''' after HotKeys sees it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '##########################################################
        'This procedure is used to capture hotkeys.
        '##########################################################

        'Run the hotkey watchdog.
        HotKeys(keyData)
    End Function

    Private Sub btnSlowDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSlowDown.Click
        '##########################################################
        'This procedure is used to slow down the clocks timer.
        '##########################################################

        'Slow it down.
        Slow_Clock()
    End Sub

    Private Sub btnSpeedup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeedup.Click
        '##########################################################
        'This procedure is used to speed up the clocks timer.
        '##########################################################

        'Speed Up Clock.
        Speedup_Clock()
    End Sub

    Private Sub btnPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPause.Click
        '##########################################################
        'This procedure is used to pause and restore the timer.
        '##########################################################

        If Clock.Enabled = False Then
            'Normal the clock then start the interval.
            Call PauseGame(False)
        Else
            Call PauseGame(True)
        End If
    End Sub

#End Region

#Region "Clock"

    ''' <summary>
    ''' Time_Advance is called once per tick, so the speed buttons change how often game time moves,
    ''' not how far it moves per call.
    ''' </summary>
    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clock.Tick
        '##########################################################
        'This procedure is used for the clock tick.
        'Calls automatic subroutines always running like Smart Mail.
        'This procedure runs calculations.
        '##########################################################

        'Advance time.
        Time_Advance()

        'Set Text.
        PC_Clock.Text = LocalTime("TD")
    End Sub

    Private Sub PicClock_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picClock.Paint
        '##########################################################
        'This funtion draw's the clock for the corner with the day/night cycle.
        '##########################################################

        'Create the brushes used for shading the clock's images.
        Dim blueDay As New SolidBrush(Color.Navy)
        Dim grayNight As New SolidBrush(Color.FromArgb(64, 0, 0))
        Dim blueHour As New SolidBrush(Color.DodgerBlue)
        Dim yellowHour As New SolidBrush(Color.Yellow)
        ' The dial spans 12 hours, so each hour is 30 degrees. GDI+ measures angles clockwise from
        ' 3 o'clock, and the minus 90 moves hour 0 up to 12 o'clock. Example: hour 3 gives 3 / 12
        ' * 360 - 90 = 0, and hour 15 gives 360, so afternoon hours land on the same spot as
        ' morning ones.
        Dim angle As Short = GD.User_Data(GD.idxUser_Data).intTimeHour / 12 * 360 - 90

        'Horrible code but works
        Dim pictureBox As Rectangle
        pictureBox.Width = Me.picClock.Width
        pictureBox.Height = Me.picClock.Height
        ' Shrink the longer side so the ellipse is drawn as a circle.
        If pictureBox.Width < pictureBox.Height Then pictureBox.Height = pictureBox.Width Else pictureBox.Width = pictureBox.Height
        ' Centre the square in the box. The division gives a Double that is rounded into the
        ' Integer, and with the 16 by 16 box both offsets are 0.
        pictureBox.X = (picClock.Width - pictureBox.Width) / 2
        pictureBox.Y = (picClock.Height - pictureBox.Height) / 2

        'If it's day.
        If TimeofDay() = "day" Then
            ' Any value other than "day" from TimeofDay draws the night colours.
            e.Graphics.FillEllipse(blueDay, pictureBox)
            ' The 30 degree wedge is exactly one hour on the 12 hour dial, swept clockwise from
            ' the hour's angle.
            e.Graphics.FillPie(blueHour, pictureBox, angle, 30)
        Else
            e.Graphics.FillEllipse(grayNight, pictureBox)
            e.Graphics.FillPie(yellowHour, pictureBox, angle, 30)
        End If

        'Release the brushes' system resources.
        blueDay.Dispose()
        grayNight.Dispose()
        blueHour.Dispose()
        yellowHour.Dispose()
    End Sub

    Public Sub Slow_Clock()
        '##########################################################
        'This procedure is used to slow down the clocks timer.
        '##########################################################

        'If the clock was running at 16x speed.
        If btnPause.Text = "16x" Then
            btnPause.Text = "8x"
            ' For 2x to 8x the interval is 1000 ms divided by the speed, e.g. 8x gives 125 ms.
            Clock.Interval = 125

            'If the clock was running at 8x speed.
        ElseIf btnPause.Text = "8x" Then
            btnPause.Text = "4x"
            Clock.Interval = 250

            'If the clock was running at 4x speed.
        ElseIf btnPause.Text = "4x" Then
            btnPause.Text = "2x"
            Clock.Interval = 500

            'If the clock was running at 2x speed.
        ElseIf btnPause.Text = "2x" Then
            btnPause.Text = "1x"
            Clock.Interval = 1000
        End If
    End Sub

    Public Sub Speedup_Clock()
        '##########################################################
        'This procedure is used to speed up the clocks timer.
        '##########################################################

        'If the clock was running at 1x speed.
        If btnPause.Text = "1x" Then
            btnPause.Text = "2x"
            Clock.Interval = 500

            'If the clock was running at 2x speed.
        ElseIf btnPause.Text = "2x" Then
            btnPause.Text = "4x"
            Clock.Interval = 250

            'If the clock was running at 4x speed.
        ElseIf btnPause.Text = "4x" Then
            btnPause.Text = "8x"
            Clock.Interval = 125

            'If the clock was running at 8x speed.
        ElseIf btnPause.Text = "8x" Then
            btnPause.Text = "16x"
            ' 50 ms is 20 ticks a second.
            Clock.Interval = 50
        End If
    End Sub

    Public Sub Normal_Clock()
        '##########################################################
        'This procedure is used to reset the clock timer.
        '##########################################################

        'Reset Clock Values.
        Clock.Interval = 1000
        ' Interval and caption are set together because the speed buttons read the caption to
        ' decide the next step.
        btnPause.Text = "1x"
    End Sub

#End Region

#Region "Secondary Controls"

    ''' <summary>
    ''' 24 is the one-row height and any other height counts as expanded. At 50 the second row of
    ''' window buttons (5 to 8, at Y = 24) becomes visible.
    ''' </summary>
    Private Sub PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIN.Click
        '##########################################################
        'This procedure pulls the window down.
        '##########################################################

        'If the taskbar is gone.
        If Me.Height = 24 Then
            'Show the taskbar.
            Me.Height = 50
            ' The bottom edge stays at intWindow_Parent_Top + 600 - 16 whatever the height.
            ' Example: with intWindow_Parent_Top = 100, height 50 gives Top 634 and height 24
            ' gives Top 660, both ending at 684.
            Me.Top = ((intWindow_Parent_Top + 600) - 50) - 16

            'If the taskbar is present.
        Else
            Me.Height = 24
            Me.Top = ((intWindow_Parent_Top + 600) - 24) - 16
        End If
    End Sub

    ''' <summary>
    ''' The lock runs when the pointer enters the form, the speed buttons or PIN. btnPause and the
    ''' window buttons do not trigger it.
    ''' </summary>
    Private Sub mypc_taskbar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        '##########################################################
        'Run the window assitant.
        '##########################################################

        'Run the lock control protocol.
        Lock_Controls()
    End Sub

    Private Sub btnSpeedup_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeedup.MouseEnter
        '##########################################################
        'Run the window assitant.
        '##########################################################

        'Run the lock control protocol.
        Lock_Controls()
    End Sub

    Private Sub btnSlowDown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSlowDown.MouseEnter
        '##########################################################
        'Run the window assitant.
        '##########################################################

        'Run the lock control protocol.
        Lock_Controls()
    End Sub

    Private Sub PIN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIN.MouseEnter
        '##########################################################
        'Run the window assitant.
        '##########################################################

        'Run the lock control protocol.
        Lock_Controls()
    End Sub

#End Region

#Region "Taskbar Window Management"

    ''' <summary>
    ''' index is 1 to 8, matching the button slots. Names must match the listed strings exactly, and
    ''' an unknown name only shows an error.
    ''' </summary>
    Private Sub Maximize_Window(ByVal index As Integer)
        '##########################################################
        'This procedure is used to launch the associated form.
        '##########################################################

        If strMinimized_Windows(index) = "PCQ" Then
            'Maximize Form
            Minimize_PCQ(False)

        ElseIf strMinimized_Windows(index) = "Email" Then
            'Maximize Form
            Minimize_Email(False)

        ElseIf strMinimized_Windows(index) = "Terminal" Then
            'Maximize Form
            Minimize_Terminal(False)

        ElseIf strMinimized_Windows(index) = "Explorer" Then
            'Maximize Form
            Minimize_File_System(False)

        ElseIf strMinimized_Windows(index) = "Finance Stats" Then
            'Maximize Form
            Minimize_Finance(False)

        ElseIf strMinimized_Windows(index) = "Jukebox" Then
            'Maximize Form
            Minimize_Jukebox(False)

        ElseIf strMinimized_Windows(index) = "Notes" Then
            'Maximize Form
            Minimize_Notes(False)
        Else
            Message_Prompt("Error Locateing Window to Maximize.", False, 1, False, True)
        End If

        'Move the taskbar up so I can click on the close box.
        Me.Height = 24
        ' This runs even when no window was found, so the bar always ends collapsed to one row.
        Me.Top = ((intWindow_Parent_Top + 600) - 24) - 16
    End Sub

    Public Sub Download_Taskbar()
        '##########################################################
        'This procedure copies globals to buttons.
        '##########################################################

        'Copy data taskbar data into local buttons.
        btnWindow1.Text = strMinimized_Windows(1)
        ' Slots 1 to 8 map to buttons 1 to 8. Slots 1 to 4 are the top row, and 5 to 8 only show
        ' when the bar is expanded.
        btnWindow2.Text = strMinimized_Windows(2)
        btnWindow3.Text = strMinimized_Windows(3)
        btnWindow4.Text = strMinimized_Windows(4)
        btnWindow5.Text = strMinimized_Windows(5)
        btnWindow6.Text = strMinimized_Windows(6)
        btnWindow7.Text = strMinimized_Windows(7)
        btnWindow8.Text = strMinimized_Windows(8)

        'Hide the buttons that are not used.
        If btnWindow1.Text <> "" Then btnWindow1.Visible = True Else btnWindow1.Visible = False
        ' An empty slot hides its button, so a gap in the list leaves a gap on the bar.
        If btnWindow2.Text <> "" Then btnWindow2.Visible = True Else btnWindow2.Visible = False
        If btnWindow3.Text <> "" Then btnWindow3.Visible = True Else btnWindow3.Visible = False
        If btnWindow4.Text <> "" Then btnWindow4.Visible = True Else btnWindow4.Visible = False
        If btnWindow5.Text <> "" Then btnWindow5.Visible = True Else btnWindow5.Visible = False
        If btnWindow6.Text <> "" Then btnWindow6.Visible = True Else btnWindow6.Visible = False
        If btnWindow7.Text <> "" Then btnWindow7.Visible = True Else btnWindow7.Visible = False
        If btnWindow8.Text <> "" Then btnWindow8.Visible = True Else btnWindow8.Visible = False
    End Sub

    Private Sub btnWindow1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow1.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow1.Visible = False
        ' Only the button is hidden; the slot in strMinimized_Windows is not cleared here, so a
        ' later Download_Taskbar shows it again if the slot still holds the name.
        Maximize_Window(1)
    End Sub

    Private Sub btnWindow2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow2.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow2.Visible = False
        Maximize_Window(2)
    End Sub

    Private Sub btnWindow3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow3.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow3.Visible = False
        Maximize_Window(3)
    End Sub

    Private Sub btnWindow4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow4.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow4.Visible = False
        Maximize_Window(4)
    End Sub

    Private Sub btnWindow5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow5.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow5.Visible = False
        Maximize_Window(5)
    End Sub

    Private Sub btnWindow6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow6.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow6.Visible = False
        Maximize_Window(6)
    End Sub

    Private Sub btnWindow7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow7.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow7.Visible = False
        Maximize_Window(7)
    End Sub

    Private Sub btnWindow8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow8.Click
        '##########################################################
        'This procedure is used to activate Forms from the Linux Bar.
        '##########################################################

        'Mini boot lock to prevent the user from clicking on the taskbar during the boot process.
        If blnGSI_Taskbar_Enabled = False Then Return

        'Hide the button and restore the window.
        btnWindow8.Visible = False
        Maximize_Window(8)
    End Sub

#End Region

#Region "Mouse Enter Functions"

    ''' <summary>
    ''' This only locks. Nothing in this class sets these controls or blnGSI_Taskbar_Enabled back to
    ''' True. The window buttons are not disabled here; they check blnGSI_Taskbar_Enabled on click
    ''' instead.
    ''' </summary>
    Private Sub Lock_Controls()
        '##########################################################
        'This procedure runs locks in the controls one at a time.
        'I placed this control in the mouse_enter so it acts like a desktop reaction.
        '##########################################################

        If blnWindow_Assistant_ACTIVE = True Then
            'Disable Controls.
            btnPause.Enabled = False
            btnSlowDown.Enabled = False
            btnSpeedup.Enabled = False
            PIN.Enabled = False

            'Lock out the rest of the controls via the run away script using this variable..
            blnGSI_Taskbar_Enabled = False
        End If
    End Sub

#End Region

#Region "Skin the component"

    Public Sub Apply_Skin()
        '##########################################################
        'This procedure is used to change the look of the form.
        '##########################################################

        With GD.Skins
            'Color Background.
            Me.BackColor = GD.Skins.Forms.Backcolor
            Me.ForeColor = GD.Skins.Forms.Forecolor

            'Draw tiles.
            picClock.BackColor = GD.Skins.Forms.Backcolor

            'Skin Labels.
            .Apply(PC_Clock, 3)

            'Skin Buttons.
            .Apply(PIN, 8)
            .Apply(btnPause, 8)
            .Apply(btnSlowDown, 8)
            .Apply(btnSpeedup, 8)
            .Apply(btnWindow1, 7)
            .Apply(btnWindow2, 7)
            .Apply(btnWindow3, 7)
            .Apply(btnWindow4, 7)
            .Apply(btnWindow5, 7)
            .Apply(btnWindow6, 7)
            .Apply(btnWindow7, 7)
            .Apply(btnWindow8, 7)
        End With

        'Refresh the form.
        Me.Refresh()
    End Sub

#End Region

End Class
