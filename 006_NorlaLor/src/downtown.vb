' Runs the downtown building-infiltration screen: it lists buildings in the player's city, shows a
' profile scaled by the time of day, switches phreakbox gadgets on and off, and plays out a
' turn-based fight against security that escalates through six tiers. Reload_Window and
' Reload_DIMS reset the per-infiltration state. btnInfiltrate_Click starts a run and may alert
' security. Proccess_Security then counts down the arrival of the next tier and calls
' Suspect_Caught, which opens combat for btnAttack_Click. Exits, surrender and defeat end a run
' through User_Ran_Away or User_Arrested. The six sctSecurity fields, the suspect's health and the
' GD flags are shared by all of these, so Reload_DIMS must run before a new infiltration starts.
Imports UnvAdapter.ADG

Public Class downtown

    ' --------Exit Delays from Building
    Const Run_Away_Method1_Probability As Short = 80
    Const Run_Away_Method2_Probability As Short = 60
    Const Run_Away_Method3_Probability As Short = 45
    Const Run_Away_Method4_Probability As Short = 30

    Const Run_Away_Method1_Time As Short = 0
    Const Run_Away_Method2_Time As Short = 15
    Const Run_Away_Method3_Time As Short = 30
    Const Run_Away_Method4_Time As Short = 60
    ' --------Separating Security Units in the Form Engine
    Structure sctSecurity
        Dim intTotal As Short
        Dim intExtra As Short
        Dim intETA As Short
        Dim blnSent As Boolean
        Dim decAccuracy As Double
        Dim decDamage As Double
    End Structure
    ''' <summary>
    ''' Escalation runs Guards, Officers, FBI, SWAT1, SWAT2, SWAT3. Proccess_Security advances only
    ''' the first tier not yet sent, while combat and kill counting always use the highest tier that
    ''' still has engaged units.
    ''' </summary>
    Private Guards As sctSecurity
    Private Officers As sctSecurity
    Private FBI As sctSecurity
    Private SWAT1 As sctSecurity
    Private SWAT2 As sctSecurity
    Private SWAT3 As sctSecurity
    ' --------Early Exit Flag for The Form Engine
    Private blnAttempted_To_Leave As Boolean
    ' --------Combat Engine (Front)
    Private decPopulationShifts(24) As Object
    ''' <summary>
    ''' Set by Suspect_Caught to the size of the arriving group and reduced by one for each hit in
    ''' btnAttack_Click; reaching zero hands control back through Suspect_Escaped.
    ''' </summary>
    Private intCombat_Units_Remaining As Short
    ''' <summary>
    ''' Health is a fraction, set to 1 when infiltrating. It scales the height of the front health
    ''' slider, and any value at or below 0 ends the fight in an arrest.
    ''' </summary>
    Private decSuspect_Health As Double
    ''' <summary>
    ''' Drawn between 1 and the building's floor count when infiltrating, and cleared by
    ''' Reload_DIMS.
    ''' </summary>
    Private intUser_Floor As Short
    ''' <summary>
    ''' Computed by Download_Building_Profile from the building's full head count. Proccess_Security
    ''' takes a quarter of it as a base delay before security arrives.
    ''' </summary>
    Private intPeople_Per_Floor As Short
    ''' <summary>
    ''' These levels are 0 to 3 and are raised by Download_Phreakbox_List to the highest owned
    ''' model. Proccess_Security uses them to pick which configured delay a checked Chrome or Black
    ''' box adds.
    ''' </summary>
    Private intChrome_Box_Level As Short
    Private intBlack_Box_Level As Short


#Region "Engine Initialization"


    ' ------- What happens when you load the form engine for the first time
    Private Sub downtown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Besides the artwork, Load fills population slots 1 to 24 only; slot 0 is never set.
        ' Download_Building_Profile reads slot hour or hour + 12, which stays inside 1..24 as long
        ' as the stored hour is between 1 and 12.
        Me.BackgroundImage = GD.GFX.Backdrop_Downtown
        ' Stretches the infiltration panel down to the top of the control panel, so it covers the
        ' space above the controls.
        pnlInfiltrated.Height = pnlControl.Top
        btnDufflebag.Image = GD.GFX.Photo_Backpack

        ' ------ Population Shift Parameters
        ' ------ Late Night
        decPopulationShifts(1) = 0.12
        decPopulationShifts(2) = 0.13
        decPopulationShifts(3) = 0.14
        decPopulationShifts(4) = 0.14
        decPopulationShifts(5) = 0.16
        decPopulationShifts(6) = 0.2
        ' ------ Morning
        decPopulationShifts(7) = 0.55
        decPopulationShifts(8) = 0.8
        decPopulationShifts(9) = 1
        decPopulationShifts(10) = 0.95
        decPopulationShifts(11) = 0.87
        decPopulationShifts(12) = 0.72
        ' ------ Afternoon
        decPopulationShifts(13) = 0.9
        decPopulationShifts(14) = 1
        decPopulationShifts(15) = 0.95
        decPopulationShifts(16) = 0.75
        ' ------ Evening
        decPopulationShifts(17) = 0.65
        decPopulationShifts(18) = 0.45
        decPopulationShifts(19) = 0.35
        decPopulationShifts(20) = 0.25
        ' ------ Night
        decPopulationShifts(21) = 0.2
        decPopulationShifts(22) = 0.15
        decPopulationShifts(23) = 0.15
        decPopulationShifts(24) = 0.1

    End Sub

#End Region


#Region "Engine Functionality"

    ''' <summary>
    ''' Works only while no infiltration is under way, so bringing the window back mid-run keeps the
    ''' combat state and the visible panels. Otherwise it resets counters through Reload_DIMS, shows
    ''' every phreakbox icon in its off frame (index 0), clears the captions, and rebuilds the
    ''' building and phreakbox lists for the player's city.
    ''' </summary>
    Public Sub Reload_Window()

        If GD.blnBuilding_Infiltrated = False Then

            Reload_DIMS()
            picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
            picBlotto_Box.BackgroundImage = GD.GFX.Icon_Phone(0)
            picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
            picClear_Box.BackgroundImage = GD.GFX.Icon_Security_Lock(0)
            picDark_Box.BackgroundImage = GD.GFX.Icon_Elevator(0)
            picDayglo_Box.BackgroundImage = GD.GFX.Icon_Power(0)
            picNoise_Box.BackgroundImage = GD.GFX.Icon_Radio(0)
            picStatic_Box.BackgroundImage = GD.GFX.Icon_Fire(0)
            picCaught.BackgroundImage = GD.GFX.Photo_Swat_Team
            lblCaught_Caption.Text = ""
            lblHint.Text = ""

            ' Get_Computer_Image returns Nothing when the notebook model matches none of its
            ' names, which leaves the button without a picture.
            btnTerminal.Image = Get_Computer_Image()

            lblCity.Text = "Downtown " & GD.User_Data(GD.idxUser_Data).strLocation
            ' Download_Building_List selects the first entry after clearing the list. That raises
            ' SelectedIndexChanged, which loads the building profile and sets intPeople_Per_Floor
            ' before any infiltration.
            Download_Building_List()
            ' Running this after the icons were forced off redraws them from each box's saved
            ' enabled flag and recounts the ports in use.
            Download_Phreakbox_List()

            pnlInfiltrated.Visible = False
            pnlProfile.Visible = True

        End If
    End Sub
    ''' <summary>
    ''' Puts every per-infiltration value back to its start: flags, health, floor, engaged units and
    ''' reserves zeroed, dispatch marks cleared, and accuracy, damage and ETA copied again from
    ''' configuration. Reloading matters most for the ETAs, which Proccess_Security decrements.
    ''' Called from Reload_Window, User_Ran_Away, and from Suspect_Escaped after a leave attempt.
    ''' </summary>
    Private Sub Reload_DIMS()
        ' ------------- inputs into combat engine

        blnAttempted_To_Leave = False

        ' Clearing this flag here means that a Suspect_Escaped following an exit attempt also ends
        ' the infiltration, as far as Reload_Window and btnExit_Click are concerned.
        GD.blnBuilding_Infiltrated = False

        intCombat_Units_Remaining = 0
        GD.blnSuspect_Apprehended = False
        GD.blnSuspect_Caught = False
        GD.blnSuspect_Located = False
        blnAttempted_To_Leave = False
        decSuspect_Health = 0
        intUser_Floor = 0

        intPeople_Per_Floor = 0

        ' These check boxes only display which tiers have been dispatched; Proccess_Security ticks
        ' them as tiers arrive.
        chkBuilding_Alerted.Checked = False
        chkPolice_Alerted.Checked = False
        chkFBI_Alerted.Checked = False
        chkSwat_Alerted.Checked = False

        Guards.intTotal = 0
        Guards.intExtra = 0
        Guards.blnSent = False
        Guards.decAccuracy = GD.CFG.Guards.decAccuracy
        Guards.decDamage = GD.CFG.Guards.decDamage
        Guards.intETA = GD.CFG.Guards.intDefault_ETA

        Officers.intTotal = 0
        Officers.intExtra = 0
        Officers.blnSent = False
        Officers.decAccuracy = GD.CFG.Officers.decAccuracy
        Officers.decDamage = GD.CFG.Officers.decDamage
        Officers.intETA = GD.CFG.Officers.intDefault_ETA

        FBI.intTotal = 0
        FBI.intExtra = 0
        FBI.blnSent = False
        FBI.decAccuracy = GD.CFG.FBI.decAccuracy
        FBI.decDamage = GD.CFG.FBI.decDamage
        FBI.intETA = GD.CFG.FBI.intDefault_ETA

        SWAT1.intTotal = 0
        SWAT1.intExtra = 0
        SWAT1.blnSent = False
        SWAT1.decAccuracy = GD.CFG.SWAT1.decAccuracy
        SWAT1.decDamage = GD.CFG.SWAT1.decDamage
        SWAT1.intETA = GD.CFG.SWAT1.intDefault_ETA

        SWAT2.intTotal = 0
        SWAT2.intExtra = 0
        SWAT2.blnSent = False
        SWAT2.decAccuracy = GD.CFG.SWAT2.decAccuracy
        SWAT2.decDamage = GD.CFG.SWAT2.decDamage
        SWAT2.intETA = GD.CFG.SWAT2.intDefault_ETA

        SWAT3.intTotal = 0
        SWAT3.intExtra = 0
        SWAT3.blnSent = False
        SWAT3.decAccuracy = GD.CFG.SWAT3.decAccuracy
        SWAT3.decDamage = GD.CFG.SWAT3.decDamage
        SWAT3.intETA = GD.CFG.SWAT3.intDefault_ETA

        ' Both levels go back to 0 because Download_Phreakbox_List can only raise them. Without
        ' this reset, a model that is no longer owned would keep its level.
        intChrome_Box_Level = 0
        intBlack_Box_Level = 0
    End Sub

