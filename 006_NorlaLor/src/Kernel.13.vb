' Builds a lookup table of per-company values from Aff1 to Aff40. First, every cell from 0 to 40
' in both dimensions is set to 1. Then the company records are walked with Nav.db_User_Companies,
' starting with "first" and moving on with "next". For each record reached, the User_Companies
' entry at idxUser_Companies is copied into the next row. Rows follow the order in which records
' are visited, not their positions in User_Companies.
Partial Module Kernel
    Partial Public Class Ques

        ''' <summary>
        ''' Fills the table in place: row n + 1 holds company n's Aff1 to Aff40 in columns 1 to 40,
        ''' the same shape Return_AFF_Values reads. Its upper bounds must be at least 40 and 40, and
        ''' the first must also cover the company count.
        ''' </summary>
        Private Sub Load_AFF_Values(ByRef Aff As Array)
            ' Short counters cover the range 0 to 40 used by both loops.
            Dim jx As Short, kx As Short
            ' Every entry, indices 0 to 40 inclusive (41 by 41), starts at 1.
            For jx = 0 To 40
                For kx = 0 To 40
                    ' Aff is typed As Array, so these two-index writes are resolved at run time;
                    ' an array of another rank, or with smaller bounds, fails here on the first
                    ' write it cannot take.
                    Aff(jx, kx) = 1
                Next kx
            Next jx
            ' jcx counts the companies copied so far and picks the target row as jcx + 1.
            Dim jcx As Short
            ' Company rows start at 1, so row 0 is never written.
            jcx = 0
            ' With no first company, the rows keep their default.
            If Nav.db_User_Companies("first", True) Then
                ' The body runs once for the record found by "first", then once more for each
                ' "next" call that returns True. Each pass reads whichever entry idxUser_Companies
                ' names after the latest navigation call.
                Do 'User_Companies
                    ' Copies go to columns 1 to 40. This method never changes
                    ' idxUser_Companies.
                    Aff(jcx + 1, 1) = User_Companies(idxUser_Companies).Aff1
                    ' For example, the third company visited has jcx = 2, so its values land in
                    ' row 3, columns 1 to 40.
                    Aff(jcx + 1, 2) = User_Companies(idxUser_Companies).Aff2
                    Aff(jcx + 1, 3) = User_Companies(idxUser_Companies).Aff3
                    Aff(jcx + 1, 4) = User_Companies(idxUser_Companies).Aff4
                    Aff(jcx + 1, 5) = User_Companies(idxUser_Companies).Aff5
                    Aff(jcx + 1, 6) = User_Companies(idxUser_Companies).Aff6
                    Aff(jcx + 1, 7) = User_Companies(idxUser_Companies).Aff7
                    Aff(jcx + 1, 8) = User_Companies(idxUser_Companies).Aff8
                    Aff(jcx + 1, 9) = User_Companies(idxUser_Companies).Aff9
                    Aff(jcx + 1, 10) = User_Companies(idxUser_Companies).Aff10
                    Aff(jcx + 1, 11) = User_Companies(idxUser_Companies).Aff11
                    Aff(jcx + 1, 12) = User_Companies(idxUser_Companies).Aff12
                    Aff(jcx + 1, 13) = User_Companies(idxUser_Companies).Aff13
                    Aff(jcx + 1, 14) = User_Companies(idxUser_Companies).Aff14
                    Aff(jcx + 1, 15) = User_Companies(idxUser_Companies).Aff15
                    Aff(jcx + 1, 16) = User_Companies(idxUser_Companies).Aff16
                    Aff(jcx + 1, 17) = User_Companies(idxUser_Companies).Aff17
                    Aff(jcx + 1, 18) = User_Companies(idxUser_Companies).Aff18
                    Aff(jcx + 1, 19) = User_Companies(idxUser_Companies).Aff19
                    Aff(jcx + 1, 20) = User_Companies(idxUser_Companies).Aff20
                    Aff(jcx + 1, 21) = User_Companies(idxUser_Companies).Aff21
                    Aff(jcx + 1, 22) = User_Companies(idxUser_Companies).Aff22
                    Aff(jcx + 1, 23) = User_Companies(idxUser_Companies).Aff23
                    Aff(jcx + 1, 24) = User_Companies(idxUser_Companies).Aff24
                    Aff(jcx + 1, 25) = User_Companies(idxUser_Companies).Aff25
                    Aff(jcx + 1, 26) = User_Companies(idxUser_Companies).Aff26
                    Aff(jcx + 1, 27) = User_Companies(idxUser_Companies).Aff27
                    Aff(jcx + 1, 28) = User_Companies(idxUser_Companies).Aff28
                    Aff(jcx + 1, 29) = User_Companies(idxUser_Companies).Aff29
                    Aff(jcx + 1, 30) = User_Companies(idxUser_Companies).Aff30
                    Aff(jcx + 1, 31) = User_Companies(idxUser_Companies).Aff31
                    Aff(jcx + 1, 32) = User_Companies(idxUser_Companies).Aff32
                    Aff(jcx + 1, 33) = User_Companies(idxUser_Companies).Aff33
                    Aff(jcx + 1, 34) = User_Companies(idxUser_Companies).Aff34
                    Aff(jcx + 1, 35) = User_Companies(idxUser_Companies).Aff35
                    Aff(jcx + 1, 36) = User_Companies(idxUser_Companies).Aff36
                    Aff(jcx + 1, 37) = User_Companies(idxUser_Companies).Aff37
                    Aff(jcx + 1, 38) = User_Companies(idxUser_Companies).Aff38
                    Aff(jcx + 1, 39) = User_Companies(idxUser_Companies).Aff39
                    Aff(jcx + 1, 40) = User_Companies(idxUser_Companies).Aff40
                    ' After N companies, rows 1 to N hold copied values and rows N + 1 to 40 stay
                    ' at 1; column 0 of every row in that range also stays at 1.
                    jcx += 1
                Loop Until Nav.db_User_Companies("next", True) = False
            End If
        End Sub

    End Class
End Module
