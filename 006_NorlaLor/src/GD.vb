' Holds the game's shared global state: build constants, options stored in the registry, install
' paths, the in-memory record arrays with their counters, and the structures those arrays store.
' Almost all of it is set up by field initializers, which VB runs top to bottom before the module
' is first used. The order is the CRC confirmation check, then the patch and installed flags read
' from the registry, then Read_Configurations (called through strInstall_DIR) to build paths and
' load options, then Setup_Dialog_Types to fill the dialog headings. Write_Configurations saves
' the same registry keys that Read_Configurations loads. Read_Playlist fills the song arrays from
' the playlist file when audio is installed, and it saves the configuration itself if the file
' turns out to be unreadable.
Imports System.IO
Imports Tools


Module GD

    '**************************************************
    '**                                              **
    '**  CRC (Cyclical Redundancy Check)             **
    '**----------------------------------------------**
    '**                                              **
    '**  The confirmation value produced by the CRC  **
    '**  module is compared with the expected value. **
    '**  If the two values do not match, the program **
    '**  assumes that it has been tampered with and  **
    '**  closes.                                     **
    '**                                              **
    '**************************************************
    Public blnCRC_Delayed_Validation_Failed As Boolean = False  'the CRC check which may run to check for validity
    ''' <summary>
    ''' Set from Checksum.CRC.Test_Connection before the confirmation check on the next line runs,
    ''' because module field initializers execute in declaration order.
    ''' </summary>
    Public blnCRC_Connection As Boolean = Checksum.CRC.Test_Connection
    ''' <summary>
    ''' Runs Validate_CRC_Confirmation during module start-up. The stored value can only be True,
    ''' because every other outcome ends the process before the assignment completes.
    ''' </summary>
    Public blnCRC_Checker_Confirmed As Boolean = Validate_CRC_Confirmation()

    ''' <summary>
    ''' Asks Checksum.CRC.CRC_Confirmation_ID for the ID that matches a fixed input phrase and
    ''' compares the reply with a fixed expected ID. A match returns True. An empty or different
    ''' reply writes an encrypted message through Write_Terminal_Debug and stops the program with
    ''' End, so no caller ever receives False. Because it runs from a field initializer, a failure
    ''' here ends the game before the later initializers, including Read_Configurations, have run.
    ''' </summary>
    Private Function Validate_CRC_Confirmation() As Boolean
        'This function checks to make sure that the CRC check generator
        'produced the correct value.

        Dim strCRC_Confirmation_ID As String = Checksum.CRC.CRC_Confirmation_ID("CRC Checked & Authorizer Pass=True")
        ' An empty reply goes down the same failure path as a wrong one; splitting the two cases
        ' does not change the outcome.
        If strCRC_Confirmation_ID <> "" Then
            If strCRC_Confirmation_ID = "APP_Authentication CRC CHECK0002" Then
                Return True
            Else
                ' End halts the whole program on the spot instead of raising an error, so no
                ' caller gets the chance to recover from a mismatch.
                Write_Terminal_Debug(RFE.Encrypt("Tampering with CRC Generator", 3))
                End
            End If
        Else
            Write_Terminal_Debug(RFE.Encrypt("Tampering with CRC Generator", 3))
            End
        End If
    End Function

    '''''*******************************************************************************************************
    '''''*******************************************************************************************************
    Public strCRC_Value As String
    ''' <summary>
    ''' These validation fields have no initializers, so they start as False or Nothing until
    ''' something assigns them.
    ''' </summary>
    Public blnCRC_Valid As Boolean
    Public blnCRC_Validation_Run As Boolean
    '*******************************************************************************************************
    '*******************************************************************************************************



    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''' CORE GAME Settings
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Const blnEnabled_CRC_Check As Boolean = True

    ''' <summary>
    ''' Compile-time version string. The same version number is also written into both update
    ''' addresses and into strWebupdate_Local_Filename below, so a version bump has to change every
    ''' one of them together.
    ''' </summary>
    Public Const strAssembly_Version As String = "1.1.9"

    ''' <summary>
    ''' Edition switches are constants, fixed when the program is built. In this build Full and
    ''' Rebel are both True, while Alpha and Demo are False.
    ''' </summary>
    Public Const blnVersion_IS_Alpha As Boolean = False
    Public Const blnVersion_IS_Demo As Boolean = False
    Public Const blnVersion_IS_Full As Boolean = True
    Public Const blnVersion_IS_Rebel As Boolean = True

    ''' <summary>
    ''' Read_Configurations copies this key into RFE.Activation_Key and Serializer.Activation_Key
    ''' before it loads the default skin.
    ''' </summary>
    Public Const Activation_Key As String = "<ACTIVATION_KEY>"
    Public blnVideo_Playing As Boolean
    Public blnSubmain_Loader_Launch As Boolean


    ''' <summary>
    ''' One update address per edition, and both carry the assembly version in their query text or
    ''' file name.
    ''' </summary>
    Public Const strFull_Webupdate_URL As String = "http://www.gamesite.example/updates/webupdate_1.1.9.php?vs=1.1.9"
    Public Const strDemo_Webupdate_URL As String = "http://www.gamesite.example/updates/demoupdate_1.1.9.txt"

    '*******************************************
    Public Const strRegistry_URL As String = "http://www.gamesite.example/registry/"
    Public Const strVerify_URL As String = "http://www.gamesite.example/verify.php?serial="
    Public Const strWeb_Address_Purchase As String = "http://www.gamesite.example/?q=purchase"
    Public Const strWeb_Address_Donate As String = "http://www.gamesite.example/?q=donate"

    Public Const strWeb_Address_Website As String = "http://www.gamesite.example"
    Public Const strWeb_Address_Contact As String = "http://support.gamesite.example"
    Public Const strWeb_Address_Sylelix_Fenrilia_Home As String = "http://www.authorsite.example"

    '***************************************
    '*******************************************
    Public Const strConfig_FileName As String = "config.dat"
    ''' <summary>
    ''' Local name for the downloaded update data; it carries the version number, so each release
    ''' uses its own file name.
    ''' </summary>
    Public Const strWebupdate_Local_Filename As String = "webupdate_1.1.9.dat"
    Public Const strSkin_FileName As String = "Skin.dat"
    ''' <summary>
    ''' These are bare file names. Read_Playlist opens strInstall_DIR &amp; strPlaylist_FileName,
    ''' which works because strInstall_DIR always ends in a backslash.
    ''' </summary>
    Public Const strPlaylist_FileName As String = "Playlist.dat"
    '*******************************************

    Public Const strVideo_Filename As String = "SH Intro Video.avi"
    Public Const strDivx_Player_Filename As String = "SH Divx Player.exe"
    Public Const intVideo_Runtime As Short = 30  'sec.

    '***************************************
    'form size
    Public intWindow_User_Backup_Height As Short '6/5
    Public intWindow_User_Backup_Width As Short '6/5
    ''' <summary>
    ''' The outer window is fixed at 800 by 600. The child window below is 768 by 544, which is 32
    ''' pixels narrower and 56 pixels shorter than the parent.
    ''' </summary>
    Public Const intWindow_Parent_Width As Short = 800  '8/5
    Public Const intWindow_Parent_Height As Short = 600   '6/5
    ''' <summary>
    ''' Top and Left positions start at 0, because they have no initializers.
    ''' </summary>
    Public intWindow_Parent_Top As Short
    Public intWindow_Parent_Left As Short
    Public Const intWindow_Child_Height As Short = 544
    Public Const intWindow_Child_Width As Short = 768
    Public intWindow_Child_Top As Short
    Public intWindow_Child_Left As Short

    '----------------------------------------------------------------------------------
    '    ' PATCHES, UPDATES
    '----------------------------------------------------------------------------------
    Public Patch_109 As Boolean = cstr2bol(Return_Reg_Key("1.0.9 DB Patched"))
    ''' <summary>
    ''' Each patch flag is read once from the registry at start-up through cstr2bol, so a missing
    ''' key counts as not patched. Patch_118 decides in Read_Configurations whether the database
    ''' sits under the install folder or under the user's documents folder. These lines sit above
    ''' strInstall_DIR, so their values are ready when that initializer calls Read_Configurations.
    ''' </summary>
    Public Patch_114 As Boolean = cstr2bol(Return_Reg_Key("1.1.4 DB Patched"))
    Public Patch_115 As Boolean = cstr2bol(Return_Reg_Key("1.1.5 DB Patched"))
    Public Patch_118 As Boolean = cstr2bol(Return_Reg_Key("1.1.8 DB Patched"))

    ''' <summary>
    ''' Defaults used when a registry value is empty. On a first run, Read_Configurations writes
    ''' these back through cbln2int, storing full screen, video autoplay and audio as "1".
    ''' </summary>
    Public blnFull_Screen_Mode As Boolean = True
    Public blnVideo_Play_on_Start As Boolean = True
    ''' <summary>
    ''' The installed flags are only read at start-up and are never written by Write_Configurations.
    ''' blnAudio_Installed decides whether Read_Playlist does anything at all.
    ''' </summary>
    Public blnVideo_Installed As Boolean = cstr2bol(Return_Reg_Key("Video Installed"))
    Public blnAudio_Enabled As Boolean = True
    Public blnAudio_Installed As Boolean = cstr2bol(Return_Reg_Key("Audio Installed"))

    ''' <summary>
    ''' Dithering defaults to off and Unix support to on. A first run stores them as "0" and "1".
    ''' </summary>
    Public blnTransparency_Dithers As Boolean = False

    Public blnUnixSupport As Boolean = True

    '*******************************************       

    Private Function cstr2bol(ByVal value As String) As Boolean
        ' Turns a registry string into a Boolean. "1", or "true" in any letter case, gives True;
        ' everything else gives False, including "", "0", "yes" or a missing key. VB compares
        ' Nothing as equal to "", so a null value also takes the False branch before ToLower is
        ' reached.
        If value <> "" Then
            If value = "1" Or value.ToLower = "true" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    'Save and re-write configuartion to register.
    Public Function Write_Configurations() As Boolean

        ' Saves each option as "1" or "0" under the same key names that Read_Configurations reads.
        ' If a key is renamed on one side only, the other side falls back to its default. Reset is
        ' always saved as "0", so saving never asks for first-use mode on the next start.
        Create_Reg_Key("Encryption", cbln2int(RFE.Enabled))
        Create_Reg_Key("Reset", "0")
        Create_Reg_Key("Full Screen", cbln2int(blnFull_Screen_Mode))
        Create_Reg_Key("Video Autoplay", cbln2int(blnVideo_Play_on_Start))
        Create_Reg_Key("Audio Enabled", cbln2int(blnAudio_Enabled))

        Create_Reg_Key("Unix Support", cbln2int(blnUnixSupport))
        Create_Reg_Key("Dithering", cbln2int(blnTransparency_Dithers))
        ' Skin Folder is stored as the folder string itself, for example "Cool Aqua\", not as a
        ' flag.
        Create_Reg_Key("Skin Folder", strSkin_Folder)

        ' blnLogin_Required has no initializer, so a save made before anything sets it stores "0".
        Create_Reg_Key("Login Required", cbln2int(blnLogin_Required))

    End Function

    ''' <summary>
    ''' Inverse of cstr2bol, used for writing: True becomes "1" and False becomes "0", and both read
    ''' back through cstr2bol or Read_Configurations to the same value.
    ''' </summary>
    Private Function cbln2int(ByVal value As Boolean) As String
        If value = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    'Read and use configurations from register
    Public Function Read_Configurations() As String

        ' Builds absolute paths, hands the activation key to the encryption objects, loads the
        ' default skin, and then loads each option from the registry. It runs from the initializer
        ' of strInstall_DIR, and the install folder it returns is what that initializer stores.
        ' Each path line prepends to the field's current value, so the function must run only
        ' once; a second call would give doubled paths such as C:\Game\C:\Game\Updates\.
        Dim strBUFFER_Line As String

        'Installation directory
        strBUFFER_Line = Application.StartupPath & "\"

        ' strInstall_DIR is set here as well as by the calling initializer, because the path lines
        ' below need it before this function returns.
        strInstall_DIR = strBUFFER_Line

        'insert config data for install folder  
        strUpdate_DIR = strInstall_DIR & strUpdate_DIR
        ' With a startup path of C:\Game these lines give C:\Game\Updates\, C:\Game\Skins\,
        ' C:\Game\Skins\Cool Aqua\cool_aqua.shx, C:\Game\Graphics\ and C:\Game\Graphics\People\.
        ' The order matters: the skin file builds on the already-expanded skins folder, and the
        ' people folder builds on the expanded graphics folder.
        strSkins_DIR = strInstall_DIR & strSkins_DIR
        strDefault_Skin_SHX = strSkins_DIR & strDefault_Skin_SHX
        strGraphics_DIR = strInstall_DIR & strGraphics_DIR
        strPeople_DIR = strGraphics_DIR & strPeople_DIR
        strMedia_DIR = strInstall_DIR & strMedia_DIR
        strHelp_DIR = strInstall_DIR & strHelp_DIR

        'Database Path
        If Not Patch_118 Then
            ' Without the 1.1.8 patch flag, the database stays under the install folder, for
            ' example C:\Game\Database\. With the flag, it moves under the Personal (documents)
            ' folder at My Games\NorlaLor\Database\. In both cases the backup folder then becomes
            ' the Backups\ subfolder of whichever database path was chosen.
            strDatabase_DIR = strInstall_DIR & strDatabase_DIR
        Else
            strDatabase_DIR = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\My Games\NorlaLor\" & strDatabase_DIR
        End If

        'Updater
        strDatabase_Backup_DIR = strDatabase_DIR & strDatabase_Backup_DIR

        'set rfe activation key
        RFE.Activation_Key = Activation_Key
        ' Both encryption objects get the key before Skins.Load_Skin runs. The skin loaded is the
        ' default .shx path built above, because the Skin Folder registry value is only read
        ' further down.
        Serializer.Activation_Key = Activation_Key

        'boot default skin module
        Skins.Load_Skin(strDefault_Skin_SHX)


        'load from registry
        Dim bufferstring As String


        'Reset Configuration!
        '=========================
        bufferstring = Return_Reg_Key("Encryption")
        ' Pattern for every option below: an empty value (key absent) writes a default back, "0"
        ' means off, and any other value means on. Encryption differs only in that it defaults to
        ' on and writes "1" directly instead of going through cbln2int.
        If bufferstring = "" Then
            RFE.Enabled = True
            Create_Reg_Key("Encryption", "1")
        ElseIf bufferstring = "0" Then
            RFE.Enabled = False
        Else
            RFE.Enabled = True
        End If

        bufferstring = Return_Reg_Key("Reset")
        ' A missing key or "1" turns on first-use mode and resets the key to "0", so the mode
        ' starts only once per request. Any other value leaves blnFirstUse at its default of
        ' False.
        If bufferstring = "" Then
            blnFirstUse = True

            Create_Reg_Key("Reset", "0")
        ElseIf bufferstring = "1" Then
            blnFirstUse = True
            Create_Reg_Key("Reset", "0")
        End If
        '=========================

        bufferstring = Return_Reg_Key("Full Screen")
        ' An empty value keeps the in-code default and stores it, so the first run records True
        ' for full screen.
        If bufferstring = "" Then
            Create_Reg_Key("Full Screen", cbln2int(blnFull_Screen_Mode))
        ElseIf bufferstring = "0" Then
            blnFull_Screen_Mode = False
        Else
            blnFull_Screen_Mode = True
        End If

        bufferstring = Return_Reg_Key("Video Autoplay")
        If bufferstring = "" Then
            Create_Reg_Key("Video Autoplay", cbln2int(blnVideo_Play_on_Start))
        ElseIf bufferstring = "0" Then
            blnVideo_Play_on_Start = False
        Else
            blnVideo_Play_on_Start = True
        End If

        ' Read_Playlist can later switch this option off after a bad playlist, and it saves "0"
        ' here through Write_Configurations.
        bufferstring = Return_Reg_Key("Audio Enabled")
        If bufferstring = "" Then
            Create_Reg_Key("Audio Enabled", cbln2int(blnAudio_Enabled))
        ElseIf bufferstring = "0" Then
            blnAudio_Enabled = False
        Else
            blnAudio_Enabled = True
        End If

        bufferstring = Return_Reg_Key("Unix Support")
        If bufferstring = "" Then
            Create_Reg_Key("Unix Support", cbln2int(blnUnixSupport))
        ElseIf bufferstring = "0" Then
            blnUnixSupport = False
        Else
            blnUnixSupport = True
        End If

        bufferstring = Return_Reg_Key("Dithering")
        If bufferstring = "" Then
            Create_Reg_Key("Dithering", cbln2int(blnTransparency_Dithers))
        ElseIf bufferstring = "0" Then
            blnTransparency_Dithers = False
        Else
            blnTransparency_Dithers = True
        End If

        bufferstring = Return_Reg_Key("Skin Folder")
        ' Skin Folder is a string, so any non-empty value is taken exactly as stored. On a first
        ' run the default "Cool Aqua\" is written.
        If bufferstring = "" Then
            Create_Reg_Key("Skin Folder", strSkin_Folder)
        Else
            strSkin_Folder = bufferstring
        End If

        bufferstring = Return_Reg_Key("Login Required")
        ' blnLogin_Required has no initializer, so a first run stores "0" and leaves login off.
        If bufferstring = "" Then
            Create_Reg_Key("Login Required", cbln2int(blnLogin_Required))
        ElseIf bufferstring = "0" Then
            blnLogin_Required = False
        Else
            blnLogin_Required = True
        End If

        ' Returns the install folder with a trailing backslash, for example C:\Game\, which the
        ' strInstall_DIR initializer then stores.
        Return strBUFFER_Line
    End Function


    ''' <summary>
    ''' Fills strSong_Names and intSong_Length from the fixed-width lines of the playlist file in
    ''' the install folder. It does nothing when audio is not installed or the file cannot be
    ''' opened. A failure while reading or parsing turns audio off and saves that choice through
    ''' Write_Configurations.
    ''' </summary>
    Public Sub Read_Playlist()

        Dim strBUFFER_Line As String

        If blnAudio_Installed = False Then Exit Sub

        'set the soundtrack titles
        Try
            ' Opening and closing the file once works as an existence probe: a missing or locked
            ' file returns quietly, without the error prompt that the second block shows.
            Dim fsStream_Reader As New StreamReader(strInstall_DIR & strPlaylist_FileName)
            fsStream_Reader.Close()
        Catch
            Exit Sub
        End Try

        Try
            Using fsStream_Reader As New StreamReader(strInstall_DIR & strPlaylist_FileName)

            ' Peek returns -1 at the end of the stream, so the loop reads each line, including a
            ' last line that has no newline.
            While fsStream_Reader.Peek <> -1

                strBUFFER_Line = fsStream_Reader.ReadLine
                If strBUFFER_Line <> "" Then
                    ' Columns 1 to 20 hold the title and columns 21 to 23 hold the length, with
                    ' Mid counting from 1. For "Night Drive         185" the title is "Night
                    ' Drive" and the length is 185. The trimmed length text is converted to Short
                    ' implicitly, so a non-numeric field throws and lands in the Catch.
                    strSong_Names(idxPlaylist) = Trim(Mid(strBUFFER_Line, 1, 20))
                    intSong_Length(idxPlaylist) = Trim(Mid(strBUFFER_Line, 21, 3))
                End If

                ' Blank lines still advance both counters, which leaves an empty slot. The arrays
                ' hold 16 entries (0 to 15), so a 17th line throws IndexOutOfRangeException and
                ' goes to the Catch. idxPlaylist is not reset here, so entries start from its
                ' current value, which is 0 on the first load.
                idxPlaylist += 1
                intPlaylist_Records += 1

            End While
            fsStream_Reader.Close()
            End Using
        Catch
            ' Any exception while reading disables audio and saves that setting. Entries filled
            ' before the failure stay in the song arrays.
            Form_Operator.Message_Prompt("There was an error loading the music playlist.  " & _
                                         "Automatically disabling audio playback.", False, 1, False, True)
            blnAudio_Enabled = False
            Write_Configurations()
        End Try

    End Sub

    Public Sub Read_Skin_Data()
    End Sub

    ''' <summary>
    ''' Fills strDialog_Types with the heading text for each dialog category, where each index
    ''' equals the matching Dialog_Types value, so the two lists must change together. It runs from
    ''' the Setup_String_Dialogs initializer, which must stay below the declaration of
    ''' strDialog_Types, because the array is Nothing until that line runs. Slots 29 and 30 stay
    ''' Nothing.
    ''' </summary>
    Private Function Setup_Dialog_Types() As Boolean
        strDialog_Types(0) = "BRIEFING DIALOGS MISSION LEADIN"
        strDialog_Types(1) = "BRIEFING DIALOGS MISSION LEADOUT"
        strDialog_Types(2) = "BRIEFING DIALOGS COMBO STEAL FILE"
        strDialog_Types(3) = "BRIEFING DIALOGS STEAL FILE"
        strDialog_Types(4) = "BRIEFING DIALOGS DELETE FILE"
        strDialog_Types(5) = "BRIEFING DIALOGS REPLACE FILE"
        strDialog_Types(6) = "BRIEFING DIALOGS MODIFY FILE"
        strDialog_Types(7) = "BRIEFING DIALOGS COMBO STEAL FILE(S)"
        strDialog_Types(8) = "BRIEFING DIALOGS STEAL FILE(S)"
        strDialog_Types(9) = "BRIEFING DIALOGS DELETE FILE(S)"
        strDialog_Types(10) = "BRIEFING DIALOGS REPLACE FILE(S)"
        strDialog_Types(11) = "BRIEFING DIALOGS MODIFY FILE(S)"
        strDialog_Types(12) = "BRIEFING DIALOGS TAKE OFFLINE"
        strDialog_Types(13) = "BRIEFING DIALOGS TAKE OFFLINE OR DESTROY"
        strDialog_Types(14) = "BRIEFING DIALOGS DESTROY SERVER"
        strDialog_Types(15) = "BRIEFING DIALOGS RETRIEVE STOLEN FILE"
        strDialog_Types(16) = "SUCCESSFUL NEWS DIALOGS STOLEN FILES"
        strDialog_Types(17) = "SUCCESSFUL NEWS DIALOGS DESTROYED FILES"
        strDialog_Types(18) = "SUCCESSFUL NEWS DIALOGS REPLACED FILES"
        strDialog_Types(19) = "SUCCESSFUL NEWS DIALOGS MODIFIED FILES"
        strDialog_Types(20) = "SUCCESSFUL NEWS DIALOGS SERVER SHUTDOWN"
        strDialog_Types(21) = "SUCCESSFUL NEWS DIALOGS SERVER DESTROYED"
        strDialog_Types(22) = "SUCCESSFUL NEWS DIALOGS LEADOUT"
        strDialog_Types(23) = "UNSUCCESSFUL NEWS DIALOGS"
        strDialog_Types(24) = "SUCCESSFULL MISSION E-MAILS"
        strDialog_Types(25) = "UNSUCCESSFULL MISSION E-MAILS"
        strDialog_Types(26) = "BUILDING INFILTRATED NEWS BROADCAST"
        strDialog_Types(27) = "PLAYER KILLED SECURITY OFFICERS"
        strDialog_Types(28) = "BUILDING INFILTRATED LEADOUT"
    End Function

    ''' <summary>
    ''' Codes 0 to 28; the heading for each code is at the same index of strDialog_Types. The text
    ''' differs from the member name, for example code 7 maps to "BRIEFING DIALOGS COMBO STEAL
    ''' FILE(S)".
    ''' </summary>
    Public Enum Dialog_Types
        BRIEFING_DIALOGS_MISSION_LEADIN = 0
        BRIEFING_DIALOGS_MISSION_LEADOUT = 1
        BRIEFING_DIALOGS_COMBO_STEAL_FILE = 2
        BRIEFING_DIALOGS_STEAL_FILE = 3
        BRIEFING_DIALOGS_DELETE_FILE = 4
        BRIEFING_DIALOGS_REPLACE_FILE = 5
        BRIEFING_DIALOGS_MODIFY_FILE = 6
        BRIEFING_DIALOGS_COMBO_STEAL_FILES = 7
        BRIEFING_DIALOGS_STEAL_FILES = 8
        BRIEFING_DIALOGS_DELETE_FILES = 9
        BRIEFING_DIALOGS_REPLACE_FILES = 10
        BRIEFING_DIALOGS_MODIFY_FILES = 11
        BRIEFING_DIALOGS_TAKE_OFFLINE = 12
        BRIEFING_DIALOGS_TAKE_OFFLINE_OR_DESTORY = 13
        BRIEFING_DIALOGS_DESTROY_SERVER = 14
        BRIEFING_DIALOGS_RETRIEVE_STOLEN_FILE = 15
        SUCCESSFULL_NEWS_DIALOGS_STOLEN_FILES = 16
        SUCCESSFULL_NEWS_DIALOGS_DESTROYED_FILES = 17
        SUCCESSFULL_NEWS_DIALOGS_REPLACED_FILES = 18
        SUCCESSFULL_NEWS_DIALOGS_MODIFIED_FILES = 19
        SUCCESSFULL_NEWS_DIALOGS_SERVER_SHUTDOWN = 20
        SUCCESSFULL_NEWS_DIALOGS_SERVER_DESTROYED = 21
        SUCCESSFULL_NEWS_DIALOGS_LEADOUT = 22
        UNSUCCESSFULL_NEWS_DIALOGS = 23
        SUCCESSFULL_MISSION_EMAILS = 24
        UNSUCCESSFULL_MISSION_EMAILS = 25
        BUILDING_INFILTRATED_NEWS_BROADCAST = 26
        PLAYER_KILLED_SECURITY_OFFICERS = 27
        BUILDING_INFILTRATED_LEADOUT = 28
    End Enum

    '==============================================================================
    'Mission status record
    '------------------------------------------------------------------------------
    Public Mission_Status As sctMission_Status
    '===========================================================================================
    'the user is currently legally logged in or connected
    '-------------------------------------------------------------------------------------------
    Public blnFirstUse As Boolean
    ''' <summary>
    ''' These connection and alert flags start as False, 0 or Nothing until assigned. blnFirstUse is
    ''' the only one here that Read_Configurations sets.
    ''' </summary>
    Public blnUser_Logged_In As Boolean
    Public blnInternet_Connected As Boolean

    Public blnTutorial_Autorun As Boolean
    '-------------------------------------------------------------------------------------------
    Public blnConnected_To_Lan As Boolean
    '-------------------------------------------------------------------------------------------
    Public intPhreakbox_Ports_Running As Short
    '-------------------------------------------------------------------------------------------
    Public intAdmin_Tracking_Ease As Short, intAdmin_Tracking_Ease_Previous As Short
    '-------------------------------------------------------------------------------------------
    Public intWANLogin_Attempts As Short
    Public intLANLogin_Attempts As Short
    Public strCurrent_Host_WAN_IP As String, strCurrent_Host_LAN_IP As String
    Public strConnected_to_IP As String
    '-------------------------------------------------------------------------------------------
    Public blnConnected_To_Server As Boolean
    Public blnAwaiting_Firewall_Bypass As Boolean
    Public blnAwaiting_WAN_Login_Name As Boolean, blnAwaiting_WAN_Login_Pass As Boolean
    Public strRequired_WAN_Login_Name As String, strRequired_WAN_Login_Pass As String
    Public blnAwaiting_LAN_Login_Name As Boolean, blnAwaiting_LAN_Login_Pass As Boolean
    Public strRequired_LAN_Login_Name As String, strRequired_LAN_Login_Pass As String
    '-------------------------------------------------------------------------------------------
    Public blnCountdown_Begun As Boolean
    Public blnBuilding_Infiltrated As Boolean
    Public blnAdmin_Alerted As Boolean
    Public blnHome_User_Alerted As Boolean
    Public blnSecurity_Alerted As Boolean
    Public blnSuspect_Located As Boolean
    Public blnSuspect_Caught As Boolean
    Public blnSuspect_Apprehended As Boolean
    '==============================================================================


    '==============================================================================
    '==============================================================================
    Public RFE As New RFE.RFE
    ''' <summary>
    ''' Shared helper instances are created in declaration order. RFE, Serializer and Skins are
    ''' declared above strInstall_DIR, so they already exist when Read_Configurations uses them.
    ''' </summary>
    Public Serializer As New RFE.Serializer
    Public Inflate As New Tools.String_Manip.Inflate
    Public PadLeft As New Tools.String_Manip.PadLeft
    Public PadRight As New Tools.String_Manip.PadRight
    Public Truncate As New Tools.String_Manip.Truncate
    Public Multiline_Converter As New Tools.String_Manip.Multiline_Converter
    Public RandomNumber As New Tools.Generators.RandomNumber
    Public HAS_Embedded_Value As New Tools.Embedded_Value
    Public Load_Image As New Tools.Load_Image
    Public Read_DB As New Read_Database
    Public Write_DB As New Write_Database
    Public Write_Blank_DB As New Write_Blank_Database
    Public Add As New Add_Record
    Public Delete As New Delete_Record
    Public Nav As New Navigate
    Public Search As New Find_Record
    Public Sort As New Sort_Records
    '==============================================================================

    '==============================================================================
    'Graphics Repository
    '------------------------------------------------------------------------------
    Public GFX As New Graphics_Repository
    '==============================================================================

    '==============================================================================
    'SKIN Object
    '-------------------------------------------------------------------------------
    Public Skins As New GSISkin
    '// Backdrop a child window takes from Skins(): 1, the dithered one
    Public Const Player_Skin As Integer = 1

    ''' <summary>
    ''' Style codes that Skins.Apply takes: read-only boxes get the locked style as invisible.
    ''' </summary>
    Public Enum Enum_Skins_Labels
        ''' <summary>
        ''' The style codes in the three enums form one numbering with no value repeated: 0 and 2
        ''' for labels, 4 and 6 for text boxes, and 7 for square buttons.
        ''' </summary>
        normal = 0
        invisible = 2
    End Enum

    Public Enum Enum_Skins_Textboxes
        normal = 4
        invisible = 6
    End Enum

    Public Enum Enum_Skins_Buttons
        SquareNormal = 7
    End Enum

    Public CFG As New Constant_Configurations()

    '===========================================================================================
    'Install and base directories
    '-------------------------------------------------------------------------------------------
    Public strUpdate_DIR As String = "Updates\"
    ''' <summary>
    ''' Relative folder names that Read_Configurations turns into absolute paths. They must stay
    ''' declared above strInstall_DIR, whose initializer calls it, or they would not yet hold these
    ''' values when the install path is prepended.
    ''' </summary>
    Public strGraphics_DIR As String = "Graphics\"
    Public strSkins_DIR As String = "Skins\"
    ''' <summary>
    ''' Relative to strSkins_DIR, so after expansion it names the .shx file inside the Skins folder.
    ''' strSkin_Folder holds the same folder name and is the value stored in the registry.
    ''' </summary>
    Public strDefault_Skin_SHX As String = "Cool Aqua\cool_aqua.shx"
    Public strSkin_Folder As String = "Cool Aqua\"
    Public strPeople_DIR As String = "People\"
    Public strMedia_DIR As String = "Media\"
    Public strHelp_DIR As String = "Help\"
    Public strDatabase_DIR As String = "Database\"
    Public strDatabase_Backup_DIR As String = "Backups\"
    ''' <summary>
    ''' Initializing this field calls Read_Configurations, so all path building, registry loading
    ''' and the default skin load happen at this point of module start-up, after the fields above
    ''' are set.
    ''' </summary>
    Public strInstall_DIR As String = Read_Configurations()

    '==============================================================================
    'Active User Data
    '-------------------------------------------------------------------------------------------
    Public User_Data(10) As sctUser_Data
    ''' <summary>
    ''' Array bounds in VB are upper indices, not counts: User_Data(10) holds 11 records (0 to 10),
    ''' and every array here follows the same rule. The loaded profile name starts as "User".
    ''' </summary>
    Public strCurrent_Database_Profile_Loaded As String = "User"
    '===========================================================================================
    Public User_PC(10) As sctUser_PC
    '===========================================================================================
    Public User_Finance(500) As sctUser_Finance
    '===========================================================================================
    Public User_Virus(50) As sctUser_Virus
    '===========================================================================================
    Public User_Hardware(60) As sctUser_Hardware
    '===========================================================================================
    Public User_Companies(120) As sctUser_Companies
    '===========================================================================================
    Public User_QUE(2000) As sctUser_Que
    '===========================================================================================
    Public User_Servers(3000) As sctUser_Servers
    '===========================================================================================
    Public User_File_Archive(5000) As sctUser_File_Archive
    '===========================================================================================
    Public User_Missions(150) As sctUser_Missions
    '===========================================================================================
    Public User_News(200) As sctUser_News
    '===========================================================================================

    '      LUSER='home user'
    '-------------------------------------------------------------------------------------------

    '==============================================================================
    'Database Arrays
    '------------------------------------------------------------------------------
    Public Data_Missions(250) As sctData_Missions
    '===========================================================================================
    Public Data_Hardware(99) As sctData_Hardware
    '===========================================================================================
    Public Data_Buildings(149) As sctData_Buildings
    '===========================================================================================
    Public Data_People(700) As sctData_People
    '===========================================================================================
    Public Data_Computers(45) As sctData_Computers
    '===========================================================================================
    Public Data_Servers(160) As sctData_Servers
    '===========================================================================================
    Public Data_Companies(40) As sctData_Companies
    '===========================================================================================
    Public Data_Ports(50) As sctData_Ports
    '===========================================================================================
    Public Data_File_Presets(1000) As sctData_File_Presets
    '===========================================================================================
    Public Data_MCFiles(2500) As sctData_MCFiles
    '===========================================================================================
    Public Data_Virus(35) As sctData_Virus
    '===========================================================================================
    Public Data_Help(75) As sctData_Help
    '===========================================================================================
    Public Dialog_Totals(30) As Short
    ''' <summary>
    ''' 31 slots for the 29 dialog headings, sized the same as Dialog_Totals.
    ''' </summary>
    Public strDialog_Types(30) As String
    ''' <summary>
    ''' Exists only to run Setup_Dialog_Types during start-up, right after strDialog_Types is
    ''' allocated; its stored value is not read in this module.
    ''' </summary>
    Private Setup_String_Dialogs As Boolean = Setup_Dialog_Types()
    ''' <summary>
    ''' Holds 401 dialog records, indices 0 to 400.
    ''' </summary>
    Public Data_Dialogs(400) As sctData_Dialogs
    Public Generate_Dialog As New Mission_Dialogs
    '===========================================================================================
    Public Data_Passwords(9999) As String
    '==============================================================================


    '===========================================================================================
    'Sound track song names and lengths - set array from playlist file
    '-------------------------------------------------------------------------------------------
    Public strSong_Names(15) As String
    ''' <summary>
    ''' 16 slots each. Read_Playlist writes the same index in both arrays, so the two must keep the
    ''' same size.
    ''' </summary>
    Public intSong_Length(15) As Short
    ''' <summary>
    ''' Both counters move up by one for each playlist line, blank lines included, and Read_Playlist
    ''' does not reset either of them.
    ''' </summary>
    Public idxPlaylist As Short
    Public intPlaylist_Records As Short


    '==========================================================================================
    'Indexers for user defined arrays
    '------------------------------------------------------------------------------------------

    Public idxUser_Data As Short
    ''' <summary>
    ''' Each record array has an index, a record count and an actual-record count, all Short and
    ''' starting at 0. Short reaches 32767, which covers the largest arrays here: User_File_Archive
    ''' with 5001 slots and Data_Passwords with 10000.
    ''' </summary>
    Public intUser_Data_Records As Short
    Public intUser_Data_Actual_Records As Short

    Public idxUser_PC As Short
    Public intUser_PC_Records As Short
    Public intUser_PC_Actual_Records As Short

    Public idxUser_Finance As Short
    Public intUser_Finance_Records As Short
    Public intUser_Finance_Actual_Records As Short

    Public idxUser_Virus As Short
    Public intUser_Virus_Records As Short
    Public intUser_Virus_Actual_Records As Short

    Public idxUser_Hardware As Short
    Public intUser_Hardware_Records As Short
    Public intUser_Hardware_Actual_Records As Short

    Public idxUser_Companies As Short
    Public intUser_Companies_Records As Short
    Public intUser_Companies_Actual_Records As Short

    Public idxUser_QUE As Short
    Public intUser_QUE_Records As Short
    Public intUser_QUE_Actual_Records As Short

    Public idxUser_Servers As Short
    Public intUser_Servers_Records As Short
    Public intUser_Servers_Actual_Records As Short

    Public idxUser_File_Archive As Short
    Public intUser_File_Archive_Records As Short
    Public intUser_File_Archive_Actual_Records As Short

    Public idxUser_Missions As Short
    Public intUser_Missions_Records As Short
    Public intUser_Missions_Actual_Records As Short

    Public idxUser_News As Short
    Public intUser_News_Records As Short
    Public intUser_News_Actual_Records As Short

    Public idxData_Missions As Short
    Public intData_Missions_Records As Short
    Public intData_Missions_Actual_Records As Short

    Public idxData_Hardware As Short
    Public intData_Hardware_Records As Short
    Public intData_Hardware_Actual_Records As Short

    Public idxData_Buildings As Short
    Public intData_Buildings_Records As Short
    Public intData_Buildings_Actual_Records As Short


    Public idxData_People As Short
    Public intData_People_Records As Short
    Public intData_People_Actual_Records As Short

    Public idxData_Computers As Short
    ''' <summary>
    ''' The count field is spelled intData_Computer_Records, without the "s" that the index and
    ''' actual-count fields carry, so search for it by that exact name.
    ''' </summary>
    Public intData_Computer_Records As Short
    Public intData_Computers_Actual_Records As Short

    Public idxData_Servers As Short
    Public intData_Servers_Records As Short
    Public intData_Servers_Actual_Records As Short

    Public idxData_Companies As Short
    Public intData_Companies_Records As Short
    Public intData_Companies_Actual_Records As Short

    Public idxData_Ports As Short
    Public intData_Ports_Records As Short
    Public intData_Ports_Actual_Records As Short


    Public idxData_File_Presets As Short
    Public intData_File_Presets_Records As Short
    Public intData_File_Presets_Actual_Records As Short

    Public idxData_MCFiles As Short
    Public intData_MCFiles_Records As Short
    Public intData_MCFiles_Actual_Records As Short

    Public idxData_Virus As Short
    Public intData_Virus_Records As Short
    Public intData_Virus_Actual_Records As Short

    Public idxData_Help As Short
    Public intData_Help_Records As Short
    Public intData_Help_Actual_Records As Short

    Public idxData_Dialogs As Short
    Public intData_Dialogs_Records As Short
    Public intData_Dialogs_Actual_Records As Short

    Public idxData_Passwords As Short
    ''' <summary>
    ''' Passwords have only an index and a count, with no actual-record counter like the other
    ''' arrays.
    ''' </summary>
    Public intData_Passwords_Records As Short

    '================================================================
    'Login Information
    '****************************************************************
    '    '-------------------------------------------------------------
    Public blnLogin_Required As Boolean


    '===========================================================================================
    'admin 'tracking' 'trace'
    '-------------------------------------------------------------------------------------------
    Public blnNo_Admin_Trace As Boolean
    '===========================================================================================
    'dev mode
    '-------------------------------------------------------------------------------------------
    Public blnDEVMODE_Override As Boolean
    '===========================================================================================

    '===========================================================================================
    'Mission Actual Record Containers
    '-------------------------------------------------------------------------------------------
    Public Structure sctUser_Data

        ''' <summary>
        ''' Every structure stored in the User_ and Data_ arrays begins with blnActive_Record, which
        ''' is False in each slot until set.
        ''' </summary>
        Public blnActive_Record As Boolean

        '  user information
        '---------------------------------------------------------
        Public strName As String
        Public strPassword As String
        Public intCharacter As Short '0=male, 1=female

        Public intStrength As Short
        Public intDex As Short
        Public intIntel As Short
        Public intDuffleBagSpace As Short

        Public intPhreakboxPorts As Short   'playerc
        Public strLocation As String        'player
        ''' <summary>
        ''' Cash, balance and account are Integer, while loan is Short, so a loan value above 32767
        ''' overflows when assigned.
        ''' </summary>
        Public intCash As Integer           'player
        Public intLoan As Short             'finance
        Public intBalance As Integer        'finance
        Public intAccount As Integer        'finance

        ''' <summary>
        ''' The in-game clock is kept as separate Short parts, with AM or PM held in strTimeAMPM
        ''' rather than in a 24-hour value.
        ''' </summary>
        Public intTimeMonth As Short
        Public intTimeDay As Short
        Public intTimeYear As Short
        Public intTimeHour As Short
        Public intTimeMinute As Short

        Public strTimeAMPM As String

        Public blnDemo_Mode_Over As Boolean

        Public intInprisonments As Short

        Public strSOURCE_Company As String   'MM's Co
        Public strRIVAL_Company As String    'Pirate's co
        Public strIONIX_Password As String

        Public blnArmstrong_Active As Boolean

        'Skin_Path Name
        Public strSkin_Path As String


    End Structure

    Public Structure sctUser_PC 'tablename
        Public blnActive_Record As Boolean
        Public strOwner As String 'user@company
        Public intSoftwareAge As Short
        Public intPCQ_Version As Short 'PCQ 
        Public intPCQ_Space As Short
        Public strNotebook_Model As String
        Public intBenchmark As Short
        Public intBandwidth As Short
        Public strIP As String
        Public blnFirewall As Boolean
    End Structure

    Public Structure sctUser_Finance
        Public blnActive_Record As Boolean
        Public strOwner As String 'user@room
        Public strAccountNumber As String
        Public strToFrom As String
        Public strContact As String
        Public strContactNumber As String
        ''' <summary>
        ''' The amount is an Integer, and the time and date are kept as text, not as a Date.
        ''' </summary>
        Public intAmount As Integer
        Public strTimeDate As String
    End Structure


    Public Structure sctUser_Virus

        Public blnActive_Record As Boolean
        Public strOwner As String 'user@room
        Public strName As String
        Public strDescription As String


        Public strPurpose As String
        Public strClass As String
        Public strInfects As String

        ''' <summary>
        ''' Fields with the dec prefix are Double, not Decimal, so they carry floating-point
        ''' rounding.
        ''' </summary>
        Public decSize As Double
        Public strBitrate As String
        Public strStatus As String


        '-------------------------------------------------------
        '--Flags--------------------------------------------------
        Public intQuarantined As Short
        Public intCodeSequence As Short
        Public blnMemoryResistant As Boolean      'flashing
        Public blnSizeStealth As Boolean    'farting
        Public blnFullStealth As Boolean   'invisible
        Public blnEncrypting As Boolean         'coding
        Public blnPolymorphic As Boolean    'variant
        Public blnMimic As Boolean      'cloaking
        '------------------------------------------------

        Public strAI As String
        Public intMalice As Short
        Public intUsed As Short         'count of downloads
        Public intBuildTime As Integer
        Public intWorkTime As Integer

        Public strOrderDate As String
        Public strProccessDate As String

        ''' <summary>
        ''' The five AV values are Double, like decSize above.
        ''' </summary>
        Public decAV1 As Double
        Public decAV2 As Double
        Public decAV3 As Double
        Public decAV4 As Double
        Public decAV5 As Double

        Public intTotalCost As Short
        Public intUpgradeCost As Short
    End Structure


    Public Structure sctUser_Hardware
        Public blnActive_Record As Boolean
        Public strOwner As String
        Public strName As String
        Public blnISPBox As Boolean
        Public intAmmo As Short
        Public intROF As Short
        Public intConcealability As Short
        Public blnBOX_Enabled As Boolean
        Public intRequired_Space As Short
    End Structure

    Public Structure sctUser_Companies
        Public blnActive_Record As Boolean
        Public strOwner As String  'company,
        Public strSector As String
        Public strName As String

        Public strAgent1 As String
        Public strAgent2 As String
        Public strAgent3 As String    'each phreak's company becomes home company

        '-------------------------------
        Public strServer1 As String 'servers
        Public strServer2 As String
        Public strServer3 As String
        Public strServer4 As String
        '-------------------------------

        Public intAssets As Short 'assets
        Public blnIS_Bankrupt As Boolean
        Public intUser_Relationship As Short 'user relationship 
        '-------------------------------

        'All important affiliate ties
        Public Aff1 As Short
        ''' <summary>
        ''' Forty separate Short affiliate fields, Aff1 to Aff40, rather than an array, so code must
        ''' name each field. sctData_Companies carries the same forty names, which lets values be
        ''' copied field by field.
        ''' </summary>
        Public Aff2 As Short
        Public Aff3 As Short
        Public Aff4 As Short
        Public Aff5 As Short
        Public Aff6 As Short
        Public Aff7 As Short
        Public Aff8 As Short
        Public Aff9 As Short
        Public Aff10 As Short

        Public Aff11 As Short
        Public Aff12 As Short
        Public Aff13 As Short
        Public Aff14 As Short
        Public Aff15 As Short
        Public Aff16 As Short
        Public Aff17 As Short
        Public Aff18 As Short
        Public Aff19 As Short
        Public Aff20 As Short

        Public Aff21 As Short
        Public Aff22 As Short
        Public Aff23 As Short
        Public Aff24 As Short
        Public Aff25 As Short
        Public Aff26 As Short
        Public Aff27 As Short
        Public Aff28 As Short
        Public Aff29 As Short
        Public Aff30 As Short

        Public Aff31 As Short
        Public Aff32 As Short
        Public Aff33 As Short
        Public Aff34 As Short
        Public Aff35 As Short
        Public Aff36 As Short
        Public Aff37 As Short
        Public Aff38 As Short
        Public Aff39 As Short
        Public Aff40 As Short

    End Structure

    ''' <summary>
    ''' Mirrors sctData_Missions and adds strOwner, blnTaken_Mission, strAgent_Contact and
    ''' intMission_Level.
    ''' </summary>
    Public Structure sctUser_Missions
        Public blnActive_Record As Boolean
        Public strOwner As String  'company,
        Public blnGame_Mission As Boolean
        Public blnTaken_Mission As Boolean
        Public strFunded_By As String
        Public strAgent_Contact As String
        Public strTarget_Company As String
        Public strTarget_Server_WANIP As String
        Public intFunder_Trust_Earned As Short
        Public intTarget_Trust_Lost As Short
        Public intTarget_Market_Loss As Short
        Public strMission_Title As String
        Public intMission_Level As Short
        ''' <summary>
        ''' Payment, deadline and trust values are Short, so each is limited to 32767.
        ''' </summary>
        Public intMission_Payment As Short
        Public intMission_Deadline As Short
        Public intMin_Funder_Trust As Short
        Public blnWhen_Server_Destroyed As Boolean
        Public blnWhen_Server_Taken_Offline As Boolean
        Public blnWhen_MCFiles_Dealt As Boolean
        Public strContinued_Mission As String
        Public strRetaliation_Mission As String
        Public strBriefing As String
        Public strBroadcast_Successfull As String
        Public strBroadcast_Failure As String
        Public strEMail_Successfull As String
        Public strEMail_Failure As String
        ''' <summary>
        ''' MCFiles is a nested structure of 60 strings, so it is copied by value along with the
        ''' mission record.
        ''' </summary>
        Public MCFiles As sctMCFiles
    End Structure


    Public Structure sctUser_Servers
        Public blnActive_Record As Boolean
        Public strOwner As String  'user@company
        Public blnArchive_Created As Boolean
        Public blnIS_Server As Boolean  'or work station
        Public blnSystem_Operable As Boolean  'if server system is operable
        Public strName As String
        Public strDescription As String
        Public blnStatic_IP As Boolean
        Public strWANIP_Address As String
        Public strLANIP_Address As String
        Public intSecurity_Level As Short
        Public intTimes_Hacked As Short
        Public intBenchmark As Short
        Public intBandwidth As Short
        Public strAntivirus As String
        Public strOS_Preset As String
        ''' <summary>
        ''' The login fields are stored as Short positions, not as the name or password text.
        ''' </summary>
        Public idxLogin_Username As Short 
        Public idxLogin_Password As Short
        Public blnFirewall As Boolean
        Public strRunning_Ports As String
        Public strOpen_Ports As String
        ''' <summary>
        ''' An array inside a structure is a reference. It starts as Nothing and must be sized with
        ''' ReDim before use, and copying the structure copies only the reference, so both copies
        ''' share one Boolean array.
        ''' </summary>
        Public Installed_Programs() As Boolean
    End Structure

    Public Structure sctUser_Que
        Public blnActive_Record As Boolean
        Public strOwner As String 'user@company
        Public strID As String
        Public strTime_Date As String
        Public strOpt_Value1 As String
        Public strOpt_Value2 As String
        Public strOpt_Value3 As String
    End Structure

    ''' <summary>
    ''' Compared with sctData_File_Presets, this adds strOwner, strIP_Address and strFile_Date and
    ''' drops strProgram_Relations.
    ''' </summary>
    Public Structure sctUser_File_Archive
        Public blnActive_Record As Boolean
        Public strOwner As String  'user@company FILE OWNER   
        Public strIP_Address As String
        Public strFile_Name As String
        Public strFile_Directory As String
        Public strFile_Type As String
        Public strFile_Date As String
        Public intFile_Size As Integer
        ''' <summary>
        ''' Encrypted and compressed are Short values, not Boolean flags.
        ''' </summary>
        Public intEncrypted As Short
        Public intCompressed As Short
        Public blnFile_System As Boolean
        Public strFile_Data As String
    End Structure


    Public Structure sctUser_News
        Public blnActive_Record As Boolean
        Public strOwner As String
        Public strTopic As String
        Public strDate As String
        Public strNewspaper As String
        Public strContent As String
    End Structure

    '==============================================================================
    'Structure database definitions
    '------------------------------------------------------------------------------
    Public Structure sctData_Missions
        ''' <summary>
        ''' Data-side mission template, with the same fields as sctUser_Missions minus the four
        ''' player-specific ones.
        ''' </summary>
        Public blnActive_Record As Boolean
        Public blnGame_Mission As Boolean
        Public strFunded_By As String
        Public strTarget_Company As String
        Public strTarget_Server_WANIP As String
        Public intFunder_Trust_Earned As Short
        Public intTarget_Trust_Lost As Short
        Public intTarget_Market_Loss As Short
        Public strMission_Title As String
        Public intMission_Payment As Short
        Public intMission_Deadline As Short
        Public intMin_Funder_Trust As Short
        Public blnWhen_Server_Destroyed As Boolean
        Public blnWhen_Server_Taken_Offline As Boolean
        Public blnWhen_MCFiles_Dealt As Boolean
        Public strContinued_Mission As String
        Public strRetaliation_Mission As String
        Public strBriefing As String
        Public strBroadcast_Successfull As String
        Public strBroadcast_Failure As String
        Public strEMail_Successfull As String
        Public strEMail_Failure As String
        Public MCFiles As sctMCFiles
    End Structure


    Public Structure sctData_Hardware
        Public blnActive_Record As Boolean
        Public strName As String
        Public blnISPBox As Boolean
        Public strDescription As String
        Public intAmmo As Short
        Public intROF As Short
        Public intConcealability As Short
        Public intRequired_Strength As Short
        Public intRequired_Dexterity As Short
        Public intRequired_Intelligence As Short
        Public intRequired_Space As Short
        Public intPrice As Short
    End Structure

    Public Structure sctData_Buildings
        Public blnActive_Record As Boolean
        Public strName As String
        Public strLocation As String
        Public intFloors As Short
        Public intGuards As Short   'amount
        Public intCameras As Short
        Public strSecurity As String
        Public intEmployees As Short
        Public intVisitors As Short
    End Structure

    Public Structure sctData_People
        Public blnActive_Record As Boolean
        Public strName As String
        Public intPicture_File As Short
        Public strLocation As String
        Public strAccount_Number As String

        Public strPhone_Number As String
        Public strStreet_Address As String
        Public strEMail_Address As String
    End Structure


    Public Structure sctData_Computers
        Public blnActive_Record As Boolean
        Public strName As String

        Public strPicture As String
        Public strCPU As String
        Public strMemory As String
        Public strVideo_Card As String
        Public strHard_Drive As String


        Public blnModem As Boolean
        Public blnLAN As Boolean
        Public blnWireless As Boolean
        Public blnOptical As Boolean


        Public intPrice As Short
        Public intRating As Short
        Public intSize As Integer
    End Structure

    Public Structure sctData_Servers
        Public blnActive_Record As Boolean
        Public blnGame_Server As Boolean
        Public strName As String
        Public strDescription As String
        Public strServer_Email As String
        Public blnStatic_IP As Boolean
        Public strWANIP_Address As String
        ''' <summary>
        ''' Here the LAN address field is a Boolean flag, while sctUser_Servers holds
        ''' strLANIP_Address as text, so it cannot be copied across directly.
        ''' </summary>
        Public blnLANIP_Address As Boolean
        Public intSecurity_Level As Short
        Public intBenchmark As Short
        Public intBandwidth As Short
        Public strAntivirus As String
        Public strOS_Preset As String
        Public idxLogin_Username As Short
        Public idxLogin_Password As Short
        Public strRunning_Ports As String
        ''' <summary>
        ''' Same reference behaviour as in sctUser_Servers. Copying a data server into a user server
        ''' shares this array unless a new one is built.
        ''' </summary>
        Public Installed_Programs() As Boolean
    End Structure
    ''' <summary>
    ''' The same as sctUser_Companies minus strOwner, blnIS_Bankrupt and intUser_Relationship, plus
    ''' blnGame_Company.
    ''' </summary>
    Public Structure sctData_Companies
        Public blnActive_Record As Boolean
        Public blnGame_Company As Boolean
        Public strName As String
        Public strSector As String

        Public strAgent1 As String
        Public strAgent2 As String
        Public strAgent3 As String    'each phreak's company becomes home company

        '-------------------------------
        Public strServer1 As String 'servers
        Public strServer2 As String
        Public strServer3 As String
        Public strServer4 As String
        '-------------------------------

        Public intAssets As Short 'assets

        'All important affiliate ties
        Public Aff1 As Short
        Public Aff2 As Short
        Public Aff3 As Short
        Public Aff4 As Short
        Public Aff5 As Short
        Public Aff6 As Short
        Public Aff7 As Short
        Public Aff8 As Short
        Public Aff9 As Short
        Public Aff10 As Short

        Public Aff11 As Short
        Public Aff12 As Short
        Public Aff13 As Short
        Public Aff14 As Short
        Public Aff15 As Short
        Public Aff16 As Short
        Public Aff17 As Short
        Public Aff18 As Short
        Public Aff19 As Short
        Public Aff20 As Short

        Public Aff21 As Short
        Public Aff22 As Short
        Public Aff23 As Short
        Public Aff24 As Short
        Public Aff25 As Short
        Public Aff26 As Short
        Public Aff27 As Short
        Public Aff28 As Short
        Public Aff29 As Short
        Public Aff30 As Short

        Public Aff31 As Short
        Public Aff32 As Short
        Public Aff33 As Short
        Public Aff34 As Short
        Public Aff35 As Short
        Public Aff36 As Short
        Public Aff37 As Short
        Public Aff38 As Short
        Public Aff39 As Short
        Public Aff40 As Short
    End Structure

    Public Structure sctData_Ports
        Public blnActive_Record As Boolean
        Public strName As String
        ''' <summary>
        ''' intPort is a Short, so port numbers above 32767 do not fit.
        ''' </summary>
        Public intPort As Short
        Public intLevel As Short
        Public intType As Short
    End Structure

    Public Structure sctData_File_Presets
        Public blnActive_Record As Boolean
        Public strFile_Name As String
        Public strFile_Directory As String
        Public strProgram_Relations As String
        Public strFile_Type As String
        Public intFile_Size As Integer
        Public intEncrypted As Short
        Public intCompressed As Short
        Public blnFile_System As Boolean
        Public strFile_Data As String
    End Structure

    ''' <summary>
    ''' Has exactly the same fields, in the same order, as sctData_File_Presets.
    ''' </summary>
    Public Structure sctData_MCFiles
        Public blnActive_Record As Boolean
        Public strFile_Name As String
        Public strFile_Directory As String
        Public strProgram_Relations As String
        Public strFile_Type As String
        Public intFile_Size As Integer
        Public intEncrypted As Short
        Public intCompressed As Short
        Public blnFile_System As Boolean
        Public strFile_Data As String
    End Structure

    Public Structure sctData_Virus
        Public blnActive_Record As Boolean
        Public strAlias As String '{password}
        Public intMalice As Short
        Public intPrice As Short
        Public intClass As Short
        Public strDescription As String
    End Structure

    Public Structure sctData_Help
        Public blnActive_Record As Boolean
        Public strType As String
        Public strSubject As String
        Public strAssistant_Dialog As String
        Public strTopic As String
        Public strHelp_Data As String
    End Structure

    Public Structure sctData_Dialogs
        Public blnActive_Record As Boolean
        ''' <summary>
        ''' intType is a Short, which is wide enough for the Dialog_Types codes 0 to 28.
        ''' </summary>
        Public intType As Short
        Public strDialog As String
    End Structure

    '==============================================================================
    'Mission Actual Record Containers
    '------------------------------------------------------------------------------
    Public Structure sctMission_Status
        ''' <summary>
        ''' Fourteen missions, each with separate Complete and Failed flags. Both start False, so an
        ''' untried mission has neither flag set, and nothing in the structure stops both from being
        ''' True.
        ''' </summary>
        Public blnMission_Practice1_Complete As Boolean
        Public blnMission_Practice2_Complete As Boolean
        Public blnMission_Practice3_Complete As Boolean
        Public blnMission_Practice4_Complete As Boolean
        Public blnMission_Prove_Your_Worth1_Complete As Boolean
        Public blnMission_Prove_Your_Worth2_Complete As Boolean
        Public blnMission_Prove_Your_Worth3_Complete As Boolean
        Public blnMission_Prove_Your_Worth4_Complete As Boolean
        Public blnMission_Prove_Your_Worth5_Complete As Boolean
        Public blnMission_Footprinting_Complete As Boolean
        Public blnMission_Funding_a_War_Complete As Boolean
        Public blnMission_Reconnaissance_Complete As Boolean
        Public blnMission_Feedback_Complete As Boolean
        Public blnMission_Nuisances_Complete As Boolean
        Public blnMission_Practice1_Failed As Boolean
        Public blnMission_Practice2_Failed As Boolean
        Public blnMission_Practice3_Failed As Boolean
        Public blnMission_Practice4_Failed As Boolean
        Public blnMission_Prove_Your_Worth1_Failed As Boolean
        Public blnMission_Prove_Your_Worth2_Failed As Boolean
        Public blnMission_Prove_Your_Worth3_Failed As Boolean
        Public blnMission_Prove_Your_Worth4_Failed As Boolean
        Public blnMission_Prove_Your_Worth5_Failed As Boolean
        Public blnMission_Footprinting_Failed As Boolean
        Public blnMission_Funding_a_War_Failed As Boolean
        Public blnMission_Reconnaissance_Failed As Boolean
        Public blnMission_Feedback_Failed As Boolean
        Public blnMission_Nuisances_Failed As Boolean
    End Structure
    '==============================================================================


    '==============================================================================
    'MC File Container
    '------------------------------------------------------------------------------
    Public Structure sctMCFiles
        ''' <summary>
        ''' Sixty strings in three groups of twenty (Tag, Insertion and Removal), each numbered 1 to
        ''' 20. As a structure it is copied as a whole along with any record that contains it.
        ''' </summary>
        Public Tag1 As String
        Public Tag2 As String
        Public Tag3 As String
        Public Tag4 As String
        Public Tag5 As String
        Public Tag6 As String
        Public Tag7 As String
        Public Tag8 As String
        Public Tag9 As String
        Public Tag10 As String
        Public Tag11 As String
        Public Tag12 As String
        Public Tag13 As String
        Public Tag14 As String
        Public Tag15 As String
        Public Tag16 As String
        Public Tag17 As String
        Public Tag18 As String
        Public Tag19 As String
        Public Tag20 As String

        Public Insertion1 As String
        Public Insertion2 As String
        Public Insertion3 As String
        Public Insertion4 As String
        Public Insertion5 As String
        Public Insertion6 As String
        Public Insertion7 As String
        Public Insertion8 As String
        Public Insertion9 As String
        Public Insertion10 As String
        Public Insertion11 As String
        Public Insertion12 As String
        Public Insertion13 As String
        Public Insertion14 As String
        Public Insertion15 As String
        Public Insertion16 As String
        Public Insertion17 As String
        Public Insertion18 As String
        Public Insertion19 As String
        Public Insertion20 As String

        Public Removal1 As String
        Public Removal2 As String
        Public Removal3 As String
        Public Removal4 As String
        Public Removal5 As String
        Public Removal6 As String
        Public Removal7 As String
        Public Removal8 As String
        Public Removal9 As String
        Public Removal10 As String
        Public Removal11 As String
        Public Removal12 As String
        Public Removal13 As String
        Public Removal14 As String
        Public Removal15 As String
        Public Removal16 As String
        Public Removal17 As String
        Public Removal18 As String
        Public Removal19 As String
        Public Removal20 As String
    End Structure
    '==============================================================================

End Module
