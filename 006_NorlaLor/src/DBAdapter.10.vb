' Creates blank table files for the program, each holding a single encrypted header line and no
' data rows. Every method follows the same path: it opens a StreamWriter on strDatabase_DIR joined
' with that table's file name, builds the header in a module-level field by joining labels that
' are each paired with a width through Inflate.Inflate, writes the result through RFE.Encrypt as
' one line, and closes the file. Each header field keeps the built text after the call. Because
' StreamWriter(path) creates or overwrites the file, calling any of these on an existing table
' replaces its contents with the header alone.
Partial Public Module DBAdapter

    Partial Public Class Write_Blank_Database
        ''' <summary>
        ''' The widths given to Inflate.Inflate here add up to 296, one column for each of the 31
        ''' labels.
        ''' </summary>
        Public Sub db_User_Virus()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_Virus_FileName)
            ' Plain assignment to the shared field comes first so that a second call rebuilds the
            ' header instead of appending to the text left by the last call.
            strUser_Virus_Field_Headers = Inflate.Inflate("Name", 20, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Description", 70, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Purpose", 20, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Class", 10, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Infects", 15, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Size", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Bitrate", 10, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Status", 10, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Quar", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Vs", 5, False, " "c)
            ' R, S, F, E, P and M each get a single-character column, so these six take 6 of the
            ' 296.
            strUser_Virus_Field_Headers += Inflate.Inflate("R", 1, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("S", 1, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("F", 1, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("E", 1, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("P", 1, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("M", 1, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("AI", 20, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Malice", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Used", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Build", 10, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Work", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("OrderDate", 20, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("ProccessDate", 20, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("AV1", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("AV2", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("AV3", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("AV4", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("AV5", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Total", 5, False, " "c)
            strUser_Virus_Field_Headers += Inflate.Inflate("Upgrd", 5, False, " "c)
            ' The 3 passed to RFE.Encrypt is the same value the hardware, companies, missions and
            ' news tables use; the queue, file archive and servers tables pass other values.
            wrtDB.WriteLine(RFE.Encrypt(strUser_Virus_Field_Headers, 3))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' Six columns whose widths add up to 55: 30 for Name and 5 for each of the other five.
        ''' </summary>
        Public Sub db_User_Hardware()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_Hardware_FileName)
            strUser_Hardware_Field_Headers = Inflate.Inflate("Name", 30, False, " "c)
            strUser_Hardware_Field_Headers += Inflate.Inflate("ISBox", 5, False, " "c)
            strUser_Hardware_Field_Headers += Inflate.Inflate("Ammo", 5, False, " "c)
            strUser_Hardware_Field_Headers += Inflate.Inflate("ROF", 5, False, " "c)
            strUser_Hardware_Field_Headers += Inflate.Inflate("Concealability", 5, False, " "c)
            strUser_Hardware_Field_Headers += Inflate.Inflate("Space", 5, False, " "c)
            wrtDB.WriteLine(RFE.Encrypt(strUser_Hardware_Field_Headers, 3))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' The named columns take 205 characters, and the loop adds 120 more, for a total of 325.
        ''' </summary>
        Public Sub db_User_Companies()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_Companies_FileName)
            strUser_Companies_Field_Headers = Inflate.Inflate("Company Name", 30, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Sector", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Agent1", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Agent2", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Agent3", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Server 1", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Server 2", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Server 3", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Server 4", 20, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("Asset", 10, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("BT", 2, False, " "c)
            strUser_Companies_Field_Headers += Inflate.Inflate("USR", 3, False, " "c)
            ' Adds 40 numbered columns, 3 wide each, labelled "01" to "40", because ToString("00")
            ' gives single-digit numbers a leading zero, for example 7 becomes "07".
            For i As Integer = 1 To 40
                strUser_Companies_Field_Headers += Inflate.Inflate(i.ToString("00"), 3, False, " "c)
            Next i
            wrtDB.WriteLine(RFE.Encrypt(strUser_Companies_Field_Headers, 3))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' Four columns whose widths add up to 63: 3 for the id, then 20 each for the time and the
        ''' two option values.
        ''' </summary>
        Public Sub db_User_QUE()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_QUE_FileName)
            strUser_QUE_Field_Headers = Inflate.Inflate("strID", 3, False, " "c)
            strUser_QUE_Field_Headers += Inflate.Inflate("strTime_Date", 20, False, " "c)
            strUser_QUE_Field_Headers += Inflate.Inflate("strOpt_Value1", 20, False, " "c)
            strUser_QUE_Field_Headers += Inflate.Inflate("strOpt_Value2", 20, False, " "c)
            ' Unlike most other tables, this header is passed to RFE.Encrypt with 2.
            wrtDB.WriteLine(RFE.Encrypt(strUser_QUE_Field_Headers, 2))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' The eight padded columns add up to 111 characters, and a final free-text marker is
        ''' appended after them.
        ''' </summary>
        Public Sub db_User_File_Archive()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_File_Archive_FileName)
            strUser_File_Archive_Field_Headers = Inflate.Inflate("strFile_Name", 30, False, " "c)
            strUser_File_Archive_Field_Headers += Inflate.Inflate("strFile_Directory", 50, False, " "c)
            strUser_File_Archive_Field_Headers += Inflate.Inflate("Type", 5, False, " "c)
            strUser_File_Archive_Field_Headers += Inflate.Inflate("Date", 10, False, " "c)
            strUser_File_Archive_Field_Headers += Inflate.Inflate("Size", 10, False, " "c)
            ' The labels "E " and "C " already carry a trailing space, which makes them exactly as
            ' long as their width of 2.
            strUser_File_Archive_Field_Headers += Inflate.Inflate("E ", 2, False, " "c)
            strUser_File_Archive_Field_Headers += Inflate.Inflate("C ", 2, False, " "c)
            strUser_File_Archive_Field_Headers += Inflate.Inflate("FS", 2, False, " "c)
            ' This last piece skips Inflate.Inflate. The label, three spaces and a note about the
            ' field's size are joined as they are, so its length comes from the literal text and
            ' no width is given.
            strUser_File_Archive_Field_Headers &= "strFile_Data" & "   " & "840 CHARACTERS RESERVED FOR THIS FIELD"
            ' The file archive and servers tables are the ones that pass 1 to RFE.Encrypt.
            wrtDB.WriteLine(RFE.Encrypt(strUser_File_Archive_Field_Headers, 1))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' The widths add up to 190. Six of the columns are one character wide and have empty
        ''' labels, so they hold a blank position in the header.
        ''' </summary>
        Public Sub db_User_Servers()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_Servers_FileName)
            strUser_Servers_Field_Headers = Inflate.Inflate("WANIP_Address", 16, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("LANIP_Address", 16, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("strName", 30, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("Bench", 5, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("Band", 5, False, " "c)
            ' These two blank one-character columns sit between Band and OS Preset.
            strUser_Servers_Field_Headers += Inflate.Inflate("", 1, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("", 1, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("OS Preset", 10, False, " "c)
            ' Name and Pass each get only 4 characters, so their labels fill the column with no
            ' padding left.
            strUser_Servers_Field_Headers += Inflate.Inflate("Name", 4, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("Pass", 4, False, " "c)
            ' Four more blank one-character columns follow before Programs.
            strUser_Servers_Field_Headers += Inflate.Inflate("", 1, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("", 1, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("", 1, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("", 1, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("Programs", 19, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("strDescription", 30, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("Running Ports", 30, False, " "c)
            strUser_Servers_Field_Headers += Inflate.Inflate("Times Hacked", 15, False, " "c)
            wrtDB.WriteLine(RFE.Encrypt(strUser_Servers_Field_Headers, 1))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' The widths add up to 312. That includes the 2-character code columns GM, TM, TE, TL, ML
        ''' and L, and three 60-character text columns for the mission title, the continuation and
        ''' the retaliation.
        ''' </summary>
        Public Sub db_User_Missions()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_Missions_FileName)
            strUser_Missions_Field_Headers = Inflate.Inflate("GM", 2, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("TM", 2, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Funding Company", 30, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Agent Contact", 20, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Target Company", 30, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Target Server", 20, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("TE", 2, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("TL", 2, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("ML", 2, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Mission Title", 60, False, " "c)
            ' L takes 2 characters, even though its label is a single character.
            strUser_Missions_Field_Headers += Inflate.Inflate("L", 2, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Paymt", 5, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("DL", 5, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("FT", 5, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("DOD", 5, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("To be Continued Mission", 60, False, " "c)
            strUser_Missions_Field_Headers += Inflate.Inflate("Retaliation", 60, False, " "c)
            wrtDB.WriteLine(RFE.Encrypt(strUser_Missions_Field_Headers, 3))
            wrtDB.Close()
        End Sub
        ''' <summary>
        ''' This header is not padded at all. Each label is followed by three spaces, and the last
        ''' one is marked "&gt;&gt; Content", so its length is just the length of these literals.
        ''' </summary>
        Public Sub db_User_News()
            Dim wrtDB As New System.IO.StreamWriter(strDatabase_DIR & strUser_News_FileName)
            strUser_News_Field_Headers = "Topic" & "   "
            strUser_News_Field_Headers += "Date" & "   "
            strUser_News_Field_Headers += "Newspaper" & "   "
            strUser_News_Field_Headers += ">> Content"
            wrtDB.WriteLine(RFE.Encrypt(strUser_News_Field_Headers, 3))
            wrtDB.Close()
        End Sub
    End Class

End Module
