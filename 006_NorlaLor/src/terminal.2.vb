' Opens a path typed in the terminal for the current host. A file path goes to a matching handler
' or is printed as text, a folder path is listed, and anything else gets an error. The archive is
' walked up to three times through Nav.db_User_File_Archive, which positions idxUser_File_Archive
' on records for a host IP and advances with "ipnext". The first walk looks for an exact file
' match. Only if none is found do the next two walks list the folder's subfolders and then its
' files. strCurrent_Host_WAN_IP may be switched to the local PC for the call and is restored on
' exit, while strLast_Opened_Directory and strLast_Remote_Opened_Directory stay updated.
Option Strict Off
Imports System.Windows.Forms

Imports NorlaLor.Form_Operator
Imports NorlaLor.GD
Imports NorlaLor.Kernel
Imports System.IO

Partial Public Class terminal
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to the full path of an opened .mcr file just before Execute_Macro is called.
	''' </summary>
	Private strActive_Macro As String

	Private Sub Navigate_File_System(ByVal strDirectory As String)
		Dim strTempFile_Data As String
		Dim blnFileFound As Boolean
		Dim idxTempUser_PC_VPN As Short
		' Saved so the host switch made for an "l" path can be undone at the end; the method has
		' no early return, so the restore always runs unless an exception escapes.
		Dim strTempWAN_IP As String = strCurrent_Host_WAN_IP

		' Lets the self-extractor branch fire for at most one matching record per call; it is
		' never reset.
		Dim blnExecute As Boolean
		Dim intTempRouteDirection As Short

		' An "l" prefix means the local PC: "l:\docs\a.txt" becomes "c:\docs\a.txt" and lookups
		' use User_PC(idxUser_PC).strIP. Mid keeps at most 100 characters after the prefix.
		If Mid(strDirectory, 1, 1) = "l" Then
			strDirectory = "c" & Mid(strDirectory, Len("l") + 1, 100)
			strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP
		End If

		If Nav.db_User_File_Archive(strCurrent_Host_WAN_IP, True) Then
			Do
				If User_File_Archive(idxUser_File_Archive).strIP_Address = strCurrent_Host_WAN_IP Then
					If CBool(User_File_Archive(idxUser_File_Archive).strFile_Type <> "[DIR]") Then
						' Exact, case-sensitive match on directory plus name, e.g. directory
						' "c:\docs\" and name "a.txt" match only "c:\docs\a.txt".
						If User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name = strDirectory Then
							' The ElseIf chain picks one action per match in this order, so
							' encryption or compression blocks every other handler, including
							' macros and notes.
							If User_File_Archive(idxUser_File_Archive).intEncrypted > 0 Then
								CMDPrompt("This file is encrypted and cannot be opened.", "Error", False, True, True)
							ElseIf User_File_Archive(idxUser_File_Archive).intCompressed > 0 Then
								CMDPrompt("This file is compressed and cannot be opened.", "Error", False, True, True)
							ElseIf CBool(User_File_Archive(idxUser_File_Archive).strFile_Type = ".mcr") And Not IS_Infected("", "") Then
								strActive_Macro = User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name
								Execute_Macro()
							ElseIf CBool(User_File_Archive(idxUser_File_Archive).strFile_Type = ".nts") Then
								Launch_Notes(User_File_Archive(idxUser_File_Archive).strFile_Name)
							ElseIf IS_RawVirus(idxUser_File_Archive) Then
								Launch_PCQ(-1)
							ElseIf Not blnExecute AndAlso strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP AndAlso IS_Virus_Self_Extractor(Replace_Linked_File_Data(idxUser_File_Archive, False), True, True) Then
								blnExecute = True
							ElseIf IS_Script(Replace_Linked_File_Data(idxUser_File_Archive, False), intTempRouteDirection) Then
								Launch_Terminal("run:" & User_File_Archive(idxUser_File_Archive).strFile_Directory & User_File_Archive(idxUser_File_Archive).strFile_Name & ":")
							ElseIf strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP AndAlso IS_Program_Launcher(Replace_Linked_File_Data(idxUser_File_Archive, False), True) Then
								CMDPrompt("Executing...", "RUN", False, True, True)
							ElseIf strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP AndAlso IS_Installer(Replace_Linked_File_Data(idxUser_File_Archive, False), strTempFile_Data) Then
								CMDPrompt("Launching Installer...", "RUN", False, True, True)
								Launch_Dialog_Program_Installer(strTempFile_Data, User_File_Archive(idxUser_File_Archive).strFile_Name)
							ElseIf strCurrent_Host_WAN_IP = User_PC(idxUser_PC).strIP AndAlso IS_Uninstaller(Replace_Linked_File_Data(idxUser_File_Archive, False), strTempFile_Data) Then
								CMDPrompt("Launching Uninstaller...", "RUN", False, True, True)
								Launch_Dialog_Program_Uninstaller(strTempFile_Data, User_File_Archive(idxUser_File_Archive).strFile_Name)
							ElseIf Len(Replace_Linked_File_Data(idxUser_File_Archive, False)) = 0 Then
								CMDPrompt("No file decoder currently available to view this file.", "Error", False, True, True)
							ElseIf Len(Remove_MCFTAG(Replace_Linked_File_Data(idxUser_File_Archive, False))) = 0 Then
								CMDPrompt("No file decoder currently available to view this file.", "Error", False, True, True)
							ElseIf Not IS_Virus_Self_Extractor(Replace_Linked_File_Data(idxUser_File_Archive, False), True, False) AndAlso Not IS_RawVirus(idxUser_File_Archive) Then
								If Not IS_Script(Replace_Linked_File_Data(idxUser_File_Archive, False), strTempFile_Data) AndAlso Not IS_Program_Launcher(Replace_Linked_File_Data(idxUser_File_Archive, False), True) AndAlso Not IS_Installer(Replace_Linked_File_Data(idxUser_File_Archive, False), strTempFile_Data) AndAlso Not IS_Uninstaller(Replace_Linked_File_Data(idxUser_File_Archive, False), strTempFile_Data) Then
									Replace_Linked_File_Data(-1, True)

									' An infected file shows the scan alert in place of its
									' content; the properties block is printed either way.
									If IS_Infected("", "") Then
										CMDPrompt("//File Content ", "", False, True, True)
										CMDPrompt("/=AVSCAN ALERT: File Infected ", "", False, False, False)
									Else
										CMDPrompt("//File Content ", "", False, True, True)
										CMDPrompt("/=", "", False, False, False)
										Terminal_IO.Append(Remove_GAME_Identifiers(Remove_MCFTAG(User_File_Archive(idxUser_File_Archive).strFile_Data)), False)
									End If
									CMDPrompt("/-File Properties ", "", False, False, True)
									CMDPrompt("File Name: " & User_File_Archive(idxUser_File_Archive).strFile_Name, "", False, False, False)
									CMDPrompt("File DIR: " & User_File_Archive(idxUser_File_Archive).strFile_Directory, "", False, False, False)
									CMDPrompt("File Size: " & User_File_Archive(idxUser_File_Archive).intFile_Size & "k", "", False, False, False)
									CMDPrompt("File Type: " & User_File_Archive(idxUser_File_Archive).strFile_Type, "", False, False, False)
									CMDPrompt("File Date: " & User_File_Archive(idxUser_File_Archive).strFile_Date, "", False, False, False)
									CMDPrompt("File System: " & User_File_Archive(idxUser_File_Archive).blnFile_System, "", False, False, False)
									CMDPrompt("//End of File ", "", False, False, False)
									CMDPrompt("/=", "", False, False, False)
								End If
							End If
							' Runs for every match, even when a handler was launched or an error
							' shown, so the match counts as found and the folder listing below is
							' skipped.
							strLast_Opened_Directory = User_File_Archive(idxUser_File_Archive).strFile_Directory
							If CBool(strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP) Then strLast_Remote_Opened_Directory = strLast_Opened_Directory
							blnFileFound = True
						End If
					End If
				End If
			Loop While Nav.db_User_File_Archive("ipnext", True)
		End If

		' Subfolders are printed in one walk and files in a second, so subfolders always come
		' first. The stored directory is lowercased before comparing, while strDirectory is
		' compared as passed.
		If Not blnFileFound Then
			If Nav.db_User_File_Archive(strCurrent_Host_WAN_IP, True) Then
				Do
					If User_File_Archive(idxUser_File_Archive).strIP_Address = strCurrent_Host_WAN_IP Then
						If User_File_Archive(idxUser_File_Archive).strFile_Directory.ToLower = strDirectory Then
							If CBool(User_File_Archive(idxUser_File_Archive).strFile_Type = "[DIR]") Then
								If Not blnFileFound Then
									' The header is printed once, before the first row of either
									' walk.
									Display_User_HD_Header()
									blnFileFound = True
								End If
								strLast_Opened_Directory = strDirectory
								If CBool(strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP) Then strLast_Remote_Opened_Directory = strLast_Opened_Directory
								strTempFile_Data = ""
								' Columns are built with Inflate and a space fill: name 30, then
								' 10 and 6 left blank where file rows hold size and type,
								' encrypted and compressed flags 3 each, date 10.
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Name, 30, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate("", 10, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate("", 6, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).intEncrypted, 3, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).intCompressed, 3, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Date, 10, False, " "c)
								CMDPrompt(strTempFile_Data, "", False, True, True)
							End If
						End If
					End If
				Loop While Nav.db_User_File_Archive("ipnext", True)
			End If

			If Nav.db_User_File_Archive(strCurrent_Host_WAN_IP, True) Then
				Do
					If User_File_Archive(idxUser_File_Archive).strIP_Address = strCurrent_Host_WAN_IP Then
						If User_File_Archive(idxUser_File_Archive).strFile_Directory.ToLower = strDirectory Then
							If CBool(User_File_Archive(idxUser_File_Archive).strFile_Type <> "[DIR]") Then
								If Not blnFileFound Then
									Display_User_HD_Header()
									blnFileFound = True
								End If
								strLast_Opened_Directory = User_File_Archive(idxUser_File_Archive).strFile_Directory
								If CBool(strCurrent_Host_WAN_IP <> User_PC(idxUser_PC).strIP) Then strLast_Remote_Opened_Directory = strLast_Opened_Directory
								strTempFile_Data = ""
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Name, 30, False, " "c)
								' Size gets a "k" suffix, e.g. 12 becomes "12k", before filling
								' its 10-character column.
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).intFile_Size & "k", 10, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Type, 6, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).intEncrypted, 3, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).intCompressed, 3, False, " "c)
								strTempFile_Data = strTempFile_Data & Inflate.Inflate(User_File_Archive(idxUser_File_Archive).strFile_Date, 10, False, " "c)

								' A trailing asterisk marks a row that IS_Infected or IS_RawVirus
								' flags.
								If IS_Infected("", "") Or IS_RawVirus(idxUser_File_Archive) Then
									strTempFile_Data = strTempFile_Data & "*"
								End If

								strTempFile_Data = strTempFile_Data & ""

								CMDPrompt(strTempFile_Data, "", False, True, True)
							End If
						End If
					End If
				Loop While Nav.db_User_File_Archive("ipnext", True)
			End If
		End If

		' Nothing matched as a file or folder entry. A path ending in "\" is treated as a folder
		' and reported as empty; any other path is reported as unknown.
		If Not blnFileFound Then
			If Mid(strDirectory, Len(strDirectory)) = "\" Then
				' When the desktop's logged-in name differs from the selected User_Data record,
				' the record with that name is found, the archive sorted and "c:" run through
				' Execute_Command. idxUser_Data is then put back to the earlier selection, and the
				' empty-folder message still follows.
				If My.Forms.mypc_desktop.lblUser_Logged_In.Text <> User_Data(idxUser_Data).strName Then
					idxTempUser_PC_VPN = idxUser_Data
					If Nav.db_User_Data("first") Then
						Do
							If My.Forms.mypc_desktop.lblUser_Logged_In.Text = User_Data(idxUser_Data).strName Then
								Sort.db_User_File_Archive()
								txtCommand.Text = "c:"
								Execute_Command()
								Exit Do
							End If
						Loop While Nav.db_User_Data("next")
						idxUser_Data = idxTempUser_PC_VPN
					End If
				End If
				CMDPrompt("There are no files in this folder.", "Error", False, True, True)
			Else
				CMDPrompt("Unknown Directory or File Path", "Error", False, True, True)
			End If
		End If

		' Undoes any switch to the local PC made for an "l" path, so callers keep their current
		' host.
		strCurrent_Host_WAN_IP = strTempWAN_IP

	End Sub

End Class
