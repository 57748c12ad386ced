Imports System.Reflection
Imports System.Threading
Imports NorlaLor
Imports Xunit

''' <summary>
''' Starts the game behind its start-up checks: it prepares what loader.Load_Game prepares after
''' its integrity check (the images, the playlist, the data files through the game's own readers)
''' and goes on from Form_Operator.Splash_First_Launch. Everything runs on one UI thread; a modal
''' prompt is answered by clicking its button, with the answers a test queues (Yes or OK otherwise).
''' </summary>
Public Class GameFixture
    Implements IDisposable

    Private Invoker As Form
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Public ReadOnly Prompts As New List(Of String)

    Public Sub New()
        Dim Ready As New ManualResetEvent(False)
        Dim UI_Thread As New Thread(Sub()
                                        Invoker = New Form With {.ShowInTaskbar = False}
                                        Invoker.CreateControl()
                                        Dim Answerer As New Windows.Forms.Timer With {.Interval = 40, .Enabled = True}
                                        AddHandler Answerer.Tick, AddressOf Answer_Prompt
                                        Ready.Set()
                                        Application.Run()
                                    End Sub)
        UI_Thread.SetApartmentState(ApartmentState.STA)
        UI_Thread.IsBackground = True
        UI_Thread.Start()
        Ready.WaitOne()
        Run(AddressOf Start_Game)
    End Sub

    ''' <summary>Runs Action on the game's UI thread and waits for it.</summary>
    Public Sub Run(ByVal Action As Action)
        Dim Failure As Exception = Nothing
        Invoker.Invoke(New MethodInvoker(Sub()
                                             Try
                                                 Action()
                                             Catch ex As Exception
                                                 Failure = ex
                                             End Try
                                         End Sub))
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

    Public Function Open_Form(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    Private Sub Answer_Prompt(ByVal sender As Object, ByVal e As EventArgs)
        Dim frmDialog As Dialog = Application.OpenForms.OfType(Of Dialog)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
        If frmDialog Is Nothing Then Return
        Prompts.Add(frmDialog.lblMessage.Text)
        Dim Result As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
        If frmDialog.btnYes.Visible Then
            If Result = DialogResult.No Then frmDialog.btnNo.PerformClick() Else frmDialog.btnYes.PerformClick()
        Else
            frmDialog.btnOK.PerformClick()
        End If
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
        Splash_First_Launch()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

<CollectionDefinition("Game")>
Public Class GameCollection
    Implements ICollectionFixture(Of GameFixture)
End Class
