' Skins the PCQ form to match the class chosen for the current virus, and marks the active sort
' column. Color_Theme reads two values from form state: the text of Virus_Class and the
' Query_Filter value. It maps the class to one of three theme keys by comparing it against
' Class_Items 1 to 3, and stores that key in CURRENT_THEME. It then applies the shared GD.Skins
' palette to panels, text boxes, slider tracks, lists and buttons, whatever the class is. Last, it
' runs at most one theme block, which swaps the backdrop, the class icon, the slider fronts and
' the sort label highlight. Both inputs are read on entry, so the routine has to run again after
' either one changes for the form to show the new state.
Imports System.Math
Imports System.ComponentModel
Imports RFE
Imports Core = Tools.CoreConstruct
Imports Check = Tools.CheckConstruct
Imports Io = System.IO
Imports Drawing = System.Drawing

Imports Resources = NorlaLor.My.Resources

Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

#Region "Color Related Subroutines"
    ''' <summary>
    ''' Repaints the themed controls in one pass, and every property set directly in this routine is
    ''' assigned outright rather than combined with its old value. Shared palette values come first
    ''' and theme values last. PCQ_Slider is the exception: its silver back color is set in the
    ''' shared part and no theme block overrides it. When the class text matches no theme, only the
    ''' shared part runs, so the previous backdrop, icon, slider fronts and sort highlight stay as
    ''' they were.
    ''' </summary>
    Private Sub Color_Theme()
        'Get the current sort
        Dim CurrentSort As String = Query_Filter
        'Get Current Theme
        Dim Theme As String = Virus_Class.Text
        ' Cases are tried top to bottom, so if two class items had the same name the lower index
        ' would win, and Class_Items(0) is never compared. If the text matches none of the three
        ' names, Theme keeps the raw class text, and that raw text is still written to
        ' CURRENT_THEME. In that case none of the color blocks below runs, unless the raw text is
        ' itself red, green or blue.
        Select Case Theme
            ' Index 1 maps to red, and the red block later loads Backdrop_PCQ(1). The same pairing
            ' holds for green with 2 and blue with 3, so the backdrop index follows the class
            ' position in Class_Items.
            Case Class_Items(1).Name : Theme = "red"
            Case Class_Items(2).Name : Theme = "green"
            Case Class_Items(3).Name : Theme = "blue"
        End Select
        'Set Current Theme
        CURRENT_THEME = Theme
        'Main Panels
        GD.Skins.Apply(Sort_Panel)
        ' The calls from here down to the button skinning are unconditional, so they run for every
        ' class, including one that matched no theme. Anything that must differ per theme belongs
        ' in the blocks further down.
        GD.Skins.Apply(Itembin_Panel)
        GD.Skins.Apply(Properties_Panel)
        GD.Skins.Apply(Statistics_Panel)
        GD.Skins.Apply(Purpose_Panel)
        'Script Panel
        lblScript_Details.BackColor = GD.Skins.Forms.Backcolor
        ' The details label takes the form colors rather than the text-box colors, so it matches
        ' the panel surface instead of the input fields.
        lblScript_Details.ForeColor = GD.Skins.Forms.Forecolor
        'Text box 
        Virus_Name.BackColor = GD.Skins.Text.Back
        Virus_Description.BackColor = GD.Skins.Text.Back
        Virus_Purpose.BackColor = GD.Skins.Text.Back
        ' Class, Infects, BitRate and AI use the locked palette, while the other fields use the
        ' normal one. These four are the same properties that have their own themed front sliders
        ' below, Class_Slider through AI_Slider.
        Virus_Class.BackColor = GD.Skins.Text.Back_Locked
        Virus_Infects.BackColor = GD.Skins.Text.Back_Locked
        Virus_BitRate.BackColor = GD.Skins.Text.Back_Locked
        Virus_AI.BackColor = GD.Skins.Text.Back_Locked
        Virus_Size.BackColor = GD.Skins.Text.Back
        Virus_Status.BackColor = GD.Skins.Text.Back
        Stat_Used.BackColor = GD.Skins.Text.Back
        Stat_Order_Date.BackColor = GD.Skins.Text.Back
        Stat_Proccess_Date.BackColor = GD.Skins.Text.Back
        Cost_Upgrade.BackColor = GD.Skins.Text.Back
        Cost_Total.BackColor = GD.Skins.Text.Back
        ' Stat_AV1 to Stat_AV5, Stat_Malice and Stat_PCQ share their names with the seven slider
        ' tracks colored further down.
        Stat_AV1.BackColor = GD.Skins.Text.Back
        Stat_AV2.BackColor = GD.Skins.Text.Back
        Stat_AV3.BackColor = GD.Skins.Text.Back
        Stat_AV4.BackColor = GD.Skins.Text.Back
        Stat_AV5.BackColor = GD.Skins.Text.Back
        Stat_Malice.BackColor = GD.Skins.Text.Back
        Stat_PCQ.BackColor = GD.Skins.Text.Back
        Virus_Name.ForeColor = GD.Skins.Text.Fore
        Virus_Description.ForeColor = GD.Skins.Text.Fore
        Virus_Purpose.ForeColor = GD.Skins.Text.Fore
        ' The fore colors repeat the back color split field for field, so each locked field pairs
        ' Back_Locked with Fore_Locked. Moving a field between the two groups means changing both
        ' its back line and its fore line, or the field ends up with a mixed pair.
        Virus_Class.ForeColor = GD.Skins.Text.Fore_Locked
        Virus_Infects.ForeColor = GD.Skins.Text.Fore_Locked
        Virus_BitRate.ForeColor = GD.Skins.Text.Fore_Locked
        Virus_AI.ForeColor = GD.Skins.Text.Fore_Locked
        Virus_Size.ForeColor = GD.Skins.Text.Fore
        Virus_Status.ForeColor = GD.Skins.Text.Fore
        Stat_Used.ForeColor = GD.Skins.Text.Fore
        Stat_Order_Date.ForeColor = GD.Skins.Text.Fore
        Stat_Proccess_Date.ForeColor = GD.Skins.Text.Fore
        Cost_Upgrade.ForeColor = GD.Skins.Text.Fore
        Cost_Total.ForeColor = GD.Skins.Text.Fore
        Stat_AV1.ForeColor = GD.Skins.Text.Fore
        Stat_AV2.ForeColor = GD.Skins.Text.Fore
        Stat_AV3.ForeColor = GD.Skins.Text.Fore
        Stat_AV4.ForeColor = GD.Skins.Text.Fore
        Stat_AV5.ForeColor = GD.Skins.Text.Fore
        Stat_Malice.ForeColor = GD.Skins.Text.Fore
        Stat_PCQ.ForeColor = GD.Skins.Text.Fore
        'Slider Colors
        AV1_Slider_Back.BackColor = GD.Skins.Sliders.Back
        ' Seven slider tracks take the shared track color: the five AV tracks, Malice and PCQ. The
        ' tracks behind Class, Infects, BitRate and AI are not colored in this routine.
        AV2_Slider_Back.BackColor = GD.Skins.Sliders.Back
        AV3_Slider_Back.BackColor = GD.Skins.Sliders.Back
        AV4_Slider_Back.BackColor = GD.Skins.Sliders.Back
        AV5_Slider_Back.BackColor = GD.Skins.Sliders.Back
        Malice_Slider_Back.BackColor = GD.Skins.Sliders.Back
        ' PCQ_Slider_Back is skinned like the other tracks, but its front bar is fixed to silver
        ' just below and left out of every themed front list, so it looks the same under every
        ' class.
        PCQ_Slider_Back.BackColor = GD.Skins.Sliders.Back
        'Special back color
        PCQ_Slider.BackColor = Color.Silver
        'Lists
        GD.Skins.Apply(Cart_Item_List)
        ' Lists use the one-argument Apply, while the action controls from NewVirus to OrderCancel
        ' and the two script buttons pass the extra value 7. Keeping that value the same across
        ' them keeps those controls styled alike.
        GD.Skins.Apply(VirusList)
        GD.Skins.Apply(lstPurposes)
        GD.Skins.Apply(NewVirus, 7)
        GD.Skins.Apply(UpgradeVirus, 7)
        GD.Skins.Apply(DeleteVirus, 7)
        GD.Skins.Apply(ReCodeVirus, 7)
        GD.Skins.Apply(VirusOrder, 7)
        GD.Skins.Apply(OrderCancel, 7)
        'Buttons
        GD.Skins.Apply(btnAccept_Script, 7)
        GD.Skins.Apply(btnCancel_Script, 7)
        '[Specialized Coloring]
        'Blue
        If Theme = "blue" Then
            'Background
            Me.BackgroundImage = GD.GFX.Backdrop_PCQ(3)
            ' Blue pairs with Class_Items(3), backdrop 3 and the worm icon. The three theme blocks
            ' test Theme separately, but Theme holds a single value, so at most one of them runs.
            picVirusContainer.BackgroundImage = GD.GFX.Icon_Worm
            'Slider Front colors
            Class_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            ' This list of ten front bars must match the red and green lists below. A slider added
            ' to one block but not the others would keep the previous theme's color after a class
            ' switch.
            Infects_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            BitRate_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            AI_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            AV1_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            AV2_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            AV3_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            AV4_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            AV5_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            Malice_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Blue
            'Query Label
            If CurrentSort = "Name" Then
                ' Each sort label is set in both branches, to either the highlight or the form
                ' back color, so the previous highlight is cleared without being tracked. For
                ' example, with Query_Filter equal to AV3 under blue, lblAV3 gets
                ' Query_Highlight_Blue and the other 24 labels get Forms.Backcolor. With a filter
                ' that matches none of the 25 literals, all of them fall back to the form color.
                lblSort_Name.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Name.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Description" Then
                lblSort_Description.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Description.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Purpose" Then
                lblSort_Purpose.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Purpose.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Class" Then
                lblSort_Class.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Class.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Infects" Then
                lblSort_Infects.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Infects.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "BitRate" Then
                lblSort_BitRate.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_BitRate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AI" Then
                lblSort_AI.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_AI.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Size" Then
                lblSort_Size.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Size.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Malice" Then
                lblSort_Malice.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Malice.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Used" Then
                lblSort_Used.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Used.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "OrderDate" Then
                lblSort_OrderDate.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_OrderDate.BackColor = GD.Skins.Forms.Backcolor : End If
            ' These literals must match what Query_Filter holds character for character, including
            ' the spelling ProccessDate here. A filter spelled any other way leaves no label
            ' highlighted.
            If CurrentSort = "ProccessDate" Then
                lblSort_ProccessDate.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_ProccessDate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV1" Then
                lblAV1.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblAV1.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV2" Then
                lblAV2.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblAV2.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV3" Then
                lblAV3.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblAV3.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV4" Then
                lblAV4.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblAV4.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV5" Then
                lblAV5.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblAV5.BackColor = GD.Skins.Forms.Backcolor : End If
            ' The upgrade cost label is keyed on a lowercase upgrade, unlike the capitalized keys
            ' around it.
            If CurrentSort = "upgrade" Then
                lblSort_Cost_Upgrade.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Cost_Upgrade.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Total" Then
                lblSort_Cost_Total.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : lblSort_Cost_Total.BackColor = GD.Skins.Forms.Backcolor : End If
            ' The six Char controls are highlighted the same way as the labels, so Char1 to Char6
            ' are keys this routine recognizes too.
            If CurrentSort = "Char1" Then
                Char1.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : Char1.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char2" Then
                Char2.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : Char2.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char3" Then
                Char3.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : Char3.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char4" Then
                Char4.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : Char4.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char5" Then
                Char5.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : Char5.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char6" Then
                Char6.BackColor = GD.Skins.PCQ.Query_Highlight_Blue
            Else : Char6.BackColor = GD.Skins.Forms.Backcolor : End If
        End If
        'Red
        If Theme = "red" Then
            'Background
            Me.BackgroundImage = GD.GFX.Backdrop_PCQ(1)
            ' Red pairs with Class_Items(1), backdrop 1 and the virus icon.
            picVirusContainer.BackgroundImage = GD.GFX.Icon_Virus
            'Slider Front colors
            Class_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            ' These are the same ten sliders as in the blue block, set to the red front color.
            Infects_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            BitRate_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            AI_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            AV1_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            AV2_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            AV3_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            AV4_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            AV5_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            Malice_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Red
            'Query Label
            If CurrentSort = "Name" Then
                ' The sort keys and labels are the same 25 as in the blue block. Only the
                ' highlight color taken from GD.Skins.PCQ differs from block to block.
                lblSort_Name.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Name.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Description" Then
                lblSort_Description.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Description.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Purpose" Then
                lblSort_Purpose.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Purpose.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Class" Then
                lblSort_Class.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Class.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Infects" Then
                lblSort_Infects.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Infects.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "BitRate" Then
                lblSort_BitRate.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_BitRate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AI" Then
                lblSort_AI.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_AI.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Size" Then
                lblSort_Size.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Size.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Malice" Then
                lblSort_Malice.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Malice.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Used" Then
                lblSort_Used.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Used.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "OrderDate" Then
                lblSort_OrderDate.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_OrderDate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "ProccessDate" Then
                lblSort_ProccessDate.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_ProccessDate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV1" Then
                lblAV1.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblAV1.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV2" Then
                lblAV2.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblAV2.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV3" Then
                lblAV3.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblAV3.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV4" Then
                lblAV4.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblAV4.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV5" Then
                lblAV5.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblAV5.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "upgrade" Then
                lblSort_Cost_Upgrade.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Cost_Upgrade.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Total" Then
                lblSort_Cost_Total.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : lblSort_Cost_Total.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char1" Then
                Char1.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : Char1.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char2" Then
                Char2.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : Char2.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char3" Then
                Char3.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : Char3.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char4" Then
                Char4.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : Char4.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char5" Then
                Char5.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : Char5.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char6" Then
                Char6.BackColor = GD.Skins.PCQ.Query_Highlight_Green
            Else : Char6.BackColor = GD.Skins.Forms.Backcolor : End If
        End If
        'Green
        If Theme = "green" Then
            'Background
            Me.BackgroundImage = GD.GFX.Backdrop_PCQ(2)
            ' Green pairs with Class_Items(2), backdrop 2 and the trojan icon.
            picVirusContainer.BackgroundImage = GD.GFX.Icon_Trojan
            'Slider Front colors
            Class_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            ' These are the same ten sliders again, set to the green front color.
            Infects_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            BitRate_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            AI_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            AV1_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            AV2_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            AV3_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            AV4_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            AV5_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            Malice_Slider.BackColor = GD.Skins.PCQ.Slider_Front_Green
            'Query Label
            If CurrentSort = "Name" Then
                ' This is the same 25-key highlight pass. A new sort key needs an entry in all
                ' three blocks, or its label keeps whatever color it had when the theme that lacks
                ' it is applied.
                lblSort_Name.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Name.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Description" Then
                lblSort_Description.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Description.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Purpose" Then
                lblSort_Purpose.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Purpose.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Class" Then
                lblSort_Class.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Class.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Infects" Then
                lblSort_Infects.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Infects.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "BitRate" Then
                lblSort_BitRate.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_BitRate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AI" Then
                lblSort_AI.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_AI.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Size" Then
                lblSort_Size.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Size.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Malice" Then
                lblSort_Malice.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Malice.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Used" Then
                lblSort_Used.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Used.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "OrderDate" Then
                lblSort_OrderDate.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_OrderDate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "ProccessDate" Then
                lblSort_ProccessDate.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_ProccessDate.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV1" Then
                lblAV1.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblAV1.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV2" Then
                lblAV2.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblAV2.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV3" Then
                lblAV3.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblAV3.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV4" Then
                lblAV4.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblAV4.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "AV5" Then
                lblAV5.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblAV5.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "upgrade" Then
                lblSort_Cost_Upgrade.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Cost_Upgrade.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Total" Then
                lblSort_Cost_Total.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : lblSort_Cost_Total.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char1" Then
                Char1.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : Char1.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char2" Then
                Char2.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : Char2.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char3" Then
                Char3.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : Char3.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char4" Then
                Char4.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : Char4.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char5" Then
                Char5.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : Char5.BackColor = GD.Skins.Forms.Backcolor : End If
            If CurrentSort = "Char6" Then
                ' Char6 is the last key, so after this pass at most one of the 25 controls carries
                ' a highlight color.
                Char6.BackColor = GD.Skins.PCQ.Query_Highlight_Red
            Else : Char6.BackColor = GD.Skins.Forms.Backcolor : End If
        End If
    End Sub
#End Region

End Class
