' Loads the game's start-up data tables from files in GD.strDatabase_DIR into the GD record arrays
' and counters. Each table loader checks that its file exists, opens a StreamReader, decrypts the
' first line and stores it as the field headers, then decrypts each later line and cuts it into
' fixed-width columns with Mid, trimming text fields and converting numeric ones with CShort or
' CBool. A parsed row fills the next slot, sets that slot's active flag last, and then raises the
' shared GD record counters and idxCurrent. Any exception while parsing a row closes the file and
' makes the loader return False. The password loader stores raw lines without decryption or column
' slicing.
Option Explicit On

Imports RFE

Partial Public Module DBAdapter

#Region "CLASS DEFINITION - READ   : G4M3 D4T4BA53"
    Partial Public Class Read_Database


#Region "GLOBAL READ FUNCTIONS: GAME DATA FILES"
        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_Buildings() As Boolean

            ' Reads the buildings file into GD.Data_Buildings. Each row is 85 characters after
            ' decryption: name 1-30, location 31-45, floors 46-50, guards 51-55, cameras 56-60,
            ' security 61-75, employees 76-80 and visitors 81-85. idxDB is a local Short that
            ' starts at 0, so the first accepted row always goes into slot 0 on every call.
            Dim strSpliced_Input As String, idxDB As Short
            Dim idxInput_Position As Integer

            ' idxCurrent is cleared before the file check, so it reads 0 even when the loader
            ' returns False because the file is missing.
            idxCurrent = 0

            ' A missing file returns False before any reader is opened, so nothing in GD is
            ' changed.
            If Not Test_Filepath(strData_Buildings_FileName) Then Return False

            ' The path is a plain concatenation, the same one Test_Filepath checks, so
            ' GD.strDatabase_DIR must already end with a path separator.
            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Buildings_FileName)

            ' The first line is read and decrypted before the loop, so it is kept as headers and
            ' never parsed as a record. Every loader except the password loader passes 3 to
            ' Decrypt in the same way.
            strData_Buildings_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                ' Column positions are counted on the decrypted text, not on the raw line in the
                ' file.
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3)
                ' Mid is 1-based, so each row starts at 1, not 0.
                idxInput_Position = 1 ' Reset Position

                ' Blank rows are skipped without using a slot. VB treats Nothing as equal to "",
                ' so a Nothing result from Decrypt is skipped as well.
                If strSpliced_Input <> "" Then
                    Try

                        GD.Data_Buildings(idxDB).strName = Mid(strSpliced_Input, idxInput_Position, 30).Trim ' ** NAME: VARCHAR(30)
                        idxInput_Position += 30
                        GD.Data_Buildings(idxDB).strLocation = Mid(strSpliced_Input, idxInput_Position, 15).Trim ' ** LOCATION: VARCHAR(15)
                        idxInput_Position += 15
                        ' CShort throws on empty or non-numeric text, or on a value outside -32768
                        ' to 32767. The Catch below turns that into a False result for the whole
                        ' load.
                        GD.Data_Buildings(idxDB).intFloors = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim) ' ** NUMBER OF FLOORS: SMALLINT(5)
                        idxInput_Position += 5
                        GD.Data_Buildings(idxDB).intGuards = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim) ' ** NUMBER OF GUARDS: SMALLINT(5)
                        idxInput_Position += 5
                        GD.Data_Buildings(idxDB).intCameras = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim) ' ** NUMBER OF CAMERAS: SMALLINT(5)
                        idxInput_Position += 5
                        GD.Data_Buildings(idxDB).strSecurity = Mid(strSpliced_Input, idxInput_Position, 15).Trim ' ** SECURITY: VARCHAR(15)
                        idxInput_Position += 15
                        ' If a row ends before column 81, Mid returns "" for visitors, CShort
                        ' throws, and the load fails at that row.
                        GD.Data_Buildings(idxDB).intEmployees = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim)
                        idxInput_Position += 5 ' ** NUMBER OF EMPLOYEES: SMALLINT(5)
                        GD.Data_Buildings(idxDB).intVisitors = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim) ' ** VISITOR ID: SMALLINT(5)
                        idxInput_Position += 5

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Buildings(idxDB).blnActive_Record = True

                        ' The GD counters are only ever raised here and are never reset in this
                        ' method, so they continue from whatever value GD held before the call.
                        ' idxDB and the counters stay equal only when the counters start at 0.
                        idxDB += 1 : GD.intData_Buildings_Records += 1 : GD.intData_Buildings_Actual_Records += 1
                        idxCurrent = GD.intData_Buildings_Records ' INCREMENT RECORD CURSOR

                    Catch
                        ' The reader is closed here because returning from inside the loop skips
                        ' the Close after it. Rows stored before the failing one stay in GD along
                        ' with their counts. The failing slot may hold some fields but is not
                        ' flagged active.
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            ' Reached only when every non-blank row parsed, including when the file holds nothing
            ' but the header.
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_Servers() As Boolean

            ' Reads the servers file into GD.Data_Servers. The fixed columns fill 1-231. After
            ' them come one mark per Preset_Programs row, then one skipped column, then the port
            ' text to the end of the line, so the row length depends on the number of preset
            ' programs.
            Dim strSpliced_Input As String, idxDB As Short
            Dim idxInput_Position As Integer

            idxCurrent = 0

            If Not Test_Filepath(strData_Servers_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Servers_FileName)

            strData_Servers_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3)
                idxInput_Position = 1 ' Reset Position

                If strSpliced_Input <> "" Then
                    Try                                                            ' DB TYPE ** DATA
                        ' The 3-column field is converted to Short and then passed to cint_to_bln.
                        ' A blank field throws in CShort before cint_to_bln is reached.
                        GD.Data_Servers(idxDB).blnGame_Server = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim))
                        idxInput_Position += 3 ' ** GAME_SERVER * TINYINT(3)
                        GD.Data_Servers(idxDB).strName = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                        idxInput_Position += 30 ' ** NAME * VARCHAR(30)
                        GD.Data_Servers(idxDB).strDescription = Mid(strSpliced_Input, idxInput_Position, 70).Trim
                        idxInput_Position += 70 ' ** DESCRIPTION * VARCHAR(70)

                        GD.Data_Servers(idxDB).strServer_Email = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                        idxInput_Position += 30 ' ** SERVER_EMAIL * VARCHAR(30)
                        ' CBool accepts "True" or "False" text, or numeric text where 0 gives
                        ' False and any other number gives True. Empty or other text throws and
                        ' fails the load.
                        GD.Data_Servers(idxDB).blnStatic_IP = CBool(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** IP_STATIC * BOOLEAN
                        GD.Data_Servers(idxDB).strWANIP_Address = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** IP_WAN_ADDRESS * VARCHAR(20)
                        GD.Data_Servers(idxDB).blnLANIP_Address = CBool(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** IP_LAN_ADDRESS * BOOLEAN
                        ' The column is 10 characters wide but is converted with CShort, so it
                        ' must hold a value from -32768 to 32767. A larger number throws, and the
                        ' loader returns False.
                        GD.Data_Servers(idxDB).intSecurity_Level = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** SECURITY_LEVEL * INT(10)
                        GD.Data_Servers(idxDB).intBenchmark = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** BENCHMARK_COMPUTING * INT(10)
                        GD.Data_Servers(idxDB).intBandwidth = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** BANDWIDTH * INT(10)
                        GD.Data_Servers(idxDB).strAntivirus = Mid(strSpliced_Input, idxInput_Position, 10).Trim
                        idxInput_Position += 10 ' ** ANTIVIRUS * VARCHAR(10)
                        GD.Data_Servers(idxDB).strOS_Preset = Mid(strSpliced_Input, idxInput_Position, 10).Trim
                        idxInput_Position += 10 ' ** SYSTEM_NAME * VARCHAR(10)

                        ' These two keys take 4 columns each, 224-227 and 228-231, which leaves
                        ' the position at 232 for the program marks.
                        GD.Data_Servers(idxDB).idxLogin_Username = CShort(Mid(strSpliced_Input, idxInput_Position, 4).Trim)
                        idxInput_Position += 4 ' ** KEY_LOGIN_USERNAME * SMALLINT(5)
                        GD.Data_Servers(idxDB).idxLogin_Password = CShort(Mid(strSpliced_Input, idxInput_Position, 4).Trim)
                        idxInput_Position += 4 ' ** KEY_LOGIN_PASSWORD * SMALLINT(5)      ' DB TYPE ** DATA

                        '*** Initialize Default Programs
                        Dim idxCounter As Short, blnTemp_Array(GD.CFG.Preset_Programs.GetLength(0) - 1) As Boolean
                        ' There is one single-digit mark per row of Preset_Programs, read in that
                        ' order. After the marks one column is skipped, and the port text follows
                        ' to the end of the row. For example, with 8 programs the marks are columns
                        ' 232 to 239, column 240 is skipped, and the ports start at 241.
                        For idxCounter = 0 To CShort(GD.CFG.Preset_Programs.GetLength(0) - 1)
                            ' The mark is not trimmed, so it must be a single character that
                            ' CShort accepts. A space or a letter throws and fails the row.
                            blnTemp_Array(idxCounter) = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 1)))
                            idxInput_Position += 1
                        Next
                        ' blnTemp_Array is declared with bounds inside the loop body, so a new
                        ' array is created for each row, and each record keeps its own array. Next
                        ' one column is stepped over, and the ports are then read by Mid with no
                        ' length, so they run to the end of the line untrimmed. A row that stops
                        ' after the marks gives an empty port string.
                        GD.Data_Servers(idxDB).Installed_Programs = blnTemp_Array
                        '*** BOOLEAN * ....... * TINYINT(1) X MARKS

                        idxInput_Position += 1

                        '*** Initialize Open Ports
                        GD.Data_Servers(idxDB).strRunning_Ports = Mid(strSpliced_Input, idxInput_Position)
                        '*** PORTS_COMMA_DELIMITED * VARCHAR(250)

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Servers(idxDB).blnActive_Record = True

                        ' Same counter handling as the other loaders: the GD totals build on their
                        ' prior values, and idxCurrent follows them.
                        idxDB += 1 : GD.intData_Servers_Records += 1 : GD.intData_Servers_Actual_Records += 1
                        idxCurrent = GD.intData_Servers_Records ' INCREMENT RECORD CURSOR

                    Catch
                        ' The reader is closed before the early return. Servers already loaded
                        ' stay in GD.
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
        Public Function db_Data_Companies() As Boolean

            ' Reads the companies file into GD.Data_Companies. Fixed fields fill columns 1-203:
            ' flag 3, name 30, sector 20, three agents and four servers of 20 each, and assets 10.
            ' Then come 40 affiliate fields of 3 columns each, 204-323, so a full row is 323
            ' characters.
            Dim strSpliced_Input As String, idxDB As Short
            Dim idxInput_Position As Integer

            idxCurrent = 0

            If Not Test_Filepath(strData_Companies_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Companies_FileName)
            strData_Companies_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3) ' Get Header Row
            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3)
                idxInput_Position = 1 ' Reset Position

                If strSpliced_Input <> "" Then
                    Try

                        ' As with servers, the 3-column flag passes through CShort before
                        ' cint_to_bln, so it must be numeric.
                        GD.Data_Companies(idxDB).blnGame_Company = cint_to_bln(CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim))
                        idxInput_Position += 3 ' ** GAME_COMPANY * TINYINT(3)
                        GD.Data_Companies(idxDB).strName = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                        idxInput_Position += 30 ' ** NAME * VARCHAR(30)
                        GD.Data_Companies(idxDB).strSector = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** SECTOR * VARCHAR(20)
                        GD.Data_Companies(idxDB).strAgent1 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_NPC_AGENT_1 * VARCHAR(20)
                        GD.Data_Companies(idxDB).strAgent2 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_NPC_AGENT_2 * VARCHAR(20)
                        GD.Data_Companies(idxDB).strAgent3 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_NPC_AGENT_3 * VARCHAR(20)
                        GD.Data_Companies(idxDB).strServer1 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_SERVER_1 * VARCHAR(20)
                        GD.Data_Companies(idxDB).strServer2 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_SERVER_2 * VARCHAR(20)
                        GD.Data_Companies(idxDB).strServer3 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_SERVER_3 * VARCHAR(20)
                        GD.Data_Companies(idxDB).strServer4 = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** KEY_SERVER_4 * VARCHAR(20)
                        ' Assets uses a 10-column width with CShort, so values beyond the Short
                        ' range throw and end the load with False.
                        GD.Data_Companies(idxDB).intAssets = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** ASSETS * INT(10)

                        '*** Initialize Company Affiliates
                        GD.Data_Companies(idxDB).Aff1 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        ' Affiliate k starts at column 204 + 3 × (k − 1). For example, the second
                        ' affiliate occupies 207-209 and the fortieth occupies 321-323. Every
                        ' affiliate must be numeric, because a blank or short field throws in
                        ' CShort.
                        GD.Data_Companies(idxDB).Aff2 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff3 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff4 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff5 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff6 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff7 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff8 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff9 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff10 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff11 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff12 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff13 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff14 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff15 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff16 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff17 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff18 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff19 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff20 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff21 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff22 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff23 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff24 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff25 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff26 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff27 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff28 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff29 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff30 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff31 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff32 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff33 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff34 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff35 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff36 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff37 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff38 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff39 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3
                        GD.Data_Companies(idxDB).Aff40 = CShort(Mid(strSpliced_Input, idxInput_Position, 3).Trim) : idxInput_Position += 3

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Companies(idxDB).blnActive_Record = True

                        ' The counters are raised only after all 40 affiliates parse, so a row
                        ' that fails partway is never counted.
                        idxDB += 1 : GD.intData_Companies_Records += 1 : GD.intData_Companies_Actual_Records += 1
                        idxCurrent = GD.intData_Companies_Records ' INCREMENT RECORD CURSOR

                    Catch
                        ' The file is closed on failure. Companies read before the bad row remain
                        ' loaded and counted.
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
        Public Function db_Data_Ports() As Boolean

            ' Reads the port list into GD.Data_Ports. Rows are 60 characters: name 1-30, port
            ' 31-40, level 41-50 and type 51-60. The three numbers go through CShort, so each must
            ' fit in a Short.
            Dim strSpliced_Input As String, idxDB As Short
            Dim idxInput_Position As Integer

            idxCurrent = 0

            If Not Test_Filepath(strData_Ports_FileName) Then Return False

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Ports_FileName)

            strData_Ports_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3)
                idxInput_Position = 1 ' Reset Position

                If strSpliced_Input <> "" Then
                    Try

                        '**DEFAULT OPEN PORT LIST ** BULK DATA
                        GD.Data_Ports(idxDB).strName = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                        idxInput_Position += 30 ' ** NAME * VARCHAR(30)
                        ' A port number above 32767 cannot be converted with CShort and fails the
                        ' whole load.
                        GD.Data_Ports(idxDB).intPort = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** PORT * INT(10)
                        GD.Data_Ports(idxDB).intLevel = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** LEVEL * INT(10)
                        GD.Data_Ports(idxDB).intType = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** TYPE * INT(10)

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Ports(idxDB).blnActive_Record = True

                        ' Each accepted port raises both GD port counters by one.
                        idxDB += 1 : GD.intData_Ports_Records += 1 : GD.intData_Ports_Actual_Records += 1
                        idxCurrent = GD.intData_Ports_Records ' INCREMENT RECORD CURSOR

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop

            ' After a clean read, fewer than 7 records still makes the load return False. The
            ' check reads the GD counter, not idxDB, so it counts any value carried in from before
            ' the call. For example, with a counter starting at 0 and 6 good rows, all 6 are
            ' stored and counted, but the function returns False.
            If GD.intData_Ports_Records < 7 Then
                strFile_Handle.Close()
                Return False
            End If


            ' True here means every row parsed and the counter reached at least 7.
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................

        '*******************************************
        '**** Specifically For Start Game
        '*** .............................................
        Public Function db_Data_Virus() As Boolean

            ' Reads the virus file into GD.Data_Virus. Rows are alias 1-20, malice 21-30, price
            ' 31-40, class 41-45 and description 46-845. The three middle fields are converted
            ' with CShort.
            Dim strSpliced_Input As String, idxDB As Short
            Dim idxInput_Position As Integer

            idxCurrent = 0

            If Not Test_Filepath(strData_Virus_FileName) Then Return False
            '' * Specifically Filepath : Include Path Data
            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Virus_FileName)

            strData_Virus_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3)
                idxInput_Position = 1 ' Reset Position

                If strSpliced_Input <> "" Then
                    Try

                        GD.Data_Virus(idxDB).strAlias = Mid(strSpliced_Input, idxInput_Position, 20).Trim
                        idxInput_Position += 20 ' ** NAME * VARCHAR(20)
                        ' Malice and price are 10 columns wide but converted with CShort, so they
                        ' are limited to -32768 to 32767.
                        GD.Data_Virus(idxDB).intMalice = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** MALICE * INT(10)
                        GD.Data_Virus(idxDB).intPrice = CShort(Mid(strSpliced_Input, idxInput_Position, 10).Trim)
                        idxInput_Position += 10 ' ** PRICE * INT(10)
                        GD.Data_Virus(idxDB).intClass = CShort(Mid(strSpliced_Input, idxInput_Position, 5).Trim)
                        idxInput_Position += 5 ' ** CLASS * INT(5)
                        ' Mid returns only what exists past the start, so a row that ends after
                        ' the class field gives an empty description instead of an error.
                        GD.Data_Virus(idxDB).strDescription = Mid(strSpliced_Input, idxInput_Position, 800).Trim
                        idxInput_Position += 800 ' ** DESCRIPTION * VARCHAR(800)

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Virus(idxDB).blnActive_Record = True

                        ' Counters are raised only after the description is stored and the record
                        ' is flagged active.
                        idxDB += 1 : GD.intData_Virus_Records += 1 : GD.intData_Virus_Actual_Records += 1
                        idxCurrent = GD.intData_Virus_Records ' INCREMENT RECORD CURSOR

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
        Public Function db_Data_Help() As Boolean

            ' Reads the help file into GD.Data_Help. Rows are type 1-10, subject 11-40, assistant
            ' dialog 41-100, topic 101-130 and help text 131-980. Every field is text and none is
            ' converted, so a short row only produces empty trailing fields.
            Dim strSpliced_Input As String, idxDB As Short
            Dim idxInput_Position As Integer

            '*** Setup
            idxCurrent = 0

            If Not Test_Filepath(strData_Help_FileName) Then Return False
            '' * Specifically Filepath : Include Path Data

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Help_FileName)

            strData_Help_Field_Headers = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3) ' Get Header Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strSpliced_Input = GD.RFE.Decrypt(strFile_Handle.ReadLine, 3)
                idxInput_Position = 1 ' Reset Position

                If strSpliced_Input <> "" Then
                    Try

                        GD.Data_Help(idxDB).strType = Mid(strSpliced_Input, idxInput_Position, 10).Trim
                        idxInput_Position += 10 ' ** TYPE * VARCHAR(10)
                        GD.Data_Help(idxDB).strSubject = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                        idxInput_Position += 30 ' ** SUBJECT * VARCHAR(30)
                        GD.Data_Help(idxDB).strAssistant_Dialog = Mid(strSpliced_Input, idxInput_Position, 60).Trim
                        idxInput_Position += 60 ' ** ASSISTANT_DIALOG * VARCHAR(60)

                        GD.Data_Help(idxDB).strTopic = Mid(strSpliced_Input, idxInput_Position, 30).Trim
                        idxInput_Position += 30 ' ** TOPIC * VARCHAR(30)
                        ' The help text is the last field, and Mid clips it to whatever remains of
                        ' the row, up to 850 characters.
                        GD.Data_Help(idxDB).strHelp_Data = Mid(strSpliced_Input, idxInput_Position, 850).Trim
                        idxInput_Position += 850 ' ** HELP_DATA * VARCHAR(850)

                        '*** Has To Be Last Line To Avoid "command expired" (environment reset) error
                        GD.Data_Help(idxDB).blnActive_Record = True

                        ' Same counter handling as the other loaders, with both help totals moving
                        ' together.
                        idxDB += 1 : GD.intData_Help_Records += 1 : GD.intData_Help_Actual_Records += 1
                        idxCurrent = GD.intData_Help_Records ' INCREMENT RECORD CURSOR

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
        Public Function db_Data_Passwords() As Boolean

            ' Reads the password file into GD.Data_Passwords as whole raw lines. There is no
            ' Decrypt call and no column slicing, so each stored entry is exactly the text of one
            ' line.
            Dim strRead_Data As String, idxDB As Short

            '*** Setup
            idxCurrent = 0

            If Not Test_Filepath(strData_Passwords_FileName) Then Return False
            '' * Specifically Filepath : Include Path Data

            Dim strFile_Handle As New IO.StreamReader(GD.strDatabase_DIR & strData_Passwords_FileName)

            ' Two lines are read before the loop, and neither is stored. Data storage starts with
            ' the third line of the file.
            strRead_Data = strFile_Handle.ReadLine ' Get Header Row
            strRead_Data = strFile_Handle.ReadLine ' Ingest Row

            '*** Read All Rows
            Do While strFile_Handle.Peek <> -1
                strRead_Data = strFile_Handle.ReadLine

                ' Blank lines and a Nothing result are skipped without taking a slot.
                If strRead_Data <> "" Then
                    Try

                        ' The line is stored untrimmed, so leading and trailing spaces are kept as
                        ' part of the entry.
                        GD.Data_Passwords(idxDB) = strRead_Data

                        ' Only the total record counter is kept for passwords. No active flag or
                        ' second counter is set.
                        idxDB += 1 : GD.intData_Passwords_Records += 1
                        idxCurrent = GD.intData_Passwords_Records ' INCREMENT RECORD CURSOR

                    Catch
                        strFile_Handle.Close()
                        Return False
                    End Try
                End If
            Loop
            ' A file holding only the two leading lines returns True with no passwords stored.
            strFile_Handle.Close()
            Return True
        End Function
        '*** .............................................


