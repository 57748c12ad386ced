Imports System.Reflection
Imports System.Threading
Imports NorlaLor
Imports Xunit

''' <summary>
''' Starts the game behind its start-up checks: it prepares what loader.Load_Game prepares after
''' its integrity check (the images, the playlist, the data files through the game's own readers)
''' and goes on from Form_Operator.Splash_First_Launch. Everything runs on one UI thread. A modal
''' window is handled as a test queued with When_Shown; a prompt left over is answered with the
''' answers a test queues (Yes, or OK, otherwise).
''' </summary>
Public Class GameFixture
    Implements IDisposable

    Private Invoker As Form
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly Handlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Public ReadOnly Prompts As New List(Of String)

    Public Sub New()
        Dim Ready As New ManualResetEvent(False)
        Dim UI_Thread As New Thread(Sub()
                                        Invoker = New Form With {.ShowInTaskbar = False}
                                        Dim hWnd As IntPtr = Invoker.Handle
                                        Dim Answerer As New Windows.Forms.Timer With {.Interval = 40, .Enabled = True}
                                        AddHandler Answerer.Tick, AddressOf Answer_Modal_Window
                                        Ready.Set()
                                        Application.Run()
                                    End Sub)
        UI_Thread.SetApartmentState(ApartmentState.STA)
        UI_Thread.IsBackground = True
        UI_Thread.Start()
        Ready.WaitOne()
        Run(AddressOf Start_Game)
    End Sub

    ''' <summary>
    ''' Runs Action on the game's UI thread and waits for it; fails when it throws, when what the
    ''' player does in a modal window throws, or when it has not ended within two minutes.
    ''' </summary>
    Public Sub Run(ByVal Action As Action)
        Dim Failure As Exception = Nothing
        Dim Done As IAsyncResult = Invoker.BeginInvoke(New MethodInvoker(Sub()
                                                                             Try
                                                                                 Action()
                                                                             Catch ex As Exception
                                                                                 Failure = ex
                                                                             End Try
                                                                         End Sub))
        Dim Until As Date = Now.AddMinutes(2)
        Do Until Done.AsyncWaitHandle.WaitOne(100)
            If Modal_Failure IsNot Nothing Then Failure = Modal_Failure : Exit Do
            If Now > Until Then Failure = New TimeoutException("The game did not finish within two minutes") : Exit Do
        Loop
        Modal_Failure = Nothing
        If Failure IsNot Nothing Then Throw New TargetInvocationException(Failure)
    End Sub

    ''' <summary>Lets the game's timers and events run for a while (call on the UI thread).</summary>
    Public Sub Pump(ByVal intMilliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(intMilliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Now < Until
    End Sub

    ''' <summary>Queues the answer to the next prompt.</summary>
    Public Sub Answer(ByVal Result As DialogResult)
        Answers.Enqueue(Result)
    End Sub

    ''' <summary>Queues what the player does when a modal window of type T shows.</summary>
    Public Sub When_Shown(Of T As Form)(ByVal Handler As Action(Of T))
        Handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Handler(DirectCast(f, T))))
    End Sub

    Public Function Open_Form(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Ticks while a modal window runs its loop. What the player does is posted, so that the tick
    ''' ends first and the next modal window gets its own tick.
    ''' </summary>
    Private Sub Answer_Modal_Window(ByVal sender As Object, ByVal e As EventArgs)
        If blnAnswer_Pending Then Return
        For Each Modal_Form As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).ToList()
            Dim idxHandler As Integer = Handlers.FindIndex(Function(h) h.Key Is Modal_Form.GetType())
            If idxHandler >= 0 Then
                Dim Handler As Action(Of Form) = Handlers(idxHandler).Value
                Handlers.RemoveAt(idxHandler)
                Post(Sub() Handler(Modal_Form))
                Return
            End If
            Dim frmDialog As Dialog = TryCast(Modal_Form, Dialog)
            ' Mono keeps the last answer in DialogResult when the prompt shows again, so each showing is tracked.
            If frmDialog IsNot Nothing AndAlso frmDialog IsNot Answered_Dialog Then
                If Not blnDialog_Watched Then AddHandler frmDialog.VisibleChanged, Sub(s, a) If DirectCast(s, Form).Visible Then Answered_Dialog = Nothing
                blnDialog_Watched = True
                Answered_Dialog = frmDialog
                Prompts.Add(frmDialog.lblMessage.Text)
                Dim Result As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
                If Not frmDialog.btnYes.Visible Then
                    Post(AddressOf frmDialog.btnOK.PerformClick)
                ElseIf Result = DialogResult.No Then
                    Post(AddressOf frmDialog.btnNo.PerformClick)
                Else
                    Post(AddressOf frmDialog.btnYes.PerformClick)
                End If
                Return
            End If
        Next
    End Sub

    Private blnAnswer_Pending As Boolean
    Private Answered_Dialog As Dialog, blnDialog_Watched As Boolean
    Private Modal_Failure As Exception

    Private Sub Post(ByVal Action As MethodInvoker)
        blnAnswer_Pending = True
        Invoker.BeginInvoke(New MethodInvoker(Sub()
                                                  blnAnswer_Pending = False
                                                  Try
                                                      Action()
                                                  Catch ex As Exception
                                                      Modal_Failure = ex
                                                  End Try
                                              End Sub))
    End Sub

    ''' <summary>What Load_Game (loader.vb) prepares after Check_CRC, then Splash_First_Launch.</summary>
    Private Sub Start_Game()
        Dim frmLoader As loader = GetType(Form_Operator).GetField("frmLoader", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        intWindow_Parent_Top = 0 : intWindow_Parent_Left = 0
        intWindow_Child_Top = 16 : intWindow_Child_Left = 16
        GetType(loader).GetMethod("Prepare_Images", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmLoader, Nothing)
        Read_Playlist()
        For Each Reader As Func(Of Boolean) In New Func(Of Boolean)() {
                AddressOf Read_DB.db_Data_People, AddressOf Read_DB.db_Data_Computers, AddressOf Read_DB.db_Data_Servers,
                AddressOf Read_DB.db_Data_File_Presets, AddressOf Read_DB.db_Data_MCFiles, AddressOf Read_DB.db_Data_Ports,
                AddressOf Read_DB.db_Data_Missions, AddressOf Read_DB.db_Data_Companies, AddressOf Read_DB.db_Data_Hardware,
                AddressOf Read_DB.db_Data_Buildings, AddressOf Read_DB.db_Data_Virus, AddressOf Read_DB.db_Data_Help,
                AddressOf Read_DB.db_Data_Dialogs, AddressOf Read_DB.db_Data_Passwords}
            If Not Reader() Then Throw New InvalidOperationException("A data file failed to load: " & Reader.Method.Name)
        Next
        Sort.db_Data_People()
        Sort.db_Data_MCFiles()
        If blnFirstUse Then
            Write_Blank_DB.db_User_Data()
            Write_Blank_DB.db_User_PC()
        End If
        If Not Read_DB.db_User_Data() OrElse Not Read_DB.db_User_PC() Then Throw New InvalidOperationException("The user data failed to load")
        ' The database patch flags as loader.Updates_Databases leaves them (the writers write the patched layouts).
        Patch_109 = True : Patch_114 = True : Patch_115 = True
        ' With no profile yet the splash opens character creation, and the player has to create one.
        When_Shown(Of NewUser)(AddressOf Create_Player)
        Splash_First_Launch()
        Handlers.Clear()
        ' A freelancer starts without PCQ: the player installs it from its installer (the prompt answered Yes).
        Launch_Dialog_Program_Installer("pcq", "PCQ")
    End Sub

    Public Const Player_Name As String = "Tester", Player_Password As String = "secret"

    ''' <summary>Creates the freelance character Tester, as a player fills in character creation.</summary>
    Public Sub Create_Player(ByVal frmNewUser As NewUser)
        frmNewUser.txtUserName.Text = Player_Name
        frmNewUser.txtPassword.Text = Player_Password
        frmNewUser.chkFreelance.Checked = True
        frmNewUser.cmbStart_City.SelectedIndex = 0
        For intPoint As Integer = 1 To 2
            frmNewUser.S_Increasor.PerformClick()
            frmNewUser.I_Increasor.PerformClick()
            frmNewUser.D_Increasor.PerformClick()
        Next
        frmNewUser.btnCreate.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

<CollectionDefinition("Game")>
Public Class GameCollection
    Implements ICollectionFixture(Of GameFixture)
End Class
