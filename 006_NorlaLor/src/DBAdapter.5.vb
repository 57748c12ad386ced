' Writes two in-memory tables held on GD, the file archive entries and the user servers, to
' line-based files under GD.strDatabase_DIR, passing each line through GD.RFE.Encrypt before
' writing it. Both writers use the shared GD index field as the loop cursor, skip records whose
' blnActive_Record is False, and set that index back to 0 when done. Each file starts with an
' encrypted field-header line. Archive records are grouped under "//=" lines that carry the server
' address, and long file contents continue on lines that begin with "*".
Partial Public Module DBAdapter
    Partial Public Class Write_Database
        ''' <summary>Writes all User_File_Archive metadata to file</summary>
        ''' <remarks>Encrypted and compressed</remarks>
        Public Sub db_User_File_Archive()
            ' The loop uses GD.idxUser_File_Archive itself as its counter, so it must start at 0;
            ' other code reading that shared index will see it move during the write.
            GD.idxUser_File_Archive = 0

            Dim strIP_Address As String
            ' StreamWriter with only a path overwrites the file, so the old contents are replaced
            ' by the active records alone.
            Dim UFAOut As New System.IO.StreamWriter(GD.strDatabase_DIR & strUser_File_Archive_FileName)
            UFAOut.WriteLine(GD.RFE.Encrypt(strUser_File_Archive_Field_Headers, 1))

            Do
                'important:  only write out active records
                If GD.User_File_Archive(GD.idxUser_File_Archive).blnActive_Record = True Then
                    ' A "//=" marker is written only when a record's address differs from the last
                    ' one written, so consecutive records for the same server share one marker.
                    If strIP_Address <> GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address Then
                        '                   new server block:
                        strIP_Address = GD.User_File_Archive(GD.idxUser_File_Archive).strIP_Address
                        UFAOut.WriteLine(GD.RFE.Encrypt("//=" & strIP_Address, 1))
                    End If
                    'write first line - short data
                    Dim strOutput As String = ""
                    ' Each short field goes through Remove_Parser, is padded and is closed by "§";
                    ' in every branch the first line of a record holds nine "§"-terminated fields
                    ' in this order.
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name), 1) & "§"
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory), 1) & "§"
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Type), 1) & "§"
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Date), 1) & "§"
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(CStr(GD.User_File_Archive(GD.idxUser_File_Archive).intFile_Size)), 1) & "§"
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(CStr(GD.User_File_Archive(GD.idxUser_File_Archive).intEncrypted)), 1) & "§"
                    strOutput = strOutput & GD.PadRight.Pad(Remove_Parser(CStr(GD.User_File_Archive(GD.idxUser_File_Archive).intCompressed)), 1) & "§"
                    ' The boolean is stored as its integer form from cbln_to_int, and unlike the
                    ' fields above it skips Remove_Parser.
                    strOutput = strOutput & GD.PadRight.Pad(CStr(cbln_to_int(GD.User_File_Archive(GD.idxUser_File_Archive).blnFile_System)), 1) & "§"
                    ' Empty data still writes a single-space field, so the line keeps its ninth
                    ' column.
                    If GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = "" Then
                        strOutput = strOutput & " §"
                        UFAOut.WriteLine(GD.RFE.Encrypt(strOutput, 1))
                    Else
                        ' The 840 limit is checked on the raw data, before Remove_Parser and
                        ' Compress_WS; data within it stays inline as the ninth field.
                        If Len(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data) <= 840 Then
                            strOutput = strOutput & GD.PadRight.Pad(Compress_WS(Remove_Parser(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data)), 1) & "§"
                            UFAOut.WriteLine(GD.RFE.Encrypt(strOutput, 1))
                        Else
                            'write header line
                            strOutput = strOutput & "[Long File Data]" & "§"
                            ' For longer data the ninth field is the "[Long File Data]" marker,
                            ' and the data follows on continuation lines.
                            UFAOut.WriteLine(GD.RFE.Encrypt(strOutput, 1))
                            'write rest of data
                            Dim strFileData As String = Compress_WS(Remove_Parser(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data))
                            ' Each continuation line is "*" plus up to 999 characters. For
                            ' example, 2500 characters after Compress_WS give a chunk of 999
                            ' leaving 1501, then another 999 leaving 502; the loop then exits and
                            ' the write below emits the last 502.
                            Do
                                strOutput = "*" & Mid(strFileData, 1, 999)
                                UFAOut.WriteLine(GD.RFE.Encrypt(strOutput, 1))
                                ' Mid positions start at 1, so starting at 1000 drops exactly the
                                ' 999 characters just written.
                                strFileData = Mid(strFileData, 1000, Len(strFileData))
                            Loop Until Len(strFileData) < 1000
                            strOutput = "*" & Mid(strFileData, 1, 999)
                            UFAOut.WriteLine(GD.RFE.Encrypt(strOutput, 1))
                        End If
                    End If
                End If
                GD.idxUser_File_Archive += 1
            Loop Until GD.idxUser_File_Archive = GD.User_File_Archive.GetLength(0)
            ' Leaves the shared cursor back at the first element.
            GD.idxUser_File_Archive = 0
            UFAOut.Close()
        End Sub
        ''' <summary>Writes all User Server metadata to file</summary>
        ''' <remarks>Encrypted.  Does not write accounts or file archive</remarks>
        Public Sub db_User_Servers()
            ' As with the archive writer, the shared GD index is the loop counter and must start
            ' at 0.
            GD.idxUser_Servers = 0
            Dim USOut As New System.IO.StreamWriter(GD.strDatabase_DIR & strUser_Servers_FileName)
            ' Finally closes the writer even if a write throws, so the file handle is released.
            Try
            USOut.WriteLine(GD.RFE.Encrypt(strUser_Servers_Field_Headers, 1))

            Do
                'important:  only write out active records
                If GD.User_Servers(GD.idxUser_Servers).blnActive_Record = True Then
                    'write first line - short data
                    Dim strOutput As String = ""
                    ' Server fields are separated by "|" rather than "§" and are not passed
                    ' through Remove_Parser.
                    strOutput = strOutput & GD.PadRight.Pad(GD.User_Servers(GD.idxUser_Servers).strWANIP_Address, 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(GD.User_Servers(GD.idxUser_Servers).strLANIP_Address, 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(GD.User_Servers(GD.idxUser_Servers).strName, 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(GD.User_Servers(GD.idxUser_Servers).intBenchmark), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(GD.User_Servers(GD.idxUser_Servers).intBandwidth), 1) & "|"
                    ' strAntivirus is stored as its integer form from cVClass_to_Int.
                    strOutput = strOutput & GD.PadRight.Pad(CStr(cVClass_to_Int(GD.User_Servers(GD.idxUser_Servers).strAntivirus)), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(GD.User_Servers(GD.idxUser_Servers).intSecurity_Level), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(GD.User_Servers(GD.idxUser_Servers).strOS_Preset, 1) & "|"
                    ' The login username and password are stored as index values, not as text.
                    strOutput = strOutput & GD.PadRight.Pad(CStr(GD.User_Servers(GD.idxUser_Servers).idxLogin_Username), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(GD.User_Servers(GD.idxUser_Servers).idxLogin_Password), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(cbln_to_int(GD.User_Servers(GD.idxUser_Servers).blnStatic_IP)), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(cbln_to_int(GD.User_Servers(GD.idxUser_Servers).blnIS_Server)), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(cbln_to_int(GD.User_Servers(GD.idxUser_Servers).blnSystem_Operable)), 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(cbln_to_int(GD.User_Servers(GD.idxUser_Servers).blnArchive_Created)), 1) & "|"
                    ' Writes one 0/1 column per preset program, so a line's column count follows
                    ' the length of GD.CFG.Preset_Programs, and Installed_Programs is read at
                    ' every index of that range.
                    For i As Short = 0 To GD.CFG.Preset_Programs.GetLength(0) - 1
                        strOutput = strOutput & GD.PadRight.Pad(CStr(cbln_to_int(GD.User_Servers(GD.idxUser_Servers).Installed_Programs(i))), 1) & "|"
                    Next
                    strOutput = strOutput & GD.PadRight.Pad(GD.User_Servers(GD.idxUser_Servers).strDescription, 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(GD.User_Servers(GD.idxUser_Servers).strRunning_Ports, 1) & "|"
                    strOutput = strOutput & GD.PadRight.Pad(CStr(GD.User_Servers(GD.idxUser_Servers).intTimes_Hacked), 1) & "|"
                    ' Each active server is written as exactly one encrypted line.
                    USOut.WriteLine(GD.RFE.Encrypt(strOutput, 1))
                End If
                GD.idxUser_Servers += 1
            Loop Until GD.idxUser_Servers = GD.User_Servers.GetLength(0)
            GD.idxUser_Servers = 0
            Finally
                USOut.Close()
            End Try
        End Sub
    End Class
End Module