#End Region


#Region "Control Engine: Spaceship Instruments and Tools"

    'This Code Is Called When By Trying to Close the Form, Prevents Executable From Shutting Down
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Every close request is cancelled, so this form instance and all of its fields persist
        ' between visits. Hiding the screen is left to the Form_Operator calls elsewhere.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Each picture passes a family name to Activate_Box. "Black Box" and "Chrome Box" match any of
    ''' their three models; the other names must equal a hardware name exactly.
    ''' </summary>
    Private Sub picBlack_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBlack_Box.Click
        Activate_Box("Black Box")
    End Sub
    Private Sub picChrome_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picChrome_Box.Click
        Activate_Box("Chrome Box")
    End Sub
    Private Sub picDayglo_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDayglo_Box.Click
        Activate_Box("Dayglo Box")
    End Sub
    Private Sub picBlotto_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBlotto_Box.Click
        Activate_Box("Blotto Box")
    End Sub
    Private Sub picDark_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDark_Box.Click
        Activate_Box("Dark Box")
    End Sub
    Private Sub picNoise_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNoise_Box.Click
        Activate_Box("Noise Box")
    End Sub
    Private Sub picClear_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClear_Box.Click
        Activate_Box("Clear Box")
    End Sub
    Private Sub picStatic_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStatic_Box.Click
        Activate_Box("Static Box")
    End Sub
    ''' <summary>
    ''' Starts an infiltration of the selected building. Nothing happens without a selection. The
    ''' player's appearance may alert security, then the fight state is armed and only the exits
    ''' allowed by the Intel rating are shown.
    ''' </summary>
    Private Sub btnInfiltrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfiltrate.Click

        Dim intIDX As Short
        Dim strAppearance As String
        Dim decOdds As Double

        ' Building_IDX reads the table index from the end of the list text, or returns -1 when
        ' nothing is selected.
        intIDX = Building_IDX()
        If intIDX = -1 Then Exit Sub
        GD.idxData_Buildings = intIDX

        strAppearance = Retrieve_Appearance()

        ' The draw is compared with a fraction. "Suspicious" alerts security when the draw is at
        ' most 0.5, and "Distrustful" when it is at most 0.8, so a draw of 0.6 alerts only a
        ' Distrustful player. Any other appearance makes no roll and leaves an existing alert as
        ' it was.
        If strAppearance = "Suspicious" Then
            decOdds = GD.RandomNumber.Generate(0, 1, 2)
            If decOdds <= 0.5 Then GD.blnSecurity_Alerted = True
        ElseIf strAppearance = "Distrustful" Then
            decOdds = GD.RandomNumber.Generate(0, 1, 2)
            If decOdds <= 0.8 Then GD.blnSecurity_Alerted = True
        Else

        End If


        ' ------------------ Start The Combat Engine
        GD.blnBuilding_Infiltrated = True
        ' Full health is 1, and the front slider is laid exactly over the back one, so later
        ' scaling by health shrinks it from full size.
        decSuspect_Health = 1
        Health_Slider_Front.Height = Health_Slider_Back.Height
        Health_Slider_Front.Top = Health_Slider_Back.Top
        ' Only the guards start with engaged units; the other tiers stay at zero until
        ' Proccess_Security dispatches them.
        Guards.intTotal = GD.Data_Buildings(GD.idxData_Buildings).intGuards
        intUser_Floor = GD.RandomNumber.Generate(1, GD.Data_Buildings(GD.idxData_Buildings).intFloors, 0)
        ' Combat stays disabled until Suspect_Caught enables it when a tier arrives.
        pnlCombat.Enabled = False
        pnlBuildings.Visible = False
        pnlProfile.Visible = False
        pnlInfiltrated.Visible = True

        pnlExit_Methods.Visible = True
        pnlExit_Methods.Enabled = True
        pnlPhreakboxes.Visible = True
        btnTerminal.Visible = True

        lblAvailable_FBI.Text = ""
        lblAvailable_Guards.Text = ""
        lblAvailable_Officers.Text = ""
        lblAvailable_Swat.Text = ""

        ' --------------------- Intel Exit Available
        If GD.User_Data(GD.idxUser_Data).intIntel = 1 Then
            btnExit1.Visible = True
            btnExit2.Visible = False
            btnExit3.Visible = False
            btnExit4.Visible = False
        ElseIf GD.User_Data(GD.idxUser_Data).intIntel = 2 Then
            btnExit1.Visible = True
            btnExit2.Visible = True
            btnExit3.Visible = False
            btnExit4.Visible = False
        ElseIf GD.User_Data(GD.idxUser_Data).intIntel = 3 Then
            btnExit1.Visible = True
            btnExit2.Visible = True
            btnExit3.Visible = True
            btnExit4.Visible = False
        ElseIf GD.User_Data(GD.idxUser_Data).intIntel = 4 Or GD.User_Data(GD.idxUser_Data).intIntel = 5 Then
            btnExit1.Visible = True
            btnExit2.Visible = True
            btnExit3.Visible = True
            btnExit4.Visible = True
        End If


        ' Both lists are rebuilt for the new run, so the phreakbox port count and the weapon ammo
        ' labels are current.
        Download_Phreakbox_List()
        Download_Weapons_List()
    End Sub

#End Region


#Region "Control Engine: Navigator"

    ''' <summary>
    ''' Plays one combat round. Dexterity sets the hit chance, and the player must own a qualifying
    ''' weapon with ammo. The chosen weapon fires up to its rate of fire at the remaining units,
    ''' then the highest engaged tier fires back. Kills are charged to that tier, and health,
    ''' arrest, unit labels and escape are updated in that order.
    ''' </summary>
    Private Sub btnAttack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttack.Click

        Dim decChance_Weapons_Kill As Decimal
        Dim intIDX_Hardware As Short
        Dim intLooped As Short
        Dim intSecurity_Units_Shot As Integer
        Dim blnHardware As Boolean
        Dim blnAmmo As Boolean

        ' ------------------- Get the dexterity of the suspect, use that to see if a shot shoots the suspect
        Select Case GD.User_Data(GD.idxUser_Data).intDex
            Case 1 : decChance_Weapons_Kill = 0.3
            Case 2 : decChance_Weapons_Kill = 0.4
            Case 3 : decChance_Weapons_Kill = 0.5
            Case 4 : decChance_Weapons_Kill = 0.6
            Case 5 : decChance_Weapons_Kill = 0.7
        End Select
        ' -------------------- Start the Apprehension Progress
        If GD.Nav.db_User_Hardware("first", True) = True Then
            Do
                If GD.User_Hardware(GD.idxUser_Hardware).blnISPBox = False _
                    And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Wizard" _
                    And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Warloc" _
                    And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Vanqui" _
                    And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Celest" _
                    And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Hybrid" _
                    And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Phreak" Then
                    blnHardware = True
                End If
                If GD.User_Hardware(GD.idxUser_Hardware).intAmmo > 0 Then blnAmmo = True
            Loop Until GD.Nav.db_User_Hardware("next", True) = False Or blnHardware = True And blnAmmo = True
        End If

        If blnHardware = True And blnAmmo = True Then
            ' ------- Player Control Room
            ' ------- Player Can At Least Attack the Security

            If lstWeapons.SelectedItem = "" Then
                lblHint.Text = "You need to select a weapon."
                Exit Sub
            End If

            ' List entries are the name brought to 17 characters followed by " : ammo". Comparing
            ' the first 17 characters after trimming trailing spaces finds the owned item behind
            ' the selection. Its rate of fire becomes the number of shots for this round.
            If GD.Nav.db_User_Hardware("first", True) = True Then
                Do While Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 17).TrimEnd <> Mid(lstWeapons.SelectedItem, 1, 17).TrimEnd
                    GD.Nav.db_User_Hardware("next", True)
                    intIDX_Hardware = GD.User_Hardware(GD.idxUser_Hardware).intROF
                Loop
                intIDX_Hardware = GD.User_Hardware(GD.idxUser_Hardware).intROF
            End If

            ' The ammo check is repeated on the chosen weapon itself, because the scan above only
            ' proved that some entry had ammo.
            If GD.User_Hardware(GD.idxUser_Hardware).intAmmo <= 0 Then
                lblHint.Text = "Select another weapon, this one is out of ammo."
                Exit Sub
            End If

            ' ------------- Start the Suspect Combat Attack Loop
            Do Until intIDX_Hardware = 0 Or GD.User_Hardware(GD.idxUser_Hardware).intAmmo = 0

                If intCombat_Units_Remaining > 0 Then

                    If GD.RandomNumber.Generate(0, 1, 2) <= decChance_Weapons_Kill Then
                        intSecurity_Units_Shot += 1
                        intCombat_Units_Remaining -= 1
                    End If
                    GD.User_Hardware(GD.idxUser_Hardware).intAmmo -= 1
                End If
                intIDX_Hardware -= 1

            Loop


            ' ------------ Compute Security Damage
            If SWAT3.intTotal > 0 Then
                For intLooped = 0 To SWAT3.intTotal - 1
                    If GD.RandomNumber.Generate(0, 1, 2) <= SWAT3.decAccuracy Then
                        decSuspect_Health -= SWAT3.decDamage
                    End If
                Next
            ElseIf SWAT2.intTotal > 0 Then
                For intLooped = 0 To SWAT2.intTotal - 1
                    If GD.RandomNumber.Generate(0, 1, 2) <= SWAT2.decAccuracy Then
                        decSuspect_Health -= SWAT2.decDamage
                    End If
                Next

            ElseIf SWAT1.intTotal > 0 Then
                For intLooped = 0 To SWAT1.intTotal - 1
                    If GD.RandomNumber.Generate(0, 1, 2) <= SWAT1.decAccuracy Then
                        decSuspect_Health -= SWAT1.decDamage
                    End If
                Next
            ElseIf FBI.intTotal > 0 Then
                For intLooped = 0 To FBI.intTotal - 1
                    If GD.RandomNumber.Generate(0, 1, 2) <= FBI.decAccuracy Then
                        decSuspect_Health -= FBI.decDamage
                    End If
                Next
            ElseIf Officers.intTotal > 0 Then
                For intLooped = 0 To Officers.intTotal - 1
                    If GD.RandomNumber.Generate(0, 1, 2) <= Officers.decAccuracy Then
                        decSuspect_Health -= Officers.decDamage
                    End If
                Next

            ElseIf Guards.intTotal > 0 Then
                For intLooped = 0 To Guards.intTotal - 1
                    If GD.RandomNumber.Generate(0, 1, 2) <= Guards.decAccuracy Then
                        decSuspect_Health -= Guards.decDamage
                    End If
                Next

            End If


            ' --------------- Show How Many the Suspect Shot
            If SWAT3.intTotal > 0 Then
                If intSecurity_Units_Shot > SWAT3.intTotal Then intSecurity_Units_Shot = SWAT3.intTotal
                SWAT3.intTotal -= intSecurity_Units_Shot
                lblCaught_Caption.Text = intSecurity_Units_Shot & " Swat Members Were Shot."
            ElseIf SWAT2.intTotal > 0 Then
                If intSecurity_Units_Shot > SWAT2.intTotal Then intSecurity_Units_Shot = SWAT2.intTotal
                SWAT2.intTotal -= intSecurity_Units_Shot
                lblCaught_Caption.Text = intSecurity_Units_Shot & " Swat Members Were Shot."
            ElseIf SWAT1.intTotal > 0 Then
                If intSecurity_Units_Shot > SWAT1.intTotal Then intSecurity_Units_Shot = SWAT1.intTotal
                SWAT1.intTotal -= intSecurity_Units_Shot
                lblCaught_Caption.Text = intSecurity_Units_Shot & " Swat Members Were Shot."

            ElseIf FBI.intTotal > 0 Then
                If intSecurity_Units_Shot > FBI.intTotal Then intSecurity_Units_Shot = FBI.intTotal
                FBI.intTotal -= intSecurity_Units_Shot
                lblCaught_Caption.Text = intSecurity_Units_Shot & " FBI Agents Were Shot."
            ElseIf Officers.intTotal > 0 Then
                If intSecurity_Units_Shot > Officers.intTotal Then intSecurity_Units_Shot = Officers.intTotal
                Officers.intTotal -= intSecurity_Units_Shot
                lblCaught_Caption.Text = intSecurity_Units_Shot & " Police Officers Were Shot."

            ElseIf Guards.intTotal > 0 Then
                If intSecurity_Units_Shot > Guards.intTotal Then intSecurity_Units_Shot = Guards.intTotal
                Guards.intTotal -= intSecurity_Units_Shot
                lblCaught_Caption.Text = intSecurity_Units_Shot & " Security Guards Were Shot."

            End If


            ' -------------- Show Suspect's Health
            Health_Slider_Front.Height = Health_Slider_Back.Height * decSuspect_Health

            ' ------------- Arrest the Suspect
            If decSuspect_Health <= 0 Then
                ' ---------- Suspect is arrested

                If GD.blnAdmin_Alerted = True Then
                    ' User_Arrested clears the run's flags and panels before the arrest is
                    ' launched. The admin-alerted branch and the other branch pass different text
                    ' and a different second argument to Form_Operator.Launch_Arrest.
                    User_Arrested()
                    Form_Operator.Launch_Arrest("You were wounded too badly to continue fighting.  Life-support systems were nursing you back to a stable condition so that you could await your trial.  The FBI had already collected all the information they needed on the hell you let loose on the Streets.  They even obtained video of your assault on local security officers.  Tried to the maximum extent of the law you were sentenced to 15 years in a federal prison without parole.", 10)

                Else
                    User_Arrested()
                    Form_Operator.Launch_Arrest("You were wounded too badly to continue fighting.  Life-support systems were nursing you back to a stable condition so that you could await your trial.  The FBI had already collected all the information they needed on your hell you let loose on the Streets.  They obtained your IP address from your hacking expo and video of your assault on local security officials.  Tried to the maximum extent of the law you were sentenced to life in a federal prison without parole.", 12)

                End If

                ' The flag is set after User_Arrested has cleared it, so it stays True once this
                ' handler returns.
                GD.blnSuspect_Apprehended = True
                Exit Sub
            End If

            ' ------------ Display to how many Security Remain
            lblAvailable_Guards.Text = CShort(Guards.intTotal + Guards.intExtra) & " Guards Available"
            lblAvailable_Officers.Text = CShort(Officers.intTotal + Officers.intExtra) & " Officers Available"
            lblAvailable_FBI.Text = CShort(FBI.intTotal + FBI.intExtra) & " FBI Agents Available"
            lblAvailable_Swat.Text = CShort(SWAT1.intTotal + SWAT1.intExtra + SWAT2.intTotal + SWAT2.intExtra + SWAT3.intTotal + SWAT3.intExtra) & " Swat Units Available"

            ' Once every engaged unit is down, Suspect_Escaped restores movement, and it resets
            ' the whole run if the player had already tried to leave.
            If intCombat_Units_Remaining = 0 Then Suspect_Escaped()

            ' Rebuilding the weapons list shows the reduced ammo, and it tries to keep the same
            ' entry selected.
            Download_Weapons_List()

            Exit Sub
        Else
            ' ---------- Player Cannont Attack, easy arrest for security

            If blnHardware = False Then
                ' Having no qualifying weapon is checked before having no ammo, so only one
                ' message is shown. Either way the player is arrested at once, without a round
                ' being fought.
                Form_Operator.Message_Prompt("You were apprehended because you have no means to defend yourself.", False, 1, True, True)
            ElseIf blnAmmo = False Then
                Form_Operator.Message_Prompt("You were apprehended because you have depleated all of your ammo.", False, 1, True, True)
            End If

            If GD.blnAdmin_Alerted = True Then
                User_Arrested()
                Form_Operator.Launch_Arrest("You were wounded too badly to continue fighting.  Life-support systems were nursing you back to a stable condition so that you could await your trial.  The FBI had already collected all the information they needed on the hell you let loose on the Streets.  They even obtained video of your assault on local security officers.  Tried to the maximum extent of the law you were sentenced to 15 years in a federal prison without parole.", 10)

            Else
                User_Arrested()
                Form_Operator.Launch_Arrest("You were wounded too badly to continue fighting.  Life-support systems were nursing you back to a stable condition so that you could await your trial.  The FBI had already collected all the information they needed on your hell you let loose on the Streets.  They obtained your IP address from your hacking expo and video of your assault on local security officials.  Tried to the maximum extent of the law you were sentenced to life in a federal prison without parole.", 12)

            End If


            ' As in the combat branch, the flag is set after User_Arrested so it survives the
            ' reset.
            GD.blnSuspect_Apprehended = True
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Marks the suspect as apprehended, then Arrest_User picks an arrest story. Arrest_User does
    ''' anything further only while security is alerted.
    ''' </summary>
    Private Sub btnSurrender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSurrender.Click

        GD.blnSuspect_Apprehended = True
        Arrest_User()

    End Sub
    Private Sub btnDuffle_Bag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDufflebag.Click

        ' ----------------- Launch the player's DuffleBag
        ' ----------------- Contains: Pocket, Backpack Hardware&Software
        Form_Operator.Launch_Dufflebag()

    End Sub
    ''' <summary>
    ''' The terminal can be opened only while not caught; it logs into the desktop and switches away
    ''' from this screen.
    ''' </summary>
    Private Sub btnTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTerminal.Click

        If GD.blnSuspect_Caught = False Then
            Form_Operator.Desktop_Login()
            Form_Operator.Switch_Downtown(False, True)
            Form_Operator.Maximize_Terminal()
        End If

    End Sub
    ''' <summary>
    ''' Leaving is refused while caught. If no infiltration is under way, every running phreakbox is
    ''' switched off before Form_Operator.Close_Downtown is called.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        If GD.blnSuspect_Caught = False Then
            If GD.blnBuilding_Infiltrated = False Then Disable_Phreakboxes()
            Form_Operator.Close_Downtown(False)
        End If
    End Sub
    ''' <summary>
    ''' Marking the attempt makes a later Suspect_Escaped reset the whole run. If security has not
    ''' located the suspect, the player leaves at once. Otherwise a draw from 0 to 100 below 80
    ''' calls reserves, and a higher draw changes nothing on this click.
    ''' </summary>
    Private Sub btnExit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit1.Click
        blnAttempted_To_Leave = True
        Dim decRandom_Number As Decimal
        If GD.blnSuspect_Located = True Then
            decRandom_Number = GD.RandomNumber.Generate(0, 100, 2)
            If decRandom_Number < Run_Away_Method1_Probability Then
                Send_Extra_Units()
            End If
        Else
            User_Ran_Away()
        End If
    End Sub
    ''' <summary>
    ''' Same as exit 1, but reserves come only on a draw below 60.
    ''' </summary>
    Private Sub btnExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit2.Click
        blnAttempted_To_Leave = True
        Dim decRandom_Number As Decimal
        If GD.blnSuspect_Located = True Then
            decRandom_Number = GD.RandomNumber.Generate(0, 100, 2)
            If decRandom_Number < Run_Away_Method2_Probability Then
                Send_Extra_Units()
            End If
        Else
            User_Ran_Away()
        End If
    End Sub
    ''' <summary>
    ''' Same as exit 1, but reserves come only on a draw below 45.
    ''' </summary>
    Private Sub btnExit3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit3.Click
        blnAttempted_To_Leave = True
        Dim decRandom_Number As Decimal
        If GD.blnSuspect_Located = True Then
            decRandom_Number = GD.RandomNumber.Generate(0, 100, 2)
            If decRandom_Number < Run_Away_Method3_Probability Then
                Send_Extra_Units()
            End If
        Else
            User_Ran_Away()
        End If
    End Sub
    ''' <summary>
    ''' Same as exit 1, but reserves come only on a draw below 30, the least likely of the four.
    ''' </summary>
    Private Sub btnExit4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit4.Click
        blnAttempted_To_Leave = True
        Dim decRandom_Number As Decimal
        If GD.blnSuspect_Located = True Then
            decRandom_Number = GD.RandomNumber.Generate(0, 100, 2)
            If decRandom_Number < Run_Away_Method4_Probability Then
                Send_Extra_Units()
            End If
        Else
            User_Ran_Away()
        End If
    End Sub

