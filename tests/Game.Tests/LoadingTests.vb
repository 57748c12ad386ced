' Checks the loader in two ways. One test starts the real executable under Mono as a separate
' process with an empty temporary HOME, finds its windows with xdotool, and answers its integrity
' prompt. The others work in process on the loader the fixture already ran: they read its private
' fields and call its private Prepare_Images through reflection. Each in-process test restores
' what it changes (an image file, loader error fields, playlist globals), so the shared fixture
' stays as it was for later tests.
Imports System.IO
Imports System.Reflection
Imports NorlaLor
Imports Xunit

''' <summary>
''' Loading: the loader started as the player starts it (its loading page, then the integrity
''' check that ends it), and what the fixture loaded after that check (images, data files).
''' </summary>
<Collection("Game")>
Public Class LoadingTests

    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>The ids of the visible windows of process intPid whose name matches strPattern (xdotool).</summary>
    Private Shared Function Find_Windows(ByVal intPid As Integer, ByVal strPattern As String) As String()
        ' xdotool search treats the name as a regular expression, prints one id per line for each
        ' visible window of that process whose name matches, and prints nothing when none match;
        ' patterns here hold no double quote.
        Dim objInfo As New ProcessStartInfo("xdotool", "search --onlyvisible --pid " & intPid & " --name """ & strPattern & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using objXdotool As Process = Process.Start(objInfo)
            ' Output is read to the end before WaitForExit, so a full output pipe cannot stall the
            ' child.
            Dim strOut As String = objXdotool.StandardOutput.ReadToEnd()
            objXdotool.WaitForExit()
            ' With no match the empty output splits into an empty array, which callers test with
            ' Assert.NotEmpty or loop over zero times.
            Return strOut.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub Started_Without_Its_Setup_The_Loader_Shows_Its_Loading_Page_And_Ends_At_The_Integrity_Check()
        ' A fresh random directory as HOME means nothing written under a home directory by an
        ' earlier run or setup is found.
        Dim strHome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strHome)
        Dim objInfo As New ProcessStartInfo("mono", "NorlaLor.exe") With {
            .UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory,
            .RedirectStandardOutput = True, .RedirectStandardError = True}
        objInfo.EnvironmentVariables("HOME") = strHome
        ' MONO_IOMAP=all makes Mono's file access ignore case and accept backslash separators in
        ' paths.
        objInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim objGame As Process = Process.Start(objInfo)
        ' Both redirected streams are drained asynchronously and discarded, so the game never
        ' blocks on a full pipe.
        objGame.BeginOutputReadLine() : objGame.BeginErrorReadLine()
        Try
            ' Mono names each control's window after its text: the prompt's message is a window.
            Dim strPrompt() As String = {}
            ' Polls every half second for up to 90 seconds, stopping early if the game exits.
            Dim Until As Date = Now.AddSeconds(90)
            Do Until strPrompt.Length > 0 OrElse objGame.HasExited OrElse Now > Until
                Threading.Thread.Sleep(500)
                strPrompt = Find_Windows(objGame.Id, "^Authentication Failure, Please Reinstall NorlaLor$")
            Loop
            Assert.NotEmpty(strPrompt)
            ' The loading windows are still open while the prompt shows; the second pattern has no
            ' end anchor, so longer titles starting with that text also match.
            Assert.NotEmpty(Find_Windows(objGame.Id, "^NorlaLor Loading\.\.\.$"))
            Assert.NotEmpty(Find_Windows(objGame.Id, "^Loading Application\.\.\."))

            ' Answering the prompt ends the game.
            For Each strWindow As String In Find_Windows(objGame.Id, "^Dialog$")
                ' Sending Return to each window named Dialog answers the prompt.
                Process.Start("xdotool", "key --window " & strWindow & " Return").WaitForExit()
            Next
            ' Waits up to 20 seconds, then requires a zero exit code.
            Assert.True(objGame.WaitForExit(20000), "The game did not end after its prompt was answered")
            Assert.Equal(0, objGame.ExitCode)
        Finally
            ' Finally kills a game still running before deleting the temporary home and everything
            ' in it.
            If Not objGame.HasExited Then objGame.Kill()
            Directory.Delete(strHome, True)
        End Try
    End Sub

    ''' <summary>
    ''' Looked up once; frmLoader is static, so its value is read with GetValue(Nothing).
    ''' </summary>
    Private Shared ReadOnly Loader_Field As FieldInfo = GetType(Form_Operator).GetField("frmLoader", BindingFlags.NonPublic Or BindingFlags.Static)

    ''' <summary>
    ''' Reads any private instance field of the loader by name and returns it as Object, so callers
    ''' convert it with CBool or CStr.
    ''' </summary>
    Private Shared Function Field(ByVal frmLoader As loader, ByVal strName As String) As Object
        Return GetType(loader).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmLoader)
    End Function

    <Fact>
    Public Sub Images_And_Data_Files_Load_Without_An_Error()
        Game.Run(Sub()
                     Dim frmLoader As loader = Loader_Field.GetValue(Nothing)
                     ' The loader's error text is the assertion message, so a failure names the
                     ' images that did not load.
                     Assert.False(CBool(Field(frmLoader, "blnImage_Load_Error")), CStr(Field(frmLoader, "strImage_Loading_Error_Message")))
                     ' Spot checks one entry of a loaded image array and one single image.
                     Assert.NotNull(GFX.Photo_People(24))
                     Assert.NotNull(GFX.Photo_Super_Mini_Vince)

                     ' The records of the shipped data files.
                     Assert.Equal({69, 35, 32, 121, 123, 12, 10, 13, 21, 16, 14, 8, 29, 30}, New Integer() {
                         intData_People_Records, intData_Computer_Records, intData_Servers_Records, intData_File_Presets_Records,
                         intData_MCFiles_Records, intData_Ports_Records, intData_Missions_Records, intData_Companies_Records,
                         intData_Hardware_Records, intData_Buildings_Records, intData_Virus_Records, intData_Help_Records,
                         intData_Dialogs_Records, intData_Passwords_Records})
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Missing_Image_Is_Listed_In_The_Loaders_Prompt()
        Game.Run(Sub()
                     Dim frmLoader As loader = Loader_Field.GetValue(Nothing)
                     Dim strImage As String = strGraphics_DIR & "Dither.bmp"
                     Dim Prepare_Images As MethodInfo = GetType(loader).GetMethod("Prepare_Images", BindingFlags.NonPublic Or BindingFlags.Instance)
                     ' Moving the file aside makes it missing for one load, and Finally moves it
                     ' back even when the invoked method throws.
                     File.Move(strImage, strImage & ".away")
                     Try
                         Prepare_Images.Invoke(frmLoader, Nothing)
                     Finally
                         File.Move(strImage & ".away", strImage)
                     End Try
                     Assert.Null(GFX.Dither)
                     ' The last captured prompt starts with the heading and then numbers each
                     ' missing file from 01, followed by a tab and its full path.
                     Assert.StartsWith("Error Loading Some Graphic Files." & vbNewLine & "01 : " & vbTab & strImage, Game.Prompts.Last())

                     ' Back as the fixture left it.
                     GetType(loader).GetField("blnImage_Load_Error", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmLoader, False)
                     GetType(loader).GetField("intLoading_Errors", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmLoader, 1)
                     ' With the file back, a second load fills GFX.Dither again.
                     Prepare_Images.Invoke(frmLoader, Nothing)
                     Assert.NotNull(GFX.Dither)
                 End Sub)
    End Sub

    ''' <summary>With audio installed (the registry value the installer sets, read at start-up) the playlist is read.</summary>
    <Fact>
    Public Sub The_Playlist_Gives_Each_Tracks_Name_And_Length()
        Game.Run(Sub()
                     ' The three playlist globals are saved and restored in Finally, leaving the
                     ' fixture's own playlist state as it was.
                     Dim blnInstalled As Boolean = blnAudio_Installed, intRecords As Short = intPlaylist_Records, idxRead As Short = idxPlaylist
                     ' Zeroing the index and count makes Read_Playlist start at the first record
                     ' and count from nothing.
                     blnAudio_Installed = True : idxPlaylist = 0 : intPlaylist_Records = 0
                     Try
                         Read_Playlist()
                         Assert.Equal(2, intPlaylist_Records)
                         ' Take(2) compares only the records read, because the arrays may hold
                         ' more slots than that.
                         Assert.Equal({"Silent Track A", "Silent Track B"}, strSong_Names.Take(2))
                         ' Each length is cast to Short so the sequence matches the Short literals
                         ' 60 and 90.
                         Assert.Equal({60S, 90S}, intSong_Length.Take(2).Select(Function(i) CShort(i)))
                     Finally
                         blnAudio_Installed = blnInstalled
                         idxPlaylist = idxRead : intPlaylist_Records = intRecords
                     End Try
                 End Sub)
    End Sub

End Class
