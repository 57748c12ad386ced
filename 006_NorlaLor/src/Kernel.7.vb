' Copies the twenty numbered file entries of one mission into caller-supplied arrays, so the
' fields Tag1 to Tag20, Insertion1 to Insertion20 and Removal1 to Removal20 become positions 1 to
' 20. The mission is chosen by idxMission. The Boolean flag picks whether it is read from
' Data_Missions or from User_Missions. The flag defaults to False, so a caller that omits it reads
' from User_Missions. The sub keeps no state of its own. Each call reads the chosen record afresh
' and writes straight into the arrays it is given.
Imports System.Environment
Imports System.Security.Cryptography

Partial Module Kernel
    ''' <summary>
    ''' Copies one mission's twenty file slots into three parallel arrays that share an index, so
    ''' slot i of MCFile_Tags, Insertion_Keys and Removal_Keys all describe the same file. Each
    ''' array needs an upper bound of at least 20, because slots are written from 1 to 20. Index 0
    ''' and any slot past 20 are never touched and keep whatever the caller left in them.
    ''' </summary>
    Public Sub Load_MCFiles(ByVal idxMission As Short, ByRef MCFile_Tags As System.Array, ByRef Insertion_Keys As System.Array, ByRef Removal_Keys As System.Array, Optional ByVal blnUse_Data_Missions As Boolean = False)

        'Load Files of Mission
        If blnUse_Data_Missions = True Then
            ' Each slot is written as tag, then insertion key, then removal key. If an array is
            ' shorter than 20, the first store past its bound throws. The slots before it are
            ' already filled, so the caller is left with a partly loaded set.
            MCFile_Tags(1) = Data_Missions(idxMission).MCFiles.Tag1
            ' For example, with idxMission = 3 and the flag True, this block puts
            ' Data_Missions(3).MCFiles.Tag1, Insertion1 and Removal1 into position 1 of the three
            ' arrays. The block for slot 7 does the same with Tag7, Insertion7 and Removal7.
            Insertion_Keys(1) = Data_Missions(idxMission).MCFiles.Insertion1
            ' The arrays are typed only as System.Array, so whether a value fits an array's
            ' element type is settled at run time, when this store happens, not at compile time.
            Removal_Keys(1) = Data_Missions(idxMission).MCFiles.Removal1

            ' The array index equals the field number, so there is no offset to apply: field N
            ' lands in position N.
            MCFile_Tags(2) = Data_Missions(idxMission).MCFiles.Tag2
            Insertion_Keys(2) = Data_Missions(idxMission).MCFiles.Insertion2
            Removal_Keys(2) = Data_Missions(idxMission).MCFiles.Removal2

            MCFile_Tags(3) = Data_Missions(idxMission).MCFiles.Tag3
            Insertion_Keys(3) = Data_Missions(idxMission).MCFiles.Insertion3
            Removal_Keys(3) = Data_Missions(idxMission).MCFiles.Removal3

            MCFile_Tags(4) = Data_Missions(idxMission).MCFiles.Tag4
            Insertion_Keys(4) = Data_Missions(idxMission).MCFiles.Insertion4
            Removal_Keys(4) = Data_Missions(idxMission).MCFiles.Removal4

            MCFile_Tags(5) = Data_Missions(idxMission).MCFiles.Tag5
            Insertion_Keys(5) = Data_Missions(idxMission).MCFiles.Insertion5
            Removal_Keys(5) = Data_Missions(idxMission).MCFiles.Removal5

            MCFile_Tags(6) = Data_Missions(idxMission).MCFiles.Tag6
            Insertion_Keys(6) = Data_Missions(idxMission).MCFiles.Insertion6
            Removal_Keys(6) = Data_Missions(idxMission).MCFiles.Removal6

            MCFile_Tags(7) = Data_Missions(idxMission).MCFiles.Tag7
            Insertion_Keys(7) = Data_Missions(idxMission).MCFiles.Insertion7
            Removal_Keys(7) = Data_Missions(idxMission).MCFiles.Removal7

            MCFile_Tags(8) = Data_Missions(idxMission).MCFiles.Tag8
            Insertion_Keys(8) = Data_Missions(idxMission).MCFiles.Insertion8
            Removal_Keys(8) = Data_Missions(idxMission).MCFiles.Removal8

            MCFile_Tags(9) = Data_Missions(idxMission).MCFiles.Tag9
            Insertion_Keys(9) = Data_Missions(idxMission).MCFiles.Insertion9
            Removal_Keys(9) = Data_Missions(idxMission).MCFiles.Removal9

            ' Every slot is copied unconditionally, even when a field holds no file. The copy
            ' neither skips nor compacts entries, so a gap in the record stays a gap at the same
            ' index in all three arrays.
            MCFile_Tags(10) = Data_Missions(idxMission).MCFiles.Tag10
            Insertion_Keys(10) = Data_Missions(idxMission).MCFiles.Insertion10
            Removal_Keys(10) = Data_Missions(idxMission).MCFiles.Removal10

            MCFile_Tags(11) = Data_Missions(idxMission).MCFiles.Tag11
            Insertion_Keys(11) = Data_Missions(idxMission).MCFiles.Insertion11
            Removal_Keys(11) = Data_Missions(idxMission).MCFiles.Removal11

            MCFile_Tags(12) = Data_Missions(idxMission).MCFiles.Tag12
            Insertion_Keys(12) = Data_Missions(idxMission).MCFiles.Insertion12
            Removal_Keys(12) = Data_Missions(idxMission).MCFiles.Removal12

            MCFile_Tags(13) = Data_Missions(idxMission).MCFiles.Tag13
            Insertion_Keys(13) = Data_Missions(idxMission).MCFiles.Insertion13
            Removal_Keys(13) = Data_Missions(idxMission).MCFiles.Removal13

            MCFile_Tags(14) = Data_Missions(idxMission).MCFiles.Tag14
            Insertion_Keys(14) = Data_Missions(idxMission).MCFiles.Insertion14
            Removal_Keys(14) = Data_Missions(idxMission).MCFiles.Removal14

            MCFile_Tags(15) = Data_Missions(idxMission).MCFiles.Tag15
            Insertion_Keys(15) = Data_Missions(idxMission).MCFiles.Insertion15
            ' A slot's tag and both of its keys are read from the same record. After a call that
            ' returns normally, the three values at any index from 1 to 20 come from one mission
            ' and one source.
            Removal_Keys(15) = Data_Missions(idxMission).MCFiles.Removal15

            MCFile_Tags(16) = Data_Missions(idxMission).MCFiles.Tag16
            Insertion_Keys(16) = Data_Missions(idxMission).MCFiles.Insertion16
            Removal_Keys(16) = Data_Missions(idxMission).MCFiles.Removal16

            MCFile_Tags(17) = Data_Missions(idxMission).MCFiles.Tag17
            Insertion_Keys(17) = Data_Missions(idxMission).MCFiles.Insertion17
            Removal_Keys(17) = Data_Missions(idxMission).MCFiles.Removal17

            MCFile_Tags(18) = Data_Missions(idxMission).MCFiles.Tag18
            Insertion_Keys(18) = Data_Missions(idxMission).MCFiles.Insertion18
            Removal_Keys(18) = Data_Missions(idxMission).MCFiles.Removal18

            MCFile_Tags(19) = Data_Missions(idxMission).MCFiles.Tag19
            Insertion_Keys(19) = Data_Missions(idxMission).MCFiles.Insertion19
            Removal_Keys(19) = Data_Missions(idxMission).MCFiles.Removal19

            ' Slot 20 is the last one copied. Raising the file count means adding matching Tag,
            ' Insertion and Removal fields and a new block in both branches.
            MCFile_Tags(20) = Data_Missions(idxMission).MCFiles.Tag20
            Insertion_Keys(20) = Data_Missions(idxMission).MCFiles.Insertion20
            ' The Data_Missions branch ends here, and the sub returns without reading back or
            ' checking any value it copied.
            Removal_Keys(20) = Data_Missions(idxMission).MCFiles.Removal20
        Else
            ' This branch must mirror the one above slot for slot, because both fill the same
            ' parallel arrays. A change to one branch has to be made in the other as well.
            MCFile_Tags(1) = User_Missions(idxMission).MCFiles.Tag1
            ' The False default lands here, so a call that passes only the index and the arrays
            ' loads from User_Missions. Here idxMission indexes User_Missions, so the same number
            ' names a User_Missions record, not a Data_Missions one.
            Insertion_Keys(1) = User_Missions(idxMission).MCFiles.Insertion1
            ' The sub writes into elements of the arrays the caller passed and never assigns new
            ' arrays to the parameters. The results therefore reach the caller through those same
            ' array objects, not through ByRef.
            Removal_Keys(1) = User_Missions(idxMission).MCFiles.Removal1

            MCFile_Tags(2) = User_Missions(idxMission).MCFiles.Tag2
            Insertion_Keys(2) = User_Missions(idxMission).MCFiles.Insertion2
            Removal_Keys(2) = User_Missions(idxMission).MCFiles.Removal2

            MCFile_Tags(3) = User_Missions(idxMission).MCFiles.Tag3
            Insertion_Keys(3) = User_Missions(idxMission).MCFiles.Insertion3
            Removal_Keys(3) = User_Missions(idxMission).MCFiles.Removal3

            MCFile_Tags(4) = User_Missions(idxMission).MCFiles.Tag4
            Insertion_Keys(4) = User_Missions(idxMission).MCFiles.Insertion4
            Removal_Keys(4) = User_Missions(idxMission).MCFiles.Removal4

            MCFile_Tags(5) = User_Missions(idxMission).MCFiles.Tag5
            Insertion_Keys(5) = User_Missions(idxMission).MCFiles.Insertion5
            Removal_Keys(5) = User_Missions(idxMission).MCFiles.Removal5

            MCFile_Tags(6) = User_Missions(idxMission).MCFiles.Tag6
            Insertion_Keys(6) = User_Missions(idxMission).MCFiles.Insertion6
            Removal_Keys(6) = User_Missions(idxMission).MCFiles.Removal6

            MCFile_Tags(7) = User_Missions(idxMission).MCFiles.Tag7
            Insertion_Keys(7) = User_Missions(idxMission).MCFiles.Insertion7
            Removal_Keys(7) = User_Missions(idxMission).MCFiles.Removal7

            MCFile_Tags(8) = User_Missions(idxMission).MCFiles.Tag8
            Insertion_Keys(8) = User_Missions(idxMission).MCFiles.Insertion8
            Removal_Keys(8) = User_Missions(idxMission).MCFiles.Removal8

            MCFile_Tags(9) = User_Missions(idxMission).MCFiles.Tag9
            Insertion_Keys(9) = User_Missions(idxMission).MCFiles.Insertion9
            Removal_Keys(9) = User_Missions(idxMission).MCFiles.Removal9

            ' Both branches write the same positions, 1 to 20. A caller that flips the flag
            ' between calls overwrites every loaded slot, so no values from the other source
            ' remain in that range.
            MCFile_Tags(10) = User_Missions(idxMission).MCFiles.Tag10
            Insertion_Keys(10) = User_Missions(idxMission).MCFiles.Insertion10
            Removal_Keys(10) = User_Missions(idxMission).MCFiles.Removal10

            MCFile_Tags(11) = User_Missions(idxMission).MCFiles.Tag11
            Insertion_Keys(11) = User_Missions(idxMission).MCFiles.Insertion11
            Removal_Keys(11) = User_Missions(idxMission).MCFiles.Removal11

            MCFile_Tags(12) = User_Missions(idxMission).MCFiles.Tag12
            Insertion_Keys(12) = User_Missions(idxMission).MCFiles.Insertion12
            Removal_Keys(12) = User_Missions(idxMission).MCFiles.Removal12

            MCFile_Tags(13) = User_Missions(idxMission).MCFiles.Tag13
            Insertion_Keys(13) = User_Missions(idxMission).MCFiles.Insertion13
            Removal_Keys(13) = User_Missions(idxMission).MCFiles.Removal13

            MCFile_Tags(14) = User_Missions(idxMission).MCFiles.Tag14
            Insertion_Keys(14) = User_Missions(idxMission).MCFiles.Insertion14
            Removal_Keys(14) = User_Missions(idxMission).MCFiles.Removal14

            MCFile_Tags(15) = User_Missions(idxMission).MCFiles.Tag15
            Insertion_Keys(15) = User_Missions(idxMission).MCFiles.Insertion15
            Removal_Keys(15) = User_Missions(idxMission).MCFiles.Removal15

            MCFile_Tags(16) = User_Missions(idxMission).MCFiles.Tag16
            Insertion_Keys(16) = User_Missions(idxMission).MCFiles.Insertion16
            Removal_Keys(16) = User_Missions(idxMission).MCFiles.Removal16

            MCFile_Tags(17) = User_Missions(idxMission).MCFiles.Tag17
            Insertion_Keys(17) = User_Missions(idxMission).MCFiles.Insertion17
            Removal_Keys(17) = User_Missions(idxMission).MCFiles.Removal17

            MCFile_Tags(18) = User_Missions(idxMission).MCFiles.Tag18
            Insertion_Keys(18) = User_Missions(idxMission).MCFiles.Insertion18
            Removal_Keys(18) = User_Missions(idxMission).MCFiles.Removal18

            MCFile_Tags(19) = User_Missions(idxMission).MCFiles.Tag19
            Insertion_Keys(19) = User_Missions(idxMission).MCFiles.Insertion19
            Removal_Keys(19) = User_Missions(idxMission).MCFiles.Removal19

            ' As in the other branch, position 20 is the last store, and only positions 1 to 20
            ' change, whichever source is used.
            MCFile_Tags(20) = User_Missions(idxMission).MCFiles.Tag20
            Insertion_Keys(20) = User_Missions(idxMission).MCFiles.Insertion20
            Removal_Keys(20) = User_Missions(idxMission).MCFiles.Removal20
        End If
    End Sub
End Module
