' Shows a centred loading panel whose front slider widens over the back slider as steps finish.
' Reload skins, sizes and places the form, empties the bar and shows it. Callers then set
' intTotal_Increments and call Advance once per step; the form closes after that many calls.
Imports System.Windows.Forms
Public Class Progress_Bar
    Public intTotal_Increments As Short = 1I
    Public i As Short
    Public Sub Reload(Optional ByVal strDefault_Message As String = "", Optional ByVal Fullscreen As Boolean = True)
        slider_back.BackColor = Skins.Sliders.Back
        slider_top.BackColor = Skins.Sliders.Front
        slider_back.BackgroundImage = Skins.imgLoading_Bar(0I)
        slider_top.BackgroundImage = Skins.imgLoading_Bar(1I)
        TopMost = True
        If Fullscreen Then
            Width = 800I
            Height = 600I
            Top = CInt(intWindow_Parent_Top)
            Left = CInt(intWindow_Parent_Left)
        Else
            Width = 768I
            Height = 544I
            Top = CInt(intWindow_Child_Top)
            Left = CInt(intWindow_Child_Left)
        End If
        pnlLoading.Left = CInt((Width - pnlLoading.Width) / 2)
        pnlLoading.Top = CInt((Height - pnlLoading.Height) / 2)
        slider_top.Width = 0
        If blnTransparency_Dithers Then
            pnlLoading.BackColor = Skins.Forms.Backcolor
            BackgroundImage = GFX.Dither
        Else
            pnlLoading.BackColor = Color.Transparent
            BackgroundImage = Skins.imgBackdrop_NonDither
        End If
        Skins.Apply(lblLoading, 3)
        lblLoading.Text = strDefault_Message
        TopMost = False
        Show()
        ' Lets the form paint before control returns to the caller.
        Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub Advance(Optional ByVal strMessage As String = "")
        lblLoading.Text = strMessage
        ' Width uses the count before this call: with a total of 4, successive calls give 0, 1/4,
        ' 2/4 and 3/4 of the back width, and the fourth call closes the form.
        slider_top.Width = CInt(Convert.ToDouble((i / intTotal_Increments)) * slider_back.Width)
        i += 1I
        ' Forces an immediate repaint rather than waiting for the message loop.
        pnlLoading.Refresh()
        If i >= intTotal_Increments Then
            Hide()
            Me.Close()
        End If
    End Sub
End Class