#End Region


#Region "Control Engine: Communicator"

    ''' <summary>
    ''' Any change of selection, including the one made by Download_Building_List, reloads the
    ''' profile and the people-per-floor figure.
    ''' </summary>
    Private Sub lstBuildings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBuildings.SelectedIndexChanged

        Download_Building_Profile()
    End Sub
    Private Sub lstPhreakboxes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Download_Phreakbox_List()

    End Sub

#End Region


#Region "Engine Downloaders"

    ''' <summary>
    ''' Reads the index from the list text: Mid starts four characters before the end and takes the
    ''' last five characters, which are trimmed and converted to Integer. For example, a name
    ''' followed by many spaces and then "12" yields "   12", then 12. Indexes of up to five digits
    ''' fit.
    ''' </summary>
    Private Function Building_IDX() As Integer
        If lstBuildings.SelectedIndex < 0 Then
            Return -1
        Else
            Return Trim(Mid(lstBuildings.SelectedItem, Len(lstBuildings.SelectedItem) - 4, 6))
        End If
    End Function
    ''' <summary>
    ''' Lists only buildings whose location equals the player's. Each entry is the name, a long run
    ''' of spaces and the table index, so the index always ends the text where Building_IDX expects
    ''' it.
    ''' </summary>
    Private Sub Download_Building_List()
        Dim intIDX As Short
        Dim strName_Building As String

        lstBuildings.Items.Clear()

        ' The loop reads GD.idxData_Buildings after each navigation call, so it relies on those
        ' calls moving that index. It is left wherever the walk ended, until selecting the first
        ' entry makes Download_Building_Profile set it again.
        If GD.Nav.db_Data_Buildings("first") = True Then
            Do
                If GD.Data_Buildings(GD.idxData_Buildings).strLocation = GD.User_Data(GD.idxUser_Data).strLocation Then
                    strName_Building = GD.Data_Buildings(GD.idxData_Buildings).strName
                    intIDX = GD.idxData_Buildings
                    lstBuildings.Items.Add(strName_Building & "                                                        " & intIDX)
                End If

            Loop Until GD.Nav.db_Data_Buildings("next") = False


            If lstBuildings.Items.Count > 0 Then
                lstBuildings.SelectedIndex = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the weapon list with the same filter btnAttack_Click uses to decide whether the
    ''' player can fight. Each entry is the name in a 17-character space-filled field, then " : "
    ''' and the ammo. The earlier selected position is restored afterwards.
    ''' </summary>
    Private Sub Download_Weapons_List()

        Dim intSetting As Integer

        intSetting = lstWeapons.SelectedIndex

        lstWeapons.Items.Clear()
        If GD.Nav.db_User_Hardware("first", True) = True Then
            Do
                If GD.User_Hardware(GD.idxUser_Hardware).blnISPBox = False _
                   And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Wizard" _
                   And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Warloc" _
                   And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Vanqui" _
                   And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Celest" _
                   And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Hybrid" _
                   And Mid(GD.User_Hardware(GD.idxUser_Hardware).strName, 1, 6) <> "Phreak" Then
                    lstWeapons.Items.Add(GD.Inflate.Inflate(GD.User_Hardware(GD.idxUser_Hardware).strName, 17, False, " "c) & " : " & GD.User_Hardware(GD.idxUser_Hardware).intAmmo)
                End If
            Loop Until GD.Nav.db_User_Hardware("next", True) = False
        End If

        ' If the list is now shorter than the saved position, setting the index raises an
        ' exception, and the empty Catch leaves the list with nothing selected.
        If intSetting <> -1 Then
            Try
                lstWeapons.SelectedIndex = intSetting
            Catch

            End Try
        End If


    End Sub
    ''' <summary>
    ''' Toggles one owned box, given by its hardware index. Switching on is refused when the player
    ''' has no ports, or when the running count already equals the port total. For example, with 2
    ''' ports and 2 boxes running, a third is refused with a hint, while switching off is never
    ''' refused. Callers here ignore the returned value.
    ''' </summary>
    Private Function Phreakbox_Commander(ByVal idxItem As Short) As Boolean

        ' ----------- This Function Enables and Disables Phreakboxes

        ' ----------- Ensure of the User has Sufficient Phreakbox Ports to power these boxes?
        If GD.User_Hardware(idxItem).blnBOX_Enabled = False And GD.User_Data(GD.idxUser_Data).intPhreakboxPorts = 0 Then
            lblHint.Text = "You require a phreakbox hub in order to activate your phreakboxes."
            Return False
        End If
        ' ---- Are you turning on a phreakbox and the user is already running the maximum amount of phreakboxes the hub can host? If so, deny
        If GD.User_Hardware(idxItem).blnBOX_Enabled = False And GD.intPhreakbox_Ports_Running >= GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
            lblHint.Text = "You are already running the maximum amount of phreakboxes your hub can support."
            Return False
        End If
        ' ============================================================================================================
        If GD.User_Hardware(idxItem).strName = "Black Box I" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
                chkBlack_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(1)
                chkBlack_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Black Box II" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
                chkBlack_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(1)
                chkBlack_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Black Box III" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
                chkBlack_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(1)
                chkBlack_Box.Checked = True
            End If
        End If
        ' ============================================================================================================
        If GD.User_Hardware(idxItem).strName = "Static Box" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picStatic_Box.BackgroundImage = GD.GFX.Icon_Fire(0)
                chkStatic_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picStatic_Box.BackgroundImage = GD.GFX.Icon_Fire(1)
                chkStatic_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Blotto Box" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picBlotto_Box.BackgroundImage = GD.GFX.Icon_Phone(0)
                chkBlotto_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picBlotto_Box.BackgroundImage = GD.GFX.Icon_Phone(1)
                chkBlotto_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Clear Box" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picClear_Box.BackgroundImage = GD.GFX.Icon_Security_Lock(0)
                chkClear_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picClear_Box.BackgroundImage = GD.GFX.Icon_Security_Lock(1)
                chkClear_Box.Checked = True
            End If
        End If
        ' ============================================================================================================
        If GD.User_Hardware(idxItem).strName = "Chrome Box I" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
                chkChrome_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(1)
                chkChrome_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Chrome Box II" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
                chkChrome_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(1)
                chkChrome_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Chrome Box III" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
                chkChrome_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(1)
                chkChrome_Box.Checked = True
            End If
        End If
        ' ============================================================================================================
        If GD.User_Hardware(idxItem).strName = "Noise Box" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picNoise_Box.BackgroundImage = GD.GFX.Icon_Radio(0)
                chkNoise_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picNoise_Box.BackgroundImage = GD.GFX.Icon_Radio(1)
                chkNoise_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Dayglo Box" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picDayglo_Box.BackgroundImage = GD.GFX.Icon_Power(0)
                chkDayglo_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picDayglo_Box.BackgroundImage = GD.GFX.Icon_Power(1)
                chkDayglo_Box.Checked = True
            End If
        End If
        If GD.User_Hardware(idxItem).strName = "Dark Box" Then

            If GD.User_Hardware(idxItem).blnBOX_Enabled = True Then
                ' ---- Start Proccess: Disable (ON -> OFF)
                GD.User_Hardware(idxItem).blnBOX_Enabled = False
                picDark_Box.BackgroundImage = GD.GFX.Icon_Elevator(0)
                chkDark_Box.Checked = False
                GD.intPhreakbox_Ports_Running -= 1
            ElseIf GD.intPhreakbox_Ports_Running < GD.User_Data(GD.idxUser_Data).intPhreakboxPorts Then
                ' ---- Start Proccess: Enable (OFF -> ON)
                GD.intPhreakbox_Ports_Running += 1
                GD.User_Hardware(idxItem).blnBOX_Enabled = True
                picDark_Box.BackgroundImage = GD.GFX.Icon_Elevator(1)
                chkDark_Box.Checked = True
            End If
        End If
    End Function

