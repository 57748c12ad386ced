' Drives the virus design and ordering screen: Reload_Window fills the list, sets each item
' selector and antivirus label to its first table entry, locks the form and selects a record. The
' mode string strPCQ_MODE, set only by Configure_Window_Layout, decides whether characteristic
' clicks recompute costs or re-sort the list, and whether antivirus labels sort at all. Every
' selector or checkbox change is followed by Item_Accumulator and then Bind_Sliders, so totals are
' recomputed before the sliders are redrawn. Ordering validates, locks the form, works out a
' processing time, sends a confirmation e-mail, then either adds a record or overwrites the one at
' idxUser_Virus, charges the cost, queues an event and reloads the list in standard mode.
' Form_Locked, idxUser_Virus, intScript_Cost and intScript_Malice are shared between the handlers
' and the helpers.
#Region " Imports "

Imports System.ComponentModel
Imports NorlaLor.Delegates

#End Region

Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

#Region " Primary Methods "

#Region " PCQ Load1 - Reload Window "
    ''' <summary>
    ''' External_Request_Index of -1 or less leaves the first record selected; any other value is
    ''' searched for by record ID in the list after it has been loaded.
    ''' </summary>
    Public Sub Reload_Window( _
        ByVal External_Request_Index As Integer)

        ' Runs before the warning scan and the list load below, so both work from what it
        ' retrieves.
        Call Retrieve_PCQ_Containment()

        'If this is first time they left, send a warning.
        If Nav.db_User_Virus("first", True) = True Then
            ' Shows at most one prompt: Exit Do leaves at the first record whose status is
            ' "Loose", otherwise the loop ends when the "next" navigation returns False; a False
            ' from the "first" call skips the scan entirely.
            Do
                If User_Virus(idxUser_Virus).strStatus = "Loose" Then
                    Message_Prompt(
                        "PCQ Active Scan has detected that the " +
                        User_Virus(idxUser_Virus).strName + " " +
                        User_Virus(idxUser_Virus).strClass + " is loose on your system.  " +
                        "Run a virus scan immediately.", False, 1, False, True)
                    Exit Do
                End If
            Loop Until Nav.db_User_Virus("next", True) = False
        End If


        ' These caps apply to typed input; the name limit of 18 is well under the SelectionStart
        ' value of 50 used in Virus_Name_TextChanged.
        Virus_Name.MaxLength = 18
        Virus_Purpose.MaxLength = 20
        Virus_Description.MaxLength = 70

        '#Define all global labels
        Call Prepare_Item_Stats()


        ' Each selector starts on entry 1, the same entry an empty label jumps to in the click
        ' handlers; these reads rely on Prepare_Item_Stats having run just above.
        Virus_Class.Text = Class_Items(1).Name
        Virus_Infects.Text = Infect_Items(1).Name
        Virus_BitRate.Text = Bitrate_Items(1).Name
        Virus_AI.Text = AI_Items(1).Name


        ' The five antivirus columns read entries 1 to 5, and the sliders are collapsed to width 1
        ' until Bind_Sliders sizes them from the current values.
        lblAV1.Text = Antivirus(1).Name
        lblAV2.Text = Antivirus(2).Name
        lblAV3.Text = Antivirus(3).Name
        lblAV4.Text = Antivirus(4).Name
        lblAV5.Text = Antivirus(5).Name
        AV1_Slider.Width = 1
        AV2_Slider.Width = 1
        AV3_Slider.Width = 1
        AV4_Slider.Width = 1
        AV5_Slider.Width = 1


        ' The form is locked before fields are reset so the click handlers exit early;
        ' Initialize_Entire_PCQ also resets Query_Filter to "Name", and the standard layout sets
        ' strPCQ_MODE before the list is filtered.
        Call Lock_Form()
        Call Initialize_Entire_PCQ()
        Call Configure_Window_Layout("standard")
        Call Virus_List_Loading_Filter("Name")

        'Set the focus on the first record
        If VirusList.Items.Count > 0 Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which makes this record current
            ' and loads its data.
            VirusList.SelectedIndex = 0
        End If

        Call Color_Theme()


        '#Select Requested Index Virus
        If External_Request_Index > -1 Then
            ' Each step raises SelectedIndexChanged and loads that record; if no ID matches, the
            ' search stops on the last item. Example: with IDs 4, 7, 9 and a request for 7, it
            ' stops at index 1.
            VirusList.SelectedIndex = 0

            Do Until VirusList_ID() = External_Request_Index _
            Or VirusList.SelectedIndex = VirusList.Items.Count - 1

                VirusList.SelectedIndex += 1
            Loop
        End If


        '#Setup for Window Assistant Usage
        If Form_Operator.blnWindow_Assistant_ACTIVE = True Then
            ' While the assistant is active the four action buttons are disabled; selecting a
            ' record later re-enables ReCodeVirus and DeleteVirus through
            ' VirusList_SelectedIndexChanged.
            NewVirus.Enabled = False
            DeleteVirus.Enabled = False
            ReCodeVirus.Enabled = False
            UpgradeVirus.Enabled = False
        Else
            NewVirus.Enabled = True
            DeleteVirus.Enabled = True
            ReCodeVirus.Enabled = True
            UpgradeVirus.Enabled = True
        End If

    End Sub
