' Rebuilds the design cart from the form's current selections and derives the totals and status
' labels shown beside it. Item_Accumulator clears the list and the shared Virus_Itembin
' accumulator. For each category it matches the chosen text against an item table, adds one padded
' text row, and adds that item's scaled price, size, malice, build time and work time to the
' accumulator. The summed malice then sets a detection probability for each antivirus entry, and
' the PCQ space gauge, dates and costs are filled in according to strPCQ_MODE. Every total starts
' again from zero, so the method can be rerun after any selection change without counting items
' twice.
Imports System.Windows.Forms

Partial Public Class PCQ
    Inherits Form

#Region "Item Accumulator"
    ''' <summary>
    ''' Every row is built the same way: the name is padded to 22 characters, the size in kb to 8
    ''' and the rounded price to 7, so the rows line up as columns in the list. The amount added to
    ''' Virus_Itembin is computed with the same expression as the displayed one, so the totals match
    ''' the rows shown.
    ''' </summary>
    Private Sub Item_Accumulator()
        '===================================================================================================================
        'CART ITEM LIST
        '===================================================================================================================
        Cart_Item_List.Items.Clear()

        '----------------Item_Bin
        Virus_Itembin.Name = ""
        Virus_Itembin.Price = 0
        Virus_Itembin.Size = 0
        Virus_Itembin.Malice = 0
        Virus_Itembin.Build_Time = 0
        Virus_Itembin.Work_Time = 0
        '---------------------------------------------------------------------------------------------------------------------------------------------

        'Mandatory Item Assessment
        Dim x%, y%
        Dim strItem As String

        'Base Price -------------------------------------------------------
        If (Virus_Purpose.Text <> "") Then
            strItem = Inflate.Inflate(Virus_Purpose.Text, 22, False, " "c)

            strItem += Inflate.Inflate("3kb", 8, False, " "c)
     
            ' FormatCurrency with 0 digits rounds the scaled cost only for display. The total
            ' below rounds the same product with CInt, so the row and the sum agree.
            strItem += Inflate.Inflate(FormatCurrency(intScript_Cost * 0.06147465D, 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(intScript_Cost * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + 3
            Virus_Itembin.Malice = Virus_Itembin.Malice + intScript_Malice
        End If

        '---------------------------------------------------------------------------------------------------------------------------------------------

        'Class Assessment
        y = 0

        ' y stays 0 when the text matches none of entries 1 to 3, so entry 0 of each table is the
        ' fallback row. That row is always listed and summed, even when nothing is selected.
        If (Virus_Class.Text = Class_Items(1).Name) Then
            y = 1
        ElseIf (Virus_Class.Text = Class_Items(2).Name) Then
            y = 2
        ElseIf (Virus_Class.Text = Class_Items(3).Name) Then
            y = 3
        End If

        strItem = Inflate.Inflate(Class_Items(y).Name, 22, False, " "c)
        ' Multiplying by 0.0009765625 is the same as dividing by 1024. For example, a Size of 3072
        ' gives exactly 3, shown as "3kb", and 1536 gives 1.5, which CInt rounds to the even value
        ' 2.
        strItem += Inflate.Inflate(CInt((Class_Items(y).Size * 0.0009765625D)) & "kb", 8, False, " "c)
        strItem += Inflate.Inflate(FormatCurrency(CInt(Class_Items(y).Price * 0.06147465D), 0), 7, False, " "c)
        Cart_Item_List.Items.Add(strItem)

        ' Price and Size are added as rounded integers, item by item, so each total equals the sum
        ' of the rows rather than a rounding of the exact sum.
        Virus_Itembin.Price = Virus_Itembin.Price + CInt(Class_Items(y).Price * 0.06147465D)
        Virus_Itembin.Size = Virus_Itembin.Size + CInt(Class_Items(y).Size * 0.0009765625D)
        Virus_Itembin.Malice = Virus_Itembin.Malice + Class_Items(y).Malice
        Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Class_Items(y).Build_Time
        Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Class_Items(y).Work_Time

        '---------------------------------------------------------------------------------------------------------------------------------------------

        'Infect Assessment
        y = 0

        ' Same lookup as the class section, but across entries 1 to 5. Any text that matches none
        ' of them falls back to entry 0.
        If (Virus_Infects.Text = Infect_Items(1).Name) Then
            y = 1
        ElseIf (Virus_Infects.Text = Infect_Items(2).Name) Then
            y = 2
        ElseIf (Virus_Infects.Text = Infect_Items(3).Name) Then
            y = 3
        ElseIf (Virus_Infects.Text = Infect_Items(4).Name) Then
            y = 4
        ElseIf (Virus_Infects.Text = Infect_Items(5).Name) Then
            y = 5
        End If

        strItem = Inflate.Inflate(Infect_Items(y).Name, 22, False, " "c)

        strItem += Inflate.Inflate(CInt((Infect_Items(y).Size * 0.0009765625D)) & "kb", 8, False, " "c)
        strItem += Inflate.Inflate(FormatCurrency(CInt(Infect_Items(y).Price * 0.06147465D), 0), 7, False, " "c)
        Cart_Item_List.Items.Add(strItem)

        Virus_Itembin.Price = Virus_Itembin.Price + CInt(Infect_Items(y).Price * 0.06147465D)
        Virus_Itembin.Size = Virus_Itembin.Size + CInt(Infect_Items(y).Size * 0.0009765625D)
        Virus_Itembin.Malice = Virus_Itembin.Malice + Infect_Items(y).Malice
        Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Infect_Items(y).Build_Time
        Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Infect_Items(y).Work_Time

        '---------------------------------------------------------------------------------------------------------------------------------------------

        'Bitrate Assessment
        y = 0

        ' Bitrate follows the same pattern: entries 1 to 5 are matched by name, and entry 0 is the
        ' default row.
        If (Virus_BitRate.Text = Bitrate_Items(1).Name) Then
            y = 1
        ElseIf (Virus_BitRate.Text = Bitrate_Items(2).Name) Then
            y = 2
        ElseIf (Virus_BitRate.Text = Bitrate_Items(3).Name) Then
            y = 3
        ElseIf (Virus_BitRate.Text = Bitrate_Items(4).Name) Then
            y = 4
        ElseIf (Virus_BitRate.Text = Bitrate_Items(5).Name) Then
            y = 5
        End If

        strItem = Inflate.Inflate(Bitrate_Items(y).Name, 22, False, " "c)
        strItem += Inflate.Inflate(CInt((Bitrate_Items(y).Size * 0.0009765625D)) & "kb", 8, False, " "c)
        strItem += Inflate.Inflate(FormatCurrency(CInt(Bitrate_Items(y).Price * 0.06147465D), 0), 7, False, " "c)
        Cart_Item_List.Items.Add(strItem)

        Virus_Itembin.Price = Virus_Itembin.Price + CInt(Bitrate_Items(y).Price * 0.06147465D)
        Virus_Itembin.Size = Virus_Itembin.Size + CInt(Bitrate_Items(y).Size * 0.0009765625D)
        Virus_Itembin.Malice = Virus_Itembin.Malice + Bitrate_Items(y).Malice
        Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Bitrate_Items(y).Build_Time
        Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Bitrate_Items(y).Work_Time

        '---------------------------------------------------------------------------------------------------------------------------------------------

        'AI Assessment
        y = 0

        ' The AI table is checked across entries 1 to 6, again with entry 0 as the default.
        If (Virus_AI.Text = AI_Items(1).Name) Then
            y = 1
        ElseIf (Virus_AI.Text = AI_Items(2).Name) Then
            y = 2
        ElseIf (Virus_AI.Text = AI_Items(3).Name) Then
            y = 3
        ElseIf (Virus_AI.Text = AI_Items(4).Name) Then
            y = 4
        ElseIf (Virus_AI.Text = AI_Items(5).Name) Then
            y = 5
        ElseIf (Virus_AI.Text = AI_Items(6).Name) Then
            y = 6
        End If

        strItem = Inflate.Inflate(AI_Items(y).Name, 22, False, " "c)

        strItem += Inflate.Inflate(CInt((AI_Items(y).Size * 0.0009765625D)) & "kb", 8, False, " "c)

        strItem += Inflate.Inflate(FormatCurrency(CInt(AI_Items(y).Price * 0.06147465D), 0), 7, False, " "c)
        Cart_Item_List.Items.Add(strItem)

        Virus_Itembin.Price = Virus_Itembin.Price + CInt(AI_Items(y).Price * 0.06147465D)
        Virus_Itembin.Size = Virus_Itembin.Size + CInt(AI_Items(y).Size * 0.0009765625D)
        Virus_Itembin.Malice = Virus_Itembin.Malice + AI_Items(y).Malice
        Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + AI_Items(y).Build_Time
        Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + AI_Items(y).Work_Time

        '---------------------------------------------------------------------------------------------------------------------------------------------

        'Char Assessment
        If Char1.Checked = True Then
            ' The six characteristic checkboxes are independent of each other. Each checked box
            ' appends its own row and adds to the totals, so any combination from none to all six
            ' can appear, in checkbox order.
            strItem = Inflate.Inflate(Characteristic_Items(1).Name, 22, False, " "c)
            strItem += Inflate.Inflate(CInt((Characteristic_Items(1).Size * 0.0009765625D)) & "kb", 8, False, " "c)
            strItem += Inflate.Inflate(FormatCurrency(CInt(Characteristic_Items(1).Price * 0.06147465D), 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(Characteristic_Items(1).Price * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + CInt(Characteristic_Items(1).Size * 0.0009765625D)
            Virus_Itembin.Malice = Virus_Itembin.Malice + Characteristic_Items(1).Malice
            Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Characteristic_Items(1).Build_Time
            Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Characteristic_Items(1).Work_Time
        End If

        If Char2.Checked = True Then
            strItem = Inflate.Inflate(Characteristic_Items(2).Name, 22, False, " "c)
            strItem += Inflate.Inflate(CInt((Characteristic_Items(2).Size * 0.0009765625D)) & "kb", 8, False, " "c)
            strItem += Inflate.Inflate(FormatCurrency(CInt(Characteristic_Items(2).Price * 0.06147465D), 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(Characteristic_Items(2).Price * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + CInt(Characteristic_Items(2).Size * 0.0009765625D)
            Virus_Itembin.Malice = Virus_Itembin.Malice + Characteristic_Items(2).Malice
            Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Characteristic_Items(2).Build_Time
            Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Characteristic_Items(2).Work_Time
        End If

        If Char3.Checked = True Then
            strItem = Inflate.Inflate(Characteristic_Items(3).Name, 22, False, " "c)
            strItem += Inflate.Inflate(CInt((Characteristic_Items(3).Size * 0.0009765625D)) & "kb", 8, False, " "c)
            strItem += Inflate.Inflate(FormatCurrency(CInt(Characteristic_Items(3).Price * 0.06147465D), 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(Characteristic_Items(3).Price * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + CInt(Characteristic_Items(3).Size * 0.0009765625D)
            Virus_Itembin.Malice = Virus_Itembin.Malice + Characteristic_Items(3).Malice
            Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Characteristic_Items(3).Build_Time
            Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Characteristic_Items(3).Work_Time
        End If

        If Char4.Checked = True Then

            strItem = Inflate.Inflate(Characteristic_Items(4).Name, 22, False, " "c)
            strItem += Inflate.Inflate(CInt((Characteristic_Items(4).Size * 0.0009765625D)) & "kb", 8, False, " "c)
            strItem += Inflate.Inflate(FormatCurrency(CInt(Characteristic_Items(4).Price * 0.06147465D), 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(Characteristic_Items(4).Price * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + CInt(Characteristic_Items(4).Size * 0.0009765625D)
            Virus_Itembin.Malice = Virus_Itembin.Malice + Characteristic_Items(4).Malice
            Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Characteristic_Items(4).Build_Time
            Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Characteristic_Items(4).Work_Time
        End If

        If Char5.Checked = True Then

            strItem = Inflate.Inflate(Characteristic_Items(5).Name, 22, False, " "c)
            strItem += Inflate.Inflate(CInt((Characteristic_Items(5).Size * 0.0009765625D)) & "kb", 8, False, " "c)
            strItem += Inflate.Inflate(FormatCurrency(CInt(Characteristic_Items(5).Price * 0.06147465D), 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(Characteristic_Items(5).Price * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + CInt(Characteristic_Items(5).Size * 0.0009765625D)
            Virus_Itembin.Malice = Virus_Itembin.Malice + Characteristic_Items(5).Malice
            Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Characteristic_Items(5).Build_Time
            Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Characteristic_Items(5).Work_Time
        End If

        If Char6.Checked = True Then

            strItem = Inflate.Inflate(Characteristic_Items(6).Name, 22, False, " "c)
            strItem += Inflate.Inflate(CInt((Characteristic_Items(6).Size * 0.0009765625D)) & "kb", 8, False, " "c)
            strItem += Inflate.Inflate(FormatCurrency(CInt(Characteristic_Items(6).Price * 0.06147465D), 0), 7, False, " "c)
            Cart_Item_List.Items.Add(strItem)

            Virus_Itembin.Price = Virus_Itembin.Price + CInt(Characteristic_Items(6).Price * 0.06147465D)
            Virus_Itembin.Size = Virus_Itembin.Size + CInt(Characteristic_Items(6).Size * 0.0009765625D)
            Virus_Itembin.Malice = Virus_Itembin.Malice + Characteristic_Items(6).Malice
            Virus_Itembin.Build_Time = Virus_Itembin.Build_Time + Characteristic_Items(6).Build_Time
            Virus_Itembin.Work_Time = Virus_Itembin.Work_Time + Characteristic_Items(6).Work_Time
        End If

        '---------------------------------------------------------------------------------------------------------------------------------------------

        'Antivirus Class Subdivision
        For x = 0 To 5

            ' Antivirus entries 0 to 5 are all updated. A virus whose malice reaches an entry's
            ' Maximum_Containable_Malice gets a probability of exactly 1.
            If Virus_Itembin.Malice >= Antivirus(x).Maximum_Containable_Malice Then
                Antivirus(x).Current_Virus_Probability = 1
            Else
                ' Below the limit, the ratio is cut to the first four characters of its string
                ' form instead of being rounded. For example, malice 30 against a limit of 120
                ' gives "0.25", which becomes 0.25, and 40 against 120 gives "0.3333…", which
                ' becomes 0.33.
                Antivirus(x).Current_Virus_Probability = CDec(Mid(CStr(Virus_Itembin.Malice / Antivirus(x).Maximum_Containable_Malice), 1, 4))
            End If
        Next
        '===================================================================================================================
        'LABELS
        '===================================================================================================================
        Virus_Size.Text = Virus_Itembin.Size & "kb"

        'MALICE ASSESSMENT
        Stat_Malice.Text = Virus_Itembin.Malice
        ' The version number is displayed as a whole number with ".0" appended.
        lblPCQVersion.Text = "Version " & CInt(User_PC(idxUser_PC).intPCQ_Version) & ".0"
        ' Only entries 1 to 5 are shown on labels. Entry 0 is computed in the loop above but is
        ' not displayed here.
        Stat_AV1.Text = FormatPercent(Antivirus(1).Current_Virus_Probability, 0)
        Stat_AV2.Text = FormatPercent(Antivirus(2).Current_Virus_Probability, 0)
        Stat_AV3.Text = FormatPercent(Antivirus(3).Current_Virus_Probability, 0)
        Stat_AV4.Text = FormatPercent(Antivirus(4).Current_Virus_Probability, 0)
        Stat_AV5.Text = FormatPercent(Antivirus(5).Current_Virus_Probability, 0)

        Dim decPCQ_Space_Percent As Decimal

        Try
            ' The current space fill is intPCQ_Space as a fraction of 100 units per PCQ version.
            ' For example, space 150 on version 2 gives 150/200 = 0.75, shown as "75%".
            decPCQ_Space_Percent = User_PC(idxUser_PC).intPCQ_Space / (User_PC(idxUser_PC).intPCQ_Version * 100)
        Catch
            ' Any failure in the division or in the conversion to Decimal, such as a version of
            ' zero, makes the gauge read as full. The clamp below then caps this 100 at 1.
            decPCQ_Space_Percent = 100
        End Try
        ' The gauge is capped at 1 so it never displays more than 100%.
        If decPCQ_Space_Percent > 1 Then
            decPCQ_Space_Percent = 1
        End If
        Stat_PCQ.Text = FormatPercent(decPCQ_Space_Percent, 0)

        ' In "new" and "upgrade" modes the gauge is overwritten below with a projection that
        ' includes this design. In any other mode, the current fill shown above stays, and the
        ' dates and costs are left unchanged.
        If strPCQ_MODE = "new" Then
            Virus_Status.Text = "Designing"
            Stat_Used.Text = "0"
            Stat_Order_Date.Text = LocalTime("td")
            ' The processing date is derived from the total build time scaled by 0.00543, with the
            ' remaining FutureTime arguments fixed.
            Stat_Proccess_Date.Text = FutureTime(0.00543D * Virus_Itembin.Build_Time, 0, 0, False, False)
            Cost_Total.Text = FormatCurrency(Virus_Itembin.Price)
            Cost_Upgrade.Text = "$0.00"
            ' A new design has no existing virus to offset, so its whole price is the total cost
            ' and the upgrade cost is always 0.
            decVirus_Total_Cost = Virus_Itembin.Price
            decVirus_Upgrade_Cost = 0
            Dim decPCQ_Space_Percent_Space As Decimal

            Try
                ' The projection adds the design's malice to the space already used. For example,
                ' malice 40 with space 150 on version 2 gives 190/200 = 95%. A failure counts as
                ' full, and the result is capped at 100%.
                decPCQ_Space_Percent_Space = (Virus_Itembin.Malice + User_PC(idxUser_PC).intPCQ_Space) / (User_PC(idxUser_PC).intPCQ_Version * 100)
            Catch
                decPCQ_Space_Percent_Space = 1
            End Try
            If decPCQ_Space_Percent_Space > 1 Then
                decPCQ_Space_Percent_Space = 1
            End If

            Stat_PCQ.Text = FormatPercent(decPCQ_Space_Percent_Space, 0)

        ElseIf strPCQ_MODE = "upgrade" Then

            Virus_Status.Text = "Upgrading"

            Dim decPCQ_Space_Percent_Space As Decimal

            Try
                ' For an upgrade, the existing virus's malice is subtracted before the new
                ' design's malice is added, because the new design replaces it. Only the net
                ' change in malice moves the gauge.
                decPCQ_Space_Percent_Space = (Virus_Itembin.Malice - User_Virus(idxUser_Virus).intMalice + User_PC(idxUser_PC).intPCQ_Space) / (User_PC(idxUser_PC).intPCQ_Version * 100)
            Catch
                decPCQ_Space_Percent_Space = 1
            End Try
            If decPCQ_Space_Percent_Space > 1 Then
                decPCQ_Space_Percent_Space = 1
            End If

            Stat_PCQ.Text = FormatPercent(decPCQ_Space_Percent_Space, 0)

            Stat_Order_Date.Text = LocalTime("td")
            ' The build-time difference is always passed as a positive amount, whichever design
            ' takes longer. For example, new 300 against old 200 and new 100 against old 200 both
            ' give 100 × 0.00543.
            If Virus_Itembin.Build_Time > User_Virus(idxUser_Virus).intBuildTime Then

                Stat_Proccess_Date.Text = FutureTime(0.00543D * (Virus_Itembin.Build_Time - User_Virus(idxUser_Virus).intBuildTime), 0, 0, False, False)
            ElseIf Virus_Itembin.Build_Time < User_Virus(idxUser_Virus).intBuildTime Then
                Stat_Proccess_Date.Text = FutureTime(0.00543D * (User_Virus(idxUser_Virus).intBuildTime - Virus_Itembin.Build_Time), 0, 0, False, False)
            Else
                ' When the build times are equal, no extra processing time is needed, so the
                ' processing date is simply today's date, the same as the order date.
                Stat_Proccess_Date.Text = LocalTime("td")
            End If

            ' Only a price increase is charged as an upgrade, and the charge is the difference
            ' between the new and old total costs. For example, a new price of 900 against an old
            ' total of 700 gives 200, converted with CShort.
            If Virus_Itembin.Price > User_Virus(idxUser_Virus).intTotalCost Then
                Cost_Total.Text = FormatCurrency(Virus_Itembin.Price)
                Cost_Upgrade.Text = FormatCurrency(CShort(Virus_Itembin.Price - User_Virus(idxUser_Virus).intTotalCost))
                decVirus_Total_Cost = Virus_Itembin.Price
                decVirus_Upgrade_Cost = CShort(Virus_Itembin.Price - User_Virus(idxUser_Virus).intTotalCost)
            Else
                ' If the new design costs the same or less, no refund is calculated. The upgrade
                ' cost is 0, while the total still shows the new design's full price.
                Cost_Total.Text = FormatCurrency(Virus_Itembin.Price)
                Cost_Upgrade.Text = "$0.00"
                decVirus_Total_Cost = Virus_Itembin.Price
                decVirus_Upgrade_Cost = 0
            End If

        End If

    End Sub
#End Region

End Class