#End Region


#Region "Engine Mutators"


    ''' <summary>
    ''' Opens combat when a group reaches the suspect. The game is paused, the form is brought
    ''' forward, attack and surrender are enabled, the exits are locked, and the group size becomes
    ''' the number of units to defeat. The parameter has no declared type, so it arrives as Object.
    ''' </summary>
    Private Sub Suspect_Caught(ByVal intSecurity_Units)
        ' ===================== Activate all the general combat controls

        ' ------------ Pause the game
        PauseGame(True)

        ' ------------ Always Make the engine come to the front
        Form_Operator.Remove_Topmost_Fighters()
        ' Setting TopMost and clearing it again raises the window above the others once, without
        ' leaving it pinned on top.
        Me.TopMost = True
        Me.TopMost = False


        ' ------------ Give the Suspect Full Functionality to Handle the Situation
        btnAttack.Enabled = True
        btnSurrender.Enabled = True
        GD.blnSuspect_Caught = True
        pnlExit_Methods.Enabled = False
        pnlCombat.Enabled = True

        ' ------------- Mark How Many Security Units Are Around
        intCombat_Units_Remaining = intSecurity_Units

        ' ------------- Post It Who Found the Suspect
        If Guards.intTotal = 1 Then
            lblCaught_Caption.Text = "A Guard has spotted you."
        ElseIf Guards.intTotal >= 2 Then
            lblCaught_Caption.Text = intSecurity_Units & " Guards have spotted you."
        End If

        If Officers.intTotal > 0 Then
            lblCaught_Caption.Text = intSecurity_Units & " Police Officers have spotted you."
        End If

        If FBI.intTotal > 0 Then
            lblCaught_Caption.Text = intSecurity_Units & " FBI Agents have spotted you."
        End If

        If SWAT1.intTotal > 0 Then
            lblCaught_Caption.Text = "A Swat Team of " & intSecurity_Units & " has spotted you."
        End If
        If SWAT2.intTotal > 0 Then
            lblCaught_Caption.Text = "A Swat Team of " & intSecurity_Units & " has spotted you."
        End If
        If SWAT3.intTotal > 0 Then
            lblCaught_Caption.Text = "A Swat Team of " & intSecurity_Units & " has spotted you."
        End If

        ' An open terminal session is logged out and the view switched back, so the player has to
        ' face the fight on this screen.
        If GD.blnUser_Logged_In = True Then
            Form_Operator.Desktop_Logout()
            Form_Operator.Switch_Downtown(True, False)
        End If
    End Sub
    ''' <summary>
    ''' Ends combat and gives back the exits. If the player had tried to leave, Reload_DIMS wipes
    ''' the tiers and ends the infiltration. Otherwise tier totals and ETAs are kept, so later
    ''' Proccess_Security calls continue the escalation.
    ''' </summary>
    Private Sub Suspect_Escaped()

        ' ------------ Resume the game
        PauseGame(False)

        ' ------------ Remove Suspect's combat control
        btnAttack.Enabled = False
        btnSurrender.Enabled = False
        GD.blnSuspect_Caught = False
        pnlExit_Methods.Enabled = True
        pnlCombat.Enabled = False

        ' ------------ Reset All The Values
        If blnAttempted_To_Leave = True Then Reload_DIMS()


    End Sub
    ''' <summary>
    ''' Ends a run by leaving. It drops the internet connection and triggers auto-disconnect when
    ''' the current host is not the player's own PC. While security is alerted it posts a news item,
    ''' then refills ammo, clears every run flag, hides the run panels, resets state, switches boxes
    ''' off, logs into the desktop and closes this screen.
    ''' </summary>
    Private Sub User_Ran_Away()
        GD.blnInternet_Connected = False
        ' ------------ Institute Auto-Disconnect From Site
        If GD.strCurrent_Host_WAN_IP <> GD.User_PC(GD.idxUser_PC).strIP Then
            Form_Operator.Auto_Disconnect(True)
        End If

        If GD.blnSecurity_Alerted = True Then
            Dim intOdds As Short
            Dim strLink As String
            Dim strHeadline As String
            ' --- Setup Discovery
            intOdds = GD.RandomNumber.Generate(0, 7, 0)
            strLink = GD.Generate_Dialog.Building_Infiltrated_Broadcast(txtBuildingName.Text, Officers.blnSent)
            If intOdds = 0 Then strHeadline = "Heat on the Streets: Police attempt to capure a dangerous suspect"
            If intOdds = 1 Then strHeadline = GD.User_Data(GD.idxUser_Data).strLocation & " Police find dangerous suspect."
            If intOdds = 2 Then strHeadline = "Police confronted with lethal building Hijacker."
            If intOdds = 3 Then strHeadline = "Local officials find building terrorist."
            If intOdds = 4 Then strHeadline = "Terrorist infiltrates " & GD.User_Data(GD.idxUser_Data).strLocation & "'s beloved" & txtBuildingName.Text
            If intOdds = 5 Then strHeadline = "Building Hijackers infiltrate " & txtBuildingName.Text
            If intOdds = 6 Then strHeadline = "Security measures were not enough to protect " & txtBuildingName.Text
            If intOdds = 7 Then strHeadline = "Stealthy building mole found in " & GD.User_Data(GD.idxUser_Data).strLocation & "'s own " & txtBuildingName.Text
            GD.Add.db_User_News(strHeadline, GD.User_Data(GD.idxUser_Data).strLocation, strLink, GD.RandomNumber.Generate(30, 60, 0))
        End If

        ' Ammo is refilled to catalog values only when the player gets away; User_Arrested does
        ' not refill it.
        Reload_Weapons()
        GD.blnBuilding_Infiltrated = False
        GD.blnAdmin_Alerted = False
        GD.blnHome_User_Alerted = False
        GD.blnSecurity_Alerted = False

        GD.blnSuspect_Located = False
        GD.blnSuspect_Caught = False
        GD.blnSuspect_Apprehended = False
        PauseGame(False)

        btnAttack.Enabled = False
        btnSurrender.Enabled = False
        btnExit1.Visible = False
        btnExit2.Visible = False
        btnExit3.Visible = False
        btnExit4.Visible = False
        pnlPhreakboxes.Visible = False
        pnlExit_Methods.Visible = False
        pnlInfiltrated.Visible = False
        pnlBuildings.Visible = True
        btnTerminal.Visible = False
        pnlCombat.Enabled = False

        Form_Operator.Remove_Topmost_Fighters()
        Form_Operator.Force_Desktop_To_Front()

        ' Reload_DIMS runs before the boxes are switched off. Disable_Phreakboxes goes through
        ' Phreakbox_Commander, which lowers the running port count once for each box it turns off.
        Reload_DIMS()
        Disable_Phreakboxes()
        Form_Operator.Desktop_Login()
        Form_Operator.Close_Downtown(False)
    End Sub
    ''' <summary>
    ''' Shares the disconnect, news and flag-clearing steps of User_Ran_Away, but leaves ammo, game
    ''' pause, box states and the form itself alone. Its callers follow it with
    ''' Form_Operator.Launch_Arrest.
    ''' </summary>
    Private Sub User_Arrested()
        GD.blnInternet_Connected = False
        ' ------------ Institute Auto-Disconnect From Site
        If GD.strCurrent_Host_WAN_IP <> GD.User_PC(GD.idxUser_PC).strIP Then
            Form_Operator.Auto_Disconnect(False)
        End If

        ' ------------ News Broad Cast Information, If User

        If GD.blnSecurity_Alerted = True Then
            Dim intOdds As Short
            Dim strLink As String
            Dim strHeadline As String
            ' --- Setup Discovery
            intOdds = GD.RandomNumber.Generate(0, 7, 0)
            strLink = GD.Generate_Dialog.Building_Infiltrated_Broadcast(txtBuildingName.Text, Officers.blnSent)
            If intOdds = 0 Then strHeadline = "Heat on the Streets: Police attempt to capure a dangerous suspect"
            If intOdds = 1 Then strHeadline = GD.User_Data(GD.idxUser_Data).strLocation & " Police find dangerous suspect."
            If intOdds = 2 Then strHeadline = "Police confronted with lethal building Hijacker."
            If intOdds = 3 Then strHeadline = "Local officials find building terrorist."
            If intOdds = 4 Then strHeadline = "Terrorist infiltrates " & GD.User_Data(GD.idxUser_Data).strLocation & "'s beloved" & txtBuildingName.Text
            If intOdds = 5 Then strHeadline = "Building Hijackers infiltrate " & txtBuildingName.Text
            If intOdds = 6 Then strHeadline = "Security measures were not enough to protect " & txtBuildingName.Text
            If intOdds = 7 Then strHeadline = "Stealthy building mole found in " & GD.User_Data(GD.idxUser_Data).strLocation & "'s own " & txtBuildingName.Text
            GD.Add.db_User_News(strHeadline, GD.User_Data(GD.idxUser_Data).strLocation, strLink, GD.RandomNumber.Generate(30, 60, 0))
        End If

        GD.blnBuilding_Infiltrated = False
        GD.blnAdmin_Alerted = False
        GD.blnHome_User_Alerted = False
        GD.blnSecurity_Alerted = False

        GD.blnSuspect_Located = False
        GD.blnSuspect_Caught = False
        GD.blnSuspect_Apprehended = False

        btnAttack.Enabled = False
        btnSurrender.Enabled = False
        btnExit1.Visible = False
        btnExit2.Visible = False
        btnExit3.Visible = False
        btnExit4.Visible = False
        pnlPhreakboxes.Visible = False
        pnlExit_Methods.Visible = False
        pnlInfiltrated.Visible = False
        pnlBuildings.Visible = True
        btnTerminal.Visible = False
        pnlCombat.Enabled = False
    End Sub
    ''' <summary>
    ''' While security is alerted, walks the tiers from SWAT3 down. The first tier that has arrived
    ''' and still holds reserves moves all of them into the fight, and the fight restarts with the
    ''' new total. For example, officers with 4 engaged and 12 in reserve become 16 engaged, and
    ''' Suspect_Caught receives 16. Without an alert, nothing happens.
    ''' </summary>
    Private Sub Send_Extra_Units()

        ' ----------- Only Happen If Suspect Located and Alerted
        If GD.blnSecurity_Alerted = True Then
            ' ---------- Send Out Extra Units
            If SWAT3.blnSent = True And SWAT3.intExtra > 0 Then
                SWAT3.intTotal += SWAT3.intExtra
                SWAT3.intExtra = 0
                Suspect_Caught(SWAT3.intTotal)
                Exit Sub
            End If
            If SWAT2.blnSent = True And SWAT2.intExtra > 0 Then
                SWAT2.intTotal += SWAT2.intExtra
                SWAT2.intExtra = 0
                Suspect_Caught(SWAT2.intTotal)
                Exit Sub
            End If
            If SWAT1.blnSent = True And SWAT1.intExtra > 0 Then
                SWAT1.intTotal += SWAT1.intExtra
                SWAT1.intExtra = 0
                Suspect_Caught(SWAT1.intTotal)
                Exit Sub
            End If
            If FBI.blnSent = True And FBI.intExtra > 0 Then
                FBI.intTotal += FBI.intExtra
                FBI.intExtra = 0
                Suspect_Caught(FBI.intTotal)
                Exit Sub
            End If
            If Officers.blnSent = True And Officers.intExtra > 0 Then
                Officers.intTotal += Officers.intExtra
                Officers.intExtra = 0
                Suspect_Caught(Officers.intTotal)
                Exit Sub
            End If
            If Guards.blnSent = True And Guards.intExtra > 0 Then
                Guards.intTotal += Guards.intExtra
                Guards.intExtra = 0
                Suspect_Caught(Guards.intTotal)
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each owned item, the whole hardware catalog is walked again from its start, and ammo is
    ''' copied from any catalog entry with the same name. The cost grows with owned items times
    ''' catalog size.
    ''' </summary>
    Private Sub Reload_Weapons()

        If GD.Nav.db_User_Hardware("first", True) = False Then Exit Sub
        Do
            GD.Nav.db_Data_Hardware("first")
            Do
                If GD.User_Hardware(GD.idxUser_Hardware).strName = GD.Data_Hardware(GD.idxData_Hardware).strName Then
                    GD.User_Hardware(GD.idxUser_Hardware).intAmmo = GD.Data_Hardware(GD.idxData_Hardware).intAmmo
                End If
            Loop Until GD.Nav.db_Data_Hardware("next") = False
        Loop Until GD.Nav.db_User_Hardware("next", True) = False
    End Sub
    ''' <summary>
    ''' Only ISP boxes that are switched on are passed to Phreakbox_Commander. The port checks there
    ''' apply only to switching on, so each of these boxes is switched off.
    ''' </summary>
    Private Sub Disable_Phreakboxes()
        If GD.Nav.db_User_Hardware("first", True) = False Then Exit Sub
        Do
            If GD.User_Hardware(GD.idxUser_Hardware).blnISPBox = True Then
                If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                    Phreakbox_Commander(GD.idxUser_Hardware)
                End If
            End If
        Loop Until GD.Nav.db_User_Hardware("next", True) = False
    End Sub