#End Region

#Region " PCQ Close1 - Process Command Key "
    ''' <summary>
    ''' Every key is handed to Form_Operator.HotKeys; Nothing converts to False for a Boolean, so
    ''' the key still goes through normal processing afterwards.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey( _
        ByRef msg As Message, _
        ByVal keyData As Keys) As Boolean

        Call Form_Operator.HotKeys(keyData)
        Return Nothing

    End Function
#End Region

#Region " PCQ EventHandler - Cancel Close "
    ''' <summary>
    ''' Closing is always cancelled so the form instance survives; Close_PCQ takes the place of the
    ''' close and the same form is later refilled through Reload_Window.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Call Close_PCQ()
        e.Cancel = True
    End Sub
#End Region

#End Region

#Region " Classsifications & Property Changed Events "

#Region " Classification "

#Region " Virus_Infects - Click event "
    ''' <summary>
    ''' Cycles entries 1 to 5 and wraps from 5 back to 1; an empty label goes to 1, and text
    ''' matching no entry is left unchanged. Clicks are ignored while the form is locked.
    ''' </summary>
    Private Sub Virus_Infects_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Virus_Infects.Click

        If Form_Locked = True Then Exit Sub

        If Virus_Infects.Text = "" Then : Virus_Infects.Text = Infect_Items(1).Name
        ElseIf Virus_Infects.Text = Infect_Items(1).Name Then : Virus_Infects.Text = Infect_Items(2).Name
        ElseIf Virus_Infects.Text = Infect_Items(2).Name Then : Virus_Infects.Text = Infect_Items(3).Name
        ElseIf Virus_Infects.Text = Infect_Items(3).Name Then : Virus_Infects.Text = Infect_Items(4).Name
        ElseIf Virus_Infects.Text = Infect_Items(4).Name Then : Virus_Infects.Text = Infect_Items(5).Name
        ElseIf Virus_Infects.Text = Infect_Items(5).Name Then : Virus_Infects.Text = Infect_Items(1).Name
        End If

        Call Item_Accumulator()
        Call Bind_Sliders()
    End Sub
#End Region

#Region " Virus_BitRate - Click event "
    ''' <summary>
    ''' Same five-entry cycle as Virus_Infects_Click, wrapping from entry 5 back to 1.
    ''' </summary>
    Private Sub Virus_BitRate_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Virus_BitRate.Click

        If Form_Locked = True Then Exit Sub

        If Virus_BitRate.Text = "" Then : Virus_BitRate.Text = Bitrate_Items(1).Name
        ElseIf Virus_BitRate.Text = Bitrate_Items(1).Name Then : Virus_BitRate.Text = Bitrate_Items(2).Name
        ElseIf Virus_BitRate.Text = Bitrate_Items(2).Name Then : Virus_BitRate.Text = Bitrate_Items(3).Name
        ElseIf Virus_BitRate.Text = Bitrate_Items(3).Name Then : Virus_BitRate.Text = Bitrate_Items(4).Name
        ElseIf Virus_BitRate.Text = Bitrate_Items(4).Name Then : Virus_BitRate.Text = Bitrate_Items(5).Name
        ElseIf Virus_BitRate.Text = Bitrate_Items(5).Name Then : Virus_BitRate.Text = Bitrate_Items(1).Name
        End If

        Call Item_Accumulator()
        Call Bind_Sliders()
    End Sub
#End Region

#Region " Virus_AI - Click event "
    ''' <summary>
    ''' The AI table is cycled over six entries, so entry 6 wraps back to 1.
    ''' </summary>
    Private Sub Virus_AI_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Virus_AI.Click

        If Form_Locked = True Then Exit Sub

        If Virus_AI.Text = "" Then : Virus_AI.Text = AI_Items(1).Name
        ElseIf Virus_AI.Text = AI_Items(1).Name Then : Virus_AI.Text = AI_Items(2).Name
        ElseIf Virus_AI.Text = AI_Items(2).Name Then : Virus_AI.Text = AI_Items(3).Name
        ElseIf Virus_AI.Text = AI_Items(3).Name Then : Virus_AI.Text = AI_Items(4).Name
        ElseIf Virus_AI.Text = AI_Items(4).Name Then : Virus_AI.Text = AI_Items(5).Name
        ElseIf Virus_AI.Text = AI_Items(5).Name Then : Virus_AI.Text = AI_Items(6).Name
        ElseIf Virus_AI.Text = AI_Items(6).Name Then : Virus_AI.Text = AI_Items(1).Name
        End If

        Call Item_Accumulator()
        Call Bind_Sliders()
    End Sub
