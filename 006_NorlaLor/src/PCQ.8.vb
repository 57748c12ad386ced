' Form partial class that lists the player's contained viruses, shows the chosen one's details,
' checks a new or upgraded virus before purchase, and lists script aliases with their details. The
' user-virus records are walked through the shared cursor idxUser_Virus, which Nav.db_User_Virus
' moves, so the loops here save and restore it around their checks. Virus_List_Loading_Filter
' appends each record's index to the end of its list text, and VirusList_ID reads that index back
' from the selected item. Download_Virus_Data then shows whatever record the cursor points at.
' Download_Script_Aliases fills lstPurposes in Nav.db_Data_Virus record order, and
' Download_Script_Details relies on that order when it passes the list's SelectedIndex back to
' Nav.
Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Price is declared Short, so an item price held here cannot exceed 32767.
    ''' </summary>
    Private Structure sctItems
        Dim Name As String
        Dim Price As Short
        Dim Size As Decimal
        Dim Malice As Integer
        Dim Build_Time As Integer
        Dim Work_Time As Integer
    End Structure
    Private Structure sctAntivirus
        Dim Name As String
        Dim Maximum_Containable_Malice As Integer
        Dim Current_Virus_Probability As Decimal
    End Structure

    '----------------------------------------[VirusList_ID]---------------------------------------
    '[Description]
    'A function that returns the record index stored at the end of the selected virus list item.
    '
    '[Parameter Info]
    'None
    '---------------------------------------------------------------------------------------------
    Private Function VirusList_ID() As Integer
        ' Takes the last four characters of the item text, trims them and converts them to a
        ' number; for example, an item ending in "  12" gives 12. The item must end in something
        ' that trims to a number of at most four digits.
        Dim intID As Integer = CInt(Mid(CStr(VirusList.SelectedItem), Len(VirusList.SelectedItem) - 3, 4).Trim())
        Return intID
    End Function
    '----------------------------------------[Purchase_Validation]--------------------------------
    '[Description]
    'A function that will determine if all requirements for a new upgraded virus has been met.
    '
    '[Parameter Info]
    'None
    '---------------------------------------------------------------------------------------------
    Private Function Purchase_Validation() As Boolean
        ' The duplicate-name scan moves the shared cursor through every record, so the selected
        ' record's position is saved here and put back after the scan.
        Dim Get_Current As Integer = idxUser_Virus
        ' Starts as True, and each failing check sets it to False and exits at once, so only the
        ' first problem found is reported.
        Purchase_Validation = True
        'If name box is empty
        If Virus_Name.Text = "" Then
            Message_Prompt("Enter a Virus Name.", False, 1, False, True)
            Purchase_Validation = False
            Exit Function
        End If
        'Is name already in use.. new icon only.. must be unique
        If strPCQ_MODE = "new" Then
            ' Only a new virus is checked for a unique name; the scan starts at the first record
            ' and stops at the first exact match with the typed name.
            If Nav.db_User_Virus("first", True) Then
                Do
                    If User_Virus(idxUser_Virus).strName = Virus_Name.Text Then
                        Message_Prompt("Virus Name Already In Use.", False, 1, False, True)
                        Virus_Name.Focus()
                        Purchase_Validation = False
                        Exit Function
                    End If
                Loop Until Not Nav.db_User_Virus("next", True)
                idxUser_Virus = Get_Current
            End If
        End If
        'if purpose has not been selected
        If Virus_Purpose.Text = "" Then
            Message_Prompt("Enter a Virus Purpose.", False, 1, False, True)
            Purchase_Validation = False
            Exit Function
        End If
        'Is bank funding enough to process?
        If strPCQ_MODE = "new" Then
            ' A new virus must be paid for in full, so the balance must be at least the item
            ' price.
            If User_Data(idxUser_Data).intBalance < Virus_Itembin.Price Then
                Message_Prompt("You have insufficient Bank Funding to purchase this virus.", False, 1, False, True)
                Purchase_Validation = False
                Exit Function
            End If
        ElseIf strPCQ_MODE = "upgrade" Then
            ' An upgrade only costs the difference over what was already spent: a price of 500
            ' with a total cost of 300 needs a balance of at least 200. Any mode other than "new"
            ' or "upgrade" skips the funds check.
            If User_Data(idxUser_Data).intBalance < Virus_Itembin.Price - User_Virus(idxUser_Virus).intTotalCost Then
                Message_Prompt("You have insufficient Bank Funding to purchase this virus.", False, 1, False, True)
                Purchase_Validation = False
                Exit Function
            End If
        End If

        Return Purchase_Validation
    End Function
    '----------------------------------------[Virus_List_Loading_Filter]--------------------------
    '[Description]
    'A procedure that handles all virus list filtering.  Merged into one sub oversizing jump tables.
    '
    '[Parameter Info]
    'Mode -- String containing the type of filtering.
    '---------------------------------------------------------------------------------------------
    Private Sub Virus_List_Loading_Filter(ByVal Mode As String)
        ' Holds the cursor position for the current pass so the "next" step below continues from
        ' the saved position, whatever the checks in the loop do to idxUser_Virus.
        Dim Get_Current As Short

        ' The list is only rebuilt while Form_Locked is True; otherwise the existing items and
        ' labels are left untouched.
        If Form_Locked = False Then Exit Sub
        'clear records
        VirusList.Items.Clear()
        'load records
        If Nav.db_User_Virus("First", True) Then
            Do
                Get_Current = idxUser_Virus
                ' Only records with status "Contained" that IS_Virus_In_PCQ_Vault accepts are
                ' listed. Each mode below adds the chosen field, passed with 50 and a space to
                ' Inflate.Inflate, followed by the record index that VirusList_ID reads back. A
                ' mode matching none of the branches adds nothing.
                If User_Virus(idxUser_Virus).strStatus = "Contained" And IS_Virus_In_PCQ_Vault(User_Virus(idxUser_Virus).strName) Then
                    'by name
                    If Mode = "Name" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                    'by purpose
                    If Mode = "Purpose" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strPurpose, 50, False, " "c) & idxUser_Virus)
                    'by class
                    If Mode = "Class" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strClass, 50, False, " "c) & idxUser_Virus)
                    'by infects
                    If Mode = "Infects" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strInfects, 50, False, " "c) & idxUser_Virus)
                    'by bitrate
                    If Mode = "BitRate" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strBitrate, 50, False, " "c) & idxUser_Virus)
                    'by ai
                    If Mode = "AI" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strAI, 50, False, " "c) & idxUser_Virus)
                    'by size
                    If Mode = "Size" Then VirusList.Items.Add(Inflate.Inflate(CStr(User_Virus(idxUser_Virus).decSize), 50, False, " "c) & idxUser_Virus)
                    'by malice
                    If Mode = "Malice" Then VirusList.Items.Add(Inflate.Inflate(CStr(User_Virus(idxUser_Virus).intMalice), 50, False, " "c) & idxUser_Virus)
                    'by used
                    If Mode = "Used" Then VirusList.Items.Add(Inflate.Inflate(CStr(User_Virus(idxUser_Virus).intUsed), 50, False, " "c) & idxUser_Virus)
                    'by antivirus
                    If Mode = "AV1" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName & "  " & FormatPercent(User_Virus(idxUser_Virus).decAV1, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), 50, False, " "c) & idxUser_Virus)
                    ' Antivirus modes show the name and the value as a whole percentage; for
                    ' example, decAV2 = 0.25 gives "25%".
                    If Mode = "AV2" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName & "  " & FormatPercent(User_Virus(idxUser_Virus).decAV2, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), 50, False, " "c) & idxUser_Virus)
                    If Mode = "AV3" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName & "  " & FormatPercent(User_Virus(idxUser_Virus).decAV3, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), 50, False, " "c) & idxUser_Virus)
                    If Mode = "AV4" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName & "  " & FormatPercent(User_Virus(idxUser_Virus).decAV4, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), 50, False, " "c) & idxUser_Virus)
                    If Mode = "AV5" Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName & "  " & FormatPercent(User_Virus(idxUser_Virus).decAV5, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), 50, False, " "c) & idxUser_Virus)
                    'by character 1
                    If Mode = "Char1" Then If User_Virus(idxUser_Virus).blnMemoryResistant Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                    'by character 2
                    If Mode = "Char2" Then If User_Virus(idxUser_Virus).blnSizeStealth Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                    'by character 3
                    If Mode = "Char3" Then If User_Virus(idxUser_Virus).blnFullStealth Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                    'by character 4
                    If Mode = "Char4" Then If User_Virus(idxUser_Virus).blnEncrypting Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                    'by character 5
                    If Mode = "Char5" Then If User_Virus(idxUser_Virus).blnPolymorphic Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                    'by character 6
                    If Mode = "Char6" Then If User_Virus(idxUser_Virus).blnMimic Then VirusList.Items.Add(Inflate.Inflate(User_Virus(idxUser_Virus).strName, 50, False, " "c) & idxUser_Virus)
                End If
                idxUser_Virus = Get_Current
            Loop Until Not Nav.db_User_Virus("next", True)
        End If
        'sets pointer to first record
        Nav.db_User_Virus("first", True)
        'update statistics -- records found
        Records_Found.Text = VirusList.Items.Count & " Records"
        'sorted by?
        Sort_Method.Text = Mode
        ' The Char modes get readable labels instead of the raw mode string shown by default.
        If Mode = "Char1" Then Sort_Method.Text = "Memory Res."
        If Mode = "Char2" Then Sort_Method.Text = "Size Stealth"
        If Mode = "Char3" Then Sort_Method.Text = "Full Stealth"
        If Mode = "Char4" Then Sort_Method.Text = "Encrypting"
        If Mode = "Char5" Then Sort_Method.Text = "Polymorphic"
        If Mode = "Char6" Then Sort_Method.Text = "MiMic"
        ' AV1 to AV5 map to Antivirus(1) to Antivirus(5), so that array is read from index 1.
        If Mode = "AV1" Then Sort_Method.Text = Antivirus(1).Name
        If Mode = "AV2" Then Sort_Method.Text = Antivirus(2).Name
        If Mode = "AV3" Then Sort_Method.Text = Antivirus(3).Name
        If Mode = "AV4" Then Sort_Method.Text = Antivirus(4).Name
        If Mode = "AV5" Then Sort_Method.Text = Antivirus(5).Name
        ' Records the mode that was last applied to the list.
        Query_Filter = Mode
        ' When there are results, the first one is selected and the record buttons are enabled;
        ' when there are none, the detail panel is reset and the Delete, Upgrade and ReCode
        ' buttons are disabled, so they cannot act on a missing record.
        If VirusList.Items.Count > 0 Then
            VirusList.SelectedIndex = 0
            DeleteVirus.Enabled = True
            UpgradeVirus.Enabled = True
            ReCodeVirus.Enabled = True
        Else
            Initialize_Entire_PCQ()
            Bind_Sliders()
            DeleteVirus.Enabled = False
            UpgradeVirus.Enabled = False
            ReCodeVirus.Enabled = False
        End If
        ' Reapplied after the list and buttons have changed.
        Color_Theme()
    End Sub
    '----------------------------------------[Download_Virus_Data]--------------------------------
    '[Description]
    'A procedure that updates textboxes/labels/checkboxes/other user controls with current data.
    'This applies to the selected record in the virus list.
    '
    '[Parameter Info]
    'None
    '----------------------------------------------------------------
    Private Sub Download_Virus_Data()
        ' Reads the record at the current idxUser_Virus, so the cursor must already point at the
        ' wanted record before this is called.
        Virus_Name.Text = User_Virus(idxUser_Virus).strName
        Virus_Description.Text = Multiline_Converter.Converter(User_Virus(idxUser_Virus).strDescription, False, False)
        Virus_Purpose.Text = User_Virus(idxUser_Virus).strPurpose
        Virus_Class.Text = User_Virus(idxUser_Virus).strClass
        Virus_Infects.Text = User_Virus(idxUser_Virus).strInfects
        Virus_BitRate.Text = User_Virus(idxUser_Virus).strBitrate
        Virus_AI.Text = User_Virus(idxUser_Virus).strAI
        ' Looks up the script that matches the purpose text. intScript_Malice and intScript_Cost
        ' change only when a match is found; otherwise they keep their earlier values.
        If Search.db_Data_Virus(Virus_Purpose.Text, False, True) Then
            intScript_Malice = Data_Virus(idxData_Virus).intMalice
            intScript_Cost = Data_Virus(idxData_Virus).intPrice
        End If
        Virus_Status.Text = User_Virus(idxUser_Virus).strStatus
        Virus_Size.Text = User_Virus(idxUser_Virus).decSize & "kb"
        'char stealth
        If User_Virus(idxUser_Virus).blnMemoryResistant Then Char1.Checked = True Else Char1.Checked = False
        If User_Virus(idxUser_Virus).blnSizeStealth Then Char2.Checked = True Else Char2.Checked = False
        If User_Virus(idxUser_Virus).blnFullStealth Then Char3.Checked = True Else Char3.Checked = False
        'char efficiency
        If User_Virus(idxUser_Virus).blnEncrypting Then Char4.Checked = True Else Char4.Checked = False
        If User_Virus(idxUser_Virus).blnPolymorphic Then Char5.Checked = True Else Char5.Checked = False
        If User_Virus(idxUser_Virus).blnMimic Then Char6.Checked = True Else Char6.Checked = False
        'stats
        Stat_Malice.Text = FormatPercent(User_Virus(idxUser_Virus).intMalice / Virus_Malice_Max, 0)
        ' The integer is converted implicitly to label text.
        Stat_Used.Text = User_Virus(idxUser_Virus).intUsed
        Stat_Order_Date.Text = User_Virus(idxUser_Virus).strOrderDate
        Stat_Proccess_Date.Text = User_Virus(idxUser_Virus).strProccessDate

        Cost_Total.Text = FormatCurrency(User_Virus(idxUser_Virus).intTotalCost)
        Cost_Upgrade.Text = FormatCurrency(User_Virus(idxUser_Virus).intUpgradeCost)
        Color_Theme()
        ' Sliders are bound last, after every control above holds the new record's values.
        Bind_Sliders()
    End Sub
    '----------------------------------------[Download_Script_Aliases]----------------------------
    '[Description]
    'A Procedure that updates the script list to display all relevant script codes.
    '
    '[Parameter Info]
    'None
    '---------------------------------------------------------------------------------------------
    Private Sub Download_Script_Aliases()
        ' Aliases are added in Nav record order, so each list index lines up with the record
        ' position that Download_Script_Details passes back to Nav.
        lstPurposes.Items.Clear()
        If Nav.db_Data_Virus("first") Then
            Do
                lstPurposes.Items.Add(Data_Virus(idxData_Virus).strAlias)
            Loop Until Not Nav.db_Data_Virus("next")
        End If
    End Sub
    '----------------------------------------[Download_Script_Details]----------------------------
    '[Description]
    'A Procedure that updates the script list to display all relevant script code data.
    '
    '[Parameter Info]
    'None
    '---------------------------------------------------------------------------------------------
    Private Sub Download_Script_Details()
        Dim strText As String

        ' Moves to the record at the list's selected position. If Nav reports failure, strText is
        ' never assigned and the details label ends up empty.
        If Nav.db_Data_Virus(lstPurposes.SelectedIndex) Then
            strText = "Script Description:" & vbNewLine
            strText = strText & Data_Virus(idxData_Virus).strDescription & vbNewLine & vbNewLine
            strText = strText & "Class Type: " & Class_Items(Data_Virus(idxData_Virus).intClass).Name & vbNewLine
            strText = strText & "Additional Malice:" & Data_Virus(idxData_Virus).intMalice & vbNewLine & vbNewLine
            ' The displayed cost is the stored price scaled by 0.06147465 and shown without
            ' decimals; for example, a price of 1000 shows as 61 currency units.
            ' Download_Virus_Data keeps the unscaled price in intScript_Cost.
            strText = strText & "Additional Cost:" & FormatCurrency(Data_Virus(idxData_Virus).intPrice * 0.06147465D, 0) & vbNewLine
        End If

        lblScript_Details.Text = strText
    End Sub
End Class
