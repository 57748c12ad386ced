''' <summary>
''' Builds the text of mission briefings, news items, result emails and a building broadcast. Each
''' piece is a template picked at random by numeric type from the shared Data_Dialogs table, with
''' file instructions appended when needed. The public methods decide which dialog types to join,
''' using the Type1 and Type2 of the mission level held in Missions. The private Generate_Dialog
''' overloads draw one entry per type through Retrieve_Dialogs_By_Type, then Remove_Dialog_Tags
''' fills the % placeholders across the joined text in one pass, and each result goes through
''' Multiline_Converter.Converter last. Search.db_Data_MCFiles_Tags sets the shared idxData_MCFiles,
''' which the lines right after each search read.
''' </summary>
Public Class Mission_Dialogs
	''' <summary>
	''' Supplies the Levels table, indexed by mission level, whose Type1 and Type2 select the dialog
	''' types used by Briefing and Successfull_News.
	''' </summary>
	Dim Missions As New Missions_Configurations
	Public Function Briefing(ByVal idxFunding_Company As Short, ByVal idxTarget_Company As Short, ByVal idxTarget_Server As Short, ByVal intMission_Level As Short, ByVal intDeadline_in_Days As Short, _
	  ByVal MCFile_Tags As System.Array, ByVal MCFile_Insertion_Keys As System.Array, ByVal MCFile_Removal_Keys As System.Array, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		Dim strResponse As String
		Dim intType1 As Short
		Dim intType2 As Short
		Dim idx As Short

		' intMission_Level must be a valid index into Missions.Levels, since both types are read
		' from that entry without a check.
		intType1 = Missions.Levels(intMission_Level).Type1
		intType2 = Missions.Levels(intMission_Level).Type2  'Secondary Type

		'Start out with a Introduction
		strResponse &= Generate_Dialog(0)   '  Introduction
		' With the data databases, each of the three arrays is shifted down one place, so element
		' 1 moves to 0 and element 20 to 19, leaving element 20 duplicated at 19. The arrays need
		' at least 21 elements. Passing an array ByVal copies only the reference, so the caller's
		' arrays are shifted too.
		If blnUse_User_Databases = False Then    'Get MCFiles and Removal and Insertion Keys if Using the Data Databases
			For idx = 0 To 19
				MCFile_Tags(idx) = MCFile_Tags(idx + 1)
				MCFile_Insertion_Keys(idx) = MCFile_Insertion_Keys(idx + 1)
				MCFile_Removal_Keys(idx) = MCFile_Removal_Keys(idx + 1)
			Next
		End If

		' The primary type picks the middle section between introduction and conclusion. A Type1
		' not listed here, such as 0, adds nothing, and the briefing is then only introduction,
		' secondary text and conclusion.
		Select Case intType1	 'Primary Type
			Case 1
				strResponse &= Generate_Dialog(4)   '  Fund
			Case 2
				strResponse &= Generate_Dialog(9, MCFile_Tags, MCFile_Insertion_Keys, MCFile_Removal_Keys)   '  Mass Corruption
			Case 3
				strResponse &= Generate_Dialog(3)   '  Stealth
			Case 4
				strResponse &= Generate_Dialog(8, MCFile_Tags, MCFile_Insertion_Keys, MCFile_Removal_Keys)   '  Mass Manipulation
			Case 7
				strResponse &= Generate_Dialog(5)   '  Boot
			Case 8
				strResponse &= Generate_Dialog(10, MCFile_Tags, MCFile_Insertion_Keys, MCFile_Removal_Keys)   '  Reboot
			Case 5
				' Type 5 uses the two-string overload with only the first insertion and removal
				' keys. If both are empty it contributes an empty string.
				strResponse &= Generate_Dialog(MCFile_Insertion_Keys(0), MCFile_Removal_Keys(0))
			Case 6
				strResponse &= Generate_Dialog(11, MCFile_Tags, MCFile_Insertion_Keys, MCFile_Removal_Keys)   '  Custom Database Modify
			Case 10
				strResponse &= Generate_Dialog(12)   ' Infiltrate
			Case 9
				strResponse &= Generate_Dialog(14)   ' Generic
			Case 11
				strResponse &= Generate_Dialog(15)   '  Assassinate
		End Select

		' Only secondary types 3, 4 and 9 add text; any other Type2 adds nothing.
		Select Case intType2  ' Secondary Type
			Case 3
				strResponse &= Generate_Dialog(2)   ' Cracking
			Case 4
				strResponse &= Generate_Dialog(7)   ' Stealth Cost
			Case 9
				strResponse &= Generate_Dialog(13)  ' Infiltrate Building
		End Select

		'Add the Conclusion
		strResponse &= Generate_Dialog(1)   ' Conclusion
		' Tags are replaced once, after all pieces are joined, so tags inside every piece are
		' filled. This overload also fills %TF from MCFile_Tags(0), and fills the deadline tags
		' when intDeadline_in_Days is above zero.
		strResponse = Remove_Dialog_Tags(strResponse, MCFile_Tags, idxFunding_Company, idxTarget_Company, idxTarget_Server, intDeadline_in_Days, blnUse_User_Databases)

		'Convert Multiline
		strResponse = Multiline_Converter.Converter(strResponse, True, False)
		Return strResponse
	End Function
	Public Function Successfull_News(ByVal idxFunding_Company As Short, ByVal idxTarget_Company As Short, ByVal idxTarget_Server As Short, ByVal intMission_Level As Short, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		Dim strResponse As String
		Dim intType1 As Short
		Dim intType2 As Short

		intType1 = Missions.Levels(intMission_Level).Type1
		intType2 = Missions.Levels(intMission_Level).Type2     'Secondary Type

		' Several primary types share a news dialog type. For example, 3, 4 and 11 all draw from
		' type 16, and 5 and 6 both draw from type 19.
		Select Case intType1
			Case 1, 2
				strResponse &= Generate_Dialog(17)
			Case 3, 4
				strResponse &= Generate_Dialog(16)
			Case 7, 8
				strResponse &= Generate_Dialog(18)
			Case 5, 6
				strResponse &= Generate_Dialog(19)
			Case 10
				strResponse &= Generate_Dialog(20)
			Case 9
				strResponse &= Generate_Dialog(21)
			Case 11
				strResponse &= Generate_Dialog(16)
		End Select

		' A level with Type1 10 and Type2 9 draws twice from type 20. The two draws are
		' independent random picks and may give the same text.
		Select Case intType2  ' Secondary Type
			Case 9
				strResponse &= Generate_Dialog(20)
		End Select

		strResponse &= Generate_Dialog(22)
		' The deadline is passed as 0, so %MD, %FDD, %FDT and %FTD stay as written. This overload
		' has no MCFile tags, so %TF is not filled either.
		strResponse = Remove_Dialog_Tags(strResponse, idxFunding_Company, idxTarget_Company, idxTarget_Server, 0, blnUse_User_Databases)

		'Convert Multiline
		strResponse = Multiline_Converter.Converter(strResponse, True, False)

		Return strResponse
	End Function
	Public Function Unsuccessfull_News(ByVal idxTarget_Company As Short, ByVal idxTarget_Server As Short, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		Dim strResponse As String

		strResponse = Generate_Dialog(23)
		' The funding index is 0, not -1, so any %FC or %FSE in a type-23 dialog is filled from
		' company 0 of the chosen table.
		strResponse = Remove_Dialog_Tags(strResponse, 0, idxTarget_Company, idxTarget_Server, 0, blnUse_User_Databases)

		'Convert Multiline
		strResponse = Multiline_Converter.Converter(strResponse, True, False)

		Return strResponse
	End Function
	Public Function Success_Email(ByVal idxFunding_Company As Short, ByVal idxTarget_Company As Short, ByVal idxTarget_Server As Short, ByVal intMission_Level As Short, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		Dim strResponse As String

		' Builds one random type-24 dialog with company and server tags filled and no deadline.
		' The mission level does not affect the text.
		strResponse = Generate_Dialog(24)
		strResponse = Remove_Dialog_Tags(strResponse, idxFunding_Company, idxTarget_Company, idxTarget_Server, 0, blnUse_User_Databases)


		'Convert Multiline
		strResponse = Multiline_Converter.Converter(strResponse, True, False)

		Return strResponse
	End Function
	Public Function Failure_Email(ByVal idxFunding_Company As Short, ByVal idxTarget_Company As Short, ByVal idxTarget_Server As Short, ByVal intMission_Level As Short, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		Dim strResponse As String

		' Built like Success_Email but from dialog type 25.
		strResponse = Generate_Dialog(25)
		strResponse = Remove_Dialog_Tags(strResponse, idxFunding_Company, idxTarget_Company, idxTarget_Server, 0, blnUse_User_Databases)


		'Convert Multiline
		strResponse = Multiline_Converter.Converter(strResponse, True, False)

		Return strResponse
	End Function
	''' <summary>
	''' Joins types 26, optional 27 and 28, then fills only %BUILDING and %TIME here, without
	''' Remove_Dialog_Tags. Other tags in these dialogs remain as written.
	''' </summary>
	Public Function Building_Infiltrated_Broadcast(ByVal strBuilding_Name As String, ByVal blnPeople_Killed As Boolean) As String
		Dim strResponse As String

		strResponse = Generate_Dialog(26)
		If blnPeople_Killed = True Then
			strResponse &= Generate_Dialog(27)
		End If
		strResponse &= Generate_Dialog(28)
		strResponse = strResponse.Replace("%BUILDING", strBuilding_Name)
		strResponse = strResponse.Replace("%TIME", LocalTime("t"))

		'Convert Multiline
		strResponse = Multiline_Converter.Converter(strResponse, True, False)
		Return strResponse
	End Function
	''' <summary>
	''' Dialog_Totals(Dialog_Type) gives the number of entries of that type. When it is zero the
	''' result is empty. Otherwise the matching active records are copied into a buffer with slots 0
	''' to 50, and one slot between 0 and the total minus one is chosen by RandomNumber.Generate.
	''' </summary>
	Private Function Generate_Dialog(ByVal Dialog_Type As Short) As String
		Dim dialogs(50) As String  'Temporary Holder for Dialogs

		If Dialog_Totals(Dialog_Type) - 1 < 0 Then
			Return ""
		Else
			Retrieve_Dialogs_By_Type(Dialog_Type, dialogs)
			Return dialogs(RandomNumber.Generate(0, Dialog_Totals(Dialog_Type) - 1, 0))
		End If
	End Function
	''' <summary>
	''' Picks a random type-6 dialog, then appends one instruction sentence chosen by which of the
	''' two keys is non-empty.
	''' </summary>
	Private Function Generate_Dialog(ByVal strInsertion_Key As String, ByVal strRemoval_Key As String) As String
		Dim dialogs(50) As String  'Temporary Holder for Dialogs
		Dim strResponse As String

		If strInsertion_Key = "" And strRemoval_Key = "" Then
			Return ""
		End If

		Retrieve_Dialogs_By_Type(6, dialogs) ' Custom Database Data
		strResponse = dialogs(RandomNumber.Generate(0, Dialog_Totals(6) - 1, 0))
		Dim idx As Short
		' Insertion only: RandomNumber.Generate(0, 6, 0) selects among seven phrasings, one per
		' idx value from 0 to 6, each quoting the insertion key in brackets.
		If strInsertion_Key <> "" And strRemoval_Key = "" Then
			idx = RandomNumber.Generate(0, 6, 0)
			If idx = 0 Then
				strResponse &= "Just add this record [" & strInsertion_Key & "] and your home free.  "
			End If
			If idx = 1 Then
				strResponse &= "Just add this record [" & strInsertion_Key & "] and your good to go.  "
			End If
			If idx = 2 Then
				strResponse &= "Add this record [" & strInsertion_Key & "] to the database file.  "
			End If
			If idx = 3 Then
				strResponse &= "Add this record [" & strInsertion_Key & "] to the file.  "
			End If
			If idx = 4 Then
				strResponse &= "Add this record [" & strInsertion_Key & "] to the end of file.  "
			End If
			If idx = 5 Then
				strResponse &= "All you have to do is add this record [" & strInsertion_Key & "]  "
			End If
			If idx = 6 Then
				strResponse &= "All you have to do is add this record [" & strInsertion_Key & "] to the file.  "
			End If
			Return strResponse
		End If

		' Removal only: six phrasings, matched to idx values 0 to 5.
		If strInsertion_Key = "" And strRemoval_Key <> "" Then
			idx = RandomNumber.Generate(0, 5, 0)
			If idx = 0 Then
				strResponse &= "Just remove this record [" & strRemoval_Key & "] and your home free.  "
			End If
			If idx = 1 Then
				strResponse &= "Just remove this record [" & strRemoval_Key & "] and your good to go.  "
			End If
			If idx = 2 Then
				strResponse &= "Remove this record [" & strRemoval_Key & "] from the database file.  "
			End If
			If idx = 3 Then
				strResponse &= "Remove this record [" & strRemoval_Key & "] from the file.  "
			End If
			If idx = 4 Then
				strResponse &= "All you have to do is remove this record [" & strRemoval_Key & "]  "
			End If
			If idx = 5 Then
				strResponse &= "All you have to do is remove this record [" & strRemoval_Key & "] from the file.  "
			End If
			Return strResponse
		End If

		' Visual Basic does not treat \n as an escape, so these stay as backslash and n in the
		' returned text. The public methods then pass the text through
		' Multiline_Converter.Converter.
		If strInsertion_Key <> "" And strRemoval_Key <> "" Then
			' As in the list built in Compile_MCFiles_To_Be_Dealth_With, the removal key is
			' written first here.
			strResponse &= "\n\nModify: [" & strRemoval_Key & "] to\n [" & strInsertion_Key & "]\n\n"
			Return strResponse
		End If
	End Function
	''' <summary>
	''' Like the single-type overload, but appends the file list from
	''' Compile_MCFiles_To_Be_Dealth_With. When the type has no dialogs, the file list is left out
	''' too.
	''' </summary>
	Private Function Generate_Dialog(ByVal Dialog_Type As Short, ByVal MCFiles As System.Array, ByVal Insertion_Keys As System.Array, ByVal Removal_Keys As System.Array) As String
		Dim dialogs(50) As String  'Temporary Holder for Dialogs
		Dim strResponse As String

		If Dialog_Totals(Dialog_Type) - 1 < 0 Then
			Return ""
		Else
			Retrieve_Dialogs_By_Type(Dialog_Type, dialogs)
			strResponse = dialogs(RandomNumber.Generate(0, Dialog_Totals(Dialog_Type) - 1, 0))
			strResponse &= Compile_MCFiles_To_Be_Dealth_With(MCFiles, Insertion_Keys, Removal_Keys)
			Return strResponse
		End If
	End Function
	''' <summary>
	''' blnUse_User_Databases chooses the User_ tables or the Data_ tables for company and server
	''' values. An index below zero skips that pair of tags. %USER, %SOURCE and %RIVAL always come
	''' from User_Data(idxUser_Data). MCFile_Tags must have an element 0, since it is read in both
	''' branches.
	''' </summary>
	Public Function Remove_Dialog_Tags(ByVal strDialog As String, ByVal MCFile_Tags As System.Array, Optional ByVal idxFunding_Company As Short = -1, _
	  Optional ByVal idxTarget_Company As Short = -1, Optional ByVal idxTarget_Server As Short = -1, Optional ByVal intDeadline_in_Days As Short = 0, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		Dim idxFile_Archive As Short

		If strDialog = "" Then
			Return ""
		End If

		strDialog = strDialog.Replace("%USER", User_Data(idxUser_Data).strName)
		strDialog = strDialog.Replace("%SOURCE", User_Data(idxUser_Data).strSOURCE_Company)
		strDialog = strDialog.Replace("%RIVAL", User_Data(idxUser_Data).strRIVAL_Company)
		If blnUse_User_Databases = True Then
			If idxFunding_Company >= 0 Then
				strDialog = strDialog.Replace("%FC", User_Companies(idxFunding_Company).strName)
				strDialog = strDialog.Replace("%FSE", User_Companies(idxFunding_Company).strSector)
			End If

			If idxTarget_Company >= 0 Then
				strDialog = strDialog.Replace("%TC", User_Companies(idxTarget_Company).strName)
				strDialog = strDialog.Replace("%TSE", User_Companies(idxTarget_Company).strSector)
			End If
			If idxTarget_Server >= 0 Then
				strDialog = strDialog.Replace("%TSN", User_Servers(idxTarget_Server).strName)
				strDialog = strDialog.Replace("%TSIP", User_Servers(idxTarget_Server).strWANIP_Address)
			End If
			' The search sets idxData_MCFiles, which is read on the next line. In this branch
			' idxUser_File_Archive is saved before the search and written back only when the
			' search succeeds.
			If MCFile_Tags(0) <> "" Then    'Instance Where there is only one MCFile requiring taget name or tag name
				idxFile_Archive = idxUser_File_Archive
				If Search.db_Data_MCFiles_Tags(MCFile_Tags(0), False, True) = True Then
					strDialog = strDialog.Replace("%TF", Data_MCFiles(idxData_MCFiles).strFile_Name)
					idxUser_File_Archive = idxFile_Archive
				End If
			End If
		Else
			If idxFunding_Company >= 0 Then
				strDialog = strDialog.Replace("%FC", Data_Companies(idxFunding_Company).strName)
				strDialog = strDialog.Replace("%FSE", Data_Companies(idxFunding_Company).strSector)
			End If
			If idxTarget_Company >= 0 Then
				strDialog = strDialog.Replace("%TC", Data_Companies(idxTarget_Company).strName)
				strDialog = strDialog.Replace("%TSE", Data_Companies(idxTarget_Company).strSector)
			End If
			If idxTarget_Server >= 0 Then
				strDialog = strDialog.Replace("%TSN", Data_Servers(idxTarget_Server).strName)
				strDialog = strDialog.Replace("%TSIP", Data_Servers(idxTarget_Server).strWANIP_Address)
			End If
			If MCFile_Tags(0) <> "" Then    'Instance Where there is only one MCFile requiring taget name or tag name
				If Search.db_Data_MCFiles_Tags(MCFile_Tags(0), False, True) = True Then
					strDialog = strDialog.Replace("%TF", Data_MCFiles(idxData_MCFiles).strFile_Name)
				End If
			End If
		End If
		' With intDeadline_in_Days = 3, %MD becomes "3", and the three FutureTime calls give three
		' day offset strings that differ only by their two flags. With zero or negative days all
		' four tags stay as written.
		If intDeadline_in_Days > 0 Then
			strDialog = strDialog.Replace("%MD", CStr(intDeadline_in_Days))
			strDialog = strDialog.Replace("%FDD", FutureTime(0, 0, intDeadline_in_Days, False, True))
			strDialog = strDialog.Replace("%FDT", FutureTime(0, 0, intDeadline_in_Days, True, False))
			strDialog = strDialog.Replace("%FTD", FutureTime(0, 0, intDeadline_in_Days, False, False))
		End If


		' This overload formats %TIME with "td", while the overload without file tags uses "t".
		strDialog = strDialog.Replace("%TIME", LocalTime("td"))
		Return strDialog
	End Function
	''' <summary>
	''' Same replacements as the overload above but without %TF, so no file search runs and
	''' idxUser_File_Archive is not touched. The news and email methods call this one.
	''' </summary>
	Public Function Remove_Dialog_Tags(ByVal strDialog As String, Optional ByVal idxFunding_Company As Short = -1, Optional ByVal idxTarget_Company As Short = -1, _
	  Optional ByVal idxTarget_Server As Short = -1, Optional ByVal intDeadline_in_Days As Short = 0, Optional ByVal blnUse_User_Databases As Boolean = True) As String
		If strDialog = "" Then
			Return ""
		End If

		strDialog = strDialog.Replace("%USER", User_Data(idxUser_Data).strName)
		strDialog = strDialog.Replace("%SOURCE", User_Data(idxUser_Data).strSOURCE_Company)
		strDialog = strDialog.Replace("%RIVAL", User_Data(idxUser_Data).strRIVAL_Company)
		If blnUse_User_Databases = True Then
			If idxFunding_Company >= 0 Then
				strDialog = strDialog.Replace("%FC", User_Companies(idxFunding_Company).strName)
				strDialog = strDialog.Replace("%FSE", User_Companies(idxFunding_Company).strSector)
			End If
			If idxTarget_Company >= 0 Then
				strDialog = strDialog.Replace("%TC", User_Companies(idxTarget_Company).strName)
				strDialog = strDialog.Replace("%TSE", User_Companies(idxTarget_Company).strSector)
			End If
			If idxTarget_Server >= 0 Then
				strDialog = strDialog.Replace("%TSN", User_Servers(idxTarget_Server).strName)
				strDialog = strDialog.Replace("%TSIP", User_Servers(idxTarget_Server).strWANIP_Address)
			End If
		Else
			If idxFunding_Company >= 0 Then
				strDialog = strDialog.Replace("%FC", Data_Companies(idxFunding_Company).strName)
				strDialog = strDialog.Replace("%FSE", Data_Companies(idxFunding_Company).strSector)
			End If
			If idxTarget_Company >= 0 Then
				strDialog = strDialog.Replace("%TC", Data_Companies(idxTarget_Company).strName)
				strDialog = strDialog.Replace("%TSE", Data_Companies(idxTarget_Company).strSector)
			End If
			If idxTarget_Server >= 0 Then
				strDialog = strDialog.Replace("%TSN", Data_Servers(idxTarget_Server).strName)
				strDialog = strDialog.Replace("%TSIP", Data_Servers(idxTarget_Server).strWANIP_Address)
			End If
		End If
		If intDeadline_in_Days > 0 Then
			strDialog = strDialog.Replace("%MD", CStr(intDeadline_in_Days))
			strDialog = strDialog.Replace("%FDD", FutureTime(0, 0, intDeadline_in_Days, False, True))
			strDialog = strDialog.Replace("%FDT", FutureTime(0, 0, intDeadline_in_Days, True, False))
			strDialog = strDialog.Replace("%FTD", FutureTime(0, 0, intDeadline_in_Days, False, False))
		End If


		strDialog = strDialog.Replace("%TIME", LocalTime("t"))
		Return strDialog
	End Function
	''' <summary>
	''' The loop length comes from Insertion_Keys, so MCFiles and Removal_Keys need at least as many
	''' elements. An entry is skipped when its tag is empty, its tag is not found, or
	''' Retrieve_MCFTag_Type gives "r". Otherwise the key pair decides the lines added. For example,
	''' tag found with insertion "" and removal "X" adds "File: name\nRemove:[X]\n", and when both
	''' keys are set the removal key comes first in the Modify line.
	''' </summary>
	Private Function Compile_MCFiles_To_Be_Dealth_With(ByVal MCFiles As System.Array, ByVal Insertion_Keys As System.Array, ByVal Removal_Keys As System.Array) As String
		Dim idx As Short
		Dim strMessage As String

		' The header is always included, even when no entry passes the checks, and the result ends
		' with one extra \n.
		strMessage = "The files to be dealt with are:\n\n"

		For idx = 0 To Insertion_Keys.GetLength(0) - 1
			If MCFiles(idx) <> "" Then
				If Insertion_Keys(idx) = "" And Removal_Keys(idx) = "" Then
					If Search.db_Data_MCFiles_Tags(MCFiles(idx), False, True) = True Then
						If Retrieve_MCFTag_Type(idxData_MCFiles, True, False) <> "r" Then
							strMessage = strMessage & "File: " & Data_MCFiles(idxData_MCFiles).strFile_Name & "\n"
						End If
					End If
				Else
					If Insertion_Keys(idx) <> "" And Removal_Keys(idx) = "" Then
						If Search.db_Data_MCFiles_Tags(MCFiles(idx), False, True) = True Then
							If Retrieve_MCFTag_Type(idxData_MCFiles, True, False) <> "r" Then
								strMessage = strMessage & "File: " & Data_MCFiles(idxData_MCFiles).strFile_Name & "\n"
								strMessage = strMessage & "Insert:[" & Insertion_Keys(idx) & "]\n"
							End If
						End If
					Else
						If Insertion_Keys(idx) = "" And Removal_Keys(idx) <> "" Then
							If Search.db_Data_MCFiles_Tags(MCFiles(idx), False, True) = True Then
								If Retrieve_MCFTag_Type(idxData_MCFiles, True, False) <> "r" Then
									strMessage = strMessage & "File: " & Data_MCFiles(idxData_MCFiles).strFile_Name & "\n"
									strMessage = strMessage & "Remove:[" & Removal_Keys(idx) & "]\n"
								End If
							End If
						Else
							If Insertion_Keys(idx) <> "" And Removal_Keys(idx) <> "" Then
								If Search.db_Data_MCFiles_Tags(MCFiles(idx), False, True) = True Then
									If Retrieve_MCFTag_Type(idxData_MCFiles, True, False) <> "r" Then
										strMessage = strMessage & "File: " & Data_MCFiles(idxData_MCFiles).strFile_Name & "\n"
										strMessage = strMessage & "Modify:[" & Removal_Keys(idx) & "] to\n [" & Insertion_Keys(idx) & "]\n"
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		Next idx
		Return strMessage & "\n"
	End Function
	''' <summary>
	''' Scans every Data_Dialogs record and copies active records of the requested type into
	''' consecutive slots from 0, in table order. idxDialogs starts at 0 by default. The loop uses
	''' the shared idxData_Dialogs as its counter, so that index equals intData_Dialogs_Records
	''' after the call. The callers' random pick assumes Dialog_Totals matches the number of slots
	''' filled here.
	''' </summary>
	Private Sub Retrieve_Dialogs_By_Type(ByVal intType As Short, ByRef Dialogs As System.Array)
		Dim idxDialogs As Short

		For idxData_Dialogs = 0 To intData_Dialogs_Records - 1
			If Data_Dialogs(idxData_Dialogs).blnActive_Record = True Then
				If Data_Dialogs(idxData_Dialogs).intType = intType Then
					Dialogs(idxDialogs) = Data_Dialogs(idxData_Dialogs).strDialog
					idxDialogs += 1
				End If
			End If
		Next
	End Sub
End Class