#End Region

#Region " Virus_Name - Text Changed "
    ''' <summary>
    ''' Assigning Text here raises TextChanged again, but a TextBox does not raise it when the new
    ''' value equals the current one, so the recursion stops once the scanner returns its input
    ''' unchanged.
    ''' </summary>
    Private Sub Virus_Name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Virus_Name.TextChanged

        Virus_Name.Text = Illegal_Text_Scanner(Virus_Name.Text, False, False)
        ' A SelectionStart beyond the text length is clamped to the end, so 50 always puts the
        ' caret after the last character, since MaxLength is 18.
        Virus_Name.SelectionStart = 50  '#Ptrs Cursor to end prevent pos glitch

    End Sub
#End Region

#Region " VirusList - Selected Index Changed "
    ''' <summary>
    ''' A negative index means nothing is selected, for example after the list is emptied, and only
    ''' disables the record-specific buttons.
    ''' </summary>
    Private Sub VirusList_SelectedIndexChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles VirusList.SelectedIndexChanged

        If VirusList.SelectedIndex >= 0 Then
            ReCodeVirus.Enabled = True
            DeleteVirus.Enabled = True

            '#Override Current Session Index with selected Virus
            Nav.db_User_Virus(VirusList_ID, True)

            Call Download_Virus_Data()
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            ReCodeVirus.Enabled = False
            DeleteVirus.Enabled = False
        End If

    End Sub
#End Region

#Region " lstPurposes - Selected Index Changed "
    Private Sub lstPurposes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles lstPurposes.SelectedIndexChanged

        ' Details load only for a real selection, not when the list is cleared to -1.
        If lstPurposes.SelectedIndex >= 0 Then
            Call Download_Script_Details()
        End If

    End Sub
#End Region

#End Region

#Region " NewVirus - Click"
    ''' <summary>
    ''' The layout comes first so strPCQ_MODE is "new" before recalculation, and Unlock_Form runs
    ''' last so it sees "new" and makes Virus_Name editable.
    ''' </summary>
    Private Sub NewVirus_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles NewVirus.Click

        Call Configure_Window_Layout("new")
        Call Initialize_PCQ_For_New_Record()
        Call Item_Accumulator()
        Call Bind_Sliders()
        Call Color_Theme()
        Call Unlock_Form()

    End Sub
#End Region

#Region " UpgradeVirus - Click "
    ''' <summary>
    ''' The current record's values stay on screen; switching to "upgrade" before unlocking makes
    ''' Unlock_Form leave Virus_Name read-only.
    ''' </summary>
    Private Sub UpgradeVirus_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles UpgradeVirus.Click

        Call Configure_Window_Layout("upgrade")
        Call Unlock_Form()

    End Sub
#End Region

#Region " Virus_Order - Click "
    Private Sub VirusOrder_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles VirusOrder.Click

        ' A failed validation returns before anything is locked, charged or stored.
        If Purchase_Validation() = False Then Exit Sub

        '#Lock PCQ UI
        Lock_Form()

        Stat_Order_Date.Text = LocalTime("td")

        ' Processing time scales the build time by 0.00543 plus 1. Example: new 2000 over old 1000
        ' gives 0.00543 * 1000 + 1 = 6.43, converted to 6; a lower new time of 500 gives 3.715,
        ' rounded to 4. The result must fit in a Short.
        If Virus_Itembin.Build_Time > User_Virus(idxUser_Virus).intBuildTime Then
            Stat_Proccess_Date.Text = FutureTime(CShort(0.00543D * (Virus_Itembin.Build_Time - User_Virus(idxUser_Virus).intBuildTime) + 1), 0, 0, False, False)
        ElseIf Virus_Itembin.Build_Time < User_Virus(idxUser_Virus).intBuildTime Then
            Stat_Proccess_Date.Text = FutureTime(CShort(0.00543D * Virus_Itembin.Build_Time + 1), 0, 0, False, False)
        Else
            '#Build Times are equal, recompile = 10 seconds
            Stat_Proccess_Date.Text = FutureTime(10, 0, 0, False, False)
        End If

        ' The mode is captured before the branches below; both paths end by resetting it to
        ' "standard".
        Dim _Virus_Order_Stage_ As String = strPCQ_MODE


        '#Compose New Virus Row into User_Virus Structure
        If _Virus_Order_Stage_ = "new" Then

            ' The record, the charge and the queued event are written only after the e-mail
            ' succeeds; on failure the handler exits with the form still locked in the "new"
            ' layout.
            If Generate_New_Email(CFG.MSGOrdered_Virus_Confirmation( _
            Virus_Name.Text, _
            Virus_Class.Text, _
            Stat_Proccess_Date.Text), "Order Recieved", "orders@pcq.com", 1, False, "", "", 0, 0, 0, False, "") _
            = True Then

                ' The new record starts with status "Building", code sequence "1", the description
                ' passed through Multiline_Converter, and the current antivirus probabilities and
                ' both costs.
                Call Add.db_User_Virus(Virus_Name.Text, _
                                       Multiline_Converter.Converter(Virus_Description.Text, True, False), _
                                       Virus_Purpose.Text, _
                                       Virus_Class.Text, _
                                       Virus_Infects.Text, _
                                       CDbl(Virus_Itembin.Size), _
                                       Virus_BitRate.Text, _
                                       "Building", _
                                       0, _
                                       "1", _
                                       Char1.Checked, _
                                       Char2.Checked, _
                                       Char3.Checked, _
                                       Char4.Checked, _
                                       Char5.Checked, _
                                       Char6.Checked, _
                                       Virus_AI.Text, _
                                       Virus_Itembin.Malice, _
                                       Stat_Used.Text, _
                                       Virus_Itembin.Build_Time, _
                                       Virus_Itembin.Work_Time, _
                                       Stat_Order_Date.Text, _
                                       Stat_Proccess_Date.Text, _
                                       Antivirus(1).Current_Virus_Probability, _
                                       Antivirus(2).Current_Virus_Probability, _
                                       Antivirus(3).Current_Virus_Probability, _
                                       Antivirus(4).Current_Virus_Probability, _
                                       Antivirus(5).Current_Virus_Probability, _
                                       decVirus_Total_Cost, _
                                       decVirus_Upgrade_Cost)

                '#Deduct Virus Cost
                Call Add.db_User_Finance("To", _
                                         "Viral Tech Inc.", _
                                         "01145", _
                                         decVirus_Total_Cost, _
                                         LocalTime("td"))

                ' The queued event carries the processing date and name; the upgrade path queues
                ' the same event code.
                Call Add.db_User_QUE(29, Stat_Proccess_Date.Text, Virus_Name.Text, "", "")

            Else
                '#New Virus Order - ERROR
                Call Message_Prompt("Unable to Generate Confirmation E-mail.  Try ordering again.", False, 1, False, True)
                Exit Sub
            End If

        Else
            '#Gather Data From Form
            If Generate_New_Email(CFG.MSGOrdered_Virus_Confirmation( _
            Virus_Name.Text, _
            Virus_Class.Text, _
            Stat_Proccess_Date.Text), "Order Recieved", "orders@pcq.com", 1, False, "", "", 0, 0, 0, False, "") _
            = True Then

                '#Push Old Data Into New
                User_Virus(idxUser_Virus).strName = Virus_Name.Text
                ' The upgrade path overwrites the current record in place at idxUser_Virus rather
                ' than adding a new row.
                User_Virus(idxUser_Virus).strDescription = Virus_Description.Text
                User_Virus(idxUser_Virus).strPurpose = Virus_Purpose.Text
                User_Virus(idxUser_Virus).strClass = Virus_Class.Text
                User_Virus(idxUser_Virus).strInfects = Virus_Infects.Text
                User_Virus(idxUser_Virus).strBitrate = Virus_BitRate.Text
                User_Virus(idxUser_Virus).strAI = Virus_AI.Text
                ' The status becomes "Upgrading" here, where a new order starts as "Building".
                User_Virus(idxUser_Virus).strStatus = "Upgrading"
                User_Virus(idxUser_Virus).decSize = CDbl(Virus_Itembin.Size)
                ' Char1 to Char6 map in order to memory resistant, size stealth, full stealth,
                ' encrypting, polymorphic and mimic.
                If Char1.Checked = True Then : User_Virus(idxUser_Virus).blnMemoryResistant = True
                Else : User_Virus(idxUser_Virus).blnMemoryResistant = False
                End If
                If Char2.Checked = True Then : User_Virus(idxUser_Virus).blnSizeStealth = True
                Else : User_Virus(idxUser_Virus).blnSizeStealth = False
                End If
                If Char3.Checked = True Then : User_Virus(idxUser_Virus).blnFullStealth = True
                Else : User_Virus(idxUser_Virus).blnFullStealth = False
                End If
                If Char4.Checked = True Then : User_Virus(idxUser_Virus).blnEncrypting = True
                Else : User_Virus(idxUser_Virus).blnEncrypting = False
                End If
                If Char5.Checked = True Then : User_Virus(idxUser_Virus).blnPolymorphic = True
                Else : User_Virus(idxUser_Virus).blnPolymorphic = False
                End If
                If Char6.Checked = True Then : User_Virus(idxUser_Virus).blnMimic = True
                Else : User_Virus(idxUser_Virus).blnMimic = False
                End If
                ' Each upgrade adds one to the code sequence, which starts at 1 for a new record.
                User_Virus(idxUser_Virus).intCodeSequence += 1
                User_Virus(idxUser_Virus).intMalice = Virus_Itembin.Malice
                ' The label text is assigned to the numeric field through implicit conversion.
                User_Virus(idxUser_Virus).intUsed = Stat_Used.Text
                User_Virus(idxUser_Virus).strOrderDate = Stat_Order_Date.Text
                User_Virus(idxUser_Virus).strProccessDate = Stat_Proccess_Date.Text
                User_Virus(idxUser_Virus).decAV1 = CDbl(Antivirus(1).Current_Virus_Probability)
                User_Virus(idxUser_Virus).decAV2 = CDbl(Antivirus(2).Current_Virus_Probability)
                User_Virus(idxUser_Virus).decAV3 = CDbl(Antivirus(3).Current_Virus_Probability)
                User_Virus(idxUser_Virus).decAV4 = CDbl(Antivirus(4).Current_Virus_Probability)
                User_Virus(idxUser_Virus).decAV5 = CDbl(Antivirus(5).Current_Virus_Probability)
                ' Both costs are stored, but only decVirus_Upgrade_Cost is charged below.
                User_Virus(idxUser_Virus).intTotalCost = decVirus_Total_Cost
                User_Virus(idxUser_Virus).intUpgradeCost = decVirus_Upgrade_Cost

                '#Deduct Virus Upgrade Cost
                Call Add.db_User_Finance("To", _
                                         "Viral Tech Inc.", _
                                         "01145", _
                                         decVirus_Upgrade_Cost, _
                                         LocalTime("td"))

                Call Add.db_User_QUE(29, Stat_Proccess_Date.Text, Virus_Name.Text, "", "")

            Else
                '#Upgrade Virus Order - ERROR
                Call Message_Prompt("Unable to Generate Confirmation E-mail.  Try ordering again.", False, 1, False, True)
                Exit Sub
            End If

        End If

        ' Both paths reload the records, refill the list by name and return to the standard
        ' layout; the form stays locked from earlier in this handler.
        Call Retrieve_PCQ_Containment()

        Call Virus_List_Loading_Filter("Name")
        Call Configure_Window_Layout("standard")

    End Sub
#End Region

#Region " Virus_Order_Cancel - Click "
    ''' <summary>
    ''' Returns to the locked standard view, clears the design fields, and reselects the first
    ''' record so its data is loaded again.
    ''' </summary>
    Private Sub OrderCancel_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles OrderCancel.Click

        Call Lock_Form()
        Call Configure_Window_Layout("standard")
        Call Initialize_PCQ_For_New_Record()

        'Focus on the first record
        If VirusList.Items.Count > 0 _
       Then VirusList.SelectedIndex = 0

    End Sub
#End Region

#Region " ReCodeVirus - Click event "
    ''' <summary>
    ''' The recompile charge is a quarter of the item bin price converted to Short, for example 1000
    ''' gives 250; the completion time comes from a random value between 0 and 30 passed to
    ''' FutureTime. The virus record itself is not changed here.
    ''' </summary>
    Private Sub ReCodeVirus_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ReCodeVirus.Click

        ' Starts as Nothing; + with a Nothing string treats it as empty, so the first append
        ' begins the text.
        Dim _strEmail_ As String
        Dim _strFutureTime_ As String = FutureTime(CShort(RandomNumber.Generate(0, 30, 0)), 2, 0, False, False)
        Dim _intRecodeCost_ As Short = CShort(Virus_Itembin.Price * 0.25)

        If Message_Prompt("Would you like to recompile " + Virus_Name.Text + " for " _
        + FormatCurrency(_intRecodeCost_), True, 1, False, True) = System.Windows.Forms.DialogResult.Yes Then

            _strEmail_ = _strEmail_ + "Thank you for purchasing from Viral Tech Inc." + vbCrLf + vbCrLf

            _strEmail_ = _strEmail_ + "This e-mail is an automated confirmation, " +
                                      "verifying that we have received your recompile order.  " +
                                      "There is no need to send back your current version since " +
                                      "we keep backup copies of all of our creations.  "

            _strEmail_ = _strEmail_ + "We will be recompiling your " + Virus_Class.Text + ", " +
                                       Virus_Name.Text + ", over the next few hours.  "

            _strEmail_ = _strEmail_ + "Based on our current workload and other projects in the progress, " +
                                      "we are estimating " + Virus_Name.Text + " to be completed at approximately " +
                                       _strFutureTime_ + vbCrLf + vbCrLf

            _strEmail_ = _strEmail_ + "Thanks, VP"

            ' The charge and the queued event, code 30, are written only after the e-mail is
            ' created.
            If Generate_New_Email(_strEmail_, "Recompile Order", "orders@pcq.com", 1, False, "", "", 0, 0, 0, False, "") _
            = True Then
                '#Deduct Virus Cost
                Call Add.db_User_Finance("To", _
                                         "Viral Tech Inc.", _
                                         "01145", _
                                         _intRecodeCost_, _
                                         LocalTime("td"))

                Call Add.db_User_QUE(30, _strFutureTime_, Virus_Name.Text, "", "")
            Else
                Message_Prompt("Unable to Generate Confirmation E-mail.  Try ordering again.", False, 1, False, True)
                Exit Sub
            End If
        End If

    End Sub
