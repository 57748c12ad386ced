Partial Public Module DBAdapter
    Partial Public Class Write_Database
        ''' <summary>
        ''' Writes one file: an encrypted header row, then one encrypted fixed-width line per active
        ''' User_Data record, in array order. StreamWriter(path) creates or overwrites the file, so
        ''' each save replaces it and inactive records are left out of it entirely. The header and
        ''' the rows both use key 20, so a reader must use that key for the whole file.
        ''' </summary>
        Public Sub db_User_Data()
            '****************************************************************************
            'DOC: Writes the User_Data To the Database
            '****************************************************************************
            Dim strLINE As String

            ' The index is module-level, not local, so any value it held before this call is lost.
            ' It is set back to 0 after the loop.
            idxUser_Data = 0 'pre-set index

            'open for output
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_Data_FileName)

            'Write encrypted headers
            sw.WriteLine(RFE.Encrypt(strUser_Data_Field_Headers, 20))

            'write to database
            Do
                ' The loop tests its condition after the body, so element 0 is read before any
                ' length check and the array must hold at least one element.
                If User_Data(idxUser_Data).blnActive_Record Then
                    'build line
                    strLINE = ""
                    'NOTE: Just Encrypt field names at top; encrypting again here, will corrupt the data

                    'ORDER IS IMPORTANT:
                    'the Array Get function doesnt know the order
                    'it just so happens that the order its sortted in, is alphabetical
                    'but we want the first field as Name or Owner, or whatever first, so we
                    '   must still proceed in the order they are given in the Field_Headers
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strName, 10, False, " "c)                      'last:10
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strPassword, 10, False, " "c)                  'last:20
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intCharacter, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intStrength, 10, False, " "c)                  'last:40
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intDex, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intIntel, 10, False, " "c)                     'last:60
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intDuffleBagSpace, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intPhreakboxPorts, 10, False, " "c)            'last:80
                    ' Location is 15 wide, so every field after it sits 5 past a multiple of 10.
                    ' Location spans 80 to 94, Cash 95 to 104 and Loan 105 to 114.
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strLocation, 15, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intCash, 10, False, " "c)                      'last:115
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intLoan, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intBalance, 10, False, " "c)                   'last:135
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intAccount, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intTimeMonth, 10, False, " "c)                 'last:155
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intTimeDay, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intTimeYear, 10, False, " "c)                   'last:175
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intTimeHour, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intTimeMinute, 10, False, " "c)                   'last:195
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strTimeAMPM, 10, False, " "c)
                    ' This Boolean goes to Inflate directly rather than through cbln_to_int as the
                    ' Armstrong flag does, so its stored text follows Inflate's conversion of a
                    ' Boolean.
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).blnDemo_Mode_Over, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).intInprisonments, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strSOURCE_Company, 30, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strRIVAL_Company, 30, False, " "c)
                    strLINE += Inflate.Inflate(User_Data(idxUser_Data).strIONIX_Password, 18, False, " "c)
                    ' Unlike the fields before it, this flag is concatenated without Inflate, so
                    ' its width is whatever cbln_to_int's result prints as. By the widths above it
                    ' starts at offset 293: after AMPM ends at 195, the next fields take 10, 10,
                    ' 30, 30 and 18 characters.
                    strLINE &= cbln_to_int(User_Data(idxUser_Data).blnArmstrong_Active)

                    'Accelerated version 1.1.4
                    If Patch_114 = True Then
                        ' The skin path is appended last with no padding, so it has no fixed width
                        ' and a reader must take the rest of the line after the Armstrong flag. It
                        ' is written only when Patch_114 is True, while the header row stays the
                        ' same, so lines written with and without it differ in length.
                        strLINE += User_Data(idxUser_Data).strSkin_Path
                    End If

                    'write line
                    sw.WriteLine(RFE.Encrypt(strLINE, 20))

                End If

                'next index
                idxUser_Data += 1
            Loop Until idxUser_Data = User_Data.GetLength(0)
            idxUser_Data = 0

            'close
            sw.Close()

        End Sub
        ''' <summary>
        ''' Rows are 105 characters before encryption. The four 10-wide fields fill 0 to 39,
        ''' Notebook_Model 40 to 59, Benchmark and Bandwidth 60 to 79, IP 80 to 94 and Firewall 95
        ''' to 104. Key 20 is used, the same as the User_Data file.
        ''' </summary>
        Public Sub db_User_PC()
            '****************************************************************************
            'DOC: Writes the User_PC To the Database
            '****************************************************************************
            Dim strLINE As String

            idxUser_PC = 0 'pre-set index

            'open for output
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_PC_FileName)

            'Write encrypted headers
            sw.WriteLine(RFE.Encrypt(strUser_PC_Field_Headers, 20))

            'write to database
            Do
                If User_PC(idxUser_PC).blnActive_Record Then
                    'build line
                    strLINE = ""

                    'NOTE: Just Encrypt field names at top; encrypting again here, will corrupt the data

                    'ORDER IS IMPORTANT:
                    'the Array Get function doesnt know the order
                    'it just so happens that the order its sortted in, is alphabetical
                    'but we want the first field as Name or Owner, or whatever first, so we
                    '   must still proceed in the order they are given in the Field_Headers

                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).strOwner, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).intSoftwareAge, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).intPCQ_Version, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).intPCQ_Space, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).strNotebook_Model, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).intBenchmark, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).intBandwidth, 10, False, " "c)
                    ' 15 characters fit the longest dotted IPv4 address, 255.255.255.255.
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).strIP, 15, False, " "c)
                    ' Passed as a Boolean without cbln_to_int, so its text comes from Inflate's
                    ' own conversion rather than the numeric form used for the virus flags.
                    strLINE += Inflate.Inflate(User_PC(idxUser_PC).blnFirewall, 10, False, " "c)

                    'write line
                    sw.WriteLine(RFE.Encrypt(strLINE, 20))
                End If

                'next index
                idxUser_PC += 1
            Loop Until idxUser_PC = User_PC.GetLength(0)
            idxUser_PC = 0

            'close
            sw.Close()

        End Sub
        ''' <summary>
        ''' This file and the virus, hardware and companies files use key 3 for both the header and
        ''' the rows, not the 20 of the user and PC files. Reading with the wrong key garbles every
        ''' line. Rows are 85 characters: 10 + 10 + 25 + 10 + 10 + 20.
        ''' </summary>
        Public Sub db_User_Finance()
            '****************************************************************************
            'DOC: Writes the User_Finance To the Database
            '****************************************************************************
            Dim strLINE As String

            idxUser_Finance = 0 'pre-set index

            'open for output
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_Finance_FileName)

            'Write encrypted headers
            sw.WriteLine(RFE.Encrypt(strUser_Finance_Field_Headers, 3))

            'write to database
            Do
                If User_Finance(idxUser_Finance).blnActive_Record = True Then

                    'build line
                    strLINE = ""
                    'NOTE: Just Encrypt field names at top; encrypting again here, will corrupt the data

                    'ORDER IS IMPORTANT:
                    'the Array Get function doesnt know the order
                    'it just so happens that the order its sortted in, is alphabetical
                    'but we want the first field as Name or Owner, or whatever first, so we
                    '   must still proceed in the order they are given in the Field_Headers
                    strLINE += Inflate.Inflate(User_Finance(idxUser_Finance).strAccountNumber, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Finance(idxUser_Finance).strToFrom, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Finance(idxUser_Finance).strContact, 25, False, " "c)
                    strLINE += Inflate.Inflate(User_Finance(idxUser_Finance).strContactNumber, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Finance(idxUser_Finance).intAmount, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Finance(idxUser_Finance).strTimeDate, 20, False, " "c)

                    'write line
                    sw.WriteLine(RFE.Encrypt(strLINE, 3))
                End If

                'next index
                idxUser_Finance += 1
            Loop Until idxUser_Finance = User_Finance.GetLength(0)
            idxUser_Finance = 0

            'close
            sw.Close()

        End Sub
        ''' <summary>
        ''' Virus rows are 296 characters by the widths below. Description is the widest field at
        ''' 70, spanning 20 to 89, and the two dates span 221 to 260.
        ''' </summary>
        Public Sub db_User_Virus()
            '****************************************************************************
            'DOC: Writes the User_Virus To the Database
            '****************************************************************************
            Dim strLINE As String

            idxUser_Virus = 0 'pre-set index

            'open for output
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_Virus_FileName)

            'Write encrypted headers
            sw.WriteLine(RFE.Encrypt(strUser_Virus_Field_Headers, 3))

            'write to database
            Do
                If User_Virus(idxUser_Virus).blnActive_Record Then
                    'build line
                    strLINE = ""
                    'NOTE: Just Encrypt field names at top; encrypting again here, will corrupt the data

                    'ORDER IS IMPORTANT:
                    'the Array Get function doesnt know the order
                    'it just so happens that the order its sortted in, is alphabetical
                    'but we want the first field as Name or Owner, or whatever first, so we
                    '   must still proceed in the order they are given in the Field_Headers
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strName, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strDescription, 70, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strPurpose, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strClass, 10, False, " "c)

                    'REM: Infection System:

                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strInfects, 15, False, " "c)
                    ' Five characters exactly hold a decimal such as 12.75. Shorter values are
                    ' space-padded like every other field.
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).decSize, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strBitrate, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strStatus, 10, False, " "c)          'Planned, Studied, Designed, Grown, Fully Developed, Sold.
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intQuarantined, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intCodeSequence, 5, False, " "c)

                    ' Each flag is 1 wide, so the six flags fill offsets 170 to 175 only if
                    ' cbln_to_int yields a single character for each.
                    strLINE += Inflate.Inflate(cbln_to_int(User_Virus(idxUser_Virus).blnMemoryResistant), 1, False, " "c)   'bln to int
                    strLINE += Inflate.Inflate(cbln_to_int(User_Virus(idxUser_Virus).blnSizeStealth), 1, False, " "c)
                    strLINE += Inflate.Inflate(cbln_to_int(User_Virus(idxUser_Virus).blnFullStealth), 1, False, " "c)
                    strLINE += Inflate.Inflate(cbln_to_int(User_Virus(idxUser_Virus).blnEncrypting), 1, False, " "c)
                    strLINE += Inflate.Inflate(cbln_to_int(User_Virus(idxUser_Virus).blnPolymorphic), 1, False, " "c)
                    strLINE += Inflate.Inflate(cbln_to_int(User_Virus(idxUser_Virus).blnMimic), 1, False, " "c)

                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strAI, 20, False, " "c)                              'TEXT
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intMalice, 5, False, " "c)           'int
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intUsed, 5, False, " "c)

                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intBuildTime, 10, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intWorkTime, 5, False, " "c)

                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strOrderDate, 20, False, " "c)                       'order date, process date, tie these to the user data
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).strProccessDate, 20, False, " "c)

                    ' The five AV values are 5 wide each and fill 261 to 285. They must stay in
                    ' order 1 to 5.
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).decAV1, 5, False, " "c)              'Determination of when will Antivirus spot virus. Detaligned by %. Current values: 5,20,50,90,100% with time factors.
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).decAV2, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).decAV3, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).decAV4, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).decAV5, 5, False, " "c)

                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intTotalCost, 5, False, " "c)        'Holds total value of virus, so e admit it shows up in inventory
                    strLINE += Inflate.Inflate(User_Virus(idxUser_Virus).intUpgradeCost, 5, False, " "c)      'Every time we upgrade, it updates

                    'write line
                    sw.WriteLine(RFE.Encrypt(strLINE, 3))
                End If

                'next index
                idxUser_Virus += 1
            Loop Until idxUser_Virus = User_Virus.GetLength(0)
            idxUser_Virus = 0

            'close
            sw.Close()

        End Sub
        ''' <summary>
        ''' Rows are 55 characters: Name takes 30, then five 5-wide fields fill 30 to 54. blnISPBox
        ''' goes to Inflate as a Boolean, not through cbln_to_int.
        ''' </summary>
        Public Sub db_User_Hardware()
            '****************************************************************************
            'DOC: Writes the User_Hardware To the Database
            '****************************************************************************
            Dim strLINE As String

            idxUser_Hardware = 0 'pre-set index

            'open for output
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_Hardware_FileName)

            'Write encrypted headers
            sw.WriteLine(RFE.Encrypt(strUser_Hardware_Field_Headers, 3))

            'write to database
            Do
                If User_Hardware(idxUser_Hardware).blnActive_Record Then
                    'build line
                    strLINE = ""
                    'NOTE: Just Encrypt field names at top; encrypting again here, will corrupt the data

                    'ORDER IS IMPORTANT:
                    'the Array Get function doesnt know the order
                    'it just so happens that the order its sortted in, is alphabetical
                    'but we want the first field as Name or Owner, or whatever first, so we
                    '   must still proceed in the order they are given in the Field_Headers
                    strLINE += Inflate.Inflate(User_Hardware(idxUser_Hardware).strName, 30, False, " "c)
                    strLINE += Inflate.Inflate(User_Hardware(idxUser_Hardware).blnISPBox, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Hardware(idxUser_Hardware).intAmmo, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Hardware(idxUser_Hardware).intROF, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Hardware(idxUser_Hardware).intConcealability, 5, False, " "c)
                    strLINE += Inflate.Inflate(User_Hardware(idxUser_Hardware).intRequired_Space, 5, False, " "c)

                    'write line
                    sw.WriteLine(RFE.Encrypt(strLINE, 3))
                End If

                'next index
                idxUser_Hardware += 1
            Loop Until idxUser_Hardware = User_Hardware.GetLength(0)
            idxUser_Hardware = 0

            'close
            sw.Close()

        End Sub
        ''' <summary>
        ''' Rows are 325 characters. Name, sector, three agents and four servers fill 0 to 189,
        ''' assets 190 to 199, the bankrupt flag 200 to 201 and the relationship 202 to 204, then
        ''' the Aff values run from 205 to 324.
        ''' </summary>
        Public Sub db_User_Companies()
            '****************************************************************************
            'DOC: Writes the User_Companies To the Database
            '****************************************************************************
            Dim strLINE As String

            idxUser_Companies = 0 'pre-set index

            'open for output
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_Companies_FileName)

            'Write encrypted headers
            sw.WriteLine(RFE.Encrypt(strUser_Companies_Field_Headers, 3))

            'write to database
            Do
                If User_Companies(idxUser_Companies).blnActive_Record Then
                    'build line
                    strLINE = ""
                    'NOTE: Just Encrypt field names at top; encrypting again here, will corrupt the data

                    'ORDER IS IMPORTANT:
                    'the Array Get function doesnt know the order
                    'it just so happens that the order its sortted in, is alphabetical
                    'but we want the first field as Name or Owner, or whatever first, so we
                    '   must still proceed in the order they are given in the Field_Headers
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strName, 30, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strSector, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strAgent1, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strAgent2, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strAgent3, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strServer1, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strServer2, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strServer3, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).strServer4, 20, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).intAssets, 10, False, " "c)
                    ' The bankrupt flag gets 2 characters, unlike the 1-character flags in the
                    ' virus file.
                    strLINE += Inflate.Inflate(cbln_to_int(User_Companies(idxUser_Companies).blnIS_Bankrupt), 2, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).intUser_Relationship, 3, False, " "c)
                    ' Aff1 to Aff40 must stay in this order. Each is 3 wide, so AffN starts at 205
                    ' + 3 × (N − 1); for example, Aff10 starts at 232.
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff1, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff2, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff3, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff4, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff5, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff6, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff7, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff8, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff9, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff10, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff11, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff12, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff13, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff14, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff15, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff16, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff17, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff18, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff19, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff20, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff21, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff22, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff23, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff24, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff25, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff26, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff27, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff28, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff29, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff30, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff31, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff32, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff33, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff34, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff35, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff36, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff37, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff38, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff39, 3, False, " "c)
                    strLINE += Inflate.Inflate(User_Companies(idxUser_Companies).Aff40, 3, False, " "c)

                    'write line

                    sw.WriteLine(RFE.Encrypt(strLINE, 3))
                End If

                'next index
                idxUser_Companies += 1
            Loop Until idxUser_Companies = User_Companies.GetLength(0)
            idxUser_Companies = 0

            'close
            sw.Close()

        End Sub
        ''' <summary>
        ''' Unlike the other files, queue rows are delimited rather than fixed-width. Five values
        ''' are joined by "]|[" with none at the ends, as in A]|[B]|[C]|[D]|[E. Key 2 is used for both
        ''' the header and the rows here.
        ''' </summary>
        Public Sub db_User_QUE()
            '****************************************************************************
            'DOC: Writes the User_QUE To the Database
            '****************************************************************************
            Dim strLINE As String

            idxUser_QUE = 0
            ' Creating the writer replaces any existing queue file, so queue entries no longer
            ' marked active disappear from disk on this save.
            Dim sw As New IO.StreamWriter(strDatabase_DIR & strUser_QUE_FileName)

            sw.WriteLine(RFE.Encrypt(strUser_QUE_Field_Headers, 2))

            ' As in the other writers, element 0 is read before the length test, so User_QUE must
            ' not be empty.
            Do
                If User_QUE(idxUser_QUE).blnActive_Record Then
                    strLINE = ""
                    strLINE += PadRight.Pad(User_QUE(idxUser_QUE).strID, 1)
                    ' A value that itself contains "]|[" would be read as extra fields by any
                    ' reader that splits on this token.
                    strLINE += "]|["
                    strLINE += PadRight.Pad(User_QUE(idxUser_QUE).strTime_Date, 1)
                    strLINE += "]|["
                    strLINE += PadRight.Pad(User_QUE(idxUser_QUE).strOpt_Value1, 1)
                    strLINE += "]|["
                    strLINE += PadRight.Pad(User_QUE(idxUser_QUE).strOpt_Value2, 1)
                    strLINE += "]|["
                    strLINE += PadRight.Pad(User_QUE(idxUser_QUE).strOpt_Value3, 1)

                    sw.WriteLine(RFE.Encrypt(strLINE, 2))
                End If

                idxUser_QUE += 1
            Loop Until idxUser_QUE = User_QUE.GetLength(0)
            idxUser_QUE = 0

            sw.Close()

        End Sub
    End Class
End Module
