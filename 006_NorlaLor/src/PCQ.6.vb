' Fills fixed lookup tables for a game's build options: each of five item categories (class,
' infect target, bitrate, AI, characteristic) gets a name, price, size, malice, build time and
' work time per tier, and five antivirus entries get a name and a malice ceiling. Values are
' written straight into arrays held by the form, so each array must already reach the highest
' index used here (3, 5, 5, 6, 6 and 5). The antivirus ceilings read Virus_Malice_Max at call
' time, so that value has to be set before this sub runs.
#Region "Imports"
Imports NorlaLor.Tools
Imports System.Math
#End Region

Partial Public Class PCQ
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Writes every entry from index 1 upward, so slot 0 of each array is left untouched; calling
    ''' it again simply rewrites the same values.
    ''' </summary>
    Private Sub Prepare_Item_Stats()
        ' Index n of each array is one tier, so the names set here and every stat line below must
        ' stay aligned by index.
        Class_Items(1).Name = "Virus" : Class_Items(2).Name = "Trojan" : Class_Items(3).Name = "Worm"
        Infect_Items(1).Name = "System_Logs" : Infect_Items(2).Name = "Media_Files" : Infect_Items(3).Name = "Data_Files" : Infect_Items(4).Name = "Registries" : Infect_Items(5).Name = "Executables"
        Bitrate_Items(1).Name = "32-Bit" : Bitrate_Items(2).Name = "64-Bit" : Bitrate_Items(3).Name = "128-Bit" : Bitrate_Items(4).Name = "512-Bit" : Bitrate_Items(5).Name = "1024-Bit"
        AI_Items(1).Name = "Basync_Pro" : AI_Items(2).Name = "MPI_Interface" : AI_Items(3).Name = "Standard_CGI" : AI_Items(4).Name = "Advanced_Proccessing" : AI_Items(5).Name = "Artificial_API" : AI_Items(6).Name = "Artificial_Intel"
        Characteristic_Items(1).Name = "Memory_Resistant" : Characteristic_Items(2).Name = "Size_Stealth" : Characteristic_Items(3).Name = "Full_Stealth" : Characteristic_Items(4).Name = "Encrypting" : Characteristic_Items(5).Name = "Polymorphic" : Characteristic_Items(6).Name = "MiMic"
        'Price
        Class_Items(1).Price = 1000 : Class_Items(2).Price = 1500 : Class_Items(3).Price = 2000
        ' Within every category the price rises with the index; infect targets run from 250 at
        ' index 1 to 1200 at index 5.
        Infect_Items(1).Price = 250 : Infect_Items(2).Price = 500 : Infect_Items(3).Price = 750 : Infect_Items(4).Price = 1000 : Infect_Items(5).Price = 1200
        Bitrate_Items(1).Price = 500 : Bitrate_Items(2).Price = 1000 : Bitrate_Items(3).Price = 1500 : Bitrate_Items(4).Price = 2250 : Bitrate_Items(5).Price = 3000
        AI_Items(1).Price = 500 : AI_Items(2).Price = 1000 : AI_Items(3).Price = 1750 : AI_Items(4).Price = 2500 : AI_Items(5).Price = 3500 : AI_Items(6).Price = 5000
        Characteristic_Items(1).Price = 500 : Characteristic_Items(2).Price = 1000 : Characteristic_Items(3).Price = 1500 : Characteristic_Items(4).Price = 2000 : Characteristic_Items(5).Price = 2500 : Characteristic_Items(6).Price = 3000
        'Size
        Class_Items(1).Size = 36134 : Class_Items(2).Size = 62768 : Class_Items(3).Size = 91198
        ' Sizes also climb with the index in every category; bitrate sizes roughly double per
        ' tier, 2198 to 4280 to 8700 and on to 32754.
        Infect_Items(1).Size = 1235 : Infect_Items(2).Size = 2401 : Infect_Items(3).Size = 3147 : Infect_Items(4).Size = 4024 : Infect_Items(5).Size = 5831
        Bitrate_Items(1).Size = 2198 : Bitrate_Items(2).Size = 4280 : Bitrate_Items(3).Size = 8700 : Bitrate_Items(4).Size = 16082 : Bitrate_Items(5).Size = 32754
        AI_Items(1).Size = 20189 : AI_Items(2).Size = 37870 : AI_Items(3).Size = 44803 : AI_Items(4).Size = 69165 : AI_Items(5).Size = 80684 : AI_Items(6).Size = 101580
        Characteristic_Items(1).Size = 11985 : Characteristic_Items(2).Size = 15649 : Characteristic_Items(3).Size = 22830 : Characteristic_Items(4).Size = 31835 : Characteristic_Items(5).Size = 43676 : Characteristic_Items(6).Size = 57631
        'Malice
        Class_Items(1).Malice = 4 : Class_Items(2).Malice = 4 : Class_Items(3).Malice = 4
        ' Class malice is 4 for all three classes, so the class pick adds the same malice
        ' whichever is chosen; infect malice goes up by one per tier, from 3 to 7.
        Infect_Items(1).Malice = 3 : Infect_Items(2).Malice = 4 : Infect_Items(3).Malice = 5 : Infect_Items(4).Malice = 6 : Infect_Items(5).Malice = 7
        Bitrate_Items(1).Malice = 1 : Bitrate_Items(2).Malice = 2 : Bitrate_Items(3).Malice = 3 : Bitrate_Items(4).Malice = 4 : Bitrate_Items(5).Malice = 5
        ' AI malice steps grow by one each tier (+2, +3, +4, +5, +6), giving 5 through 25.
        AI_Items(1).Malice = 5 : AI_Items(2).Malice = 7 : AI_Items(3).Malice = 10 : AI_Items(4).Malice = 14 : AI_Items(5).Malice = 19 : AI_Items(6).Malice = 25
        Characteristic_Items(1).Malice = 2 : Characteristic_Items(2).Malice = 4 : Characteristic_Items(3).Malice = 6 : Characteristic_Items(4).Malice = 8 : Characteristic_Items(5).Malice = 10 : Characteristic_Items(6).Malice = 12
        'Build Time
        Class_Items(1).Build_Time = 2000 : Class_Items(2).Build_Time = 4000 : Class_Items(3).Build_Time = 8000
        Infect_Items(1).Build_Time = 800 : Infect_Items(2).Build_Time = 1000 : Infect_Items(3).Build_Time = 1300 : Infect_Items(4).Build_Time = 1700 : Infect_Items(5).Build_Time = 2200
        ' Bitrate build time grows by a factor of 1.5 per tier, stored as whole numbers: 16875 ×
        ' 1.5 = 25312.5 is kept as 25312, and 25312.5 × 1.5 = 37968.75 as 37969.
        Bitrate_Items(1).Build_Time = 7500 : Bitrate_Items(2).Build_Time = 11250 : Bitrate_Items(3).Build_Time = 16875 : Bitrate_Items(4).Build_Time = 25312 : Bitrate_Items(5).Build_Time = 37969
        ' AI build time equals 500 × n², so tier 4 gives 500 × 16 = 8000.
        AI_Items(1).Build_Time = 500 : AI_Items(2).Build_Time = 2000 : AI_Items(3).Build_Time = 4500 : AI_Items(4).Build_Time = 8000 : AI_Items(5).Build_Time = 12500 : AI_Items(6).Build_Time = 18000
        Characteristic_Items(1).Build_Time = 200 : Characteristic_Items(2).Build_Time = 800 : Characteristic_Items(3).Build_Time = 1800 : Characteristic_Items(4).Build_Time = 3200 : Characteristic_Items(5).Build_Time = 5000 : Characteristic_Items(6).Build_Time = 7700
        'Work Time
        Class_Items(1).Work_Time = 100 : Class_Items(2).Work_Time = 200 : Class_Items(3).Work_Time = 300
        Infect_Items(1).Work_Time = 100 : Infect_Items(2).Work_Time = 120 : Infect_Items(3).Work_Time = 160 : Infect_Items(4).Work_Time = 220 : Infect_Items(5).Work_Time = 300
        ' Bitrate and AI work times fall as the tier rises, while those of the other three
        ' categories never decrease; bitrate halves each step from 400 down to 25.
        Bitrate_Items(1).Work_Time = 400 : Bitrate_Items(2).Work_Time = 200 : Bitrate_Items(3).Work_Time = 100 : Bitrate_Items(4).Work_Time = 50 : Bitrate_Items(5).Work_Time = 25
        AI_Items(1).Work_Time = 450 : AI_Items(2).Work_Time = 325 : AI_Items(3).Work_Time = 225 : AI_Items(4).Work_Time = 150 : AI_Items(5).Work_Time = 75 : AI_Items(6).Work_Time = 50
        Characteristic_Items(1).Work_Time = 50 : Characteristic_Items(2).Work_Time = 50 : Characteristic_Items(3).Work_Time = 100 : Characteristic_Items(4).Work_Time = 200 : Characteristic_Items(5).Work_Time = 300 : Characteristic_Items(6).Work_Time = 350

        'Antiviruses
        Antivirus(1).Name = GD.CFG.Antiviruses.AV1
        Antivirus(2).Name = GD.CFG.Antiviruses.AV2
        Antivirus(3).Name = GD.CFG.Antiviruses.AV3
        Antivirus(4).Name = GD.CFG.Antiviruses.AV4
        Antivirus(5).Name = GD.CFG.Antiviruses.AV5
        ' The first three ceilings are fractions of Virus_Malice_Max, so with a maximum of 100
        ' they hold 30, 60 and 80; if Virus_Malice_Max is 0, all five ceilings are 0.
        Antivirus(1).Maximum_Containable_Malice = CInt(Virus_Malice_Max * 0.3)
        Antivirus(2).Maximum_Containable_Malice = CInt(Virus_Malice_Max * 0.6)
        Antivirus(3).Maximum_Containable_Malice = CInt(Virus_Malice_Max * 0.8)
        ' Dividing instead of multiplying puts these two ceilings above the maximum: with 100, 100
        ' / 0.9 = 111.1 becomes 111 and 100 / 0.78 = 128.2 becomes 128, since CInt rounds to the
        ' nearest integer.
        Antivirus(4).Maximum_Containable_Malice = CInt(Virus_Malice_Max / 0.9)
        Antivirus(5).Maximum_Containable_Malice = CInt(Virus_Malice_Max / 0.78)
    End Sub

End Class