#End Region

#Region " DeleteVirus - Click "
    ''' <summary>
    ''' The vault path is the record name plus the extension for its class; the delete acts on
    ''' idxUser_File_Archive, so it runs directly after a successful search. The list is then
    ''' refilled with the current Query_Filter.
    ''' </summary>
    Private Sub DeleteVirus_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles DeleteVirus.Click

        '#Delete Virus From Vault
        If Search.db_User_File_Archive( _
                  "c:\programs\pcq\vault\" + User_Virus(idxUser_Virus).strName + _
                  Virus_Extension(User_Virus(idxUser_Virus).strClass), "users", False) = True Then

            Call Delete.db_User_File_Archive(idxUser_File_Archive, True, True)
        End If

        Call Retrieve_PCQ_Containment()

        Call Virus_List_Loading_Filter(Query_Filter)

    End Sub
#End Region

#Region " btnCancel_Script - Click "
    Private Sub btnCancel_Script_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnCancel_Script.Click

        Purpose_Panel.Visible = False
    End Sub
#End Region

#Region " btnAccept_Script - Click "
    ''' <summary>
    ''' Copies price, malice and alias from the script at idxData_Virus, and sets the class from
    ''' Class_Items at the script's intClass index, so that index must exist in Class_Items.
    ''' </summary>
    Private Sub btnAccept_Script_Click( _
        sender As System.Object, _
        e As System.EventArgs) Handles btnAccept_Script.Click

        intScript_Cost = Data_Virus(idxData_Virus).intPrice
        intScript_Malice = Data_Virus(idxData_Virus).intMalice
        Virus_Purpose.Text = Data_Virus(idxData_Virus).strAlias

        Virus_Class.Text = Class_Items(Data_Virus(idxData_Virus).intClass).Name

        Purpose_Panel.Visible = False

        ' The script cost and malice are updated before recalculation so the totals include them.
        Call Item_Accumulator()
        Call Bind_Sliders()
        Call Color_Theme()

    End Sub
#End Region

#Region " Virus_Purpose - Mouse Down "
    ''' <summary>
    ''' Ignored while locked, so the script list opens only in the "new" or "upgrade" layout; the
    ''' panel is widened to 568 each time it is shown.
    ''' </summary>
    Private Sub Virus_Purpose_MouseDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles Virus_Purpose.MouseDown

        If Form_Locked = True Then Exit Sub

        'Display the script aliases
        Call Download_Script_Aliases()
        Purpose_Panel.Width = 568
        Purpose_Panel.Visible = True
    End Sub
#End Region

#Region " Scan - Click "
    ''' <summary>
    ''' The scan is blocked while the assistant is active; ShowDialog is modal, so the PCQ refresh
    ''' runs only after the scan window closes.
    ''' </summary>
    Private Sub btnScan_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnScan.Click

        If Form_Operator.blnWindow_Assistant_ACTIVE = True Then Exit Sub

        'Launch Real-time Virus Scan
        Call New pcq_monitor().ShowDialog()
        Call Form_Operator.Refresh_Window_PCQ()

    End Sub
#End Region

#Region " Virus List Label Sort Events "

    ''' <summary>
    ''' Each sort label passes its column key to Virus_List_Loading_Filter.
    ''' </summary>
    Private Sub lblSort_Name_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Name.Click

        Call Virus_List_Loading_Filter("Name")
    End Sub

    Private Sub lblSort_Purpose_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Purpose.Click

        Call Virus_List_Loading_Filter("Purpose")
    End Sub

    Private Sub lblSort_Class_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Class.Click

        Call Virus_List_Loading_Filter("Class")
    End Sub

    Private Sub lblSort_Infects_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Infects.Click

        Call Virus_List_Loading_Filter("Infects")
    End Sub

    Private Sub lblSort_BitRate_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_BitRate.Click

        Call Virus_List_Loading_Filter("BitRate")
    End Sub

    Private Sub lblSort_AI_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_AI.Click

        Call Virus_List_Loading_Filter("AI")
    End Sub

    Private Sub lblSort_Size_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Size.Click

        Call Virus_List_Loading_Filter("Size")
    End Sub

    Private Sub lblSort_Malice_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Malice.Click

        Call Virus_List_Loading_Filter("Malice")
    End Sub

    Private Sub lblSort_Used_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lblSort_Used.Click

        Call Virus_List_Loading_Filter("Used")
    End Sub