#End Region


#Region "Engine Security Proccess"


    ''' <summary>
    ''' Advances security by one step per call. A base delay of a quarter of the people per floor is
    ''' assigned to an Integer, so the value is rounded, with halves going to even. For example, 50
    ''' people per floor gives 12.5, which becomes 12. Each checked box then adds its configured
    ''' delay, with Chrome and Black using the level from Download_Phreakbox_List.
    ''' </summary>
    Public Sub Proccess_Security()

        Dim intTotal_Phreakbox_Delay As Integer


        intTotal_Phreakbox_Delay = intPeople_Per_Floor / 4

        If chkChrome_Box.Checked = True Then
            If intChrome_Box_Level = 1 Then
                intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Chrome_L1
            ElseIf intChrome_Box_Level = 2 Then
                intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Chrome_L2
            ElseIf intChrome_Box_Level = 3 Then
                intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Chrome_L3
            End If
        End If
        If chkBlack_Box.Checked = True Then
            If intBlack_Box_Level = 1 Then
                intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Black_L1
            ElseIf intBlack_Box_Level = 2 Then
                intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Black_L2
            ElseIf intBlack_Box_Level = 3 Then
                intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Black_L3
            End If
        End If
        If chkDayglo_Box.Checked = True Then intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Dayglo_Box
        If chkBlotto_Box.Checked = True Then intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Blotto_Box
        If chkDark_Box.Checked = True Then intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Dark_Box
        If chkNoise_Box.Checked = True Then intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Noise_Box
        If chkClear_Box.Checked = True Then intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Clear_Box
        If chkStatic_Box.Checked = True Then intTotal_Phreakbox_Delay += GD.CFG.Phreakbox_Delays.Static_Box


        ' Only the first undispatched tier counts down, and it arrives once ETA plus delay reaches
        ' 0 or less. For example, with a guard ETA of 5 and a delay of 3, the guards arrive on the
        ' eighth call, when the ETA is -3.
        If GD.blnSecurity_Alerted = True Then
            ' ------------- Subtract ETA by 1, add delay
            If Guards.blnSent = False Then
                Guards.intETA -= 1
                If Guards.intETA + intTotal_Phreakbox_Delay <= 0 Then
                    ' --------------- Guards Show Up
                    Guards.intExtra = GD.RandomNumber.Generate(0, 1, 5) * (Guards.intTotal - 1)
                    Guards.intTotal -= Guards.intExtra
                    Guards.blnSent = True
                    chkBuilding_Alerted.Checked = True
                    Suspect_Caught(Guards.intTotal)
                End If
            ElseIf Officers.blnSent = False Then
                Officers.intETA -= 1
                If Officers.intETA + intTotal_Phreakbox_Delay <= 0 Then
                    ' --------------- Officers Show Up
                    Officers.intExtra = Officers.intExtra + GD.RandomNumber.Generate(10, 15, 0)
                    Officers.intTotal = Officers.intTotal + GD.RandomNumber.Generate(3, 5, 0)
                    Officers.blnSent = True
                    chkPolice_Alerted.Checked = True
                    Suspect_Caught(Officers.intTotal)
                End If
            ElseIf FBI.blnSent = False Then
                FBI.intETA -= 1
                If FBI.intETA + intTotal_Phreakbox_Delay <= 0 Then
                    ' --------------- FBI Show Up
                    FBI.intExtra = FBI.intExtra + GD.RandomNumber.Generate(4, 7, 0)
                    FBI.intTotal = FBI.intTotal + GD.RandomNumber.Generate(2, 4, 0)
                    FBI.blnSent = True
                    chkFBI_Alerted.Checked = True
                    Suspect_Caught(FBI.intTotal)
                End If
            ElseIf SWAT1.blnSent = False Then
                SWAT1.intETA -= 1
                If SWAT1.intETA + intTotal_Phreakbox_Delay <= 0 Then
                    ' --------------- SWAT1 Show Up
                    SWAT1.intExtra = SWAT1.intExtra + GD.RandomNumber.Generate(9, 12, 0)
                    SWAT1.intTotal = SWAT1.intTotal + GD.RandomNumber.Generate(5, 7, 0)
                    SWAT1.blnSent = True
                    chkSwat_Alerted.Checked = True
                    Suspect_Caught(SWAT1.intTotal)
                End If
            ElseIf SWAT2.blnSent = False Then
                SWAT2.intETA -= 1
                If SWAT2.intETA + intTotal_Phreakbox_Delay <= 0 Then
                    ' --------------- SWAT2 Show Up
                    SWAT2.intExtra = SWAT2.intExtra + GD.RandomNumber.Generate(9, 12, 0)
                    SWAT2.intTotal = SWAT2.intTotal + GD.RandomNumber.Generate(5, 7, 0)
                    SWAT2.blnSent = True
                    Suspect_Caught(SWAT2.intTotal)
                End If

            ElseIf SWAT3.blnSent = False Then
                SWAT3.intETA -= 1
                If SWAT3.intETA + intTotal_Phreakbox_Delay <= 0 Then
                    ' --------------- SWAT3 Show Up
                    SWAT3.intExtra = SWAT3.intExtra + GD.RandomNumber.Generate(9, 12, 0)
                    SWAT3.intTotal = SWAT3.intTotal + GD.RandomNumber.Generate(5, 7, 0)
                    SWAT3.blnSent = True
                    Suspect_Caught(SWAT3.intTotal)
                End If

            End If

            ' ---------- Post The Next General Estimated Time of Arrival
            If Guards.blnSent = True Then
                txtBuildingAuthorityETA.Text = Officers.intETA & " Minutes"
            End If
            If Officers.blnSent = True Then
                txtBuildingAuthorityETA.Text = FBI.intETA & " Minutes"
            End If
            If FBI.blnSent = True Then
                txtBuildingAuthorityETA.Text = SWAT1.intETA & " Minutes"
            End If
            If SWAT1.blnSent = True Then
                txtBuildingAuthorityETA.Text = SWAT2.intETA & " Minutes"
            End If
            If SWAT2.blnSent = True Then
                txtBuildingAuthorityETA.Text = SWAT3.intETA & " Minutes"
            End If


            ' ------------ Display to how many Security Remain
            lblAvailable_Guards.Text = CShort(Guards.intTotal + Guards.intExtra) & " Guards Available"
            lblAvailable_Officers.Text = CShort(Officers.intTotal + Officers.intExtra) & " Officers Available"
            lblAvailable_FBI.Text = CShort(FBI.intTotal + FBI.intExtra) & " FBI Agents Available"
            lblAvailable_Swat.Text = CShort(SWAT1.intTotal + SWAT1.intExtra + SWAT2.intTotal + SWAT2.intExtra + SWAT3.intTotal + SWAT3.intExtra) & " Swat Units Available"
        End If

    End Sub

