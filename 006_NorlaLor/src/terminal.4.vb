' Implements terminal commands for a simulated network: reconnecting, downloading, uploading,
' copying, deleting and renaming archive files, launching and scanning PCQ entries, moving up a
' directory and logging in to a remote host. The commands take no parameters and work on shared
' form state, chiefly strCommand_Arguments, strCurrent_Host_WAN_IP and the connection flags, and
' report through Form_Operator.CMDPrompt. Much of the timed work is not done here but scheduled
' through Add.db_User_QUE with a numeric code and a FutureTime, so its effects appear later. The
' archive commands rely on the search and existence helpers leaving idxUser_File_Archive on the
' matching record, which later lines read and the delete walk moves. Several commands return
' silently while blnAwaiting_Firewall_Bypass is set.
Partial Public Class terminal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls CMD_Disconnect(True) before anything else, then picks success or error from building,
    ''' LAN and demo-mode state. blnInternet_Connected is set at once while the matching message is
    ''' only queued, so the flag changes before the user sees the outcome.
    ''' </summary>
    Private Sub CMD_Reconnect()

        CMD_Disconnect(True)

        Form_Operator.CMDPrompt("Establishing Internet Connection...", "LINK", 0, 1, 1)

        ' Any one of an infiltrated building, a LAN link or an unfinished demo mode allows a
        ' connection attempt; only when all three are false does the outer Else report an error.
        If blnBuilding_Infiltrated = True Or blnConnected_To_Lan = True Or User_Data(idxUser_Data).blnDemo_Mode_Over = False Then 'Our Modem has been Turned Off.

            ' Even inside the allowed case, unfinished demo mode fails when the assistant window
            ' is active and there is no LAN link; demo not over, assistant active and LAN false
            ' gives an error.
            If User_Data(idxUser_Data).blnDemo_Mode_Over = False And Form_Operator.blnWindow_Assistant_ACTIVE = True And blnConnected_To_Lan = False Then

                Add.db_User_QUE(0, FutureTime(3, 0, 0, False, False), "Connection Error", "ERROR", "")
                blnInternet_Connected = False 'NO MODEM SIGNAL

            Else

                Add.db_User_QUE(0, FutureTime(3, 0, 0, False, False), "Connection Established", "LINK", "")
                ' A second entry with code 7 and blank texts is scheduled with the same FutureTime
                ' arguments as the success message.
                Add.db_User_QUE(7, FutureTime(3, 0, 0, False, False), "", "", "")
                blnInternet_Connected = True

            End If 'DEMO MODE


        Else 'Disasterd or Normal Building.....

            Add.db_User_QUE(0, FutureTime(3, 0, 0, False, False), "Connection Error", "ERROR", "")
            blnInternet_Connected = False 'NO MODEM SIGNAL

        End If

    End Sub

    ''' <summary>
    ''' Schedules downloads of one archive file, or of every file listed under a directory, from the
    ''' current remote host. Each file gets a code 19 queue entry, and the printed ETA in minutes
    ''' grows with file size over intUser_Bandwidth.
    ''' </summary>
    Private Sub CMD_Download()

        If blnAwaiting_Firewall_Bypass = True Then Exit Sub

        Dim intFile_Count As Short
        ' Starts at 1 so even a tiny file shows at least one minute.
        Dim intDownload_Timeline As Short = 1
        ' Bound 100 gives 101 slots, 0 to 100; slots never filled stay Nothing, which VB compares
        ' equal to "", so the loop below stops at the first unused slot.
        Dim strDirectory_Array(100) As String 'Holds a maximum of 100 files.

        If blnInternet_Connected = True Then

            ' Downloading is refused when the current host is the user's own PC address.
            If strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP Then

                ' On success the lines below read the record at idxUser_File_Archive, so the
                ' search must leave the index on the found file.
                If Search.db_User_File_Archive(strCommand_Arguments, strCurrent_Host_WAN_IP, False) Then

                    If User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]" Then 'Multiple File Download....

                        If Retrieve_Directory_Contents(User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name, strCurrent_Host_WAN_IP, strDirectory_Array) Then

                            intFile_Count = 0

                            ' Stops at the first empty entry; names the search cannot find are
                            ' skipped silently but still advance the counter.
                            Do Until strDirectory_Array(intFile_Count) = ""

                                If Search.db_User_File_Archive(strDirectory_Array(intFile_Count), strCurrent_Host_WAN_IP, False) Then

                                    ' The timeline is not reset per file, so ETAs accumulate: with
                                    ' intUser_Bandwidth 10, files of size 500 and 300 show
                                    ' 1+500/100=6, then 6+300/100=9 minutes. The fractional result
                                    ' is rounded when stored in the Short, and intUser_Bandwidth
                                    ' must be non-zero or that conversion throws.
                                    intDownload_Timeline = intDownload_Timeline + (User_File_Archive(idxUser_File_Archive).intFile_Size / (intUser_Bandwidth * 10))

                                    If intDownload_Timeline = 0 Then intDownload_Timeline = 1
                                    If Add.db_User_QUE(19, FutureTime(1, 0, 0, False, False), strDirectory_Array(intFile_Count), intDownload_Timeline, "") = True Then

                                        Form_Operator.CMDPrompt((Trim_Filename(strDirectory_Array(intFile_Count)) & " File Download In Progress... ETA:" & intDownload_Timeline & " Minutes"), "COPY", 0, 1, 1)

                                    Else

                                        Form_Operator.CMDPrompt("Error Downloading " & strDirectory_Array(intFile_Count), "ERROR", 0, 1, 1)

                                    End If 'DB QUE

                                End If 'File Exists

                                intFile_Count = intFile_Count + 1
                            Loop 'Array Is Populated

                        Else

                            Form_Operator.CMDPrompt("Unable to retrieve directory contents to download.", "ERROR", 0, 1, 1)

                        End If

                    Else 'Single File Download....

                        ' Validity is checked on the raw argument text, while the size comes from
                        ' the record the earlier search selected.
                        If IS_Valid_File_Path(strCommand_Arguments) = True Then

                            intDownload_Timeline = intDownload_Timeline + (User_File_Archive(idxUser_File_Archive).intFile_Size / (intUser_Bandwidth * 10))

                            If intDownload_Timeline = 0 Then intDownload_Timeline = 1
                            ' The queued duration is computed on its own as size over
                            ' intUser_Bandwidth times 8; with size 500 and bandwidth 10 it passes
                            ' 6.25 while the prompt shows 6 minutes.
                            If Add.db_User_QUE(19, FutureTime(1, 0, 0, False, False), strCommand_Arguments, (User_File_Archive(idxUser_File_Archive).intFile_Size / (intUser_Bandwidth * 8)), "") = True Then

                                Form_Operator.CMDPrompt((Trim_Filename(strCommand_Arguments) & " File Download In Progress... ETA:" & intDownload_Timeline & " Minutes"), "COPY", 0, 1, 1)

                            Else

                                Form_Operator.CMDPrompt("Error Downloading " & strCommand_Arguments, "ERROR", 0, 1, 1)

                            End If 'DB QUE

                        Else

                            Form_Operator.CMDPrompt("Unable to locate file to downloaded.", "ERROR", 0, 1, 1)

                        End If


                    End If

                Else

                    Form_Operator.CMDPrompt("Unable to locate file to downloaded.", "ERROR", 0, 1, 1)

                End If

            Else

                Form_Operator.CMDPrompt("You cannot download files from yourself.", "ERROR", 0, 1, 1)

            End If

        Else

            Disconnected_MSG()

        End If

    End Sub

    ''' <summary>
    ''' Schedules a code 18 queue entry that copies a file from the user's own archive into
    ''' strLast_Remote_Opened_Directory on the connected host. An empty argument does nothing and
    ''' prints nothing.
    ''' </summary>
    Private Sub CMD_Upload()

        Dim intDownload_Timeline As Short = 1

        If blnInternet_Connected = True Then

            If strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP Then

                If strCommand_Arguments <> "" Then

                    ' Rewrites every case-sensitive "l:" as "c:", matching the l: = c: rule the
                    ' copy command prints; this changes the shared strCommand_Arguments, so later
                    ' readers see the rewritten text.
                    strCommand_Arguments = strCommand_Arguments.Replace("l:", "c:")

                    ' Looks the source up under "users" rather than strCurrent_Host_WAN_IP, and
                    ' the With block below works on the record left selected.
                    If File_Exists(strCommand_Arguments, "users") = True Then

                        With User_File_Archive(idxUser_File_Archive)

                            ' VB's Or evaluates both sides, so the remote File_Exists call runs
                            ' before the second operand re-reads
                            ' User_File_Archive(idxUser_File_Archive) by index rather than through
                            ' the With. Upload proceeds when no same-named remote file exists or
                            ' that indexed record is not a system file.
                            If File_Exists(strLast_Remote_Opened_Directory & .strFile_Name, strCurrent_Host_WAN_IP) = False Or User_File_Archive(idxUser_File_Archive).blnFile_System = False Then

                                ' Uses the PC's intBandwidth, not intUser_Bandwidth, with CInt's
                                ' banker's rounding: size 250 over bandwidth 100 is 2.5, CInt
                                ' gives 2, so the ETA is 3 minutes.
                                intDownload_Timeline = intDownload_Timeline + CInt(.intFile_Size / User_PC(idxUser_PC).intBandwidth)

                                ' If queueing fails, nothing is printed.
                                If Add.db_User_QUE(18, FutureTime(1, 0, 0, False, False), strCommand_Arguments, intDownload_Timeline, strLast_Remote_Opened_Directory) = True Then

                                    Form_Operator.CMDPrompt(("File Upload In Progress... ETA:" & intDownload_Timeline & " Minutes"), "COPY", 0, 1, 1)

                                End If 'DB QUE

                            Else

                                Form_Operator.CMDPrompt("File is being Protected.", "", 0, 1, 1)

                            End If

                        End With

                    Else

                        Form_Operator.CMDPrompt("Unable to locate Source file.", "ERROR", 0, 1, 1)

                    End If

                End If

            Else

                Form_Operator.CMDPrompt("You cannot Upload files to yourself.", "ERROR", 0, 1, 1)

            End If

        Else

            Disconnected_MSG()

        End If

    End Sub

    ''' <summary>
    ''' Copies an archive file, parsing "source to destination" from the arguments. On the user's
    ''' own PC the copy record is written immediately; on a remote host the destination must be a
    ''' local l: path and the copy is scheduled as a code 20 queue entry instead.
    ''' </summary>
    Private Sub CMD_Copy_File()

        If blnAwaiting_Firewall_Bypass = True Then Exit Sub

        Dim intDownload_Timeline As Short = 1

        Dim strSource_File As String
        Dim strDestination_File_Path As String

        ' Splits the arguments on " to " into the two paths; if parsing fails nothing is printed.
        If Command_Argument_Parser(2, strCommand_Arguments, strSource_File, strDestination_File_Path, "", " to ", True) Then 'File 1 is never blank!!

            If strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP Then

                If File_Exists(strSource_File, strCurrent_Host_WAN_IP) = True Then

                    If IS_Valid_File_Path(strDestination_File_Path) = True Then

                        If Illegal_Filepath_Characters(strDestination_File_Path) = False Then

                            ' The new record takes size, encryption, compression and data from the
                            ' source record File_Exists selected, with name, path and extension
                            ' cut from the destination string, and is stored under "users".
                            With User_File_Archive(idxUser_File_Archive)

                                Add.db_User_File_Archive("users", Trim_Filename(strDestination_File_Path), Trim_Filepath(strDestination_File_Path), Trim_File_Extension(strDestination_File_Path), .intFile_Size, .intEncrypted, .intCompressed, "Get Local Date", False, .strFile_Data, False, False, True)
                                Form_Operator.CMDPrompt("File Copy Complete : " & strDestination_File_Path, "DONE", 0, 1, 1)

                            End With

                        Else

                            Form_Operator.CMDPrompt("The destination Complete File Path contains invalid Characters.", "ERROR", 0, 1, 1)

                        End If 'Illegal_Filepath_Characters()

                    Else

                        Form_Operator.CMDPrompt("The destination Complete File Path is invalid.", "ERROR", 0, 1, 1)

                    End If 'IS_Valid_File_Path()

                Else

                    Form_Operator.CMDPrompt("Unable to locate original file.", "ERROR", 0, 1, 1)

                End If 'File_Exists()

            Else

                ' The prefix test is case-sensitive, so "L:\x" gets the help message below.
                If Mid(strDestination_File_Path, 1, Len("l:")) = "l:" Then 'This is a local file copy...

                    ' Swaps the l: prefix for c:; Mid keeps at most 100 characters after the
                    ' prefix, so longer destinations are cut.
                    strDestination_File_Path = "c:" & Mid(strDestination_File_Path, Len("l:") + 1, 100)

                    If File_Exists(strSource_File, strCurrent_Host_WAN_IP) = True Then

                        If IS_Valid_File_Path(strDestination_File_Path) = True Then

                            If Illegal_Filepath_Characters(strDestination_File_Path) = False Then

                                ' Example: size 400 and PC bandwidth 100 give 1+4=5, then times 10
                                ' is 50; the Short must hold the product.
                                intDownload_Timeline = intDownload_Timeline + CInt(User_File_Archive(idxUser_File_Archive).intFile_Size / User_PC(idxUser_PC).intBandwidth)

                                intDownload_Timeline = intDownload_Timeline * 10

                                ' The first queue text joins two Inflate results built with the
                                ' same arguments 10, False and a space character, the timeline
                                ' first and the source archive index second; the destination path
                                ' goes in the next text.
                                If Add.db_User_QUE(20, FutureTime(1, 0, 0, False, False), Inflate.Inflate(intDownload_Timeline, 10, False, " "c) & Inflate.Inflate(idxUser_File_Archive, 10, False, " "c), strDestination_File_Path, "") = True Then

                                    Form_Operator.CMDPrompt("File Copy In Progress...", "COPY", 0, 1, 1)

                                End If 'DB QUEd

                            Else

                                Form_Operator.CMDPrompt("The destination Complete File Path contains invalid Characters.", "ERROR", 0, 1, 1)

                            End If 'Invalid File Path Characters.

                        Else

                            Form_Operator.CMDPrompt("The destination Complete File Path is invalid.", "ERROR", 0, 1, 1)

                        End If 'IS_Valid_File_Path

                    Else

                        Form_Operator.CMDPrompt("Unable to locate original file.", "ERROR", 0, 1, 1)

                    End If 'File_Exists()

                Else

                    Form_Operator.CMDPrompt("After you have established a secure connection with a server, local file access requires a local command.  [C:] = [l:]", "ERROR", 0, 1, 1)

                End If

            End If

        End If 'Arguments are valid...

    End Sub

    ''' <summary>
    ''' Deletes a file, or a directory with files recorded under it, from the current host unless
    ''' the selected record is a system file. Afterwards it queues a code 12 entry for the host and
    ''' re-sorts the archive.
    ''' </summary>
    Private Sub CMD_Delete_File()

        If blnAwaiting_Firewall_Bypass = True Then Exit Sub

        If File_Exists(strCommand_Arguments, strCurrent_Host_WAN_IP) = True Then

            With User_File_Archive(idxUser_File_Archive)

                ' Captured before the walk because the walk moves idxUser_File_Archive; a direct
                ' child's strFile_Directory must equal this joined string exactly.
                Dim strDirectory_Name As String = .strFile_Directory & .strFile_Name

                If .blnFile_System = False Then

                    ' Nav with the host IP starts a walk over the archive and the Loop While
                    ' advances it with "next" until Nav returns False; the body reads the record
                    ' at idxUser_File_Archive on each step.
                    If Nav.db_User_File_Archive(strCurrent_Host_WAN_IP, True) = True Then

                        Do
                            ' Rebinds With to the current record each pass; the outer With's
                            ' record is not reread inside the loop.
                            With User_File_Archive(idxUser_File_Archive)
                                If .strIP_Address = strCurrent_Host_WAN_IP Then

                                    ' Direct children match here; [DIR] records are left alone by
                                    ' the walk, and the target itself is removed only after it.
                                    If .strFile_Directory = strDirectory_Name Then 'File has the same name and same directory/ip.

                                        ' Restoring this saved index keeps the walk's position
                                        ' whatever Delete leaves in idxUser_File_Archive.
                                        Dim intIDX As Short = idxUser_File_Archive

                                        If .strFile_Type <> "[DIR]" Then

                                            ' Deleting a file of one of these three types also
                                            ' calls Refresh_Window_PCQ, Download_PCQ and
                                            ' Retrieve_PCQ_Containment, in that order.
                                            If .strFile_Type = ".vrs" Or .strFile_Type = ".trj" Or .strFile_Type = ".wrm" Then

                                                Delete.db_User_File_Archive(idxUser_File_Archive, False, True)
                                                Form_Operator.Refresh_Window_PCQ()
                                                Download_PCQ()
                                                Retrieve_PCQ_Containment()

                                            Else

                                                Delete.db_User_File_Archive(idxUser_File_Archive, False, True)

                                            End If
                                        End If

                                        idxUser_File_Archive = intIDX

                                    Else 'Check for matching Folder Directory.

                                        ' HAS_Embedded_Value decides whether the target path
                                        ' appears in the record's directory, which catches files
                                        ' nested deeper; here the saved index is restored only
                                        ' when a deletion happened.
                                        If HAS_Embedded_Value.HAS_Embedded_Value(.strFile_Directory, strDirectory_Name, False) = True Then

                                            Dim intIDX As Short = idxUser_File_Archive

                                            If .strFile_Type <> "[DIR]" Then

                                                If .strFile_Type = ".vrs" Or .strFile_Type = ".trj" Or .strFile_Type = ".wrm" Then

                                                    Delete.db_User_File_Archive(idxUser_File_Archive, False, True)
                                                    Form_Operator.Refresh_Window_PCQ()
                                                    Download_PCQ()
                                                    Retrieve_PCQ_Containment()

                                                Else

                                                    Delete.db_User_File_Archive(idxUser_File_Archive, False, True)

                                                End If

                                                idxUser_File_Archive = intIDX

                                            End If

                                        End If

                                    End If

                                End If 'IP MATCHES...
                            End With

                        Loop While Nav.db_User_File_Archive("next", True) = True

                    End If

                    ' The target is searched again by its argument path and removed, which is how
                    ' the directory record itself, or a plain file, is deleted.
                    If Search.db_User_File_Archive(strCommand_Arguments, strCurrent_Host_WAN_IP, False) = True Then

                        Delete.db_User_File_Archive(idxUser_File_Archive, False, True)

                    End If 'File no longer exists.....

                    ' Runs whether or not that final search found anything.
                    Add.db_User_QUE(12, FutureTime(1, 0, 0, False, False), strCurrent_Host_WAN_IP, "", "")
                    Sort.db_User_File_Archive()

                Else

                    Form_Operator.CMDPrompt("File is being Protected.", "", 0, 1, 1)

                End If

            End With

        End If 'Search.db_User_File_Archive()

    End Sub

    ''' <summary>
    ''' Renames a file in strLast_Opened_Directory on the current host, keeping its extension; old
    ''' and new names are split from the arguments on a single space.
    ''' </summary>
    Private Sub CMD_Rename_File()

        If blnAwaiting_Firewall_Bypass = True Then Exit Sub

        If Command_Argument_Parser(2, strCommand_Arguments, strArgument1, strArgument2, "", " ", True) = True Then

            ' The destination is checked first and the source last, so the index File_Exists
            ' leaves behind points at the source when the name is changed.
            If File_Exists(strLast_Opened_Directory & strArgument2, strCurrent_Host_WAN_IP) = False Then

                If File_Exists(strLast_Opened_Directory & strArgument1, strCurrent_Host_WAN_IP) = True Then 'idxUser_File_Archive gets set by File_Exists().

                    If User_File_Archive(idxUser_File_Archive).blnFile_System = False Then

                        If User_File_Archive(idxUser_File_Archive).strFile_Type <> "[DIR]" Then

                            ' The rename is allowed only when Trim_File_Extension gives the same
                            ' result for both names.
                            If Trim_File_Extension(strArgument1) = Trim_File_Extension(strArgument2) Then

                                ' Only strFile_Name is replaced; directory and other fields stay,
                                ' and the archive is re-sorted afterwards.
                                User_File_Archive(idxUser_File_Archive).strFile_Name = strArgument2
                                Sort.db_User_File_Archive()

                            Else

                                Form_Operator.CMDPrompt("You cannot change the file type.", "", 0, 1, 1)

                            End If

                        Else

                            Form_Operator.CMDPrompt("Use the GUI Explorer to rename directories.", "", 0, 1, 1)

                        End If

                    Else

                        Form_Operator.CMDPrompt("File is being Protected.", "", 0, 1, 1)

                    End If

                Else

                    Form_Operator.CMDPrompt("Source file does not exist.", "", 0, 1, 1)

                End If

            Else

                Form_Operator.CMDPrompt("There is already a file " & strArgument2, "", 0, 1, 1)

            End If

        End If 'Argument Parser

    End Sub

    ''' <summary>
    ''' Starts a PCQ entry named by the argument when connected to a server, its vault copy is
    ''' present and intact, and its status is contained. Download_PCQ runs at the end on every path,
    ''' so a successful launch calls it twice.
    ''' </summary>
    Private Sub CMD_PCQ_Launch()

        If blnInternet_Connected = True Then

            If blnConnected_To_Server = True Then

                If Search.db_User_Virus(strCommand_Arguments, 0, 1, 1) Then

                    If IS_Virus_In_PCQ_Vault(User_Virus(idxUser_Virus).strName) = True Then

                        ' The vault path is built from the typed argument plus the extension
                        ' Virus_Extension gives for the entry's class, so the typed name must
                        ' match the vault file name.
                        If IS_RawVirus("c:\programs\pcq\vault\" & strCommand_Arguments & Virus_Extension(User_Virus(idxUser_Virus).strClass)) = True Then

                            ' Status checks ignore case: "contained" moves to "Launching" and
                            ' counts one more use, "launching" and "active" both report already
                            ' running, and anything else reports not contained.
                            If User_Virus(idxUser_Virus).strStatus.ToLower = "contained" Then

                                With User_Virus(idxUser_Virus)
                                    .intUsed = .intUsed + 1
                                    .strStatus = "Launching"
                                End With

                                ' Queued after the status change, carrying the entry's name and
                                ' decSize.
                                Add.db_User_QUE(15, FutureTime(1, 0, 0, False, False), User_Virus(idxUser_Virus).strName, User_Virus(idxUser_Virus).decSize, "")

                                Form_Operator.CMDPrompt("PCQ.Launching(" & strCommand_Arguments & ")", "PCQ", 0, 1, 1)
                                Download_PCQ()

                            Else

                                If User_Virus(idxUser_Virus).strStatus.ToLower = "launching" Then

                                    Form_Operator.CMDPrompt(("This " & User_Virus(idxUser_Virus).strClass & " is already running."), "PCQ", 0, 1, 1)

                                Else

                                    If User_Virus(idxUser_Virus).strStatus.ToLower = "active" Then

                                        Form_Operator.CMDPrompt(("This " & User_Virus(idxUser_Virus).strClass & " is already running."), "PCQ", 0, 1, 1)

                                    Else

                                        Form_Operator.CMDPrompt(("This " & User_Virus(idxUser_Virus).strClass & " doesn't appear to be contained."), "PCQ", 0, 1, 1)

                                    End If 'Active

                                End If 'Launching

                            End If 'Contained

                        Else

                            Form_Operator.CMDPrompt((User_Virus(idxUser_Virus).strClass & " integrity has been compromised."), "PCQ", 0, 1, 1)

                        End If 'IS_RawVirus

                    Else

                        Form_Operator.CMDPrompt(("PCQ cannot find that " & User_Virus(idxUser_Virus).strClass & " in vault."), "PCQ", 0, 1, 1)

                    End If 'IS_Virus_In_PCQ_Vault()

                Else

                    Form_Operator.CMDPrompt(("PCQ cannot find that " & User_Virus(idxUser_Virus).strClass & " in archive."), "PCQ", 0, 1, 1)

                End If 'Search.db_User_Virus()

            Else

                Form_Operator.CMDPrompt("You are not connected to a server", "ERROR", 0, 1, 1)

            End If

        Else

            Disconnected_MSG()

        End If

        Download_PCQ()

    End Sub

    ''' <summary>
    ''' Opens a pcq_monitor form modally once Authenticate_GSI_Program_Launcher("pcq") succeeds;
    ''' ShowDialog blocks, so Download_PCQ runs only after the dialog closes.
    ''' </summary>
    Private Sub CMD_Virus_Scan()

        ' Created before the check, so the form is built even when the launch is refused.
        Dim frm_PCQ_Active As New pcq_monitor

        If Authenticate_GSI_Program_Launcher("pcq") = True Then

            Form_Operator.CMDPrompt("Launching PCQ Active Scan...", "LAUNCH", 0, 1, 1)
            frm_PCQ_Active.ShowDialog()

            Download_PCQ()

        Else

            Form_Operator.CMDPrompt("The PCQ Active Scan is damaged or missing.", "ERROR", 0, 1, 1)

        End If

    End Sub

    ''' <summary>
    ''' Moves to the parent of strLast_Opened_Directory by rewriting the shared command state and
    ''' re-dispatching through Command_Identifier as a "c" command.
    ''' </summary>
    Private Sub CMD_UP_Directory()

        If blnAwaiting_Firewall_Bypass = True Then Exit Sub

        Dim L As Short
        Dim blnSuccess As Boolean

        ' Starts one before the end to skip a trailing backslash; for "c:\games\saves\" the scan
        ' finds the backslash at position 9 and the argument becomes Mid(...,3,7), "\games\".
        L = Len(strLast_Opened_Directory) - 1

        ' The scan never checks position 1, so at "c:\" nothing is found and nothing happens; text
        ' from position 3 onward is kept, so a two-character drive prefix is expected.
        Do Until L = 1 Or blnSuccess = True 'Search For Backslash

            If Mid(strLast_Opened_Directory, L, 1) = "\" Then

                blnSuccess = True

                ' Both fields must be set before Command_Identifier runs, since it takes no
                ' arguments and this shared state is the only input given to it.
                strCommand = "c"
                strCommand_Arguments = Mid(strLast_Opened_Directory, 3, (L - 2))

                If "c:" & strCommand_Arguments = strLast_Opened_Directory Then strCommand_Arguments = "\"

                ' Records the command in history under a c: prefix, whatever the original drive
                ' prefix was.
                Add_Last_Command("c:" & strCommand_Arguments)
                Command_Identifier()

            End If

            L = L - 1

        Loop

    End Sub

    ''' <summary>
    ''' Handles a line typed during a WAN login, first the username, then the password when one is
    ''' required. A correct login clears the awaited flags and required credentials, makes
    ''' strConnected_to_IP the current host, marks the server connected and rebuilds routing and
    ''' active entries.
    ''' </summary>
    Private Sub CMD_User_Login()


        If blnAwaiting_WAN_Login_Name = True Then

            ' A fixed literal typed in place of a username prints both the WAN and LAN credentials
            ' and leaves the login state unchanged.
            If strCommand_Line = "swordfish" Then

                Form_Operator.CMDPrompt("line", "", 0, 1, 1)
                Form_Operator.CMDPrompt("WAN LOGIN USERNAME PASS //////////", "", 0, 1, 1)
                Form_Operator.CMDPrompt("Username: " & strRequired_WAN_Login_Name, "", 0, 1, 1)
                Form_Operator.CMDPrompt("Password: " & strRequired_WAN_Login_Pass, "", 0, 1, 1)

                Form_Operator.CMDPrompt("LAN LOGIN USERNAME PASS //////////", "", 0, 1, 1)
                Form_Operator.CMDPrompt("Username: " & strRequired_LAN_Login_Name, "", 0, 1, 1)
                Form_Operator.CMDPrompt("Password: " & strRequired_LAN_Login_Pass, "", 0, 1, 1)
                Form_Operator.CMDPrompt("line", "", 0, 1, 1)

            Else

                ' Matching ignores case and needs a non-empty expected name, so an empty expected
                ' name never matches.
                If strRequired_WAN_Login_Name <> "" AndAlso strCommand_Line.ToLower = strRequired_WAN_Login_Name.ToLower Then

                    ' When a password is also awaited only the name flag is cleared, so the next
                    ' typed line reaches the ElseIf branch.
                    If blnAwaiting_WAN_Login_Pass = True Then

                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Awaiting User Login Password:", "LOGIN", "")
                        blnAwaiting_WAN_Login_Name = False

                    Else

                        ' The message uses the required name, so it is built before that name is
                        ' cleared below.
                        Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "User " & strRequired_WAN_Login_Name & " Logged In", "LOGIN", "")
                        blnAwaiting_WAN_Login_Name = False
                        blnAwaiting_WAN_Login_Pass = False
                        strRequired_WAN_Login_Name = ""
                        strRequired_WAN_Login_Pass = ""

                        strCurrent_Host_WAN_IP = strConnected_to_IP
                        blnConnected_To_Server = True

                        Add_Routing_Connection(strCurrent_Host_WAN_IP, True)
                        Download_Routing_Table()
                        Establish_Active_Virii()

                    End If

                Else

                    intWANLogin_Attempts = intWANLogin_Attempts + 1

                    ' Equality, not greater-or-equal, means the code 5 entry is queued only on the
                    ' fourth failure; the counter is shared by username and password failures.
                    If intWANLogin_Attempts = 4 Then Add.db_User_QUE(5, FutureTime(1, 0, 0, False, False), strCurrent_Host_WAN_IP, "", "")
                    Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Invalid Username.", "ERROR", "")

                End If

            End If

        ElseIf blnAwaiting_WAN_Login_Pass = True Then

            ' The typed line is lowercased before comparison.
            If strCommand_Line.ToLower = strRequired_WAN_Login_Pass Then

                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "User " & strRequired_WAN_Login_Name & " Logged In", "LOGIN", "")

                ' When a firewall bypass is pending, an extra LAN connection message is queued
                ' with the same FutureTime arguments.
                If blnAwaiting_Firewall_Bypass = True Then Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), strConnected_to_IP & " LAN connection established", "", "")

                blnConnected_To_Server = True
                blnAwaiting_WAN_Login_Name = False
                blnAwaiting_WAN_Login_Pass = False
                strRequired_WAN_Login_Name = ""
                strRequired_WAN_Login_Pass = ""

                strCurrent_Host_WAN_IP = strConnected_to_IP

                Add_Routing_Connection(strCurrent_Host_WAN_IP, True)
                Download_Routing_Table()
                Establish_Active_Virii()

            Else

                intWANLogin_Attempts = intWANLogin_Attempts + 1

                If intWANLogin_Attempts = 4 Then Add.db_User_QUE(5, FutureTime(1, 0, 0, False, False), strCurrent_Host_WAN_IP, "", "")
                Add.db_User_QUE(0, FutureTime(1, 0, 0, False, False), "Invalid Password.", "ERROR", "")

            End If

        End If

    End Sub

End Class