#End Region

#Region " Virus_Characteristics - On Click "

#Region " Char1 "
    ''' <summary>
    ''' In "new" or "upgrade" mode the checkbox feeds the cost and slider recalculation; in standard
    ''' mode, where Lock_Form has turned off AutoCheck so the click does not toggle it, it sorts the
    ''' list instead.
    ''' </summary>
    Private Sub Char1_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Char1.Click

        If strPCQ_MODE = "new" Or strPCQ_MODE = "upgrade" Then
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            Call Virus_List_Loading_Filter("Char1")
        End If

    End Sub
#End Region

#Region " Char2 "
    ''' <summary>
    ''' Same dual role as Char1_Click, with key "Char2".
    ''' </summary>
    Private Sub Char2_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Char2.Click

        If strPCQ_MODE = "new" Or strPCQ_MODE = "upgrade" Then
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            Call Virus_List_Loading_Filter("Char2")
        End If

    End Sub
#End Region

#Region " Char3 "
    ''' <summary>
    ''' Same dual role as Char1_Click, with key "Char3".
    ''' </summary>
    Private Sub Char3_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Char3.Click

        If strPCQ_MODE = "new" Or strPCQ_MODE = "upgrade" Then
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            Call Virus_List_Loading_Filter("Char3")
        End If

    End Sub
#End Region

#Region " Char4 "
    ''' <summary>
    ''' Same dual role as Char1_Click, with key "Char4".
    ''' </summary>
    Private Sub Char4_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Char4.Click

        If strPCQ_MODE = "new" Or strPCQ_MODE = "upgrade" Then
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            Call Virus_List_Loading_Filter("Char4")
        End If

    End Sub
