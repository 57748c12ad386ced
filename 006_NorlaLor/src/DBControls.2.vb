' Adds records for the current user to the in-memory User_PC, User_Finance, User_Virus,
' User_Hardware, User_Companies and User_QUE tables, with one function per table. Each function
' saves the table's shared index and asks RowSalvager for a slot. On -1 it restores the index,
' prompts the operator and returns False. Otherwise, inside a Try, it raises the logical and
' actual record counts, marks the slot active, sets the owner from User_Data(idxUser_Data) and
' writes the fields. Any exception sends the slot to the matching Delete method and returns False,
' so idxUser_Data must point at the current user before any call.
Partial Module DBControls
    Partial Class Add_Record

        ''' <summary>
        ''' Writes one User_PC row for the current user and returns True when it is stored, or False
        ''' when no slot is free or a write throws. The arguments are stored as given, and
        ''' intPCQ_Version arrives as a String.
        ''' </summary>
        Function db_User_PC(ByVal intSoftwareAge As Integer, ByVal intPCQ_Version As String, ByVal intPCQ_Space As Integer, ByVal strNotebook_Model As String, ByVal intBenchmark As Short, ByVal intBandwidth As Integer, ByVal strIP As String, ByVal blnFirewall As Boolean) As Boolean

            ' The shared idxUser_PC is overwritten on the next line, so its prior value is kept
            ' here to put back if no slot is found. The index then stays on the last valid record
            ' instead of holding -1.
            Dim temp_idx As Integer = idxUser_PC 'GET INDEX OF PREVIOUS RECORD ABOUT TO BE ADDED (JUST IN CASE OF EXCEPTION)
            idxUser_PC = RowSalvager("User_PC")  'Get a RecordID through Salvage Operation OR if none is found increment    
            ' -1 is RowSalvager's no-slot result. Nothing has been counted or written yet, so the
            ' index is the only thing to restore.
            If idxUser_PC = -1 Then
                idxUser_PC = temp_idx
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_PC_FileName, False, 1, False, True)
                ' No return value is set before Exit Function, so this Boolean function returns
                ' its default, False, which is the same result a failed write gives the caller.
                Exit Function
            End If

            'STORE INFORMATION IN DATA STRUCTURES
            Try
                ' The logical count rises before any write, and the delete in the Catch lowers it
                ' again. The actual count grows only while it is below the table length from
                ' GetLength(0), so it never passes that length.
                intUser_PC_Records = intUser_PC_Records + 1
                If intUser_PC_Actual_Records < User_PC.GetLength(0) Then
                    intUser_PC_Actual_Records = intUser_PC_Actual_Records + 1
                End If

                User_PC(idxUser_PC).blnActive_Record = True
                ' The owner is the name in the User_Data row at idxUser_Data, so that index must
                ' name the current user before the call. If it is out of range, the exception
                ' lands in the Catch and the slot is deleted.
                User_PC(idxUser_PC).strOwner = User_Data(idxUser_Data).strName

                ' Each of the eight arguments overwrites its field, so those fields keep nothing
                ' from a record that earlier used a salvaged slot.
                With User_PC(idxUser_PC)
                    .intSoftwareAge = intSoftwareAge
                    .intPCQ_Version = intPCQ_Version
                    .intPCQ_Space = intPCQ_Space
                    .strNotebook_Model = strNotebook_Model
                    .intBenchmark = intBenchmark
                    .intBandwidth = intBandwidth
                    .strIP = strIP
                    .blnFirewall = blnFirewall
                End With

            Catch
                ' The slot is handed to Delete.db_User_PC, which lowers the count.
                Delete.db_User_PC(idxUser_PC)
                Return False
            End Try

            ' True is reached only when every assignment in the Try has completed.
            Return True

        End Function

        ''' <summary>
        ''' Records a money movement for the current user and adjusts
        ''' User_Data(idxUser_Data).intBalance according to strToFrom, compared in lower case. The
        ''' values 'to' and 'deduction' subtract intAmount, and 'from' and 'deposit' add it. Any
        ''' other value stores the row and leaves the balance as it was.
        ''' </summary>
        Function db_User_Finance(ByVal strToFrom As String, ByVal strContact As String, ByVal strContactNumber As String, ByVal intAmount As Integer, ByVal strLocal_Time As String) As Boolean
            Dim temp_idx As Integer = idxUser_Finance 'GET INDEX OF PREVIOUS RECORD ABOUT TO BE ADDED (JUST IN CASE OF EXCEPTION)
            ' The balance is checked only for an outgoing 'to', and before a slot is taken, so a
            ' refusal leaves the table, counts and index unchanged. For example, with a balance of
            ' 100, an amount of 150 gives 100 < 150 and jumps to Not_Enough_Funds, while an amount
            ' of 30 passes. strToFrom must not be Nothing, because ToLower here runs outside the
            ' Try.
            If strToFrom.ToLower = "to" Then
                If User_Data(idxUser_Data).intBalance < intAmount Then GoTo Not_Enough_Funds
            End If

            idxUser_Finance = RowSalvager("User_Finance")  'Get a RecordID through Salvage Operation OR if none is found increment    
            If idxUser_Finance = -1 Then
                idxUser_Finance = temp_idx
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_Finance_FileName, False, 1, False, True)
                ' As with the funds refusal, this exit returns False with the counts and the
                ' user's balance not yet touched.
                Exit Function
            End If

            'STORE INFORMATION IN DATA STRUCTURES
            Try
                intUser_Finance_Records = intUser_Finance_Records + 1
                If intUser_Finance_Actual_Records < User_Finance.GetLength(0) Then
                    intUser_Finance_Actual_Records = intUser_Finance_Actual_Records + 1
                End If

                User_Finance(idxUser_Finance).blnActive_Record = True
                User_Finance(idxUser_Finance).strOwner = User_Data(idxUser_Data).strName
                User_Finance(idxUser_Finance).strAccountNumber = User_Data(idxUser_Data).intAccount
                User_Finance(idxUser_Finance).strToFrom = strToFrom
                User_Finance(idxUser_Finance).strContact = strContact
                User_Finance(idxUser_Finance).strContactNumber = strContactNumber
                User_Finance(idxUser_Finance).intAmount = intAmount
                User_Finance(idxUser_Finance).strTimeDate = strLocal_Time

                ' The balance changes only after every field is written, so an exception in the
                ' writes above reaches the Catch while the balance is still intact. For example, a
                ' balance of 100 with 'To' and 30 leaves 70, and 'Deposit' with 30 leaves 130.
                If strToFrom.ToLower = "to" Then User_Data(idxUser_Data).intBalance -= intAmount
                If strToFrom.ToLower = "from" Then User_Data(idxUser_Data).intBalance += intAmount
                If strToFrom.ToLower = "deduction" Then User_Data(idxUser_Data).intBalance -= intAmount
                If strToFrom.ToLower = "deposit" Then User_Data(idxUser_Data).intBalance += intAmount

            Catch
                ' Only the row is removed here; the balance needs no undo because it is changed
                ' last. If the balance arithmetic itself throws, for example on overflow, its
                ' assignment never happens.
                Delete.db_User_Finance(idxUser_Finance)
                Return False
            End Try

            ' Success returns before the Not_Enough_Funds label. The jump from the funds check
            ' lands on that label and falls through End Function with no value set, so that case
            ' returns False.
            Return True

            'INCLUDE LABEL FOR OTHER RETURN CONDITIONS
Not_Enough_Funds:
        End Function

        ''' <summary>
        ''' Stores one User_Virus row for the current user, with each argument going to the field of
        ''' the same name, plus the active flag and the owner. It returns True when the row is
        ''' stored, or False when no slot is free or a write throws.
        ''' </summary>
        Function db_User_Virus(ByVal strName As String, ByVal strDescription As String, ByVal strPurpose As String, ByVal strClass As String, ByVal strInfects As String, ByVal decSize As Double, ByVal strBitrate As String, _
                                ByVal strStatus As String, ByVal intQuarantined As Short, ByVal intCodeSequence As Integer, ByVal blnMemoryResistant As Boolean, ByVal blnSizeStealth As Boolean, ByVal blnFullStealth As Boolean, _
                                ByVal blnEncrypting As Boolean, ByVal blnPolymorphic As Boolean, ByVal blnMimic As Boolean, ByVal strAI As String, ByVal intMalice As Integer, ByVal intUsed As Integer, _
                                ByVal intBuildTime As Integer, ByVal intWorkTime As Integer, ByVal strOrderDate As String, ByVal strProccessDate As String, ByVal decAV1 As Decimal, ByVal decAV2 As Decimal, ByVal decAV3 As Decimal, ByVal decAV4 As Decimal, ByVal decAV5 As Decimal, _
                                ByVal intTotalCost As Short, ByVal intUpgradeCost As Short) As Boolean

            Dim temp_idx As Integer = idxUser_Virus 'GET INDEX OF PREVIOUS RECORD ABOUT TO BE ADDED (JUST IN CASE OF EXCEPTION)
            idxUser_Virus = RowSalvager("User_Virus")  'Get a RecordID through Salvage Operation OR if none is found increment    
            If idxUser_Virus = -1 Then
                idxUser_Virus = temp_idx
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_Virus_FileName, False, 1, False, True)
                Exit Function
            End If

            'STORE INFORMATION IN DATA STRUCTURES
            Try
                intUser_Virus_Records = intUser_Virus_Records + 1
                If intUser_Virus_Actual_Records < User_Virus.GetLength(0) Then
                    intUser_Virus_Actual_Records = intUser_Virus_Actual_Records + 1
                End If

                ' The slot is marked active and given its owner before the remaining fields. If a
                ' later assignment throws, the Catch deletes a slot that is already live and only
                ' partly filled.
                User_Virus(idxUser_Virus).blnActive_Record = True
                User_Virus(idxUser_Virus).strName = strName
                User_Virus(idxUser_Virus).strOwner = User_Data(idxUser_Data).strName
                User_Virus(idxUser_Virus).strDescription = strDescription


                User_Virus(idxUser_Virus).strPurpose = strPurpose
                User_Virus(idxUser_Virus).strClass = strClass
                User_Virus(idxUser_Virus).strInfects = strInfects
                User_Virus(idxUser_Virus).decSize = decSize
                User_Virus(idxUser_Virus).strBitrate = strBitrate
                User_Virus(idxUser_Virus).strStatus = strStatus
                User_Virus(idxUser_Virus).intQuarantined = intQuarantined


                User_Virus(idxUser_Virus).intCodeSequence = intCodeSequence
                User_Virus(idxUser_Virus).blnMemoryResistant = blnMemoryResistant
                User_Virus(idxUser_Virus).blnSizeStealth = blnSizeStealth
                User_Virus(idxUser_Virus).blnFullStealth = blnFullStealth
                User_Virus(idxUser_Virus).blnEncrypting = blnEncrypting
                User_Virus(idxUser_Virus).blnPolymorphic = blnPolymorphic
                User_Virus(idxUser_Virus).blnMimic = blnMimic

                User_Virus(idxUser_Virus).strAI = strAI
                User_Virus(idxUser_Virus).intMalice = intMalice
                User_Virus(idxUser_Virus).intUsed = intUsed

                User_Virus(idxUser_Virus).intBuildTime = intBuildTime
                User_Virus(idxUser_Virus).intWorkTime = intWorkTime

                User_Virus(idxUser_Virus).strOrderDate = strOrderDate
                User_Virus(idxUser_Virus).strProccessDate = strProccessDate

                User_Virus(idxUser_Virus).decAV1 = decAV1
                User_Virus(idxUser_Virus).decAV2 = decAV2
                User_Virus(idxUser_Virus).decAV3 = decAV3
                User_Virus(idxUser_Virus).decAV4 = decAV4
                User_Virus(idxUser_Virus).decAV5 = decAV5


                User_Virus(idxUser_Virus).intTotalCost = intTotalCost
                User_Virus(idxUser_Virus).intUpgradeCost = intUpgradeCost

            Catch
                Delete.db_User_Virus(idxUser_Virus)
                Return False
            End Try

            Return True

        End Function

        ''' <summary>
        ''' Stores one User_Hardware row for the current user and returns True on success, or False
        ''' when no slot is free or a write throws.
        ''' </summary>
        Function db_User_Hardware(ByVal strName As String, ByVal blnISPBox As Boolean, ByVal intAmmo As Integer, ByVal intROF As Integer, ByVal intConcealability As Integer, ByVal intRequired_Space As Integer) As Boolean

            ' This local Delete_Record named Delete is what this function's Catch calls, in place
            ' of any other Delete in scope. It is created on every call, including calls that find
            ' no slot.
            Dim Delete As New DBControls.Delete_Record
            Dim temp_idx As Integer = idxUser_Hardware 'GET INDEX OF PREVIOUS RECORD ABOUT TO BE ADDED (JUST IN CASE OF EXCEPTION)
            idxUser_Hardware = RowSalvager("User_Hardware")  'Get a RecordID through Salvage Operation OR if none is found increment    
            If idxUser_Hardware = -1 Then
                idxUser_Hardware = temp_idx
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_Hardware_FileName, False, 1, False, True)
                Exit Function
            End If

            'STORE INFORMATION IN DATA STRUCTURES
            Try
                intUser_Hardware_Records = intUser_Hardware_Records + 1
                If intUser_Hardware_Actual_Records < User_Hardware.GetLength(0) Then
                    intUser_Hardware_Actual_Records = intUser_Hardware_Actual_Records + 1
                End If

                User_Hardware(idxUser_Hardware).blnActive_Record = True
                User_Hardware(idxUser_Hardware).strOwner = User_Data(idxUser_Data).strName
                User_Hardware(idxUser_Hardware).strName = strName
                User_Hardware(idxUser_Hardware).blnISPBox = blnISPBox
                User_Hardware(idxUser_Hardware).intAmmo = intAmmo
                User_Hardware(idxUser_Hardware).intROF = intROF
                User_Hardware(idxUser_Hardware).intConcealability = intConcealability
                User_Hardware(idxUser_Hardware).intRequired_Space = intRequired_Space
            Catch

                Delete.db_User_Hardware(idxUser_Hardware)
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Copies the Data_Companies entry at Data_Companies_Copy_Index into a new User_Companies
        ''' row owned by the current user. It returns True on success, or False when no slot is free
        ''' or the copy throws.
        ''' </summary>
        Function db_User_Companies(ByVal Data_Companies_Copy_Index As Short) As Boolean
            Dim temp_idx As Integer = idxUser_Companies 'GET INDEX OF PREVIOUS RECORD ABOUT TO BE ADDED (JUST IN CASE OF EXCEPTION)
            idxUser_Companies = RowSalvager("User_Companies")  'Get a RecordID through Salvage Operation OR if none is found increment    
            If idxUser_Companies = -1 Then
                idxUser_Companies = temp_idx
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_Companies_FileName, False, 1, False, True)
                Exit Function
            End If


            'STORE INFORMATION IN DATA STRUCTURES
            Try
                intUser_Companies_Records = intUser_Companies_Records + 1
                If intUser_Companies_Actual_Records < User_Companies.GetLength(0) Then
                    intUser_Companies_Actual_Records = intUser_Companies_Actual_Records + 1
                End If

                'COPY ISP INFORMATION FROM TOPLEVEL ISP DATA STRUCTURE TO THE USER'S COMPANY DATA STRUCTURE 'User then can change ownership
                User_Companies(idxUser_Companies).blnActive_Record = True
                ' An out-of-range Data_Companies_Copy_Index throws here, inside the Try, after the
                ' slot has already been marked active. The Catch then deletes the slot and the
                ' function returns False.
                With Data_Companies(Data_Companies_Copy_Index)
                    User_Companies(idxUser_Companies).strOwner = User_Data(idxUser_Data).strName
                    User_Companies(idxUser_Companies).strName = .strName
                    User_Companies(idxUser_Companies).strSector = .strSector
                    User_Companies(idxUser_Companies).strAgent1 = .strAgent1
                    User_Companies(idxUser_Companies).strAgent2 = .strAgent2
                    User_Companies(idxUser_Companies).strAgent3 = .strAgent3
                    ' Every new copy starts with a relationship of 50 and a bankruptcy flag of
                    ' False, whatever the source entry holds. The other fields here come straight
                    ' from the source entry.
                    User_Companies(idxUser_Companies).intUser_Relationship = 50
                    User_Companies(idxUser_Companies).strServer1 = .strServer1
                    User_Companies(idxUser_Companies).strServer2 = .strServer2
                    User_Companies(idxUser_Companies).strServer3 = .strServer3
                    User_Companies(idxUser_Companies).strServer4 = .strServer4
                    User_Companies(idxUser_Companies).intAssets = .intAssets
                    User_Companies(idxUser_Companies).blnIS_Bankrupt = False

                    ' Aff1 to Aff40 are copied one by one, in four groups of ten. An Aff field
                    ' added to either structure needs its own line here, or it keeps whatever the
                    ' slot already held.
                    User_Companies(idxUser_Companies).Aff1 = .Aff1
                    User_Companies(idxUser_Companies).Aff2 = .Aff2
                    User_Companies(idxUser_Companies).Aff3 = .Aff3
                    User_Companies(idxUser_Companies).Aff4 = .Aff4
                    User_Companies(idxUser_Companies).Aff5 = .Aff5
                    User_Companies(idxUser_Companies).Aff6 = .Aff6
                    User_Companies(idxUser_Companies).Aff7 = .Aff7
                    User_Companies(idxUser_Companies).Aff8 = .Aff8
                    User_Companies(idxUser_Companies).Aff9 = .Aff9
                    User_Companies(idxUser_Companies).Aff10 = .Aff10

                    User_Companies(idxUser_Companies).Aff11 = .Aff11
                    User_Companies(idxUser_Companies).Aff12 = .Aff12
                    User_Companies(idxUser_Companies).Aff13 = .Aff13
                    User_Companies(idxUser_Companies).Aff14 = .Aff14
                    User_Companies(idxUser_Companies).Aff15 = .Aff15
                    User_Companies(idxUser_Companies).Aff16 = .Aff16
                    User_Companies(idxUser_Companies).Aff17 = .Aff17
                    User_Companies(idxUser_Companies).Aff18 = .Aff18
                    User_Companies(idxUser_Companies).Aff19 = .Aff19
                    User_Companies(idxUser_Companies).Aff20 = .Aff20

                    User_Companies(idxUser_Companies).Aff21 = .Aff21
                    User_Companies(idxUser_Companies).Aff22 = .Aff22
                    User_Companies(idxUser_Companies).Aff23 = .Aff23
                    User_Companies(idxUser_Companies).Aff24 = .Aff24
                    User_Companies(idxUser_Companies).Aff25 = .Aff25
                    User_Companies(idxUser_Companies).Aff26 = .Aff26
                    User_Companies(idxUser_Companies).Aff27 = .Aff27
                    User_Companies(idxUser_Companies).Aff28 = .Aff28
                    User_Companies(idxUser_Companies).Aff29 = .Aff29
                    User_Companies(idxUser_Companies).Aff30 = .Aff30

                    User_Companies(idxUser_Companies).Aff31 = .Aff31
                    User_Companies(idxUser_Companies).Aff32 = .Aff32
                    User_Companies(idxUser_Companies).Aff33 = .Aff33
                    User_Companies(idxUser_Companies).Aff34 = .Aff34
                    User_Companies(idxUser_Companies).Aff35 = .Aff35
                    User_Companies(idxUser_Companies).Aff36 = .Aff36
                    User_Companies(idxUser_Companies).Aff37 = .Aff37
                    User_Companies(idxUser_Companies).Aff38 = .Aff38
                    User_Companies(idxUser_Companies).Aff39 = .Aff39
                    User_Companies(idxUser_Companies).Aff40 = .Aff40

                End With

            Catch
                Delete.db_User_Companies(idxUser_Companies)
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Adds a User_QUE entry for the current user with an ID, a time stamp and up to three
        ''' optional values. It returns True when the entry is stored, or False when no slot is free
        ''' or a write throws.
        ''' </summary>
        Function db_User_QUE(ByVal strID As String, ByVal strTime_Date As String, Optional ByVal strOpt_Value1 As String = "", Optional ByVal strOpt_Value2 As String = "", Optional ByVal strOpt_Value3 As String = "") As Boolean

            Dim temp_idx As Integer = idxUser_QUE 'GET INDEX OF PREVIOUS RECORD ABOUT TO BE ADDED (JUST IN CASE OF EXCEPTION)
            idxUser_QUE = RowSalvager("User_QUE")  'Get a RecordID through Salvage Operation OR if none is found increment    
            If idxUser_QUE = -1 Then
                idxUser_QUE = temp_idx
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_QUE_FileName, False, 1, False, True)
                Exit Function
            End If


            'STORE INFORMATION IN DATA STRUCTURES
            Try
                intUser_QUE_Records = intUser_QUE_Records + 1
                If intUser_QUE_Actual_Records < User_QUE.GetLength(0) Then
                    intUser_QUE_Actual_Records = intUser_QUE_Actual_Records + 1
                End If

                User_QUE(idxUser_QUE).blnActive_Record = True
                User_QUE(idxUser_QUE).strOwner = User_Data(idxUser_Data).strName
                User_QUE(idxUser_QUE).strID = strID
                User_QUE(idxUser_QUE).strTime_Date = strTime_Date
                ' Omitted optional values default to empty strings and are still assigned, so a
                ' salvaged slot never keeps its old optional values.
                User_QUE(idxUser_QUE).strOpt_Value1 = strOpt_Value1
                User_QUE(idxUser_QUE).strOpt_Value2 = strOpt_Value2
                User_QUE(idxUser_QUE).strOpt_Value3 = strOpt_Value3
            Catch
                Delete.db_User_QUE(idxUser_QUE)
                Return False
            End Try

            Return True
        End Function

    End Class

End Module
