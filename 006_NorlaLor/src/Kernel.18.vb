Partial Module Kernel
    ''' <summary>
    ''' The twin of Trim_Filepath: keeps what follows the last backslash, so "C:\a\b.txt" gives
    ''' "b.txt". With no backslash the whole text is the name.
    ''' </summary>
    Public Function Trim_Filename(ByVal strComplete_FilePath As String) As String
        Return Mid(strComplete_FilePath, InStrRev(strComplete_FilePath, "\") + 1)
    End Function
End Module