#End Region


#Region "Engine Profile Computer"

    ''' <summary>
    ''' Shows the selected building's details and the employee and visitor counts for the current
    ''' hour. It also sets intPeople_Per_Floor, which Proccess_Security uses, and makes the selected
    ''' building current.
    ''' </summary>
    Public Sub Download_Building_Profile()
        Dim intIDX As Short
        Dim intReduction As Integer

        intIDX = Building_IDX()

        ' The two tests differ only for 1 to 11 PM and for 12 AM, which are exactly the hours that
        ' read the later half of the table.
        If (GD.User_Data(GD.idxUser_Data).strTimeAMPM = "PM") <> (GD.User_Data(GD.idxUser_Data).intTimeHour = 12) Then
            intReduction = 12
        End If
        ' With nothing selected, the fields, the current building and intPeople_Per_Floor keep
        ' their previous values.
        If intIDX = -1 Then Exit Sub
        GD.idxData_Buildings = intIDX

        txtBuildingName.Text = GD.Data_Buildings(GD.idxData_Buildings).strName
        txtBuildingLocation.Text = GD.Data_Buildings(GD.idxData_Buildings).strLocation
        txtBuildingFloors.Text = GD.Data_Buildings(GD.idxData_Buildings).intFloors
        txtBuildingGuards.Text = GD.Data_Buildings(GD.idxData_Buildings).intGuards
        txtBuildingCameras.Text = GD.Data_Buildings(GD.idxData_Buildings).intCameras
        txtBuildingSecurityMeasures.Text = GD.Data_Buildings(GD.idxData_Buildings).strSecurity
        ' Hours 1 to 11 read the table as they are, and "PM" adds 12 so the afternoon and evening
        ' entries are used; 12 PM reads entry 12 and 12 AM reads entry 24. Example: 3 PM reads
        ' entry 15 (0.95), so 200 employees show as 190.
        ' CInt rounds halves to even.
        txtBuildingActiveEmployees.Text = CInt(GD.Data_Buildings(GD.idxData_Buildings).intEmployees * decPopulationShifts(GD.User_Data(GD.idxUser_Data).intTimeHour + intReduction))
        ' Visitors use the same hourly factor as employees, rounded by CInt in the same way.
        txtBuildingVisitors.Text = CInt(GD.Data_Buildings(GD.idxData_Buildings).intVisitors * decPopulationShifts(GD.User_Data(GD.idxUser_Data).intTimeHour + intReduction))

        ' Uses full head counts, not the hourly ones, divided by floors and rounded. For example,
        ' 300 employees and 50 visitors on 7 floors give 50, which becomes a base delay of 12. A
        ' floor count of zero makes the quotient infinite, and CShort then raises an overflow.
        intPeople_Per_Floor = CShort((GD.Data_Buildings(GD.idxData_Buildings).intEmployees + GD.Data_Buildings(GD.idxData_Buildings).intVisitors) / GD.Data_Buildings(GD.idxData_Buildings).intFloors)

    End Sub
    ''' <summary>
    ''' Rebuilds the on/off display from stored flags. The port count is reset and every icon and
    ''' check box is turned off, then each enabled ISP box turns its own back on and adds one to the
    ''' running count. The Chrome and Black levels are raised along the way.
    ''' </summary>
    Public Sub Download_Phreakbox_List()
        Dim strIcon As String

        ' ----- Reset All the Aggregates For Phreakboxes
        GD.intPhreakbox_Ports_Running = 0

        ' ---- Reset The Phreakbox Images
        picDark_Box.BackgroundImage = GD.GFX.Icon_Elevator(0)
        chkDark_Box.Checked = False
        picDayglo_Box.BackgroundImage = GD.GFX.Icon_Power(0)
        chkDayglo_Box.Checked = False
        picNoise_Box.BackgroundImage = GD.GFX.Icon_Radio(0)
        chkNoise_Box.Checked = False
        ' ------ Reset the Chrome Box and its Levels
        picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
        chkChrome_Box.Checked = False
        picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
        chkChrome_Box.Checked = False
        picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(0)
        chkChrome_Box.Checked = False
        ' ------
        picClear_Box.BackgroundImage = GD.GFX.Icon_Security_Lock(0)
        chkClear_Box.Checked = False
        picBlotto_Box.BackgroundImage = GD.GFX.Icon_Phone(0)
        chkBlotto_Box.Checked = False
        picStatic_Box.BackgroundImage = GD.GFX.Icon_Fire(0)
        chkStatic_Box.Checked = False
        picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
        chkBlack_Box.Checked = False
        picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
        chkBlack_Box.Checked = False
        picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(0)
        chkBlack_Box.Checked = False

        If GD.Nav.db_User_Hardware("first", True) = True Then
            Do
                ' ------- Start working on the Data, If ISP Box
                If GD.User_Hardware(GD.idxUser_Hardware).blnISPBox = True Then
                    ' ------ Chrome Box Level Tracker
                    If intChrome_Box_Level < 2 And GD.User_Hardware(GD.idxUser_Hardware).strName = "Chrome Box I" Then
                        intChrome_Box_Level = 1
                    End If
                    If intChrome_Box_Level < 3 And GD.User_Hardware(GD.idxUser_Hardware).strName = "Chrome Box II" Then
                        intChrome_Box_Level = 2
                    End If
                    If GD.User_Hardware(GD.idxUser_Hardware).strName = "Chrome Box III" Then
                        intChrome_Box_Level = 3
                    End If
                    ' ----- Black Box Level Tracker
                    If intBlack_Box_Level < 2 And GD.User_Hardware(GD.idxUser_Hardware).strName = "Black Box I" Then
                        intBlack_Box_Level = 1
                    End If
                    If intBlack_Box_Level < 3 And GD.User_Hardware(GD.idxUser_Hardware).strName = "Black Box II" Then
                        intBlack_Box_Level = 2
                    End If
                    If GD.User_Hardware(GD.idxUser_Hardware).strName = "Black Box III" Then
                        intBlack_Box_Level = 3
                    End If
                    ' ------ Now Enable Boxes
                    strIcon = GD.User_Hardware(GD.idxUser_Hardware).strName
                    ' Model names select the icon and check box to light. Names not listed here
                    ' fall through without effect.
                    Select Case strIcon
                        Case Is = "Black Box I"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(1)
                                chkBlack_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Black Box II"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(1)
                                chkBlack_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Black Box III"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picBlack_Box.BackgroundImage = GD.GFX.Icon_Camera(1)
                                chkBlack_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Static Box"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picStatic_Box.BackgroundImage = GD.GFX.Icon_Fire(1)
                                chkStatic_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Blotto Box"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picBlotto_Box.BackgroundImage = GD.GFX.Icon_Phone(1)
                                chkBlotto_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Clear Box"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picClear_Box.BackgroundImage = GD.GFX.Icon_Security_Lock(1)
                                chkClear_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Chrome Box I"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(1)
                                chkChrome_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Chrome Box II"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(1)
                                chkChrome_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Chrome Box III"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picChrome_Box.BackgroundImage = GD.GFX.Icon_Traffic_Light(1)
                                chkChrome_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Noise Box"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picNoise_Box.BackgroundImage = GD.GFX.Icon_Radio(1)
                                chkNoise_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Dayglo Box"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picDayglo_Box.BackgroundImage = GD.GFX.Icon_Power(1)
                                chkDayglo_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Is = "Dark Box"
                            If GD.User_Hardware(GD.idxUser_Hardware).blnBOX_Enabled = True Then
                                picDark_Box.BackgroundImage = GD.GFX.Icon_Elevator(1)
                                chkDark_Box.Checked = True
                                GD.intPhreakbox_Ports_Running += 1
                            End If
                        Case Else

                    End Select
                End If
            Loop Until GD.Nav.db_User_Hardware("next", True) = False
        End If
    End Sub

