Partial Module Kernel
    Partial Public Class Ques

        ''' <summary>
        ''' Fills the table in place. It is indexed late-bound, so Aff must be three-dimensional.
        ''' Its upper bounds must be at least 40, 40 and 50, and the first must also cover the
        ''' company count.
        ''' </summary>
        Private Sub Load_AFF_Values(ByRef Aff As Array)
            Dim jx As Short, kx As Short
            ' Only layer 50 is defaulted, across indices 0 to 40 inclusive (41 by 41 entries). No
            ' other layer is cleared here.
            For jx = 0 To 40
                For kx = 0 To 40
                    Aff(jx, kx, 50) = 1
                Next kx
            Next jx
            Dim jcx As Short
            ' Company rows start at 1, so row 0 of layer 1 is never written.
            jcx = 0
            ' With no first company, layer 1 keeps whatever it held before.
            If Nav.db_User_Companies("first", True) Then
                Do 'User_Companies
                    ' Copies go to layer 1 at columns 1 to 40. This method never changes
                    ' idxUser_Companies.
                    Aff(jcx + 1, 1, 1) = User_Companies(idxUser_Companies).Aff1
                    Aff(jcx + 1, 2, 1) = User_Companies(idxUser_Companies).Aff2
                    Aff(jcx + 1, 3, 1) = User_Companies(idxUser_Companies).Aff3
                    Aff(jcx + 1, 4, 1) = User_Companies(idxUser_Companies).Aff4
                    Aff(jcx + 1, 5, 1) = User_Companies(idxUser_Companies).Aff5
                    Aff(jcx + 1, 6, 1) = User_Companies(idxUser_Companies).Aff6
                    Aff(jcx + 1, 7, 1) = User_Companies(idxUser_Companies).Aff7
                    Aff(jcx + 1, 8, 1) = User_Companies(idxUser_Companies).Aff8
                    Aff(jcx + 1, 9, 1) = User_Companies(idxUser_Companies).Aff9
                    Aff(jcx + 1, 10, 1) = User_Companies(idxUser_Companies).Aff10
                    Aff(jcx + 1, 11, 1) = User_Companies(idxUser_Companies).Aff11
                    Aff(jcx + 1, 12, 1) = User_Companies(idxUser_Companies).Aff12
                    Aff(jcx + 1, 13, 1) = User_Companies(idxUser_Companies).Aff13
                    Aff(jcx + 1, 14, 1) = User_Companies(idxUser_Companies).Aff14
                    Aff(jcx + 1, 15, 1) = User_Companies(idxUser_Companies).Aff15
                    Aff(jcx + 1, 16, 1) = User_Companies(idxUser_Companies).Aff16
                    Aff(jcx + 1, 17, 1) = User_Companies(idxUser_Companies).Aff17
                    Aff(jcx + 1, 18, 1) = User_Companies(idxUser_Companies).Aff18
                    Aff(jcx + 1, 19, 1) = User_Companies(idxUser_Companies).Aff19
                    Aff(jcx + 1, 20, 1) = User_Companies(idxUser_Companies).Aff20
                    Aff(jcx + 1, 21, 1) = User_Companies(idxUser_Companies).Aff21
                    Aff(jcx + 1, 22, 1) = User_Companies(idxUser_Companies).Aff22
                    Aff(jcx + 1, 23, 1) = User_Companies(idxUser_Companies).Aff23
                    Aff(jcx + 1, 24, 1) = User_Companies(idxUser_Companies).Aff24
                    Aff(jcx + 1, 25, 1) = User_Companies(idxUser_Companies).Aff25
                    Aff(jcx + 1, 26, 1) = User_Companies(idxUser_Companies).Aff26
                    Aff(jcx + 1, 27, 1) = User_Companies(idxUser_Companies).Aff27
                    Aff(jcx + 1, 28, 1) = User_Companies(idxUser_Companies).Aff28
                    Aff(jcx + 1, 29, 1) = User_Companies(idxUser_Companies).Aff29
                    Aff(jcx + 1, 30, 1) = User_Companies(idxUser_Companies).Aff30
                    Aff(jcx + 1, 31, 1) = User_Companies(idxUser_Companies).Aff31
                    Aff(jcx + 1, 32, 1) = User_Companies(idxUser_Companies).Aff32
                    Aff(jcx + 1, 33, 1) = User_Companies(idxUser_Companies).Aff33
                    Aff(jcx + 1, 34, 1) = User_Companies(idxUser_Companies).Aff34
                    Aff(jcx + 1, 35, 1) = User_Companies(idxUser_Companies).Aff35
                    Aff(jcx + 1, 36, 1) = User_Companies(idxUser_Companies).Aff36
                    Aff(jcx + 1, 37, 1) = User_Companies(idxUser_Companies).Aff37
                    Aff(jcx + 1, 38, 1) = User_Companies(idxUser_Companies).Aff38
                    Aff(jcx + 1, 39, 1) = User_Companies(idxUser_Companies).Aff39
                    Aff(jcx + 1, 40, 1) = User_Companies(idxUser_Companies).Aff40
                    ' After n companies, rows 1 to n hold their values. Rows above n are not
                    ' reset.
                    jcx += 1
                Loop Until Nav.db_User_Companies("next", True) = False
            End If
        End Sub

    End Class
End Module