#End Region

#Region " Char5 "
    ''' <summary>
    ''' Same dual role as Char1_Click, with key "Char5".
    ''' </summary>
    Private Sub Char5_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Char5.Click

        If strPCQ_MODE = "new" Or strPCQ_MODE = "upgrade" Then
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            Call Virus_List_Loading_Filter("Char5")
        End If

    End Sub
#End Region

#Region " Char6 "
    ''' <summary>
    ''' Same dual role as Char1_Click, with key "Char6".
    ''' </summary>
    Private Sub Char6_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Char6.Click

        If strPCQ_MODE = "new" Or strPCQ_MODE = "upgrade" Then
            Call Item_Accumulator()
            Call Bind_Sliders()
        Else
            Call Virus_List_Loading_Filter("Char6")
        End If

    End Sub
#End Region

#End Region

#Region " Anti-Virus - Label Sort "

#Region " lblAV1 - Sort "
    ''' <summary>
    ''' Antivirus labels sort only in standard mode; in the design layouts the click does nothing.
    ''' </summary>
    Private Sub lblAV1_Click( _
    sender As System.Object, _
    e As System.EventArgs) Handles lblAV1.Click

        If strPCQ_MODE = "standard" Then
            Call Virus_List_Loading_Filter("AV1")
        End If

    End Sub
#End Region

#Region " lblAV2 - Sort "
    Private Sub lblAV2_Click( _
    sender As System.Object, _
    e As System.EventArgs) Handles lblAV2.Click

        If strPCQ_MODE = "standard" Then
            Call Virus_List_Loading_Filter("AV2")
        End If
    End Sub
#End Region

#Region " lblAV3 - Sort "
    Private Sub lblAV3_Click( _
    sender As System.Object, _
    e As System.EventArgs) Handles lblAV3.Click

        If strPCQ_MODE = "standard" Then
            Call Virus_List_Loading_Filter("AV3")
        End If
    End Sub
#End Region

#Region " lblAV4 - Sort "
    Private Sub lblAV4_Click( _
    sender As System.Object, _
    e As System.EventArgs) Handles lblAV4.Click

        If strPCQ_MODE = "standard" Then
            Call Virus_List_Loading_Filter("AV4")
        End If
    End Sub
#End Region

#Region " lblAV5 - Sort "
    Private Sub lblAV5_Click( _
    sender As System.Object, _
    e As System.EventArgs) Handles lblAV5.Click

        If strPCQ_MODE = "standard" Then
            Call Virus_List_Loading_Filter("AV5")
        End If
    End Sub
#End Region


#End Region

#End Region

#Region " Helper Methods "

#Region " Configure Window Layout "
    ''' <summary>
    ''' Mode is compared in lower case and stored in lower case; an unrecognised value leaves the
    ''' panels and strPCQ_MODE as they were. Standard shows the sort panel, while "new" and
    ''' "upgrade" show the item bin instead.
    ''' </summary>
    Private Sub Configure_Window_Layout( _
        ByVal Mode As String)

        Select Case Mode.ToLower

            Case "standard"

                Sort_Panel.Visible = True
                Itembin_Panel.Visible = False
                strPCQ_MODE = "standard"

            Case "new"

                Sort_Panel.Visible = False
                Itembin_Panel.Visible = True
                strPCQ_MODE = "new"

            Case "upgrade"

                Sort_Panel.Visible = False
                Itembin_Panel.Visible = True
                strPCQ_MODE = "upgrade"

        End Select
    End Sub