#End Region


#Region "Engine Auxiliary"

    ''' <summary>
    ''' Checks whether the notebook model contains each name in turn, and the first match chooses
    ''' photo 1 to 5. The order matters only for a model containing more than one name, and a model
    ''' with none returns Nothing.
    ''' </summary>
    Private Function Get_Computer_Image() As System.Drawing.Image
        If GD.HAS_Embedded_Value.HAS_Embedded_Value(GD.User_PC(GD.idxUser_PC).strNotebook_Model, "Wizard", False) Then
            Return GD.GFX.Photo_Computers(1)
        End If
        If GD.HAS_Embedded_Value.HAS_Embedded_Value(GD.User_PC(GD.idxUser_PC).strNotebook_Model, "Warloc", False) Then
            Return GD.GFX.Photo_Computers(2)
        End If
        If GD.HAS_Embedded_Value.HAS_Embedded_Value(GD.User_PC(GD.idxUser_PC).strNotebook_Model, "Vanqui", False) Then
            Return GD.GFX.Photo_Computers(3)
        End If
        If GD.HAS_Embedded_Value.HAS_Embedded_Value(GD.User_PC(GD.idxUser_PC).strNotebook_Model, "Celest", False) Then
            Return GD.GFX.Photo_Computers(4)
        End If
        If GD.HAS_Embedded_Value.HAS_Embedded_Value(GD.User_PC(GD.idxUser_PC).strNotebook_Model, "Hybrid", False) Then
            Return GD.GFX.Photo_Computers(5)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Chooses one of three arrest stories. Admin alerted with officers dispatched passes 10, admin
    ''' alerted without them passes 5, and no admin alert passes 8 to Launch_Arrest. If security was
    ''' never alerted, nothing is launched.
    ''' </summary>
    Private Sub Arrest_User()
        If GD.blnSecurity_Alerted = True Then
            If GD.blnAdmin_Alerted = True Then
                If Officers.blnSent = True Then
                    User_Arrested()
                    Form_Operator.Launch_Arrest("The FBI sits you down in a small room and demands answers to questions you are unwilling to answer.  They continue to interrogate you while bringing up the hard facts.  You terrorized a public building.  Administrators to the servers you were hacking traced your IP back to you and after being spotted by security officials, you acted irrationally by shooting them.  Tried to the maximum extent of the law you were sentenced to life in a federal prison without parole.", 10)
                Else
                    User_Arrested()
                    Form_Operator.Launch_Arrest("The FBI sits you down in a small room and demands answers to questions you are unwilling to answer.  They continue to interrogate you while bringing up the hard facts.  You terrorized a public building.  Administrators to the servers you were hacking traced your IP back to the building you had infiltrated.  Tried to the maximum extent of the law you were sentenced to 2 years in a federal prison without parole.", 5)
                End If
            Else
                User_Arrested()
                Form_Operator.Launch_Arrest("The FBI sits you down in a small room and demands answers to questions you are unwilling to answer.  They continue to interrogate you while bringing up the hard facts.  Shooting security guards among others after acting suspicious while walking through a security checkpoint and terrorizing a public building led to your arrest.  Tried to the maximum extent of the law you were sentenced to 10 years in a federal prison without parole.", 8)
            End If
        End If
    End Sub

