' Runs a timed virus scan over the user's archived files while the game is paused. At
' construction, two helpers walk the file archive and the virus list to count scannable files and
' viruses already contained. Load places the shared archive cursor just before the first record,
' and each timer tick moves it to the next scannable file, cleans any infection and refreshes the
' progress display.
Imports System.ComponentModel

Public Class pcq_monitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set when the form is constructed, before Load, so the total stays fixed for the whole scan
    ''' and bounds idxFile.
    ''' </summary>
    Private intTotal_User_Files As Short = Get_Total_Files()
    Private idxFile As Short
    Private intViruses_Quarantined As Short
    Private intViruses_Contained As Short = Get_Viruses_Contained()

    Private Sub pcq_monitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Kernel.PauseGame(True)
        Me.BackgroundImage = GD.GFX.Backdrop_PCQ_Monitor
        Slider_Back.BackgroundImage = GD.GFX.PCQ_Scanning_Bar(0)
        Slider_Top.BackgroundImage = GD.GFX.PCQ_Scanning_Bar(1)
        Slider_Top.Width = 0
        Me.Text = "PCQ Version " & CStr(GD.User_PC(GD.idxUser_PC).intPCQ_Version) & ".0 Active Scan"
        ' Higher benchmarks give faster ticks: a benchmark of 50 gives (1.1 - 0.5) * 750 = 450 ms,
        ' and 100 gives 75 ms.
        Scan.Interval = ((1.1 - GD.User_PC(GD.idxUser_PC).intBenchmark / 100) * 750)

        If GD.Nav.db_User_File_Archive("users", True) = True Then
            ' Steps the cursor back one record so the first "ipnext" in Scan_Tick lands on the
            ' first archive entry.
            GD.idxUser_File_Archive -= 1
            ' With no scannable files the timer never starts, so Scan_Tick never divides by a zero
            ' total.
            Scan.Enabled = (intTotal_User_Files > 0)
        End If
    End Sub

    Private Sub pcq_monitor_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Kernel.PauseGame(False)
        Scan.Enabled = False
    End Sub

    ''' <summary>
    ''' Counts entries that are not directories and whose directory contains "c:", the same test
    ''' Scan_Tick uses to pick files.
    ''' </summary>
    Private Function Get_Total_Files() As Short
        If GD.Nav.db_User_File_Archive("users", True) = True Then
            Do
                If GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Type <> "[DIR]" Then
                    If GD.HAS_Embedded_Value(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory, "c:", False) = True Then
                        Get_Total_Files += 1
                    End If
                End If
            Loop While GD.Nav.db_User_File_Archive("ipnext", True) = True
        End If
    End Function

    Private Function Get_Viruses_Contained() As Short
        If GD.Nav.db_User_Virus("first", True) = True Then
            Do
                If GD.User_Virus(GD.idxUser_Virus).strStatus = "Contained" Then
                    If Kernel.IS_Virus_In_PCQ_Vault(GD.idxUser_Virus) = True Then
                        Get_Viruses_Contained += 1
                    End If
                End If
            Loop While GD.Nav.db_User_Virus("next", True) = True
        End If
    End Function

    Private Sub Scan_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Scan.Tick
        idxFile += 1

        Dim boolFile_Is_Scanable As Boolean
        Dim strVirus_Name As String
        ' The cursor keeps moving until a scannable file is found.
        Do While idxFile <= intTotal_User_Files And boolFile_Is_Scanable = False
            GD.Nav.db_User_File_Archive("ipnext", True)
            If GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Type <> "[DIR]" Then
                If GD.HAS_Embedded_Value(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory, "c:", False) = True Then
                    boolFile_Is_Scanable = True
                End If
            End If
        Loop

        Dim unused As String = ""
        If Kernel.IS_Infected(strVirus_Name, unused) = True Then
            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = Kernel.Remove_Infection_Key(GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data)
            intViruses_Quarantined += 1
            ' The matching virus is set to Contained only if it is not already, so the contained
            ' count cannot rise twice for one virus.
            If GD.Search.db_User_Virus(strVirus_Name, False, True, True) = True Then
                If GD.User_Virus(GD.idxUser_Virus).strStatus <> "Contained" Then
                    GD.User_Virus(GD.idxUser_Virus).strStatus = "Contained"
                    intViruses_Contained += 1
                End If
            End If
        End If

        ' Clamped so the bar and percentage never pass 100%.
        If idxFile > intTotal_User_Files Then idxFile = intTotal_User_Files
        ' For example, the 3rd of 12 files on a 200-pixel bar gives a width of 50.
        Slider_Top.Width = (idxFile / intTotal_User_Files) * Slider_Back.Width
        lblCurrently_Scanning.Text = GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Directory & _
        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Name
        lblScan_Percent.Text = FormatPercent(idxFile / intTotal_User_Files, 1, TriState.False)
        lblViruses_Contained.Text = "Viruses Contained   : " & CStr(intViruses_Contained)
        lblViruses_Removed.Text = "Viruses Quarantined : " & CStr(intViruses_Quarantined)
        ' Reaching the last counted file ends the scan and stops further ticks.
        If idxFile = intTotal_User_Files Then
            lblCurrently_Scanning.Text = "Virus Scan Finnished"
            Scan.Enabled = False
        End If
    End Sub
End Class
