' Drives the game's startup from one form: it sizes and centers the window, plays a timed logo
' overlay, may launch an intro video, then loads graphics, the shared data databases and the
' user's databases while a progress bar and a status log grow. Control passes through timers in
' order: Reload_Window starts Load_Peripherals, whose last tick either starts Video_Runtime or
' shows the loading page and starts Begin_Loading. The first Begin_Loading tick calls Load_Game,
' which restarts Begin_Loading so a second tick opens the splash screen and hides this form. A
' four-box serial panel on the same form validates a serial, stores an encrypted registration
' value and then calls Load_Game. An unreadable database, a failed integrity check or a failed
' migration ends the process.
Imports System.Net
Imports Tools

Partial Public Class loader

    ''' <summary>
    ''' The paste box is wired by hand because its handler has no Handles clause; pasting a full
    ''' serial there fills the four part boxes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler txtSerial_Pasted.TextChanged, AddressOf txtSerial_Pasted_TextChanged
        ' The designers lay the forms out for a 5x13 font (AutoScaleBaseSize). Mono measures its
        ' stand-in for that font wider and would scale each form's controls when it first shows.
        Environment.SetEnvironmentVariable("MONO_MWF_SCALING", "disable")
    End Sub


#Region " Initial Classes/Declarations "

    ''' <summary>
    ''' Number of progress steps in a full load by a returning user. Only calls that leave intStep
    ''' at its default of 1 advance the bar: 14 data databases, 2 core user databases, 9 per-user
    ''' databases and the backup step, giving 26. A first-time user skips the last ten, so the bar
    ''' stops at 16 of 26.
    ''' </summary>
    Const intTotal_Loading_Procedures As Int16 = 26

    ''' <summary>
    ''' Form-level loading state. idxLoading_Procedure is the progress count read by
    ''' Update_Loading_Slider. The image error fields collect failures from Load_Image until
    ''' Prepare_Images reports them, and intLoading_Errors starts at 1 as the number of the next
    ''' failure. strComputer_Name is read once from the registry and binds a stored registration to
    ''' this machine. blnLogo_Overlay_Loaded tracks the three logo frames, blnGame_Loading splits
    ''' Begin_Loading's two ticks, and blnResolutioner_Called tells Load_Game that the screen mode
    ''' was switched.
    ''' </summary>
    Private idxLoading_Procedure As Int16, _
            blnImage_Load_Error As Boolean, _
            strImage_Loading_Error_Message As String, _
            intLoading_Errors As Integer = 1, _
            strComputer_Name As String = Tools.Return_Reg_Key("SYSTEM\CurrentControlSet\Control\ComputerName\ComputerName", "ComputerName"), _
            intVideo_Playtime_Remaining As Int16, _
            blnLogo_Overlay_Loaded(2) As Boolean, _
            blnGame_Loading As Boolean, _
            blnResolutioner_Called As Boolean

#End Region


#Region " Window Functions "

    ''' <summary>
    ''' Prepares and shows the loader window, then starts the logo timer. It centers an 800x600 area
    ''' on the primary screen. In full screen mode it first switches the display to 800x600 with an
    ''' external tool; the position for that case is worked out later in Load_Game.
    ''' </summary>
    Public Sub Reload_Window()

        ' Keeps the loader above other windows during the logo sequence; Load_Game clears this
        ' before the long load.
        Me.TopMost = True

        'Set Application boundries
        intWindow_User_Backup_Width = CType(Screen.PrimaryScreen.Bounds.Width, Int16)
        ' The backup size is the screen size before any resolution change, so this method and
        ' Load_Game can both center against it. For 1024x768 the parent lands at top 84 and left
        ' 112.
        intWindow_User_Backup_Height = CType(Screen.PrimaryScreen.Bounds.Height, Int16)

        ' The tool only runs when full screen mode is on and the screen is not already 800 wide.
        ' The parent position stays unset on that branch until Load_Game recomputes it.
        If blnFull_Screen_Mode And intWindow_User_Backup_Width <> 800 Then
            Try
                blnResolutioner_Called = True
                ' The last Shell argument waits for the tool to exit before going on. The Catch
                ' only sees a failure to start it; full screen mode is then turned off and saved,
                ' and the window is centered as in windowed mode.
                Shell(strInstall_DIR & "change_res.exe 800 600", AppWinStyle.MinimizedFocus, True)
            Catch
                Form_Operator.Message_Prompt("Error changing screen resolution.  Automatically disabling Full Screen mode.", False, 1, False, True)
                blnFull_Screen_Mode = False
                Write_Configurations()

                intWindow_Parent_Top = CType((intWindow_User_Backup_Height - 600) / 2, Int16)
                intWindow_Parent_Left = CType((intWindow_User_Backup_Width - 800) / 2, Int16)
            End Try
        Else
            intWindow_Parent_Top = CType((intWindow_User_Backup_Height - 600) / 2, Int16)
            intWindow_Parent_Left = CType((intWindow_User_Backup_Width - 800) / 2, Int16)
        End If


        'Set child windows to inside of the parent window.
        intWindow_Child_Top = intWindow_Parent_Top + 16
        ' Child windows sit 16 pixels in from the parent's top-left corner on both axes.
        intWindow_Child_Left = intWindow_Parent_Left + 16

        Me.BackgroundImage = Load_Image(strGraphics_DIR, "VirtuWeb.jpg", 0)

        'Initalize Resolution
        Me.Show()

        ' Starts the three-frame logo sequence; see Load_Peripherals_Tick.
        Load_Peripherals.Enabled = True

    End Sub

#End Region


#Region " Loader Form Events "

    ''' <summary>
    ''' The flag makes only the first Load event act. That first time the form is hidden and
    ''' collapsed and start-up is handed to Form_Operator.Launch_Loader; later loads of the form do
    ''' nothing here.
    ''' </summary>
    Private Sub loader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If blnSubmain_Loader_Launch Then Return

        blnSubmain_Loader_Launch = True

        Me.Hide()
        Me.Height = 0
        Me.Width = 0

        Form_Operator.Launch_Loader()
    End Sub

    ''' <summary>
    ''' Closing the loader restores the screen size and ends the whole process; End skips any
    ''' further form events.
    ''' </summary>
    Private Sub loader_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Reset_Screen_Size()
        End
    End Sub

#End Region


#Region " Video Events "

    ''' <summary>
    ''' Moving the mouse over the form cuts the intro video short with the same steps as the
    ''' countdown ending in Video_Runtime_Tick. It does nothing while the countdown timer is off, or
    ''' while the remaining count is 28 or more or 3 or less. Since the count starts at 30, only
    ''' values 4 to 27 let a move through, so a stray move just after the start or just before the
    ''' end does not skip.
    ''' </summary>
    Private Sub loader_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        If Video_Runtime.Enabled = False Then Return
        If intVideo_Playtime_Remaining >= 28 Or intVideo_Playtime_Remaining <= 3 Then Return

        blnVideo_Playing = False
        Video_Runtime.Enabled = False
        Display_Loading_Page()
        Begin_Loading.Enabled = True

    End Sub

    ''' <summary>
    ''' Same rule as loader_MouseMove, for the pointer entering the form.
    ''' </summary>
    Private Sub loader_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter

        If Video_Runtime.Enabled = False Then Return
        If intVideo_Playtime_Remaining >= 28 Or intVideo_Playtime_Remaining <= 3 Then Return

        blnVideo_Playing = False
        Video_Runtime.Enabled = False
        Display_Loading_Page()
        Begin_Loading.Enabled = True

    End Sub

#End Region