#End Region

#Region " PCQ - Initialize PCQ "
    ''' <summary>
    ''' Clears every displayed field, zeroes the script cost and malice, empties the cart and resets
    ''' Query_Filter to "Name". Unlike Initialize_PCQ_For_New_Record, it leaves Stat_Used empty
    ''' rather than "0".
    ''' </summary>
    Private Sub Initialize_Entire_PCQ()

        'Initialize the PCQ interface
        Virus_Name.Clear()
        Virus_Description.Clear()
        Virus_Purpose.Clear()
        Virus_Size.Text = ""
        Virus_Status.Text = ""
        Char1.Checked = False
        Char2.Checked = False
        Char3.Checked = False
        Char4.Checked = False
        Char5.Checked = False
        Char6.Checked = False
        Stat_Malice.Text = ""
        Stat_Used.Text = ""
        Stat_Order_Date.Text = ""
        Stat_Proccess_Date.Text = ""
        Stat_AV1.Text = ""
        Stat_AV2.Text = ""
        Stat_AV3.Text = ""
        Stat_AV4.Text = ""
        Stat_AV5.Text = ""
        Cost_Upgrade.Text = ""
        Cost_Total.Text = ""

        intScript_Cost = 0
        intScript_Malice = 0

        Cart_Item_List.Items.Clear()

        Query_Filter = "Name"

        Call Color_Theme()
        Virus_Name.Focus()
        Call Bind_Sliders()
    End Sub
#End Region

#Region " Initialize PCQ For New Record "
    ''' <summary>
    ''' Sets each selector to its first entry, the status to "Designing" and Stat_Used to "0", the
    ''' value later stored for a new order.
    ''' </summary>
    Private Sub Initialize_PCQ_For_New_Record()
        Virus_Name.Text = ""
        Virus_Description.Text = ""
        Virus_Purpose.Text = ""
        Virus_Class.Text = Class_Items(1).Name
        Virus_Infects.Text = Infect_Items(1).Name
        Virus_BitRate.Text = Bitrate_Items(1).Name
        Virus_AI.Text = AI_Items(1).Name
        Virus_Status.Text = "Designing"

        Char1.Checked = False
        Char2.Checked = False
        Char3.Checked = False
        Char4.Checked = False
        Char5.Checked = False
        Char6.Checked = False

        Stat_Malice.Text = ""
        ' Stat_Used is passed to Add.db_User_Virus at order time, so a new design starts with a
        ' used count of 0.
        Stat_Used.Text = "0"
        Stat_Order_Date.Text = ""
        Stat_Proccess_Date.Text = ""
        Stat_AV1.Text = ""
        Stat_AV2.Text = ""
        Stat_AV3.Text = ""
        Stat_AV4.Text = ""
        Stat_AV5.Text = ""
        Cost_Total.Text = ""
        Cost_Upgrade.Text = ""

        intScript_Cost = 0
        intScript_Malice = 0

        Virus_Name.Focus()

        Call Bind_Sliders()
    End Sub
#End Region

#Region " Lock Virus PCQ_Container - PCQ Use Only "
    ''' <summary>
    ''' Form_Locked makes the selector and purpose handlers exit early; AutoCheck off stops the
    ''' checkboxes from toggling, and scanning is allowed only while locked.
    ''' </summary>
    Private Sub Lock_Form()
        Form_Locked = True
        Virus_Name.ReadOnly = True
        Virus_Description.ReadOnly = True
        btnScan.Enabled = True

        Char1.AutoCheck = False
        Char2.AutoCheck = False
        Char3.AutoCheck = False
        Char4.AutoCheck = False
        Char5.AutoCheck = False
        Char6.AutoCheck = False
    End Sub

#End Region

#Region " Unlock Virus PCQ_Container - For New Viruses "
    ''' <summary>
    ''' In "upgrade" mode Virus_Name stays read-only while the description and checkboxes become
    ''' editable; scanning is disabled during editing.
    ''' </summary>
    Private Sub Unlock_Form()
        Form_Locked = False

        If strPCQ_MODE <> "upgrade" Then Virus_Name.ReadOnly = False
        Virus_Description.ReadOnly = False

        btnScan.Enabled = False

        Char1.AutoCheck = True
        Char2.AutoCheck = True
        Char3.AutoCheck = True
        Char4.AutoCheck = True
        Char5.AutoCheck = True
        Char6.AutoCheck = True
    End Sub
#End Region

#End Region

End Class
