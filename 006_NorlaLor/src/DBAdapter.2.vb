' Loads fixed-width text databases, one encrypted line per record, into the module's shared record
' arrays. Each reader checks that its file exists and stores the decrypted first line as the field
' headers. It then decrypts each later line and cuts it into fields by moving a 1-based column
' cursor along with Mid, writing records from index 0 in file order. The record counters and
' idxCurrent are updated after every row, so a row that fails leaves the earlier rows loaded and
' counted, and the reader returns False. In the three user readers, Patch_115 decides whether each
' line starts with an owner column.
Partial Public Module DBAdapter

#Region "DATABASE FIELD STRUCTURES"

#End Region

    Partial Public Class Read_Database

#Region "DATABASES - BACKUP TO MAIN"

#End Region

#Region "DATABASES - READ FROM .TXT FILE"

        ''' <summary>
        ''' Fills User_Virus from the user virus file and returns True when the file is missing or
        ''' every non-blank line parses, and False when a line throws. With the owner column, a line
        ''' covers 306 characters; without it, 296.
        ''' </summary>
        Public Function db_User_Virus() As Boolean

            ' Row slot in User_Virus; it starts at 0 and moves only after a row parses in full.
            ' Blank lines leave it where it is. As a Short it cannot pass 32767, and growing it
            ' further would throw inside the Try.
            Dim idx As Short

            ' The counters are zeroed before the file check, so a missing file leaves the reader
            ' reporting zero records.
            idxCurrent = 0
            intUser_Virus_Records = 0
            intUser_Virus_Actual_Records = 0
            ' When the file is missing, Write_Blank_DB creates the blank database and the reader
            ' still returns True, so callers see an empty but valid load.
            If Not Test_Filepath(strUser_Virus_FileName) Then
                ' PROVIDE A BLANK DATABASE
                Write_Blank_DB.db_User_Virus()
                Return True
            End If

            ' The file-existence check receives only the file name, while the reader opens it
            ' under strDatabase_DIR.
            Dim dataStream = New System.IO.StreamReader(strDatabase_DIR & strUser_Virus_FileName)
            ' The header line goes through the same RFE.Decrypt call as the records, and it is
            ' kept apart so it never becomes a record.
            strUser_Virus_Field_Headers = RFE.Decrypt(dataStream.ReadLine(), 3)

            ' Peek returns -1 at end of stream, so the loop reads every line after the header.
            Do While dataStream.Peek <> -1
                Dim decoded_line = RFE.Decrypt(dataStream.ReadLine(), 3)

                Dim idx_field As Integer = 1
                ' A line that decrypts to an empty string is skipped before the Try, with no slot
                ' or counter used.
                If decoded_line = "" Then Continue Do

                Try
                    ' With Patch_115 False the first 10 characters hold the owner and the name
                    ' starts at column 11. With it True there is no owner column, so the name
                    ' starts at column 1 and the owner comes from the selected User_Data entry.
                    If Patch_115 = False Then
                        User_Virus(idx).strOwner = Mid(decoded_line, idx_field, 10).Trim
                        idx_field += 10
                    Else
                        ' The file holds the current profile's records only.
                        User_Virus(idx).strOwner = User_Data(idxUser_Data).strName
                    End If
                    ' Each field reads its fixed width from the cursor, and the cursor then moves
                    ' by that same width. With the owner column, name is columns 11-30,
                    ' description 31-100, purpose 101-120, class 121-130 and infects 131-145.
                    User_Virus(idx).strName = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Virus(idx).strDescription = Mid(decoded_line, idx_field, 70).Trim
                    idx_field += 70
                    User_Virus(idx).strPurpose = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Virus(idx).strClass = Mid(decoded_line, idx_field, 10).Trim
                    idx_field += 10
                    User_Virus(idx).strInfects = Mid(decoded_line, idx_field, 15).Trim
                    idx_field += 15

                    ' Continuing that layout, size is 146-150, bitrate 151-160 and status 161-170.
                    ' Text assigned to non-string fields is converted implicitly, so text that
                    ' cannot be converted throws and ends the load through the Catch.
                    User_Virus(idx).decSize = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).strBitrate = Mid(decoded_line, idx_field, 10).Trim
                    idx_field += 10
                    User_Virus(idx).strStatus = Mid(decoded_line, idx_field, 10).Trim
                    idx_field += 10
                    ' A stored status of "Active" is replaced with "Contained" on load, so no
                    ' record read here keeps "Active".
                    If User_Virus(idx).strStatus = "Active" Then User_Virus(idx).strStatus = "Contained"
                    User_Virus(idx).intQuarantined = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).intCodeSequence = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5

                    ' Six one-character flags follow, each passed through cint_to_bln, and they
                    ' advance the cursor by 6 in all.
                    User_Virus(idx).blnMemoryResistant = cint_to_bln(Mid(decoded_line, idx_field, 1).Trim)
                    idx_field += 1
                    User_Virus(idx).blnSizeStealth = cint_to_bln(Mid(decoded_line, idx_field, 1).Trim)
                    idx_field += 1
                    User_Virus(idx).blnFullStealth = cint_to_bln(Mid(decoded_line, idx_field, 1).Trim)
                    idx_field += 1
                    User_Virus(idx).blnEncrypting = cint_to_bln(Mid(decoded_line, idx_field, 1).Trim)
                    idx_field += 1
                    User_Virus(idx).blnPolymorphic = cint_to_bln(Mid(decoded_line, idx_field, 1).Trim)
                    idx_field += 1
                    User_Virus(idx).blnMimic = cint_to_bln(Mid(decoded_line, idx_field, 1).Trim)
                    idx_field += 1
                    User_Virus(idx).strAI = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Virus(idx).intMalice = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).intUsed = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).intBuildTime = Mid(decoded_line, idx_field, 10).Trim
                    idx_field += 10
                    User_Virus(idx).intWorkTime = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).strOrderDate = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Virus(idx).strProccessDate = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Virus(idx).decAV1 = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).decAV2 = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).decAV3 = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).decAV4 = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).decAV5 = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).intTotalCost = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Virus(idx).intUpgradeCost = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5

                    ' Only a fully parsed row is marked active and counted. A row that throws part
                    ' way may leave some fields written in its slot, but that slot stays
                    ' uncounted.
                    User_Virus(idx).blnActive_Record = True
                    idx += 1
                    intUser_Virus_Records += 1
                    intUser_Virus_Actual_Records += 1
                    ' idxCurrent ends equal to the number of records loaded, for example 3 after
                    ' three good rows.
                    idxCurrent = intUser_Virus_Records

                Catch
                    ' The reader is closed before the early return, and records loaded before the
                    ' bad row stay in place.
                    dataStream.Close()
                    Return False
                End Try

            Loop

            dataStream.Close()
            Return True
        End Function

        ''' <summary>
        ''' Fills User_Hardware the same way as the virus reader, with a shorter layout: with the
        ''' owner column, 10 owner, 30 name and five 5-character fields, 65 characters in all, or 55
        ''' without the owner.
        ''' </summary>
        Public Function db_User_Hardware() As Boolean

            Dim idx As Short

            idxCurrent = 0
            intUser_Hardware_Records = 0
            intUser_Hardware_Actual_Records = 0
            ' As with viruses, a missing file gets a blank database written and counts as a
            ' successful load.
            If Not Test_Filepath(strUser_Hardware_FileName) Then
                ' PROVIDE A BLANK DATABASE
                Write_Blank_DB.db_User_Hardware()
                Return True
            End If

            Dim dataStream = New System.IO.StreamReader(strDatabase_DIR & strUser_Hardware_FileName)
            strUser_Hardware_Field_Headers = RFE.Decrypt(dataStream.ReadLine(), 3)

            Do While dataStream.Peek <> -1
                Dim decoded_line = RFE.Decrypt(dataStream.ReadLine(), 3)

                Dim idx_field As Integer = 1
                If decoded_line = "" Then Continue Do

                Try
                    ' Patch_115 has the same meaning here. When True, the name begins at column 1
                    ' and the owner is the current User_Data name.
                    If Patch_115 = False Then
                        User_Hardware(idx).strOwner = Mid(decoded_line, idx_field, 10).Trim
                        idx_field += 10
                    Else
                        ' The file holds the current profile's records only.
                        User_Hardware(idx).strOwner = User_Data(idxUser_Data).strName
                    End If
                    User_Hardware(idx).strName = Mid(decoded_line, idx_field, 30).Trim
                    idx_field += 30
                    ' In this file blnISPBox is 5 characters wide and is assigned from the trimmed
                    ' text without cint_to_bln. The data hardware file uses a 2-character column
                    ' passed through cint_to_bln.
                    User_Hardware(idx).blnISPBox = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Hardware(idx).intAmmo = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Hardware(idx).intROF = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Hardware(idx).intConcealability = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    User_Hardware(idx).intRequired_Space = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5

                    ' Counters and idxCurrent move only after all five numeric columns have
                    ' parsed.
                    User_Hardware(idx).blnActive_Record = True
                    idx += 1
                    intUser_Hardware_Records += 1
                    intUser_Hardware_Actual_Records += 1
                    idxCurrent = intUser_Hardware_Records

                Catch
                    dataStream.Close()
                    Return False
                End Try

            Loop

            dataStream.Close()
            Return True
        End Function

        ''' <summary>
        ''' Fills User_Companies from the user companies file, with a 327-character layout when an
        ''' owner column is present, or 325 without it.
        ''' </summary>
        Public Function db_User_Companies() As Boolean

            Dim idx As Short

            idxCurrent = 0
            intUser_Companies_Records = 0
            intUser_Companies_Actual_Records = 0
            ' Unlike the virus and hardware readers, a missing companies file writes no blank
            ' database. The reader just returns True with zero records.
            If Not Test_Filepath(strUser_Companies_FileName) Then
                Return True
            End If

            Dim dataStream = New System.IO.StreamReader(strDatabase_DIR & strUser_Companies_FileName)
            strUser_Companies_Field_Headers = RFE.Decrypt(dataStream.ReadLine(), 3)

            Do While dataStream.Peek <> -1
                Dim decoded_line = RFE.Decrypt(dataStream.ReadLine(), 3)

                Dim idx_field As Integer = 1
                If decoded_line = "" Then Continue Do

                Try
                    ' When Patch_115 is False the owner is only 2 characters and is passed through
                    ' cint_to_Owner, not read as text the way the other user files read it.
                    If Patch_115 = False Then
                        User_Companies(idx).strOwner = cint_to_Owner(Mid(decoded_line, idx_field, 2).Trim)
                        idx_field += 2
                    Else
                        ' The file holds the current profile's records only.
                        User_Companies(idx).strOwner = User_Data(idxUser_Data).strName
                    End If
                    ' Layout with the owner column: name 3-32, sector 33-52, then three agents and
                    ' four servers of 20 characters each, 53-192.
                    User_Companies(idx).strName = Mid(decoded_line, idx_field, 30).Trim
                    idx_field += 30
                    User_Companies(idx).strSector = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strAgent1 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strAgent2 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strAgent3 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strServer1 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strServer2 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strServer3 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    User_Companies(idx).strServer4 = Mid(decoded_line, idx_field, 20).Trim
                    idx_field += 20
                    ' Assets take 10 characters (193-202), and the bankrupt flag takes 2
                    ' characters through cint_to_bln (203-204).
                    User_Companies(idx).intAssets = Mid(decoded_line, idx_field, 10).Trim
                    idx_field += 10
                    User_Companies(idx).blnIS_Bankrupt = cint_to_bln(Mid(decoded_line, idx_field, 2).Trim)
                    idx_field += 2

                    ' The relationship value takes 3 characters (205-207). Forty 3-character
                    ' affiliation fields follow, so Aff1 is 208-210 and Aff n starts at 208 + 3 ×
                    ' (n − 1), which puts Aff40 at 325-327.
                    User_Companies(idx).intUser_Relationship = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff1 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff2 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff3 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff4 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff5 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff6 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff7 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff8 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff9 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff10 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff11 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff12 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff13 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff14 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff15 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff16 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff17 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff18 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff19 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff20 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff21 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff22 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff23 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff24 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff25 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff26 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff27 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff28 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff29 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff30 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff31 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff32 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff33 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff34 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff35 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff36 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff37 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff38 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff39 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3
                    User_Companies(idx).Aff40 = Mid(decoded_line, idx_field, 3).Trim
                    idx_field += 3

                    ' A company row is counted only after all forty affiliation fields are read,
                    ' so a short line that fails to convert leaves the counters at the last good
                    ' row.
                    User_Companies(idx).blnActive_Record = True
                    idx += 1
                    intUser_Companies_Records += 1
                    intUser_Companies_Actual_Records += 1
                    idxCurrent = intUser_Companies_Records

                Catch
                    dataStream.Close()
                    Return False
                End Try

            Loop

            dataStream.Close()
            Return True
        End Function

