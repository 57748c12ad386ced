' Writes records of mixed items with one UnvAdapter and reads them back with a second instance on
' the same file, where every item returns as a string. Write_And_Read handles 40 four-item records
' with the given key. The other tests cover many one-item records read into a reused items array,
' and a file lacking the header.
Imports System.IO
Imports Xunit

Public Class UnvAdapterTests

    Private Function Write_And_Read(ByVal strKey As String) As List(Of String())
        Dim strFile As String = Path.GetTempFileName()
        Dim Writer As New UnvAdapter.UnvAdapter(strKey)
        Assert.True(Writer.Open_Write(strFile))
        For intRecord As Integer = 1 To 40
            Dim Record As New UnvAdapter.UnvAdapter.dbContainer
            Record.Add_Item("Server " & intRecord)
            ' Items go in as a string, an integer, a Boolean and a text holding CRLF; read back, a
            ' Boolean is "1" or "0".
            Record.Add_Item(intRecord)
            Record.Add_Item(intRecord Mod 2 = 0)
            Record.Add_Item("line one" & vbCrLf & "line two")
            Writer.Write_Record(Record)
        Next
        Writer.Close()

        Dim Reader As New UnvAdapter.UnvAdapter(strKey)
        Dim Records As New List(Of String())
        Assert.True(Reader.Open_Read(strFile))
        Do
            Dim Items As Array = New String(3) {}
            If Not Reader.Read_Record(Items) Then Exit Do
            Records.Add(CType(Items, String()))
        Loop Until Reader.Peek
        File.Delete(strFile)
        Return Records
    End Function

    <Fact>
    Public Sub Records_written_to_a_file_are_read_back()
        Dim Records As List(Of String()) = Write_And_Read("")
        Assert.Equal(40, Records.Count)
        Assert.Equal({"Server 1", "1", "0", "line one" & vbCrLf & "line two"}, Records(0))
        Assert.Equal({"Server 40", "40", "1", "line one" & vbCrLf & "line two"}, Records(39))
    End Sub

    <Fact>
    Public Sub Lines_of_many_short_records_and_empty_fields_are_read_back_whole()
        Dim strFile As String = Path.GetTempFileName()
        Dim Writer As New UnvAdapter.UnvAdapter()
        Assert.True(Writer.Open_Write(strFile))
        For intRecord As Integer = 1 To 400
            Dim Record As New UnvAdapter.UnvAdapter.dbContainer
            Record.Add_Item(intRecord Mod 2 = 0)
            ' Only record 400 carries three items, with an empty one between the Boolean and
            ' "last".
            If intRecord = 400 Then Record.Add_Item("") : Record.Add_Item("last")
            Writer.Write_Record(Record)
        Next
        Writer.Close()

        ' One items array for every record, as a caller reuses it.
        Dim Reader As New UnvAdapter.UnvAdapter()
        ' "stale" stands where the last record's empty field lands, so the final check shows that
        ' slot is overwritten with an empty string.
        Dim Items As Array = New String(2) {"x", "stale", "x"}
        Dim intRecords As Integer
        Assert.True(Reader.Open_Read(strFile))
        While Reader.Read_Record(Items)
            intRecords += 1
            ' Odd records hold False and read as "0", even ones as "1".
            Assert.Equal(If(intRecords Mod 2 = 0, "1", "0"), Items(0))
        End While
        File.Delete(strFile)
        Assert.Equal(400, intRecords)
        Assert.Equal({"1", "", "last"}, CType(Items, String()))
    End Sub

    <Fact>
    Public Sub A_file_without_the_header_is_refused()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "not a database" & vbCrLf)
        Assert.False(New UnvAdapter.UnvAdapter().Open_Read(strFile))
    End Sub

End Class
