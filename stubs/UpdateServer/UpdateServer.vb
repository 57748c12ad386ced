' Stand-in for the game's update server (www.product.example), for the Splash's Update button.
' It answers as an HTTP proxy on 127.0.0.1 only: start the game with
' http_proxy=http://127.0.0.1:PORT/ and its requests come here. A GET for a page or file of
' www.product.example is answered with the file of that name from the folder (the query is
' ignored), so webupdate_1.1.9.php there holds the update information: four lines, the newest
' version, its description, the update's file name and its address. Every other request, among
' them the registration server's, is refused (403). It runs until it is killed.
' Usage: mono UpdateServer.exe [port, default 8119] [folder, default "updates" beside the exe]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module UpdateServer

    Const strServed_Host As String = "www.product.example"

    Sub Main(ByVal args() As String)
        Dim intPort As Integer = 8119
        Dim strFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "updates")
        If args.Length > 0 Then intPort = CInt(args(0))
        If args.Length > 1 Then strFolder = Path.GetFullPath(args(1))

        Dim objListener As New TcpListener(IPAddress.Loopback, intPort)
        objListener.Start()
        Console.WriteLine("Update server on 127.0.0.1:" & intPort & ", serving " & strFolder)

        While True
            Using objClient As TcpClient = objListener.AcceptTcpClient()
                Try
                    Answer(objClient.GetStream(), strFolder)
                Catch ex As Exception
                    Console.WriteLine("error: " & ex.Message)
                End Try
            End Using
        End While
    End Sub

    ''' <summary>
    ''' Reads one request (its line and headers; a GET has no body) and answers it, closing the
    ''' connection after. Example: "GET http://www.product.example/updates/webupdate_1.1.9.php?vs=1.1.9 HTTP/1.1"
    ''' gets the folder's webupdate_1.1.9.php.
    ''' </summary>
    Private Sub Answer(ByVal objStream As NetworkStream, ByVal strFolder As String)
        Dim objReader As New StreamReader(objStream, Encoding.ASCII)
        Dim strRequest() As String = (objReader.ReadLine() & "").Split(" "c)
        While objReader.ReadLine() <> ""
        End While

        Dim objUri As Uri = Nothing
        Dim strFile As String = ""
        If strRequest.Length = 3 AndAlso strRequest(0) = "GET" AndAlso Uri.TryCreate(strRequest(1), UriKind.Absolute, objUri) _
            AndAlso objUri.Scheme = "http" AndAlso objUri.Host.ToLower = strServed_Host Then
            strFile = Path.GetFileName(Uri.UnescapeDataString(objUri.AbsolutePath))
            If strFile <> "" AndAlso File.Exists(Path.Combine(strFolder, strFile)) Then
                Send(objStream, "200 OK", File.ReadAllBytes(Path.Combine(strFolder, strFile)))
            Else
                Send(objStream, "404 Not Found", Encoding.ASCII.GetBytes("Not found" & vbLf))
            End If
        Else
            Send(objStream, "403 Forbidden", Encoding.ASCII.GetBytes("Refused" & vbLf))
        End If
        Console.WriteLine(String.Join(" ", strRequest))
    End Sub

    Private Sub Send(ByVal objStream As NetworkStream, ByVal strStatus As String, ByVal bytBody() As Byte)
        Dim bytHead() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & strStatus & vbCrLf & _
            "Content-Type: application/octet-stream" & vbCrLf & _
            "Content-Length: " & bytBody.Length & vbCrLf & _
            "Connection: close" & vbCrLf & vbCrLf)
        objStream.Write(bytHead, 0, bytHead.Length)
        objStream.Write(bytBody, 0, bytBody.Length)
        Console.Write(strStatus & ": ")
    End Sub

End Module
