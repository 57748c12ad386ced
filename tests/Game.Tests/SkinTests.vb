' Checks that GSISkin loads images and colours from a skin file, and that Load_Skin returns False
' when the file or an image it names is absent. It also checks that Apply colours a label, text
' box, button or list box from a style code. The last test goes through the desktop's Profile
' panel: Choose_In_File_Dialog picks a file in the Load Skin dialog by reaching its private fields
' through Find_Field. That test runs inside Game.Run and restores the profile's skin path and the
' panel afterwards, since the "Game" collection shares one fixture across test classes.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class SkinTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    <Fact>
    Public Sub Load_Skin_Of_The_Shipped_Skin_Fills_Its_Images_And_Colours()
        Dim Skin As New GSISkin
        ' The shipped skin must load; the index and image-array checks that follow only hold after
        ' a successful load.
        Assert.True(Skin.Load_Skin(strDefault_Skin_SHX))
        Assert.NotNull(Skin(0))
        Assert.NotNull(Skin(1))
        Assert.NotNull(Skin.imgBackdrop_NonDither)
        Assert.All(Skin.imgFrameborders, Sub(img) Assert.NotNull(img))
        Assert.All(Skin.imgbtnClose, Sub(img) Assert.NotNull(img))
        Assert.All(Skin.imgIcon_Shutdown, Sub(img) Assert.NotNull(img))
        ' Expected colours as the shipped skin file sets them; a change to that file breaks these
        ' two checks.
        Assert.Equal(Color.FromArgb(1, 16, 20), Skin.Forms.Backcolor)
        Assert.Equal(Color.MidnightBlue, Skin.Labels.Back)
    End Sub

    <Fact>
    Public Sub Load_Skin_Returns_False_For_A_Missing_File_Or_Image()
        Dim strBroken As String = IO.Path.Combine(IO.Path.GetTempPath(), "broken.shx")
        ' The skin file's one line names an image that does not exist, so the file opens but its
        ' image load fails.
        IO.File.WriteAllText(strBroken, "missing.png" & vbLf)
        Assert.False(New GSISkin().Load_Skin(IO.Path.Combine(IO.Path.GetTempPath(), "no_such_skin.shx")))
        Assert.False(New GSISkin().Load_Skin(strBroken))
    End Sub

    <Fact>
    Public Sub Apply_Gives_A_Control_The_Colours_Of_Its_Style_Code()
        Dim Skin As New GSISkin
        Skin.Load_Skin()
        Dim lbl As New Label, txt As New TextBox, btn As New Button, lst As New ListBox
        Skin.Apply(lbl, Enum_Skins_Labels.normal)
        Assert.Equal(Skin.Labels.Back, lbl.BackColor)
        ' A raw style code works as well as an enum member; code 1 is expected to give a label the
        ' highlight back colour.
        Skin.Apply(lbl, 1)
        Assert.Equal(Skin.Labels.Back_Highlight, lbl.BackColor)
        Skin.Apply(lbl, Enum_Skins_Labels.invisible)
        Assert.Equal(Skin.Labels.Back_Transparent, lbl.BackColor)
        Skin.Apply(txt, Enum_Skins_Textboxes.normal)
        Assert.Equal(Skin.Text.Back, txt.BackColor)
        Skin.Apply(txt, Enum_Skins_Textboxes.invisible)
        ' The invisible text box style is expected to take both locked colours, back and fore.
        Assert.Equal(Skin.Text.Back_Locked, txt.BackColor)
        Assert.Equal(Skin.Text.Fore_Locked, txt.ForeColor)
        Skin.Apply(btn, Enum_Skins_Buttons.SquareNormal)
        Assert.Equal(Skin.Child_Buttons.Back, btn.BackColor)
        ' Code 8 is expected to move a button from the child-button colours to the parent-button
        ' ones.
        Skin.Apply(btn, 8)
        Assert.Equal(Skin.Parent_Buttons.Back, btn.BackColor)
        Skin.Apply(lst)
        Assert.Equal(Skin.List_Boxes.Back, lst.BackColor)
    End Sub

    ''' <summary>Picks strFile in the Load Skin button's file dialog when it shows.</summary>
    Private Sub Choose_In_File_Dialog(ByVal dlgOpen As OpenFileDialog, ByVal strFile As String)
        ' A Windows Forms timer ticks on the UI thread, also inside a modal dialog's message loop,
        ' so it is armed before the click that shows the dialog and then acts from within that
        ' loop.
        Dim Chooser As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        AddHandler Chooser.Tick, Sub()
                                     Dim frmDialog As Form = Find_Field(dlgOpen, "form")
                                     If frmDialog Is Nothing OrElse Not frmDialog.Visible Then Return
                                     ' Disabled first so the dialog is answered only once; until
                                     ' its form exists and is visible, each tick just returns.
                                     Chooser.Enabled = False
                                     DirectCast(Find_Field(dlgOpen, "fileNameComboBox"), ComboBox).Text = strFile
                                     DirectCast(Find_Field(dlgOpen, "openSaveButton"), Button).PerformClick()
                                 End Sub
    End Sub

    Private Shared Function Find_Field(ByVal objTarget As Object, ByVal strName As String) As Object
        Dim typTarget As Type = objTarget.GetType()
        ' The private field may be declared on a base class of the dialog, so each type up the
        ' chain is tried until one has it.
        Do Until typTarget.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            typTarget = typTarget.BaseType
        Loop
        Return typTarget.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objTarget)
    End Function

    <Fact>
    Public Sub Profile_Load_Skin_Loads_A_Chosen_Skin_And_A_Broken_One_Falls_Back_To_The_Default()
        Game.Run(Sub()
                     Dim frmDesktop As mypc_desktop = Game.Open_Form(Of mypc_desktop)()
                     Dim strSkin_Path As String = User_Data(idxUser_Data).strSkin_Path
                     Dim strBroken As String = IO.Path.Combine(IO.Path.GetTempPath(), "broken.shx")
                     IO.File.WriteAllText(strBroken, "missing.png" & vbLf)
                     ' Clicking the logged-in user's label is expected to open the Profile panel,
                     ' which holds the Load Skin button.
                     Click(frmDesktop.lblUser_Logged_In)
                     Assert.True(frmDesktop.Profile.Visible)

                     Choose_In_File_Dialog(frmDesktop.OpenFile, strDefault_Skin_SHX)
                     Click(frmDesktop.btnLoad_Skin)
                     Assert.Equal(strDefault_Skin_SHX, User_Data(idxUser_Data).strSkin_Path)
                     ' The same object, not just an equal image: the desktop icon must come from
                     ' the loaded skin's own array.
                     Assert.Same(Skins.imgIcon_Email(0), frmDesktop.picDesktop_Email.Image)
                     Assert.DoesNotContain("Failed to Load Skin", Game.Prompts)

                     ' Cleared so that the not-null check below can only pass if the failed load
                     ' brought the default skin back.
                     Skins.imgIcon_Email(0) = Nothing
                     Choose_In_File_Dialog(frmDesktop.OpenFile, strBroken)
                     Click(frmDesktop.btnLoad_Skin)
                     Assert.Contains("Failed to Load Skin", Game.Prompts)
                     Assert.Equal(strDefault_Skin_SHX, User_Data(idxUser_Data).strSkin_Path)
                     Assert.NotNull(Skins.imgIcon_Email(0))
                     Assert.Same(Skins.imgIcon_Email(0), frmDesktop.picDesktop_Email.Image)

                     ' Restores the profile's own skin path and closes the panel for the next test
                     ' sharing the fixture.
                     User_Data(idxUser_Data).strSkin_Path = strSkin_Path
                     Click(frmDesktop.Profile)
                     Assert.False(frmDesktop.Profile.Visible)
                 End Sub)
    End Sub

End Class