#Region " Timer Events "

    ''' <summary>
    ''' Runs twice per load, split by blnGame_Loading. The first tick sets the flag, sets a one
    ''' second interval, stops the timer and runs Load_Game. Load_Game restarts the timer at its
    ''' end, so the second tick opens the splash screen and collapses and hides this form.
    ''' </summary>
    Private Sub Begin_Loading_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Begin_Loading.Tick

        If blnGame_Loading Then

            ' Stopping the timer first keeps a later tick from opening the splash screen a second
            ' time.
            Begin_Loading.Enabled = False
            Splash_First_Launch()

            'Free Memory
            Me.Width = 0
            Me.Height = 0
            Me.Left = 0
            Me.Top = 0

            Me.Hide()

        Else

            blnGame_Loading = True
            ' The one second interval only matters for the second tick, after Load_Game restarts
            ' the timer.
            Begin_Loading.Interval = 1000
            ' The timer is stopped before Load_Game because that call runs long and pumps messages
            ' through Update_Loading_Slider, which could otherwise deliver another tick in the
            ' middle of loading.
            Begin_Loading.Enabled = False
            Load_Game()

        End If

    End Sub


    ''' <summary>
    ''' Shows one logo overlay frame per tick. The first two ticks each show a frame and wait 110
    ''' ms; the third shows the last frame and holds it for 2750 ms. The fourth tick stops the timer
    ''' and chooses what follows: the intro video when it is installed, set to play on start and its
    ''' codec is found, otherwise the loading page with Begin_Loading started.
    ''' </summary>
    Private Sub Load_Peripherals_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Load_Peripherals.Tick

        If blnLogo_Overlay_Loaded(0) = False Then
            blnLogo_Overlay_Loaded(0) = True
            ' The first frame also makes the overlay visible; later frames only swap the image.
            picLogo_Overlay.Image = Load_Image(strGraphics_DIR, "logo_overlay10.jpg", 0)
            picLogo_Overlay.Visible = True
            Load_Peripherals.Interval = 110 : Return
        End If

        If blnLogo_Overlay_Loaded(1) = False Then
            blnLogo_Overlay_Loaded(1) = True
            picLogo_Overlay.Image = Load_Image(strGraphics_DIR, "logo_overlay20.jpg", 0)
            Load_Peripherals.Interval = 110 : Return
        End If

        If blnLogo_Overlay_Loaded(2) = False Then
            blnLogo_Overlay_Loaded(2) = True
            picLogo_Overlay.Image = Load_Image(strGraphics_DIR, "logo_overlay30.jpg", 0)
            Load_Peripherals.Interval = 2750 : Return
        End If

        Load_Peripherals.Enabled = False

        If blnVideo_Installed And blnVideo_Play_on_Start Then

            If IS_DivX_Installed() Then
                ' Lets pending paint and input messages run before the external player is started.
                Application.DoEvents()

                Try

                    If blnVideo_Playing = False Then
                        ' The player is started without waiting for it. The count of 30 set next
                        ' is counted down by Video_Runtime_Tick, and the blnVideo_Playing check
                        ' keeps a second player from being launched.
                        Shell(strInstall_DIR & "SH Divx Player.exe", AppWinStyle.MinimizedFocus, False)
                        intVideo_Playtime_Remaining = 30
                        Video_Runtime.Enabled = True
                        blnVideo_Playing = True
                    End If

                Catch
                    ' If the player cannot be started, video on start is switched off and saved,
                    ' and loading goes straight to the loading page.
                    Form_Operator.Message_Prompt("Error playing NorlaLor Intro Video.  Automatically disabling Video Play on Start.", False, 1, False, True)
                    blnVideo_Play_on_Start = False
                    Write_Configurations()

                    Display_Loading_Page()
                    Begin_Loading.Enabled = True
                End Try
            Else
                ' With no codec found, the codec check has already told the user. The setting is
                ' switched off and saved so the check is not repeated on the next launch.
                blnVideo_Play_on_Start = False
                Write_Configurations()

                Display_Loading_Page()
                Begin_Loading.Enabled = True
            End If

        Else

            Display_Loading_Page()
            Begin_Loading.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Counts the intro video down once per tick and ends it when the count reaches 1, so from the
    ''' starting value of 30 it runs 29 ticks. Ending it clears the playing flag, stops this timer,
    ''' shows the loading page and starts Begin_Loading.
    ''' </summary>
    Private Sub Video_Runtime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Video_Runtime.Tick

        'Counts down the remaining video playtime
        intVideo_Playtime_Remaining -= CType(1, Int16)
        ' Only the exact value 1 ends the video; at every other count the tick just returns.
        If intVideo_Playtime_Remaining <> CType(1, Int16) Then Return

        blnVideo_Playing = False
        Video_Runtime.Enabled = False
        Display_Loading_Page()
        Begin_Loading.Enabled = True

    End Sub

#End Region


