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

        ''' <summary>
        ''' Queue codes under the names Kernel.10.vb requeues by (the same values as
        ''' Ques.sctQUE_Identifiers). The offer and the mailbox poll share code 2, whose handler
        ''' polls the vendor mailbox and repeats the offer while the player is not subscribed.
        ''' </summary>
        Public Enum QUE_ID As Short
            [Error] = 0
            Offer_SS_Subscription = 2
            Subscription = 2
            Private_Encrypt_Count_Down = 23
            Public_Encrypt_Count_Down = 24
            Decompress_Count_Down = 25
            Compress_Count_Down = 26
            SS_Subscription_Countdown = 28
        End Enum

    End Class

End Namespace