#Region "LOCKED DATABASES - READ FROM DATABASE (BUILT AT COMPILE)"


        ''' <summary>
        ''' Fills Data_Hardware from the fixed hardware file, whose lines have no owner column: 30
        ''' name, 2 flag, 60 description and eight 5-character numbers, 132 characters in all.
        ''' </summary>
        Public Function db_Data_Hardware() As Boolean

            Dim idx As Short

            ' Only idxCurrent is reset here. The Data_Hardware counters are not zeroed, so they
            ' keep counting on from whatever values they already hold.
            idxCurrent = 0
            ' A missing data file returns False, unlike the user readers, which return True.
            If Not Test_Filepath(strData_Hardware_FileName) Then
                Return False
            End If

            Dim dataStream = New System.IO.StreamReader(strDatabase_DIR & strData_Hardware_FileName)
            strData_Hardware_Field_Headers = RFE.Decrypt(dataStream.ReadLine(), 3)

            Do While dataStream.Peek <> -1
                Dim decoded_line = RFE.Decrypt(dataStream.ReadLine(), 3)

                Dim idx_field As Integer = 1
                If decoded_line = "" Then Continue Do

                Try
                    ' Name is columns 1-30, the flag 31-32 and the description 33-92. Ammo then
                    ' starts at 93, and the five-character numbers run through price at 128-132.
                    Data_Hardware(idx).strName = Mid(decoded_line, idx_field, 30).Trim
                    idx_field += 30
                    Data_Hardware(idx).blnISPBox = cint_to_bln(Mid(decoded_line, idx_field, 2).Trim)
                    idx_field += 2
                    Data_Hardware(idx).strDescription = Mid(decoded_line, idx_field, 60).Trim
                    idx_field += 60
                    Data_Hardware(idx).intAmmo = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intROF = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intConcealability = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intRequired_Strength = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intRequired_Dexterity = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intRequired_Intelligence = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intRequired_Space = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5
                    Data_Hardware(idx).intPrice = Mid(decoded_line, idx_field, 5).Trim
                    idx_field += 5

                    ' Marking the row active and counting it come last, so a conversion failure in
                    ' any numeric column leaves the row uncounted.
                    Data_Hardware(idx).blnActive_Record = True
                    idx += 1
                    intData_Hardware_Records += 1
                    intData_Hardware_Actual_Records += 1
                    idxCurrent = intData_Hardware_Records

                Catch
                    ' On a bad row the reader closes and returns False, and the records read
                    ' before it stay in Data_Hardware.
                    dataStream.Close()
                    Return False
                End Try

            Loop

            dataStream.Close()
            Return True
        End Function


#End Region

#End Region

    End Class
End Module
