' Stand-in for change_res.exe, the outside program the game runs to switch the screen to
' 800x600 for full-screen mode and back ("change_res.exe 800 600", "change_res.exe 1024 768").
' The real one is Windows-only; this one takes the width and height and changes nothing.
Module change_res

    Sub Main(ByVal args() As String)
    End Sub

End Module
