' Calls the Tools library's string, sort, search, conversion, random, image and registry helpers
' on small fixed inputs and checks each result directly.
Imports System.IO
Imports Tools.Tools
Imports Xunit

Public Class ToolsTests

    <Fact>
    Public Sub String_manipulators_cut_and_pad()
        Dim Inflate As New String_Manip.Inflate
        Dim Truncate As New String_Manip.Truncate
        Dim PadRight As New String_Manip.PadRight
        ' Inflate cuts to the length or pads with spaces on the right. With True and a fill
        ' character it pads on the left, so "7" becomes "007".
        Assert.Equal("abcd", Inflate.Inflate("abcdef", 4))
        Assert.Equal("abc  ", Inflate.Inflate("abc", 5))
        Assert.Equal("007", Inflate.Inflate("7", 3, True, "0"c))
        Assert.Equal("abc", Truncate.Truncate("abcdef", 3))
        Assert.Equal("ab", Truncate.Truncate("ab", 3))
        ' PadRight only adds spaces: a longer string comes back whole, where Truncate and Inflate
        ' would cut it.
        Assert.Equal("ab  ", PadRight("ab", 4))
        Assert.Equal("abcdef", PadRight("abcdef", 4))
    End Sub

    <Fact>
    Public Sub Sorts_put_the_blanks_of_removed_duplicates_at_the_top_end()
        Dim Numbers As Array = New Integer() {5, 3, 9, 3}
        ' Duplicates are dropped and the freed slots at the end become 0, so {5,3,9,3} sorts to
        ' {3,5,9,0}. Sort_Strings fills those slots with "" instead.
        Sort_Numbers(Numbers)
        Assert.Equal(New Integer() {3, 5, 9, 0}, Numbers)
        Numbers = New Integer() {4, 4, 4, 1, 2}
        Sort_Numbers(Numbers)
        Assert.Equal(New Integer() {1, 2, 4, 0, 0}, Numbers)
        Dim Names As Array = New String() {"zeta", "alpha", "mike", "alpha"}
        Sort_Strings(Names)
        Assert.Equal(New String() {"alpha", "mike", "zeta", ""}, Names)
        Dim Index As Short
        ' After the sort "mike" sits at zero-based index 1, which Quick_Search writes back through
        ' Index.
        Assert.True(Quick_Search(Names, "mike", 3, Index))
        Assert.Equal(1S, Index)
    End Sub

    <Fact>
    Public Sub HAS_Embedded_Value_finds_a_value_inside_a_string()
        Dim HAS_Embedded_Value As New Embedded_Value
        Assert.True(HAS_Embedded_Value("inbox:C:\Programs", "c:"))
        ' With True the lowercase "c:" is no longer found in the uppercase "C:". Below, an empty
        ' string, or a value longer than the string, gives False.
        Assert.False(HAS_Embedded_Value("inbox:C:\Programs", "c:", True))
        Assert.True(HAS_Embedded_Value("abc", "abc"))
        Assert.False(HAS_Embedded_Value("ab", "abc"))
        Assert.False(HAS_Embedded_Value("", "a"))
    End Sub

    <Fact>
    Public Sub Multiline_Converter_turns_line_breaks_into_escapes_and_back()
        Dim Multiline_Converter As New String_Manip.Multiline_Converter
        Assert.Equal("a" & vbCrLf & "b", Multiline_Converter("a\nb"))
        Assert.Equal("a\nb", Multiline_Converter("a" & vbCrLf & "b", True))
        ' With the third flag, spaces beside each break are dropped and the result ends in \n,
        ' even when the input did not end with a break.
        Assert.Equal("a\nb\n", Multiline_Converter("a " & vbCrLf & " b", True, True))
        Assert.Equal("\na\n", Multiline_Converter(vbCrLf & "a", True, True))
    End Sub

    <Fact>
    Public Sub RandomNumber_stays_within_its_bounds()
        Dim RandomNumber As New Generators.RandomNumber
        For intTry As Integer = 1 To 200
            ' Each of 200 draws must be a whole number from 5 to 9 inclusive.
            Dim dblValue As Double = CDbl(RandomNumber(5, 9))
            Assert.InRange(dblValue, 5.0, 9.0)
            Assert.Equal(Math.Floor(dblValue), dblValue)
        Next
    End Sub

    <Fact>
    Public Sub Load_Image_loads_a_file_and_gives_Nothing_for_a_missing_one()
        Dim Load_Image As New Load_Image
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strFolder)
        Using bmp As New Bitmap(3, 2)
            bmp.Save(Path.Combine(strFolder, "pic.png"), Imaging.ImageFormat.Png)
        End Using
        Dim img As Image = Load_Image(strFolder & "\pic.png")
        Assert.NotNull(img)
        Assert.Equal(3, img.Width)
        ' A missing file gives Nothing rather than an exception.
        Assert.Null(Load_Image(strFolder & "\missing.png"))
    End Sub

    <Fact>
    Public Sub Registry_values_are_stored_and_read_back()
        Create_Reg_Key("Parts Tests Value", "42")
        Assert.Equal("42", Return_Reg_Key("Parts Tests Value"))
        ' The one-argument form reads the same place as strApplication_Registry_Path; a missing
        ' value or a missing key gives an empty string.
        Assert.Equal("42", Return_Reg_Key(strApplication_Registry_Path, "Parts Tests Value"))
        Assert.Equal("", Return_Reg_Key("Parts Tests Missing"))
        Assert.Equal("", Return_Reg_Key("SOFTWARE\No Such Key\", "Value"))
    End Sub

End Class
