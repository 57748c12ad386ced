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
    Public Backdrop_NonDither As Image
    ''' <summary>
    ''' The upper bound 9 gives ten slots, numbered 0 to 9.
    ''' </summary>
    Public Frameborders(9) As Image
    Public Loading_Bar(1) As Image
    ''' <summary>
    ''' The upper bound 2 gives three slots, numbered 0 to 2.
    ''' </summary>
    Public btnClose(2) As Image
    Public btnMinimize(2) As Image
    Public btnSidebar(2) As Image
    '// Main-Icons
    Public Icon_Explorer(1) As Image
    Public Icon_Terminal(1) As Image
    Public Icon_Email(1) As Image
    Public Icon_Jukebox(1) As Image
    Public Icon_Notes(1) As Image
    Public Icon_Finance(1) As Image
    Public Icon_PCQ(1) As Image
    Public Icon_Logoff(1) As Image
    Public Icon_Shutdown(1) As Image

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

End Class
