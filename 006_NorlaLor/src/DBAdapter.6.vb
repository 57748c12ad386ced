' Writes the in-memory tables of missions, news items, hardware and people out to their database
' files, with one public Sub per table on the nested Write_Database class. Every Sub follows the
' same path. It resets the table's module-level index, opens a StreamWriter on strDatabase_DIR
' joined with the table's file name, and writes the encrypted field-header line. It then walks the
' array and writes one or more RFE.Encrypt lines for each record whose blnActive_Record is True.
' When the walk ends it sets the index back to 0 and closes the writer; none of the Subs reads
' what another writes.
Partial Public Module DBAdapter

    Partial Public Class Write_Database
        ''' <summary>
        ''' Serialises every active User_Missions entry as one line of fixed fields, then five text
        ''' lines, then zero to twenty MCFiles lines, so a single mission spans six to twenty-six
        ''' lines of the file.
        ''' </summary>
        Public Sub db_User_Missions()
            ' idxUser_Missions is module-level and serves as the loop cursor here, so whatever
            ' value it held before the call is overwritten; it is set to 0 both before and after
            ' the walk.
            idxUser_Missions = 0
            ' The StreamWriter(path) constructor creates or overwrites the file, so earlier
            ' contents are replaced by this write, not appended to.
            Dim aStreamWriter As New System.IO.StreamWriter(strDatabase_DIR & strUser_Missions_FileName)
            ' The header string goes first and is encrypted with the same argument 3 as every
            ' record line in this file.
            aStreamWriter.WriteLine(RFE.Encrypt(strUser_Missions_Field_Headers, 3))
            ' Do ... Loop Until tests after the body, so element 0 is read before any length
            ' check; the array must hold at least one element or the first access throws
            ' IndexOutOfRangeException.
            Do
                ' Inactive slots are skipped without writing anything, but the index still
                ' advances below, so the file holds only the active records in array order.
                If User_Missions(idxUser_Missions).blnActive_Record = True Then
                    Dim strInsert As String = ""
                    ' Booleans go through cbln_to_int, CInt and CStr before Inflate; the order of
                    ' these concatenations and the number given to each Inflate call together make
                    ' up the record layout, so adding, removing or reordering a field changes the
                    ' line this file holds.
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(cbln_to_int(User_Missions(idxUser_Missions).blnGame_Mission))), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(cbln_to_int(User_Missions(idxUser_Missions).blnTaken_Mission))), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strFunded_By, 30, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strAgent_Contact, 20, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strTarget_Company, 30, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strTarget_Server_WANIP, 20, False, " "c)
                    ' CInt rounds a fractional value to the nearest whole number (halves to even)
                    ' and throws OverflowException outside the Integer range, before CStr turns it
                    ' into text.
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intFunder_Trust_Earned)), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intTarget_Trust_Lost)), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intTarget_Market_Loss)), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strMission_Title, 60, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intMission_Level)), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intMission_Payment)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intMission_Deadline)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(User_Missions(idxUser_Missions).intMin_Funder_Trust)), 5, False, " "c)
                    ' The three trigger flags pass the number 1 to Inflate, where the two earlier
                    ' flags pass 2.
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(cbln_to_int(User_Missions(idxUser_Missions).blnWhen_Server_Destroyed))), 1, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(cbln_to_int(User_Missions(idxUser_Missions).blnWhen_Server_Taken_Offline))), 1, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(cbln_to_int(User_Missions(idxUser_Missions).blnWhen_MCFiles_Dealt))), 1, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strContinued_Mission, 60, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(User_Missions(idxUser_Missions).strRetaliation_Mission, 60, False, " "c)
                    ' All fixed fields end up on this single encrypted line with no separator
                    ' between them, so they are told apart only by their positions in the layout.
                    aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))

                    ' Each of the five free-text fields gets its own line; a value of length 0, 1
                    ' or 2 (Len returns 0 for Nothing) is written as the marker [NULL], so "OK" is
                    ' stored as [NULL] while "Yes" is stored as itself. This keeps this block at
                    ' exactly five lines per mission.
                    If Len(User_Missions(idxUser_Missions).strBriefing) > 2 Then
                        aStreamWriter.WriteLine(RFE.Encrypt(User_Missions(idxUser_Missions).strBriefing, 3))
                    Else
                        aStreamWriter.WriteLine(RFE.Encrypt("[NULL]", 3))
                    End If

                    If Len(User_Missions(idxUser_Missions).strBroadcast_Successfull) > 2 Then
                        aStreamWriter.WriteLine(RFE.Encrypt(User_Missions(idxUser_Missions).strBroadcast_Successfull, 3))
                    Else
                        aStreamWriter.WriteLine(RFE.Encrypt("[NULL]", 3))
                    End If

                    If Len(User_Missions(idxUser_Missions).strBroadcast_Failure) > 2 Then
                        aStreamWriter.WriteLine(RFE.Encrypt(User_Missions(idxUser_Missions).strBroadcast_Failure, 3))
                    Else
                        aStreamWriter.WriteLine(RFE.Encrypt("[NULL]", 3))
                    End If

                    If Len(User_Missions(idxUser_Missions).strEMail_Successfull) > 2 Then
                        aStreamWriter.WriteLine(RFE.Encrypt(User_Missions(idxUser_Missions).strEMail_Successfull, 3))
                    Else
                        aStreamWriter.WriteLine(RFE.Encrypt("[NULL]", 3))
                    End If

                    If Len(User_Missions(idxUser_Missions).strEMail_Failure) > 2 Then
                        aStreamWriter.WriteLine(RFE.Encrypt(User_Missions(idxUser_Missions).strEMail_Failure, 3))
                    Else
                        aStreamWriter.WriteLine(RFE.Encrypt("[NULL]", 3))
                    End If

                    ' Only slots whose tag is non-empty are written, and VB string comparison
                    ' treats Nothing as equal to "", so a Nothing tag is skipped as well. Because
                    ' empty slots leave no line, the number of these lines varies per mission and
                    ' the leading asterisk is what marks them.
                    If User_Missions(idxUser_Missions).MCFiles.Tag1 <> "" Then
                        ' Tag, insertion and removal are joined with the literal "):|:(";
                        ' strInsert is reused here because its fixed-field content has already
                        ' been written.
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag1, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion1, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal1, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag2 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag2, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion2, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal2, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag3 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag3, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion3, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal3, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag4 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag4, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion4, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal4, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag5 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag5, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion5, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal5, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag6 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag6, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion6, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal6, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag7 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag7, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion7, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal7, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag8 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag8, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion8, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal8, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag9 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag9, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion9, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal9, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag10 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag10, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion10, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal10, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag11 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag11, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion11, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal11, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag12 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag12, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion12, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal12, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag13 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag13, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion13, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal13, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag14 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag14, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion14, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal14, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag15 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag15, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion15, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal15, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag16 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag16, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion16, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal16, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag17 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag17, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion17, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal17, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag18 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag18, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion18, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal18, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag19 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag19, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion19, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal19, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If

                    If User_Missions(idxUser_Missions).MCFiles.Tag20 <> "" Then
                        strInsert = "*" & Inflate.Inflate(User_Missions(idxUser_Missions).MCFiles.Tag20, 5, False, " "c) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Insertion20, 1) & "):|:(" & PadRight.Pad(User_Missions(idxUser_Missions).MCFiles.Removal20, 1)
                        aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                    End If
                End If

                ' The increment sits outside the active check so inactive records are still passed
                ' over; the loop stops when the index equals GetLength(0), one past the last
                ' element.
                idxUser_Missions += 1
            Loop Until idxUser_Missions = User_Missions.GetLength(0)
            ' Resetting the module-level index to 0 leaves it in the state the next caller finds
            ' at the start.
            idxUser_Missions = 0

            ' Close flushes the buffered lines to disk, so the file is not complete until this
            ' call returns.
            aStreamWriter.Close()
        End Sub

        ''' <summary>
        ''' Writes each active User_News entry as a header line of three fields followed by one or
        ''' more content lines, each content line beginning with an asterisk.
        ''' </summary>
        Public Sub db_User_News()
            idxUser_News = 0
            Dim aStreamWriter As New System.IO.StreamWriter(strDatabase_DIR & strUser_News_FileName)
            aStreamWriter.WriteLine(RFE.Encrypt(strUser_News_Field_Headers, 3))
            Do
                If User_News(idxUser_News).blnActive_Record = True Then
                    Dim strInsert As String = ""
                    ' Each of topic, date and newspaper is followed by the "]|[" separator, the
                    ' last one included, so the line ends with the separator.
                    strInsert = strInsert & PadRight.Pad(User_News(idxUser_News).strTopic, 1) & "]|["
                    strInsert = strInsert & PadRight.Pad(User_News(idxUser_News).strDate, 1) & "]|["
                    strInsert = strInsert & PadRight.Pad(User_News(idxUser_News).strNewspaper, 1) & "]|["
                    aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))

                    ' Empty or Nothing content still yields one line, "* ", so every news record
                    ' has at least one content line.
                    If User_News(idxUser_News).strContent = "" Then
                        aStreamWriter.WriteLine(RFE.Encrypt("* ", 3))
                    ElseIf Len(User_News(idxUser_News).strContent) < 1000 Then
                        aStreamWriter.WriteLine(RFE.Encrypt("*" & User_News(idxUser_News).strContent, 3))
                    Else
                        ' Longer content is split into 999-character chunks, each on its own
                        ' asterisk-prefixed line. For 2500 characters the loop writes characters
                        ' 1-999, keeps 1501, writes 1000-1998, keeps 502 and exits, and the final
                        ' write adds the last 502. Exactly 1000 characters gives a 999-character
                        ' line and a 1-character line.
                        Dim strTemp As String = User_News(idxUser_News).strContent
                        Do
                            aStreamWriter.WriteLine(RFE.Encrypt("*" & Mid(strTemp, 1, 999), 3))
                            ' Mid is 1-based, so starting at position 1000 keeps exactly the
                            ' characters not yet written; a length larger than what remains just
                            ' returns the rest.
                            strTemp = Mid(strTemp, 1000, Len(strTemp))
                        Loop While Len(strTemp) >= 1000
                        ' After the loop between 1 and 999 characters remain, so this last line is
                        ' never empty and no text is dropped.
                        aStreamWriter.WriteLine(RFE.Encrypt("*" & Mid(strTemp, 1, 999), 3))
                    End If
                End If
                idxUser_News += 1
            Loop Until idxUser_News = User_News.GetLength(0)
            ' As with the missions file, the module-level index is left at 0 and the writer is
            ' closed only after every element has been visited.
            idxUser_News = 0
            aStreamWriter.Close()
        End Sub

        ''' <summary>
        ''' Writes each active Data_Hardware entry as a single encrypted line built from eleven
        ''' fields concatenated without separators.
        ''' </summary>
        Public Sub db_Data_Hardware()
            idxData_Hardware = 0
            Dim aStreamWriter As New System.IO.StreamWriter(strDatabase_DIR & strData_Hardware_FileName)
            aStreamWriter.WriteLine(RFE.Encrypt(strData_Hardware_Field_Headers, 3))
            Do
                ' Same skip rule as the other tables: inactive entries produce no line but still
                ' take an index step.
                If Data_Hardware(idxData_Hardware).blnActive_Record = True Then
                    Dim strInsert As String = ""
                    ' The field order and Inflate numbers (30 for the name, 2 for the flag, 60 for
                    ' the description, 5 for each number) define the line layout, so changing any
                    ' of them changes what the stored line looks like.
                    strInsert = strInsert & Inflate.Inflate(Data_Hardware(idxData_Hardware).strName, 30, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(cbln_to_int(Data_Hardware(idxData_Hardware).blnISPBox))), 2, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(Data_Hardware(idxData_Hardware).strDescription, 60, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intAmmo)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intROF)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intConcealability)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intRequired_Strength)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intRequired_Dexterity)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intRequired_Intelligence)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intRequired_Space)), 5, False, " "c)
                    strInsert = strInsert & Inflate.Inflate(CStr(CInt(Data_Hardware(idxData_Hardware).intPrice)), 5, False, " "c)
                    ' One line per hardware record, encrypted with argument 3 like its header.
                    aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 3))
                End If
                idxData_Hardware += 1
            Loop Until idxData_Hardware = Data_Hardware.GetLength(0)
            idxData_Hardware = 0
            aStreamWriter.Close()
        End Sub

        ''' <summary>
        ''' Writes each active Data_People entry as one line of seven fields, each followed by a §
        ''' separator, so the line ends with §.
        ''' </summary>
        Public Sub db_Data_People()
            idxData_People = 0
            Dim aStreamWriter As New System.IO.StreamWriter(strDatabase_DIR & strData_People_FileName)
            ' Unlike the other three files, the header and the records here are both encrypted
            ' with argument 2 rather than 3.
            aStreamWriter.WriteLine(RFE.Encrypt(strData_People_Field_Headers, 2))
            Do
                If Data_People(idxData_People).blnActive_Record = True Then
                    Dim strInsert As String = ""
                    ' Each value passes through Remove_Parser before PadRight.Pad, and the § is
                    ' appended afterwards, so the separator added here is not subject to
                    ' Remove_Parser.
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(Data_People(idxData_People).strName), 1) & "§"
                    ' The picture number is turned into text with CInt and CStr so it can take the
                    ' same Remove_Parser and Pad path as the text fields.
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(CStr(CInt(Data_People(idxData_People).intPicture_File))), 1) & "§"
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(Data_People(idxData_People).strLocation), 1) & "§"
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(Data_People(idxData_People).strAccount_Number), 1) & "§"
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(Data_People(idxData_People).strPhone_Number), 1) & "§"
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(Data_People(idxData_People).strStreet_Address), 1) & "§"
                    strInsert = strInsert & PadRight.Pad(Remove_Parser(Data_People(idxData_People).strEMail_Address), 1) & "§"
                    ' The record line is encrypted with the same argument 2 as this file's header.
                    aStreamWriter.WriteLine(RFE.Encrypt(strInsert, 2))
                End If
                idxData_People += 1
            Loop Until idxData_People = Data_People.GetLength(0)
            ' The module-level index is reset only after the loop has passed the last element.
            idxData_People = 0
            aStreamWriter.Close()
        End Sub
    End Class

End Module
