' Round-trips text through RFE's Encrypt/Decrypt and numerals through Serializer's
' Serialize/Deserialize using the shared Key constant. It also checks that text passes through
' both untouched without that key.
Imports Xunit

Public Class RFETests

    Private Const Key As String = "*NorlaLorSecretKey*"

    <Fact>
    Public Sub Encrypt_then_Decrypt_gives_the_text_back_with_the_key()
        Dim Engine As New RFE.RFE With {.Activation_Key = Key}
        Dim strText As String = "Connect to 121.54.97.35 and Upload"
        Dim strSecret As String = Engine.Encrypt(strText)
        Assert.NotEqual(strText, strSecret)
        Assert.Equal(strText, Engine.Decrypt(strSecret))
    End Sub

    <Fact>
    Public Sub A_text_longer_than_a_Short_can_count_goes_there_and_back()
        Dim Engine As New RFE.RFE With {.Activation_Key = Key}
        ' Ten characters repeated 3300 times gives 33000 characters, past a Short's 32767.
        Dim strText As String = String.Concat(Enumerable.Repeat("Connect 10", 3300))
        Assert.Equal(strText, Engine.Decrypt(Engine.Encrypt(strText, 0), 0))
    End Sub

    <Fact>
    Public Sub Serialize_then_Deserialize_gives_the_numerals_back_with_the_key()
        Dim Engine As New RFE.Serializer With {.Activation_Key = Key}
        Dim strSerial As String = Engine.Serialize("4096123")
        ' Serializing must change the numerals, so the round trip below proves more than a
        ' pass-through.
        Assert.NotEqual("4096123", strSerial)
        Assert.Equal("4096123", Engine.Deserialize(strSerial))
    End Sub

    <Fact>
    Public Sub Without_the_key_text_passes_through_unchanged()
        ' A key other than Key, and a Serializer given no key at all, both leave the text as it
        ' is.
        Dim Engine As New RFE.RFE With {.Activation_Key = "placeholder"}
        Dim Numbers As New RFE.Serializer
        Assert.Equal("plain text", Engine.Encrypt("plain text"))
        Assert.Equal("plain text", Engine.Decrypt("plain text"))
        Assert.Equal("12345", Numbers.Serialize("12345"))
        Assert.Equal("12345", Numbers.Deserialize("12345"))
    End Sub

End Class
