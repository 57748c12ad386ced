' Saves the in-memory company table to its database file as fixed-width text, one encrypted line
' per record. The single method opens a writer on the database directory joined with the companies
' file name, writes the encrypted field-header line, then steps through Data_Companies with the
' shared index idxData_Companies. Each active record is built from padded fields in a fixed order
' and passed through RFE.Encrypt with the same argument 3 as the header. The shared index is set
' to zero before the loop and again after it.
Imports System.IO
Imports NorlaLor.DBAdapter

Partial Public Module DBAdapter
    Partial Public Class Write_Database
#Region "Write_Data_Companies"
        ''' <summary>
        ''' Rewrites the whole companies file from the Data_Companies array. The field order and
        ''' widths here define the line layout, so any reader of this file must use the same order.
        ''' </summary>
        Public Sub db_Data_Companies()
            ' The index is shared state, so it is reset here because the loop below counts up from
            ' it until it equals the array length.
            idxData_Companies = 0
            ' The StreamWriter path constructor creates the file or overwrites an existing one, so
            ' the file ends up holding only what this method writes.
            Dim DB_Write As New StreamWriter(strDatabase_DIR & strData_Companies_FileName)

            ' Field Descriptions For Future Manipulation
            DB_Write.WriteLine(RFE.Encrypt(strData_Companies_Field_Headers, 3))

            ' The loop stops when the index equals the first-dimension length. With an empty array
            ' it never runs, and the file holds only the header line.
            While idxData_Companies <> Data_Companies.GetLength(0)
                ' Inactive records are skipped and never written, so they are gone from the file
                ' after the next save.
                If Data_Companies(idxData_Companies).blnActive_Record = True Then
                    Dim strData As String
                    strData = ""
                    ' The Boolean flag goes through cbln_to_int before padding, so it is stored as
                    ' a number in a 3-wide field. If Inflate returns exactly the requested width,
                    ' each record is 3 + 30 + 7×20 + 10 + 40×3 = 303 characters before encryption.
                    strData += Inflate.Inflate(cbln_to_int(Data_Companies(idxData_Companies).blnGame_Company), 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strName, 30, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strSector, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strAgent1, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strAgent2, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strAgent3, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strServer1, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strServer2, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strServer3, 20, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).strServer4, 20, False, " ")
                    ' Assets get a 10-wide field, the only width of 10 in the layout.
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).intAssets, 10, False, " ")
                    ' Aff1 through Aff40 follow in numeric order, each in a 3-wide field, and take
                    ' up the last 120 characters of the record.
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff1, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff2, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff3, 3, False, " ")

                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff4, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff5, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff6, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff7, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff8, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff9, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff10, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff11, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff12, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff13, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff14, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff15, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff16, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff17, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff18, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff19, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff20, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff21, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff22, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff23, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff24, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff25, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff26, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff27, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff28, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff29, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff30, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff31, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff32, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff33, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff34, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff35, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff36, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff37, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff38, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff39, 3, False, " ")
                    strData += Inflate.Inflate(Data_Companies(idxData_Companies).Aff40, 3, False, " ")

                    ' Each record is encrypted on its own and written as a separate line, so
                    ' records stay one per line after the header.
                    DB_Write.WriteLine(RFE.Encrypt(strData, 3))
                End If
                ' The increment sits outside the If so that skipped inactive records still advance
                ' the index.
                idxData_Companies += 1
            End While
            ' The shared index is left at zero for any later code that uses it.
            idxData_Companies = 0
            ' Closing the writer flushes buffered lines to disk and releases the file.
            DB_Write.Close()
        End Sub
#End Region
    End Class

End Module
