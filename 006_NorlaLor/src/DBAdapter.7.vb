' Writes the module's in-memory record arrays back to their database files, with one
' Write_Database method per table. Each method opens a StreamWriter on strDatabase_DIR plus the
' table's file name, which replaces any existing file. It then writes a header line, or section
' headings in the dialogs writer, and visits every array slot. One RFE.Encrypt line is written for
' each record whose blnActive_Record is set, so inactive slots are dropped. The module-level
' idxData_* fields serve as loop counters, and most methods set them back to zero afterwards.
Imports System.IO
Partial Public Module DBAdapter

    Partial Public Class Write_Database

        ''' <summary>
        ''' Writes the computers table as '|'-delimited fields, one encrypted line per active
        ''' record, after an encrypted header line.
        ''' </summary>
        Public Sub db_Data_Computers()

            ' The loop counter is the shared module field, so it must start at zero here whatever
            ' other code left in it.
            idxData_Computers = 0

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_Computers_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_Computers_Field_Headers, 3S))
            ' Do...Loop Until runs the body before the test, so Data_Computers needs at least one
            ' element. The loop stops once the index equals GetLength(0), just past the last slot.
            Do

                If Data_Computers(idxData_Computers).blnActive_Record Then

                    strTemp = ""

                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).strName, 1) & "|"
                    ' Only the first two characters of strPicture are kept; Mid returns a shorter
                    ' string whole.
                    strTemp &= PadRight.Pad(Mid(Data_Computers(idxData_Computers).strPicture, 1, 2), 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).strCPU, 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).strMemory, 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).strVideo_Card, 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).strHard_Drive, 1) & "|"

                    ' The four flags go through cbln_to_int before padding, unlike the text and
                    ' numeric fields around them.
                    strTemp &= PadRight.Pad(cbln_to_int(Data_Computers(idxData_Computers).blnModem), 1) & "|"
                    strTemp &= PadRight.Pad(cbln_to_int(Data_Computers(idxData_Computers).blnLAN), 1) & "|"
                    strTemp &= PadRight.Pad(cbln_to_int(Data_Computers(idxData_Computers).blnWireless), 1) & "|"
                    strTemp &= PadRight.Pad(cbln_to_int(Data_Computers(idxData_Computers).blnOptical), 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).intPrice, 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).intRating, 1) & "|"
                    strTemp &= PadRight.Pad(Data_Computers(idxData_Computers).intSize, 1) & "|"

                    ' The same second argument, 3S, is given to RFE.Encrypt for the header and for
                    ' every record line of this file.
                    swFile.WriteLine(RFE.Encrypt(strTemp, 3S))

                End If

                idxData_Computers += 1S

            Loop Until idxData_Computers = Data_Computers.GetLength(0)

            ' Leaves the shared index at zero for whichever code uses it next.
            idxData_Computers = 0
            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes the buildings table with no delimiter between fields. Column positions come only
        ''' from the width arguments given to Inflate, so any change to a width or to the order
        ''' shifts every later field.
        ''' </summary>
        Public Sub db_Data_Buildings()

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            idxData_Buildings = 0
            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_Buildings_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_Buildings_Field_Headers, 3S))
            Do

                If Data_Buildings(idxData_Buildings).blnActive_Record Then

                    strTemp = ""

                    ' Widths in order are 30, 15, 5, 5, 5, 15, 5 and 5, totalling 85 per line.
                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).strName, 30, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).strLocation, 15, False, " "c)

                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).intFloors, 5, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).intGuards, 5, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).intCameras, 5, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).strSecurity, 15, False, " "c)

                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).intEmployees, 5, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Buildings(idxData_Buildings).intVisitors, 5, False, " "c)

                    swFile.WriteLine(RFE.Encrypt(strTemp, 3S))

                End If

                idxData_Buildings += 1S

            Loop Until idxData_Buildings = Data_Buildings.GetLength(0)

            idxData_Buildings = 0
            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes the virus table as fixed-width fields followed by a free-text description.
        ''' </summary>
        Public Sub db_Data_Virus()

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            idxData_Virus = 0
            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_Virus_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_Virus_Field_Headers, 3S))
            Do

                If Data_Virus(idxData_Virus).blnActive_Record Then

                    strTemp = ""
                    ' The four widths 20, 10, 10 and 5 total 45.
                    strTemp &= Inflate.Inflate(Data_Virus(idxData_Virus).strAlias, 20, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Virus(idxData_Virus).intMalice, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Virus(idxData_Virus).intPrice, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Virus(idxData_Virus).intClass, 5, False, " "c)
                    ' The description is appended with no width argument, making it the open-ended
                    ' tail of the line after the fixed fields.
                    strTemp &= Data_Virus(idxData_Virus).strDescription

                    swFile.WriteLine(RFE.Encrypt(strTemp, 3S))

                End If

                idxData_Virus += 1S

            Loop Until idxData_Virus = Data_Virus.GetLength(0)

            idxData_Virus = 0
            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes the help table in the same pattern as the virus table: four fixed-width fields,
        ''' then the help text as the tail.
        ''' </summary>
        Public Sub db_Data_Help()

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            idxData_Help = 0
            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_Help_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_Help_Field_Headers, 3S))
            Do

                If Data_Help(idxData_Help).blnActive_Record Then

                    strTemp = ""
                    ' Widths 10, 30, 60 and 30 total 130 before strHelp_Data begins.
                    strTemp &= Inflate.Inflate(Data_Help(idxData_Help).strType, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Help(idxData_Help).strSubject, 30, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Help(idxData_Help).strAssistant_Dialog, 60, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Help(idxData_Help).strTopic, 30, False, " "c)
                    strTemp &= Data_Help(idxData_Help).strHelp_Data

                    swFile.WriteLine(RFE.Encrypt(strTemp, 3S))

                End If

                idxData_Help += 1S

            Loop Until idxData_Help = Data_Help.GetLength(0)

            idxData_Help = 0
            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes dialogs grouped by type, with no header line. Each type index that has a nonzero
        ''' count in Dialog_Totals gets a bracketed section holding its active dialogs.
        ''' </summary>
        Public Sub db_Data_Dialogs()

            idxData_Dialogs = 0

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_Dialogs_FileName)

            ' The index i is both the position in Dialog_Totals and strDialog_Types and the
            ' intType value that dialogs are matched against.
            For i As Int16 = 0S To Dialog_Totals.GetLength(0) - 1S

                If Dialog_Totals(i) > 0S Then

                    ' The blank separator line is written without RFE.Encrypt, unlike every other
                    ' line of this file.
                    swFile.WriteLine("")
                    swFile.WriteLine(RFE.Encrypt("[" & strDialog_Types(i) & "]", 2S))

                    ' The whole Data_Dialogs array is rescanned once per written type, using the
                    ' shared idxData_Dialogs as the For variable. A For loop runs zero times on an
                    ' empty array.
                    For idxData_Dialogs = 0S To Data_Dialogs.GetLength(0) - 1S

                        If Data_Dialogs(idxData_Dialogs).blnActive_Record Then

                            If Data_Dialogs(idxData_Dialogs).intType = i Then
                                strTemp = ""
                                ' A line holds intType, then '|', then the dialog text trimmed of
                                ' surrounding spaces.
                                strTemp &= PadRight.Pad(Data_Dialogs(idxData_Dialogs).intType & "|", 1)
                                strTemp &= PadRight.Pad(Data_Dialogs(idxData_Dialogs).strDialog.Trim, 1)

                                swFile.WriteLine(RFE.Encrypt(strTemp, 2S))
                            End If

                        End If

                    Next

                End If

            Next i

            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes the file presets table as '§'-delimited fields encrypted with key argument 2S.
        ''' Large file data is split into a marker line plus continuation lines.
        ''' </summary>
        Public Sub db_Data_File_Presets()

            idxData_File_Presets = 0

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_File_Presets_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_File_Presets_Field_Headers, 2S))
            Do

                If Data_File_Presets(idxData_File_Presets).blnActive_Record Then

                    strTemp = ""

                    ' Each field except blnFile_System goes through Remove_Parser before padding,
                    ' numeric fields included.
                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).strFile_Name), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).strFile_Directory), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).strProgram_Relations), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).strFile_Type), 1) & "§"

                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).intFile_Size), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).intEncrypted), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_File_Presets(idxData_File_Presets).intCompressed), 1) & "§"

                    strTemp &= PadRight.Pad(cbln_to_int(Data_File_Presets(idxData_File_Presets).blnFile_System), 1) & "§"

                    ' Empty file data still gets a " §" field, so the line ends with the same
                    ' delimiter as a filled one.
                    If Data_File_Presets(idxData_File_Presets).strFile_Data = "" Then
                        strTemp &= " §"

                        swFile.WriteLine(RFE.Encrypt(strTemp, 2S))
                    Else
                        ' The 840 limit is checked on the raw data length, before Compress_WS
                        ' runs.
                        If Len(Data_File_Presets(idxData_File_Presets).strFile_Data) <= 840 Then

                            strTemp &= PadRight.Pad(Compress_WS(Remove_Parser(Data_File_Presets(idxData_File_Presets).strFile_Data)), 1) & "§"

                            swFile.WriteLine(RFE.Encrypt(strTemp, 2S))
                        Else
                            ' The marker takes the place of the data field, and the data follows
                            ' on separate lines.
                            strTemp &= "[Long File Data]§"

                            swFile.WriteLine(RFE.Encrypt(strTemp, 2S))

                            Dim strLongText As String
                            ' The continuation text goes through Compress_WS only.
                            strLongText = Compress_WS(Data_File_Presets(idxData_File_Presets).strFile_Data)
                            Dim diff As Int32

                            ' Each pass writes '*' plus the first 999 characters. For 2500
                            ' characters this writes 1–999, keeps 1501, writes 999 more, keeps
                            ' 502, then exits the loop.
                            Do

                                strTemp = "*" & Mid(strLongText, 1, 999)

                                swFile.WriteLine(RFE.Encrypt(strTemp, 2S))

                                diff = Len(strLongText)
                                ' Mid from position 1000 keeps everything after the chunk just
                                ' written; diff, the full length, is always enough to reach the
                                ' end.
                                strLongText = Mid(strLongText, 1000, diff)

                            Loop While Len(strLongText) >= 1000S

                            ' Writes the last piece, under 1000 characters. If the compressed text
                            ' was already under 1000, the first pass wrote all of it and this line
                            ' is a lone '*'.
                            strTemp = "*" & Mid(strLongText, 1, 999)
                            swFile.WriteLine(RFE.Encrypt(strTemp, 2S))
                        End If

                    End If

                End If

                idxData_File_Presets += 1S

            Loop Until idxData_File_Presets = Data_File_Presets.GetLength(0)

            idxData_File_Presets = 0
            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes the MC files table in the same layout as the file presets, with key argument 1S
        ''' for every line.
        ''' </summary>
        Public Sub db_Data_MCFiles()

            idxData_MCFiles = 0

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_MCFiles_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_MCFiles_Field_Headers, 1S))
            Do

                If Data_MCFiles(idxData_MCFiles).blnActive_Record Then

                    strTemp = ""

                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).strFile_Name), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).strFile_Directory), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).strProgram_Relations), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).strFile_Type), 1) & "§"

                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).intFile_Size), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).intEncrypted), 1) & "§"
                    strTemp &= PadRight.Pad(Remove_Parser(Data_MCFiles(idxData_MCFiles).intCompressed), 1) & "§"

                    strTemp &= PadRight.Pad(cbln_to_int(Data_MCFiles(idxData_MCFiles).blnFile_System), 1) & "§"

                    If Data_MCFiles(idxData_MCFiles).strFile_Data = "" Then
                        strTemp &= " §"

                        swFile.WriteLine(RFE.Encrypt(strTemp, 1S))
                    Else
                        If Len(Data_MCFiles(idxData_MCFiles).strFile_Data) <= 840 Then

                            ' The short data is appended without PadRight.Pad, after Remove_Parser
                            ' and Compress_WS.
                            strTemp &= Compress_WS(Remove_Parser(Data_MCFiles(idxData_MCFiles).strFile_Data)) & "§"

                            swFile.WriteLine(RFE.Encrypt(strTemp, 1S))
                        Else
                            strTemp &= "[Long File Data]§"

                            swFile.WriteLine(RFE.Encrypt(strTemp, 1S))

                            Dim strLongText As String
                            ' Here the long data passes through Remove_Parser as well as
                            ' Compress_WS before chunking. Chunking then matches the file presets
                            ' writer: 999-character '*' lines and a final remainder line.
                            strLongText = Compress_WS(Remove_Parser(Data_MCFiles(idxData_MCFiles).strFile_Data))
                            Dim diff As Int32

                            Do

                                strTemp = "*" & Mid(strLongText, 1, 999)

                                swFile.WriteLine(RFE.Encrypt(strTemp, 1S))

                                diff = Len(strLongText)
                                strLongText = Mid(strLongText, 1000, diff)

                            Loop While Len(strLongText) >= 1000S

                            strTemp = "*" & Mid(strLongText, 1, 999)
                            swFile.WriteLine(RFE.Encrypt(strTemp, 1S))
                        End If

                    End If

                End If

                idxData_MCFiles += 1S

            Loop Until idxData_MCFiles = Data_MCFiles.GetLength(0)

            idxData_MCFiles = 0
            swFile.Close()

        End Sub

        ''' <summary>
        ''' Writes the servers table as fixed-width fields, then one flag per preset program and the
        ''' running ports at the end.
        ''' </summary>
        Public Sub db_Data_Servers()

            idxData_Servers = 0

            Dim strTemp As String
            Dim swFile As System.IO.StreamWriter

            swFile = New System.IO.StreamWriter(strDatabase_DIR & strData_Servers_FileName)

            swFile.WriteLine(RFE.Encrypt(strData_Servers_Field_Headers, 3S))
            Do

                If Data_Servers(idxData_Servers).blnActive_Record Then

                    strTemp = ""

                    ' blnGame_Server goes through cbln_to_int and takes the first 3-wide column.
                    strTemp &= Inflate.Inflate(cbln_to_int(Data_Servers(idxData_Servers).blnGame_Server), 3, False, " "c)

                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).strName, 30, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).strDescription, 70, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).strServer_Email, 30, False, " "c)

                    ' blnStatic_IP and blnLANIP_Address are handed to Inflate directly, not
                    ' through cbln_to_int.
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).blnStatic_IP, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).strWANIP_Address, 20, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).blnLANIP_Address, 10, False, " "c)


                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).intSecurity_Level, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).intBenchmark, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).intBandwidth, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).strAntivirus, 10, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).strOS_Preset, 10, False, " "c)
                    ' The fixed fields total 231 columns: 3, 30, 70, 30, 10, 20, 10, five 10s, 4
                    ' and 4.
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).idxLogin_Username, 4, False, " "c)
                    strTemp &= Inflate.Inflate(Data_Servers(idxData_Servers).idxLogin_Password, 4, False, " "c)
                    ' Adds one entry per element of CFG.Preset_Programs with no separator.
                    ' Installed_Programs must therefore have at least that many elements.
                    For i As Int16 = 0 To CFG.Preset_Programs.GetLength(0) - 1S
                        strTemp &= PadRight.Pad(cbln_to_int(Data_Servers(idxData_Servers).Installed_Programs(i)), 1)
                    Next
                    ' A single space separates the program flags from strRunning_Ports, which runs
                    ' to the end of the line.
                    strTemp &= " " & PadRight.Pad(Data_Servers(idxData_Servers).strRunning_Ports, 1)

                    swFile.WriteLine(RFE.Encrypt(strTemp, 3S))

                End If

                idxData_Servers += 1S

            Loop Until idxData_Servers = Data_Servers.GetLength(0)

            idxData_Servers = 0
            swFile.Close()

        End Sub

    End Class

End Module
