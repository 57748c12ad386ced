' Creates, loads, saves, rolls back and purges a player's profile. The profile's tables live in
' shared module-level arrays, which are walked through shared cursor indexes such as idxUser_Data
' and idxUser_Hardware. Create_New_User purges the in-memory user tables, then adds the client
' record, PC, funds, queued events, companies, servers and files one step at a time; on any failed
' step it calls Delete_User to undo the partial account, and on success it points the database
' adapter at the new user and calls SaveGame. Load_Users_Profile purges the same tables and reads
' them back for a named user, while SaveGame and Convert_Databases write them out. Several
' routines save a cursor index first and restore it last because the calls they make move it. The
' rest compares the executable's checksum with a stored one, maps an affiliation score to a
' colour, and shells out to restore the screen resolution, open a browser or relaunch the game.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Checksum
Imports Tools

Partial Module Kernel

#Region "General Error Handling Functions"
    ''' <summary>
    ''' Compares the checksum of the running executable with the value stored encrypted under the
    ''' "Checks" registry key. On a match it sets blnCRC_Valid, keeps the checksum in strCRC_Value
    ''' and returns True; otherwise it sets blnCRC_Delayed_Validation_Failed, empties the
    ''' "Registration" key and returns False.
    ''' </summary>
    Function Delayed_Game_CRC_Check() As Boolean

        Dim blnPrevious_Enabled As Boolean
        ' RFE's Enabled flag is saved here and put back after the decrypt, so forcing it on for
        ' the read leaves its earlier state unchanged for other callers.
        blnPrevious_Enabled = RFE.Enabled
        Dim strExe_CRC As String = CRC.Get_CRC(Application.ExecutablePath)
        RFE.Enabled = True
        Dim strReg_CRC As String = RFE.Decrypt(Return_Reg_Key("Checks"), 25)
        RFE.Enabled = blnPrevious_Enabled

        'after everything has loaded, we check the users exe against the one stored in the 
        'setup reg again.  if this differs, then the delayed validation is flagged as failed.
        If strExe_CRC = strReg_CRC Then
            blnCRC_Valid = True
            strCRC_Value = strExe_CRC
            Delayed_Game_CRC_Check = True
        Else
            blnCRC_Delayed_Validation_Failed = True
            Create_Reg_Key("Registration", "")
            Delayed_Game_CRC_Check = False
        End If

    End Function
    ''' <summary>
    ''' Ends the session: points idxUser_Data at record 5, writes a future time into that record's
    ''' strTimeAMPM, logs out of the desktop and restores the user's screen resolution. It then
    ''' stops the process with End, so nothing after this call runs.
    ''' </summary>
    Function Handle_Delayed_Exception()
        idxUser_Data = 5
        User_Data(idxUser_Data).strTimeAMPM = FutureTime(1, 0, 0, False, False)

        Desktop_Logout()
        Reset_Screen_Size()
        End
    End Function
    ''' <summary>
    ''' Launches Internet Explorer from its fixed install path with strAddress as the argument. If
    ''' Shell throws, for example because the executable is not at that path, the catch shows a
    ''' prompt that gives the address so the user can open it by hand.
    ''' </summary>
    Sub Internet_Explorer(ByVal strAddress As String)
        Try
            Call Shell("C:\Program Files\Internet Explorer\IEXPLORE.EXE " & strAddress, AppWinStyle.MaximizedFocus)
        Catch ex As Exception
            Message_Prompt("Error Launching your Internet Explorer." & Chr(13) & Chr(10) _
                & "Most Likely Possibility, Executable Unlocateable." & Chr(13) & Chr(10) _
                & "You can reach this web URL externally by going to " & Chr(13) & Chr(10) & strAddress, False, 5, True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs change_res.exe from strInstall_DIR with the saved width and height as arguments, for
    ''' example "change_res.exe 1024 768". The path is built by plain concatenation, so
    ''' strInstall_DIR must already end with a directory separator. A failure to start the program
    ''' only shows a message box.
    ''' </summary>
    Sub Reset_Screen_Size()
        Try
            Call Shell(strInstall_DIR & "change_res.exe " & intWindow_User_Backup_Width & " " & intWindow_User_Backup_Height, AppWinStyle.MinimizedFocus)
        Catch
            MessageBox.Show("Error Changing Screen Resolution")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the first User_Hardware record whose name starts with one of five six-character
    ''' prefixes and returns True; it returns False when nothing matches or the table is empty.
    ''' idxUser_Hardware is restored on both paths, so the caller's hardware cursor is put back.
    ''' </summary>
    Function Remove_Old_Notebook() As Boolean
        Dim idx As Integer

        idx = idxUser_Hardware
        If Nav.db_User_Hardware("first", True) Then
            Do
                ' Mid(name, 1, 6) takes the first six characters; a shorter name is returned whole
                ' and so cannot equal any of the six-letter prefixes.
                If Mid(User_Hardware(idxUser_Hardware).strName, 1, 6) = "Wizard" Or Mid(User_Hardware(idxUser_Hardware).strName, 1, 6) = "Warloc" Or _
        Mid(User_Hardware(idxUser_Hardware).strName, 1, 6) = "Vanqui" Or Mid(User_Hardware(idxUser_Hardware).strName, 1, 6) = "Celest" Or _
        Mid(User_Hardware(idxUser_Hardware).strName, 1, 6) = "Hybrid" Then
                    ' Returns at the first match, so a second matching notebook stays until the
                    ' next call.
                    Delete.db_User_Hardware(idxUser_Hardware)
                    idxUser_Hardware = idx
                    Remove_Old_Notebook = True
                    Exit Function
                End If
            Loop Until Not Nav.db_User_Hardware("next", True)
        End If
        idxUser_Hardware = idx
        Remove_Old_Notebook = False
    End Function
#End Region

    ''' <summary>
    ''' Maps an affiliation from 1 to 99 to a colour. 50, and any value outside 1..99, gives dark
    ''' grey (50,50,50); lower values shade towards red and higher ones towards blue. The strong
    ''' channel runs linearly from 50 at the midpoint to 255 at the end of the range, and each of
    ''' the other two channels is a quarter of what the strong channel leaves below 255.
    ''' </summary>
    Function Affiliation_Color(ByVal intAffiliation As Short) As Color

        If intAffiliation > 0 And intAffiliation < 100 Then
            If intAffiliation = 50 Then
                Affiliation_Color = Color.FromArgb(50, 50, 50)
            ElseIf intAffiliation < 50 Then
                Dim Blu, Grn, Red As Short

                ' Example for 25: Red = (1 - 0.5) * 205 + 50 = 152.5, which the conversion to
                ' Short rounds to the even value 152. Grn = (255 - 152) / 4 = 25.75, rounded to
                ' 26, giving (152, 26, 26). At 1 the result is (251, 1, 1).
                Red = ((1 - (intAffiliation / 50)) * 205) + 50
                Grn = (255 - Red) / 4
                Blu = Grn

                Affiliation_Color = Color.FromArgb(Red, Grn, Blu)

            ElseIf intAffiliation > 50 Then
                Dim Blu, Grn, Red As Short

                ' Mirror of the red branch: 75 gives Blu = 0.5 * 205 + 50 = 152.5, rounded to 152,
                ' with Grn = Red = 26, so (26, 26, 152); 99 gives (1, 1, 251).
                Blu = (((intAffiliation - 50) / 50) * 205) + 50
                Grn = (255 - Blu) / 4
                Red = Grn

                Affiliation_Color = Color.FromArgb(Red, Grn, Blu)
            End If
        Else
            Affiliation_Color = Color.FromArgb(50, 50, 50)
        End If

    End Function

    ''' <summary>
    ''' Builds a complete new account and returns True, or rolls it back with Delete_User and
    ''' returns False at the first failing step. Each failing step closes the progress bar before
    ''' prompting, so the bar is not left open behind the message. blnFreelancing selects a
    ''' different starting computer, clock, funding, and an extra set of missions and messages.
    ''' </summary>
    Function Create_New_User(ByVal strUser_Name As String, ByVal strUser_Pass As String, ByVal intPicture As Short, _
    ByVal intIntel As Short, ByVal intDex As Short, ByVal intStrength As Short, ByVal blnFreelancing As Boolean, ByVal strDefault_City As String) As Boolean

        Dim intTime_Month, intTime_Day, intTime_Year As Short
        Dim strTime_Hour, strTime_Minute, strTime_AMPM As String
        Dim blnDEV_MODE As Boolean
        Dim strIP As String
        Dim strMac As String
        Dim dtNow As Date

        Dim Prog As New Progress_Bar

        Prog.Reload("Creating New Client Account...", True)

        ' Clears every in-memory user table except User_Data and User_PC before the new records
        ' are added, so nothing from a previously loaded profile is carried into the new account.
        Perge_User_Databases()

        ' On first use, the databases stored under the name "User" are also deleted.
        If blnFirstUse Then
            Delete_Specific_User_Databases("User")
        End If


        strIP = Generate_WANIP_Address()

        ' A random number from 10000 to 99999 becomes the strMac field of the new record.
        strMac = RandomNumber.Generate(10000, 99999, 0)
        Dim strPass As String
        ' Joins two entries of Data_Passwords with a space between them. Each entry is picked by
        ' an index drawn from 0 to intData_Passwords_Records - 1, and both draws may pick the same
        ' entry.
        strPass = Data_Passwords(RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)) & " " & Data_Passwords(RandomNumber.Generate(0, intData_Passwords_Records - 1, 0))

        ' The starting game date is six months before today, with a fixed 08:16 AM clock and a
        ' two-digit year. For example, month 3 becomes month 9 of the previous year, since -3 + 12
        ' = 9 and the year drops by one; month 7 simply becomes 1.
        dtNow = Now

        'Set Default Start-Time...
        strTime_Hour = "08"
        strTime_Minute = "16"
        strTime_AMPM = "AM"

        intTime_Month = dtNow.Month
        intTime_Day = dtNow.Day
        intTime_Year = dtNow.Year - 2000

        intTime_Month = intTime_Month - 6
        If intTime_Month <= 0 Then
            intTime_Month = intTime_Month + 12
            intTime_Year = intTime_Year - 1
        End If
        ' Day 31 becomes 1 because the month six back may have only 30 days.
        If intTime_Day = 31 Then intTime_Day = 1

        If blnFreelancing Then
            Prog.intTotal_Increments = 10
        Else
            Prog.intTotal_Increments = 8
        End If

        Prog.Advance("Generating Client Information")
        Dim strOS, strInsurance As String
        ' strOS and strInsurance are declared empty here and then passed to Add.db_User_Data
        ' below.
        Generate_Rival_Companies(strOS, strInsurance)

        ' The seventh argument is derived from strength as 60 + 2 × strength, so a strength of 5
        ' gives 70. On failure the partial user is deleted by name before returning.
        If Not Add.db_User_Data(strUser_Name, strUser_Pass, intPicture, intStrength, intDex, intIntel, (60 + (intStrength * 2)), 0, strDefault_City, 0, 0, 0, strMac, intTime_Month, intTime_Day, intTime_Year, strTime_Hour, strTime_Minute, strTime_AMPM, False, 0, strOS, strInsurance, strPass, strDefault_Skin_SHX) Then
            Prog.Close()
            Message_Prompt("Error Creating Client Record.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Call Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If



        ' These assignments go to User_Data(idxUser_Data), so they rely on Add.db_User_Data
        ' leaving idxUser_Data on the record it just added. A freelance start overrides the
        ' default clock and date, sets cash to 1000 and marks demo mode as over.
        If blnFreelancing Then
            With User_Data(idxUser_Data)
                .intCash = 1000
                .intTimeDay = 20
                .intTimeHour = 2
                .intTimeMinute = 15
                .intTimeMonth = 1
                .intTimeYear = 4
                .strTimeAMPM = "PM"
                .blnDemo_Mode_Over = True
            End With
        End If

        Prog.Advance("Generating Clients PC")
        ' Each branch adds a PC and then a hardware record built from the same Data_Computers
        ' entry: entry 30 with 1000 when blnDEV_MODE is set, entry 0 with 50 for freelancing, and
        ' entry 12 with 250 otherwise. A failure in either add rolls back the whole account.
        If blnDEV_MODE Then
            If Add.db_User_PC(1, 1, 100, Data_Computers(30).strName, Data_Computers(30).intRating, 1000, strIP, True) Then
                If Not Add.db_User_Hardware(Data_Computers(30).strName, False, 0, 0, 0, Data_Computers(30).intSize) Then
                    Prog.Close()
                    Message_Prompt("Error Creating Clients Notebook Computer.  Please try making your account again after restarting the game.  " & _
                    "If this problem persists please contact support@game-help.example", False, 1, False, True)
                    Delete_User(strUser_Name)
                    Create_New_User = False
                    Exit Function
                End If
            Else
                Prog.Close()
                Message_Prompt("Error Creating Clients PC.  Please try making your account again after restarting the game.  " & _
                "If this problem persists please contact support@game-help.example", False, 1, False, True)
                Delete_User(strUser_Name)
                Create_New_User = False
                Exit Function
            End If
        ElseIf blnFreelancing Then
            If Add.db_User_PC(1, 1, 100, Data_Computers(0).strName, Data_Computers(0).intRating, 50, strIP, True) Then
                If Not Add.db_User_Hardware(Data_Computers(0).strName, False, 0, 0, 0, Data_Computers(0).intSize) Then
                    Prog.Close()
                    Message_Prompt("Error Creating Clients Notebook Computer.  Please try making your account again after restarting the game.  " & _
                    "If this problem persists please contact support@game-help.example", False, 1, False, True)
                    Delete_User(strUser_Name)
                    Create_New_User = False
                    Exit Function
                End If
            Else
                Prog.Close()
                Message_Prompt("Error Creating Clients PC.  Please try making your account again after restarting the game.  " & _
                "If this problem persists please contact support@game-help.example", False, 1, False, True)
                Delete_User(strUser_Name)
                Create_New_User = False
                Exit Function
            End If
        Else
            If Add.db_User_PC(1, 1, 100, Data_Computers(12).strName, Data_Computers(12).intRating, 250, strIP, True) Then
                If Not Add.db_User_Hardware(Data_Computers(12).strName, False, 0, 0, 0, Data_Computers(12).intSize) Then
                    Prog.Close()
                    Message_Prompt("Error Creating Clients Notebook Computer.  Please try making your account again after restarting the game.  " & _
                    "If this problem persists please contact support@game-help.example", False, 1, False, True)
                    Delete_User(strUser_Name)
                    Create_New_User = False
                    Exit Function
                End If
            Else
                Prog.Close()
                Message_Prompt("Error Creating Clients PC.  Please try making your account again after restarting the game.  " & _
                "If this problem persists please contact support@game-help.example", False, 1, False, True)
                Delete_User(strUser_Name)
                Create_New_User = False
                Exit Function
            End If
        End If


        ' Initial funding is added only in the development and non-freelance cases; a freelance
        ' account gets its 1000 cash through the User_Data override above instead.
        Prog.Advance("Acquisitioning Funds")
        If blnDEV_MODE Then
            If Not Add.db_User_Finance("From", "Satan", "00001", 500000, LocalTime("td")) Then
                Prog.Close()
                Message_Prompt("Error Creating Initial Funding.  Please try making your account again after restarting the game.  " & _
                "If this problem persists please contact support@game-help.example", False, 1, False, True)
                Delete_User(strUser_Name)
                Create_New_User = False
                Exit Function
            End If
        ElseIf Not blnFreelancing Then
            If Not Add.db_User_Finance("From", "Demetrius Mordecai", "12696", 1000, LocalTime("td")) Then
                Prog.Close()
                Message_Prompt("Error Creating Initial Funding.  Please try making your account again after restarting the game.  " & _
                "If this problem persists please contact support@game-help.example", False, 1, False, True)
                Delete_User(strUser_Name)
                Create_New_User = False
                Exit Function
            End If
        End If

        ' Queues the opening events by code with FutureTime offsets. Event 1 uses a random first
        ' argument from 100 to 200, and event 46 uses a random second argument from 3 to 6. Any
        ' failed add rolls back the account.
        Prog.Advance("Generating QUE Events")


        If Not Add.db_User_QUE(1, FutureTime(CShort(RandomNumber.Generate(100, 200, 0)), 0, 0, False, False), "", "", "") Then
            Prog.Close()
            Message_Prompt("Error Creating Event QUE 2.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If
        If Not Add.db_User_QUE(35, FutureTime(0, 2, 0, False, False), "", "", "") Then
            Prog.Close()
            Message_Prompt("Error Creating Event QUE 3.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If
        If Not Add.db_User_QUE(32, FutureTime(0, 0, 2, False, False), "", "", "") Then
            Prog.Close()
            Message_Prompt("Error Creating Event QUE 4.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If
        If Not Add.db_User_QUE(33, FutureTime(0, 0, 1, False, False), "", "", "") Then
            Prog.Close()
            Message_Prompt("Error Creating Event QUE 5.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If
        If Not Add.db_User_QUE(46, FutureTime(0, RandomNumber.Generate(3, 6, 0), 0, False, False), "", "", "") Then
            Prog.Close()
            Message_Prompt("Error Creating Event QUE 6.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If
        If blnFreelancing Then
            ' The freelance-only event 2 is added without checking its result, so a failure here
            ' does not stop account creation.
            Add.db_User_QUE(2, FutureTime(0, 1, 0, False, False), "", "", "")
        End If

        ' Creates the global quarantine entry in the file archive for the new IP; if it cannot be
        ' added, the whole account is rolled back.
        If Not Add.db_User_File_Archive(strIP, "global", "quarantine", "", 0, 0, 0, "Get Local Date", True, "", True, False, True) Then
            Prog.Close()
            Message_Prompt("Error Creating the Global Quarantine List.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If

        Prog.Advance("Generating Corporations")
        If Not Generate_User_Companies() Then
            Prog.Close()
            Message_Prompt("Error Creating Corporations  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If

        Prog.Advance("Generating Remote Servers")
        If Not Generate_User_Servers() Then
            Prog.Close()
            Message_Prompt("Error Generating Remote Servers.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, False, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If

        Prog.Advance("Installing Default OS & Programs")
        ' Non-freelance accounts get three preset programs installed onto the new IP through their
        ' preset relations.
        If Not blnFreelancing Then
            Generate_Files_From_Preset_Relation("pscan", "macross", LocalTime("d"), strIP, True)
            Generate_Files_From_Preset_Relation("ipscan", "macross", LocalTime("d"), strIP, True)
            Generate_Files_From_Preset_Relation("pcq", "macross", LocalTime("d"), strIP, True)
        End If

        If blnDEV_MODE Then
            Prog.Advance("Generating DEV Mode Specials")
            ' In development mode, every file preset whose program relation starts with "Week" is
            ' copied into the archive under "users". The archive is sorted once, after all the
            ' copies.
            If Nav.db_Data_File_Presets("first") Then
                Do
                    With Data_File_Presets(idxData_File_Presets)
                        If Mid(.strProgram_Relations, 1, 4) = "Week" Then
                            Add.db_User_File_Archive("users", .strFile_Name, .strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", .blnFile_System, .strFile_Data, True, False, False)
                        End If
                    End With
                Loop Until Not Nav.db_Data_File_Presets("next")

                Sort.db_User_File_Archive()

            End If
        End If

        If blnFreelancing Then
            Prog.Advance("Generating Static Missions")
            ' Every mission not flagged as a game mission gets a static instance. idxData_Missions
            ' is saved and restored around Generate_Static_Mission because the Nav "next" call
            ' continues from that shared cursor.
            If Nav.db_Data_Missions("first") Then
                Do
                    If Not Data_Missions(idxData_Missions).blnGame_Mission Then
                        Dim idxCurrent_Mission As Short
                        idxCurrent_Mission = idxData_Missions
                        Generate_Static_Mission("", idxData_Missions)
                        idxData_Missions = idxCurrent_Mission
                    End If
                Loop Until Not Nav.db_Data_Missions("next")
            End If

            Prog.Advance("Generating Dynamic Missions")

            Dim i As Short
            ' The upper bound is read once, when the loop starts. With 20 company records and 4
            ' user records it is 20 / 4 * 1.5 + 1 = 8.5, which CShort rounds to 8, so nine
            ' successful generations are needed. A failed generation decrements i so that pass is
            ' repeated.
            For i = 0 To CShort(((intUser_Companies_Records / intUser_Data_Records) * 1.5) + 1)
                If Not Generate_Dynamic_Missions("", "") Then i = i - 1
            Next

            ' The freelance setup ends with a subscription offer and a help email pointing to the
            ' F1 key.
            Offer_SS_Subscription()

            Call Generate_New_Email("For Help, Hit the F1 Key from your Desktop.", "For Help F1", "vinni_volt@ionix.net", 4, False, "", "", 0, 0, 0, False, "")
        End If

        ' The progress bar is closed before SaveGame, which opens its own.
        Prog.Close()

        'Set DBAdapter to New User
        If dbAdapter_SetSpecificUser(strUser_Name) Then
            ' The new records are saved only after the adapter points at the new user, so they go
            ' to that user's databases; if the switch fails, the account is deleted instead.
            SaveGame()
        Else
            Message_Prompt("Unknown Error Directing DBAdapter to this Account.  Please try making your account again after restarting the game.  " & _
            "If this problem persists please contact support@game-help.example", False, 1, True, True)
            Delete_User(strUser_Name)
            Create_New_User = False
            Exit Function
        End If

        Create_New_User = True

    End Function

    Private Function Prepare_For_Freelance() As Boolean

    End Function

    ''' <summary>
    ''' Pauses the game clock and writes every user table in turn behind a progress bar whose twelve
    ''' Advance calls match intTotal_Increments. idxUser_Data is saved first and restored last
    ''' because the writes may move it.
    ''' </summary>
    Sub SaveGame()
        Dim idx As Short
        Dim Prog As New Progress_Bar

        Prog.intTotal_Increments = 12
        Prog.Reload("Initializing Shutdown ...", True)
        PauseGame(True)

        idx = idxUser_Data

        Prog.Advance("Saving: Client Information")
        Write_DB.db_User_Data()

        Prog.Advance("Saving: PC Specifications")
        Write_DB.db_User_PC()

        Prog.Advance("Saving: Peripherals")
        Write_DB.db_User_Finance()

        Prog.Advance("Saving: Peripherals")
        Write_DB.db_User_Virus()

        Prog.Advance("Saving: Peripherals")
        Write_DB.db_User_Hardware()

        Prog.Advance("Saving: Peripherals")
        Write_DB.db_User_Companies()

        Prog.Advance("Saving: Peripherals")
        Write_DB.db_User_Missions()

        Prog.Advance("Saving: Peripherals")
        Write_DB.db_User_News()

        Prog.Advance("Saving: Event QUE")
        Write_DB.db_User_QUE()

        Prog.Advance("Saving: Global File Archive")
        Write_DB.db_User_File_Archive()

        Prog.Advance("Saving: Internet Domains")
        Write_DB.db_User_Servers()

        Prog.Advance("Shutting Down ...")

        Prog.Close()
        idxUser_Data = idx
    End Sub
    ''' <summary>
    ''' True disables the taskbar clock and both speed buttons; False enables them again. Nothing
    ''' else is paused.
    ''' </summary>
    Sub PauseGame(ByVal blnPause_Game As Boolean)
        If blnPause_Game Then
            frmMYPC_Taskbar.Clock.Enabled = False
            frmMYPC_Taskbar.btnSlowDown.Enabled = False
            frmMYPC_Taskbar.btnSpeedup.Enabled = False

        Else
            frmMYPC_Taskbar.Clock.Enabled = True
            frmMYPC_Taskbar.btnSlowDown.Enabled = True
            frmMYPC_Taskbar.btnSpeedup.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Removes a user. The first User_Data record with that name and the first User_PC record it
    ''' owns are each deleted and written out at once; then the in-memory user tables are purged and
    ''' the user's stored databases deleted. Create_New_User uses this to undo a partial account,
    ''' and a name with no record simply leaves that table untouched.
    ''' </summary>
    Sub Delete_User(ByVal strUser_Name As String)
        If Nav.db_User_Data("first") Then
            Do
                If User_Data(idxUser_Data).strName = strUser_Name Then
                    Delete.db_User_Data(idxUser_Data)
                    Write_DB.db_User_Data()
                    Exit Do
                End If
            Loop Until Not Nav.db_User_Data("next")
        End If

        If Nav.db_User_PC("first", False) Then
            Do
                If User_PC(idxUser_PC).strOwner = strUser_Name Then
                    Delete.db_User_PC(idxUser_PC)
                    Write_DB.db_User_PC()
                    Exit Do
                End If
            Loop Until Not Nav.db_User_PC("next", False)
        End If

        Perge_User_Databases()
        Delete_Specific_User_Databases(strUser_Name)

    End Sub
    ''' <summary>
    ''' Loads a user's tables into memory unless strCurrent_Database_Profile_Loaded already names
    ''' that user, in which case nothing is read. A failed read is passed to
    ''' User_Database_Loading_Error with its file name, and loading continues; the result is True on
    ''' every path.
    ''' </summary>
    Function Load_Users_Profile(ByVal User_Name As String) As Boolean
        Dim Prog As New Progress_Bar
        Prog.intTotal_Increments = 12
        'first, is that profile already set??
        If strCurrent_Database_Profile_Loaded <> User_Name Then
            ' Transparency dithering is turned off for the load, and the saved setting is restored
            ' afterwards.
            Dim transparency As Boolean = blnTransparency_Dithers
            blnTransparency_Dithers = False

            'second, establish clean DB environment...
            Prog.Reload("Loading Profile Data", True)

            Perge_User_Databases()

            ' Tables are read only if the adapter could be pointed at the user; the backups below
            ' are attempted either way.
            If dbAdapter_SetSpecificUser(User_Name) Then
                'third, populate the CPU specific ones...
                Prog.Advance("Loading Profile Data.")
                If Not Read_DB.db_User_Finance() Then User_Database_Loading_Error(strUser_Finance_FileName)
                Prog.Advance("Loading Profile Data..")
                If Not Read_DB.db_User_Virus() Then User_Database_Loading_Error(strUser_Virus_FileName)
                Prog.Advance("Loading Profile Data...")
                If Not Read_DB.db_User_Hardware() Then User_Database_Loading_Error(strUser_Hardware_FileName)
                Prog.Advance("Loading Profile Data....")
                If Not Read_DB.db_User_QUE() Then User_Database_Loading_Error(strUser_QUE_FileName)

                Prog.Advance("Populating Companies")
                If Not Read_DB.db_User_Missions() Then User_Database_Loading_Error(strUser_Missions_FileName)
                Prog.Advance("Populating Companies.")
                If Not Read_DB.db_User_News() Then User_Database_Loading_Error(strUser_News_FileName)
                Prog.Advance("Populating Companies..")
                If Not Read_DB.db_User_Companies() Then User_Database_Loading_Error(strUser_Companies_FileName)
                Prog.Advance("Populating Servers")
                If Not Read_DB.db_User_Servers() Then User_Database_Loading_Error(strUser_Servers_FileName)

                Prog.Advance("Populating Servers.")
                If Not Read_DB.db_User_File_Archive() Then User_Database_Loading_Error(strUser_File_Archive_FileName)
                Prog.Advance("Populating Servers..")

                ' The archive and server lists are sorted after reading, matching the sort
                ' Create_New_User does after adding archive files.
                Sort.db_User_File_Archive()
                Sort.db_User_Servers()
            End If

            Prog.Advance("Backups..." & Chr(13) & Chr(10))
            If Not Save_Database_Backups() Then Message_Prompt("Database Backups Were Unabled to be Saved", False, 1, True, True)

            blnTransparency_Dithers = transparency
        End If

        Prog.Close()

        Load_Users_Profile = True
    End Function

    ''' <summary>
    ''' Deletes every active record in the nine in-memory user tables, then zeroes both record
    ''' counters of each table. The module-level cursors such as idxUser_Finance serve as loop
    ''' variables, so this call changes them and callers should not rely on their values afterwards.
    ''' Each loop's end value is evaluated once, so deletes inside the loop do not shorten it.
    ''' User_Data and User_PC are left as they are.
    ''' </summary>
    Sub Perge_User_Databases()

        For idxUser_Finance = 0 To intUser_Finance_Actual_Records - 1
            If User_Finance(idxUser_Finance).blnActive_Record Then Call Delete.db_User_Finance(idxUser_Finance)
        Next

        For idxUser_News = 0 To intUser_News_Actual_Records - 1
            If User_News(idxUser_News).blnActive_Record Then Call Delete.db_User_News(idxUser_News)
        Next

        For idxUser_Hardware = 0 To intUser_Hardware_Actual_Records - 1
            If User_Hardware(idxUser_Hardware).blnActive_Record Then Call Delete.db_User_Hardware(idxUser_Hardware)
        Next

        For idxUser_Virus = 0 To intUser_Virus_Actual_Records - 1
            If User_Virus(idxUser_Virus).blnActive_Record Then Call Delete.db_User_Virus(idxUser_Virus)
        Next

        For idxUser_Servers = 0 To intUser_Servers_Actual_Records - 1
            If User_Servers(idxUser_Servers).blnActive_Record Then Call Delete.db_User_Servers(idxUser_Servers, False)
        Next

        For idxUser_File_Archive = 0 To intUser_File_Archive_Actual_Records - 1
            If User_File_Archive(idxUser_File_Archive).blnActive_Record Then Call Delete.db_User_File_Archive(idxUser_File_Archive, False, False)
        Next

        For idxUser_Companies = 0 To intUser_Companies_Actual_Records - 1
            If User_Companies(idxUser_Companies).blnActive_Record Then Call Delete.db_User_Companies(idxUser_Companies)
        Next

        For idxUser_Missions = 0 To intUser_Missions_Actual_Records - 1
            If User_Missions(idxUser_Missions).blnActive_Record Then Call Delete.db_User_Missions(idxUser_Missions)
        Next

        For idxUser_QUE = 0 To intUser_QUE_Actual_Records - 1
            If User_QUE(idxUser_QUE).blnActive_Record Then Call Delete.db_User_QUE(idxUser_QUE)
        Next


        ' Both the _Records and _Actual_Records counts go to zero, so the next load or add starts
        ' from an empty table.
        intUser_Finance_Records = 0
        intUser_News_Records = 0
        intUser_Hardware_Records = 0
        intUser_Virus_Records = 0
        intUser_Servers_Records = 0
        intUser_File_Archive_Records = 0
        intUser_Companies_Records = 0
        intUser_Missions_Records = 0
        intUser_QUE_Records = 0

        intUser_Finance_Actual_Records = 0
        intUser_News_Actual_Records = 0
        intUser_Hardware_Actual_Records = 0
        intUser_Virus_Actual_Records = 0
        intUser_Servers_Actual_Records = 0
        intUser_File_Archive_Actual_Records = 0
        intUser_Companies_Actual_Records = 0
        intUser_Missions_Actual_Records = 0
        intUser_QUE_Actual_Records = 0

    End Sub

    ''' <summary>
    ''' Writes the configuration, every static Data_ table and every User_ table through Write_DB,
    ''' saving and restoring idxUser_Data around the writes. Unlike SaveGame, it shows no progress
    ''' bar and does not pause the game.
    ''' </summary>
    Sub Convert_Databases()
        Dim intCurrent_User As Short
        intCurrent_User = idxUser_Data

        Write_Configurations()
        Write_DB.db_Data_Buildings()
        Write_DB.db_Data_Companies()
        Write_DB.db_Data_Computers()
        Write_DB.db_Data_File_Presets()
        Write_DB.db_Data_MCFiles()
        Write_DB.db_Data_Hardware()
        Write_DB.db_Data_Help()
        Write_DB.db_Data_Dialogs()
        Write_DB.db_Data_Missions()
        Write_DB.db_Data_People()
        Write_DB.db_Data_Ports()
        Write_DB.db_Data_Servers()
        Write_DB.db_Data_Virus()


        Write_DB.db_User_Companies()
        Write_DB.db_User_Data()
        Write_DB.db_User_File_Archive()
        Write_DB.db_User_Finance()
        Write_DB.db_User_Hardware()
        Write_DB.db_User_Missions()
        Write_DB.db_User_PC()
        Write_DB.db_User_QUE()
        Write_DB.db_User_Servers()
        Write_DB.db_User_Virus()
        Write_DB.db_User_News()


        idxUser_Data = intCurrent_User

    End Sub

#Region "RESTARTING GAME"


    ''' <summary>
    ''' Restores the user's screen resolution, starts a new copy of the executable, and ends this
    ''' process.
    ''' </summary>
    Sub Restart_Game()

        Reset_Screen_Size()

        ' With Wait set to True and a 500 ms timeout, Shell blocks until the new process exits or
        ' half a second passes; then End stops this instance.
        Shell(Application.ExecutablePath, AppWinStyle.NormalFocus, True, 500)

        End
    End Sub

#End Region


#Region "Other"


#End Region

End Module
