' Serializes the in-memory mission and port tables into encrypted text files, and writes
' header-only versions of the user data, user PC and user finance files. Each writer opens a
' StreamWriter on GD.strDatabase_DIR plus a file-name variable and writes a header line. The
' mission and port writers then walk their array with a shared GD index and emit only records
' whose blnActive_Record is set. Every record is built from fields passed through
' GD.Inflate.Inflate with an explicit width and a space fill character, and every line goes
' through GD.RFE.Encrypt before it is written. The shared indexes GD.idxData_Missions and
' GD.idxData_Ports are set to 0 before and after each walk, so these subs change that shared state
' while they run.
Option Explicit On
Imports System.IO 'StreamWriter and StreamReader
Imports System.Math
Imports System.Drawing
Imports System.Windows
Imports System.Drawing.Drawing2D

Partial Public Module DBAdapter

    Partial Public Class Write_Database

#Region "Data Writes"

        ''' <summary>
        ''' Writes one header line. Then, for each active mission, it writes a block of one
        ''' fixed-width field line, five text lines and up to twenty optional asterisk lines, so
        ''' each mission takes from 6 to 26 lines.
        ''' </summary>
        Public Sub db_Data_Missions()
            ' The loop uses the shared index in GD rather than a local counter, so it is reset
            ' here to start from the first mission whatever value earlier code left in it.
            GD.idxData_Missions = 0
            ' A StreamWriter opened with a path overwrites any existing file, so the missions file
            ' is rebuilt from scratch from the in-memory array on every call.
            Dim oStreamWriter_Mission = New StreamWriter(GD.strDatabase_DIR + strData_Missions_FileName)
            ' The header text comes from strData_Missions_Field_Headers and is encrypted with the
            ' same second argument, 3, used for every mission line in this file.
            oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(strData_Missions_Field_Headers, 3))
            ' Do...Loop Until tests at the bottom, so the body runs for index 0 before the bound
            ' is checked; it then runs for each index up to GetLength(0) - 1.
            Do
                ' Inactive slots are skipped entirely and leave no line in the file, so missions
                ' are written in array order with the gaps removed.
                If GD.Data_Missions(GD.idxData_Missions).blnActive_Record = True Then
                    Dim line As String = ""
                    ' Field order and widths here define the column layout of the line. If every
                    ' field fills exactly its width, the line is
                    ' 2+30+30+20+2+2+2+60+5+5+5+1+1+1+60+60 = 286 characters, and changing any
                    ' width or order shifts every following column. Boolean flags go through
                    ' cbln_to_int before padding so they are stored as numbers.
                    line += GD.Inflate.Inflate(cbln_to_int(GD.Data_Missions(GD.idxData_Missions).blnGame_Mission), 2, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).strFunded_By, 30, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).strTarget_Company, 30, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).strTarget_Server_WANIP, 20, False, " "c)
                    ' The trust and market values get only 2 columns each, while payment, deadline
                    ' and minimum trust below get 5.
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).intFunder_Trust_Earned, 2, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).intTarget_Trust_Lost, 2, False, " "c)

                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).intTarget_Market_Loss, 2, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).strMission_Title, 60, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).intMission_Payment, 5, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).intMission_Deadline, 5, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).intMin_Funder_Trust, 5, False, " "c)

                    ' These three flags each get a width of 1, unlike blnGame_Mission above, which
                    ' gets 2.
                    line += GD.Inflate.Inflate(cbln_to_int(GD.Data_Missions(GD.idxData_Missions).blnWhen_Server_Destroyed), 1, False, " "c)
                    line += GD.Inflate.Inflate(cbln_to_int(GD.Data_Missions(GD.idxData_Missions).blnWhen_Server_Taken_Offline), 1, False, " "c)
                    line += GD.Inflate.Inflate(cbln_to_int(GD.Data_Missions(GD.idxData_Missions).blnWhen_MCFiles_Dealt), 1, False, " "c)
                    ' Two 60-column fields close the line; together with the 60-column title they
                    ' take 180 of its 286 characters.
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).strContinued_Mission, 60, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).strRetaliation_Mission, 60, False, " "c)

                    ' The whole fixed-width line is encrypted as one string, so column boundaries
                    ' only exist in the decrypted text.
                    oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))

                    ' Len returns 0 for Nothing, so a missing, empty, one-character or
                    ' two-character briefing is written as the literal "[NULL]". For example, "OK"
                    ' (length 2) becomes "[NULL]" while "Yes" (length 3) is written as is. The
                    ' placeholder keeps all five text lines present, so every block has the same
                    ' fixed lines before its optional ones.
                    If Len(GD.Data_Missions(GD.idxData_Missions).strBriefing) > 2 Then
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(GD.Data_Missions(GD.idxData_Missions).strBriefing, 3))
                    Else
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt("[NULL]", 3))
                    End If

                    ' Same rule as the briefing: text of length 2 or less is replaced by "[NULL]".
                    If Len(GD.Data_Missions(GD.idxData_Missions).strBroadcast_Successfull) > 2 Then
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(GD.Data_Missions(GD.idxData_Missions).strBroadcast_Successfull, 3))
                    Else
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt("[NULL]", 3))
                    End If

                    If Len(GD.Data_Missions(GD.idxData_Missions).strBroadcast_Failure) > 2 Then
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(GD.Data_Missions(GD.idxData_Missions).strBroadcast_Failure, 3))
                    Else
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt("[NULL]", 3))
                    End If

                    If Len(GD.Data_Missions(GD.idxData_Missions).strEMail_Successfull) > 2 Then
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(GD.Data_Missions(GD.idxData_Missions).strEMail_Successfull, 3))
                    Else
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt("[NULL]", 3))
                    End If

                    ' This is the fifth and last fixed text line; after it only asterisk lines for
                    ' this mission can follow before the next mission's field line.
                    If Len(GD.Data_Missions(GD.idxData_Missions).strEMail_Failure) > 2 Then
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(GD.Data_Missions(GD.idxData_Missions).strEMail_Failure, 3))
                    Else
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt("[NULL]", 3))
                    End If


                    ' In Visual Basic string comparison Nothing equals "", so a tag that is
                    ' Nothing or empty produces no line. Only filled slots among the twenty are
                    ' written, and their slot number is not stored, so a gap such as an empty Tag2
                    ' between a filled Tag1 and Tag3 is closed up in the file.
                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag1 <> "" Then
                        ' The line starts with "*", the only thing that sets these optional lines
                        ' apart from the fixed ones. It continues with the tag passed through
                        ' Inflate with width 5, then the insertion and removal values passed
                        ' through GD.PadRight.Pad, joined by the literal separator "):|:(".
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag1, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion1, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal1, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    ' Tag2 through Tag20 repeat the same pattern on their own Insertion and
                    ' Removal members, so a change to this line format must be made in all twenty
                    ' blocks.
                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag2 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag2, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion2, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal2, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag3 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag3, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion3, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal3, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag4 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag4, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion4, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal4, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag5 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag5, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion5, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal5, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag6 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag6, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion6, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal6, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag7 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag7, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion7, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal7, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag8 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag8, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion8, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal8, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag9 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag9, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion9, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal9, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag10 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag10, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion10, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal10, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag11 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag11, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion11, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal11, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag12 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag12, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion12, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal12, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag13 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag13, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion13, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal13, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag14 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag14, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion14, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal14, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag15 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag15, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion15, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal15, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag16 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag16, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion16, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal16, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag17 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag17, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion17, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal17, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag18 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag18, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion18, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal18, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag19 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag19, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion19, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal19, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                    If GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag20 <> "" Then
                        line = "*" & GD.Inflate.Inflate(GD.Data_Missions(GD.idxData_Missions).MCFiles.Tag20, 5, False, " "c) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Insertion20, 1) & "):|:(" & GD.PadRight.Pad(GD.Data_Missions(GD.idxData_Missions).MCFiles.Removal20, 1)
                        oStreamWriter_Mission.WriteLine(GD.RFE.Encrypt(line, 3))
                    End If

                End If
                ' The index advances for inactive slots too, so every array slot is visited
                ' exactly once.
                GD.idxData_Missions += 1
            Loop Until GD.idxData_Missions = GD.Data_Missions.GetLength(0)

            ' After the walk the shared index is returned to 0 instead of being left equal to the
            ' array length.
            GD.idxData_Missions = 0

            ' Closing flushes the buffered writer; lines written earlier may not be on disk until
            ' this call runs.
            oStreamWriter_Mission.Close()

        End Sub

        ''' <summary>
        ''' Writes one header line and then one fixed-width line per active port, using the same
        ''' walk over a shared GD index as the missions writer.
        ''' </summary>
        Public Sub db_Data_Ports()
            GD.idxData_Ports = 0
            ' As with missions, the file is overwritten, so ports removed or deactivated in memory
            ' disappear from the file.
            Dim oStreamWriter_Data_Port = New StreamWriter(GD.strDatabase_DIR + strData_Ports_FileName)
            oStreamWriter_Data_Port.WriteLine(GD.RFE.Encrypt(strData_Ports_Field_Headers, 3))
            Do
                ' Only active records produce a line; no placeholder is written for inactive
                ' slots.
                If GD.Data_Ports(GD.idxData_Ports).blnActive_Record = True Then
                    Dim line As String = ""
                    ' The name takes 30 columns and the three numbers take 10 each, so a fully
                    ' padded port line is 30+10+10+10 = 60 characters before encryption.
                    line += GD.Inflate.Inflate(GD.Data_Ports(GD.idxData_Ports).strName, 30, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Ports(GD.idxData_Ports).intPort, 10, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Ports(GD.idxData_Ports).intLevel, 10, False, " "c)
                    line += GD.Inflate.Inflate(GD.Data_Ports(GD.idxData_Ports).intType, 10, False, " "c)
                    ' Encrypted with argument 3, matching the header line written above.
                    oStreamWriter_Data_Port.WriteLine(GD.RFE.Encrypt(line, 3))
                End If
                ' Same bottom-tested loop as for missions: the index runs from 0 to GetLength(0) -
                ' 1.
                GD.idxData_Ports += 1
            Loop Until GD.idxData_Ports = GD.Data_Ports.GetLength(0)

            ' Resets GD.idxData_Ports so the shared index does not stay at the array length once
            ' the file is written.
            GD.idxData_Ports = 0

            oStreamWriter_Data_Port.Close()
        End Sub

#End Region

#Region "Utility Subs"

        'Replaces the Parsing Chr
        Private Function Remove_Parser(ByVal strIncoming As String) As String
            ' A Nothing argument compares equal to "" in Visual Basic, so Nothing and empty
            ' strings are returned unchanged without calling Replace.
            If strIncoming <> "" Then
                Dim strCompressed As String
                ' Every "§" is removed wherever it appears, not only at the ends, so "a§b§"
                ' becomes "ab".
                strCompressed = strIncoming.Replace("§", "")
                Return strCompressed
            Else
                Return strIncoming
            End If
        End Function

        ''' <summary>
        ''' Shortens text by turning each run of three spaces into the single character "¡"; Nothing
        ''' and empty input are returned unchanged, as in Remove_Parser.
        ''' </summary>
        Private Function Compress_WS(ByVal strIncoming As String) As String
            If strIncoming <> "" Then
                Dim strRemoved As String
                ' Any "¡" already in the input is deleted first, so after compression every "¡" in
                ' the result stands for exactly three spaces.
                strRemoved = strIncoming.Replace("¡", "")
                Dim strCompressed As String
                ' Replace scans left to right without overlap: six spaces become "¡¡", four spaces
                ' become "¡" followed by one space, and two spaces are left as they are.
                strCompressed = strRemoved.Replace("   ", "¡")
                Return strCompressed
            Else
                Return strIncoming
            End If
        End Function

#End Region


    End Class

    Partial Public Class Write_Blank_Database
#Region "Write Blank Databases"

        ''' <summary>
        ''' Creates the user data file holding only its header line, replacing any existing file,
        ''' and stores the built header in the shared strUser_Data_Field_Headers.
        ''' </summary>
        Public Sub db_User_Data()

            ' Opening with a path overwrites the file, and nothing but the header is written
            ' afterwards, which is what leaves it blank.
            Dim oStreamWriter_User_Data = New StreamWriter(GD.strDatabase_DIR + strUser_Data_FileName)
            ' Assigning with = rather than += discards any earlier header held in the shared
            ' variable before the columns are appended. The widths are eight of 10, one of 15,
            ' twelve of 10, two of 30 and a final 15, which add up to 290 when each title fits its
            ' width.
            strUser_Data_Field_Headers = GD.Inflate.Inflate("Name", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Password", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Character", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Strength", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Dex", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Intel", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("DuffleBag", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Phreakbox", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Location", 15, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Cash", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Loan", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Balance", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Account", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("TimeMonth", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("TimeDay", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("TimeYear", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("TimeHour", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("TimeMinute", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("TimeAMPM", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Demo Mode", 10, False, " "c)
            ' "Inprisonments" is 13 characters against a width of 10, so this column's final size
            ' depends on how Inflate treats text longer than its width.
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Inprisonments", 10, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("SOURCE Company", 30, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Rival Company", 30, False, " "c)
            strUser_Data_Field_Headers += GD.Inflate.Inflate("Ionix Password", 15, False, " "c)

            ' The user data header is encrypted with 20, not the 3 used for missions, ports and
            ' finance; the user PC header below uses 20 as well.
            oStreamWriter_User_Data.WriteLine(GD.RFE.Encrypt(strUser_Data_Field_Headers, 20))

            ' Close flushes the single header line and releases the file.
            oStreamWriter_User_Data.Close()

        End Sub

        ''' <summary>
        ''' Follows the same pattern as db_User_Data for the user PC file: it overwrites the file,
        ''' rebuilds the shared strUser_PC_Field_Headers and writes it as the only line.
        ''' </summary>
        Public Sub db_User_PC()

            Dim oStreamWriter_User_PC = New StreamWriter(GD.strDatabase_DIR + strUser_PC_FileName)
            ' The eight columns are six of 10, one of 20 and one of 15, 95 in all. "SoftwareAge"
            ' and "PCQ_Version" are 11 characters against width 10, so their columns depend on how
            ' Inflate handles overlong text.
            strUser_PC_Field_Headers = GD.Inflate.Inflate("SoftwareAge", 10, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("PCQ_Version", 10, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("PCQ_Space", 10, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("Notebook_Model", 20, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("Benchmark", 10, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("Bandwidth", 10, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("WANIP", 15, False, " "c)
            strUser_PC_Field_Headers += GD.Inflate.Inflate("Firewall", 10, False, " "c)

            ' Encrypted with 20, the same argument as the user data header.
            oStreamWriter_User_PC.WriteLine(GD.RFE.Encrypt(strUser_PC_Field_Headers, 20))

            oStreamWriter_User_PC.Close()

        End Sub

        ''' <summary>
        ''' Writes the header-only user finance file, replacing any existing one, and stores the
        ''' header in the shared strUser_Finance_Field_Headers.
        ''' </summary>
        Public Sub db_User_Finance()
            Dim oStreamWriter_User_Finance = New StreamWriter(GD.strDatabase_DIR + strUser_Finance_FileName)
            ' The six columns are 10, 10, 25, 10, 10 and 20, totalling 85; "AccountNumber" and
            ' "ContactNumber" are 13 characters against width 10.
            strUser_Finance_Field_Headers = GD.Inflate.Inflate("AccountNumber", 10, False, " "c)
            strUser_Finance_Field_Headers += GD.Inflate.Inflate("ToFrom", 10, False, " "c)
            strUser_Finance_Field_Headers += GD.Inflate.Inflate("Contact", 25, False, " "c)
            strUser_Finance_Field_Headers += GD.Inflate.Inflate("ContactNumber", 10, False, " "c)
            strUser_Finance_Field_Headers += GD.Inflate.Inflate("Amount", 10, False, " "c)
            strUser_Finance_Field_Headers += GD.Inflate.Inflate("TimeDate", 20, False, " "c)

            ' Unlike the other two blank files, this header uses argument 3, the same as the
            ' missions and ports files.
            oStreamWriter_User_Finance.WriteLine(GD.RFE.Encrypt(strUser_Finance_Field_Headers, 3))

            oStreamWriter_User_Finance.Close()
        End Sub

#End Region

    End Class

End Module