#End Region
        '*******************************************
        '*** PASSWORDS PROBABLY BREAK SPLIT DATA
        '*** SO HANDLE THEM SEPARATELY
        '*******************************************
        '*******************************************
        '**** Private Function Test_Filepath(ByVal strDatabase_Filename As String) As Boolean
        '*** Overview: Tests to see if a given filename is legit.
        '*******************************************
        Private Function Test_Filepath(ByVal strDatabase_Filename As String) As Boolean

            ' Concatenates the directory and file name exactly as the loaders do before opening.
            ' IO.File.Exists returns False rather than throwing for a directory or an invalid
            ' path.
            Return IO.File.Exists(GD.strDatabase_DIR & strDatabase_Filename)

        End Function
        '*** .............................................

        '*******************************************
        '**** Private Function Decompress_WS() As Object
        '*** OVERVIEW: Write spaces to text file will cause errors after encryption.
        '*** Pack spaces with WS then Unpack upon Read() from file into DB.
        '*******************************************
        Private Function Decompress_WS(ByVal strIncoming As String) As Object
            ' VB compares Nothing as equal to "", so both Nothing and "" skip the Replace.
            ' Otherwise each "¡" becomes three spaces, so "A¡B" becomes "A   B".
            If strIncoming <> "" Then
                Return strIncoming.Replace("¡", "   ")
            End If
            ' Empty or Nothing input is returned unchanged, typed as Object like the replaced
            ' result.
            Return strIncoming
        End Function
        '*** .............................................

    End Class
#End Region

#Region "CLASS DEFINITION - WRITE : G4M3 D4T4BA53"

    Partial Public Class Write_Database


    End Class
#End Region

End Module
