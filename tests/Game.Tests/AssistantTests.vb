' Drives the assistant window through its Ask and Browse searches and its tutorial, with every
' test running its steps inside Game.Run on the shared fixture. Each test opens the assistant with
' F1 from the desktop through Open_Assistant, and each ends by asserting the assistant is closed,
' so the next test can open it again with the same key. Tutorial commands are reached by
' reflection on a non-public method. Global switches the commands change are put back before the
' test ends: the window controls are enabled again and the LAN flag is restored.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' Tests in the same xUnit collection share one GameFixture instance and run one after another,
''' never in parallel, so game state left by one test is what the next one sees.
''' </summary>
<Collection("Game")>
Public Class AssistantTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>
    ''' F1 on the desktop toggles the assistant, as the Browse test shows, so this only opens it
    ''' when it is closed beforehand; otherwise the press would close it and Open_Form would return
    ''' Nothing.
    ''' </summary>
    Private Function Open_Assistant() As assistant
        Press(Game.Open_Form(Of mypc_desktop)(), Keys.F1)
        Return Game.Open_Form(Of assistant)()
    End Function

    <Fact>
    Public Sub Ask_Finds_The_Help_Topics_Whose_Words_Match_And_An_Empty_Question_Finds_Nothing()
        Game.Run(Sub()
                     Dim frmAssistant As assistant = Open_Assistant()
                     ' Search shows the Ask button, and the question is typed into the results
                     ' control's text rather than into a separate box.
                     Click(frmAssistant.btnSearch)
                     Assert.True(frmAssistant.btnAsk.Visible)
                     ' The question uses the first word of the first help topic. For a topic
                     ' "Alpha Beta" the question becomes "What is Alpha?", and that topic's
                     ' assistant line must be among the matches.
                     Dim strWord As String = Data_Help(0).strTopic.Split(" "c)(0)
                     frmAssistant.results.Text = "What is " & strWord & "?"
                     Click(frmAssistant.btnAsk)
                     Assert.Contains(Data_Help(0).strAssistant_Dialog, frmAssistant.results.Items.Cast(Of String))
                     ' Choosing a match shows its help text, compared after the same
                     ' Multiline_Converter conversion with both flags False.
                     frmAssistant.results.SelectedIndex = frmAssistant.results.Items.IndexOf(Data_Help(0).strAssistant_Dialog)
                     Assert.Equal(Multiline_Converter(Data_Help(0).strHelp_Data, False, False), frmAssistant.txtHelp.Text)

                     ' Questions with no usable word must match nothing: an empty one, the
                     ' placeholder prompt, and one made only of blanks and punctuation.
                     For Each strQuestion As String In {"", "Type your question here.", " ?! "}
                         frmAssistant.results.Text = strQuestion
                         Click(frmAssistant.btnAsk)
                         Assert.Empty(frmAssistant.results.Items)
                     Next
                     Click(frmAssistant.btnClose)
                     Assert.Null(Game.Open_Form(Of assistant)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Browse_Lists_Every_Topic_And_Shows_The_Chosen_One()
        Game.Run(Sub()
                     Dim frmAssistant As assistant = Open_Assistant()
                     Click(frmAssistant.btnBrowse)
                     ' Browse lists one item per help record, so the count equals
                     ' intData_Help_Records.
                     Assert.Equal(intData_Help_Records, frmAssistant.results.Items.Count)
                     ' Items begin with the topic and carry more text after it. Matching on the
                     ' topic plus a space keeps a topic such as "Mail" from picking "Mailbox".
                     Dim idxItem As Integer = frmAssistant.results.Items.Cast(Of String).ToList().FindIndex(Function(s) s.StartsWith(Data_Help(1).strTopic & " "))
                     frmAssistant.results.SelectedIndex = idxItem
                     Assert.Equal(Multiline_Converter(Data_Help(1).strHelp_Data, False, False), frmAssistant.txtHelp.Text)
                     ' A second F1 closes the open assistant.
                     Press(Game.Open_Form(Of mypc_desktop)(), Keys.F1)
                     Assert.Null(Game.Open_Form(Of assistant)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Tutorial_Commands_Open_And_Close_What_They_Name()
        Game.Run(Sub()
                     Dim frmAssistant As assistant = Open_Assistant()
                     ' Tutor_Event_IS_Command is a non-public instance method, called by
                     ' reflection with one event string. The test expects True for a recognised
                     ' command and False for a plain dialog line.
                     Dim Command As Func(Of String, Boolean) = Function(strEvent) CBool(GetType(assistant).GetMethod("Tutor_Event_IS_Command", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmAssistant, {strEvent}))
                     Dim Programs As New Dictionary(Of String, Type) From {
                         {"EXPLORER", GetType(File_System)}, {"TERMINAL", GetType(terminal)}, {"E-MAIL", GetType(email)}, {"PCQ", GetType(PCQ)},
                         {"FINANCE", GetType(Finance)}, {"JUKEBOX", GetType(Jukebox)}, {"NOTES", GetType(notes)}}
                     For Each Program In Programs
                         ' A program counts as shown only while a form of its type is open and
                         ' visible, so a hidden form counts as closed.
                         Dim Shown As Func(Of Boolean) = Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType() Is Program.Value AndAlso f.Visible)
                         Assert.True(Command("LAUNCH " & Program.Key))
                         ' A launch passes through a loading step before its window appears, so
                         ' the test waits for it. The close takes effect at once and is checked a
                         ' single time.
                         Assert.True(Wait_For(Game, Shown), "LAUNCH " & Program.Key)
                         Assert.True(Command("CLOSE " & Program.Key))
                         Assert.False(Shown(), "CLOSE " & Program.Key)
                     Next
                     ' The taskbar stays visible after all the launches and closes.
                     Assert.True(frmMYPC_Taskbar.Visible)

                     ' DISABLE clears the close-button flag and disables the desktop's terminal
                     ' icon; ENABLE must follow so later steps and tests get working controls.
                     Assert.True(Command("DISABLE WINDOW CONTROLS"))
                     Assert.False(blnGSI_Button_Close_Enabled)
                     Assert.False(Game.Open_Form(Of mypc_desktop)().picDesktop_Terminal.Enabled)
                     Assert.True(Command("ENABLE WINDOW CONTROLS"))
                     Assert.True(blnGSI_Button_Close_Enabled)
                     Assert.True(Game.Open_Form(Of mypc_desktop)().picDesktop_Terminal.Enabled)

                     ' The text after the plus is the payload. TYPE_COMMAND leaves it in the
                     ' terminal's command box, and COMMAND leaves it in the terminal's output.
                     Assert.True(Command("*TYPE_COMMAND+help"))
                     ' The terminal form is held in a private shared field of Form_Operator, read
                     ' here by reflection.
                     Dim frmTerminal As terminal = GetType(Form_Operator).GetField("frmTerminal", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
                     Assert.Equal("help", frmTerminal.txtCommand.Text)
                     Assert.True(Command("*COMMAND+help:"))
                     Assert.Contains("help:", frmTerminal.Terminal_IO.Text)

                     ' The LAN flag is saved so it can be restored once CONNECT TO LAN has set it.
                     Dim blnConnected As Boolean = blnConnected_To_Lan
                     Assert.True(Command("CONNECT TO LAN"))
                     Assert.True(blnConnected_To_Lan)
                     blnConnected_To_Lan = blnConnected

                     ' A line of tutorial speech is not a command.
                     Assert.False(Command("Hey, Have a seat my friend."))
                     Assert.True(Command("END TUTOR"))
                     Assert.Null(Game.Open_Form(Of assistant)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub The_Tutorial_Plays_Its_Steps_And_Closing_The_Assistant_Ends_It()
        Game.Run(Sub()
                     Dim frmAssistant As assistant = Open_Assistant()
                     ' Clicking the picture starts the tutorial, and the Positioning timer runs
                     ' while it plays.
                     Click(frmAssistant.Pic)
                     Assert.True(frmAssistant.Positioning.Enabled)
                     ' The first step locks the window controls, the next one speaks.
                     Assert.True(Wait_For(Game, Function() Not blnGSI_Button_Close_Enabled))
                     Assert.True(Wait_For(Game, Function() frmAssistant.lblDialog.Text = "Hey, Have a seat my friend." AndAlso frmAssistant.Visible))
                     ' Closing during the tutorial must stop its timer, undo the first step's lock
                     ' on the window controls and leave the taskbar clock running.
                     frmAssistant.Close()
                     Assert.False(frmAssistant.Positioning.Enabled)
                     Assert.True(blnGSI_Button_Close_Enabled)
                     Assert.True(Game.Open_Form(Of mypc_desktop)().picDesktop_Terminal.Enabled)
                     Assert.Null(Game.Open_Form(Of assistant)())
                     Assert.True(frmMYPC_Taskbar.Clock.Enabled)
                 End Sub)
    End Sub

End Class
