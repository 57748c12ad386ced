' Checks the taskbar form frmMYPC_Taskbar: its game-clock timer, the speed and pause buttons that
' change the timer's interval, and the window buttons that programs opened from the desktop are
' minimised onto. The tests press controls with Click, let messages run with Game.Pump and wait on
' conditions with Wait_For, all inside Game.Run.
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class TaskbarTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    <Fact>
    Public Sub Clock_Advances_Game_Time_And_Shows_It()
        Game.Run(Sub()
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                     ' The clock text before waiting; Wait_For reports whether the game time moved
                     ' on while messages were pumped.
                     Dim strBefore As String = LocalTime("TD")
                     Assert.True(Wait_For(Game, Function() LocalTime("TD") <> strBefore))
                     ' A short pump before comparing gives the taskbar label time to show the new
                     ' time.
                     Game.Pump(50)
                     Assert.Equal(LocalTime("TD"), frmMYPC_Taskbar.PC_Clock.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Speed_Buttons_Step_Between_1x_And_16x_And_Pause_Stops_The_Clock()
        Game.Run(Sub()
                     With frmMYPC_Taskbar
                         ' Starting from 1x, each speed-up halves the interval from 1000 ms, but
                         ' 16x sets 50 rather than 62; the repeated 16x shows that a fifth click
                         ' stays at the top speed.
                         For Each Speed In {Tuple.Create("2x", 500), Tuple.Create("4x", 250), Tuple.Create("8x", 125), Tuple.Create("16x", 50), Tuple.Create("16x", 50)}
                             Click(.btnSpeedup)
                             Assert.Equal(Speed.Item1, .btnPause.Text)
                             Assert.Equal(Speed.Item2, .Clock.Interval)
                         Next
                         ' Back down the same steps to 1x at 1000 ms, where one more click changes
                         ' nothing.
                         For Each Speed In {Tuple.Create("8x", 125), Tuple.Create("4x", 250), Tuple.Create("2x", 500), Tuple.Create("1x", 1000), Tuple.Create("1x", 1000)}
                             Click(.btnSlowDown)
                             Assert.Equal(Speed.Item1, .btnPause.Text)
                             Assert.Equal(Speed.Item2, .Clock.Interval)
                         Next
                         ' Pausing stops the timer and disables speed-up; 1300 ms is longer than
                         ' the slowest 1000 ms tick, so a running clock would have moved the time.
                         Click(.btnPause)
                         Assert.False(.Clock.Enabled)
                         Assert.False(.btnSpeedup.Enabled)
                         Dim strPaused As String = LocalTime("TD")
                         Game.Pump(1300)
                         Assert.Equal(strPaused, LocalTime("TD"))
                         ' Pressing pause again restarts the timer and re-enables slow-down.
                         Click(.btnPause)
                         Assert.True(.Clock.Enabled)
                         Assert.True(.btnSlowDown.Enabled)
                     End With
                 End Sub)
    End Sub

    <Fact>
    Public Sub Opening_Programs_Minimises_The_Others_Onto_The_Taskbar_In_Order()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Game.Open_Form(Of mypc_desktop)()
                     ' Six programs are opened in turn, each pump letting one show before the next
                     ' click.
                     For Each picIcon As PictureBox In {frmDesktop.picDesktop_Explorer, frmDesktop.picDesktop_Terminal, frmDesktop.picDesktop_Email,
                                                        frmDesktop.picDesktop_Finance, frmDesktop.picDesktop_PCQ, frmDesktop.picDesktop_Notes}
                         Click(picIcon)
                         Game.Pump(100)
                     Next
                     ' Notes opens last and is waited for; the five programs before it sit on the
                     ' taskbar in opening order, with Notes in front and the sixth button hidden.
                     Assert.True(Wait_For(Game, Function() Game.Open_Form(Of notes)() IsNot Nothing))
                     With frmMYPC_Taskbar
                         Assert.Equal({"Explorer", "Terminal", "Email", "Finance Stats", "PCQ"},
                                      { .btnWindow1.Text, .btnWindow2.Text, .btnWindow3.Text, .btnWindow4.Text, .btnWindow5.Text})
                         Assert.False(.btnWindow6.Visible)
                         ' The pin raises the taskbar to 50 pixels; restoring PCQ from the fifth
                         ' button brings it back to 24 and minimises Notes into that slot.
                         Click(.PIN)
                         Assert.Equal(50, .Height)
                         Click(.btnWindow5)
                         Assert.NotNull(Game.Open_Form(Of PCQ)())
                         Assert.Null(Game.Open_Form(Of notes)())
                         Assert.Equal(24, .Height)
                         Assert.Equal("Notes", .btnWindow5.Text)
                         ' Close every program: the front one, then each restored from the taskbar.
                         Click(frmDesktop.btnClose)
                         ' Each pass restores the program on the first button and closes it, until
                         ' no window buttons are left.
                         Do While .btnWindow1.Visible
                             Click(.btnWindow1)
                             Click(frmDesktop.btnClose)
                         Loop
                     End With
                     ' With everything closed, the desktop is first in strOpen_Windows, no program
                     ' form is visible and the clock still runs.
                     Assert.Equal("MYPC_Desktop", strOpen_Windows(0))
                     Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso (TypeOf f Is notes OrElse TypeOf f Is PCQ OrElse TypeOf f Is File_System)))
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                 End Sub)
    End Sub

End Class
