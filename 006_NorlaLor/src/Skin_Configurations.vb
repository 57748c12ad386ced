Public Class GSISkin

    ''' <summary>
    ''' These are value types held in public fields rather than properties, so a line such as
    ''' Forms.Backcolor = ... changes the stored instance in place.
    ''' </summary>
    Structure sctForms
        '// Color Settings
        Dim Backcolor As Color
        Dim Forecolor As Color
    End Structure

    Structure sctLabel
        '// Color Settings
        Dim Fore As Color
        Dim Back As Color
        Dim Fore_Highlight As Color
        Dim Back_Highlight As Color
        Dim Back_Transparent As Color
    End Structure


    Structure sctButton
        '// Color Settings
        Dim Back As Color
        Dim Fore As Color
        Dim Back_Highlight As Color
        Dim Fore_Highlight As Color
    End Structure

    Structure sctText
        '// Color Settings
        Dim Back_Locked As Color
        Dim Fore_Locked As Color
        Dim Back As Color
        Dim Fore As Color
    End Structure

    Structure sctSliders
        '// Color Settings
        Dim Back As Color
        Dim Front As Color
    End Structure

    Structure sctListBoxes
        '// Color Settings
        Dim Back As Color
        Dim Fore As Color
    End Structure

    Structure sctPCQ
        '// Color Settings
        Dim Slider_Front_Blue As Color
        Dim Slider_Front_Green As Color
        Dim Slider_Front_Red As Color
        Dim Query_Highlight_Blue As Color
        Dim Query_Highlight_Red As Color
        Dim Query_Highlight_Green As Color
    End Structure

    '// Forms Settings
    Public Forms As sctForms

    '// Text Settings
    Public Text As sctText

    '// Label Settings
    Public Labels As sctLabel

    '// Button Settings
    Public Parent_Buttons As sctButton  '// Non Child
    Public Child_Buttons As sctButton   '// Child-Window
    '// List-Boxes
    Public List_Boxes As sctListBoxes
    '// Sliders
    Public Sliders As sctSliders
    '// PropFix Cracking Queue
    Public PCQ As sctPCQ

    '// Backdrops
    Public Backdrop_Desktop(1) As Image
    Public imgBackdrop_NonDither As Image
    ''' <summary>
    ''' The upper bound 9 gives ten slots, numbered 0 to 9.
    ''' </summary>
    Public imgFrameborders(9) As Image
    Public imgLoading_Bar(1) As Image
    ''' <summary>
    ''' The upper bound 2 gives three slots, numbered 0 to 2.
    ''' </summary>
    Public imgbtnClose(2) As Image
    Public imgbtnMinimize(2) As Image
    Public imgbtnSidebar(2) As Image
    '// Main-Icons
    Public imgIcon_Explorer(1) As Image
    Public imgIcon_Terminal(1) As Image
    Public imgIcon_Email(1) As Image
    Public imgIcon_Jukebox(1) As Image
    Public imgIcon_Notes(1) As Image
    Public imgIcon_Finance(1) As Image
    Public imgIcon_PCQ(1) As Image
    Public imgIcon_Logoff(1) As Image
    Public imgIcon_Shutdown(1) As Image

    ''' <summary>
    ''' Skins(0) is the desktop backdrop, Skins(1) the dithered backdrop of the child windows.
    ''' </summary>
    Default Public ReadOnly Property Skins(ByVal idxBackdrop As Integer) As Image
        Get
            Return Backdrop_Desktop(idxBackdrop)
        End Get
    End Property

    ''' <summary>
    ''' This sets colours only. Each call writes the same fixed values, so calling it twice changes
    ''' nothing.
    ''' </summary>
    Public Sub Load_Skin()
        '// Color-Configurations
        Forms.Backcolor = Color.FromArgb(1, 16, 20)
        Forms.Forecolor = Color.FromArgb(240, 240, 240)    '// WhiteSmoke

        '// Text-Boxes
        Text.Back_Locked = Color.FromArgb(64, 64, 64)
        Text.Fore_Locked = Color.FromArgb(240, 240, 240)
        Text.Back = Color.FromArgb(170, 170, 170)
        Text.Fore = Color.FromArgb(0, 0, 0)

        '// Labels
        Labels.Fore = Color.FromArgb(240, 240, 240)
        Labels.Back = Color.MidnightBlue
        Labels.Fore_Highlight = Color.FromArgb(240, 240, 240)
        Labels.Back_Highlight = Color.DodgerBlue
        ' Color.Transparent has alpha 0, unlike the other label colours.
        Labels.Back_Transparent = Color.Transparent

        '// Parent-Buttons
        Parent_Buttons.Back = Color.FromArgb(0, 0, 64)
        Parent_Buttons.Fore = Color.WhiteSmoke
        Parent_Buttons.Back_Highlight = Color.Navy
        Parent_Buttons.Fore_Highlight = Color.White
        '// Child-Buttons
        Child_Buttons.Back = Color.MediumBlue
        Child_Buttons.Fore = Color.FromArgb(240, 240, 240)
        Child_Buttons.Back_Highlight = Color.Blue
        Child_Buttons.Fore_Highlight = Color.White

        '// List-Boxes
        List_Boxes.Back = Color.DimGray
        List_Boxes.Fore = Color.WhiteSmoke

        '// Sliders
        Sliders.Back = Color.FromArgb(64, 64, 64)
        Sliders.Front = Color.FromArgb(30, 144, 255)

        '// PropFix Cracking Queue
        PCQ.Slider_Front_Blue = Color.FromArgb(30, 144, 255)
        PCQ.Slider_Front_Green = Color.FromArgb(0, 255, 0)
        PCQ.Slider_Front_Red = Color.FromArgb(255, 51, 0)
        PCQ.Query_Highlight_Blue = Color.FromArgb(30, 144, 255)
        PCQ.Query_Highlight_Red = Color.FromArgb(0, 255, 0)
        PCQ.Query_Highlight_Green = Color.FromArgb(255, 51, 0)

    End Sub

    ''' <summary>
    ''' Sets the colours and loads the images a .shx file names: one image file a line, relative to
    ''' the .shx file, in the order the image members are declared above (Backdrop_Desktop 0 and 1,
    ''' imgBackdrop_NonDither, imgFrameborders 0 to 9, ... imgIcon_Shutdown 0 and 1). Returns False
    ''' when the file or an image can't be read; it runs during GD's start-up, so it throws nothing.
    ''' </summary>
    Public Function Load_Skin(ByVal strSkin_SHX As String) As Boolean
        Dim imgNonDither(0) As Image
        Dim idxLine As Integer = 0
        Call Load_Skin()
        Try
            Dim strImages() As String = IO.File.ReadAllLines(strSkin_SHX)
            For Each imgSlots() As Image In New Image()() {Backdrop_Desktop, imgNonDither, imgFrameborders, imgLoading_Bar, _
                                                            imgbtnClose, imgbtnMinimize, imgbtnSidebar, imgIcon_Explorer, _
                                                            imgIcon_Terminal, imgIcon_Email, imgIcon_Jukebox, imgIcon_Notes, _
                                                            imgIcon_Finance, imgIcon_PCQ, imgIcon_Logoff, imgIcon_Shutdown}
                For idxSlot As Integer = 0 To imgSlots.Length - 1
                    imgSlots(idxSlot) = Load_Image.Load(IO.Path.Combine(IO.Path.GetDirectoryName(strSkin_SHX), strImages(idxLine)))
                    If imgSlots(idxSlot) Is Nothing Then Return False
                    idxLine += 1
                Next
            Next
            imgBackdrop_NonDither = imgNonDither(0)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Colours one control. Lists and panels need no style; the others take the caller's code:
    ''' labels 0 normal, 1 highlight, 2 transparent, 3 transparent with highlight text; text boxes
    ''' 4 normal, 6 locked; buttons 7 child-window button, 8 non-child button (the taskbar's; see GD.Enum_Skins_*).
    ''' </summary>
    Public Sub Apply(ByVal ctlControl As Control, Optional ByVal intStyle As Integer = 0)
        If TypeOf ctlControl Is ListControl Then
            ctlControl.BackColor = List_Boxes.Back
            ctlControl.ForeColor = List_Boxes.Fore
        ElseIf TypeOf ctlControl Is Panel Then
            ctlControl.BackColor = Forms.Backcolor
            ctlControl.ForeColor = Forms.Forecolor
        Else
            Select Case intStyle
                Case 0
                    ctlControl.BackColor = Labels.Back
                    ctlControl.ForeColor = Labels.Fore
                Case 1
                    ctlControl.BackColor = Labels.Back_Highlight
                    ctlControl.ForeColor = Labels.Fore_Highlight
                Case 2
                    ctlControl.BackColor = Labels.Back_Transparent
                    ctlControl.ForeColor = Labels.Fore
                Case 3
                    ctlControl.BackColor = Labels.Back_Transparent
                    ctlControl.ForeColor = Labels.Fore_Highlight
                Case 4
                    ctlControl.BackColor = Text.Back
                    ctlControl.ForeColor = Text.Fore
                Case 6
                    ctlControl.BackColor = Text.Back_Locked
                    ctlControl.ForeColor = Text.Fore_Locked
                Case 7
                    ctlControl.BackColor = Child_Buttons.Back
                    ctlControl.ForeColor = Child_Buttons.Fore
                Case 8
                    ctlControl.BackColor = Parent_Buttons.Back
                    ctlControl.ForeColor = Parent_Buttons.Fore
            End Select
        End If
    End Sub

End Class
