' Holds the file names and per-table settings for the program's .dat files, helpers for folders,
' backups and a debug log, and the Read_Database readers that fill the User_Data, User_PC and
' User_Finance arrays. dbAdapter_SetSpecificUser rewrites the shared per-user file-name fields,
' and every later read, delete or backup check uses whatever names are set at that moment. Each
' reader does the same steps. It resets its record counters and idxCurrent, and creates a blank
' table through Write_Blank_DB when Test_Filepath reports the file missing. It keeps the first
' line as that table's header and slices each later non-empty line into fields by fixed character
' widths after passing it through RFE.Decrypt. With Patch_115 set, Finance records take their
' owner from User_Data, so that table must be loaded first.
Option Explicit On
Imports System.IO

Partial Public Module DBAdapter
    ''' <summary>
    ''' Each reader sets this to 0 when it starts and to the number of records parsed so far after
    ''' each record, so it holds the count of whichever table was read last; any reader call
    ''' overwrites it.
    ''' </summary>
    Public idxCurrent As Short
    Private Const Parser As String = "§"

    ''' <summary>
    ''' These names never change; the per-user names that dbAdapter_SetSpecificUser rewrites are the
    ''' variables further down.
    ''' </summary>
    Public Const strUser_Data_FileName As String = "User_Data.dat"
    Public Const strData_Missions_FileName As String = "Data_Missions.dat"
    Public Const strData_Hardware_FileName As String = "Data_Hardware.dat"
    Public Const strData_Buildings_FileName As String = "Data_Buildings.dat"
    Public Const strData_People_FileName As String = "Data_People.dat"
    Public Const strData_Computers_FileName As String = "Data_Computers.dat"
    Public Const strData_Servers_FileName As String = "Data_Servers.dat"
    Public Const strData_Companies_FileName As String = "Data_Companies.dat"
    Public Const strData_Ports_FileName As String = "Data_Ports.dat"
    Public Const strData_File_Presets_FileName As String = "Data_File_Presets.dat"
    Public Const strData_MCFiles_FileName As String = "Data_MCFiles.dat"
    Public Const strData_Virus_FileName As String = "Data_Virus.dat"
    Public Const strData_Help_FileName As String = "Data_Help.dat"
    Public Const strData_Passwords_FileName As String = "Data_Passwords.dat"
    Public Const strData_Dialogs_FileName As String = "Data_Dialogs.dat"

    ''' <summary>
    ''' Each reader stores the first line of its table here, as returned by RFE.Decrypt, replacing
    ''' the value on every read; that line is never parsed as a record.
    ''' </summary>
    Private strUser_Data_Field_Headers As String
    Private strUser_PC_Field_Headers As String
    Private strUser_Finance_Field_Headers As String
    Private strUser_Virus_Field_Headers As String
    Private strUser_Hardware_Field_Headers As String
    Private strUser_Companies_Field_Headers As String
    Private strUser_QUE_Field_Headers As String
    Private strUser_Servers_Field_Headers As String
    Private strUser_File_Archive_Field_Headers As String
    Private strUser_Missions_Field_Headers As String
    Private strUser_News_Field_Headers As String
    Private strData_Missions_Field_Headers As String
    Private strData_People_Field_Headers As String
    Private strData_Hardware_Field_Headers As String
    Private strData_Virus_Field_Headers As String
    Private strData_Computers_Field_Headers As String
    Private strData_Buildings_Field_Headers As String
    Private strData_File_Presets_Field_Headers As String
    Private strData_MCFiles_Field_Headers As String
    Private strData_Servers_Field_Headers As String
    Private strData_Companies_Field_Headers As String
    Private strData_Help_Field_Headers As String
    Private strData_Ports_Field_Headers As String

    ''' <summary>
    ''' Passed as the second argument of RFE.Decrypt for every line of the matching table, the
    ''' header line included.
    ''' </summary>
    Private Const intUser_Data_Recursions As Short = 20
    Private Const intUser_PC_Recursions As Short = 20
    Private Const intUser_Finance_Recursions As Short = 3
    Private Const intUser_Virus_Recursions As Short = 3
    Private Const intUser_Hardware_Recursions As Short = 3
    Private Const intUser_Companies_Recursions As Short = 3
    Private Const intUser_QUE_Recursions As Short = 2
    Private Const intUser_Servers_Recursions As Short = 1
    Private Const intUser_File_Archive_Recursions As Short = 1
    Private Const intUser_Missions_Recursions As Short = 3
    Private Const intUser_News_Recursions As Short = 3
    Private Const intData_Missions_Recursions As Short = 3
    Private Const intData_People_Recursions As Short = 2
    Private Const intData_Servers_Recursions As Short = 3
    Private Const intData_Companies_Recursions As Short = 3
    Private Const intData_File_Presets_Recursions As Short = 2
    Private Const intData_MCFiles_Recursions As Short = 1
    Private Const intData_Hardware_Recursions As Short = 3
    Private Const intData_Buildings_Recursions As Short = 3
    Private Const intData_Computers_Recursions As Short = 3
    Private Const intData_Ports_Recursions As Short = 3
    Private Const intData_Virus_Recursions As Short = 3
    Private Const intData_Help_Recursions As Short = 3
    Private Const intData_Dialogs_Recursions As Short = 2

    ''' <summary>
    ''' These are variables so that dbAdapter_SetSpecificUser can replace the "User" prefix with a
    ''' profile name; each default it rebuilds equals what it would produce for the name "User".
    ''' </summary>
    Public strUser_PC_FileName As String = "User_PC.dat"
    Public strUser_Finance_FileName As String = "User_Finance.dat"
    Public strUser_Virus_FileName As String = "User_Virus.dat"
    Public strUser_Hardware_FileName As String = "User_Hardware.dat"
    Public strUser_Companies_FileName As String = "User_Companies.dat"
    Public strUser_QUE_FileName As String = "User_QUE.dat"
    Public strUser_Servers_FileName As String = "User_Servers.dat"
    Public strUser_File_Archive_FileName As String = "User_File_Archive.dat"
    Public strUser_Missions_FileName As String = "User_Missions.dat"
    Public strUser_News_FileName As String = "User_News.dat"

    '########################################################################
    '                      SET Specific USER.
    '########################################################################
    'only impacts updates via purge();
    Private User_Specified As Boolean = False
    ''' <summary>
    ''' Prefix for the rebuilt per-user file names, starting as "User" to match the defaults above.
    ''' </summary>
    Private User_Database As String = "User"
    ''' <summary>
    ''' An empty name returns False and changes nothing. Any other name becomes the prefix and the
    ''' current loaded profile. Nine file names are rebuilt as name plus suffix, so "Alpha" gives
    ''' "Alpha_Finance.dat" and "Alpha_QUE.dat", and the function returns True. strUser_PC_FileName
    ''' and the User_Data file keep their names, and the change holds for every later call in the
    ''' run.
    ''' </summary>
    Public Function dbAdapter_SetSpecificUser(ByVal User As String) As Boolean

        ' Parses as (User = "") = False, meaning the name is non-empty.
        If User = "" = False Then
            User_Database = User
            strCurrent_Database_Profile_Loaded = User
            strUser_Finance_FileName = User_Database & "_Finance.dat"
            strUser_Virus_FileName = User_Database & "_Virus.dat"
            strUser_Hardware_FileName = User_Database & "_Hardware.dat"
            strUser_Companies_FileName = User_Database & "_Companies.dat"
            strUser_QUE_FileName = User_Database & "_QUE.dat"
            strUser_Servers_FileName = User_Database & "_Servers.dat"
            strUser_File_Archive_FileName = User_Database & "_File_Archive.dat"
            strUser_Missions_FileName = User_Database & "_Missions.dat"
            strUser_News_FileName = User_Database & "_News.dat"
            User_Specified = True
            Return True
        End If
        Return False


    End Function

    '########################################################################
    '                      CREATE A NEW FOLDER FOR DIRECTORIES
    '########################################################################
    Public Function CreateFolder(ByVal strPath As String) As Boolean
        ' DirectoryInfo.Create also makes missing parent folders and does nothing when the folder
        ' already exists, so an existing folder still returns True; any exception becomes False
        ' with no detail kept.
        Dim objNewFolder As New DirectoryInfo(strPath)
        Try
            objNewFolder.Create()
            Return True
        Catch
            Return False
        End Try
    End Function

    '########################################################################
    '                      DELETE 
    '########################################################################
    Public Function DeleteFolder(ByVal strPath As String) As Boolean
        ' Delete(True) removes all contents recursively; a missing folder or a file that can't be
        ' removed raises, which is reported as False, and items deleted before the error stay
        ' deleted.
        Dim objNewFolder As New DirectoryInfo(strPath)
        Try
            objNewFolder.Delete(True)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes strDebug_Data as one line to a file in the Debug folder under strInstall_DIR, named
    ''' from the current date and time. Two calls that render the same time text produce the same
    ''' name, and the second overwrites the first because StreamWriter(path) truncates an existing
    ''' file.
    ''' </summary>
    Public Sub Write_Terminal_Debug(ByVal strDebug_Data As String)
        'file name is the date
        Dim filename As String = "Terminal Log " & Date.Now & ".txt"
        ' The text form of Date.Now contains ":" and, depending on culture, "/" or "\"; these
        ' can't appear in a file name or would be taken as folders, so each becomes ".".
        filename = filename.Replace(":", ".")
        filename = filename.Replace("\", ".")
        filename = filename.Replace("/", ".")
        ' The result is ignored; if the folder can't be made, the StreamWriter constructor raises,
        ' and this sub doesn't catch it.
        CreateFolder(strInstall_DIR & "Debug\")
        Dim objWriter As New StreamWriter(strInstall_DIR & "Debug\" & filename)
        objWriter.WriteLine(strDebug_Data)
        objWriter.Close()
    End Sub
    ''' <summary>
    ''' Appends the file's text to whatever the caller passed in strFile_Data, each line followed by
    ''' vbNewLine whatever the original line endings were, and returns True once the whole file has
    ''' been read.
    ''' </summary>
    Public Function Read_External_File(ByVal strFilepath As String, _
                                        Optional ByRef strFile_Data As String = "", _
                                        Optional ByRef intFile_Size As Integer = 0) As Boolean
        '####################################################################
        '                   READ EXTERNAL FILE
        '####################################################################
        Dim idxChar As Short = 2000
        ' Trial open, so a missing or unreadable path returns False before any data is touched.
        Try
            Dim FileReader As New StreamReader(strFilepath)
            FileReader.Close()
        Catch
            Return False
        End Try
        Dim objReader As New StreamReader(strFilepath)
        Do While objReader.Peek() <> -1
            Try
                strFile_Data &= objReader.ReadLine & vbNewLine
                idxChar -= 1
                If idxChar = 0 Then
                    objReader.Close()
                    Return False
                End If
            Catch
                ' A read error partway through also returns False with partial data already
                ' appended.
                objReader.Close()
                Return False
            End Try
        Loop
        ' Character count divided by 1024, and CInt rounds to the nearest value with ties to even,
        ' so 1536 characters give 2 and 2560 give 2; the count includes any text the caller passed
        ' in and two characters of vbNewLine per line.
        intFile_Size = CInt(Len(strFile_Data) / 1024)
        objReader.Close()
        Return True

    End Function
    ''' <summary>
    ''' With a name, this first calls dbAdapter_SetSpecificUser, which also switches the module's
    ''' current file names to that profile for all later calls; without one it uses whatever names
    ''' are set. It removes up to nine per-user files from strDatabase_DIR, leaving the User_PC and
    ''' User_Data files; missing files are skipped, and File.Delete errors are not caught.
    ''' </summary>
    Public Sub Delete_Specific_User_Databases(Optional ByVal strSpecify_User As String = "")
        'deletes the dat from the databases folder
        If strSpecify_User = "" = False Then
            dbAdapter_SetSpecificUser(strSpecify_User)
        End If
        If File.Exists(strDatabase_DIR & strUser_Finance_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_Finance_FileName)
        End If

        If File.Exists(strDatabase_DIR & strUser_Virus_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_Virus_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_Hardware_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_Hardware_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_Companies_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_Companies_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_QUE_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_QUE_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_Servers_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_Servers_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_File_Archive_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_File_Archive_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_Missions_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_Missions_FileName)
        End If
        If File.Exists(strDatabase_DIR & strUser_News_FileName) = True Then
            File.Delete(strDatabase_DIR & strUser_News_FileName)
        End If
    End Sub

    ''' <summary>
    ''' Copies each file directly inside strDatabase_DIR, not subfolders, to strDatabase_Backup_DIR
    ''' with ".bck" appended, so "User_QUE.dat" becomes "User_QUE.dat.bck", overwriting older
    ''' copies. Any error, a missing database folder included, returns False, and files copied
    ''' before it stay copied.
    ''' </summary>
    Public Function Save_Database_Backups() As Boolean
        'Open directory room
        Try
            Dim dir As New DirectoryInfo(strDatabase_DIR)
            Dim aryFiles() As FileInfo = dir.GetFiles
            Dim x As Integer
            Dim blnFirst_Do As Boolean = True
            ' CopyTo needs the target folder, so it is made first; its result isn't checked, and a
            ' failure shows up as a CopyTo exception caught below.
            CreateFolder(strDatabase_Backup_DIR)

            ' Step thru each item in the database folder.
            For x = 0 To aryFiles.Length - 1
                Dim strFilename As String = aryFiles(x).Name & ".bck"
                aryFiles(x).CopyTo(strDatabase_Backup_DIR & strFilename, True)
            Next

        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reverse of Save_Database_Backups: copies every file in the backup folder into
    ''' strDatabase_DIR, overwriting the live files. Any error returns False, and files already
    ''' copied stay replaced.
    ''' </summary>
    Public Function Load_Database_Backups(Optional ByRef msg_Error As String = "") As Boolean
        'load every dat file in with the .bck replaced with nothing
        'Open directory room
        Try
            Dim dir As New DirectoryInfo(strDatabase_Backup_DIR)
            Dim aryFiles() As FileInfo = dir.GetFiles
            Dim x As Integer
            Dim blnFirst_Do As Boolean = True

            ' Step thru each item in the backup folder.
            For x = 0 To aryFiles.Length - 1
                Dim strFilename As String = aryFiles(x).Name
                ' Replace drops every ".bck" in the name, not only a trailing one, so
                ' "User_QUE.dat.bck" becomes "User_QUE.dat"; a file without ".bck" is copied under
                ' its own name.
                strFilename = strFilename.Replace(".bck", String.Empty)
                aryFiles(x).CopyTo(strDatabase_DIR & strFilename, True)
            Next

        Catch
            Return False
        End Try
        Return True
    End Function

    Public Function Do_Backups_Exist() As Boolean
        ' Only the QUE backup serves as the marker, and under the current per-user name, so after
        ' dbAdapter_SetSpecificUser("Alpha") it looks for "Alpha_QUE.dat.bck".
        Return File.Exists(strDatabase_Backup_DIR & strUser_QUE_FileName & ".bck")
    End Function

    ''' <summary>
    ''' Stored flags are 1 for True and 0 for False; cint_to_bln reads only 1 as True, so 0 and 2
    ''' both give False.
    ''' </summary>
    Private Function cbln_to_int(ByVal blnValue As Boolean) As Short
        If blnValue = True Then Return CShort(1)
        Return 0
    End Function
    Private Function cint_to_bln(ByVal intValue As Short) As Boolean
        If intValue = 1 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Maps 0 to 5 onto the CFG.Antiviruses entries; any other value gives Nothing.
    ''' </summary>
    Private Function cInt_to_VClass(ByVal intValue As Short) As String
        If intValue = 0 Then
            Return CFG.Antiviruses.AV0
        ElseIf intValue = 1 Then
            Return CFG.Antiviruses.AV1
        ElseIf intValue = 2 Then
            Return CFG.Antiviruses.AV2
        ElseIf intValue = 3 Then
            Return CFG.Antiviruses.AV3
        ElseIf intValue = 4 Then
            Return CFG.Antiviruses.AV4
        ElseIf intValue = 5 Then
            Return CFG.Antiviruses.AV5
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' AV0 is not tested, so AV0 and any string matching no entry both give 0, which cInt_to_VClass
    ''' maps back to AV0.
    ''' </summary>
    Private Function cVClass_to_Int(ByVal strClass As String) As Short
        If strClass = CFG.Antiviruses.AV1 Then
            Return CShort(1)
        ElseIf strClass = CFG.Antiviruses.AV2 Then
            Return CShort(2)
        ElseIf strClass = CFG.Antiviruses.AV3 Then
            Return CShort(3)
        ElseIf strClass = CFG.Antiviruses.AV4 Then
            Return CShort(4)
        ElseIf strClass = CFG.Antiviruses.AV5 Then
            Return CShort(5)
        End If
        Return 0
    End Function

    Private Function cint_to_Owner(ByVal intValue As Short) As String
        Return User_Data(intValue).strName
    End Function
    ''' <summary>
    ''' Only slots 0, 1 and 2 are checked, in that order, so a repeated name gives the lowest slot
    ''' and a name matching none also gives 0, the same as a match in slot 0.
    ''' </summary>
    Private Function cOwner_to_int(ByVal strName As String) As Short
        If User_Data(CShort(0)).strName = strName Then
            Return CShort(0)
        ElseIf User_Data(1).strName = strName Then
            Return CShort(1)
        ElseIf User_Data(2).strName = strName Then
            Return CShort(2)
        Else
            Return CShort(0)
        End If
    End Function

