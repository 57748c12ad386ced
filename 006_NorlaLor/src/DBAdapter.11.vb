' Loads the player's profile tables and the locked start-game tables from line-based text files
' into shared arrays. Each reader opens its file in the database folder and decrypts the header
' row and then every data line with RFE.Decrypt at that table's recursion count. It parses the
' fields by fixed columns or by separators, fills the next array slot, marks it active, and
' advances the record counts and idxCurrent. In the news, mission, archive, preset and MC file
' tables, lines starting with "*" extend the record read last, so those files depend on line
' order. A missing profile file is replaced by a blank one and counts as success, while a missing
' locked file returns False. Read_Mission_Text and Set_MCFile serve the two mission readers.
Option Explicit On
Imports System.IO

Partial Public Module DBAdapter

#Region "Read DB"
    Partial Public Class Read_Database
        '####################################################################
        '                   READ USER_QUE
        '####################################################################
        ''' <summary>
        ''' One queue entry per line: ID]|[Time_Date]|[Opt_Value1]|[Opt_Value2]|[Opt_Value3. The
        ''' file holds only the current profile's entries, so each gets that profile's owner.
        ''' </summary>
        Function db_User_QUE() As Boolean
            ' Next free slot in User_QUE. It starts at 0 on every call, so rows fill from index 0
            ' and overwrite whatever an earlier read left in those slots.
            Dim x As Short
            ' The cursor and both counts are zeroed before the file check, so the blank-file path
            ' also leaves an empty table with idxCurrent at 0.
            idxCurrent = 0
            intUser_QUE_Records = 0
            intUser_QUE_Actual_Records = 0
            ' A missing file is not an error here: Write_Blank_DB creates an empty one, and the
            ' read reports success with no records.
            If Test_Filepath(strUser_QUE_FileName) = False Then
                Write_Blank_DB.db_User_QUE()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_QUE_FileName)
            ' The first line is the header row; it is only decrypted and kept, never parsed as a
            ' queue entry.
            strUser_QUE_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_QUE_Recursions)
            ' Peek returns -1 only at the end of the stream, so every remaining line is read,
            ' including blank ones that the next test skips.
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_QUE_Recursions)
                ' This parses as (strData = "") = False, so only non-empty decrypted lines are
                ' handled, and blank lines take no slot.
                If strData = "" = False Then
                    Try
                        ' The writer pads an empty value to one space, which Trim takes off again.
                        Dim strFields() As String = Split(strData, "]|[")
                        ' User_Data(idxUser_Data) must already be the loaded profile before this
                        ' reader runs, since every entry takes its name from there.
                        User_QUE(x).strOwner = User_Data(idxUser_Data).strName
                        ' A line with fewer than five "]|["-separated parts throws on a missing
                        ' index, and the Catch ends the whole read. Example: "7]|[x]|[a]|[b]|[c"
                        ' gives ID "7", Time_Date "x" and Opt_Value3 "c".
                        User_QUE(x).strID = strFields(0).Trim
                        User_QUE(x).strTime_Date = strFields(1).Trim
                        User_QUE(x).strOpt_Value1 = strFields(2).Trim
                        User_QUE(x).strOpt_Value2 = strFields(3).Trim
                        User_QUE(x).strOpt_Value3 = strFields(4).Trim

                        User_QUE(x).blnActive_Record = True
                        ' x and both counts rise together, so after the loop intUser_QUE_Records
                        ' equals x, the number of parsed lines.
                        x += 1
                        intUser_QUE_Records += 1
                        intUser_QUE_Actual_Records += 1

                        ' idxCurrent follows the number of records read so far; after three
                        ' entries it is 3.
                        idxCurrent = intUser_QUE_Records
                    Catch
                        ' The reader is closed before returning False, so the file is not left
                        ' open. Rows parsed before the bad line stay in User_QUE with their
                        ' counts.
                        objReader.Close()
                        Return False
                    End Try
                End If
            Loop
            objReader.Close()
            Return True
        End Function
        '####################################################################
        '                   READ USER_News
        '####################################################################
        ''' <summary>
        ''' An item line Topic]|[Date]|[Newspaper]|[ is followed by one or more "*" lines whose
        ''' text, joined as it is, makes the content. "* " stands for empty content.
        ''' </summary>
        Function db_User_News() As Boolean
            ' Next free item slot. A "*" line writes into x - 1, the item read last.
            Dim x As Short
            ' Counts and cursor are reset before the file test, so a missing file leaves the news
            ' table empty.
            idxCurrent = 0
            intUser_News_Records = 0
            intUser_News_Actual_Records = 0
            If Test_Filepath(strUser_News_FileName) = False Then
                Write_Blank_DB.db_User_News()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_News_FileName)
            ' The header row is decrypted and stored only; item parsing starts with the second
            ' line.
            strUser_News_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_News_Recursions)
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_News_Recursions)
                If strData = "" = False Then
                    Try
                        ' Each line is classified by its first character. Example: after an item
                        ' line, "*Hello " then "*world" give the content "Hello world", while a
                        ' lone "* " leaves it "".
                        If Mid(strData, 1, 1) = "*" Then
                            ' A content line before any item line fails the read on index -1.
                            If strData <> "* " Then User_News(x - 1).strContent &= Mid(strData, 2)
                        Else
                            ' Only three "]|["-separated fields are read. The item line ends with
                            ' "]|[", so Split yields a fourth, empty part that is ignored.
                            Dim strFields() As String = Split(strData, "]|[")
                            User_News(x).strOwner = User_Data(idxUser_Data).strName
                            User_News(x).strTopic = strFields(0).Trim
                            User_News(x).strDate = strFields(1).Trim
                            User_News(x).strNewspaper = strFields(2).Trim
                            ' Content starts empty so that the following "*" lines can append to
                            ' it with &=.
                            User_News(x).strContent = ""

                            User_News(x).blnActive_Record = True
                            x += 1
                            intUser_News_Records += 1
                            intUser_News_Actual_Records += 1

                            idxCurrent = intUser_News_Records
                        End If
                    Catch
                        objReader.Close()
                        Return False
                    End Try
                End If
            Loop
            objReader.Close()
            Return True
        End Function
        '####################################################################
        '                   READ USER_Missions
        '####################################################################
        ''' <summary>
        ''' A 310-character record line, then its five text lines, then one "*" line per MC file
        ''' tag, which fill Tag1, Tag2 and on in the order read.
        ''' </summary>
        Function db_User_Missions() As Boolean
            ' Next free mission slot. Tag lines write into x - 1, the mission whose record line
            ' came last.
            Dim x As Short
            ' Counts the tag lines seen since the last record line. That count is the slot number
            ' handed to Set_MCFile.
            Dim intTag As Short
            idxCurrent = 0
            ' The file replaces the whole table: rows left from before would keep tags of the
            ' missions deleted since, or stay active past the records read.
            Array.Clear(User_Missions, 0, User_Missions.Length)
            intUser_Missions_Records = 0
            intUser_Missions_Actual_Records = 0
            ' With no file, a blank one is written and the table, already cleared above, stays
            ' empty.
            If Test_Filepath(strUser_Missions_FileName) = False Then
                Write_Blank_DB.db_User_Missions()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_Missions_FileName)
            ' The header row is stored, not parsed.
            strUser_Missions_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_Missions_Recursions)
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_Missions_Recursions)
                ' A Dim with an initializer inside the loop runs again on every pass, so the
                ' column cursor restarts at 1 for each line.
                Dim idxNXT As Integer = 1
                If strData = "" = False Then
                    Try
                        ' Text lines never reach this test, because Read_Mission_Text consumes
                        ' them inside the record branch. So a "*" seen here is always a tag line.
                        If Mid(strData, 1, 1) = "*" Then
                            Dim strTag() As String = Split(Mid(strData, 2), "):|:(")
                            ' The counter is incremented before use, so the first tag after a
                            ' record goes to slot 1, the second to slot 2, and so on.
                            intTag += 1
                            ' A tag with fewer than three "):|:(" parts throws on strTag(2) and
                            ' fails the read. A 21st tag gets slot 21, which Set_MCFile passes
                            ' over.
                            Set_MCFile(User_Missions(x - 1).MCFiles, intTag, strTag(0).Trim, strTag(1).Trim, strTag(2).Trim)
                        Else
                            User_Missions(x).strOwner = User_Data(idxUser_Data).strName
                            ' Fixed columns from 1: the flags at 1-2 and 3-4, funder 5-34, agent
                            ' 35-54, target company 55-84, WAN IP 85-104. After each Mid, idxNXT
                            ' advances by the same width.
                            User_Missions(x).blnGame_Mission = cint_to_bln(CShort(Mid(strData, idxNXT, 2).Trim))
                            idxNXT += 2
                            User_Missions(x).blnTaken_Mission = cint_to_bln(CShort(Mid(strData, idxNXT, 2).Trim))
                            idxNXT += 2
                            User_Missions(x).strFunded_By = Mid(strData, idxNXT, 30).Trim
                            idxNXT += 30
                            User_Missions(x).strAgent_Contact = Mid(strData, idxNXT, 20).Trim
                            idxNXT += 20
                            User_Missions(x).strTarget_Company = Mid(strData, idxNXT, 30).Trim
                            idxNXT += 30
                            User_Missions(x).strTarget_Server_WANIP = Mid(strData, idxNXT, 20).Trim
                            idxNXT += 20
                            ' The three 2-column numbers take columns 105-110, and the title takes
                            ' 111-170.
                            User_Missions(x).intFunder_Trust_Earned = CShort(Mid(strData, idxNXT, 2).Trim)
                            idxNXT += 2
                            User_Missions(x).intTarget_Trust_Lost = CShort(Mid(strData, idxNXT, 2).Trim)
                            idxNXT += 2
                            User_Missions(x).intTarget_Market_Loss = CShort(Mid(strData, idxNXT, 2).Trim)
                            idxNXT += 2
                            User_Missions(x).strMission_Title = Mid(strData, idxNXT, 60).Trim
                            idxNXT += 60
                            ' Level is 171-172, payment 173-177, deadline 178-182 and minimum
                            ' trust 183-187. A 5-column value above 32767 overflows CShort, and
                            ' the Catch fails the read.
                            User_Missions(x).intMission_Level = CShort(Mid(strData, idxNXT, 2).Trim)
                            idxNXT += 2
                            User_Missions(x).intMission_Payment = CShort(Mid(strData, idxNXT, 5).Trim)
                            idxNXT += 5
                            User_Missions(x).intMission_Deadline = CShort(Mid(strData, idxNXT, 5).Trim)
                            idxNXT += 5
                            User_Missions(x).intMin_Funder_Trust = CShort(Mid(strData, idxNXT, 5).Trim)
                            idxNXT += 5
                            ' The three one-column flags at 188, 189 and 190 are read without
                            ' Trim.
                            User_Missions(x).blnWhen_Server_Destroyed = cint_to_bln(CShort(Mid(strData, idxNXT, 1)))
                            idxNXT += 1
                            User_Missions(x).blnWhen_Server_Taken_Offline = cint_to_bln(CShort(Mid(strData, idxNXT, 1)))
                            idxNXT += 1
                            User_Missions(x).blnWhen_MCFiles_Dealt = cint_to_bln(CShort(Mid(strData, idxNXT, 1)))
                            idxNXT += 1
                            ' Continued mission takes 191-250 and retaliation 251-310, which
                            ' closes the 310-column record.
                            User_Missions(x).strContinued_Mission = Mid(strData, idxNXT, 60).Trim
                            idxNXT += 60
                            User_Missions(x).strRetaliation_Mission = Mid(strData, idxNXT, 60).Trim
                            idxNXT += 60

                            ' The five texts are pulled straight from the reader in this fixed
                            ' order. The file must hold exactly five text lines after each record
                            ' line, before that mission's tag lines.
                            User_Missions(x).strBriefing = Read_Mission_Text(objReader, intUser_Missions_Recursions)
                            User_Missions(x).strBroadcast_Successfull = Read_Mission_Text(objReader, intUser_Missions_Recursions)
                            User_Missions(x).strBroadcast_Failure = Read_Mission_Text(objReader, intUser_Missions_Recursions)
                            User_Missions(x).strEMail_Successfull = Read_Mission_Text(objReader, intUser_Missions_Recursions)
                            User_Missions(x).strEMail_Failure = Read_Mission_Text(objReader, intUser_Missions_Recursions)
                            ' Resets the slot counter, so the next mission's tags start again at
                            ' slot 1.
                            intTag = 0

                            ' The record is marked active only after its five text lines have been
                            ' read.
                            User_Missions(x).blnActive_Record = True
                            x += 1
                            intUser_Missions_Records += 1
                            intUser_Missions_Actual_Records += 1

                            idxCurrent = intUser_Missions_Records
                        End If
                    Catch
                        objReader.Close()
                        Return False
                    End Try
                End If
            Loop
            objReader.Close()
            Return True
        End Function
        '####################################################################
        '                   READ USER_Servers
        '####################################################################
        ''' <summary>
        ''' One "|"-terminated line per server: 14 fields, one flag per preset program, then
        ''' description, running ports and times hacked. The antivirus is stored as its class
        ''' number.
        ''' </summary>
        Function db_User_Servers() As Boolean
            ' Next free server slot; it starts at 0 on each call.
            Dim x As Short
            idxCurrent = 0
            intUser_Servers_Records = 0
            intUser_Servers_Actual_Records = 0
            ' A missing file gets a blank replacement and leaves the server table empty.
            If Test_Filepath(strUser_Servers_FileName) = False Then
                Write_Blank_DB.db_User_Servers()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_Servers_FileName)
            strUser_Servers_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_Servers_Recursions)
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_Servers_Recursions)
                If strData = "" = False Then
                    Try
                        ' Each line ends with "|", so Split yields one empty trailing part after
                        ' the last field.
                        Dim strFields() As String = Split(strData, "|")
                        Dim idxField As Short
                        User_Servers(x).strOwner = User_Data(idxUser_Data).strName
                        User_Servers(x).strWANIP_Address = strFields(0).Trim
                        User_Servers(x).strLANIP_Address = strFields(1).Trim
                        User_Servers(x).strName = strFields(2).Trim
                        ' Benchmark and bandwidth go through CShort, so they must fit -32768 to
                        ' 32767. Non-numeric text throws and fails the read.
                        User_Servers(x).intBenchmark = CShort(strFields(3).Trim)
                        User_Servers(x).intBandwidth = CShort(strFields(4).Trim)
                        ' The number in field 5 is turned by cInt_to_VClass into the value kept in
                        ' strAntivirus.
                        User_Servers(x).strAntivirus = cInt_to_VClass(CShort(strFields(5).Trim))
                        User_Servers(x).intSecurity_Level = CShort(strFields(6).Trim)
                        User_Servers(x).strOS_Preset = strFields(7).Trim
                        User_Servers(x).idxLogin_Username = CShort(strFields(8).Trim)
                        User_Servers(x).idxLogin_Password = CShort(strFields(9).Trim)
                        ' Fields 10 to 13 are numbers that cint_to_bln turns into the four Boolean
                        ' flags.
                        User_Servers(x).blnStatic_IP = cint_to_bln(CShort(strFields(10).Trim))
                        User_Servers(x).blnIS_Server = cint_to_bln(CShort(strFields(11).Trim))
                        User_Servers(x).blnSystem_Operable = cint_to_bln(CShort(strFields(12).Trim))
                        User_Servers(x).blnArchive_Created = cint_to_bln(CShort(strFields(13).Trim))
                        ' A new array for every server, as in the Data_Servers read.
                        Dim blnPrograms(CFG.Preset_Programs.GetLength(0) - 1) As Boolean
                        ' Program flags start at field 14. With 10 presets they occupy fields
                        ' 14-23.
                        For idxField = 0 To CShort(CFG.Preset_Programs.GetLength(0) - 1)
                            blnPrograms(idxField) = cint_to_bln(CShort(strFields(14 + idxField).Trim))
                        Next
                        User_Servers(x).Installed_Programs = blnPrograms
                        ' idxField skips past the flags. With 10 presets, the description is field
                        ' 24, running ports 25 and times hacked 26.
                        idxField = CShort(14 + CFG.Preset_Programs.GetLength(0))
                        User_Servers(x).strDescription = strFields(idxField).Trim
                        User_Servers(x).strRunning_Ports = strFields(idxField + 1).Trim
                        User_Servers(x).intTimes_Hacked = CShort(strFields(idxField + 2).Trim)

                        User_Servers(x).blnActive_Record = True
                        x += 1
                        intUser_Servers_Records += 1
                        intUser_Servers_Actual_Records += 1

                        idxCurrent = intUser_Servers_Records
                    Catch
                        objReader.Close()
                        Return False
                    End Try
                End If
            Loop
            objReader.Close()
            Return True
        End Function
        '####################################################################
        '                   READ USER_File_Archive
        '####################################################################
        ''' <summary>
        ''' A "//=" line names the server whose files follow. Each file line holds nine
        ''' "§"-terminated fields. Long data follows on "*" lines after a "[Long File Data]" field.
        ''' </summary>
        Function db_User_File_Archive() As Boolean
            ' Next free archive slot. A "*" line appends data to x - 1.
            Dim x As Short
            ' Holds the server IP from the last "//=" line. It starts as "", so files listed
            ' before any such line get an empty IP.
            Dim strIP_Address As String = ""
            idxCurrent = 0
            intUser_File_Archive_Records = 0
            intUser_File_Archive_Actual_Records = 0
            If Test_Filepath(strUser_File_Archive_FileName) = False Then
                Write_Blank_DB.db_User_File_Archive()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_File_Archive_FileName)
            strUser_File_Archive_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_File_Archive_Recursions)
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_File_Archive_Recursions)
                If strData = "" = False Then
                    Try
                        ' A "//=" heading only changes the current IP; it takes no slot and adds
                        ' to no count.
                        If Mid(strData, 1, 3) = "//=" Then
                            strIP_Address = Mid(strData, 4)
                        ElseIf Mid(strData, 1, 1) = "*" Then
                            ' Each "*" chunk is decompressed on its own and appended to the file
                            ' read last. Example: chunks that decompress to "ab" and "cd" give
                            ' "abcd", so chunk order must match file order.
                            User_File_Archive(x - 1).strFile_Data &= Decompress_WS(Mid(strData, 2))
                        Else
                            ' Nine Parser-separated fields are read. File size goes through CInt,
                            ' so it may exceed the Short range that applies to the encrypted and
                            ' compressed values.
                            Dim strFields() As String = Split(strData, Parser)
                            User_File_Archive(x).strOwner = User_Data(idxUser_Data).strName
                            User_File_Archive(x).strIP_Address = strIP_Address
                            User_File_Archive(x).strFile_Name = strFields(0).Trim
                            User_File_Archive(x).strFile_Directory = strFields(1).Trim
                            User_File_Archive(x).strFile_Type = strFields(2).Trim
                            User_File_Archive(x).strFile_Date = strFields(3).Trim
                            User_File_Archive(x).intFile_Size = CInt(strFields(4).Trim)
                            User_File_Archive(x).intEncrypted = CShort(strFields(5).Trim)
                            User_File_Archive(x).intCompressed = CShort(strFields(6).Trim)
                            User_File_Archive(x).blnFile_System = cint_to_bln(CShort(strFields(7).Trim))
                            ' Data is not trimmed, since its spacing can matter. " " is the empty mark.
                            If strFields(8) = " " Or strFields(8) = "[Long File Data]" Then
                                ' Both marks give empty data. After "[Long File Data]", the "*"
                                ' lines that follow fill the data in.
                                User_File_Archive(x).strFile_Data = ""
                            Else
                                ' Any other text in field 8 is the whole file data held inline.
                                User_File_Archive(x).strFile_Data = Decompress_WS(strFields(8))
                            End If

                            User_File_Archive(x).blnActive_Record = True
                            x += 1
                            intUser_File_Archive_Records += 1
                            intUser_File_Archive_Actual_Records += 1

                            idxCurrent = intUser_File_Archive_Records
                        End If
                    Catch
                        objReader.Close()
                        Return False
                    End Try
                End If
            Loop
            objReader.Close()
            Return True
        End Function

#Region "LOCKED DATABASES - READ FROM DATABASE (BUILT AT COMPILE)"

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_People() As Boolean

            ' idxDB is the next free slot and starts at 0 on each call.
            Dim strSpliced_Input As String, idxDB As Short

            idxCurrent = 0

            ' Unlike the profile tables, a missing locked file is a failure: nothing is created
            ' and False is returned.
            If Not Test_Filepath(strData_People_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_People_FileName)

            ' The header row is stored only.
            strData_People_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_People_Recursions) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_People_Recursions)

                ' Blank decrypted lines are skipped without using a slot.
                If strSpliced_Input <> "" Then
                    Try
                        ' Seven fields, each followed by the "§" parser character.
                        Dim strFields() As String = Split(strSpliced_Input, Parser)
                        ' Example: "A§3§B§C§D§E§F§" gives name "A" and picture 3, with "F" as the
                        ' e-mail. The empty eighth part after the final "§" is ignored.
                        GD.Data_People(idxDB).strName = strFields(0).Trim
                        ' The picture number must be numeric text that fits a Short; otherwise the
                        ' read fails.
                        GD.Data_People(idxDB).intPicture_File = CShort(strFields(1).Trim)
                        GD.Data_People(idxDB).strLocation = strFields(2).Trim
                        GD.Data_People(idxDB).strAccount_Number = strFields(3).Trim
                        GD.Data_People(idxDB).strPhone_Number = strFields(4).Trim
                        GD.Data_People(idxDB).strStreet_Address = strFields(5).Trim
                        GD.Data_People(idxDB).strEMail_Address = strFields(6).Trim

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_People(idxDB).blnActive_Record = True

                        ' Slot, record count and actual count move together, so idxDB always
                        ' equals the rows added by this call.
                        idxDB += 1 : GD.intData_People_Records += 1 : GD.intData_People_Actual_Records += 1
                        idxCurrent = GD.intData_People_Records ' INCREMENT RECORD CURSOR

                    Catch
                        strFile_Handle.Close()
                        ' On failure, rows parsed before the bad line remain in the table with
                        ' their counts.
                        Return False
                    End Try
                End If
            Loop
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_Computers() As Boolean

            ' idxDB is the next free computer slot, starting at 0.
            Dim strSpliced_Input As String, idxDB As Short

            idxCurrent = 0

            ' A missing locked file returns False without creating one.
            If Not Test_Filepath(strData_Computers_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Computers_FileName)

            ' The header row is stored only.
            strData_Computers_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_Computers_Recursions) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_Computers_Recursions)

                If strSpliced_Input <> "" Then
                    Try
                        ' Thirteen fields, each followed by "|". The four flags are 1 or 0.
                        Dim strFields() As String = Split(strSpliced_Input, "|")
                        GD.Data_Computers(idxDB).strName = strFields(0).Trim
                        GD.Data_Computers(idxDB).strPicture = strFields(1).Trim
                        GD.Data_Computers(idxDB).strCPU = strFields(2).Trim
                        GD.Data_Computers(idxDB).strMemory = strFields(3).Trim
                        GD.Data_Computers(idxDB).strVideo_Card = strFields(4).Trim
                        GD.Data_Computers(idxDB).strHard_Drive = strFields(5).Trim
                        ' Example tail "|1|0|1|1|500|4|2048|" gives modem, wireless and optical
                        ' True, LAN False, price 500, rating 4 and size 2048.
                        GD.Data_Computers(idxDB).blnModem = cint_to_bln(CShort(strFields(6).Trim))
                        GD.Data_Computers(idxDB).blnLAN = cint_to_bln(CShort(strFields(7).Trim))
                        GD.Data_Computers(idxDB).blnWireless = cint_to_bln(CShort(strFields(8).Trim))
                        GD.Data_Computers(idxDB).blnOptical = cint_to_bln(CShort(strFields(9).Trim))
                        ' Price and rating use CShort but size uses CInt, so only the size may go
                        ' past 32767.
                        GD.Data_Computers(idxDB).intPrice = CShort(strFields(10).Trim)
                        GD.Data_Computers(idxDB).intRating = CShort(strFields(11).Trim)
                        GD.Data_Computers(idxDB).intSize = CInt(strFields(12).Trim)

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Computers(idxDB).blnActive_Record = True

                        ' All three counters advance together after a fully parsed row.
                        idxDB += 1 : GD.intData_Computer_Records += 1 : GD.intData_Computers_Actual_Records += 1
                        idxCurrent = GD.intData_Computer_Records ' INCREMENT RECORD CURSOR

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_File_Presets() As Boolean

            ' idxDB is the next free preset slot, starting at 0.
            Dim strSpliced_Input As String, idxDB As Short

            idxCurrent = 0

            ' A missing locked file fails the load.
            If Not Test_Filepath(strData_File_Presets_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_File_Presets_FileName)

            strData_File_Presets_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_File_Presets_Recursions) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_File_Presets_Recursions)

                If strSpliced_Input <> "" Then
                    Try
                        ' A "*" line continues preset idxDB - 1. One that comes before any preset
                        ' line indexes -1 and fails the read.
                        If Mid(strSpliced_Input, 1, 1) = "*" Then
                            ' Long data continues the preset read last.
                            GD.Data_File_Presets(idxDB - 1).strFile_Data &= Decompress_WS(Mid(strSpliced_Input, 2))
                        Else
                            ' Nine Parser-separated fields in the same layout as archived files,
                            ' except that field 2 holds program relations in place of a date.
                            Dim strFields() As String = Split(strSpliced_Input, Parser)
                            GD.Data_File_Presets(idxDB).strFile_Name = strFields(0).Trim
                            GD.Data_File_Presets(idxDB).strFile_Directory = strFields(1).Trim
                            GD.Data_File_Presets(idxDB).strProgram_Relations = strFields(2).Trim
                            GD.Data_File_Presets(idxDB).strFile_Type = strFields(3).Trim
                            GD.Data_File_Presets(idxDB).intFile_Size = CInt(strFields(4).Trim)
                            GD.Data_File_Presets(idxDB).intEncrypted = CShort(strFields(5).Trim)
                            GD.Data_File_Presets(idxDB).intCompressed = CShort(strFields(6).Trim)
                            GD.Data_File_Presets(idxDB).blnFile_System = cint_to_bln(CShort(strFields(7).Trim))
                            ' Field 8 is compared untrimmed. Either mark leaves the data empty,
                            ' and "[Long File Data]" expects "*" lines to follow.
                            If strFields(8) = " " Or strFields(8) = "[Long File Data]" Then
                                GD.Data_File_Presets(idxDB).strFile_Data = ""
                            Else
                                ' Inline data is decompressed whole and replaces any earlier value
                                ' in the slot.
                                GD.Data_File_Presets(idxDB).strFile_Data = Decompress_WS(strFields(8))
                            End If

                            '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                            GD.Data_File_Presets(idxDB).blnActive_Record = True

                            idxDB += 1 : GD.intData_File_Presets_Records += 1 : GD.intData_File_Presets_Actual_Records += 1
                            idxCurrent = GD.intData_File_Presets_Records ' INCREMENT RECORD CURSOR
                        End If

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_MCFiles() As Boolean

            ' idxDB is the next free MC file slot, starting at 0.
            Dim strSpliced_Input As String, idxDB As Short

            idxCurrent = 0

            ' A missing locked file fails the load.
            If Not Test_Filepath(strData_MCFiles_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_MCFiles_FileName)

            strData_MCFiles_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_MCFiles_Recursions) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_MCFiles_Recursions)

                If strSpliced_Input <> "" Then
                    Try
                        ' Long data lines continue the MC file read last, one decompressed chunk
                        ' at a time.
                        If Mid(strSpliced_Input, 1, 1) = "*" Then
                            GD.Data_MCFiles(idxDB - 1).strFile_Data &= Decompress_WS(Mid(strSpliced_Input, 2))
                        Else
                            ' Same nine-field layout and the same empty-data marks as the preset
                            ' table.
                            Dim strFields() As String = Split(strSpliced_Input, Parser)
                            GD.Data_MCFiles(idxDB).strFile_Name = strFields(0).Trim
                            GD.Data_MCFiles(idxDB).strFile_Directory = strFields(1).Trim
                            GD.Data_MCFiles(idxDB).strProgram_Relations = strFields(2).Trim
                            GD.Data_MCFiles(idxDB).strFile_Type = strFields(3).Trim
                            GD.Data_MCFiles(idxDB).intFile_Size = CInt(strFields(4).Trim)
                            GD.Data_MCFiles(idxDB).intEncrypted = CShort(strFields(5).Trim)
                            GD.Data_MCFiles(idxDB).intCompressed = CShort(strFields(6).Trim)
                            GD.Data_MCFiles(idxDB).blnFile_System = cint_to_bln(CShort(strFields(7).Trim))
                            If strFields(8) = " " Or strFields(8) = "[Long File Data]" Then
                                GD.Data_MCFiles(idxDB).strFile_Data = ""
                            Else
                                GD.Data_MCFiles(idxDB).strFile_Data = Decompress_WS(strFields(8))
                            End If

                            '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                            GD.Data_MCFiles(idxDB).blnActive_Record = True

                            ' The counts move only after every field parsed, so a failed line adds
                            ' nothing.
                            idxDB += 1 : GD.intData_MCFiles_Records += 1 : GD.intData_MCFiles_Actual_Records += 1
                            idxCurrent = GD.intData_MCFiles_Records ' INCREMENT RECORD CURSOR
                        End If

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_Missions() As Boolean

            ' idxDB is the next free mission slot, starting at 0.
            Dim strSpliced_Input As String, idxDB As Short
            ' Column cursor into the fixed-width record line.
            Dim idxInput_Position As Integer
            ' Slot counter for the tag lines that follow a record.
            Dim intTag As Short

            idxCurrent = 0

            If Not Test_Filepath(strData_Missions_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Missions_FileName)

            strData_Missions_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_Missions_Recursions) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_Missions_Recursions)
                ' The cursor is reset for every line, before the blank test, so each record line
                ' is read from column 1.
                idxInput_Position = 1 ' Reset Position

                If strSpliced_Input <> "" Then
                    Try
                        If Mid(strSpliced_Input, 1, 1) = "*" Then
                            ' *TAG  ):|:(INSERTION):|:(REMOVAL, for the mission read last.
                            Dim strTag() As String = Split(Mid(strSpliced_Input, 2), "):|:(")
                            ' The counter is incremented before use, so the first tag after a
                            ' record fills slot 1.
                            intTag += 1S
                            Set_MCFile(GD.Data_Missions(idxDB - 1).MCFiles, intTag, strTag(0).Trim, strTag(1).Trim, strTag(2).Trim)
                        Else
                            ' Record line of 286 columns, then exactly five text lines.
                            GD.Data_Missions(idxDB).blnGame_Mission = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 2).Trim))
                            ' Widths: flag 1-2, funder 3-32, target company 33-62, WAN IP 63-82.
                            ' This layout has no taken flag, agent or level columns, so it is not
                            ' interchangeable with the profile missions file.
                            idxInput_Position += 2
                            GD.Data_Missions(idxDB).strFunded_By = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                            idxInput_Position += 30
                            GD.Data_Missions(idxDB).strTarget_Company = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                            idxInput_Position += 30
                            GD.Data_Missions(idxDB).strTarget_Server_WANIP = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                            idxInput_Position += 20
                            ' The three 2-column numbers take 83-88, and the title takes 89-148.
                            GD.Data_Missions(idxDB).intFunder_Trust_Earned = CShort(Mid(strSpliced_Input, idxInput_Position, 2).Trim)
                            idxInput_Position += 2
                            GD.Data_Missions(idxDB).intTarget_Trust_Lost = CShort(Mid(strSpliced_Input, idxInput_Position, 2).Trim)
                            idxInput_Position += 2
                            GD.Data_Missions(idxDB).intTarget_Market_Loss = CShort(Mid(strSpliced_Input, idxInput_Position, 2).Trim)
                            idxInput_Position += 2
                            GD.Data_Missions(idxDB).strMission_Title = Mid(strSpliced_Input, idxInput_Position, 60).Trim
                            idxInput_Position += 60
                            ' Payment is 149-153, deadline 154-158 and minimum trust 159-163. Any
                            ' of these above 32767 overflows CShort and fails the read.
                            GD.Data_Missions(idxDB).intMission_Payment = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim)
                            idxInput_Position += 5
                            GD.Data_Missions(idxDB).intMission_Deadline = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim)
                            idxInput_Position += 5
                            GD.Data_Missions(idxDB).intMin_Funder_Trust = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim)
                            idxInput_Position += 5
                            ' The one-column flags sit at 164, 165 and 166 and are read without
                            ' Trim.
                            GD.Data_Missions(idxDB).blnWhen_Server_Destroyed = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 1)))
                            idxInput_Position += 1
                            GD.Data_Missions(idxDB).blnWhen_Server_Taken_Offline = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 1)))
                            idxInput_Position += 1
                            GD.Data_Missions(idxDB).blnWhen_MCFiles_Dealt = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 1)))
                            idxInput_Position += 1
                            ' Continued mission takes 167-226 and retaliation 227-286.
                            GD.Data_Missions(idxDB).strContinued_Mission = Mid(strSpliced_Input, idxInput_Position, 60).Trim
                            idxInput_Position += 60
                            GD.Data_Missions(idxDB).strRetaliation_Mission = Mid(strSpliced_Input, idxInput_Position, 60).Trim
                            idxInput_Position += 60

                            ' The same five texts in the same order as the profile missions. They
                            ' must come straight after the record line and before its tags.
                            GD.Data_Missions(idxDB).strBriefing = Read_Mission_Text(strFile_Handle, intData_Missions_Recursions)
                            GD.Data_Missions(idxDB).strBroadcast_Successfull = Read_Mission_Text(strFile_Handle, intData_Missions_Recursions)
                            GD.Data_Missions(idxDB).strBroadcast_Failure = Read_Mission_Text(strFile_Handle, intData_Missions_Recursions)
                            GD.Data_Missions(idxDB).strEMail_Successfull = Read_Mission_Text(strFile_Handle, intData_Missions_Recursions)
                            GD.Data_Missions(idxDB).strEMail_Failure = Read_Mission_Text(strFile_Handle, intData_Missions_Recursions)
                            ' Restarts tag numbering for the next mission.
                            intTag = 0

                            '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                            GD.Data_Missions(idxDB).blnActive_Record = True

                            idxDB += 1 : GD.intData_Missions_Records += 1 : GD.intData_Missions_Actual_Records += 1
                            idxCurrent = GD.intData_Missions_Records ' INCREMENT RECORD CURSOR
                        End If

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_Dialogs() As Boolean

            ' idxDB is the next free dialog slot, starting at 0.
            Dim strSpliced_Input As String, idxDB As Short

            idxCurrent = 0

            ' A missing dialog file fails the load.
            If Not Test_Filepath(strData_Dialogs_FileName) Then Return False

            ' This file has no header row.
            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Dialogs_FileName)

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                ' Every line is decrypted before it is tested, including the group heading lines.
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, intData_Dialogs_Recursions)

                ' The "[type name]" line heading each group is skipped: every record carries its
                ' own type, as TYPE|DIALOG.
                If strSpliced_Input <> "" AndAlso Mid(strSpliced_Input, 1, 1) <> "[" Then
                    Try
                        ' The type is the text before the first "|". Example: "3|Hello there"
                        ' gives type 3. With no "|", InStr returns 0, Mid gets length -1 and
                        ' throws, failing the read.
                        GD.Data_Dialogs(idxDB).intType = CShort(Mid(strSpliced_Input, 1, InStr(strSpliced_Input, "|") - 1).Trim)
                        ' Everything after the first "|" becomes the dialog, so any later "|"
                        ' characters stay in the text.
                        GD.Data_Dialogs(idxDB).strDialog = Mid(strSpliced_Input, InStr(strSpliced_Input, "|") + 1).Trim
                        ' Counts dialogs per type. A type outside the bounds of Dialog_Totals
                        ' throws and fails the read.
                        GD.Dialog_Totals(GD.Data_Dialogs(idxDB).intType) += 1S

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Dialogs(idxDB).blnActive_Record = True

                        ' The slot and both counts advance only for a fully parsed line.
                        idxDB += 1 : GD.intData_Dialogs_Records += 1 : GD.intData_Dialogs_Actual_Records += 1
                        idxCurrent = GD.intData_Dialogs_Records ' INCREMENT RECORD CURSOR

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

#End Region

        '*******************************************
        '**** Private Function Read_Mission_Text(...) As String
        '*** OVERVIEW: Reads the next mission text line. The writers store
        '*** a text of two characters or fewer as "[NULL]".
        '*******************************************
        Private Function Read_Mission_Text(ByVal objReader As StreamReader, ByVal intRecursions As Short) As String
            ' The line is taken straight from the reader, bypassing the caller's Peek and
            ' blank-line checks, so even a blank line counts as one of the five texts.
            Dim strText As String = RFE.Decrypt(objReader.ReadLine, intRecursions)
            ' Only the exact marker maps to ""; any other text is returned as decrypted,
            ' untrimmed.
            If strText = "[NULL]" Then Return ""
            Return strText
        End Function

        '*******************************************
        '**** Private Sub Set_MCFile(...)
        '*** OVERVIEW: Stores one tag line into slot intSlot (1 to 20) of a mission's MC files.
        '*******************************************
        Private Sub Set_MCFile(ByRef MCFiles As sctMCFiles, ByVal intSlot As Short, ByVal strTag As String, ByVal strInsertion As String, ByVal strRemoval As String)
            ' MCFiles is ByRef, so when the caller passes a mission's array element, these writes
            ' land in that mission. Slots outside 1 to 20 match no Case, and the tag is dropped
            ' without error.
            Select Case intSlot
                Case 1 : MCFiles.Tag1 = strTag : MCFiles.Insertion1 = strInsertion : MCFiles.Removal1 = strRemoval
                Case 2 : MCFiles.Tag2 = strTag : MCFiles.Insertion2 = strInsertion : MCFiles.Removal2 = strRemoval
                Case 3 : MCFiles.Tag3 = strTag : MCFiles.Insertion3 = strInsertion : MCFiles.Removal3 = strRemoval
                Case 4 : MCFiles.Tag4 = strTag : MCFiles.Insertion4 = strInsertion : MCFiles.Removal4 = strRemoval
                Case 5 : MCFiles.Tag5 = strTag : MCFiles.Insertion5 = strInsertion : MCFiles.Removal5 = strRemoval
                Case 6 : MCFiles.Tag6 = strTag : MCFiles.Insertion6 = strInsertion : MCFiles.Removal6 = strRemoval
                Case 7 : MCFiles.Tag7 = strTag : MCFiles.Insertion7 = strInsertion : MCFiles.Removal7 = strRemoval
                Case 8 : MCFiles.Tag8 = strTag : MCFiles.Insertion8 = strInsertion : MCFiles.Removal8 = strRemoval
                Case 9 : MCFiles.Tag9 = strTag : MCFiles.Insertion9 = strInsertion : MCFiles.Removal9 = strRemoval
                Case 10 : MCFiles.Tag10 = strTag : MCFiles.Insertion10 = strInsertion : MCFiles.Removal10 = strRemoval
                Case 11 : MCFiles.Tag11 = strTag : MCFiles.Insertion11 = strInsertion : MCFiles.Removal11 = strRemoval
                Case 12 : MCFiles.Tag12 = strTag : MCFiles.Insertion12 = strInsertion : MCFiles.Removal12 = strRemoval
                Case 13 : MCFiles.Tag13 = strTag : MCFiles.Insertion13 = strInsertion : MCFiles.Removal13 = strRemoval
                Case 14 : MCFiles.Tag14 = strTag : MCFiles.Insertion14 = strInsertion : MCFiles.Removal14 = strRemoval
                Case 15 : MCFiles.Tag15 = strTag : MCFiles.Insertion15 = strInsertion : MCFiles.Removal15 = strRemoval
                Case 16 : MCFiles.Tag16 = strTag : MCFiles.Insertion16 = strInsertion : MCFiles.Removal16 = strRemoval
                Case 17 : MCFiles.Tag17 = strTag : MCFiles.Insertion17 = strInsertion : MCFiles.Removal17 = strRemoval
                Case 18 : MCFiles.Tag18 = strTag : MCFiles.Insertion18 = strInsertion : MCFiles.Removal18 = strRemoval
                Case 19 : MCFiles.Tag19 = strTag : MCFiles.Insertion19 = strInsertion : MCFiles.Removal19 = strRemoval
                Case 20 : MCFiles.Tag20 = strTag : MCFiles.Insertion20 = strInsertion : MCFiles.Removal20 = strRemoval
            End Select
        End Sub

    End Class
#End Region
End Module
