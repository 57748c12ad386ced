' Stand-in for "SH Divx Player.exe", the outside program the game runs to play its intro video.
' The real one is Windows-only and needs DivX; this one takes no arguments and plays nothing.
Module SHDivxPlayer

    Sub Main()
    End Sub

End Module
