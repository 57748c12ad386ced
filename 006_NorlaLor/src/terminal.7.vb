' Completes the final mission. It looks up five defense server IPs, calls
' Kernel.Generate_Apocalypse and queues user event 45 at Kernel.FutureTime(0, 1, 0), and both of
' these run whatever blnfail is. Unless blnfail is True, it then builds a file archive on each
' server and writes the user's IONIX password into one tagged file per server. It returns True
' only when all five archives are built and every server and tagged file is found. A missing
' server or file returns False at once, and files already edited on earlier servers stay changed.
Partial Public Class terminal
    Inherits System.Windows.Forms.Form


#Region "Modules"

    Private Function Complete_Last_Mission(Optional blnfail As Boolean = False)

        Dim strTempIP As String

        Dim USA_DEFENSE As String = Kernel.Retrieve_USA_DEFENSE_IP()
        Dim UK_DEFENSE As String = Kernel.Retrieve_UK_DEFENSE_IP()
        Dim GERMAN_DEFENSE As String = Kernel.Retrieve_GERMAN_DEFENSE_IP()
        Dim FRENCH_DEFENSE As String = Kernel.Retrieve_FRENCH_DEFENSE_IP()
        Dim RUSSIAN_DEFENSE As String = Kernel.Retrieve_RUSSIAN_DEFENSE_IP()

        Kernel.Generate_Apocalypse()
        GD.Add.db_User_QUE(45, Kernel.FutureTime(0, 1, 0))

        ' With blnfail True nothing further runs, so only the apocalypse and the queued event take
        ' effect.
        If blnfail = True Then

        Else
            ' AndAlso stops at the first server whose archive generation does not return True, so
            ' later servers get no archive and none of the password edits below run.
            If Kernel.Generate_Server_File_Archive(USA_DEFENSE, "PastTime", "1 Week") = True _
            AndAlso Kernel.Generate_Server_File_Archive(UK_DEFENSE, "PastTime", "1 Week") = True _
            AndAlso Kernel.Generate_Server_File_Archive(GERMAN_DEFENSE, "PastTime", "1 Week") = True _
            AndAlso Kernel.Generate_Server_File_Archive(FRENCH_DEFENSE, "PastTime", "1 Week") = True _
            AndAlso Kernel.Generate_Server_File_Archive(RUSSIAN_DEFENSE, "PastTime", "1 Week") = True Then

                ' Each block below repeats the same steps for one server with its own tag string:
                ' find the server, find the tagged file in its archive, then edit that file.
                strTempIP = USA_DEFENSE
                If GD.Search.db_User_Servers(strTempIP) = True Then
                    If GD.Search.db_User_File_Archive_MCFTags("33680", strTempIP, False, True) = True Then

                        ' The edit is applied at GD.idxUser_File_Archive, so the search just above
                        ' must have left that index on the matched file. Every "=" in the file
                        ' gets the password appended after it, so with password abc a line key=
                        ' becomes key=abc.
                        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = _
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data.Replace("=", "=" & GD.User_Data(GD.idxUser_Data).strIONIX_Password)

                    Else
                        ' Returning here leaves earlier servers' edits in place, and the archive
                        ' is not sorted on this path.
                        Return False
                    End If
                Else
                    Return False
                End If

                strTempIP = UK_DEFENSE
                If GD.Search.db_User_Servers(strTempIP) = True Then
                    If GD.Search.db_User_File_Archive_MCFTags("78146", strTempIP, False, True) = True Then

                        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = _
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data.Replace("=", "=" & GD.User_Data(GD.idxUser_Data).strIONIX_Password)

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

                strTempIP = GERMAN_DEFENSE
                If GD.Search.db_User_Servers(strTempIP) = True Then
                    If GD.Search.db_User_File_Archive_MCFTags("12581", strTempIP, False, True) = True Then

                        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = _
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data.Replace("=", "=" & GD.User_Data(GD.idxUser_Data).strIONIX_Password)

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

                strTempIP = FRENCH_DEFENSE
                If GD.Search.db_User_Servers(strTempIP) = True Then
                    If GD.Search.db_User_File_Archive_MCFTags("13370", strTempIP, False, True) = True Then

                        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = _
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data.Replace("=", "=" & GD.User_Data(GD.idxUser_Data).strIONIX_Password)

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

                strTempIP = RUSSIAN_DEFENSE
                If GD.Search.db_User_Servers(strTempIP) = True Then
                    If GD.Search.db_User_File_Archive_MCFTags("46125", strTempIP, False, True) = True Then

                        GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data = _
                            GD.User_File_Archive(GD.idxUser_File_Archive).strFile_Data.Replace("=", "=" & GD.User_Data(GD.idxUser_Data).strIONIX_Password)

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

                ' Sorting happens only on the full-success path, after all five files have been
                ' edited.
                GD.Sort.db_User_File_Archive()
                Return True
            End If
        End If

    End Function

#End Region

End Class
