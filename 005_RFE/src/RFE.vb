''' <summary>
''' Obscures text by turning each character into a running sum of positions in a fixed 97-character
''' table, and reverses that on decryption. The constructor fills the table and sorts it, which
''' Return_Index needs for its range-based lookup. Encrypt and Decrypt act only when the activation
''' value matches and the engine is enabled, then hand off to the recursive Encrypt_Data and
''' Decrypt_Data. Each encryption pass prepends one random table character and outputs cumulative
''' sums modulo 97, so it lengthens the text by one. Each decryption pass takes differences of
''' neighbouring positions and drops that leading character, so text only round-trips when both
''' sides use the same Recursions value.
''' </summary>
Public Class RFE

    ' Return Format Engine (RFE) v2.0.0

    Private Const intTotal_ASCIICodes As Integer = 97
    ''' <summary>
    ''' Running total fed into Rnd by Random_Number; it grows with each call and is replaced once it
    ''' passes 1,000,000.
    ''' </summary>
    Private intRandom_Number_Accumulator_Seed As Integer
    ''' <summary>
    ''' Table of the 97 characters the engine can emit. The constructor sorts it in place, so an
    ''' index here is a position in sorted order, not the order the assignments below use.
    ''' </summary>
    Private ASCIICodes(intTotal_ASCIICodes - 1) As Char
    Private Engine_Enabled As Boolean = True
    ''' <summary>
    ''' Encrypt and Decrypt compare this with a hard-coded value; any other value, including
    ''' Nothing, makes both return their input unchanged.
    ''' </summary>
    Private Key As String


    ' Required to set non-empty value of Activation_Key = '*NorlaLorSecretKey*'
    Public Property Activation_Key() As String
        Set(ByVal Value As String)
            Key = Value
        End Set
        Get
            Activation_Key = Key
        End Get
    End Property

    Public Property Enabled() As Boolean
        Set(ByVal Value As Boolean)
            Engine_Enabled = Value
        End Set
        Get
            Enabled = Engine_Enabled
        End Get
    End Property

    ''' <summary>
    ''' Fills every slot of the table and then sorts it. Return_Index's range split depends on the
    ''' sort having run.
    ''' </summary>
    Public Sub New()
        ASCIICodes(0) = " "
        ASCIICodes(1) = "a"
        ASCIICodes(2) = "e"
        ASCIICodes(3) = "i"
        ASCIICodes(4) = "o"
        ASCIICodes(5) = "u"
        ASCIICodes(6) = "b"
        ASCIICodes(7) = "c"
        ASCIICodes(8) = "d"
        ASCIICodes(9) = "f"
        ASCIICodes(10) = "g"
        ASCIICodes(11) = "h"
        ASCIICodes(12) = "j"
        ASCIICodes(13) = "k"
        ASCIICodes(14) = "l"
        ASCIICodes(15) = "m"
        ASCIICodes(16) = "n"
        ASCIICodes(17) = "p"
        ASCIICodes(18) = "q"
        ASCIICodes(19) = "r"
        ASCIICodes(20) = "s"
        ASCIICodes(21) = "t"
        ASCIICodes(22) = "v"
        ASCIICodes(23) = "w"
        ASCIICodes(24) = "x"
        ASCIICodes(25) = "y"
        ASCIICodes(26) = "z"
        ASCIICodes(27) = "."
        ASCIICodes(28) = "A"
        ASCIICodes(29) = "B"
        ASCIICodes(30) = "C"
        ASCIICodes(31) = "D"
        ASCIICodes(32) = "E"
        ASCIICodes(33) = "F"
        ASCIICodes(34) = "G"
        ASCIICodes(35) = "H"
        ASCIICodes(36) = "I"
        ASCIICodes(37) = "J"
        ASCIICodes(38) = "K"
        ASCIICodes(39) = "L"
        ASCIICodes(40) = "M"
        ASCIICodes(41) = "N"
        ASCIICodes(42) = "O"
        ASCIICodes(43) = "P"
        ASCIICodes(44) = "Q"
        ASCIICodes(45) = "R"
        ASCIICodes(46) = "S"
        ASCIICodes(47) = "T"
        ASCIICodes(48) = "U"
        ASCIICodes(49) = "V"
        ASCIICodes(50) = "W"
        ASCIICodes(51) = "X"
        ASCIICodes(52) = "Y"
        ASCIICodes(53) = "Z"
        ASCIICodes(54) = "0"
        ASCIICodes(55) = "1"
        ASCIICodes(56) = "2"
        ASCIICodes(57) = "3"
        ASCIICodes(58) = "4"
        ASCIICodes(59) = "5"
        ASCIICodes(60) = "6"
        ASCIICodes(61) = "7"
        ASCIICodes(62) = "8"
        ASCIICodes(63) = "9"
        ASCIICodes(64) = ","
        ASCIICodes(65) = "!"
        ASCIICodes(66) = "@"
        ASCIICodes(67) = "#"
        ASCIICodes(68) = "$"
        ASCIICodes(69) = "%"
        ASCIICodes(70) = "^"
        ASCIICodes(71) = "&"
        ASCIICodes(72) = "*"
        ASCIICodes(73) = "("
        ASCIICodes(74) = ")"
        ASCIICodes(75) = "+"
        ASCIICodes(76) = "?"
        ASCIICodes(77) = ":"
        ASCIICodes(78) = ";"
        ASCIICodes(79) = "<"
        ASCIICodes(80) = ">"
        ASCIICodes(81) = "'"
        ASCIICodes(82) = """"
        ASCIICodes(83) = "`"
        ASCIICodes(84) = "/"
        ASCIICodes(85) = "\"
        ASCIICodes(86) = "-"
        ASCIICodes(87) = "|"
        ASCIICodes(88) = "["
        ASCIICodes(89) = "]"
        ASCIICodes(90) = "_"
        ASCIICodes(91) = "{"
        ASCIICodes(92) = "}"
        ASCIICodes(93) = "="
        ASCIICodes(94) = "~"
        ASCIICodes(95) = "¡"
        ASCIICodes(96) = "§"
        Sort_ASCII_Codes()
    End Sub

    ''' <summary>
    ''' Bubble sort: repeats full passes, swapping adjacent out-of-order characters, until a pass
    ''' makes no swap. This leaves the table in ascending Char order.
    ''' </summary>
    Private Sub Sort_ASCII_Codes()
        Dim Swap_Flag As Boolean = True
        Dim Swap_Char As String
        Dim Array_Index As Int16
        While Swap_Flag = True
            Swap_Flag = False
            For Array_Index = 0 To ASCIICodes.GetLength(0) - 2
                If ASCIICodes(Array_Index) > ASCIICodes(Array_Index + 1) Then
                    Swap_Char = ASCIICodes(Array_Index)
                    ASCIICodes(Array_Index) = ASCIICodes(Array_Index + 1)
                    ASCIICodes(Array_Index + 1) = Swap_Char
                    Swap_Flag = True
                End If
            Next
        End While
    End Sub

    ''' <summary>
    ''' Maps a character to its position in the sorted table. The entries at 24, 48 and 73 choose
    ''' where a linear scan starts: upward from 0, 24 or 48, or downward from 96 for the top range.
    ''' A character not in the table runs the scan off the end of the array, and the caught
    ''' exception turns into 0. Such characters therefore encode, and later decrypt, as the first
    ''' table entry.
    ''' </summary>
    Private Function Return_Index(ByVal ASCIICode As Char) As Int16
        If ASCIICode < ASCIICodes(24) Then
            Try
                Return_Index = 0
                While ASCIICodes(Return_Index) <> ASCIICode
                    Return_Index = Return_Index + 1
                End While
            Catch
                Return_Index = 0
            End Try
        ElseIf ASCIICode < ASCIICodes(48) Then
            Try
                Return_Index = 24
                While ASCIICodes(Return_Index) <> ASCIICode
                    Return_Index = Return_Index + 1
                End While
            Catch
                Return_Index = 0
            End Try
        ElseIf ASCIICode < ASCIICodes(73) Then
            Try
                Return_Index = 48
                While ASCIICodes(Return_Index) <> ASCIICode
                    Return_Index = Return_Index + 1
                End While
            Catch
                Return_Index = 0
            End Try
        Else
            Try
                Return_Index = 96
                While ASCIICodes(Return_Index) <> ASCIICode
                    Return_Index = Return_Index - 1
                End While
            Catch
                Return_Index = 0
            End Try
        End If
    End Function

    ''' <summary>
    ''' Wraps an index into 0..96 by subtracting 97 until it fits, which is modulo 97 for
    ''' non-negative input. For example 110 becomes 13, and 192, the largest sum of two indices,
    ''' becomes 95; negative values pass through unchanged.
    ''' </summary>
    Private Function Verify_Inbounds(ByVal Array_Index As Int16) As Int16
        If Array_Index > 96 Then
            Verify_Inbounds = Array_Index - intTotal_ASCIICodes
            Verify_Inbounds = Verify_Inbounds(Verify_Inbounds)
        Else
            Verify_Inbounds = Array_Index
        End If
    End Function

    ''' <summary>
    ''' Returns a random value between Min and Max as a formatted string. With Decimals 0 the value
    ''' is rounded to a whole number with digit grouping off, so callers can CInt it. Randomize
    ''' reseeds from the system timer on every call, and the accumulator goes into Rnd before the
    ''' scaled draw is added to it.
    ''' </summary>
    Private Function Random_Number(ByVal Min As Decimal, ByVal Max As Decimal, Optional ByVal Decimals As Integer = 0) As String
        Randomize()
        Dim Seed As Integer = Rnd(intRandom_Number_Accumulator_Seed) * 1000
        intRandom_Number_Accumulator_Seed = intRandom_Number_Accumulator_Seed + Seed
        Random_Number = CStr(Rnd(Seed) * CSng(Max - Min) + CSng(Min))
        If Decimals = 0 Then
            Random_Number = FormatNumber(Random_Number, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
        Else
            Random_Number = FormatNumber(Random_Number, Decimals, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        End If
        ' Bounds the accumulator by replacing it with the latest result, which is converted from
        ' string back to Integer.
        If intRandom_Number_Accumulator_Seed > 1000000 Then
            intRandom_Number_Accumulator_Seed = Random_Number
        End If
    End Function

    ' Variable Recursions controls how many times the data is encrypted.
    Public Function Encrypt(ByVal Incoming_Data As String, Optional ByVal Recursions As Int16 = 3) As String
        ' On a mismatch the plaintext comes back as is, so a caller that never set the key gets no
        ' error.
        If Key <> "*NorlaLorSecretKey*" Then            ' <-------- SEE TOP OF CLASS FOR INFO
            Return Incoming_Data
        End If
        If Not Engine_Enabled Then
            Return Incoming_Data
        End If
        ' Empty and one-character strings are returned unencrypted.
        If Len(Incoming_Data) < 2 Then
            Return Incoming_Data
        End If
        Return Encrypt_Data(Incoming_Data, Recursions)
    End Function

    ''' <summary>
    ''' One encryption pass. After a random character c1 is prepended, the first output is
    ''' table[c1+c2], and each later output k is the previous output index plus the index of input
    ''' character k, wrapped mod 97. Because c2 counts in both the first output and the first loop
    ''' step, neighbouring outputs differ by the indices of characters 2..n, which Decrypt_Data
    ''' relies on. Example: for first-two indices 50 and 60, the first output index is 110 wrapped
    ''' to 13, and the second is 170 wrapped to 73.
    ''' </summary>
    Private Function Encrypt_Data(ByVal Incoming_String As String, Optional ByVal Recursions As Int16 = 3) As String
        Dim Array_Index, Previous_Array_Base_Index, Current_Array_Base_Index As Integer
        ' The random prefix, drawn from table positions 0 to 80, makes repeated encryptions of the
        ' same text differ. It is the character each decryption pass discards.
        Incoming_String = ASCIICodes(CInt(Random_Number(0, 80))) + Incoming_String
        Dim Incoming_String_Length As Integer = Len(Incoming_String)
        Previous_Array_Base_Index = Return_Index(CChar(Mid(Incoming_String, 1, 1))) + Return_Index(CChar(Mid(Incoming_String, 2, 1)))
        Encrypt_Data = CStr(ASCIICodes(Verify_Inbounds(Previous_Array_Base_Index)))
        For Array_Index = 2 To Incoming_String_Length
            Current_Array_Base_Index = Previous_Array_Base_Index + Return_Index(CChar(Mid(Incoming_String, Array_Index, 1)))
            Previous_Array_Base_Index = Verify_Inbounds(Current_Array_Base_Index)
            Encrypt_Data = Encrypt_Data & CStr(ASCIICodes(Previous_Array_Base_Index))
        Next
        ' Recursions counts extra passes, so the default 3 gives four passes and four added
        ' characters.
        If Recursions > 0 Then
            Encrypt_Data = Encrypt_Data(Encrypt_Data, Recursions - 1)
        End If
    End Function

    ' Variable Recursions controls how many times the data is decrypted.
    Public Function Decrypt(ByVal Incoming_Data As String, Optional ByVal Recursions As Int16 = 3) As String
        If Key <> "*NorlaLorSecretKey*" Then            ' <-------- SEE TOP OF CLASS FOR INFO
            Return Incoming_Data
        End If
        If Not Engine_Enabled Then
            Return Incoming_Data
        End If
        If Len(Incoming_Data) < 2 Then
            Return Incoming_Data
        End If
        Decrypt = Decrypt_Data(Incoming_Data, Recursions)
    End Function

    ''' <summary>
    ''' One decryption pass, walking from the last character back to the second. Each index minus
    ''' that of the character before it recovers one original index. The first character has no
    ''' predecessor and is dropped, so the output is one character shorter. For outputs at 13 and
    ''' 73, this pass returns table[60].
    ''' </summary>
    Private Function Decrypt_Data(ByVal Incoming_String As String, Optional ByVal Recursions As Int16 = 3) As String
        Dim Incoming_String_Length As Integer = Len(Incoming_String)
        Dim Array_Index, Previous_Array_Base_Index, Current_Array_Base_Index As Integer
        Decrypt_Data = ""
        For Array_Index = Incoming_String_Length To 2 Step -1
            Current_Array_Base_Index = Return_Index(CChar(Mid(Incoming_String, Array_Index, 1)))
            Previous_Array_Base_Index = Return_Index(CChar(Mid(Incoming_String, Array_Index - 1, 1)))
            ' A smaller current index means the running sum wrapped past 96 in Encrypt_Data, and
            ' adding 97 undoes that; for example, 5 after 90 yields 12.
            If Current_Array_Base_Index < Previous_Array_Base_Index Then
                Current_Array_Base_Index = Current_Array_Base_Index + intTotal_ASCIICodes
            End If
            Decrypt_Data = CStr(ASCIICodes(Current_Array_Base_Index - Previous_Array_Base_Index)) & Decrypt_Data
        Next
        ' Must match the Recursions used to encrypt. Each pass removes one character, so a
        ' different count leaves prefix characters in place or strips real text.
        If Recursions > 0 Then
            Decrypt_Data = Decrypt_Data(Decrypt_Data, Recursions - 1)
        End If
    End Function

End Class