#Region "Read DB"
    Partial Public Class Read_Database
        '####################################################################
        '                   READ USER_Data
        '####################################################################
        Function db_User_Data() As Boolean
            ' x is the next free slot, starting at 0 and advancing only after a record parses, so
            ' blank lines leave no gaps. When the file is missing, a blank table is written and
            ' True is returned with the counters at 0 and User_Data unchanged.
            Dim x As Short
            idxCurrent = 0
            intUser_Data_Records = 0
            intUser_Data_Actual_Records = 0
            If Test_Filepath(strUser_Data_FileName) = False Then
                Write_Blank_DB.db_User_Data()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_Data_FileName)
            ' The header is read before the loop so it never lands in a record slot.
            strUser_Data_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_Data_Recursions)
            Do While objReader.Peek() <> -1

                strData = RFE.Decrypt(objReader.ReadLine, intUser_Data_Recursions)
                ' idxNXT is the 1-based start of the next field for Mid. The layout is name 1–10,
                ' password 11–20, six numbers 21–80, location 81–95, twelve 10-wide fields 96–215,
                ' and the two company names 216–245 and 246–275. The IONIX password is 276–293
                ' with Patch_115 (276–290 without), then a 1-character flag at 294 (or 291), then
                ' the skin path at 295 when Patch_114 is set.
                Dim idxNXT As Integer = 1
                If strData = "" = False Then
                    ' Any failed conversion closes the file and returns False. Because Mid past
                    ' the end of a short line returns "", this includes an empty or non-numeric
                    ' number column. Records before it stay loaded and counted; the failing slot
                    ' may hold some new values, and this code does not set its blnActive_Record.
                    Try
                        User_Data(x).strName = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        User_Data(x).strPassword = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        User_Data(x).intCharacter = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intStrength = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intDex = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intIntel = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intDuffleBagSpace = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intPhreakboxPorts = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).strLocation = Mid(strData, idxNXT, 15).Trim
                        idxNXT += 15
                        User_Data(x).intCash = CInt(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        ' Unlike intCash and intBalance, this uses CShort, so a loan column above
                        ' 32767 raises and ends the read with False.
                        User_Data(x).intLoan = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intBalance = CInt(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intAccount = CInt(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intTimeMonth = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intTimeDay = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intTimeYear = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intTimeHour = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intTimeMinute = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).strTimeAMPM = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        ' CBool accepts "True", "False" or numeric text, with non-zero meaning
                        ' True; other text raises.
                        User_Data(x).blnDemo_Mode_Over = CBool(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).intInprisonments = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Data(x).strSOURCE_Company = Mid(strData, idxNXT, 30).Trim
                        idxNXT += 30
                        User_Data(x).strRIVAL_Company = Mid(strData, idxNXT, 30).Trim
                        idxNXT += 30
                        If Patch_115 = True Then
                            User_Data(x).strIONIX_Password = Mid(strData, idxNXT, 18).Trim
                            idxNXT += 18
                        Else
                            User_Data(x).strIONIX_Password = Mid(strData, idxNXT, 15).Trim
                            idxNXT += 15
                        End If


                        ' The one-character column is not trimmed and goes through cint_to_bln, so
                        ' only "1" gives True.
                        User_Data(x).blnArmstrong_Active = cint_to_bln(CShort(Mid(strData, idxNXT, 1)))
                        idxNXT += 1
                        If Patch_114 = True Then
                            ' Takes whatever remains of the line, up to 300 characters, untrimmed;
                            ' nothing is read after it.
                            User_Data(x).strSkin_Path = Mid(strData, idxNXT, 300)
                        End If


                        User_Data(x).blnActive_Record = True
                        x += 1

                        ' After a full read both counters equal the number of parsed records, and
                        ' idxCurrent ends at the same number.
                        intUser_Data_Records += 1
                        intUser_Data_Actual_Records += 1

                        idxCurrent = intUser_Data_Records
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
        '                   READ USER_PC
        '####################################################################
        Function db_User_PC() As Boolean
            ' Same flow as db_User_Data. Layout: owner 1–10, three numbers 11–40, notebook model
            ' 41–60, benchmark and bandwidth 61–80, IP 81–95, and the firewall flag 96–105 read
            ' with CBool.
            Dim x As Short
            idxCurrent = 0
            intUser_PC_Records = 0
            intUser_PC_Actual_Records = 0
            If Test_Filepath(strUser_PC_FileName) = False Then
                Write_Blank_DB.db_User_PC()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_PC_FileName)
            strUser_PC_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_PC_Recursions)
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_PC_Recursions)
                Dim idxNXT As Integer = 1
                If strData = "" = False Then
                    Try
                        User_PC(x).strOwner = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        User_PC(x).intSoftwareAge = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_PC(x).intPCQ_Version = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_PC(x).intPCQ_Space = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_PC(x).strNotebook_Model = Mid(strData, idxNXT, 20).Trim
                        idxNXT += 20
                        User_PC(x).intBenchmark = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_PC(x).intBandwidth = CShort(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_PC(x).strIP = Mid(strData, idxNXT, 15).Trim
                        idxNXT += 15
                        User_PC(x).blnFirewall = CBool(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10

                        User_PC(x).blnActive_Record = True
                        x += 1
                        intUser_PC_Records += 1
                        intUser_PC_Actual_Records += 1

                        idxCurrent = intUser_PC_Records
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
        '                   READ USER_Finance
        '####################################################################
        Function db_User_Finance() As Boolean
            ' Same flow as db_User_Data, with a column layout that depends on Patch_115.
            Dim x As Short
            idxCurrent = 0
            intUser_Finance_Records = 0
            intUser_Finance_Actual_Records = 0
            If Test_Filepath(strUser_Finance_FileName) = False Then
                Write_Blank_DB.db_User_Finance()
                Return True
            End If
            Dim strData As String
            Dim objReader As New StreamReader(strDatabase_DIR & strUser_Finance_FileName)
            strUser_Finance_Field_Headers = RFE.Decrypt(objReader.ReadLine, intUser_Finance_Recursions)
            Do While objReader.Peek() <> -1
                strData = RFE.Decrypt(objReader.ReadLine, intUser_Finance_Recursions)
                Dim idxNXT As Integer = 1

                If strData = "" = False Then
                    Try
                        ' Without Patch_115 each line starts with a 10-character owner, putting
                        ' the account at 11–20 and the amount at 66–75. With it, that column is
                        ' absent and every field shifts left by 10, so the amount is at 56–65. The
                        ' owner then comes from User_Data(idxUser_Data), so User_Data must be
                        ' loaded and idxUser_Data set before this reader runs.
                        If Patch_115 = False Then
                            User_Finance(x).strOwner = Mid(strData, idxNXT, 10).Trim
                            idxNXT += 10
                        Else
                            ' The file holds the current profile's records only.
                            User_Finance(x).strOwner = User_Data(idxUser_Data).strName
                        End If
                        User_Finance(x).strAccountNumber = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        User_Finance(x).strToFrom = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        User_Finance(x).strContact = Mid(strData, idxNXT, 25).Trim
                        idxNXT += 25
                        User_Finance(x).strContactNumber = Mid(strData, idxNXT, 10).Trim
                        idxNXT += 10
                        ' CInt limits the amount to the Integer range, so a 10-digit column such
                        ' as 9999999999 overflows and ends the read with False.
                        User_Finance(x).intAmount = CInt(Mid(strData, idxNXT, 10).Trim)
                        idxNXT += 10
                        User_Finance(x).strTimeDate = Mid(strData, idxNXT, 20).Trim
                        idxNXT += 20

                        User_Finance(x).blnActive_Record = True
                        x += 1
                        intUser_Finance_Records += 1
                        intUser_Finance_Actual_Records += 1

                        idxCurrent = intUser_Finance_Records
                    Catch
                        objReader.Close()
                        Return False
                    End Try
                End If
            Loop
            objReader.Close()
            Return True
        End Function

    End Class
#End Region
End Module
