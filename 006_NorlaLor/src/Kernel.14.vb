' Holds part of the Ques class: the numeric codes that name its queue events, the copying of
' stored affiliation values back into user company records, and the stepwise hardening of a user
' server. Upgrade_Server picks a tier from how many times the server has been hacked, then calls
' the single-step helpers for antivirus, OS, CPU and security level. All of these work on the
' shared User_Servers array by index. The module also declares the record layout for one
' task-manager entry.
Partial Module Kernel
    Partial Public Class Ques

        ''' <summary>
        ''' The constants are shared members, so they are read through the type name; only IDS takes
        ''' space in an instance.
        ''' </summary>
        Public Structure sctQUE_Identifiers
            Dim IDS As String
            ''' <summary>
            ''' Pre_Evaluate_Mission sits beside Evaluate_Mission but uses 36, between
            ''' Virus_Breakout and Loose_Virus. Across all lines the codes 0 through 47 each appear
            ''' once, so a new code should take 48 to stay distinct.
            ''' </summary>
            Public Const CMDPrompt As Short = 0, Refresh_Dynamic_Streets As Short = 1, Check_SS_Subscription As Short = 2, Inactive_Mission As Short = 3, Evaluate_Mission As Short = 4, Pre_Evaluate_Mission As Short = 36, Alert_Admin As Short = 5, Admin_Trace As Short = 6, Refresh_Terminal As Short = 7, Create_Email As Short = 8, Program_Login_Generator As Short = 9, Program_Library_Generator As Short = 10, Expire_Server As Short = 11, Check_Server_Integrity As Short = 12
            Public Const Antivirus_Passive_Scan As Short = 13, Antivirus_Active_Scan As Short = 14, Launch_Virus As Short = 15, Launch_Virus_Via_Email As Short = 16, Launch_Exploit_Script As Short = 17
            Public Const CMD_Upload As Short = 18, CMD_Download As Short = 19, CMD_Copy As Short = 20, Program_IPScan As Short = 21, Program_PScan As Short = 22
            Public Const Program_Decrypt As Short = 23, Program_Encrypt As Short = 24, Program_Decompress As Short = 25, Program_Compress As Short = 26, Create_New_SS_Programs As Short = 27, Collect_SS_Fees As Short = 28, Build_Virus As Short = 29, Recode_Virus As Short = 30, Note_Alarm As Short = 31, Collect_Loan_Ammount As Short = 32, Company_Affiliations_Scramble As Short = 33, Refresh_Server_WANIP As Short = 34, Virus_Breakout As Short = 35
            Public Const Loose_Virus As Short = 37, News_Broadcast As Short = 38, Demo_Mode_Over As Short = 39, Force_User_To_Prison As Short = 40, User_IS_Being_Killed As Short = 41, Auto_Disconnect_User As Short = 42, Generate_Static_Game_Mission4 As Short = 43, Bank_Servers_Going_Offline As Short = 44, Apocalypse_Begins As Short = 45, Delayed_Game_CRC_Verifier As Short = 46, End_Game As Short = 47
        End Structure

        ''' <summary>
        ''' Copies 40 affiliation columns into each user company record. Rows are read in the order
        ''' Load_AFF_Values wrote them, so the player's first company takes row 1, and Aff needs
        ''' columns 1 to 40 and a row for every record. If "first" finds no record, nothing is copied.
        ''' </summary>
        Private Sub Return_AFF_Values(ByVal Aff As Array)

            ' Counts the records already filled; row jcx + 1 is read, so row 0 of Aff is never
            ' used.
            Dim jcx As Short = 0
            ' The With block reads idxUser_Companies after each navigation call, so the loop
            ' depends on "first" and "next" moving that index.
            If Nav.db_User_Companies("first", True) = True Then
                Do
                    With User_Companies(idxUser_Companies)
                        ' Two-subscript indexing on a plain Array parameter is resolved at run
                        ' time, so a wrong rank or a short row count fails when it runs, not when
                        ' it compiles.
                        .Aff1 = Aff(jcx + 1, 1)
                        .Aff2 = Aff(jcx + 1, 2)
                        .Aff3 = Aff(jcx + 1, 3)
                        .Aff4 = Aff(jcx + 1, 4)
                        .Aff5 = Aff(jcx + 1, 5)
                        .Aff6 = Aff(jcx + 1, 6)
                        .Aff7 = Aff(jcx + 1, 7)
                        .Aff8 = Aff(jcx + 1, 8)
                        .Aff9 = Aff(jcx + 1, 9)
                        .Aff10 = Aff(jcx + 1, 10)
                        .Aff11 = Aff(jcx + 1, 11)
                        .Aff12 = Aff(jcx + 1, 12)
                        .Aff13 = Aff(jcx + 1, 13)
                        .Aff14 = Aff(jcx + 1, 14)
                        .Aff15 = Aff(jcx + 1, 15)
                        .Aff16 = Aff(jcx + 1, 16)
                        .Aff17 = Aff(jcx + 1, 17)
                        .Aff18 = Aff(jcx + 1, 18)
                        .Aff19 = Aff(jcx + 1, 19)
                        .Aff20 = Aff(jcx + 1, 20)
                        .Aff21 = Aff(jcx + 1, 21)
                        .Aff22 = Aff(jcx + 1, 22)
                        .Aff23 = Aff(jcx + 1, 23)
                        .Aff24 = Aff(jcx + 1, 24)
                        .Aff25 = Aff(jcx + 1, 25)
                        .Aff26 = Aff(jcx + 1, 26)
                        .Aff27 = Aff(jcx + 1, 27)
                        .Aff28 = Aff(jcx + 1, 28)
                        .Aff29 = Aff(jcx + 1, 29)
                        .Aff30 = Aff(jcx + 1, 30)
                        .Aff31 = Aff(jcx + 1, 31)
                        .Aff32 = Aff(jcx + 1, 32)
                        .Aff33 = Aff(jcx + 1, 33)
                        .Aff34 = Aff(jcx + 1, 34)
                        .Aff35 = Aff(jcx + 1, 35)
                        .Aff36 = Aff(jcx + 1, 36)
                        .Aff37 = Aff(jcx + 1, 37)
                        .Aff38 = Aff(jcx + 1, 38)
                        .Aff39 = Aff(jcx + 1, 39)
                        .Aff40 = Aff(jcx + 1, 40)
                    End With
                    ' Moves to the next row so it stays in step with the next record.
                    jcx += 1
                Loop Until Nav.db_User_Companies("next", True) = False
            End If

        End Sub

        Private Sub Upgrade_Server(ByVal idxServer As Short)

            ' The hack count is read once, and only this copy decides the tier.
            Dim intTimes_Hacked As Short
            intTimes_Hacked = User_Servers(idxServer).intTimes_Hacked

            ' Both login indices are redrawn on every call, even when no tier below matches (count
            ' 0 or less). They are drawn independently, so they may differ.
            User_Servers(idxServer).idxLogin_Username = RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)
            User_Servers(idxServer).idxLogin_Password = RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)

            ' Tiers are tested from highest to lowest, so only one branch runs. For example, a
            ' count of 8 fails > 12 and > 9, then takes the > 6 branch.
            If intTimes_Hacked > 12 Then
                Upgrade_AV(idxServer)
                Upgrade_OS(idxServer)
                Upgrade_CPU(idxServer)
                Upgrade_Security_Level(idxServer)
                ' The firewall is switched on only once. The LAN IP is derived from the WAN
                ' address at that moment, and a server that already has a firewall keeps its LAN
                ' IP.
                If User_Servers(idxServer).blnFirewall = False Then
                    User_Servers(idxServer).blnFirewall = True
                    User_Servers(idxServer).strLANIP_Address = Generate_LANIP_Address(User_Servers(idxServer).strWANIP_Address)
                End If
            ElseIf intTimes_Hacked > 9 Then
                Upgrade_AV(idxServer)
                Upgrade_OS(idxServer)
                Upgrade_CPU(idxServer)
                Upgrade_Security_Level(idxServer)
            ElseIf intTimes_Hacked > 6 Then
                Upgrade_AV(idxServer)
                Upgrade_OS(idxServer)
                Upgrade_CPU(idxServer)
                If User_Servers(idxServer).blnFirewall = False Then
                    User_Servers(idxServer).blnFirewall = True
                    User_Servers(idxServer).strLANIP_Address = Generate_LANIP_Address(User_Servers(idxServer).strWANIP_Address)
                End If
            ElseIf intTimes_Hacked > 3 Then
                Upgrade_AV(idxServer)
                Upgrade_Security_Level(idxServer)
            ElseIf intTimes_Hacked >= 1 Then
                Upgrade_AV(idxServer)
                Upgrade_CPU(idxServer)
            End If

        End Sub

        ''' <summary>
        ''' Moves one step along AV1 to AV5; AV5, or any name outside the chain, is left unchanged.
        ''' </summary>
        Private Sub Upgrade_AV(ByVal idxServer As Short)

            If User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV1 Then
                User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV2
            ElseIf User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV2 Then
                User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV3
            ElseIf User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV3 Then
                User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV4
            ElseIf User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV4 Then
                User_Servers(idxServer).strAntivirus = CFG.Antiviruses.AV5
            End If

        End Sub

        ''' <summary>
        ''' Moves one step from OS(0) to OS(3). A server already on OS(3), or on a preset outside
        ''' the first four, keeps its preset.
        ''' </summary>
        Private Sub Upgrade_OS(ByVal idxServer As Short)

            If User_Servers(idxServer).strOS_Preset = CFG.OS(0).Name Then
                User_Servers(idxServer).strOS_Preset = CFG.OS(1).Name
            ElseIf User_Servers(idxServer).strOS_Preset = CFG.OS(1).Name Then
                User_Servers(idxServer).strOS_Preset = CFG.OS(2).Name
            ElseIf User_Servers(idxServer).strOS_Preset = CFG.OS(2).Name Then
                User_Servers(idxServer).strOS_Preset = CFG.OS(3).Name
            End If

        End Sub

        Private Sub Upgrade_CPU(ByVal idxServer As Short)

            User_Servers(idxServer).intBenchmark += 10
            ' Caps the score at 100, so 95 becomes 105 and is then clamped to 100.
            If User_Servers(idxServer).intBenchmark > 100 Then User_Servers(idxServer).intBenchmark = 100

        End Sub

        Private Sub Upgrade_Security_Level(ByVal idxServer As Short)

            ' The level stops at 3; at 3 neither the level nor the ports change.
            If User_Servers(idxServer).intSecurity_Level < 3 Then
                User_Servers(idxServer).intSecurity_Level += 1
                ' Ports are regenerated only when the level actually rises and the record is not
                ' flagged blnIS_Server.
                If User_Servers(idxServer).blnIS_Server = False Then
                    Generate_User_Server_Ports(User_Servers(idxServer).strWANIP_Address, True)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Dim inside a Structure declares public fields, so every member of a task entry can be read
    ''' and written directly.
    ''' </summary>
    Public Structure sctTask_Manager
        Dim blnActive_Record As Boolean
        Dim strTask_Name As String
        Dim intPriority As Short
        Dim intCPU_Usage As Short
        Dim intETA_In_Minutes As Short
        ''' <summary>
        ''' String fields that are never assigned stay Nothing.
        ''' </summary>
        Dim strOptional_Data1 As String
        Dim strOptional_Data2 As String
        Dim blnUser_Initiated As Boolean
    End Structure

End Module