#End Region


#Region "Engine Buttonology"

    ''' <summary>
    ''' Without a hub (no ports) only a hint is shown. Otherwise every owned ISP box whose name fits
    ''' the request is toggled through Phreakbox_Commander, which applies the port limits.
    ''' </summary>
    Private Sub Activate_Box(ByVal strBox As String)
        If GD.User_Data(GD.idxUser_Data).intPhreakboxPorts = 0 Then
            lblHint.Text = "You require a phreakbox hub in order to activate your phreakboxes."
        Else
            Dim blnFound As Boolean

            If GD.Nav.db_User_Hardware("first", True) = True Then
                Do
                    With GD.User_Hardware(GD.idxUser_Hardware)
                        If .blnISPBox = True Then

                            If strBox = "Black Box" AndAlso "Black Box III" = .strName Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            ElseIf strBox = "Black Box" AndAlso "Black Box II" = .strName Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            ElseIf strBox = "Black Box" AndAlso "Black Box I" = .strName Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            ElseIf strBox = "Chrome Box" AndAlso "Chrome Box III" = .strName Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            ElseIf strBox = "Chrome Box" AndAlso "Chrome Box II" = .strName Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            ElseIf strBox = "Chrome Box" AndAlso "Chrome Box I" = .strName Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            ' Single-model boxes need the exact name, for example "Noise Box". The
                            ' family tests above come first because "Black Box" and "Chrome Box"
                            ' never equal a model name.
                            ElseIf .strName = strBox Then
                                Phreakbox_Commander(GD.idxUser_Hardware)
                            End If
                        End If
                    End With
                Loop Until blnFound = True Or GD.Nav.db_User_Hardware("next", True) = False
            End If
        End If
    End Sub

#End Region

End Class
