' Runs ResetDatabases.exe under Mono with a fresh home folder. It then checks Mono's file-backed
' registry for a stored Reset value of 0.
Imports System.IO
Imports Xunit

Public Class ResetDatabasesTests

    <Fact>
    Public Sub Started_with_no_Reset_value_it_stores_0_without_a_prompt()
        Dim strHome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResetDatabases.exe") & """") With {.UseShellExecute = False}
        ' Mono keeps HKEY_CURRENT_USER under $HOME/.mono/registry: the process gets a home of its own.
        Start.EnvironmentVariables("HOME") = strHome
        Using Reset As Process = Process.Start(Start)
            ' A prompt would keep the process waiting, so exiting within 60 seconds shows that
            ' none was shown.
            Assert.True(Reset.WaitForExit(60000))
        End Using
        Dim strValues As String = File.ReadAllText(Path.Combine(strHome, ".mono", "registry", "CurrentUser", "software", "norlalor", "values.xml"))
        Assert.Contains("name=""Reset""", strValues)
        Assert.Contains(">0<", strValues)
    End Sub

End Class