#Region " Registration Form "

    ''' <summary>
    ''' Checks the four typed serial parts locally with Validate_Serial, then against the online
    ''' service. On success it stores an encrypted registration value tied to this computer and
    ''' starts loading. A local failure shows the inline message and puts focus back in the first
    ''' box; an online failure leaves the panel up behind a prompt.
    ''' </summary>
    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        Dim blnOrig_RFE_Status As Boolean, _
            strSerialWord As String, _
            strSerial As String

        strSerial = Part1.Text & Part2.Text & Part3.Text & Part4.Text

        ' RFE's Enabled state is saved so encryption can be switched on only for this step and
        ' then put back.
        blnOrig_RFE_Status = RFE.Enabled
        If Validate_Serial(strSerial) Then

            If Validate_Serial_Online(strSerial) Then

                RFE.Enabled = True

                Do
                    ' The plain text is the computer name made into a 20-character field by
                    ' Inflate, followed by the serial; Validate_Registry reads it back as the
                    ' first 20 characters and the next 20. The loop encrypts again until the
                    ' result holds none of seven listed characters, so it only ends if Encrypt can
                    ' give different output for the same input.
                    strSerialWord = RFE.Encrypt(Inflate.Inflate(strComputer_Name, 20, False, " "c) & strSerial, 10)
                Loop Until HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, """", False) = False And HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, "§", False) = False And HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, "'", False) = False And HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, "{", False) = False And HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, "`", False) = False And HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, "!", False) = False And HAS_Embedded_Value.HAS_Embedded_Value(strSerialWord, "¡", False) = False
                ' The encrypted value goes under the Registration key, which Validate_Registry
                ' reads and Load_Game clears after a failed integrity check.
                Create_Reg_Key("Registration", strSerialWord)
                RFE.Enabled = blnOrig_RFE_Status
                Update_Loading_Slider("Registration Complete" & vbNewLine, 0)

                ' Load_Game is called straight away; its last step starts Begin_Loading for the
                ' splash screen.
                Load_Game() : Return

            Else

                Form_Operator.Message_Prompt("Online verification has failed.  Our servers may be down or this serial number may " & _
                                             "have been deactivated from excessive use.  Contact " & _
                                             "support@game-vendor.example for assistance or retry in a few " & _
                                             "minutes.", False, 3, True, True)

            End If

        Else
            lblMSG.Visible = True
            Part1.Focus()
        End If

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Exit restores the screen size only in full screen mode, then ends the process.
        If blnFull_Screen_Mode Then Reset_Screen_Size()
        End
    End Sub

    Private Sub btnValidate_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnValidate.VisibleChanged
        ' Showing the panel puts the cursor in the first serial box.
        If btnValidate.Visible = True Then Part1.Focus()
    End Sub

    Private Sub Part1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Part1.TextChanged
        ' Each part box moves focus to the next once it holds MaxLength characters, and the fourth
        ' moves it to the validate button, so a serial can be typed straight through.
        If Len(Part1.Text) = Part1.MaxLength Then Part2.Focus()
    End Sub

    Private Sub Part2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Part2.TextChanged
        If Len(Part2.Text) = Part2.MaxLength Then Part3.Focus()
    End Sub

    Private Sub Part3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Part3.TextChanged
        If Len(Part3.Text) = Part3.MaxLength Then Part4.Focus()
    End Sub

    Private Sub Part4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Part4.TextChanged
        If Len(Part4.Text) = Part4.MaxLength Then btnValidate.Focus()
    End Sub

    Private Sub txtSerial_Pasted_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Dashes are removed and the text is split into groups of 6, 4, 5 and 5 characters for the
        ' four boxes. Passing the Text properties ByRef makes Visual Basic copy the new values
        ' back into the boxes after the call.
        Format_Serial(txtSerial_Pasted.Text.Replace("-", ""), Part1.Text, Part2.Text, Part3.Text, Part4.Text)
    End Sub

#End Region


    ''' <summary>
    ''' Runs the full load: integrity check, images, playlist, shared data databases, user
    ''' databases, database patches, backups, window placement and a second integrity check. It ends
    ''' by starting Begin_Loading for its second phase. Every read checked here ends the process
    ''' through an error routine when it fails, so reaching the end means all of those reads
    ''' succeeded.
    ''' </summary>
    Public Sub Load_Game()

        Me.TopMost = False

        'Check CRC Values
        If Not Check_CRC() Then
            Message_Prompt("Authentication Failure, Please Reinstall NorlaLor", False, 1, True, True)
            Reset_Screen_Size()
            End
        End If

        ' Hides the registration panel in case loading was started from it.
        pnlRegister.Visible = False

        'Prep Images
        Update_Loading_Slider("Loading Images..." & vbNewLine, 0)
        Prepare_Images()

        'Get all songs from music directory for playlist use.
        Update_Loading_Slider("Reading Audio Playlist..." & vbNewLine, 0)
        Read_Playlist()

        ' Each data database follows one pattern: log its name widened to 24 characters, read it,
        ' end the process if the read fails, then log idxCurrent to finish the line. The name line
        ' uses the default step of 1 and so advances the bar, while the closing line passes 0.
        Update_Loading_Slider(Inflate.Inflate("Data_People.dat", 24, False, " "c))
        If Not Read_DB.db_Data_People() Then Data_Database_Loading_Error("Data_People.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)
        ' People records are sorted right after reading; of the data databases only these and the
        ' MCFiles records are sorted.
        Sort.db_Data_People()

        Update_Loading_Slider(Inflate.Inflate("Data_Computers.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Computers() Then Data_Database_Loading_Error("Data_Computers.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Servers.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Servers() Then Data_Database_Loading_Error("Data_Servers.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_File_Presets.dat", 24, False, " "c))
        If Not Read_DB.db_Data_File_Presets() Then Data_Database_Loading_Error("Data_File_Presets.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_MCFiles.dat", 24, False, " "c))
        If Not Read_DB.db_Data_MCFiles() Then Data_Database_Loading_Error("Data_MCFiles.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)
        Sort.db_Data_MCFiles()

        Update_Loading_Slider(Inflate.Inflate("Data_Ports.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Ports() Then Data_Database_Loading_Error("Data_Ports.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Missions.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Missions() Then Data_Database_Loading_Error("Data_Missions.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Companies.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Companies() Then Data_Database_Loading_Error("Data_Companies.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Hardware.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Hardware() Then Data_Database_Loading_Error("Data_Hardware.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Buildings.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Buildings() Then Data_Database_Loading_Error("Data_Buildings.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Virus.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Virus() Then Data_Database_Loading_Error("Data_Virus.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Help.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Help() Then Data_Database_Loading_Error("Data_Help.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Dialogs.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Dialogs() Then Data_Database_Loading_Error("Data_Dialogs.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate("Data_Passwords.dat", 24, False, " "c))
        If Not Read_DB.db_Data_Passwords() Then Data_Database_Loading_Error("Data_Passwords.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)


        'First Time Users
        If blnFirstUse Then
            ' On first use, user databases left from earlier installs are removed. Each user found
            ' by stepping through the records with Nav has their own databases deleted, record 0
            ' is then deleted once per record, and blank user data and user PC databases are
            ' written.
            If Read_DB.db_User_Data() Then
                If Nav.db_User_Data("first") Then
                    Do
                        If User_Data(idxUser_Data).strName <> "" Then Delete_Specific_User_Databases(User_Data(idxUser_Data).strName)
                    Loop Until Nav.db_User_Data("next") = False
                End If

                ' Deleting at position 0 once per record empties the list; the loop variable is
                ' the shared idxUser_Data index.
                For idxUser_Data = 0 To CType(intUser_Data_Records - 1, Int16)
                    Delete.db_User_Data(0)
                Next
            End If

            Write_Blank_DB.db_User_Data()
            Write_Blank_DB.db_User_PC()
        End If

        'User Info
        Update_Loading_Slider(Inflate.Inflate("User_Data.dat", 24, False, " "c))
        ' User databases use User_Database_Loading_Error, which offers a restore from backups
        ' before ending, rather than the data database error routine.
        If Not Read_DB.db_User_Data() Then User_Database_Loading_Error("User_Data.dat")
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        Update_Loading_Slider(Inflate.Inflate(strUser_PC_FileName, 24, False, " "c))
        If Not Read_DB.db_User_PC() Then User_Database_Loading_Error(strUser_PC_FileName)
        Update_Loading_Slider(idxCurrent & vbNewLine, 0)

        ' Once the 1.1.5 patch is marked done, the adapter is switched to the first user's name
        ' before the per-user files below are read.
        If intUser_Data_Records > 0 AndAlso User_Data(0).strName <> "" AndAlso Patch_115 Then dbAdapter_SetSpecificUser(User_Data(0).strName)

        ' Per-user databases are read only after first use, so a new player loads just the two
        ' core user files.
        If blnFirstUse = False Then
            Update_Loading_Slider(Inflate.Inflate(strUser_Finance_FileName, 24, False, " "c))
            If Not Read_DB.db_User_Finance() Then User_Database_Loading_Error(strUser_Finance_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_Virus_FileName, 24, False, " "c))
            If Not Read_DB.db_User_Virus() Then User_Database_Loading_Error(strUser_Virus_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_Hardware_FileName, 24, False, " "c))
            If Not Read_DB.db_User_Hardware() Then User_Database_Loading_Error(strUser_Hardware_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_Missions_FileName, 24, False, " "c))
            If Not Read_DB.db_User_Missions() Then User_Database_Loading_Error(strUser_Missions_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_News_FileName, 24, False, " "c))
            If Not Read_DB.db_User_News() Then User_Database_Loading_Error(strUser_News_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_Companies_FileName, 24, False, " "c))
            If Not Read_DB.db_User_Companies() Then User_Database_Loading_Error(strUser_Companies_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_QUE_FileName, 24, False, " "c))
            If Not Read_DB.db_User_QUE() Then User_Database_Loading_Error(strUser_QUE_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)

            Update_Loading_Slider(Inflate.Inflate(strUser_File_Archive_FileName, 24, False, " "c))
            If Not Read_DB.db_User_File_Archive() Then User_Database_Loading_Error(strUser_File_Archive_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)
            ' File archive and server records are sorted only once the 1.1.5 patch flag is set.
            If Patch_115 Then Sort.db_User_File_Archive()

            Update_Loading_Slider(Inflate.Inflate(strUser_Servers_FileName, 24, False, " "c))
            If Not Read_DB.db_User_Servers() Then User_Database_Loading_Error(strUser_Servers_FileName)
            Update_Loading_Slider(idxCurrent & vbNewLine, 0)
            If Patch_115 Then Sort.db_User_Servers()
        End If


        'Update User/Database Files if Any Patches are necessary
        Updates_Databases()


        ' Backups are saved after patching so they hold the patched data; a first-time user has
        ' none to save.
        If blnFirstUse = False Then
            'Save New Backups
            Update_Loading_Slider("Writing Database Backups..." & vbNewLine)
            ' A failed backup only warns, and loading continues.
            If Save_Database_Backups() = False Then Message_Prompt("Database Backups Were Unable to be Saved", False, 1, True, True)
        End If


        'Launch Applicationz
        Update_Loading_Slider("Launching Application..." & vbNewLine, 0)
        'set default form position to center of screen
        If blnResolutioner_Called Then
            ' When Reload_Window switched the resolution, the window is centered against the saved
            ' original size if the screen is still wider than 800; at 800 or narrower it sits at
            ' 0,0.
            If Screen.PrimaryScreen.Bounds.Width > 800 Then
                intWindow_Parent_Top = CType((intWindow_User_Backup_Height - 600) / 2, Int16)
                intWindow_Parent_Left = CType((intWindow_User_Backup_Width - 800) / 2, Int16)
            Else
                intWindow_Parent_Top = 0
                intWindow_Parent_Left = 0
            End If
        End If

        ' Second integrity check on flags set elsewhere. If any of the three is false, the stored
        ' registration is cleared, so Validate_Registry finds no value on the next run, and the
        ' process ends.
        If blnCRC_Valid = False Or blnCRC_Validation_Run = False Or blnCRC_Checker_Confirmed = False Then
            Create_Reg_Key("Registration", "")

            Message_Prompt("Authentication Failure, Please Reinstall NorlaLor", False, 1, True, True)
            End
        End If

        ' Restarts Begin_Loading for its second phase. When Load_Game was called from
        ' Begin_Loading_Tick, blnGame_Loading is already true, so the next tick opens the splash
        ' screen.
        Begin_Loading.Enabled = True
    End Sub


#Region " Loading Graphics "

    ''' <summary>
    ''' Switches the form from the logo to the loading screen. It drops the logo image, sets the
    ''' backdrop on the form and on the overlay, loads the two progress bar images, writes the first
    ''' log line without advancing the count and shows the status area. DoEvents lets the screen
    ''' repaint before loading starts.
    ''' </summary>
    Private Sub Display_Loading_Page()

        'Wipe Resource Pointers to conserve memory
        picLogo_Overlay.Image = GFX.Null
        picLogo_Overlay.Visible = False
        ' The backdrop is loaded twice, so the form and the overlay each get their own Image
        ' object.
        Me.BackgroundImage = Load_Image(strGraphics_DIR, "loading_backdrop.jpg", 0)
        Loading_Overlay.BackgroundImage = Load_Image(strGraphics_DIR, "loading_backdrop.jpg", 0)
        lblLoading.Visible = True : Loading_Overlay.Visible = True
        slider_back.BackgroundImage = Load_Image(strGraphics_DIR, "loading_loadbar0.jpg", 0)
        slider_top.BackgroundImage = Load_Image(strGraphics_DIR, "loading_loadbar1.jpg", 0)

        Update_Loading_Slider("Loading Application..." & vbNewLine, 0)
        Status_Container.Visible = True
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Fills the shared GFX image slots used by the other screens. A file that fails to load leaves
    ''' its slot as Nothing and is listed by Load_Image. After all loads, one prompt shows the whole
    ''' numbered list and the list text is cleared. Several arrays here are filled from index 1,
    ''' leaving index 0 unset.
    ''' </summary>
    Private Sub Prepare_Images()

        'load images to pointers for apps
        GFX.btnSplash_Boot_Up(0) = Load_Image(strGraphics_DIR, "Splash\btnBoot_Up0.jpg")
        GFX.btnSplash_Boot_Up(1) = Load_Image(strGraphics_DIR, "Splash\btnBoot_Up1.jpg")

        GFX.btnSplash_New_User(0) = Load_Image(strGraphics_DIR, "Splash\btnNew_User0.jpg")
        GFX.btnSplash_New_User(1) = Load_Image(strGraphics_DIR, "Splash\btnNew_User1.jpg")

        GFX.btnSplash_Delete_User(0) = Load_Image(strGraphics_DIR, "Splash\btnDelete_User0.jpg")
        GFX.btnSplash_Delete_User(1) = Load_Image(strGraphics_DIR, "Splash\btnDelete_User1.jpg")

        GFX.btnSplash_Update(0) = Load_Image(strGraphics_DIR, "Splash\btnUpdate0.jpg")
        GFX.btnSplash_Update(1) = Load_Image(strGraphics_DIR, "Splash\btnUpdate1.jpg")

        GFX.Backdrop_Splash_Screen = Load_Image(strGraphics_DIR, "Splash\Splash_Screen.jpg")

        GFX.Backdrop_Credits = Load_Image(strGraphics_DIR, "credits.gif")
        GFX.Backdrop_CyneBex_Logo = Load_Image(strGraphics_DIR, "CyneBex_Logo.jpg")

        GFX.Icon_Player_Back(0) = Load_Image(strGraphics_DIR, "Media_Player_Back0.jpg")
        GFX.Icon_Player_Back(1) = Load_Image(strGraphics_DIR, "Media_Player_Back1.jpg")
        GFX.Icon_Player_Next(0) = Load_Image(strGraphics_DIR, "Media_Player_Next0.jpg")
        GFX.Icon_Player_Next(1) = Load_Image(strGraphics_DIR, "Media_Player_Next1.jpg")
        GFX.Icon_Player_Stop(0) = Load_Image(strGraphics_DIR, "Media_Player_Stop0.jpg")
        GFX.Icon_Player_Stop(1) = Load_Image(strGraphics_DIR, "Media_Player_Stop1.jpg")
        GFX.Icon_Player_Play(0) = Load_Image(strGraphics_DIR, "Media_Player_Play0.jpg")
        GFX.Icon_Player_Play(1) = Load_Image(strGraphics_DIR, "Media_Player_Play1.jpg")

        GFX.Backdrop_PCQ_Monitor = Load_Image(strGraphics_DIR, "PCQ_Monitor.gif")
        GFX.PCQ_Scanning_Bar(0) = Load_Image(strGraphics_DIR, "PCQ_Slider0.gif")
        GFX.PCQ_Scanning_Bar(1) = Load_Image(strGraphics_DIR, "PCQ_Slider1.gif")
        GFX.Backdrop_PCQ(1) = Load_Image(strGraphics_DIR, "PCQ_Background1.jpg")
        GFX.Backdrop_PCQ(2) = Load_Image(strGraphics_DIR, "PCQ_Background2.jpg")
        GFX.Backdrop_PCQ(3) = Load_Image(strGraphics_DIR, "PCQ_Background3.jpg")

        GFX.Icon_Virus = Load_Image(strGraphics_DIR, "PCQ_Virus.jpg")
        GFX.Icon_Trojan = Load_Image(strGraphics_DIR, "PCQ_Trojan.jpg")
        GFX.Icon_Worm = Load_Image(strGraphics_DIR, "PCQ_Worm.jpg")

        GFX.Dither = Load_Image(strGraphics_DIR, "Dither.bmp")

        GFX.Backdrop_Logged_Out = Load_Image(strGraphics_DIR, "Logged_Out.jpg")

        GFX.btnTech_Express(0) = Load_Image(strGraphics_DIR, "smTech_Express_Day.jpg")
        GFX.btnDowntown(0) = Load_Image(strGraphics_DIR, "smDowntown_Day.jpg")
        GFX.btnUnderground(0) = Load_Image(strGraphics_DIR, "smUnderground_Day.jpg")
        GFX.btnTech_Express(1) = Load_Image(strGraphics_DIR, "smTech_Express_Night.jpg")
        GFX.btnDowntown(1) = Load_Image(strGraphics_DIR, "smDowntown_Night.jpg")
        GFX.btnUnderground(1) = Load_Image(strGraphics_DIR, "smUnderground_Night.jpg")

        GFX.Backdrop_Travel = Load_Image(strGraphics_DIR, "america.jpg")
        GFX.Backdrop_Airplane = Load_Image(strGraphics_DIR, "airplane.jpg")
        GFX.btnTravel_Boston(0) = Load_Image(strGraphics_DIR, "dot_boston0.jpg")
        GFX.btnTravel_Boston(1) = Load_Image(strGraphics_DIR, "dot_boston1.jpg")
        GFX.btnTravel_LA(0) = Load_Image(strGraphics_DIR, "dot_la0.jpg")
        GFX.btnTravel_LA(1) = Load_Image(strGraphics_DIR, "dot_la1.jpg")
        GFX.btnTravel_Chicago(0) = Load_Image(strGraphics_DIR, "dot_chicago0.jpg")
        GFX.btnTravel_Chicago(1) = Load_Image(strGraphics_DIR, "dot_chicago1.jpg")
        GFX.btnTravel_Phoenix(0) = Load_Image(strGraphics_DIR, "dot_Phoenix0.jpg")
        GFX.btnTravel_Phoenix(1) = Load_Image(strGraphics_DIR, "dot_Phoenix1.jpg")
        GFX.btnTravel_New_York(0) = Load_Image(strGraphics_DIR, "dot_newyork0.jpg")
        GFX.btnTravel_New_York(1) = Load_Image(strGraphics_DIR, "dot_newyork1.jpg")
        GFX.btnTravel_San_Diego(0) = Load_Image(strGraphics_DIR, "dot_san_diego0.jpg")
        GFX.btnTravel_San_Diego(1) = Load_Image(strGraphics_DIR, "dot_san_diego1.jpg")
        GFX.btnTravel_Phili(0) = Load_Image(strGraphics_DIR, "dot_phili0.jpg")
        GFX.btnTravel_Phili(1) = Load_Image(strGraphics_DIR, "dot_phili1.jpg")
        GFX.btnTravel_Houston(0) = Load_Image(strGraphics_DIR, "dot_Houston0.jpg")
        GFX.btnTravel_Houston(1) = Load_Image(strGraphics_DIR, "dot_Houston1.jpg")

        GFX.Photo_Computers(1) = Load_Image(strGraphics_DIR, "Computer1.jpg")
        GFX.Photo_Computers(2) = Load_Image(strGraphics_DIR, "Computer2.jpg")
        GFX.Photo_Computers(3) = Load_Image(strGraphics_DIR, "Computer3.jpg")
        GFX.Photo_Computers(4) = Load_Image(strGraphics_DIR, "Computer4.jpg")
        GFX.Photo_Computers(5) = Load_Image(strGraphics_DIR, "Computer5.jpg")

        GFX.Photo_Hardware(1) = Load_Image(strGraphics_DIR, "wep_1.jpg")
        GFX.Photo_Hardware(2) = Load_Image(strGraphics_DIR, "wep_2.jpg")
        GFX.Photo_Hardware(3) = Load_Image(strGraphics_DIR, "wep_3.jpg")
        GFX.Photo_Hardware(4) = Load_Image(strGraphics_DIR, "wep_4.jpg")
        GFX.Photo_Hardware(5) = Load_Image(strGraphics_DIR, "wep_5.jpg")
        GFX.Photo_Hardware(6) = Load_Image(strGraphics_DIR, "wep_6.jpg")
        GFX.Photo_Hardware(7) = Load_Image(strGraphics_DIR, "phreakbox_hub.jpg")
        GFX.Photo_Hardware(8) = Load_Image(strGraphics_DIR, "hub_card.jpg")

        GFX.Photo_Accept_Mission = Load_Image(strGraphics_DIR, "btnmission.jpg")
        GFX.Photo_Wallet = Load_Image(strGraphics_DIR, "btnWallet.jpg")
        GFX.Photo_Leave = Load_Image(strGraphics_DIR, "btnLeave.jpg")
        GFX.Photo_Backpack = Load_Image(strGraphics_DIR, "btnBackpack.jpg")

        GFX.Icon_Camera(0) = Load_Image(strGraphics_DIR, "Icon_Camera0.jpg")
        GFX.Icon_Camera(1) = Load_Image(strGraphics_DIR, "Icon_Camera1.jpg")
        GFX.Icon_Fire(0) = Load_Image(strGraphics_DIR, "Icon_Fire0.jpg")
        GFX.Icon_Fire(1) = Load_Image(strGraphics_DIR, "Icon_Fire1.jpg")
        GFX.Icon_Radio(0) = Load_Image(strGraphics_DIR, "Icon_Radio0.jpg")
        GFX.Icon_Radio(1) = Load_Image(strGraphics_DIR, "Icon_Radio1.jpg")
        GFX.Icon_Elevator(0) = Load_Image(strGraphics_DIR, "Icon_Elevator0.jpg")
        GFX.Icon_Elevator(1) = Load_Image(strGraphics_DIR, "Icon_Elevator1.jpg")
        GFX.Icon_Security_Lock(0) = Load_Image(strGraphics_DIR, "Icon_Security_Lock0.jpg")
        GFX.Icon_Security_Lock(1) = Load_Image(strGraphics_DIR, "Icon_Security_Lock1.jpg")
        GFX.Icon_Traffic_Light(0) = Load_Image(strGraphics_DIR, "Icon_Traffic_Light0.jpg")
        GFX.Icon_Traffic_Light(1) = Load_Image(strGraphics_DIR, "Icon_Traffic_Light1.jpg")
        GFX.Icon_Phone(0) = Load_Image(strGraphics_DIR, "Icon_Phone0.jpg")
        GFX.Icon_Phone(1) = Load_Image(strGraphics_DIR, "Icon_Phone1.jpg")
        GFX.Icon_Power(0) = Load_Image(strGraphics_DIR, "Icon_Power0.jpg")
        GFX.Icon_Power(1) = Load_Image(strGraphics_DIR, "Icon_Power1.jpg")

        GFX.Photo_Swat_Team = Load_Image(strGraphics_DIR, "Image_Swat_Team.jpg")
        GFX.Backdrop_Downtown = Load_Image(strGraphics_DIR, "downtown0.jpg")

        ' People photos are the numbered files 01 to 24 from the people folder, stored at indexes
        ' 1 to 24.
        GFX.Photo_People(1) = Load_Image(strPeople_DIR, "01.jpg")
        GFX.Photo_People(2) = Load_Image(strPeople_DIR, "02.jpg")
        GFX.Photo_People(3) = Load_Image(strPeople_DIR, "03.jpg")
        GFX.Photo_People(4) = Load_Image(strPeople_DIR, "04.jpg")
        GFX.Photo_People(5) = Load_Image(strPeople_DIR, "05.jpg")
        GFX.Photo_People(6) = Load_Image(strPeople_DIR, "06.jpg")
        GFX.Photo_People(7) = Load_Image(strPeople_DIR, "07.jpg")
        GFX.Photo_People(8) = Load_Image(strPeople_DIR, "08.jpg")
        GFX.Photo_People(9) = Load_Image(strPeople_DIR, "09.jpg")
        GFX.Photo_People(10) = Load_Image(strPeople_DIR, "10.jpg")
        GFX.Photo_People(11) = Load_Image(strPeople_DIR, "11.jpg")
        GFX.Photo_People(12) = Load_Image(strPeople_DIR, "12.jpg")
        GFX.Photo_People(13) = Load_Image(strPeople_DIR, "13.jpg")
        GFX.Photo_People(14) = Load_Image(strPeople_DIR, "14.jpg")
        GFX.Photo_People(15) = Load_Image(strPeople_DIR, "15.jpg")
        GFX.Photo_People(16) = Load_Image(strPeople_DIR, "16.jpg")
        GFX.Photo_People(17) = Load_Image(strPeople_DIR, "17.jpg")
        GFX.Photo_People(18) = Load_Image(strPeople_DIR, "18.jpg")
        GFX.Photo_People(19) = Load_Image(strPeople_DIR, "19.jpg")
        GFX.Photo_People(20) = Load_Image(strPeople_DIR, "20.jpg")
        GFX.Photo_People(21) = Load_Image(strPeople_DIR, "21.jpg")
        GFX.Photo_People(22) = Load_Image(strPeople_DIR, "22.jpg")
        GFX.Photo_People(23) = Load_Image(strPeople_DIR, "23.jpg")
        GFX.Photo_People(24) = Load_Image(strPeople_DIR, "24.jpg")

        GFX.Photo_Vince = Load_Image(strPeople_DIR, "Vince.jpg")
        GFX.Photo_Mini_Vince = Load_Image(strPeople_DIR, "Mini_Vince.jpg")
        GFX.Photo_Super_Mini_Vince = Load_Image(strPeople_DIR, "SMini_Vince.jpg")

        ' intLoading_Errors is passed along with the message; it started at 1, so after two
        ' failures it is 3.
        If blnImage_Load_Error Then
            Message_Prompt("Error Loading Some Graphic Files." & vbNewLine & strImage_Loading_Error_Message, False, intLoading_Errors, True, False)
            strImage_Loading_Error_Message = ""
        End If

    End Sub

    ''' <summary>
    ''' Loads an image from a directory and file name joined with no separator, so strDirectory must
    ''' end with a path separator. The file is read fully into memory and the image is built from
    ''' that stream, so the file is not left open. On any error it adds a numbered line to the error
    ''' list, counts the failure, sets the error flag and returns Nothing.
    ''' </summary>
    Private Function Load_Image(ByVal strDirectory As String, ByVal strFileName As String, Optional ByVal intStep As Int32 = 1) As System.Drawing.Image

        Try
            Return Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(strDirectory & strFileName)))
        Catch
            If intLoading_Errors < 10 Then
                ' Numbers below 10 get a leading zero so the list lines up: the first failure
                ' reads 01, the tenth reads 10.
                strImage_Loading_Error_Message &= "0" & intLoading_Errors & " : " & vbTab & strDirectory & strFileName & vbNewLine
            Else
                strImage_Loading_Error_Message &= intLoading_Errors & " : " & vbTab & strDirectory & strFileName & vbNewLine
            End If
            intLoading_Errors += 1

            blnImage_Load_Error = True
        End Try

    End Function

#End Region


#Region " Package Application Controls "

    Public Sub Update_Loading_Slider(ByVal IncomingString As String, Optional ByVal intStep As Int32 = 1)
        ' The bar width comes from the count before this call's step is added, so each step shows
        ' on the next call. With 13 of 26 steps done and a 400-pixel track, the top bar becomes
        ' 200 pixels wide.
        slider_top.Width = CType((idxLoading_Procedure / intTotal_Loading_Procedures) * slider_back.Width, Int32)
        lblLoading.Text &= IncomingString
        ' Most callers pass 0 to log without advancing. DoEvents then repaints so the log and bar
        ' update during the long synchronous load.
        idxLoading_Procedure += CType(intStep, Int16)
        Application.DoEvents()
    End Sub

#End Region


#Region " Recurring Load Functions "

    ''' <summary>
    ''' Applies one-time database patches in order: the 1.1.8 migration, then 1.0.9, 1.1.4 and
    ''' 1.1.5. Each is skipped by jumping to its label when its Patch flag is set. On completion
    ''' each writes a registry marker and sets its flag. The 1.1.8 migration, and the 1.1.5 patch
    ''' when user records exist, both finish by calling Restart_Game.
    ''' </summary>
    Private Sub Updates_Databases()
        Dim strInstalled_DB_DIR As String, _
            strDefault_DB_DIR As String, _
            strPath As String, _
            blnSuccess As Boolean, _
            objException As Exception, _
            idx As Int16, _
            idxUser_Data_Saved As Int16, _
            strUser_Data_Name As String

        '-----<Migrate to New DB Storage>--- Ran First of All the Patches
        'Move All Databases to new file location.  We will first test to
        'know if the database folder does or doesn't not already exist.
        'It shouldn't already if the loader.exe is a new install or upgraded
        'for pre v1.1.7 installs for all prior versions.  It should however
        'already exist if we are running 1.1.8 or later.
        If Patch_118 = True Then GoTo end_step_00

        Update_Loading_Slider("Applying Database 1.1.8 Migration" & vbNewLine, 0)

        'Make Backup of Installed Databases
        strDefault_DB_DIR = strDatabase_DIR.Trim("\")
        ' Databases are copied under My Documents\My Games, into a Database subfolder of the
        ' game's folder; backslashes were trimmed from the ends of the source path above for the
        ' copy.
        strInstalled_DB_DIR = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\My Games\NorlaLor"
        strPath = strInstalled_DB_DIR & "\Database"

        blnSuccess = False
        Try
            ' Copying happens only when the game's folder does not exist yet. If it exists, the
            ' data is taken as already migrated and the three earlier patch markers are written to
            ' the registry as done.
            If Not IO.Directory.Exists(strInstalled_DB_DIR) Then
                IO.Directory.CreateDirectory(strInstalled_DB_DIR)
                My.Computer.FileSystem.CopyDirectory(strDefault_DB_DIR, strPath)
            Else
                Update_Loading_Slider("Migration Unnecessary" & vbNewLine, 0)
                Create_Reg_Key("1.0.9 DB Patched", "1")
                Create_Reg_Key("1.1.4 DB Patched", "1")
                Create_Reg_Key("1.1.5 DB Patched", "1")
            End If
            blnSuccess = True
        Catch objException
            blnSuccess = False
        End Try

        ' Success also resets the full screen setting to 0 and restarts the game; failure ends the
        ' process.
        If blnSuccess Then
            Create_Reg_Key("1.1.8 DB Patched", "1")
            Create_Reg_Key("Full Screen", "0")
            Patch_118 = True
            Message_Prompt("NorlaLor 1.1.8 Database Migration Successfull, NorlaLor must now be restarted.", False, 1, True, True)
            Restart_Game()
        Else
            Message_Prompt("NorlaLor 1.1.8 Database Migration Failed...  Try a fresh install.  Shutting Down...", False, 1, True, True)
            End
        End If

end_step_00:

        '-----<Database Version Validation & Patching for Core User Files>-------
        'Validate/Apply v1.0.9 Patch if needed
        If Patch_109 = True Then GoTo end_step_01

        Update_Loading_Slider("Applying Database 1.0.9 Patch" & vbNewLine, 0)
        ' The 1.0.9 patch replaces the email texts of two missions found by title. It patches the
        ' shared mission data and, for a returning user, that user's copy, writing each table back
        ' after its edits.
        If Search.db_Data_Missions("The Real Deal", False, True) Then Data_Missions(idxData_Missions).strEMail_Failure = "You are very disappointing %USER.  I know you have the potential to be among the elite, but I am not sure we can afford anymore failures from you.  I don’t think we’ll be hearing from each other again.[FORCED_TO_PRISON]"

        If Search.db_Data_Missions("Prove Your Worth 1", False, True) Then
            Data_Missions(idxData_Missions).strEMail_Successfull = "Good.  Now let's try something a little bit harder."
            Data_Missions(idxData_Missions).strEMail_Failure = "It seems you are utterly worthless.\n" & _
                "I thought Demetrius only worked with the best; however, you clearly " & _
                "cannot handle even the simplest of covert operations.  I am still questioning " & _
                "whether or not you are worth a second chance...[GENERATE PYW2]"
        End If

        Write_DB.db_Data_Missions()

        If blnFirstUse = False Then

            If Search.db_User_Missions("The Real Deal", False, True, True) Then User_Missions(idxUser_Missions).strEMail_Failure = "You are very disappointing %USER.  I know you have the potential to be among the elite, but I am not sure we can afford anymore failures from you.  I don’t think we’ll be hearing from each other again.[FORCED_TO_PRISON]"

            If Search.db_User_Missions("Prove Your Worth 1", False, True, True) Then
                User_Missions(idxUser_Missions).strEMail_Successfull = "Good.  Now let's try something a little bit harder."
                User_Missions(idxUser_Missions).strEMail_Failure = "It seems you are utterly worthless.\n" & _
                    "I thought Demetrius only worked with the best; however, you clearly " & _
                    "cannot handle even the simplest of covert operations.  I am still questioning " & _
                    "whether or not you are worth a second chance...[GENERATE PYW2]"
            End If

            Write_DB.db_User_Missions()

        End If

        Create_Reg_Key("1.0.9 DB Patched", "1") : Patch_109 = True

end_step_01:

        'Validate/Apply v1.1.4 Patch if needed - Fixing Dependancy Bug
        If Patch_114 = True Then GoTo end_step_02

        ' The 1.1.4 patch rewrites the briefings of two missions in the shared data and, for a
        ' returning user, in the user's copy. It then points each active user's skin at the
        ' default skin file.
        Update_Loading_Slider("Applying Database 1.1.4 Patch" & vbNewLine, 0)

        'Fix Data Missions
        If Search.db_Data_Missions("Assignment #1", False, True) Then Data_Missions(idxData_Missions).strBriefing = "Well lets see how good you really are.  I have setup a series of tests so you can " & _
            "prove your skill. There are also some test servers which will increase in hacking " & _
            "difficulty level.  If you can handle this I will give you a real job that I have " & _
            "been needing done for quite some time.  Don't screw this up!  I don't associate myself " & _
            "with failures.\n" & _
            "______________________________\n" & _
            "\       Assignment #1        /\n" & _
            "//==========================\\\n-\n" & _
            "Deadline: %FTD\n" & _
            "Payment: $150\n" & _
            "Target Server IP:30.12.80.215\n" & _
            "Download the practice.doc from the documents directory on the target server.  When you're " & _
            "done make sure you send the file to my e-mail inbox.  Just hit reply and attach the " & _
            "file.  End of Briefing...[EMAIL-DEMETRIUS][REL=MISC]"

        If Search.db_Data_Missions("Prove Your Worth 1", False, True) Then Data_Missions(idxData_Missions).strBriefing = "Well I hope you are enjoying your new found freedom %USER.\n" & _
            "There are few who would cross Demetrius's path and that is why after I heard of your " & _
            "imprisonment, I knew that your vengeance would make you the perfect accomplice. " & _
            "I had an individual on the inside fix your prison records so you would have an early " & _
            "release. Incase your wondering who I am, don t.  Only understand that I have something " & _
            "you want, that being information on Demetrius; however, you're going to have to work " & _
            "for it.  I have already prepared your first assignment.\n" & _
            "-\n" & _
            "The corporation I represent, which will remain anonymous, requires that you steal the alpha " & _
            "code from our rival %RIVAL. Our moles have reported that they have been doing extensive " & _
            "work on it recently so it should not be hard to find.  Make sure you remove any encryption " & _
            "as the file is of no use to us otherwise.\n" & _
            "You have 2 days to complete this mission.  Remember, you will have to infiltrate buildings " & _
            "now to obtain connections to the internet.\n" & _
            "-\n" & _
            "By %FTD I better have that code or your new-found freedom will be revoked.[EMAIL-NACE][REL=MISC]"

        Write_DB.db_Data_Missions()

        If blnFirstUse = False Then
            If Search.db_User_Missions("Assignment #1", False, True, True) Then User_Missions(idxUser_Missions).strBriefing = "Well lets see how good you really are.  I have setup a series of tests so you can " & _
                "prove your skill. There are also some test servers which will increase in hacking " & _
                "difficulty level.  If you can handle this I will give you a real job that I have " & _
                "been needing done for quite some time.  Don't screw this up!  I don't associate myself " & _
                "with failures.\n" & _
                "______________________________\n" & _
                "\       Assignment #1        /\n" & _
                "//==========================\\\n-\n" & _
                "Deadline: %FTD\n" & _
                "Payment: $150\n" & _
                "Target Server IP:30.12.80.215\n" & _
                "Download the practice.doc from the documents directory on the target server.  When you're " & _
                "done make sure you send the file to my e-mail inbox.  Just hit reply and attach the " & _
                "file.  End of Briefing...[EMAIL-DEMETRIUS][REL=MISC]"

            If Search.db_User_Missions("Prove Your Worth 1", False, True, True) Then User_Missions(idxUser_Missions).strBriefing = "Well I hope you are enjoying your new found freedom %USER.\n" & _
                "There are few who would cross Demetrius's path and that is why after I heard of your " & _
                "imprisonment, I knew that your vengeance would make you the perfect accomplice. " & _
                "I had an individual on the inside fix your prison records so you would have an early " & _
                "release. Incase your wondering who I am, don t.  Only understand that I have something " & _
                "you want, that being information on Demetrius; however, you re going to have to work " & _
                "for it.  I have already prepared your first assignment.\n" & _
                "-\n" & _
                "The corporation I represent, which will remain anonymous, requires that you steal the alpha " & _
                "code from our rival %RIVAL. Our moles have reported that they have been doing extensive " & _
                "work on it recently so it should not be hard to find.  Make sure you remove any encryption " & _
                "as the file is of no use to us otherwise.\n" & _
                "You have 2 days to complete this mission.  Remember, you will have to infiltrate buildings " & _
                "now to obtain connections to the internet.\n" & _
                "-\n" & _
                "By %FTD I better have that code or your new-found freedom will be revoked.[EMAIL-NACE][REL=MISC]"

            Write_DB.db_User_Missions()
        End If


        'Reset the skin path of active users
        For idx = 0 To CType(intUser_Data_Records - 1, Int16)
            ' The skin path is only changed in memory here. The 1.1.5 step below writes user data,
            ' so the change is saved when that step runs.
            If User_Data(idx).blnActive_Record = True Then
                User_Data(idx).strSkin_Path = strSkins_DIR & "Cool Aqua\skin_data.shx"
            End If
        Next

        Create_Reg_Key("1.1.4 DB Patched", "1") : Patch_114 = True
end_step_02:

        'Validate/Apply v1.1.5 Patch if needed - Multi User Bug
        If Patch_115 = True Then GoTo end_step_03

        ' The 1.1.5 patch separates records by owner. For each user it switches the adapter to
        ' that user, marks each record in the nine per-user tables active only when its owner
        ' matches the user's name, and writes the tables.
        Update_Loading_Slider("Applying Database 1.1.5 Patch" & vbNewLine, 0)

        Write_DB.db_User_Data()
        ' The loop runs over the actual record count. idxUser_Data is a shared index, so it is
        ' saved here and restored after the calls below, keeping the For loop on the same record
        ' even if those calls move it.
        For idxUser_Data = 0 To CType(intUser_Data_Actual_Records - 1, Int16)
            idxUser_Data_Saved = idxUser_Data
            strUser_Data_Name = User_Data(idxUser_Data).strName

            ' Users whose adapter switch fails are left unchanged.
            If dbAdapter_SetSpecificUser(strUser_Data_Name) = True Then
                Update_Loading_Slider("Reorganizing " & strUser_Data_Name & "'s Profile" & vbNewLine, 0)

                'Fix all db_User_xxxx.dat files based on their user name.
                For idxUser_Finance = 0 To CType(intUser_Finance_Actual_Records - 1, Int16)
                    If User_Finance(idxUser_Finance).strOwner = strUser_Data_Name Then
                        User_Finance(idxUser_Finance).blnActive_Record = True
                    Else
                        User_Finance(idxUser_Finance).blnActive_Record = False
                    End If
                Next
                For idxUser_Virus = 0 To CType(intUser_Virus_Actual_Records - 1, Int16)
                    If User_Virus(idxUser_Virus).strOwner = strUser_Data_Name Then
                        User_Virus(idxUser_Virus).blnActive_Record = True
                    Else
                        User_Virus(idxUser_Virus).blnActive_Record = False
                    End If
                Next
                For idxUser_Hardware = 0 To CType(intUser_Hardware_Actual_Records - 1, Int16)
                    If User_Hardware(idxUser_Hardware).strOwner = strUser_Data_Name Then
                        User_Hardware(idxUser_Hardware).blnActive_Record = True
                    Else
                        User_Hardware(idxUser_Hardware).blnActive_Record = False
                    End If
                Next
                For idxUser_Companies = 0 To CType(intUser_Companies_Actual_Records - 1, Int16)
                    If User_Companies(idxUser_Companies).strOwner = strUser_Data_Name Then
                        User_Companies(idxUser_Companies).blnActive_Record = True
                    Else
                        User_Companies(idxUser_Companies).blnActive_Record = False
                    End If
                Next
                For idxUser_Missions = 0 To CType(intUser_Missions_Actual_Records - 1, Int16)
                    If User_Missions(idxUser_Missions).strOwner = strUser_Data_Name Then
                        User_Missions(idxUser_Missions).blnActive_Record = True
                    Else
                        User_Missions(idxUser_Missions).blnActive_Record = False
                    End If
                Next
                For idxUser_News = 0 To CType(intUser_News_Actual_Records - 1, Int16)
                    If User_News(idxUser_News).strOwner = strUser_Data_Name Then
                        User_News(idxUser_News).blnActive_Record = True
                    Else
                        User_News(idxUser_News).blnActive_Record = False
                    End If
                Next
                For idxUser_QUE = 0 To CType(intUser_QUE_Actual_Records - 1, Int16)
                    If User_QUE(idxUser_QUE).strOwner = strUser_Data_Name Then
                        User_QUE(idxUser_QUE).blnActive_Record = True
                    Else
                        User_QUE(idxUser_QUE).blnActive_Record = False
                    End If
                Next
                For idxUser_File_Archive = 0 To CType(intUser_File_Archive_Actual_Records - 1, Int16)
                    If User_File_Archive(idxUser_File_Archive).strOwner = strUser_Data_Name Then
                        User_File_Archive(idxUser_File_Archive).blnActive_Record = True
                    Else
                        User_File_Archive(idxUser_File_Archive).blnActive_Record = False
                    End If
                Next
                For idxUser_Servers = 0 To CType(intUser_Servers_Actual_Records - 1, Int16)
                    If User_Servers(idxUser_Servers).strOwner = strUser_Data_Name Then
                        User_Servers(idxUser_Servers).blnActive_Record = True
                    Else
                        User_Servers(idxUser_Servers).blnActive_Record = False
                    End If
                Next

                Write_DB.db_User_Finance()
                Write_DB.db_User_Virus()
                Write_DB.db_User_Hardware()
                Write_DB.db_User_Companies()
                Write_DB.db_User_Missions()
                Write_DB.db_User_News()
                Write_DB.db_User_QUE()
                Write_DB.db_User_File_Archive()
                Write_DB.db_User_Servers()

                idxUser_Data = idxUser_Data_Saved
            End If
        Next
        ' Afterwards the databases under the name User are deleted and the adapter returns to the
        ' first user.
        If Nav.db_User_Data("first") Then
            Delete_Specific_User_Databases("User")
            dbAdapter_SetSpecificUser(User_Data(0).strName)
        End If

        Create_Reg_Key("1.1.5 DB Patched", "1") : Patch_115 = True

        ' A restart is only requested when at least one user record exists.
        If intUser_Data_Records > 0 Then
            Message_Prompt("NorlaLor 1.1.5 Database Patch Successfull, NorlaLor must now be restarted.", False, 1, True, True)
            Restart_Game()
        End If

end_step_03:

    End Sub

    ''' <summary>
    ''' Reads the stored registration value, decrypts it and checks both halves. The first 20
    ''' characters, trimmed, must equal this computer's name, and characters 21 to 40 must pass
    ''' Validate_Serial. A missing value returns False silently; a name mismatch or a bad serial
    ''' prompts the user to register again and returns False.
    ''' </summary>
    Private Function Validate_Registry() As Boolean
        Dim blnOrig_RFE_Status As Boolean, _
            strSerialWord As String, _
            strUser As String, _
            strSerial As String

        blnOrig_RFE_Status = RFE.Enabled
        strSerialWord = Return_Reg_Key("Registration")
        If strSerialWord <> "" Then
            RFE.Enabled = True
            strSerialWord = RFE.Decrypt(strSerialWord, 10)
            RFE.Enabled = blnOrig_RFE_Status

            ' Truncate keeps the first 20 characters, and Trim drops the padding before the
            ' comparison with the computer name.
            strUser = Truncate.Truncate(strSerialWord, 20).Trim
            strSerial = Mid(strSerialWord, 21, 20)

            If strUser = strComputer_Name Then
                If Validate_Serial(strSerial) Then
                    Return True
                Else
                    Message_Prompt("The stored serial number NorlaLor is useing is invalid." & vbNewLine & _
                                   "Please re-submit your registration number.", False, 2, True, True)
                    Return False
                End If
            Else
                Message_Prompt("The stored serial number NorlaLor is useing" & vbNewLine & _
                               "has been registered on another computer." & vbNewLine & _
                               "Please re-submit your registration number.", False, 2, True, True)
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Local serial check. The serial is passed through Serializer.Deserialize, then its first 15
    ''' characters are read as single digits and summed, and only a sum of exactly 40 is valid.
    ''' Fifteen digits summing to 39 fail. A non-digit, or a value shorter than 15 characters, makes
    ''' CInt throw and returns False. Characters after the fifteenth are not checked.
    ''' </summary>
    Private Function Validate_Serial(ByVal strSerial As String) As Boolean
        Dim idx As Int16, _
            intAmount As Int16

        'Converts serial onto verification value
        strSerial = Serializer.Deserialize(strSerial, 4)

        'will throw error when incoming value isn't 20 digits.
        Try
            For idx = 1 To 15
                intAmount += CInt(Mid(strSerial, idx, 1))
            Next
        Catch
            Return False
        End Try

        If intAmount = 40 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Online check that makes two requests to the vendor site: one for a file named after the
    ''' serial, and one that passes a verification string. The responses are ignored, so the serial
    ''' passes as long as neither request throws. An empty serial skips both requests and returns
    ''' True.
    ''' </summary>
    Private Function Validate_Serial_Online(ByVal strSerial As String) As Boolean
        Dim blnSuccess As Boolean = True, _
            strVerificationCode As String

        Dim wc As New WebClient

        If strSerial <> "" Then

            ' The verification string joins the dashed serial, a version string and the computer
            ' name with tildes.
            strVerificationCode = Format_Serial(strSerial) & "~" & "1.1.9" & "~" & strComputer_Name & "~"

            Try
                Update_Loading_Slider("Contacting Server...   ", 0)
                ' The file name swaps dashes for underscores and adds .dat, so a 20-character
                ' serial becomes groups of 6, 4, 5 and 5 characters joined by underscores.
                strSerial = Format_Serial(strSerial).Replace("-", "_") & ".dat"
                wc.DownloadData("http://www.game-vendor.example/registry/" & strSerial)
                wc.DownloadData("http://www.game-vendor.example/verify.php?serial=" & strVerificationCode)
                Update_Loading_Slider("Done" & vbNewLine, 0)
            Catch
                Update_Loading_Slider("Error" & vbNewLine, 0)
                blnSuccess = False
            End Try

        End If

        Return blnSuccess
    End Function

    ''' <summary>
    ''' Splits a serial into groups of 6, 4, 5 and 5 characters joined by dashes. Mid returns empty
    ''' text past the end, so a 12-character input gives groups of 6, 4, 2 and nothing, ending in a
    ''' dash.
    ''' </summary>
    Public Function Format_Serial(ByVal strSerial As String) As String
        Return Mid(strSerial, 1, 6) & "-" & _
            Mid(strSerial, 7, 4) & "-" & _
            Mid(strSerial, 11, 5) & "-" & _
            Mid(strSerial, 16, 5)
    End Function

    ''' <summary>
    ''' Same split as the one-argument overload, also handing each group back through the ByRef
    ''' parameters.
    ''' </summary>
    Public Function Format_Serial(ByVal strSerial As String, ByRef strPart1 As String, ByRef strPart2 As String, ByRef strPart3 As String, ByRef strPart4 As String) As String

        strPart1 = Mid(strSerial, 1, 6)
        strPart2 = Mid(strSerial, 7, 4)
        strPart3 = Mid(strSerial, 11, 5)
        strPart4 = Mid(strSerial, 16, 5)

        Return Mid(strSerial, 1, 6) & "-" & _
            Mid(strSerial, 7, 4) & "-" & _
            Mid(strSerial, 11, 5) & "-" & _
            Mid(strSerial, 16, 5)
    End Function

    ''' <summary>
    ''' Offers to restore backups when a user database fails to load, then always ends the process,
    ''' restoring the screen size first in full screen mode. Declining, missing backups and a
    ''' partial restore all end the same way; only the prompts differ.
    ''' </summary>
    Private Sub User_Database_Loading_Error(ByVal strDatabase_Filename As String)
        Dim strErrorMessage As String

        If Message_Prompt("Could not load " & strDatabase_Filename & vbNewLine & _
                "Would you like to load your backup databases from the last time you launched " & _
                "NorlaLor?", True, 3, True, True) = DialogResult.Yes Then

            If Do_Backups_Exist() Then
                ' Load_Database_Backups fills strErrorMessage, which is shown when some databases
                ' could not be restored.
                If Load_Database_Backups(strErrorMessage) Then
                    Message_Prompt("Databases Successfully Restored.  Please Restart NorlaLor.", False, 1, True, True)
                Else
                    Message_Prompt("Not All Databases Were Successfully Restored." & vbNewLine & _
                                   "Please Restart NorlaLor." & vbNewLine & vbNewLine & _
                                   strErrorMessage, False, 1, True, True)
                End If
            Else
                Message_Prompt("Database backups have not already been created", False, 1, True, True)
            End If
        End If

        If blnFull_Screen_Mode Then Reset_Screen_Size()
        End
    End Sub

    ''' <summary>
    ''' Data databases have no backup path: the user is told to reinstall, and the process ends.
    ''' </summary>
    Private Sub Data_Database_Loading_Error(ByVal strDatabase_Filename As String)

        Message_Prompt("There was an error reading " & strDatabase_Filename & vbNewLine & _
            " Please Reinstall NorlaLor and Restore All Databases.", False, 2, True, True)

        If blnFull_Screen_Mode Then Reset_Screen_Size()
        End
    End Sub

    ''' <summary>
    ''' Looks for any of three codec DLL names as values under the registry key that lists driver
    ''' descriptions, and the first one found returns True. If none is found, the user is told
    ''' playback is being disabled and the result is False; the caller then saves that setting.
    ''' </summary>
    Private Function IS_DivX_Installed() As Boolean

        If Return_Reg_Key("SOFTWARE\Microsoft\Windows NT\CurrentVersion\drivers.desc\", "DivX.dll") <> "" Then Return True
        If Return_Reg_Key("SOFTWARE\Microsoft\Windows NT\CurrentVersion\drivers.desc\", "DivXc32.dll") <> "" Then Return True
        If Return_Reg_Key("SOFTWARE\Microsoft\Windows NT\CurrentVersion\drivers.desc\", "DivXc32f.dll") <> "" Then Return True

        Message_Prompt("NorlaLor has not detected DivX 5.X or 3.X Alpha installed." & _
                                      "  Future playback is being automatically disabled and " & _
                                      "can be re-enabled in the options menu.", False, 2, True, True)
        Return False
    End Function

#End Region


End Class
