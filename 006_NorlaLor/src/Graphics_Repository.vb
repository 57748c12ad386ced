''' <summary>
''' Holds the program's images as public fields that other code reads and assigns through an
''' instance of this class; nothing here loads, resizes or disposes them, so every field and array
''' slot is Nothing until some caller fills it.
''' </summary>
Friend Class Graphics_Repository

#Region "Public Variables"

    Public Backdrop_Logged_Out As Image
    Public Backdrop_Travel As Image
    Public Backdrop_Airplane As Image
    ''' <summary>
    ''' Upper bound 3 gives four slots, indices 0 through 3.
    ''' </summary>
    Public Backdrop_PCQ(3) As Image
    Public Backdrop_PCQ_Monitor As Image
    Public Backdrop_Sylelix_Fenrilia_Logo As Image

    ''' <summary>
    ''' The same image as Backdrop_Sylelix_Fenrilia_Logo, under the name the loader and Jukebox use.
    ''' </summary>
    Public Property Backdrop_CyneBex_Logo As Image
        Get
            Return Backdrop_Sylelix_Fenrilia_Logo
        End Get
        Set(ByVal value As Image)
            ' Writes the backing field directly, so an image set under either name is the one
            ' returned by both.
            Backdrop_Sylelix_Fenrilia_Logo = value
        End Set
    End Property

    Public Backdrop_Splash_Screen As Image
    Public Backdrop_Credits As Image
    Public Backdrop_Downtown As Image

    ''' <summary>
    ''' Each button array here has upper bound 1, so it holds two images at indices 0 and 1.
    ''' </summary>
    Public btnSplash_New_User(1) As Image
    Public btnSplash_Delete_User(1) As Image
    Public btnSplash_Update(1) As Image
    Public btnSplash_Boot_Up(1) As Image
    Public btnTravel_LA(1) As Image
    Public btnTravel_Boston(1) As Image
    Public btnTravel_San_Diego(1) As Image
    Public btnTravel_New_York(1) As Image
    Public btnTravel_Phoenix(1) As Image
    Public btnTravel_Houston(1) As Image
    Public btnTravel_Chicago(1) As Image
    Public btnTravel_Phili(1) As Image
    Public btnTech_Express(1) As Image
    Public btnDowntown(1) As Image
    Public btnUnderground(1) As Image

    ''' <summary>
    ''' Upper bounds 5, 8 and 24 give 6, 9 and 25 slots; an index past them throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Photo_Computers(5) As Image
    Public Photo_Hardware(8) As Image
    Public Photo_People(24) As Image
    Public Photo_Vince As Image
    Public Photo_Mini_Vince As Image
    Public Photo_Super_Mini_Vince As Image
    Public Photo_Accept_Mission As Image
    Public Photo_Wallet As Image
    Public Photo_Backpack As Image
    Public Photo_Leave As Image
    Public Photo_Swat_Team As Image

    ''' <summary>
    ''' Each icon array holds two images at indices 0 and 1, while the last three icons are single
    ''' images.
    ''' </summary>
    Public Icon_Camera(1) As Image
    Public Icon_Fire(1) As Image
    Public Icon_Elevator(1) As Image
    Public Icon_Power(1) As Image
    Public Icon_Phone(1) As Image
    Public Icon_Security_Lock(1) As Image
    Public Icon_Radio(1) As Image
    Public Icon_Traffic_Light(1) As Image
    Public Icon_Player_Back(1) As Image
    Public Icon_Player_Next(1) As Image
    Public Icon_Player_Stop(1) As Image
    Public Icon_Player_Play(1) As Image
    Public Icon_Virus As Image
    Public Icon_Trojan As Image
    Public Icon_Worm As Image

    Public Dither As Image
    Public Null As Image

    Public PCQ_Scanning_Bar(1) As Image

#End Region

End Class
