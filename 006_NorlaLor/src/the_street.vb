''' <summary>
''' Runs the street screen, where the player buys notebooks and hardware from randomly drawn dealers
''' and takes missions from company agents. Generate_Dynamic_Street fills the two dealer grids and
''' the agent list. Double-clicking a dealer loads up to four item pictures, clicking a picture
''' loads that item's details and sets strSelected_Item, and btnPurchase runs Purchase_Verification1
''' then Purchase_Verification2 before it adds the item and charges cash. The mission path runs from
''' lstMissions to Download_Agents_Missions, then to Download_Mission_Briefing on selection, and on
''' to btnAccept_Mission. Most methods read and move shared global cursors such as idxUser_Hardware,
''' idxUser_Missions and idxUser_Companies, and several of the helpers that walk tables save and
''' restore them.
''' </summary>
Public Class the_street

    'the street class is the means for game players to upgrade their computer, however, players will
    'not be able to acquire new software, instead the street will provide means for freelance operatives
    'to pick up missions through the street.
    Structure Dealers
        ''' <summary>
        ''' Name used to look the item up in Data_Computers or Data_Hardware when its picture is
        ''' clicked; Generate_Dynamic_Street resets it to empty in every slot before the generators
        ''' fill some of them.
        ''' </summary>
        Dim Item_Name As String
        ''' <summary>
        ''' Index into GFX.Photo_Computers or GFX.Photo_Hardware; zero marks an empty slot, which
        ''' the double-click handlers show disabled with GFX.Null.
        ''' </summary>
        Dim Item_Pic As Short
        ''' <summary>
        ''' Row of Data_Computers or Data_Hardware that the item was drawn from, kept alongside the
        ''' name.
        ''' </summary>
        Dim Item_Index As Short
    End Structure

    ''' <summary>
    ''' Four dealers by four item slots; the first index matches the dealer's row in lstComputers
    ''' because Generate_Computer_Dealers adds the list row and fills the grid row in the same step.
    ''' </summary>
    Dim Computer_Dealers(3, 3) As Dealers
    ''' <summary>
    ''' Five dealers by four item slots, aligned by row with lstHardware in the same way by
    ''' Generate_Hardware_Dealers.
    ''' </summary>
    Dim Hardware_Dealers(4, 3) As Dealers

    ''' <summary>
    ''' Agent name for each row of lstMissions, filled from index 0 up to idxMission_Agents - 1.
    ''' </summary>
    Dim Mission_Agents(60) As String
    ''' <summary>
    ''' Funding company for each row of lstMissions, indexes 0 to 40; Download_Agents_Missions reads
    ''' it at lstMissions.SelectedIndex to decide which missions to list.
    ''' </summary>
    Dim Mission_Companies(40) As String
    ''' <summary>
    ''' Number of rows written to the two arrays above in the last Download_Mission_Agents pass, and
    ''' the upper limit of the duplicate check there.
    ''' </summary>
    Dim idxMission_Agents As Short

    ''' <summary>
    ''' Sum of intAssets over all companies in the shown company's sector; each Download_Company_Bio
    ''' call rebuilds it from zero, and Chart_Paint reads it.
    ''' </summary>
    Dim intTotal_Sector_Capital As Short
    ''' <summary>
    ''' Assets of the company last shown by Download_Company_Bio; the numerator of the share that
    ''' the chart draws.
    ''' </summary>
    Dim decCompany_Capital As Double

    ''' <summary>
    ''' Holds "computers" or "hardware" once a dealer is double-clicked and is empty after
    ''' generation; the picture clicks and both purchase verifications branch on it.
    ''' </summary>
    Dim strShop_Mode As String
    ''' <summary>
    ''' Name of the item whose picture was clicked last; btnPurchase does nothing while it is empty.
    ''' </summary>
    Dim strSelected_Item As String

    Public Sub New()
        InitializeComponent()
        ' btnAccept_Mission_Click has no Handles clause, so this line is its only wiring; without
        ' it the button does nothing.
        AddHandler btnAccept_Mission.Click, AddressOf btnAccept_Mission_Click
    End Sub

    ''' <summary>
    ''' Refreshes the button art and the title, then resets to the district view through
    ''' Align_Default. It does not redraw dealers; only Generate_Dynamic_Street builds new ones.
    ''' </summary>
    Sub Reload_Window()
        btnPurchase.BackgroundImage = GFX.Photo_Wallet
        btnDuffle_Bag.BackgroundImage = GFX.Photo_Backpack
        btnLeave_Shop.BackgroundImage = GFX.Photo_Leave
        btnAccept_Mission.BackgroundImage = GFX.Photo_Accept_Mission
        lblShop_Mode.Text = ""
        lblHint.Text = ""
        lblStreetTitle.Text = "The Streets of " & User_Data(idxUser_Data).strLocation & "(" & LocalTime("T") & ")"
        Align_Default()
    End Sub

    Private Sub btnEXIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXIT.Click
        Form_Operator.Close_The_Street()
    End Sub

    ''' <summary>
    ''' The close is cancelled so the form object survives, and closing goes through
    ''' Form_Operator.Close_The_Street, the same path btnEXIT takes.
    ''' </summary>
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Form_Operator.Close_The_Street()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Loads the selected dealer's four slots from Computer_Dealers. A dealer stocked with two
    ''' items keeps Item_Pic 0 in slots 3 and 4 from Generate_Dynamic_Street's reset, so those
    ''' pictures come up disabled and cannot be clicked. Unlike the mission list, shopping does not
    ''' pause the game.
    ''' </summary>
    Private Sub lstComputers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstComputers.DoubleClick
        If lstComputers.SelectedIndex < 0 Then Exit Sub
        ' Set before any picture can be clicked, because the picItem handlers pick the grid and
        ' the details loader from this value.
        strShop_Mode = "computers"
        lblShop_Mode.Text = "Tech Warehouse"
        'Display Item 1
        If Computer_Dealers(lstComputers.SelectedIndex, 0).Item_Pic > 0 Then
            picItem1.Enabled = True
            picItem1.BackgroundImage = GFX.Photo_Computers(Computer_Dealers(lstComputers.SelectedIndex, 0).Item_Pic)
        Else
            picItem1.Enabled = False
            picItem1.BackgroundImage = GFX.Null
        End If
        'Display Item 2
        If Computer_Dealers(lstComputers.SelectedIndex, 1).Item_Pic > 0 Then
            picItem2.Enabled = True
            picItem2.BackgroundImage = GFX.Photo_Computers(Computer_Dealers(lstComputers.SelectedIndex, 1).Item_Pic)
        Else
            picItem2.Enabled = False
            picItem2.BackgroundImage = GFX.Null
        End If
        'Display Item 3
        If Computer_Dealers(lstComputers.SelectedIndex, 2).Item_Pic > 0 Then
            picItem3.Enabled = True
            picItem3.BackgroundImage = GFX.Photo_Computers(Computer_Dealers(lstComputers.SelectedIndex, 2).Item_Pic)
        Else
            picItem3.Enabled = False
            picItem3.BackgroundImage = GFX.Null
        End If
        'Display Item 4
        If Computer_Dealers(lstComputers.SelectedIndex, 3).Item_Pic > 0 Then
            picItem4.Enabled = True
            picItem4.BackgroundImage = GFX.Photo_Computers(Computer_Dealers(lstComputers.SelectedIndex, 3).Item_Pic)
        Else
            picItem4.Enabled = False
            picItem4.BackgroundImage = GFX.Null
        End If
        ' Dealer names are Data_People names, so the list entry doubles as the search key for the
        ' portrait.
        Download_Person_Details(lstComputers.SelectedItem)
        Align_Options_Panel()
        Align_Items_Panel()
    End Sub

    Private Sub lstMissions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMissions.DoubleClick
        If lstMissions.SelectedIndex < 0 Then Exit Sub
        ' The game stays paused while the mission panel is open; btnLeave_Shop_Click resumes it.
        PauseGame(True)
        Download_Person_Details(lstMissions.SelectedItem)
        ' Must come after the selection check, since Download_Agents_Missions indexes
        ' Mission_Companies with lstMissions.SelectedIndex.
        Download_Agents_Missions()
        Align_Options_Panel()
        ' Align_Options_Panel runs first because the mission panel is placed and sized from
        ' Panel_Options.
        Align_Mission_Panel()
    End Sub

    ''' <summary>
    ''' Same slot loading as the computer list, but from Hardware_Dealers and GFX.Photo_Hardware;
    ''' here Item_Pic is the keyword category chosen in Generate_Hardware_Dealers.
    ''' </summary>
    Private Sub lstHardware_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHardware.DoubleClick
        If lstHardware.SelectedIndex < 0 Then Exit Sub
        strShop_Mode = "hardware"
        lblShop_Mode.Text = "The Underground"
        'Display Item 1
        If Hardware_Dealers(lstHardware.SelectedIndex, 0).Item_Pic > 0 Then
            picItem1.Enabled = True
            picItem1.BackgroundImage = GFX.Photo_Hardware(Hardware_Dealers(lstHardware.SelectedIndex, 0).Item_Pic)
        Else
            picItem1.Enabled = False
            picItem1.BackgroundImage = GFX.Null
        End If
        'Display Item 2
        If Hardware_Dealers(lstHardware.SelectedIndex, 1).Item_Pic > 0 Then
            picItem2.Enabled = True
            picItem2.BackgroundImage = GFX.Photo_Hardware(Hardware_Dealers(lstHardware.SelectedIndex, 1).Item_Pic)
        Else
            picItem2.Enabled = False
            picItem2.BackgroundImage = GFX.Null
        End If
        'Display Item 3
        If Hardware_Dealers(lstHardware.SelectedIndex, 2).Item_Pic > 0 Then
            picItem3.Enabled = True
            picItem3.BackgroundImage = GFX.Photo_Hardware(Hardware_Dealers(lstHardware.SelectedIndex, 2).Item_Pic)
        Else
            picItem3.Enabled = False
            picItem3.BackgroundImage = GFX.Null
        End If
        'Display Item 4
        If Hardware_Dealers(lstHardware.SelectedIndex, 3).Item_Pic > 0 Then
            picItem4.Enabled = True
            picItem4.BackgroundImage = GFX.Photo_Hardware(Hardware_Dealers(lstHardware.SelectedIndex, 3).Item_Pic)
        Else
            picItem4.Enabled = False
            picItem4.BackgroundImage = GFX.Null
        End If
        Download_Person_Details(lstHardware.SelectedItem)
        Align_Options_Panel()
        Align_Items_Panel()
    End Sub

    ''' <summary>
    ''' Each new mission selection reloads the briefing and hides the company panel, so the panel
    ''' never shows a bio that belongs to an earlier mission.
    ''' </summary>
    Private Sub lstAgent_Missions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAgent_Missions.SelectedIndexChanged
        If lstAgent_Missions.SelectedIndex < 0 Then Exit Sub
        Download_Mission_Briefing()
        pnlCorporate_Info.Visible = False
    End Sub

    ''' <summary>
    ''' Toggles the shared company panel. When hidden, it opens on the funder; when open on the
    ''' funder, it closes; when open on another company, it switches to the funder. lblCompany_Name,
    ''' written by Download_Company_Bio, tells which company is showing.
    ''' </summary>
    Private Sub btnFunder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFunder.Click
        If pnlCorporate_Info.Visible = False Then
            pnlCorporate_Info.Visible = True
            Download_Company_Bio(User_Missions(idxUser_Missions).strFunded_By)
        ElseIf lblCompany_Name.Text = User_Missions(idxUser_Missions).strFunded_By Then
            pnlCorporate_Info.Visible = False
        Else
            pnlCorporate_Info.Visible = True
            Download_Company_Bio(User_Missions(idxUser_Missions).strFunded_By)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnFunder_Click for the target company. Because both buttons share one panel,
    ''' clicking the other button switches the content instead of closing the panel.
    ''' </summary>
    Private Sub btnTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTarget.Click
        If pnlCorporate_Info.Visible = False Then
            pnlCorporate_Info.Visible = True
            Download_Company_Bio(User_Missions(idxUser_Missions).strTarget_Company)
        ElseIf lblCompany_Name.Text = User_Missions(idxUser_Missions).strTarget_Company Then
            pnlCorporate_Info.Visible = False
        Else
            pnlCorporate_Info.Visible = True
            Download_Company_Bio(User_Missions(idxUser_Missions).strTarget_Company)
        End If
    End Sub

    Private Sub btnDuffleBag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDuffle_Bag.Click
        Form_Operator.Launch_Dufflebag()
    End Sub

    Private Sub btnLeave_Shop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeave_Shop.Click
        ' Returns to the district view and resumes the game paused by lstMissions_DoubleClick.
        Align_Default()
        lblShop_Mode.Text = ""
        PauseGame(False)
    End Sub

    ''' <summary>
    ''' Wired in New. Takes the mission shown (Download_Mission_Briefing left idxUser_Missions on it)
    ''' when the player's loyalty with its funder reaches the trust the mission requires.
    ''' </summary>
    Private Sub btnAccept_Mission_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lstAgent_Missions.SelectedIndex < 0 Then Exit Sub
        ' The search moves idxUser_Companies onto the funder before its relationship is compared,
        ' and AndAlso skips the comparison when the search fails. Example: with trust required 40,
        ' loyalty 40 passes and 39 fails.
        If Search.db_User_Companies(User_Missions(idxUser_Missions).strFunded_By, False, True, True) AndAlso _
            User_Companies(idxUser_Companies).intUser_Relationship >= User_Missions(idxUser_Missions).intMin_Funder_Trust Then
            Take_Mission(idxUser_Missions)
            lblHint.Text = User_Missions(idxUser_Missions).strMission_Title & " accepted.  Your briefing is on its way."
            ' Rebuilds the funder's mission list after the mission is taken, which also selects
            ' the first remaining entry again.
            Download_Agents_Missions()
        Else
            lblHint.Text = User_Missions(idxUser_Missions).strFunded_By & " does not trust you enough for this mission."
        End If
    End Sub

    ''' <summary>
    ''' Verification1 only reads stats and cash and sets the hint, while Verification2 can delete
    ''' owned boxes, hubs or the notebook and change the port count. Running the read-only checks
    ''' first means a purchase the player cannot afford removes nothing. Both rely on
    ''' idxData_Hardware or idxData_Computers still pointing at the item whose details were loaded
    ''' last.
    ''' </summary>
    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        If strSelected_Item <> "" Then
            ' For a notebook of any rating, Verification2 records the
            ' sale and leaves through Exit Function with the default False, so this block does not
            ' add the notebook a second time.
            If Purchase_Verification1() = True Then
                If Purchase_Verification2() = True Then
                    ' Reached only for hardware, since the computers branch of Verification2 never
                    ' returns True. The new record copies the catalog item's ISP flag, ammo, rate
                    ' of fire, concealability and space.
                    Add.db_User_Hardware(Data_Hardware(idxData_Hardware).strName, Data_Hardware(idxData_Hardware).blnISPBox, Data_Hardware(idxData_Hardware).intAmmo, _
                        Data_Hardware(idxData_Hardware).intROF, Data_Hardware(idxData_Hardware).intConcealability, _
                        Data_Hardware(idxData_Hardware).intRequired_Space)
                    lblHint.Text = Data_Hardware(idxData_Hardware).strName & " purchased for " & _
                                    FormatCurrency(Data_Hardware(idxData_Hardware).intPrice, 0)
                    ' Cash is taken after the add; Verification1 has already checked that intCash
                    ' covers intPrice.
                    User_Data(idxUser_Data).intCash -= Data_Hardware(idxData_Hardware).intPrice
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the row that the dealer list still has selected. The mode string picks the grid and
    ''' the details loader, and the loader leaves the catalog cursor on the item for the later
    ''' purchase checks.
    ''' </summary>
    Private Sub picItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picItem1.Click
        If strShop_Mode = "computers" Then
            strSelected_Item = Computer_Dealers(lstComputers.SelectedIndex, 0).Item_Name
            Download_Computer_Details(strSelected_Item)
        ElseIf strShop_Mode = "hardware" Then
            strSelected_Item = Hardware_Dealers(lstHardware.SelectedIndex, 0).Item_Name
            Download_Hardware_Details(strSelected_Item)
        End If
    End Sub

    Private Sub picItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picItem2.Click
        If strShop_Mode = "computers" Then
            strSelected_Item = Computer_Dealers(lstComputers.SelectedIndex, 1).Item_Name
            Download_Computer_Details(strSelected_Item)
        ElseIf strShop_Mode = "hardware" Then
            strSelected_Item = Hardware_Dealers(lstHardware.SelectedIndex, 1).Item_Name
            Download_Hardware_Details(strSelected_Item)
        End If
    End Sub

    Private Sub picItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picItem3.Click
        If strShop_Mode = "computers" Then
            strSelected_Item = Computer_Dealers(lstComputers.SelectedIndex, 2).Item_Name
            Download_Computer_Details(strSelected_Item)
        ElseIf strShop_Mode = "hardware" Then
            strSelected_Item = Hardware_Dealers(lstHardware.SelectedIndex, 2).Item_Name
            Download_Hardware_Details(strSelected_Item)
        End If
    End Sub

    Private Sub picItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picItem4.Click
        If strShop_Mode = "computers" Then
            strSelected_Item = Computer_Dealers(lstComputers.SelectedIndex, 3).Item_Name
            Download_Computer_Details(strSelected_Item)
        ElseIf strShop_Mode = "hardware" Then
            strSelected_Item = Hardware_Dealers(lstHardware.SelectedIndex, 3).Item_Name
            Download_Hardware_Details(strSelected_Item)
        End If
    End Sub

    ''' <summary>
    ''' Hovering over a district shows only that district's list; at night Align_Default disables
    ''' the computer and mission districts, so only the underground responds.
    ''' </summary>
    Private Sub picTech_Express_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTech_Express.MouseEnter
        lstComputers.Visible = True
        lstMissions.Visible = False
        lstHardware.Visible = False
    End Sub

    Private Sub picDowntown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDowntown.MouseEnter
        lstComputers.Visible = False
        lstMissions.Visible = True
        lstHardware.Visible = False
    End Sub

    Private Sub picUnderground_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picUnderground.MouseEnter
        lstComputers.Visible = False
        lstMissions.Visible = False
        lstHardware.Visible = True
    End Sub

    ''' <summary>
    ''' Draws the company's share of its sector as a ring. First comes a black disc 2 pixels wider
    ''' on each side than the chart square, then a DodgerBlue wedge over it, then a navy disc and a
    ''' blue wedge inside, so the share shows both as the wedge and as a light edge. GDI+ angles run
    ''' clockwise from the x-axis, so a start angle of 270 puts the wedge at twelve o'clock.
    ''' </summary>
    Private Sub Chart_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Chart.Paint
        Dim objBrush_Corona, objBrush_World, objBrush_Atmosphere As SolidBrush
        Dim objBrush_Star_Core As New SolidBrush(Color.Black)
        Dim decSweep As Double
        objBrush_Corona = New SolidBrush(Color.DodgerBlue)
        objBrush_World = New SolidBrush(Color.Navy)
        objBrush_Atmosphere = New SolidBrush(Color.Blue)
        Try
            ' Example: assets of 50 in a sector totalling 200 give 0.25, labelled 25.0%, and a 90
            ' degree sweep. If the division throws, the sweep falls back to zero and only the two
            ' discs are drawn.
            decSweep = decCompany_Capital / intTotal_Sector_Capital
            lblChart.Text = FormatPercent(decSweep, 1) & " Hold on" & ControlChars.CrLf & " Market Sector"
            decSweep *= 360
        Catch
            decSweep = 0
        End Try
        Dim recSmall As Rectangle = Nothing
        Dim recLarge As Rectangle = Nothing
        ' Fits the largest square into the control and centres it. Example: a 120 by 80 chart
        ' gives an 80 by 80 square at X 20, Y 0, and an outer rectangle at X 18, Y -2, 84 by 84.
        recLarge.Width = Chart.Width
        recLarge.Height = Chart.Height
        If recLarge.Width < recLarge.Height Then
            recLarge.Height = recLarge.Width
        Else
            recLarge.Width = recLarge.Height
        End If
        recLarge.X = (Chart.Width - recLarge.Width) / 2
        recLarge.Y = (Chart.Height - recLarge.Height) / 2

        recSmall.X = recLarge.X - 2
        recSmall.Y = recLarge.Y - 2
        recSmall.Width = recLarge.Width + 4
        recSmall.Height = recLarge.Height + 4

        e.Graphics.FillEllipse(objBrush_Star_Core, recSmall)
        e.Graphics.FillPie(objBrush_Corona, recSmall, 270, decSweep)
        e.Graphics.FillEllipse(objBrush_World, recLarge)
        e.Graphics.FillPie(objBrush_Atmosphere, recLarge, 270, decSweep)
        objBrush_World.Dispose()
        objBrush_Atmosphere.Dispose()
        objBrush_Star_Core.Dispose()
        objBrush_Corona.Dispose()
    End Sub

    ''' <summary>
    ''' Hides all lists and panels, leaving only the three district pictures. By day the images at
    ''' index 0 are used and all three districts are enabled; otherwise the images at index 1 are
    ''' used and only the underground stays enabled.
    ''' </summary>
    Private Sub Align_Default()
        Me.BackgroundImage = GFX.Null
        lstComputers.Visible = False
        lstMissions.Visible = False
        lstHardware.Visible = False
        Panel_Options.Visible = False
        Panel_View_Items.Visible = False
        pnlMission.Visible = False
        If TimeofDay() = "day" Then
            picTech_Express.BackgroundImage = GFX.btnTech_Express(0)
            picDowntown.BackgroundImage = GFX.btnDowntown(0)
            picUnderground.BackgroundImage = GFX.btnUnderground(0)
            picTech_Express.Enabled = True
            picDowntown.Enabled = True
            picUnderground.Enabled = True
        Else
            picTech_Express.BackgroundImage = GFX.btnTech_Express(1)
            picDowntown.BackgroundImage = GFX.btnDowntown(1)
            picUnderground.BackgroundImage = GFX.btnUnderground(1)
            picTech_Express.Enabled = False
            picDowntown.Enabled = False
            picUnderground.Enabled = True
        End If
    End Sub

    Private Sub Align_Options_Panel()
        ' Left column under the shop label, wide enough for the dealer portrait plus a 16 pixel
        ' margin and tall enough to reach the bottom of the duffle bag button.
        Panel_Options.Top = lblShop_Mode.Top + lblShop_Mode.Height
        Panel_Options.Left = 0
        Panel_Options.Width = picPerson.Width + 16
        Panel_Options.Height = btnDuffle_Bag.Top + btnDuffle_Bag.Height
        Panel_Options.Visible = True
    End Sub

    ''' <summary>
    ''' Full-width panel from below the shop label to the bottom of the form. It shows the purchase
    ''' button instead of the accept button and clears the previous item's price and text.
    ''' </summary>
    Private Sub Align_Items_Panel()
        Panel_View_Items.Top = lblShop_Mode.Top + lblShop_Mode.Height
        Panel_View_Items.Width = Me.Width
        Panel_View_Items.Left = 0
        Panel_View_Items.Height = Me.Height - Panel_View_Items.Top
        Panel_View_Items.Visible = True
        btnPurchase.Visible = True
        btnAccept_Mission.Visible = False
        lblItem_Price.Text = ""
        txtItem_Description.Clear()
    End Sub

    ''' <summary>
    ''' Placed directly to the right of Panel_Options and as tall as it, so Align_Options_Panel must
    ''' run first.
    ''' </summary>
    Private Sub Align_Mission_Panel()
        pnlMission.Top = lblShop_Mode.Top + lblShop_Mode.Height
        pnlMission.Left = Panel_Options.Left + Panel_Options.Width
        pnlMission.Height = Panel_Options.Height
        pnlMission.Visible = True
        btnPurchase.Visible = False
        btnAccept_Mission.Visible = True
        pnlCorporate_Info.Visible = False
    End Sub

    ''' <summary>
    ''' Deletes the first owned record carrying one of the three hub names and returns True, or
    ''' returns False when none is owned; at most one record is removed per call. idxUser_Hardware
    ''' is restored on both exits because the walk moves it.
    ''' </summary>
    Private Function Remove_Old_Phreakbox_Hub() As Boolean
        Dim intOriginal_Hardware_Index As Integer = idxUser_Hardware 'Save original index
        If Nav.db_User_Hardware("first", True) Then
            Do
                If User_Hardware(idxUser_Hardware).strName = "Phreakbox 3 Port Hub" Or _
                            User_Hardware(idxUser_Hardware).strName = "Phreakbox 6 Port Hub" Or _
                            User_Hardware(idxUser_Hardware).strName = "Phreakbox 9 Port Hub" Then
                    Delete.db_User_Hardware(idxUser_Hardware)
                    idxUser_Hardware = intOriginal_Hardware_Index 'restore original idx
                    Return True
                End If
            Loop While Nav.db_User_Hardware("next", True)
        End If
        idxUser_Hardware = intOriginal_Hardware_Index 'restore original idx
        Return False
    End Function

    ''' <summary>
    ''' Does the same single deletion as the hub helper, for one box family. The type is lowercased
    ''' so "Black" and "black" both match; any other type matches nothing, and the walk ends
    ''' returning False.
    ''' </summary>
    Private Function Remove_Old_Phreakbox(ByVal Type As String) As Boolean
        Dim intOriginal_Hardware_Index As Integer = idxUser_Hardware 'Save original index
        Type = Type.ToLower
        If Nav.db_User_Hardware("first", True) Then
            Do
                If Type = "black" Then
                    If User_Hardware(idxUser_Hardware).strName = "Black Box I" Or _
                                User_Hardware(idxUser_Hardware).strName = "Black Box II" Or _
                                User_Hardware(idxUser_Hardware).strName = "Black Box III" Then
                        Delete.db_User_Hardware(idxUser_Hardware)
                        idxUser_Hardware = intOriginal_Hardware_Index 'restore original idx
                        Return True
                    End If
                ElseIf Type = "chrome" Then
                    If User_Hardware(idxUser_Hardware).strName = "Chrome Box I" Or _
                                User_Hardware(idxUser_Hardware).strName = "Chrome Box II" Or _
                                User_Hardware(idxUser_Hardware).strName = "Chrome Box III" Then
                        Delete.db_User_Hardware(idxUser_Hardware)
                        idxUser_Hardware = intOriginal_Hardware_Index 'restore original idx
                        Return True
                    End If
                End If
            Loop While Nav.db_User_Hardware("next", True)
        End If
        idxUser_Hardware = intOriginal_Hardware_Index 'restore original idx
        Return False
    End Function

    ''' <summary>
    ''' Leaves the name label and portrait unchanged when no person matches.
    ''' </summary>
    Private Sub Download_Person_Details(ByVal strPerson_Name As String)
        If Search.db_Data_People(strPerson_Name, False) Then
            lblDealers_Name.Text = Data_People(idxData_People).strName
            picPerson.Image = GFX.Photo_People(Data_People(idxData_People).intPicture_File)
        End If
    End Sub

    ''' <summary>
    ''' Clears the price and description, then fills them only when the model is found, so an
    ''' unknown model leaves both blank. The first six characters of the catalog name pick one of
    ''' five fixed blurbs, and other names get only the statistics block. Boolean connectivity
    ''' fields print as True or False.
    ''' </summary>
    Private Sub Download_Computer_Details(ByVal strModel As String)
        lblItem_Price.Text = ""
        txtItem_Description.Text = ""
        If Search.db_Data_Computers(strModel, False, True) = True Then
            lblItem_Price.Text = strModel & "   " & FormatCurrency(Data_Computers(idxData_Computers).intPrice, 0)
            txtItem_Description.Clear()
            If Mid(Data_Computers(idxData_Computers).strName, 1, 6) = "Wizard" Then
                txtItem_Description.Text = "The Wizard XF series is a respectable laptop originally intended for light office use and mobility; however, its relatively cheap price attracts support from ignorant dialup ISP e-mail consumers."
            End If
            If Mid(Data_Computers(idxData_Computers).strName, 1, 6) = "Warloc" Then
                txtItem_Description.Text = "The Warlock LR series presents sinister style and at the same time delivers a bigger boost for users with larger priorities than e-mail.  Most models come standard with fast broadband capabilities."
            End If
            If Mid(Data_Computers(idxData_Computers).strName, 1, 6) = "Vanqui" Then
                txtItem_Description.Text = "The Vanquish VX series leads the way in cutting edge processing power.  Facilitated with blazing fast P4 CPUs and wireless network connectivity, these are the perfect machines for multitaskers.  Now users can check e-mail and decrypt 128-bit files."
            End If
            If Mid(Data_Computers(idxData_Computers).strName, 1, 6) = "Celest" Then
                txtItem_Description.Text = "The Celestial CX6 series was built to please the hackers’ needs in all of us.  With disturbing processing power, the intense Nitrous 3D graphic engine, and optical connectivity, these machines exhibit unrivaled top-of-the-line performance."
            End If
            If Mid(Data_Computers(idxData_Computers).strName, 1, 6) = "Hybrid" Then
                txtItem_Description.Text = "The Hybrid Fusion NS8 was a government research experiment in cooperation with leading hardware manufactures across the planet.  This notebook computer is nearly 10 years ahead of its time; however, internal sabotage revealed its existence and within hours plans were distributed globally via the internet.  This triumphant supercomputer is one of the first prototypes produced.  It incorporates P8 chipset technology with speeds clocked over 10GHz.  In addition to the HellBorn 3DFX video processor, 10GB of memory, 1TB of disk space, every means of connectivity, and light weight, don’t be surprised if one morning it’s serving breakfast."
            End If
            txtItem_Description.Text &= ControlChars.CrLf & ControlChars.CrLf & "Features & Statistics ------------>" & ControlChars.CrLf
            txtItem_Description.Text &= "NAME:" & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).strName & ControlChars.CrLf
            txtItem_Description.Text &= "CPU:" & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).strCPU & ControlChars.CrLf
            txtItem_Description.Text &= "VIDEO:" & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).strVideo_Card & ControlChars.CrLf
            txtItem_Description.Text &= "MEMORY:" & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).strMemory & ControlChars.CrLf
            txtItem_Description.Text &= "DISK SPACE:" & ControlChars.Tab & Data_Computers(idxData_Computers).strHard_Drive & ControlChars.CrLf
            txtItem_Description.Text &= "WEIGHT:" & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).intSize & "lb" & ControlChars.CrLf
            txtItem_Description.Text &= ControlChars.CrLf & ControlChars.CrLf & "Connectivity --------------------->" & ControlChars.CrLf
            txtItem_Description.Text &= "MODEM: " & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).blnModem & ControlChars.CrLf
            txtItem_Description.Text &= "LAN: " & ControlChars.Tab & ControlChars.Tab & Data_Computers(idxData_Computers).blnLAN & ControlChars.CrLf
            txtItem_Description.Text &= "WIRELESS: " & ControlChars.Tab & Data_Computers(idxData_Computers).blnWireless & ControlChars.CrLf
            txtItem_Description.Text &= "OPTICAL: " & ControlChars.Tab & Data_Computers(idxData_Computers).blnOptical & ControlChars.CrLf
            txtItem_Description.Text &= ControlChars.CrLf & ControlChars.CrLf
            txtItem_Description.Text &= "PRICE: " & ControlChars.Tab & ControlChars.Tab & FormatCurrency(Data_Computers(idxData_Computers).intPrice, 0) & ControlChars.CrLf
            txtItem_Description.Text &= "AVE RATING: " & ControlChars.Tab & Data_Computers(idxData_Computers).intRating & ControlChars.CrLf
            txtItem_Description.Text &= ControlChars.CrLf & ControlChars.CrLf
        End If
    End Sub

    ''' <summary>
    ''' Fills the detail panel for one hardware item in one of three forms: ISP boxes; items whose
    ''' name starts with the six letters "Phreak"; and everything else, which is described as a
    ''' weapon. An item that is not found leaves the price and text blank.
    ''' </summary>
    Private Sub Download_Hardware_Details(ByVal strItem As String)
        Dim blnCheck As Boolean
        lblItem_Price.Text = ""
        txtItem_Description.Text = ""
        If Search.db_Data_Hardware(strItem, False, True) = True Then
            lblItem_Price.Text = strItem & "   " & FormatCurrency(Data_Hardware(idxData_Hardware).intPrice, 0)
            txtItem_Description.Clear()
            If Data_Hardware(idxData_Hardware).blnISPBox = True Then
                txtItem_Description.Text &= ControlChars.CrLf & ControlChars.CrLf & "Description ------------>" & ControlChars.CrLf
                txtItem_Description.Text &= "The " & Data_Hardware(idxData_Hardware).strName & Data_Hardware(idxData_Hardware).strDescription & ".  "
                ' Intelligence 1 to 4 picks a matching line; any other value, including 0, gets
                ' the degree line.
                If Data_Hardware(idxData_Hardware).intRequired_Intelligence = 1 Then
                    txtItem_Description.Text &= "Your landlords dog could start this box so you should be fine.  "
                ElseIf Data_Hardware(idxData_Hardware).intRequired_Intelligence = 2 Then
                    txtItem_Description.Text &= "The best part is nearly anyone can operate this box.  "
                ElseIf Data_Hardware(idxData_Hardware).intRequired_Intelligence = 3 Then
                    txtItem_Description.Text &= "Better pack a backup plan if you can't hook this one up.  "
                ElseIf Data_Hardware(idxData_Hardware).intRequired_Intelligence = 4 Then
                    txtItem_Description.Text &= "However only seasoned computer hackers can operate it.  "
                Else
                    txtItem_Description.Text &= "You better hope you have a degree to run this box.  "
                End If
                txtItem_Description.Text &= "At " & FormatCurrency(Data_Hardware(idxData_Hardware).intPrice, 0) & " this box makes the perfect accessory."
            Else
                txtItem_Description.Text &= ControlChars.CrLf & ControlChars.CrLf & "Description ------------>" & ControlChars.CrLf
                If Mid(strItem, 1, 6) <> "Phreak" Then
                    ' The rate of fire is shown as 5 divided by intROF to one decimal place, so
                    ' intROF 2 reads as a 2.5 second rate.
                    txtItem_Description.Text &= "The " & Data_Hardware(idxData_Hardware).strName & " " & _
                        Data_Hardware(idxData_Hardware).strDescription & " stocked with " & Data_Hardware(idxData_Hardware).intAmmo & _
                        " rounds of ammo and a " & FormatNumber(5 / Data_Hardware(idxData_Hardware).intROF, 1) & _
                        " second rate of fire.  "
                    If Data_Hardware(idxData_Hardware).intConcealability = 0 Then
                        txtItem_Description.Text &= "This weapon is very easily concealed.  "
                    ElseIf Data_Hardware(idxData_Hardware).intConcealability = 1 Then
                        txtItem_Description.Text &= "This weapon is easily concealed.  "
                    ElseIf Data_Hardware(idxData_Hardware).intConcealability = 2 Then
                        txtItem_Description.Text &= "This weapon can be concealed moderately.  "
                    ElseIf Data_Hardware(idxData_Hardware).intConcealability = 3 Then
                        txtItem_Description.Text &= "This weapon is difficult to conceal.  "
                    ElseIf Data_Hardware(idxData_Hardware).intConcealability = 4 Then
                        txtItem_Description.Text &= "This weapon is very difficult to conceal.  "
                    End If
                    ' blnCheck records whether the strength demand is high (3 to 5). The dexterity
                    ' wording below joins with "and" when both demands point the same way and with
                    ' ";however," when they differ. Example: strength 4 with dexterity 1 reads
                    ' "brute strength to operate;however, it's very easy to aim and shoot."
                    If Data_Hardware(idxData_Hardware).intRequired_Strength = 0 Then
                        txtItem_Description.Text &= "It does not require much strength to operate"
                        blnCheck = False
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Strength = 1 Then
                        txtItem_Description.Text &= "It does not require much strength to operate"
                        blnCheck = False
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Strength = 2 Then
                        txtItem_Description.Text &= "It requires resonable strength to operate"
                        blnCheck = False
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Strength = 3 Then
                        txtItem_Description.Text &= "It requires a lot of strength to operate"
                        blnCheck = True
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Strength = 4 Then
                        txtItem_Description.Text &= "It requires brute strength to operate"
                        blnCheck = True
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Strength = 5 Then
                        txtItem_Description.Text &= "It requires super human strength to operate"
                        blnCheck = True
                    End If
                    ' Dexterity 0 to 2 counts as easy and 3 to 5 as hard, which is why the
                    ' blnCheck test flips between the two groups. Values outside 0 to 5 add no
                    ' clause, and the same holds for strength.
                    If Data_Hardware(idxData_Hardware).intRequired_Dexterity = 0 Then
                        If blnCheck = False Then
                            txtItem_Description.Text &= " and anyone can pull the trigger it's so easy to shoot.  "
                        Else
                            txtItem_Description.Text &= ";however, anyone can pull the trigger it's so easy to shoot.  "
                        End If
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Dexterity = 1 Then
                        If blnCheck = False Then
                            txtItem_Description.Text &= " and it's very easy to aim and shoot.  "
                        Else
                            txtItem_Description.Text &= ";however, it's very easy to aim and shoot.  "
                        End If
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Dexterity = 2 Then
                        If blnCheck = False Then
                            txtItem_Description.Text &= " and it's easy to aim and shoot.  "
                        Else
                            txtItem_Description.Text &= ";however, it's easy to aim and shoot.  "
                        End If
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Dexterity = 3 Then
                        If blnCheck = True Then
                            txtItem_Description.Text &= " and only a proffesional should fire it.  "
                        Else
                            txtItem_Description.Text &= ";however, only a proffesional should fire it.  "
                        End If
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Dexterity = 4 Then
                        If blnCheck = True Then
                            txtItem_Description.Text &= " and only a true marksman should fire it.  "
                        Else
                            txtItem_Description.Text &= ";however, only a true marksman should fire it.  "
                        End If
                    ElseIf Data_Hardware(idxData_Hardware).intRequired_Dexterity = 5 Then
                        If blnCheck = True Then
                            txtItem_Description.Text &= " and only a perfect marksman should fire it.  "
                        Else
                            txtItem_Description.Text &= ";however, only a perfect marksman should fire it.  "
                        End If
                    End If
                    ' intRequired_Space is printed as the weight in pounds; the dufflebag check in
                    ' Purchase_Verification2 adds the same field.
                    txtItem_Description.Text &= "Weighing in at only " & Data_Hardware(idxData_Hardware).intRequired_Space & _
                                                " pounds, and only " & FormatCurrency(Data_Hardware(idxData_Hardware).intPrice, 0) & _
                                                " this item makes the perfect leathal addition to any private collection."
                Else
                    ' Hub-style items skip the weapon statistics and show only their own
                    ' description.
                    txtItem_Description.Text &= Data_Hardware(idxData_Hardware).strDescription & "  "
                    txtItem_Description.Text &= "Weighing in at only " & Data_Hardware(idxData_Hardware).intRequired_Space & _
                                                " pounds, and only " & FormatCurrency(Data_Hardware(idxData_Hardware).intPrice, 0) & _
                                                " this item makes for the perfect phreakbox hub around."
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills lstComputers and Computer_Dealers with a number of dealers drawn by
    ''' RandomNumber.Generate with bounds 1 and 3. Candidates are drawn at random until one shares
    ''' the player's location and is not on a fixed exclusion list of names. When the User_Data flag
    ''' tested here is set, the code instead uses one dealer found by name, selling one item from
    ''' catalog row 34.
    ''' </summary>
    Private Sub Generate_Computer_Dealers(ByRef strUsedNames As String)
        Dim j As Short = 0
        Dim u As Short
        Dim blnCheck As Boolean
        Dim Random_Dealers As Short
        Dim i As Short
        If User_Data(idxUser_Data).blnArmstrong_Active = True Then
            Random_Dealers = 1
        Else
            Random_Dealers = RandomNumber.Generate(CDec(1), CDec(3), 0)
        End If
        ' j counts accepted dealers and is also the row written in Computer_Dealers, which keeps
        ' grid rows and list rows aligned; a rejected candidate leaves j unchanged, so the loop
        ' draws again.
        Do While j <> Random_Dealers
            blnCheck = False
            If User_Data(idxUser_Data).blnArmstrong_Active = True Then
                If Search.db_Data_People("Richard Armstrong", False) = True Then blnCheck = True
            Else
                Do Until blnCheck = True
                    idxData_People = RandomNumber.Generate(0, CDec(intData_People_Actual_Records), 0)
                    If Data_People(idxData_People).strLocation = User_Data(idxUser_Data).strLocation _
                    And Data_People(idxData_People).strName <> "Demetrius Mordecai" _
                    And Data_People(idxData_People).strName <> "Charles Nace" _
                    And Data_People(idxData_People).strName <> "Vince Volterra" _
                    And Data_People(idxData_People).strName <> "Richard Armstrong" _
                    And Data_People(idxData_People).strName <> "Darrell Baker" Then
                        blnCheck = True
                    End If
                Loop
            End If
            ' strUsedNames is shared with Generate_Hardware_Dealers by reference, so a person
            ' accepted here cannot also appear as a hardware dealer.
            If HAS_Embedded_Value.HAS_Embedded_Value(strUsedNames, Data_People(idxData_People).strName, False) = False Then
                strUsedNames &= " " & Data_People(idxData_People).strName
                lstComputers.Items.Add(Data_People(idxData_People).strName)
                If User_Data(idxUser_Data).blnArmstrong_Active = True Then
                    u = 1
                Else
                    ' Slots at index u and above keep the empty values set by
                    ' Generate_Dynamic_Street, and the double-click handlers show them disabled.
                    u = RandomNumber.Generate(1, 4, 0)
                End If
                For i = 0 To u - 1
                    Dim key As Short
                    If User_Data(idxUser_Data).blnArmstrong_Active = True Then
                        key = 34
                    Else
                        key = RandomNumber.Generate(0, CDec(intData_Computers_Actual_Records - 2), 0)
                    End If
                    Computer_Dealers(j, i).Item_Name = Data_Computers(key).strName
                    ' The picture index is the second character of the catalog's strPicture
                    ' string, converted to Short; a picture string whose second character is "3"
                    ' gives Item_Pic 3.
                    Computer_Dealers(j, i).Item_Pic = Mid(Data_Computers(key).strPicture, 2, 1)
                    Computer_Dealers(j, i).Item_Index = key
                Next
                j += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Uses the same draw-until-accepted loop as the computer dealers, with a dealer count drawn
    ''' with bounds 1 and 5 and one fewer excluded name. Each item's picture category comes from its
    ''' description rather than from a picture string.
    ''' </summary>
    Private Sub Generate_Hardware_Dealers(ByRef strUsedNames As String)
        Dim i, j, random_dealers As Short
        Dim blnCheck As Boolean
        random_dealers = RandomNumber.Generate(1, 5, 0)
        Do While random_dealers <> j
            blnCheck = False
            Do Until blnCheck = True
                idxData_People = RandomNumber.Generate(0, CDec(intData_People_Actual_Records), 0)
                If Data_People(idxData_People).strLocation = User_Data(idxUser_Data).strLocation _
                    And Data_People(idxData_People).strName <> "Demetrius Mordecai" _
                    And Data_People(idxData_People).strName <> "Charles Nace" _
                    And Data_People(idxData_People).strName <> "Vince Volterra" _
                    And Data_People(idxData_People).strName <> "Darrell Baker" Then
                    blnCheck = True
                End If
            Loop
            If HAS_Embedded_Value.HAS_Embedded_Value(strUsedNames, Data_People(idxData_People).strName, False) = False Then
                strUsedNames &= " " & Data_People(idxData_People).strName
                lstHardware.Items.Add(Data_People(idxData_People).strName)
                Dim x As Short = RandomNumber.Generate(1, 4, 0)
                For i = 0 To x - 1
                    Dim key As Short = RandomNumber.Generate(0, CDec(intData_Hardware_Actual_Records - 1), 0)
                    Hardware_Dealers(j, i).Item_Name = Data_Hardware(key).strName
                    Hardware_Dealers(j, i).Item_Index = key
                    ' The keywords are tested in this order and the first match wins; for example,
                    ' a description matched by both the "rifle" and "hub" tests gets 4. A
                    ' description that matches none gets 8.
                    If HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "autoloader", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 1
                    ElseIf HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "revolver", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 2
                    ElseIf HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "shotgun", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 3
                    ElseIf HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "rifle", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 4
                    ElseIf HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "submachine gun", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 5
                    ElseIf HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "light machine gun", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 6
                    ElseIf HAS_Embedded_Value.HAS_Embedded_Value(Data_Hardware(key).strDescription, "hub", False) Then
                        Hardware_Dealers(j, i).Item_Pic = 7
                    Else
                        Hardware_Dealers(j, i).Item_Pic = 8
                    End If
                Next
                j += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Rebuilds the whole street. It clears both grids and lists and resets the mode and selection,
    ''' then runs the computer generator before the hardware generator so both share one used-names
    ''' string. Last it lists the mission agents and returns to the district view. Owning the
    ''' notebook model named here first clears the User_Data flag that the computer generator tests,
    ''' so the street goes back to random dealers.
    ''' </summary>
    Sub Generate_Dynamic_Street()
        Dim strNames As String
        Dim i, j As Short
        If User_PC(idxUser_PC).strNotebook_Model = "Hybrid Fusion NS8" Then User_Data(idxUser_Data).blnArmstrong_Active = False
        ' The reset matters because the generators write only the slots they fill; without it a
        ' dealer would show pictures left over from an earlier street.
        For i = 0 To 3
            For j = 0 To 3
                Computer_Dealers(i, j).Item_Name = ""
                Computer_Dealers(i, j).Item_Pic = 0
                Computer_Dealers(i, j).Item_Index = 0
            Next
        Next
        For i = 0 To 4
            For j = 0 To 3
                Hardware_Dealers(i, j).Item_Name = ""
                Hardware_Dealers(i, j).Item_Pic = 0
                Hardware_Dealers(i, j).Item_Index = 0
            Next
        Next
        strShop_Mode = ""
        strSelected_Item = ""
        lstComputers.Items.Clear()
        lstMissions.Items.Clear()
        lstHardware.Items.Clear()
        ' strNames is passed by reference to both generators, so names accepted by the computer
        ' generator are seen by the hardware generator.
        Generate_Computer_Dealers(strNames)
        Generate_Hardware_Dealers(strNames)
        Download_Mission_Agents()
        Align_Default()
    End Sub

    ''' <summary>
    ''' Lists one agent for each company with missions on offer (neither game missions nor taken),
    ''' the agent of its first such mission. Row i of lstMissions, Mission_Agents and
    ''' Mission_Companies are the same agent and company.
    ''' </summary>
    Sub Download_Mission_Agents()
        lstMissions.Items.Clear()
        idxMission_Agents = 0
        If Nav.db_User_Missions("first", True) Then
            Do
                With User_Missions(idxUser_Missions)
                    ' IndexOf searches only the entries written in this pass (0 to
                    ' idxMission_Agents - 1), so entries left from earlier calls do not hide a
                    ' company. Example: open missions funded by A, B, A list the agents for A and
                    ' B only, using the agent of the first A mission.
                    If .blnGame_Mission = False And .blnTaken_Mission = False And Array.IndexOf(Mission_Companies, .strFunded_By, 0, idxMission_Agents) < 0 Then
                        Mission_Agents(idxMission_Agents) = .strAgent_Contact
                        Mission_Companies(idxMission_Agents) = .strFunded_By
                        lstMissions.Items.Add(.strAgent_Contact)
                        idxMission_Agents += 1
                    End If
                End With
            Loop While Nav.db_User_Missions("next", True)
        End If
    End Sub

    ''' <summary>
    ''' Lists every open mission of the company behind the selected agent row, in table order, then
    ''' selects the first entry. Moving the selection off -1 raises SelectedIndexChanged, which
    ''' loads that mission's briefing.
    ''' </summary>
    Private Sub Download_Agents_Missions()
        lstAgent_Missions.Items.Clear()
        If Nav.db_User_Missions("first", True) Then
            Do
                If User_Missions(idxUser_Missions).blnGame_Mission = False And _
                    User_Missions(idxUser_Missions).blnTaken_Mission = False And _
                    User_Missions(idxUser_Missions).strFunded_By = Mission_Companies(lstMissions.SelectedIndex) Then
                    lstAgent_Missions.Items.Add(User_Missions(idxUser_Missions).strMission_Title)
                End If
            Loop While Nav.db_User_Missions("next", True)
        End If
        If lstAgent_Missions.Items.Count > 0 Then lstAgent_Missions.SelectedIndex = 0
    End Sub

    Private Sub Download_Mission_Briefing()
        ' Finds the mission by its title as shown in the list; everything below, and the funder,
        ' target and accept buttons afterwards, read the mission record at idxUser_Missions.
        If Search.db_User_Missions(lstAgent_Missions.SelectedItem, False, True, True) Then
            If Search.db_User_Companies(User_Missions(idxUser_Missions).strFunded_By, False, True, True) Then
                btnFunder.Text = "Funder " & User_Missions(idxUser_Missions).strFunded_By
                btnTarget.Text = "Target " & User_Missions(idxUser_Missions).strTarget_Company
                lblCompany_Trust.Text = User_Missions(idxUser_Missions).strFunded_By & " Trust Required " & User_Missions(idxUser_Missions).intMin_Funder_Trust
                lblLoyalty.BackColor = Affiliation_Color(User_Companies(idxUser_Companies).intUser_Relationship)
                lblLoyalty.Text = "Your Loyalty " & User_Companies(idxUser_Companies).intUser_Relationship
                lblMission_Pays.Text = FormatCurrency(User_Missions(idxUser_Missions).intMission_Payment, 0)
                lblDifficulty.Text = User_Missions(idxUser_Missions).intMission_Level
                ' Maps the mission level onto the affiliation colour scale in reverse: level 0
                ' gives 99, level 19 gives 1 and level 10 gives about 47.4, so harder missions
                ' take the colour of a weaker relationship.
                lblDifficulty.BackColor = Affiliation_Color((1 - (User_Missions(idxUser_Missions).intMission_Level / 19)) * 98 + 1)
                lblMission_Deadline.Text = "You Have " & User_Missions(idxUser_Missions).intMission_Deadline & " Day(s) : " & _
                                            FutureTime(1, 0, User_Missions(idxUser_Missions).intMission_Deadline, False, False)
                ' When the target server is not found, lblTarget_Server keeps its text from the
                ' previous briefing.
                If Search.db_User_Servers(User_Missions(idxUser_Missions).strTarget_Server_WANIP, False) Then
                    lblTarget_Server.Text = User_Servers(idxUser_Servers).strName
                End If
                lblDescription.Text = Multiline_Converter.Converter(User_Missions(idxUser_Missions).strBriefing, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows one company's details and computes its sector total for the chart. The searches and
    ''' the company walk move idxUser_Companies and idxUser_Servers, so both are saved here and
    ''' restored at the end. The affiliation labels read the mission at idxUser_Missions, so a
    ''' briefing must be loaded first.
    ''' </summary>
    Private Sub Download_Company_Bio(ByVal strCompany As String)
        Dim intOriginal_User_Companies_Index As Short = idxUser_Companies
        Dim intOriginal_User_Servers_Index As Short = idxUser_Servers
        ' Reset before the search, so a failed search leaves the total at zero instead of adding
        ' onto the last company's sector.
        intTotal_Sector_Capital = 0
        If Search.db_User_Companies(strCompany, False, True, True) Then
            With User_Companies(idxUser_Companies)
                lblCompany_Name.Text = .strName
                lblRep_Agent.Text = .strAgent1 & " / " & .strAgent2 & " / " & .strAgent3
                lblMarket_Sector.Text = .strSector
                lblMarket_Capital.Text = FormatCurrency(.intAssets, 0) & " Million"
                decCompany_Capital = .intAssets
                ' Each of the four server slots is looked up separately, and a server that is not
                ' found shows a blank label.
                If Search.db_User_Servers(.strServer1, False) Then
                    lblServer1.Text = User_Servers(idxUser_Servers).strName
                Else
                    lblServer1.Text = ""
                End If
                If Search.db_User_Servers(.strServer2, False) Then
                    lblServer2.Text = User_Servers(idxUser_Servers).strName
                Else
                    lblServer2.Text = ""
                End If
                If Search.db_User_Servers(.strServer3, False) Then
                    lblServer3.Text = User_Servers(idxUser_Servers).strName
                Else
                    lblServer3.Text = ""
                End If
                If Search.db_User_Servers(.strServer4, False) Then
                    lblServer4.Text = User_Servers(idxUser_Servers).strName
                Else
                    lblServer4.Text = ""
                End If
                lblFunder_Affiliation.Text = User_Missions(idxUser_Missions).strFunded_By & " Affiliation With " & User_Missions(idxUser_Missions).strTarget_Company
                lblTarget_Affiliation.Text = User_Missions(idxUser_Missions).strTarget_Company & " Affiliation With " & User_Missions(idxUser_Missions).strFunded_By
                lblFunder_Affiliation.BackColor = Affiliation_Color(Retrieve_Affiliation(User_Missions(idxUser_Missions).strFunded_By, User_Missions(idxUser_Missions).strTarget_Company))
                lblTarget_Affiliation.BackColor = Affiliation_Color(Retrieve_Affiliation(User_Missions(idxUser_Missions).strTarget_Company, User_Missions(idxUser_Missions).strFunded_By))
                'Retrieve the total market capital capital
                If Nav.db_User_Companies("first", True) Then
                    Do
                        If User_Companies(idxUser_Companies).strSector = lblMarket_Sector.Text Then
                            intTotal_Sector_Capital += User_Companies(idxUser_Companies).intAssets
                        End If
                    Loop While Nav.db_User_Companies("next", True)
                End If
                'Refresh Chart
                Chart.Refresh()
            End With
        End If
        idxUser_Companies = intOriginal_User_Companies_Index
        idxUser_Servers = intOriginal_User_Servers_Index
    End Sub

    ''' <summary>
    ''' Starts at True, and each failed check sets False and rewrites lblHint, so when several
    ''' checks fail the last message written is shown: with low strength and low cash the player
    ''' sees the cash message. Of strength, intelligence and dexterity, only the first failing
    ''' attribute is reported.
    ''' </summary>
    Private Function Purchase_Verification1() As Boolean
        Purchase_Verification1 = True
        'Verify if client has necessary attributes to purchase hardware items
        If strShop_Mode = "hardware" Then
            If User_Data(idxUser_Data).intStrength < Data_Hardware(idxData_Hardware).intRequired_Strength Then
                Purchase_Verification1 = False
                lblHint.Text = "You Have Insufficient Strength Attributes to Purchase this Item."
            ElseIf User_Data(idxUser_Data).intIntel < Data_Hardware(idxData_Hardware).intRequired_Intelligence Then
                Purchase_Verification1 = False
                lblHint.Text = "You Have Insufficient Intelligence Attributes to Purchase this Item."
            ElseIf User_Data(idxUser_Data).intDex < Data_Hardware(idxData_Hardware).intRequired_Dexterity Then
                Purchase_Verification1 = False
                lblHint.Text = "You Have Insufficient Dexterity Attributes to Purchase this Item."
            End If
        End If
        If strShop_Mode = "hardware" Then
            'Verify if players cash is sufficient to purchase hardware item
            If User_Data(idxUser_Data).intCash < Data_Hardware(idxData_Hardware).intPrice Then
                Purchase_Verification1 = False
                lblHint.Text = "Insufficient Cash on Hand to Purchase."
            End If
        ElseIf strShop_Mode = "computers" Then
            'Verify if players cash is sufficient to purchase computer item
            If User_Data(idxUser_Data).intCash < Data_Computers(idxData_Computers).intPrice Then
                Purchase_Verification1 = False
                lblHint.Text = "Insufficient Cash on Hand to Purchase."
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True only for a hardware purchase that passed every check, which tells the caller to
    ''' add and charge it. Every Exit Function returns the default False: the item is already owned,
    ''' the bag has no room, a downgrade is declined, or a notebook purchase is complete. The
    ''' ownership and room checks run before any deletion, so a refusal there changes nothing.
    ''' </summary>
    Private Function Purchase_Verification2() As Boolean
        'Verify if player already owns selected hardware if so then abort transaction
        Dim HW_Index As Integer = idxUser_Hardware 'Save original Index position
        Dim BlackBoxLevel As Integer
        Dim ChromeBoxLevel As Integer
        Dim intOld_Notebook_Space As Integer
        ' One walk records the owned Black Box and Chrome Box levels (0 when none is owned) and
        ' the space of the notebook named in User_PC. It leaves early on an exact name match with
        ' the selection.
        If strShop_Mode = "hardware" Or strShop_Mode = "computers" Then
            If Nav.db_User_Hardware("first", True) Then
                Do
                    If User_Hardware(idxUser_Hardware).strName = "Black Box I" Then
                        BlackBoxLevel = 1
                    ElseIf User_Hardware(idxUser_Hardware).strName = "Black Box II" Then
                        BlackBoxLevel = 2
                    ElseIf User_Hardware(idxUser_Hardware).strName = "Black Box III" Then
                        BlackBoxLevel = 3
                    End If
                    If User_Hardware(idxUser_Hardware).strName = "Chrome Box I" Then
                        ChromeBoxLevel = 1
                    ElseIf User_Hardware(idxUser_Hardware).strName = "Chrome Box II" Then
                        ChromeBoxLevel = 2
                    ElseIf User_Hardware(idxUser_Hardware).strName = "Chrome Box III" Then
                        ChromeBoxLevel = 3
                    End If
                    If User_Hardware(idxUser_Hardware).strName = User_PC(idxUser_PC).strNotebook_Model Then intOld_Notebook_Space = User_Hardware(idxUser_Hardware).intRequired_Space
                    If User_Hardware(idxUser_Hardware).strName = strSelected_Item Then
                        lblHint.Text = "You already own a " & strSelected_Item
                        idxUser_Hardware = HW_Index
                        Exit Function
                    End If
                Loop While Nav.db_User_Hardware("next", True)
            End If
        End If
        'Verify if players dufflebag has sufficient room
        If strShop_Mode = "computers" Then
            ' The old notebook leaves the bag when the new one comes in.
            If User_Data(idxUser_Data).intDuffleBagSpace < CShort(Kernel.Retrieve_Dufflebag_Room - intOld_Notebook_Space + Data_Computers(idxData_Computers).intSize) Then
                lblHint.Text = "You have insufficient room in your dufflebag for a " & strSelected_Item & "."
                Exit Function
            End If
        ElseIf Data_Hardware(idxData_Hardware).blnISPBox = False Then
            ' ISP boxes skip the space check. For other hardware, the item's space is added to the
            ' value Kernel.Retrieve_Dufflebag_Room returns and compared with intDuffleBagSpace.
            ' Example: a returned 15 plus an item of 6 needs a bag of at least 21.
            If User_Data(idxUser_Data).intDuffleBagSpace < CShort(Kernel.Retrieve_Dufflebag_Room + Data_Hardware(idxData_Hardware).intRequired_Space) Then
                lblHint.Text = "You have insufficient room in your dufflebag for a " & strSelected_Item & "."
                Exit Function
            End If
        End If
        'Manage PhreakBox Hubs
        If strSelected_Item = "Phreakbox 3 Port Hub" Then
            ' Moving to more ports replaces the old hub without asking, and moving to fewer ports
            ' asks first. Equal ports cannot reach this point, since owning that hub already ended
            ' the check above. The new port count is stored before the old hub record is removed.
            If User_Data(idxUser_Data).intPhreakboxPorts > 3 Then
                If Form_Operator.Message_Prompt("You already own a better Phreakbox Hub." & ControlChars.CrLf & _
                                "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                User_Data(idxUser_Data).intPhreakboxPorts = 3
                Remove_Old_Phreakbox_Hub()
            ElseIf User_Data(idxUser_Data).intPhreakboxPorts < 3 Then
                User_Data(idxUser_Data).intPhreakboxPorts = 3
                Remove_Old_Phreakbox_Hub()
            End If
        ElseIf strSelected_Item = "Phreakbox 6 Port Hub" Then
            If User_Data(idxUser_Data).intPhreakboxPorts > 6 Then
                If Form_Operator.Message_Prompt("You already own a better Phreakbox Hub." & ControlChars.CrLf & _
                                "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                User_Data(idxUser_Data).intPhreakboxPorts = 6
                Remove_Old_Phreakbox_Hub()
            ElseIf User_Data(idxUser_Data).intPhreakboxPorts < 6 Then
                User_Data(idxUser_Data).intPhreakboxPorts = 6
                Remove_Old_Phreakbox_Hub()
            End If
        ElseIf strSelected_Item = "Phreakbox 9 Port Hub" Then
            If User_Data(idxUser_Data).intPhreakboxPorts > 9 Then
                If Form_Operator.Message_Prompt("You already own a better Phreakbox Hub." & ControlChars.CrLf & _
                                "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                User_Data(idxUser_Data).intPhreakboxPorts = 9
                Remove_Old_Phreakbox_Hub()
            ElseIf User_Data(idxUser_Data).intPhreakboxPorts < 9 Then
                User_Data(idxUser_Data).intPhreakboxPorts = 9
                Remove_Old_Phreakbox_Hub()
            End If
        End If
        'Delete old black box depending on what is selected for purchase
        If strSelected_Item = "Black Box I" Then
            If BlackBoxLevel > 1 Then
                If Form_Operator.Message_Prompt("You already own a better Black Box." & ControlChars.CrLf & _
                                    "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                Remove_Old_Phreakbox("black")
            ElseIf BlackBoxLevel <> 0 Then
                Remove_Old_Phreakbox("black")
            End If
        ElseIf strSelected_Item = "Black Box II" Then
            If BlackBoxLevel > 2 Then
                If Form_Operator.Message_Prompt("You already own a better Black Box." & ControlChars.CrLf & _
                                    "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                Remove_Old_Phreakbox("black")
            ElseIf BlackBoxLevel <> 0 Then
                Remove_Old_Phreakbox("black")
            End If
        ElseIf strSelected_Item = "Black Box III" Then
            ' BlackBoxLevel never exceeds 3, so buying the third level never prompts.
            If BlackBoxLevel > 3 Then
                If Form_Operator.Message_Prompt("You already own a better Black Box." & ControlChars.CrLf & _
                                    "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                Remove_Old_Phreakbox("black")
            ElseIf BlackBoxLevel <> 0 Then
                Remove_Old_Phreakbox("black")
            End If
        ElseIf strSelected_Item = "Chrome Box I" Then
            If ChromeBoxLevel > 1 Then
                If Form_Operator.Message_Prompt("You already own a better Chrome Box." & ControlChars.CrLf & _
                                    "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                Remove_Old_Phreakbox("chrome")
            ElseIf ChromeBoxLevel <> 0 Then
                Remove_Old_Phreakbox("chrome")
            End If
        ElseIf strSelected_Item = "Chrome Box II" Then
            If ChromeBoxLevel > 2 Then
                If Form_Operator.Message_Prompt("You already own a better Chrome Box." & ControlChars.CrLf & _
                                    "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                Remove_Old_Phreakbox("chrome")
            ElseIf ChromeBoxLevel <> 0 Then
                Remove_Old_Phreakbox("chrome")
            End If
        ElseIf strSelected_Item = "Chrome Box III" Then
            If ChromeBoxLevel > 3 Then
                If Form_Operator.Message_Prompt("You already own a better Chrome Box." & ControlChars.CrLf & _
                                    "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then Exit Function
                Remove_Old_Phreakbox("chrome")
            ElseIf ChromeBoxLevel <> 0 Then
                Remove_Old_Phreakbox("chrome")
            End If
        End If
        'Purchase new notebook
        If strShop_Mode = "computers" Then
            ' When the current benchmark is higher, the player is asked first; otherwise the swap
            ' is direct. Either path removes the old notebook, records the new model, rating and
            ' bandwidth, adds the notebook to owned hardware, charges cash and leaves returning
            ' False.
            If User_PC(idxUser_PC).intBenchmark > Data_Computers(idxData_Computers).intRating Then
                If Form_Operator.Message_Prompt("You already own a better Notebook computer, the " & User_PC(idxUser_PC).strNotebook_Model & "." & _
                                    ControlChars.CrLf & "Are you sure you want to downgrade?", True, 2, True, True) <> MsgBoxResult.Yes Then
                    Exit Function
                Else
                    Remove_Old_Notebook()
                    With User_PC(idxUser_PC)
                        .strNotebook_Model = Data_Computers(idxData_Computers).strName
                        .intBenchmark = Data_Computers(idxData_Computers).intRating
                        ' Bandwidth follows the best connection present: optical 1000, wireless
                        ' 500, LAN 250, modem 50. A model with none of these keeps the previous
                        ' bandwidth, and intUser_Bandwidth is copied so it matches User_PC.
                        If Data_Computers(idxData_Computers).blnOptical = True Then
                            .intBandwidth = 1000
                        ElseIf Data_Computers(idxData_Computers).blnWireless = True Then
                            .intBandwidth = 500
                        ElseIf Data_Computers(idxData_Computers).blnLAN = True Then
                            .intBandwidth = 250
                        ElseIf Data_Computers(idxData_Computers).blnModem = True Then
                            .intBandwidth = 50
                        End If
                        intUser_Bandwidth = .intBandwidth
                    End With
                    Add.db_User_Hardware(Data_Computers(idxData_Computers).strName, False, 0, 0, 0, Data_Computers(idxData_Computers).intSize)
                    lblHint.Text = Data_Computers(idxData_Computers).strName & " purcahsed for " & FormatCurrency(Data_Computers(idxData_Computers).intPrice, 0)
                    User_Data(idxUser_Data).intCash -= Data_Computers(idxData_Computers).intPrice
                    Exit Function
                End If
            ElseIf User_PC(idxUser_PC).intBenchmark <= Data_Computers(idxData_Computers).intRating Then
                Remove_Old_Notebook()
                With User_PC(idxUser_PC)
                    .strNotebook_Model = Data_Computers(idxData_Computers).strName
                    .intBenchmark = Data_Computers(idxData_Computers).intRating
                    If Data_Computers(idxData_Computers).blnOptical = True Then
                        .intBandwidth = 1000
                    ElseIf Data_Computers(idxData_Computers).blnWireless = True Then
                        .intBandwidth = 500
                    ElseIf Data_Computers(idxData_Computers).blnLAN = True Then
                        .intBandwidth = 250
                    ElseIf Data_Computers(idxData_Computers).blnModem = True Then
                        .intBandwidth = 50
                    End If
                    intUser_Bandwidth = .intBandwidth
                End With
                Add.db_User_Hardware(Data_Computers(idxData_Computers).strName, False, 0, 0, 0, Data_Computers(idxData_Computers).intSize)
                lblHint.Text = Data_Computers(idxData_Computers).strName & " purcahsed for " & FormatCurrency(Data_Computers(idxData_Computers).intPrice, 0)
                User_Data(idxUser_Data).intCash -= Data_Computers(idxData_Computers).intPrice
                Exit Function
            End If
        End If
        ' Reached only outside computers mode, after all checks and any replacements have run.
        Return True
    End Function

End Class
