' Sizes the highlight bars and gauges on the PC form so they reflect the current virus choices,
' antivirus detection levels, malice, and PC storage use. Bind_Sliders reads the text of the four
' virus choice controls, matches it against the Class, Infect, Bitrate and AI item lists, and
' moves a highlight panel over the matching segment of each control. It then scales each gauge
' panel's width against its background panel using the shared Antivirus, Virus_Itembin, User_PC
' and User_Virus state. The PC gauge's result depends on strPCQ_MODE.
Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

#Region "Form Functions"
    ''' <summary>
    ''' Call this after any choice or shared value changes, because every position and width here is
    ''' recomputed from the current state.
    ''' </summary>
    Private Sub Bind_Sliders()
        Dim intAI As Integer
        Dim intBitRate As Integer
        Dim intInfects As Integer
        Dim intClass As Integer
        Dim dblPCQ_AV As Decimal

        'Clear Elements
        If Virus_Class.Text = "" Then Class_Slider.Width = 0
        ' Item lists are 1-based but segment indexes are 0-based, so Class_Items(1) maps to
        ' segment 0; text that matches no item leaves the index at 0.
        If Virus_Class.Text = Class_Items(1).Name Then intClass = 0
        If Virus_Class.Text = Class_Items(2).Name Then intClass = 1
        If Virus_Class.Text = Class_Items(3).Name Then intClass = 2

        If Virus_Infects.Text = "" Then Infects_Slider.Width = 0
        If Virus_Infects.Text = Infect_Items(1).Name Then intInfects = 0
        If Virus_Infects.Text = Infect_Items(2).Name Then intInfects = 1
        If Virus_Infects.Text = Infect_Items(3).Name Then intInfects = 2
        If Virus_Infects.Text = Infect_Items(4).Name Then intInfects = 3
        If Virus_Infects.Text = Infect_Items(5).Name Then intInfects = 4

        If Virus_BitRate.Text = "" Then BitRate_Slider.Width = 0
        If Virus_BitRate.Text = Bitrate_Items(1).Name Then intBitRate = 0
        If Virus_BitRate.Text = Bitrate_Items(2).Name Then intBitRate = 1
        If Virus_BitRate.Text = Bitrate_Items(3).Name Then intBitRate = 2
        If Virus_BitRate.Text = Bitrate_Items(4).Name Then intBitRate = 3
        If Virus_BitRate.Text = Bitrate_Items(5).Name Then intBitRate = 4

        If Virus_AI.Text = "" Then AI_Slider.Width = 0
        If Virus_AI.Text = AI_Items(1).Name Then intAI = 0
        If Virus_AI.Text = AI_Items(2).Name Then intAI = 1
        If Virus_AI.Text = AI_Items(3).Name Then intAI = 2
        If Virus_AI.Text = AI_Items(4).Name Then intAI = 3
        If Virus_AI.Text = AI_Items(5).Name Then intAI = 4
        If Virus_AI.Text = AI_Items(6).Name Then intAI = 5

        'Render Elements
        Class_Slider.Visible = False
        ' The Double result is rounded on assignment, so a 100-pixel control gives 33-pixel
        ' segments at lefts offset by 0, 33 and 66.
        Class_Slider.Width = Virus_Class.Width / 3
        Class_Slider.Height = Virus_Infects.Top - Virus_Class.Top
        Class_Slider.Top = Virus_Class.Top
        Class_Slider.Left = Virus_Class.Left
        Class_Slider.Left += Class_Slider.Width * intClass
        ' The last segment takes the remaining width so the bar ends flush with the control: 100 -
        ' 66 gives 34 instead of 33.
        If intClass = 2 Then Class_Slider.Width = Virus_Class.Width - (Class_Slider.Left - Virus_Class.Left)
        Class_Slider.Visible = True

        Infects_Slider.Visible = False
        Infects_Slider.Width = Virus_Infects.Width / 5
        Infects_Slider.Height = Virus_BitRate.Top - Virus_Infects.Top
        Infects_Slider.Top = Virus_Infects.Top
        Infects_Slider.Left = Virus_Infects.Left
        Infects_Slider.Left += Infects_Slider.Width * intInfects
        If intInfects = 4 Then Infects_Slider.Width = Virus_Infects.Width - (Infects_Slider.Left - Virus_Infects.Left)
        Infects_Slider.Visible = True

        BitRate_Slider.Visible = False
        BitRate_Slider.Width = Virus_BitRate.Width / 5
        BitRate_Slider.Height = Virus_AI.Top - Virus_BitRate.Top
        BitRate_Slider.Top = Virus_BitRate.Top
        BitRate_Slider.Left = Virus_BitRate.Left
        BitRate_Slider.Left += BitRate_Slider.Width * intBitRate
        If intBitRate = 4 Then BitRate_Slider.Width = Virus_BitRate.Width - (BitRate_Slider.Left - Virus_BitRate.Left)
        BitRate_Slider.Visible = True

        AI_Slider.Visible = False
        AI_Slider.Width = Virus_AI.Width / 6
        ' The height is the vertical gap between the BitRate and AI rows, because no row sits
        ' below AI.
        AI_Slider.Height = Virus_AI.Top - Virus_BitRate.Top
        AI_Slider.Top = Virus_AI.Top
        AI_Slider.Left = Virus_AI.Left
        AI_Slider.Left += AI_Slider.Width * intAI
        If intAI = 5 Then AI_Slider.Width = Virus_AI.Width - (AI_Slider.Left - Virus_AI.Left)
        AI_Slider.Visible = True

        'Render Sliders
        AV1_Slider.Width = Antivirus(1).Current_Virus_Probability * AV1_Slider_Back.Width
        AV2_Slider.Width = Antivirus(2).Current_Virus_Probability * AV2_Slider_Back.Width
        AV3_Slider.Width = Antivirus(3).Current_Virus_Probability * AV3_Slider_Back.Width
        AV4_Slider.Width = Antivirus(4).Current_Virus_Probability * AV4_Slider_Back.Width
        AV5_Slider.Width = Antivirus(5).Current_Virus_Probability * AV5_Slider_Back.Width
        Malice_Slider.Width = (Virus_Itembin.Malice / Virus_Malice_Max) * Malice_Slider_Back.Width

        ' In "new" mode the pending virus's malice is added to used space. In "upgrade" mode the
        ' pending malice replaces the existing virus's malice. Any other mode shows only the space
        ' already used.
        If strPCQ_MODE = "new" Then
            dblPCQ_AV = User_PC(idxUser_PC).intPCQ_Space + Virus_Itembin.Malice
        ElseIf strPCQ_MODE = "upgrade" Then
            dblPCQ_AV = User_PC(idxUser_PC).intPCQ_Space + Virus_Itembin.Malice - User_Virus(idxUser_Virus).intMalice
        Else
            dblPCQ_AV = User_PC(idxUser_PC).intPCQ_Space
        End If
        Try
            ' Capacity is version times 100, so 150 used on a version-2 PC gives 0.75. Decimal
            ' division by zero throws, so version 0 falls back to a divisor of 100.
            dblPCQ_AV = dblPCQ_AV / (User_PC(idxUser_PC).intPCQ_Version * 100)
        Catch
            dblPCQ_AV = dblPCQ_AV / 100
        End Try

        PCQ_Slider.Width = dblPCQ_AV * PCQ_Slider_Back.Width
        ' Over capacity, the bar is clamped to the full track and turns yellow. Otherwise it is
        ' silver.
        If PCQ_Slider.Width > PCQ_Slider_Back.Width Then PCQ_Slider.Width = PCQ_Slider_Back.Width : PCQ_Slider.BackColor = Color.Yellow Else PCQ_Slider.BackColor = Color.Silver
    End Sub
#End Region

End Class
