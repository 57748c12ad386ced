''' <summary>
''' Applies the same running-sum scheme as RFE to strings of decimal digits, working modulo 10
''' instead of through a character table. Serialize prepends a random digit and emits each
''' cumulative sum modulo 10. Deserialize takes differences of neighbouring digits and drops the
''' first, so each pass adds or removes one digit. Both recurse through the public methods,
''' re-checking the activation value on every pass. Both return the input unchanged when it is empty
''' or the value does not match.
''' </summary>
Public Class Serializer

    ' Serializer v1.0.0
    '
    ' Only serializes numerals between zero and nine.

    Private Const intTotal_ASCIICodes As Integer = 10
    Private intRandom_Number_Accumulator_Seed As Integer
    ''' <summary>
    ''' The upper bound of 10 gives 11 entries. The constructor fills 0..9 with their own values,
    ''' and neither Verify_Inbounds nor the difference step in Deserialize ever yields index 10.
    ''' </summary>
    Private ASCIICodes(intTotal_ASCIICodes) As Int16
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

    Public Sub New()
        Dim Array_Index As Int16
        For Array_Index = 0 To 9
            ASCIICodes(Array_Index) = Array_Index
        Next
    End Sub

    ''' <summary>
    ''' Turns a one-character digit string into its numeric value by implicit conversion. A
    ''' non-numeric character makes the conversion throw, and nothing here catches it.
    ''' </summary>
    Private Function Return_Index(ByVal ASCIICode As String) As Int16
        Return ASCIICode
    End Function

    ''' <summary>
    ''' Wraps a sum into 0..9 by subtracting 10 repeatedly, so 17 becomes 7.
    ''' </summary>
    Private Function Verify_Inbounds(ByVal Array_Index As Int16) As Int16
        If Array_Index > 9 Then
            Verify_Inbounds = Array_Index - intTotal_ASCIICodes
            Verify_Inbounds = Verify_Inbounds(Verify_Inbounds)
        Else
            Verify_Inbounds = Array_Index
        End If
    End Function

    ''' <summary>
    ''' Same generator as in RFE: returns a rounded random value between Min and Max as a string,
    ''' and feeds and bounds its own accumulator.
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
        If intRandom_Number_Accumulator_Seed > 1000000 Then
            intRandom_Number_Accumulator_Seed = Random_Number
        End If
    End Function

    ' Variable Recursions controls how many times the data is serialized.
    Public Function Serialize(ByVal Incoming_String As String, Optional ByVal Recursions As Int16 = 4) As String
        If Incoming_String = "" Or Key <> "*NorlaLorSecretKey*" Then            ' <-------- SEE TOP OF CLASS FOR INFO
            Return Incoming_String
        End If
        ' The random leading digit 0..9 is the digit Deserialize drops. Example: input 7 with
        ' prefix 3 gives 37. The first output is 3+7 = 10, wrapped to 0, then 10+7 = 17 wraps to
        ' 7, producing 07.
        Incoming_String = ASCIICodes(CInt(Random_Number(0, 9))) & Incoming_String
        Dim Incoming_String_Length As Int16 = Len(Incoming_String)
        Dim Array_Index, Previous_Array_Base_Index, Current_Array_Base_Index As Int16
        Previous_Array_Base_Index = Return_Index(Mid(Incoming_String, 1, 1)) + Return_Index(Mid(Incoming_String, 2, 1))
        Serialize = ASCIICodes(Verify_Inbounds(Previous_Array_Base_Index))
        For Array_Index = 2 To Incoming_String_Length
            Current_Array_Base_Index = Previous_Array_Base_Index + Return_Index(Mid(Incoming_String, Array_Index, 1))
            Previous_Array_Base_Index = Verify_Inbounds(Current_Array_Base_Index)
            Serialize = Serialize & ASCIICodes(Previous_Array_Base_Index)
        Next
        ' The default of 4 means five passes in total, adding five digits.
        If Recursions > 0 Then
            Serialize = Serialize(Serialize, Recursions - 1)
        End If
    End Function

    ' Variable Recursions controls how many times the data is deserialized.
    Public Function Deserialize(ByVal Incoming_String As String, Optional ByVal Recursions As Int16 = 4) As String
        If Incoming_String = "" Or Key <> "*NorlaLorSecretKey*" Then            ' <-------- SEE TOP OF CLASS FOR INFO
            Return Incoming_String
        End If
        ' Walks right to left, taking each digit minus its left neighbour and adding 10 when the
        ' result would be negative. For 07 that gives 7-0 = 7, and the leading digit is dropped. A
        ' single-digit string yields an empty result.
        Dim Incoming_String_Length As Int16 = Len(Incoming_String)
        Dim Array_Index, Previous_Array_Base_Index, Current_Array_Base_Index As Int16
        Deserialize = ""
        For Array_Index = Incoming_String_Length To 2 Step -1
            Current_Array_Base_Index = Return_Index(Mid(Incoming_String, Array_Index, 1))
            Previous_Array_Base_Index = Return_Index(Mid(Incoming_String, Array_Index - 1, 1))
            If Current_Array_Base_Index < Previous_Array_Base_Index Then
                Current_Array_Base_Index = Current_Array_Base_Index + intTotal_ASCIICodes
            End If
            Deserialize = ASCIICodes(Current_Array_Base_Index - Previous_Array_Base_Index) & Deserialize
        Next
        ' Only the same count Serialize used returns the original digits.
        If Recursions > 0 Then
            Deserialize = Deserialize(Deserialize, Recursions - 1)
        End If
    End Function

End Class
