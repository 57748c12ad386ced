Namespace Constants

    ''' <summary>
    ''' Constants shared by the game's modules and windows (imported project-wide).
    ''' </summary>
    Public Class clsConstants

        '// Array indices 0 to 9
        Public Const idx0 As Integer = 0
        Public Const idx1 As Integer = 1
        Public Const idx2 As Integer = 2
        Public Const idx3 As Integer = 3
        Public Const idx4 As Integer = 4
        Public Const idx5 As Integer = 5
        Public Const idx6 As Integer = 6
        Public Const idx7 As Integer = 7
        Public Const idx8 As Integer = 8
        Public Const idx9 As Integer = 9

    End Class

End Namespace
