' Handles the terminal's cheat and developer commands by matching the whole command line against
' fixed phrases and running the matching action on shared game state. Most branches are one-step
' edits to flags, money, files, hardware or mission status, or loops over the game's record
' tables. Only the nested block after the "devmode override" branch is gated: it is reached only
' once blnDEVMODE_Override is set by an earlier call. The Boolean result tells the caller whether
' the text was recognised as a command here.
Imports System.IO

Imports RaltaLia.Kernel
Imports RaltaLia.Form_Operator

Partial Public Class terminal
    Inherits System.Windows.Forms.Form

    Private Function CMD_Cheats() As Boolean

        ' Starts as True and is cleared only in the two fallthrough Else branches, so any matched
        ' phrase reports success even if its action does nothing.
        Dim blnCompleted As Boolean = True

        If strCommand_Line = "down with the demo" Then
            Launch_FBI_Arrest()

        ElseIf strCommand_Line = "internet fraud rules" Then
            'receive 5000 from random count customer
            Dim shtRandom As Short = CShort(RandomNumber.Generate(0, intData_People_Actual_Records - 3))
            Add.db_User_Finance("From", Data_People(shtRandom).strName, Data_People(shtRandom).strAccount_Number, 5000, LocalTime("td"))

        ElseIf strCommand_Line = "com open" Then
            ' The connected flag is set before the downloads, so they run with the internet
            ' already marked as available.
            blnInternet_Connected = True
            Download_PCQ()
            Download_Routing_Table()

        ElseIf strCommand_Line = "evil sunlight" Then
            ' Keeps applying Time_Warp(10, 0, 0) until TimeofDay reports "night", so the clock can
            ' overshoot the exact start of night by up to one step.
            Do Until TimeofDay() = "night"
                Time_Warp(10, 0, 0)
            Loop

        ElseIf strCommand_Line = "who needs sleep" Then
            Do Until TimeofDay() = "day"
                Time_Warp(10, 0, 0)
            Loop

        ElseIf strCommand_Line = LCase("I don't pay for Software") Then
            ' Does nothing when the presets table is empty, because the "first" move fails.
            If Nav.db_Data_File_Presets("first") Then
                Do
                    With Data_File_Presets(idxData_File_Presets)
                        ' Only presets whose program relations text starts with "Week" are copied
                        ' into the user's file archive.
                        If Mid(.strProgram_Relations, 1, 4) = "Week" Then
                            Add.db_User_File_Archive("users", .strFile_Name, .strFile_Directory, .strFile_Type, .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", .blnFile_System, .strFile_Data, True, False, False)
                        End If
                    End With
                Loop Until Nav.db_Data_File_Presets("next") = False
                ' Sorting runs once after all additions rather than after each one.
                Sort.db_User_File_Archive()
            End If

        ElseIf strCommand_Line = LCase("swordfish") Then
            ' Prints the required WAN and LAN credentials between separator lines.
            CMDPrompt("line")
            CMDPrompt("WAN LOGIN USERNAME PASS //////////")
            CMDPrompt("Username: " & strRequired_WAN_Login_Name)
            CMDPrompt("Password: " & strRequired_WAN_Login_Pass)
            CMDPrompt("LAN LOGIN USERNAME PASS //////////")
            CMDPrompt("Username: " & strRequired_LAN_Login_Name)
            CMDPrompt("Password: " & strRequired_LAN_Login_Pass)
            CMDPrompt("line")

        ElseIf strCommand_Line = LCase("timed out") Then
            ' Each use flips the no-trace flag, so entering the phrase twice restores the previous
            ' setting.
            If blnNo_Admin_Trace Then
                blnNo_Admin_Trace = False
                CMDPrompt("Admin Trace Enabled...", "CHEAT")
            Else
                blnNo_Admin_Trace = True
                CMDPrompt("Admin Trace Timed Out...", "CHEAT")
            End If


        ElseIf strCommand_Line = "rush hour" Then
            Refresh_Window_The_Street()

        ElseIf strCommand_Line = "administrator" Then
            blnLogin_Required = False
            CMDPrompt("Computer Login No Longer Required", "Cheat")
            ' The login setting is written to the configuration straight away, so it persists.
            Write_Configurations()

        ElseIf strCommand_Line = "guest" Then
            blnLogin_Required = True
            CMDPrompt("Computer Login Required", "Cheat")
            Write_Configurations()

        ElseIf strCommand_Line = "decipher" Then
            If Nav.db_User_File_Archive("first", True) Then
                Do
                    ' The double negative is true exactly when the file's IP matches the current
                    ' user PC's IP, so only files on the player's own machine lose encryption and
                    ' compression.
                    If Not User_PC(idxUser_PC).strIP <> User_File_Archive(idxUser_File_Archive).strIP_Address Then
                        User_File_Archive(idxUser_File_Archive).intEncrypted = 0
                        User_File_Archive(idxUser_File_Archive).intCompressed = 0
                    End If
                Loop Until Nav.db_User_File_Archive("next", True) = False
            End If

        ElseIf strCommand_Line = "overclock" Then
            ' Moves to the last computer record and then steps back once, so the record used below
            ' is the one just before the last.
            Nav.db_Data_Computers("last")
            Nav.db_Data_Computers("back")
            User_PC(idxUser_PC).strNotebook_Model = Data_Computers(idxData_Computers).strName
            User_PC(idxUser_PC).intBenchmark = Data_Computers(idxData_Computers).intRating
            ' Bandwidth is forced to 1000 and copied into intUser_Bandwidth so both places hold
            ' the same value.
            User_PC(idxUser_PC).intBandwidth = 1000
            intUser_Bandwidth = User_PC(idxUser_PC).intBandwidth
            ' The old notebook is removed before the new hardware entry is added.
            Remove_Old_Notebook()
            Add.db_User_Hardware(Data_Computers(idxData_Computers).strName, False, 0, 0, 0, Data_Computers(idxData_Computers).intSize)

        ElseIf strCommand_Line = "help" Then
            CMD_Help()

        ElseIf strCommand_Line = "debug" Then
            CMDPrompt("Writing Terminal to Debug File...")
            Write_Terminal_Debug(Terminal_IO.Text)

        ElseIf strCommand_Line = "devmode override" Then
            ' This branch is checked before the dev-mode block, so the phrase enables the hidden
            ' commands for the calls that follow.
            blnDEVMODE_Override = True

        ElseIf blnDEVMODE_Override Then
            If strCommand_Line = "skip prove your worth" Then
                Generate_New_Email("[VINCE SENDS DEME INFO]", " ", " ", 2, False)

            ElseIf strCommand_Line = "catch me" Then
                blnAdmin_Alerted = True
                blnSecurity_Alerted = True

            ElseIf strCommand_Line = "ww3 delayed" Then
                ' A False result from Complete_Last_Mission is reported with a message box.
                If Complete_Last_Mission(False) = False Then
                    Message_Prompt("Crap")
                End If

            ElseIf strCommand_Line = "ww3 is on" Then
                If Complete_Last_Mission(True) = False Then
                    Message_Prompt("Crap")
                End If

            ElseIf strCommand_Line = "the time has come" Then
                ' The day offset starts at 5 and grows by one for each matching item, so three
                ' queue items with ID 4 get dates 5, 6 and 7 days ahead.
                Dim shtDay As Short = 5
                ' Walking the queue moves idxUser_QUE, so the index is saved here and restored
                ' afterwards.
                Dim shtSave_QUE_Index As Short = idxUser_QUE
                If Nav.db_User_QUE("first", True) Then
                    Do
                        ' The IsNumeric check comes first so that comparing strID with 4 never has
                        ' to convert non-numeric text.
                        If IsNumeric(User_QUE(idxUser_QUE).strID) Then
                            If User_QUE(idxUser_QUE).strID = 4 Then
                                ' timewarp so System Board QUE item triggers
                                User_QUE(idxUser_QUE).strTime_Date = FutureTime(shtDay)
                                shtDay += 1
                            End If
                        End If
                    Loop Until Nav.db_User_QUE("next", True) = False
                End If
                idxUser_QUE = shtSave_QUE_Index

            ElseIf strCommand_Line = LCase("timewarp") Then
                'Adds Advance One Day Item to User_QUE Stack.
                'Advances One Day.
                QCheck.Perge(1)
                ' Pending queue entries for IDs 1 and 2 are purged before the warp and re-added
                ' one day ahead afterwards, so there is one of each.
                QCheck.Perge(2)
                CMDPrompt("Advancing Game Time by 1 Day", "Cheat")
                ' DoEvents lets the prompt appear before the time warp runs.
                DoEvents()
                ' The prompt above calls this call a one-day advance.
                Time_Warp(0, 0, 1)
                Add.db_User_QUE(1, FutureTime(1))
                Add.db_User_QUE(2, FutureTime(1))

            ElseIf strCommand_Line = "the creator" Then
                ' Runs 16 times, each time generating a week of past files on a randomly chosen
                ' server and then advancing time.
                For shtLoop As Short = 0 To 15
                    Generate_Server_File_Archive(User_Servers(RandomNumber.Generate(0, intUser_Servers_Records)).strWANIP_Address, "PastTime", "1 Week")
                    Time_Advance()
                Next

            ElseIf Mid(strCommand_Line, 1, Len("timewarp")) = Mid("timewarp", 1, Len("timewarp")) Then
                ' Specify new day yourself
                strArgument1 = Mid(strCommand_Line, Len("timewarp") + 1, 1)
                ' A non-numeric or missing digit does nothing, but the command still reports
                ' success.
                If IsNumeric(strArgument1) Then
                    QCheck.Perge(1)
                    QCheck.Perge(2)
                    CMDPrompt("Advancing Game Time by " & strArgument1 & " Day(s)", "Cheat")
                    DoEvents()
                    Time_Warp(0, 0, strArgument1)
                    Add.db_User_QUE(1, FutureTime(1))
                    Add.db_User_QUE(2, FutureTime(1))
                End If

            ElseIf strCommand_Line = "i don't even see the code" Then
                ' The RFE enabled flag is flipped before Convert_Databases runs, so the conversion
                ' sees the new setting; disabling reports decryption and enabling reports
                ' encryption.
                If RFE.Enabled Then
                    RFE.Enabled = False

                    PauseGame(True)

                    Convert_Databases()

                    PauseGame(False)

                    CMDPrompt("Databases Have been Decrypted")

                Else

                    RFE.Enabled = True

                    CMDPrompt("Converting Databases Please be Patient")

                    ' Lets the "please be patient" prompt appear before the game pauses for the
                    ' conversion.
                    DoEvents()

                    PauseGame(True)

                    Convert_Databases()

                    ' The game is unpaused only after Convert_Databases returns.
                    PauseGame(False)

                    CMDPrompt("Databases Have been Encrypted")

                End If
            ElseIf strCommand_Line = "mc#practice1" Then
                ' The "mc#" phrases each mark one mission as completed, and the matching "mf#"
                ' phrases mark the same mission as failed.
                Mission_Status.blnMission_Practice1_Complete = True
            ElseIf strCommand_Line = "mc#practice2" Then
                Mission_Status.blnMission_Practice2_Complete = True
            ElseIf strCommand_Line = "mc#practice3" Then
                Mission_Status.blnMission_Practice3_Complete = True
            ElseIf strCommand_Line = "mc#practice4" Then
                Mission_Status.blnMission_Practice4_Complete = True

            ElseIf strCommand_Line = "mc#pyw1" Then
                Mission_Status.blnMission_Prove_Your_Worth1_Complete = True
            ElseIf strCommand_Line = "mc#pyw2" Then
                Mission_Status.blnMission_Prove_Your_Worth2_Complete = True
            ElseIf strCommand_Line = "mc#pyw3" Then
                Mission_Status.blnMission_Prove_Your_Worth3_Complete = True
            ElseIf strCommand_Line = "mc#pyw4" Then
                Mission_Status.blnMission_Prove_Your_Worth4_Complete = True
            ElseIf strCommand_Line = "mc#pyw5" Then
                Mission_Status.blnMission_Prove_Your_Worth5_Complete = True

            ElseIf strCommand_Line = "mc#footprinting" Then
                Mission_Status.blnMission_Footprinting_Complete = True
            ElseIf strCommand_Line = "mc#fundingawar" Then
                Mission_Status.blnMission_Funding_a_War_Complete = True
            ElseIf strCommand_Line = "mc#recon" Then
                Mission_Status.blnMission_Reconnaissance_Complete = True
            ElseIf strCommand_Line = "mc#feedback" Then
                Mission_Status.blnMission_Feedback_Complete = True
            ElseIf strCommand_Line = "mc#nuisances" Then
                Mission_Status.blnMission_Nuisances_Complete = True

            ElseIf strCommand_Line = "mf#practice1" Then
                ' Setting a failed flag does not clear the matching completed flag, so both can be
                ' True.
                Mission_Status.blnMission_Practice1_Failed = True
            ElseIf strCommand_Line = "mf#practice2" Then
                Mission_Status.blnMission_Practice2_Failed = True
            ElseIf strCommand_Line = "mf#practice3" Then
                Mission_Status.blnMission_Practice3_Failed = True
            ElseIf strCommand_Line = "mf#practice4" Then
                Mission_Status.blnMission_Practice4_Failed = True

            ElseIf strCommand_Line = "mf#pyw1" Then
                Mission_Status.blnMission_Prove_Your_Worth1_Failed = True
            ElseIf strCommand_Line = "mf#pyw2" Then
                Mission_Status.blnMission_Prove_Your_Worth2_Failed = True
            ElseIf strCommand_Line = "mf#pyw3" Then
                Mission_Status.blnMission_Prove_Your_Worth3_Failed = True
            ElseIf strCommand_Line = "mf#pyw4" Then
                Mission_Status.blnMission_Prove_Your_Worth4_Failed = True
            ElseIf strCommand_Line = "mf#pyw5" Then
                Mission_Status.blnMission_Prove_Your_Worth5_Failed = True

            ElseIf strCommand_Line = "mf#footprinting" Then
                Mission_Status.blnMission_Footprinting_Failed = True
            ElseIf strCommand_Line = "mf#fundingawar" Then
                Mission_Status.blnMission_Funding_a_War_Failed = True
            ElseIf strCommand_Line = "mf#recon" Then
                Mission_Status.blnMission_Reconnaissance_Failed = True
            ElseIf strCommand_Line = "mf#feedback" Then
                Mission_Status.blnMission_Feedback_Failed = True
            ElseIf strCommand_Line = "mf#nuisances" Then
                Mission_Status.blnMission_Nuisances_Failed = True

            Else
                ' An unknown phrase in dev mode reports no match.
                blnCompleted = False
            End If

        Else
            ' Without dev mode, any phrase not matched above reports no match, including the
            ' dev-only phrases.
            blnCompleted = False
        End If

        ' A True result means the text was handled as a cheat command.
        Return blnCompleted

    End Function

End Class
