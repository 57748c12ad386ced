Imports System.IO
Imports System.Net
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' The splash's Update against the update server's stand-in, started beside the tests on a free
''' port; the game's web requests reach it as their proxy.
''' </summary>
<Collection("Game")>
Public Class UpdateTests

    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>Serves the update information strInformation (and the update file when named) from a new folder.</summary>
    Private Shared Function Start_Server(ByVal strInformation As String, ByRef strFolder As String) As Process
        strFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strFolder)
        File.WriteAllText(Path.Combine(strFolder, "webupdate_1.1.9.php"), strInformation)
        Dim objFree As New Sockets.TcpListener(IPAddress.Loopback, 0)
        objFree.Start()
        Dim intPort As Integer = DirectCast(objFree.LocalEndpoint, IPEndPoint).Port
        objFree.Stop()
        Dim objServer As Process = Process.Start(New ProcessStartInfo("mono", "UpdateServer.exe " & intPort & " """ & strFolder & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Assert.StartsWith("Update server on 127.0.0.1:" & intPort, objServer.StandardOutput.ReadLine())
        Previous_Proxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & intPort & "/")
        Return objServer
    End Function

    Private Shared Previous_Proxy As IWebProxy

    ''' <summary>Stops the server, removes its folder and what Update left in Updates\.</summary>
    Private Shared Sub Stop_Server(ByVal objServer As Process, ByVal strFolder As String)
        WebRequest.DefaultWebProxy = Previous_Proxy
        File.Delete(strUpdate_DIR & "webupdate_1.1.9.dat")
        If Not objServer.HasExited Then objServer.Kill()
        objServer.WaitForExit()
        Directory.Delete(strFolder, True)
    End Sub

    <Fact>
    Public Sub Update_Says_The_Game_Is_Up_To_Date_And_Without_The_Server_That_It_Could_Not_Reach_It()
        Dim strFolder As String = Nothing
        Dim objServer As Process = Start_Server("1.1.9" & vbLf & "NorlaLor 1.1.9" & vbLf & "norlalor_update_1.1.9.exe" & vbLf &
                                                "http://www.product.example/updates/norlalor_update_1.1.9.exe" & vbLf, strFolder)
        Try
            Game.Run(Sub()
                         Dim frmSplash As Splash = To_Splash(Game)
                         Click(frmSplash.btnUpdate)
                         Assert.Equal("You already have the most recent version of NorlaLor.", frmSplash.lblInfo.Text)

                         Stop_Server(objServer, strFolder)
                         Click(frmSplash.btnUpdate)
                         Assert.Equal("Error Retrieving NorlaLor Update File." & vbCrLf & "Please try again at a later time.", Game.Prompts.Last())
                         Assert.Equal("", frmSplash.lblInfo.Text)

                         Back_To_Tester(Game, frmSplash)
                     End Sub)
        Finally
            If Not objServer.HasExited Then Stop_Server(objServer, strFolder)
        End Try
    End Sub

    ''' <summary>
    ''' The Update button ends the game after a newer version's download (to run it), so the test
    ''' runs the splash's Webupdate, which the button calls, itself.
    ''' </summary>
    <Fact>
    Public Sub A_Newer_Version_Is_Downloaded_Into_Updates()
        Dim strFolder As String = Nothing
        Dim objServer As Process = Start_Server("1.2.0" & vbLf & "NorlaLor 1.2.0" & vbLf & "norlalor_update_1.2.0.exe" & vbLf &
                                                "http://www.product.example/updates/norlalor_update_1.2.0.exe" & vbLf, strFolder)
        ' The update is a program that does nothing: the resolution switcher's stand-in.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "change_res.exe"), Path.Combine(strFolder, "norlalor_update_1.2.0.exe"))
        Try
            Game.Run(Sub()
                         Dim frmSplash As Splash = GetType(Form_Operator).GetField("frmsplash", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
                         ' Then the game runs the update; when that fails it says where the update was saved,
                         ' in a message box: the player's OK is clicked.
                         Dim tmrPlayer As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
                         AddHandler tmrPlayer.Tick, Sub()
                                                     For Each frmBox As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm").ToList()
                                                         frmBox.DialogResult = DialogResult.OK
                                                     Next
                                                 End Sub
                         Try
                             Assert.True(frmSplash.Webupdate())
                             Assert.Equal("Update Downloaded Successfully.", Game.Prompts.Last())
                             Assert.Equal(File.ReadAllBytes(Path.Combine(strFolder, "norlalor_update_1.2.0.exe")), File.ReadAllBytes(strUpdate_DIR & "norlalor_update_1.2.0.exe"))
                         Finally
                             tmrPlayer.Dispose()
                             File.Delete(strUpdate_DIR & "norlalor_update_1.2.0.exe")
                         End Try
                     End Sub)
        Finally
            Stop_Server(objServer, strFolder)
        End Try
    End Sub

End Class
