' Writes the nine ASCII digits to a temporary file and checks Get_CRC's hex CRC-32 of it, then
' deletes the file and expects "N/A".
Imports System.IO
Imports Xunit

Public Class ChecksumTests

    <Fact>
    Public Sub Get_CRC_gives_the_CRC32_of_a_file_and_NA_for_one_it_cannot_read()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "123456789")
        Assert.Equal("CBF43926", Checksum.CRC.Get_CRC(strFile))
        File.Delete(strFile)
        Assert.Equal("N/A", Checksum.CRC.Get_CRC(strFile))
    End Sub

End Class
