' Adds records to the in-memory User_File_Archive and User_Servers arrays. Each add saves the
' shared cursor index, claims a free slot (through RowSalvager, or File_Merge for merged archive
' entries), writes every field, raises the record counters and marks the slot active. If no slot
' is available, it puts the cursor back, shows a prompt and returns False. The archive add first
' scans for an entry with the same address and path so it can overwrite it. It also turns
' "(programs)", "(system)" and "(documents)" directory prefixes into OS-specific paths by calling
' itself again through Add. The shared globals idxUser_File_Archive and idxUser_Servers are moved
' by these calls, so callers see them changed.
Partial Module DBControls

    Partial Public Class Add_Record

#Region "User_File_Archive"

        ''' <summary>
        ''' Returns False at once when the address, name or directory is empty. Otherwise it either
        ''' overwrites a matching entry, rewrites a prefixed directory and adds again, or claims a
        ''' new slot. The default date "Get Local Date" is a sentinel that is replaced further down.
        ''' </summary>
        Public Function db_User_File_Archive(ByVal strIP_Address As String, ByVal strFile_Name As String, ByVal strFile_Directory As String, ByVal strFile_Type As String, ByVal intFile_Size As Integer, ByVal intEncrypted As Short, ByVal intCompressed As Short, Optional ByVal strFile_Date As String = "Get Local Date", Optional ByVal blnFile_System As Boolean = False, Optional ByVal strFile_Data As String = "", Optional ByVal blnOverwrite_Without_Prompt As Boolean = True, Optional ByVal blnSort_After_Add As Boolean = False, Optional ByVal blnFile_Merge As Boolean = True) As Boolean

            Dim blnFile_Found As Boolean
            ' Kept so the cursor can be put back when no slot is found, because both the scan
            ' below and RowSalvager move idxUser_File_Archive.
            Dim iStored_Record_Number As Integer = idxUser_File_Archive
            Dim Navigate As New DBControls.Navigate()

            If strIP_Address = "" Then Return False
            If strFile_Name = "" Then Return False
            If strFile_Directory = "" Then Return False

            'Installs files into PC
            If strIP_Address.ToLower = "users" Then strIP_Address = User_PC(idxUser_PC).strIP

            ' Walks every record from the first. The loop stops on the first entry whose address
            ' and joined directory+name match, for example "c:\docs\" & "a.txt" matches a stored
            ' "c:\docs\" plus "a.txt". On a match, idxUser_File_Archive is left on that entry, and
            ' the write at Cont1 overwrites it in place.
            If Navigate.db_User_File_Archive("first", True) = True Then
                Do
                    If User_File_Archive(idxUser_File_Archive).strIP_Address = strIP_Address Then
                        If strFile_Directory & strFile_Name = User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name Then
                            blnFile_Found = True
                        End If
                    End If
                Loop Until blnFile_Found = True OrElse Navigate.db_User_File_Archive("next", True) = False
            End If

            ' On a match with prompting on, a "[DIR]" entry is overwritten without asking, and a
            ' No answer for a file returns False. With prompting off, a duplicate "[DIR]" returns
            ' False and is not written, while a file is overwritten.
            If blnFile_Found = True Then
                If blnOverwrite_Without_Prompt = False Then
                    If strFile_Type = "[DIR]" Then GoTo Cont1
                    If Form_Operator.Message_Prompt("The File " & strFile_Directory & strFile_Name & " already exsists.  Would you like to overwrite it?", True, 1, False, True) = Windows.Forms.DialogResult.No Then Return False
                    GoTo Cont1
                Else
                    If strFile_Type = "[DIR]" Then Return False
                    GoTo Cont1
                End If
            ElseIf Mid(strFile_Directory, 1, 2) = "c:" Then
                ' Only new non-directory entries on a "c:" path create their parent directories;
                ' "[DIR]" entries skip this.
                If strFile_Type <> "[DIR]" Then

                    ' The last argument is True only when sorting is off and merging is on. Sort
                    ' on gives False, and sort off with merge off also gives False.
                    If blnSort_After_Add = True Then
                        Generate_SUB_Directories(strFile_Directory, strIP_Address, strFile_Date, False)
                    Else
                        If blnSort_After_Add = False And blnFile_Merge = False Then
                            Generate_SUB_Directories(strFile_Directory, strIP_Address, strFile_Date, False)
                        Else
                            Generate_SUB_Directories(strFile_Directory, strIP_Address, strFile_Date, True)
                        End If
                    End If
                End If
            ElseIf Mid(strFile_Directory, 1, Len("(programs)")) = "(programs)" Then
                ' "(programs)" paths are rebuilt from the server's OS preset. Mid starts at Len+2,
                ' skipping the prefix and one separator: "(programs)\games\" (prefix length 10)
                ' starts at 12 and gives "games\", capped at 200 characters. Search moves
                ' idxUser_Servers, so it is restored on both branches.
                Dim store_record As Short = idxUser_Servers
                If Search.db_User_Servers(strIP_Address, False) = True Then
                    ' The recursive call gets a directory without the prefix, so it takes the "c:"
                    ' branch or the slot code, not this one again.
                    Dim blnAdded As Boolean = Add.db_User_File_Archive(strIP_Address, strFile_Name, Retrieve_OS_Programs_DIR(User_Servers(idxUser_Servers).strOS_Preset) & Mid(strFile_Directory, Len("(programs)") + 2, 200), strFile_Type, intFile_Size, intEncrypted, intCompressed, strFile_Date, blnFile_System, strFile_Data, blnOverwrite_Without_Prompt, blnSort_After_Add, blnFile_Merge)
                    idxUser_Servers = store_record
                    Return blnAdded
                End If
                ' If the address is not in User_Servers, control falls through and the entry is
                ' stored with the literal prefixed directory.
                idxUser_Servers = store_record
            ElseIf Mid(strFile_Directory, 1, Len("(system)")) = "(system)" Then
                ' Same rewrite as "(programs)": "(system)" has length 8, so the kept text starts
                ' at character 10.
                Dim store_record As Short = idxUser_Servers
                If Search.db_User_Servers(strIP_Address, False) = True Then
                    Dim blnAdded As Boolean = Add.db_User_File_Archive(strIP_Address, strFile_Name, Retrieve_OS_System_DIR(User_Servers(idxUser_Servers).strOS_Preset) & Mid(strFile_Directory, Len("(system)") + 2, 200), strFile_Type, intFile_Size, intEncrypted, intCompressed, strFile_Date, blnFile_System, strFile_Data, blnOverwrite_Without_Prompt, blnSort_After_Add, blnFile_Merge)
                    idxUser_Servers = store_record
                    Return blnAdded
                End If
                idxUser_Servers = store_record
            ElseIf Mid(strFile_Directory, 1, Len("(documents)")) = "(documents)" Then
                ' Same rewrite as "(programs)": "(documents)" has length 11, so the kept text
                ' starts at character 13.
                Dim store_record As Short = idxUser_Servers
                If Search.db_User_Servers(strIP_Address, False) = True Then
                    Dim blnAdded As Boolean = Add.db_User_File_Archive(strIP_Address, strFile_Name, Retrieve_OS_Documents_DIR(User_Servers(idxUser_Servers).strOS_Preset) & Mid(strFile_Directory, Len("(documents)") + 2, 200), strFile_Type, intFile_Size, intEncrypted, intCompressed, strFile_Date, blnFile_System, strFile_Data, blnOverwrite_Without_Prompt, blnSort_After_Add, blnFile_Merge)
                    idxUser_Servers = store_record
                    Return blnAdded
                End If
                idxUser_Servers = store_record
            End If

            ' A True result from File_Merge goes straight to the write. A False result means no
            ' slot, so the cursor is restored and the call returns False.
            If blnFile_Merge = True Then
                If File_Merge(strFile_Directory & strFile_Name, strIP_Address) = True Then GoTo Cont1 Else idxUser_File_Archive = iStored_Record_Number : Form_Operator.Message_Prompt("There are no available record slots in " & strUser_File_Archive_FileName, False, 1, False, True) : Return False
            Else
                ' RowSalvager returns -1 when the table has no free slot; any other value becomes
                ' the record to fill.
                idxUser_File_Archive = RowSalvager("User_File_Archive")

                If idxUser_File_Archive = -1 Then
                    idxUser_File_Archive = iStored_Record_Number
                    Form_Operator.Message_Prompt("There are no available record slots in " & strUser_File_Archive_FileName, False, 1, False, True)
                    Return False
                End If
            End If

Cont1:      Try
                ' Both counts rise only for a new record, not for an overwrite. The actual-record
                ' count never goes past the array length.
                If blnFile_Found = False Then
                    intUser_File_Archive_Records += 1
                    If intUser_File_Archive_Actual_Records < User_File_Archive.GetLength(0) Then intUser_File_Archive_Actual_Records += 1
                    User_File_Archive(idxUser_File_Archive).blnActive_Record = True
                End If

                ' The sentinel default is swapped for the local date only at write time, so a
                ' caller-supplied date is stored unchanged.
                If strFile_Date = "Get Local Date" Then strFile_Date = LocalTime("d")

                'First Set the Owner index number
                User_File_Archive(idxUser_File_Archive).strOwner = User_Data(idxUser_Data).strName
                ' The owner is the current user, taken from idxUser_Data, not from the address
                ' being written.
                User_File_Archive(idxUser_File_Archive).strIP_Address = strIP_Address
                User_File_Archive(idxUser_File_Archive).strFile_Name = strFile_Name
                User_File_Archive(idxUser_File_Archive).strFile_Directory = strFile_Directory
                User_File_Archive(idxUser_File_Archive).strFile_Type = strFile_Type
                User_File_Archive(idxUser_File_Archive).strFile_Date = strFile_Date
                User_File_Archive(idxUser_File_Archive).intFile_Size = intFile_Size
                User_File_Archive(idxUser_File_Archive).intEncrypted = intEncrypted
                User_File_Archive(idxUser_File_Archive).intCompressed = intCompressed
                User_File_Archive(idxUser_File_Archive).blnFile_System = blnFile_System
                User_File_Archive(idxUser_File_Archive).strFile_Data = strFile_Data

                ' Sorting runs only after every field is written, so the new or overwritten entry
                ' is ordered together with the others.
                If blnSort_After_Add = True Then
                    Dim Sort As New DBControls.Sort_Records()
                    Sort.db_User_File_Archive()
                End If
            Catch
                ' The delete undoes the count increment and removes whatever record the cursor is on.
                Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
                Return False
            End Try

            Return True
        End Function

#End Region

#Region "User_Servers"

        ''' <summary>
        ''' Claims a free User_Servers slot and fills it from explicit arguments. It returns False
        ''' when no slot is found or any assignment throws.
        ''' </summary>
        Public Function db_User_Servers(ByVal blnArchive_Created As Boolean, ByVal blnIS_Server As Boolean, ByVal blnSystem_Operable As Boolean, ByVal strName As String, ByVal strDescription As String, ByVal blnStatic_IP As Boolean, ByVal strWANIP_Address As String, ByVal strLANIP_Address As String, ByVal intSecurity_Level As Short, ByVal intBenchmark As Short, ByVal intBandwidth As Short, ByVal strAntivirus As String, ByVal strOS_Preset As String, ByVal Installed_Programs As Array, Optional ByVal idxLogin_Username As Short = 0, Optional ByVal idxLogin_Password As Short = 0, Optional ByVal strRunning_Ports As String = "") As Boolean

            ' Restored only on the no-slot path. On success, idxUser_Servers stays on the new
            ' record.
            Dim iStored_Record_Number As Short = idxUser_Servers
            idxUser_Servers = RowSalvager("User_Servers")

            If idxUser_Servers = -1 Then
                idxUser_Servers = iStored_Record_Number
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_Servers_FileName, False, 1, False, True)
                Return False
            End If

            ' A login index of 0 means "choose one": 0 and intData_Passwords_Records - 1 are
            ' passed as the bounds. Because of this, an explicit 0 cannot be requested.
            If idxLogin_Username = 0 Then idxLogin_Username = RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)
            If idxLogin_Password = 0 Then idxLogin_Password = RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)

            Dim blnCounted As Boolean = False

            Try
                'First set up the Owner index number
                User_Servers(idxUser_Servers).strOwner = User_Data(idxUser_Data).strName
                User_Servers(idxUser_Servers).blnArchive_Created = blnArchive_Created
                User_Servers(idxUser_Servers).blnIS_Server = blnIS_Server
                User_Servers(idxUser_Servers).blnSystem_Operable = blnSystem_Operable
                User_Servers(idxUser_Servers).strName = strName
                User_Servers(idxUser_Servers).strDescription = strDescription
                User_Servers(idxUser_Servers).blnStatic_IP = blnStatic_IP
                User_Servers(idxUser_Servers).strWANIP_Address = strWANIP_Address
                User_Servers(idxUser_Servers).strLANIP_Address = strLANIP_Address
                User_Servers(idxUser_Servers).intSecurity_Level = intSecurity_Level
                User_Servers(idxUser_Servers).intBenchmark = intBenchmark
                User_Servers(idxUser_Servers).intBandwidth = intBandwidth
                User_Servers(idxUser_Servers).strAntivirus = strAntivirus
                User_Servers(idxUser_Servers).strOS_Preset = strOS_Preset
                ' A fresh array sized to CFG.Preset_Programs is built, then exactly that many
                ' elements are copied. A shorter Installed_Programs argument makes Array.Copy
                ' throw, and the Catch returns False.
                Dim tmpData(CFG.Preset_Programs.GetLength(0) - 1) As Boolean
                User_Servers(idxUser_Servers).Installed_Programs = tmpData
                Array.Copy(Installed_Programs, User_Servers(idxUser_Servers).Installed_Programs, CFG.Preset_Programs.GetLength(0))
                User_Servers(idxUser_Servers).idxLogin_Username = idxLogin_Username
                User_Servers(idxUser_Servers).idxLogin_Password = idxLogin_Password
                User_Servers(idxUser_Servers).strRunning_Ports = strRunning_Ports

                ' The firewall flag is set only when a LAN address is given; an empty address
                ' leaves the field as it is.
                If strLANIP_Address <> "" Then User_Servers(idxUser_Servers).blnFirewall = True

                ' Counting happens last, after every field is written. blnCounted tells the Catch
                ' whether the increment already happened and must be undone.
                intUser_Servers_Records += 1
                blnCounted = True
                ' The actual-record count is capped at the array length, while
                ' intUser_Servers_Records has no cap.
                If intUser_Servers_Actual_Records < User_Servers.GetLength(0) Then intUser_Servers_Actual_Records += 1
                User_Servers(idxUser_Servers).blnActive_Record = True
            Catch
                If blnCounted = True Then intUser_Servers_Records -= 1
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Copies the template Data_Servers(iData_Servers) into a new User_Servers slot. The copy
        ''' is always marked as an operable server with no archive created yet.
        ''' </summary>
        Public Function db_User_Servers(ByVal iData_Servers As Short) As Boolean

            Dim iStored_Record_Number As Short = idxUser_Servers
            idxUser_Servers = RowSalvager("User_Servers")

            If idxUser_Servers = -1 Then
                idxUser_Servers = iStored_Record_Number
                Form_Operator.Message_Prompt("There are no available record slots in " & strUser_Servers_FileName, False, 1, False, True)
                Return False
            End If

            Dim idxLogin_Username, idxLogin_Password As Short

            ' As in the other overload, a template login index of 0 is replaced by a random index
            ' between the same bounds, and any other value is copied.
            If Data_Servers(iData_Servers).idxLogin_Username = 0 Then
                idxLogin_Username = RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)
            Else
                idxLogin_Username = Data_Servers(iData_Servers).idxLogin_Username
            End If

            If Data_Servers(iData_Servers).idxLogin_Password = 0 Then
                idxLogin_Password = RandomNumber.Generate(0, intData_Passwords_Records - 1, 0)
            Else
                idxLogin_Password = Data_Servers(iData_Servers).idxLogin_Password
            End If

            Dim blnCounted As Boolean = False

            Try
                'First set up the Owner index number
                With User_Servers(idxUser_Servers)
                    .strOwner = User_Data(idxUser_Data).strName
                    .blnArchive_Created = False
                    .blnIS_Server = True
                    .blnSystem_Operable = True
                    .strName = Data_Servers(iData_Servers).strName
                    .strDescription = Data_Servers(iData_Servers).strDescription
                    .blnStatic_IP = Data_Servers(iData_Servers).blnStatic_IP
                    .strWANIP_Address = Data_Servers(iData_Servers).strWANIP_Address
                    ' When the template asks for a LAN address, one is generated from the
                    ' template's WAN address and the firewall is turned on. Otherwise the LAN
                    ' address is cleared and the firewall turned off.
                    If Data_Servers(iData_Servers).blnLANIP_Address = True Then .strLANIP_Address = Generate_LANIP_Address(Data_Servers(iData_Servers).strWANIP_Address) : User_Servers(idxUser_Servers).blnFirewall = True Else .strLANIP_Address = "" : User_Servers(idxUser_Servers).blnFirewall = False
                    .intSecurity_Level = Data_Servers(iData_Servers).intSecurity_Level
                    .intBenchmark = Data_Servers(iData_Servers).intBenchmark
                    .intBandwidth = Data_Servers(iData_Servers).intBandwidth
                    .strAntivirus = Data_Servers(iData_Servers).strAntivirus
                    .strOS_Preset = Data_Servers(iData_Servers).strOS_Preset
                    ' The program flags are copied one at a time over the preset count. A template
                    ' array shorter than CFG.Preset_Programs throws, and the Catch returns False.
                    Dim tmpData(CFG.Preset_Programs.GetLength(0) - 1) As Boolean
                    .Installed_Programs = tmpData

                    For i As Short = 0 To CFG.Preset_Programs.GetLength(0) - 1
                        .Installed_Programs(i) = Data_Servers(iData_Servers).Installed_Programs(i)
                    Next i

                    .idxLogin_Username = idxLogin_Username
                    .idxLogin_Password = idxLogin_Password
                    .strRunning_Ports = Data_Servers(iData_Servers).strRunning_Ports
                End With

                ' Same counting rule as the other overload: raise both counters last, cap the
                ' actual count at the array length, and undo only what was counted if an exception
                ' follows.
                intUser_Servers_Records += 1
                blnCounted = True
                If intUser_Servers_Actual_Records < User_Servers.GetLength(0) Then intUser_Servers_Actual_Records += 1
                User_Servers(idxUser_Servers).blnActive_Record = True
            Catch
                If blnCounted = True Then intUser_Servers_Records -= 1
                Return False
            End Try

            Return True
        End Function

#End Region

    End Class

End Module
