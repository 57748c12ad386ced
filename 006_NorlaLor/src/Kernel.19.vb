Partial Module Kernel

#Region "File Contents"
    ''' <summary>
    ''' Reads the infection header of the current archive record: "infected:" + virus name and code
    ''' sequence padded to 20 + infection code padded to 3 (Launching_Virus). Both come back trimmed.
    ''' </summary>
    Public Function IS_Infected(ByRef strVirus_Name As String, ByRef strInfect_Code As String) As Boolean
        Dim strData As String = User_File_Archive(idxUser_File_Archive).strFile_Data
        If Mid(strData, 1, Len("infected:")) <> "infected:" Then Return False
        strVirus_Name = Mid(strData, Len("infected:") + 1, 20).Trim
        strInfect_Code = Mid(strData, Len("infected:") + 21, 3).Trim
        Return True
    End Function

    ''' <summary>
    ''' A virus body (.vrs, .trj or .wrm) in the player's PCQ vault, by archive index.
    ''' </summary>
    Public Function IS_RawVirus(ByVal idxFile As Short) As Boolean
        With User_File_Archive(idxFile)
            Return .strIP_Address = User_PC(idxUser_PC).strIP AndAlso .strFile_Directory.ToLower = "c:\programs\pcq\vault\" _
                AndAlso (.strFile_Type = ".vrs" OrElse .strFile_Type = ".trj" OrElse .strFile_Type = ".wrm")
        End With
    End Function
    ''' <summary>
    ''' The same by full path on the player's PC. The archive cursor is kept.
    ''' </summary>
    Public Function IS_RawVirus(ByVal strFile_Path As String) As Boolean
        Dim idxOrigin As Short = idxUser_File_Archive
        If Search.db_User_File_Archive(strFile_Path, "users", False) Then IS_RawVirus = IS_RawVirus(idxUser_File_Archive)
        idxUser_File_Archive = idxOrigin
    End Function

    ''' <summary>
    ''' Data "extracttopcq:&lt;name&gt;&lt;ext&gt;" (the PCQ mails). With blnExtract the virus body goes
    ''' into the vault and the virus is marked Contained; the outcome is told by prompt, or on the
    ''' terminal when blnSilent.
    ''' </summary>
    Public Function IS_Virus_Self_Extractor(ByVal strFile_Data As String, Optional ByVal blnSilent As Boolean = True, Optional ByVal blnExtract As Boolean = False) As Boolean
        If Mid(strFile_Data, 1, Len("extracttopcq:")) <> "extracttopcq:" Then Return False
        If blnExtract Then
            Dim strFile_Name As String = Mid(strFile_Data, Len("extracttopcq:") + 1)
            Dim strMessage As String
            Dim idxOrigin As Short = idxUser_Virus
            If Not Authenticate_GSI_Program_Launcher("pcq") Then
                strMessage = "PCQ is required to extract " & strFile_Name & "."
            ElseIf Search.db_User_Virus(Mid(strFile_Name, 1, Len(strFile_Name) - 4)) Then
                Add.db_User_File_Archive("users", strFile_Name, "c:\programs\pcq\vault\", Mid(strFile_Name, Len(strFile_Name) - 3), _
                    User_Virus(idxUser_Virus).decSize, 0, 0, "Get Local Date", False, "", True, True, True)
                User_Virus(idxUser_Virus).strStatus = "Contained"
                strMessage = strFile_Name & " extracted to the PCQ vault."
            Else
                strMessage = strFile_Name & " could not be extracted."
            End If
            idxUser_Virus = idxOrigin
            If blnSilent Then Form_Operator.CMDPrompt(strMessage) Else Form_Operator.Message_Prompt(strMessage, False, 1, False, True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Exploit scripts hold "script:&lt;port&gt;" (e.g. "script:21"); the port is handed back.
    ''' </summary>
    Public Function IS_Script(ByVal strFile_Data As String, Optional ByRef strPort As String = "") As Boolean
        If Mid(strFile_Data, 1, Len("script:")) <> "script:" Then Return False
        strPort = Mid(strFile_Data, Len("script:") + 1).Trim
        Return True
    End Function

    ''' <summary>
    ''' An installed program's executable holds its relation (e.g. "pscan", "pcq") as data, the
    ''' same as its preset. With blnExecute it is launched when it passes
    ''' Authenticate_GSI_Program_Launcher: PCQ opens its window, the others run in the terminal.
    ''' </summary>
    Public Function IS_Program_Launcher(ByVal strFile_Data As String, Optional ByVal blnExecute As Boolean = False) As Boolean
        Dim idxOrigin As Short = idxData_File_Presets
        If strFile_Data <> "" AndAlso Nav.db_Data_File_Presets("first") Then
            Do
                With Data_File_Presets(idxData_File_Presets)
                    If .strFile_Data = strFile_Data AndAlso .strProgram_Relations.ToLower = strFile_Data.ToLower Then IS_Program_Launcher = True
                End With
            Loop Until IS_Program_Launcher OrElse Not Nav.db_Data_File_Presets("next")
        End If
        idxData_File_Presets = idxOrigin
        If IS_Program_Launcher AndAlso blnExecute AndAlso Authenticate_GSI_Program_Launcher(strFile_Data) Then
            If strFile_Data.ToLower = "pcq" Then Launch_PCQ(-1) Else Launch_Terminal()
        End If
    End Function

    ''' <summary>
    ''' Executables, libraries and system files are the ones a program cannot run without.
    ''' </summary>
    Public Function IS_File_Program_Critical(ByVal strFile_Type As String) As Boolean
        strFile_Type = strFile_Type.ToLower
        Return strFile_Type = ".exe" OrElse strFile_Type = ".dll" OrElse strFile_Type = ".sys"
    End Function

    ''' <summary>
    ''' A server's quarantine record holds "quarantine:" and the names quarantined, space separated.
    ''' </summary>
    Public Function IS_Quarantine_Record(ByVal idxFile As Short) As Boolean
        Return Mid(Replace_Linked_File_Data(idxFile, False), 1, Len("quarantine:")) = "quarantine:"
    End Function

    ''' <summary>
    ''' The player's global quarantine record (directory "quarantine", name "global") lists the name.
    ''' </summary>
    Public Function IS_Virus_Globally_Quarantined(ByVal strVirus_Name As String) As Boolean
        Dim idxOrigin As Short = idxUser_File_Archive
        If Search.db_User_File_Archive("quarantineglobal", "users", False) Then
            IS_Virus_Globally_Quarantined = Array.IndexOf(Split(User_File_Archive(idxUser_File_Archive).strFile_Data, " "), strVirus_Name) > -1
        End If
        idxUser_File_Archive = idxOrigin
    End Function

    ''' <summary>
    ''' The server's quarantine record at idxQuarantine lists the name. -1 and -2 (none) give False.
    ''' </summary>
    Public Function IS_Virus_Remotely_Quarantined(ByVal idxQuarantine As Short, ByVal strVirus_Name As String) As Boolean
        If idxQuarantine < 0 Then Return False
        Return Array.IndexOf(Split(Mid(Replace_Linked_File_Data(idxQuarantine, False), Len("quarantine:") + 1), " "), strVirus_Name) > -1
    End Function

    ''' <summary>
    ''' By index: the virus body is in the player's PCQ vault.
    ''' </summary>
    Public Function IS_Virus_In_PCQ_Vault(ByVal idxVirus As Short) As Boolean
        Return IS_RawVirus("c:\programs\pcq\vault\" & User_Virus(idxVirus).strName & Virus_Extension(User_Virus(idxVirus).strClass))
    End Function
    ''' <summary>
    ''' The same by name. The virus cursor is kept.
    ''' </summary>
    Public Function IS_Virus_In_PCQ_Vault(ByVal strVirus_Name As String) As Boolean
        Dim idxOrigin As Short = idxUser_Virus
        If Search.db_User_Virus(strVirus_Name) Then IS_Virus_In_PCQ_Vault = IS_Virus_In_PCQ_Vault(idxUser_Virus)
        idxUser_Virus = idxOrigin
    End Function

    ''' <summary>
    ''' The path is where a preset file of that relation lies under this OS: a literal directory, or
    ''' "(programs)\", "(system)\" or "(documents)\" mapped to the OS folders. An empty relation
    ''' stands for the OS itself.
    ''' </summary>
    Public Function IS_Preset_Derived(ByVal strFile_Path As String, ByVal strOS As String, ByVal strProgram_Relations As String) As Boolean
        Dim idxOrigin As Short = idxData_File_Presets
        Dim strDirectory As String
        If strProgram_Relations = "" Then strProgram_Relations = strOS
        strFile_Path = strFile_Path.ToLower
        If Nav.db_Data_File_Presets("first") Then
            Do
                With Data_File_Presets(idxData_File_Presets)
                    If .strProgram_Relations.ToLower = strProgram_Relations.ToLower Then
                        strDirectory = .strFile_Directory.ToLower
                        If strDirectory.StartsWith("(programs)\") Then
                            strDirectory = Retrieve_OS_Programs_DIR(strOS) & Mid(strDirectory, Len("(programs)") + 2)
                        ElseIf strDirectory.StartsWith("(system)\") Then
                            strDirectory = Retrieve_OS_System_DIR(strOS) & Mid(strDirectory, Len("(system)") + 2)
                        ElseIf strDirectory.StartsWith("(documents)\") Then
                            strDirectory = Retrieve_OS_Documents_DIR(strOS) & Mid(strDirectory, Len("(documents)") + 2)
                        End If
                        If (strDirectory & .strFile_Name).ToLower = strFile_Path Then IS_Preset_Derived = True
                    End If
                End With
            Loop Until IS_Preset_Derived OrElse Not Nav.db_Data_File_Presets("next")
        End If
        idxData_File_Presets = idxOrigin
    End Function
#End Region

#Region "Network"
    ''' <summary>
    ''' A known server that is operable. idxUser_Servers is left on the server found.
    ''' </summary>
    Public Function IS_Active_IP_Address(ByVal strWANIP_Address As String) As Boolean
        Return Search.db_User_Servers(strWANIP_Address, False) AndAlso User_Servers(idxUser_Servers).blnSystem_Operable
    End Function

    ''' <summary>
    ''' The port is in the server's running ports ("21*80*"). idxUser_Servers is left on the server.
    ''' </summary>
    Public Function IS_Running_Port(ByVal strWANIP_Address As String, ByVal strPort As String) As Boolean
        If Not Search.db_User_Servers(strWANIP_Address, False) Then Return False
        Return Array.IndexOf(Split(User_Servers(idxUser_Servers).strRunning_Ports & "", "*"), CStr(strPort).Trim) > -1
    End Function

    ''' <summary>
    ''' The port is in the server's open ports ("21*80*"), opened by exploit scripts.
    ''' </summary>
    Public Function IS_Open_Port(ByVal idxServer As Short, ByVal strPort As String) As Boolean
        Return Array.IndexOf(Split(User_Servers(idxServer).strOpen_Ports & "", "*"), CStr(strPort).Trim) > -1
    End Function

    ''' <summary>
    ''' Sets the server's running ports to every Data_Ports port whose level is within its security
    ''' level. Without blnRegenerate a server that already runs ports keeps them.
    ''' </summary>
    Public Function Generate_User_Server_Ports(ByVal strWANIP_Address As String, Optional ByVal blnRegenerate As Boolean = False) As Boolean
        Dim idxOrigin As Short = idxData_Ports
        Dim strPorts As String = ""
        If Not Search.db_User_Servers(strWANIP_Address, False) Then Return False
        If blnRegenerate = False AndAlso User_Servers(idxUser_Servers).strRunning_Ports <> "" Then Return True
        If Nav.db_Data_Ports("first") Then
            Do
                If Data_Ports(idxData_Ports).intLevel <= User_Servers(idxUser_Servers).intSecurity_Level Then strPorts &= Data_Ports(idxData_Ports).intPort & "*"
            Loop While Nav.db_Data_Ports("next")
        End If
        idxData_Ports = idxOrigin
        User_Servers(idxUser_Servers).strRunning_Ports = strPorts
        Return True
    End Function

    ''' <summary>
    ''' The story servers of Data_Servers, which are never wiped.
    ''' </summary>
    Public Function IS_Game_Server(ByVal strWANIP_Address As String) As Boolean
        Return Search.db_Data_Servers(strWANIP_Address, True)
    End Function

    ''' <summary>
    ''' A server is destroyed when none of its preset files is left intact.
    ''' </summary>
    Public Function IS_Server_Destroyed(ByVal idxServer As Short) As Boolean
        Return Retrieve_Server_Integrity(User_Servers(idxServer).strWANIP_Address) <= 0
    End Function
#End Region

#Region "Text"
    ''' <summary>
    ''' Shows the tags of mails and documents as the player's name and companies
    ''' (as Check_Email_For_Identifiers does).
    ''' </summary>
    Public Function Remove_GAME_Identifiers(ByVal strText As String) As String
        If strText = "" Then Return strText
        With User_Data(idxUser_Data)
            Return strText.Replace("%USER", .strName).Replace("%SOURCE", .strSOURCE_Company).Replace("%RIVAL", .strRIVAL_Company)
        End With
    End Function
    ''' <summary>
    ''' The inverse, before edited text is stored.
    ''' </summary>
    Public Function Return_GAME_Identifiers(ByVal strText As String) As String
        If strText = "" Then Return strText
        With User_Data(idxUser_Data)
            If .strName <> "" Then strText = strText.Replace(.strName, "%USER")
            If .strSOURCE_Company <> "" Then strText = strText.Replace(.strSOURCE_Company, "%SOURCE")
            If .strRIVAL_Company <> "" Then strText = strText.Replace(.strRIVAL_Company, "%RIVAL")
        End With
        Return strText
    End Function
#End Region

#Region "Launchers"
    ''' <summary>
    ''' The installed program of this relation (its executable holds the relation as data) is on the
    ''' player's PC and is neither encrypted, compressed nor infected. The archive cursor is kept.
    ''' </summary>
    Public Function Authenticate_GSI_Program_Launcher(ByVal strProgram_Relations As String) As Boolean
        Dim idxOrigin As Short = idxUser_File_Archive
        If Search.db_User_File_Archive_Data(strProgram_Relations, "users", False, True) Then
            With User_File_Archive(idxUser_File_Archive)
                Authenticate_GSI_Program_Launcher = .intEncrypted = 0 AndAlso .intCompressed = 0 AndAlso Not IS_Infected("", "")
            End With
        End If
        idxUser_File_Archive = idxOrigin
    End Function
    Public Function Authenticate_IXTADOR_Program_Launcher(ByVal strProgram_Relations As String) As Boolean
        Return Authenticate_GSI_Program_Launcher(strProgram_Relations)
    End Function
#End Region

End Module
