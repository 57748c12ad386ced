' Reads and writes a line-based record file made of a fixed identifier line, a header line saying
' whether the body is encrypted by the RFE component and with how many recursions, and then the
' record data. To write, callers fill one dbContainer per record and pass it to Write_Record,
' which joins records with a record delimiter and writes the text in fixed-length lines, each
' encrypted on its own; Close writes out the remainder. Reading reverses this: Read_Record
' decrypts lines into Read_Buffer until a whole record is present, and Read_From_Buffer splits it
' with Parse_to_Array. Only one of reading or writing can be open at a time, and the encryption
' settings cannot be changed while either is open.
Imports System.IO, RFE

''' <summary>
''' Open_Read or Open_Write must succeed before Read_Record or Write_Record do anything, and Close
''' ends either mode.
''' </summary>
Public Class UnvAdapter

    'This class offers the fastest way to store and recenstruct
    'to handle Microsoft Access Databases.  Other database formats
    'have not been tested.  For other formats dbContainer.Add_Item()
    'must be altered.

    Private Const FILE_ID As String = "DBADAPTER 1.1"
    ''' <summary>
    ''' Records are separated by this character and the items inside a record by ITEM_DELIMITER, so
    ''' item text holding either character is split at it when read back.
    ''' </summary>
    Private Const RECORD_DELIMITER As String = "§"
    Private Const NEWL_DELIMITER As String = "¬"
    Private Const ITEM_DELIMITER As String = "¦"
    Private RFE As RFE.RFE
    ''' <summary>
    ''' Passed to every RFE.Encrypt and Decrypt call; it starts at 3, and the property keeps it
    ''' between 1 and 100.
    ''' </summary>
    Private intRecurrsions As Short
    ''' <summary>
    ''' Settings in force before Open_Read; reading a header overwrites them, so Close puts these
    ''' back.
    ''' </summary>
    Private Encryption_Enabled_Backup As Boolean
    Private Encryption_Recursion_Backup As Short
    Private Reader As StreamReader
    Private Writer As StreamWriter
    ''' <summary>
    ''' At most one of these is True, because each Open_ call refuses to run while either is set.
    ''' </summary>
    Private blnRead_Active As Boolean
    Private blnWrite_Active As Boolean
    Private Write_Buffer As String
    ''' <summary>
    ''' Decrypted text not yet returned as records; between calls it may end in a partial record
    ''' with no trailing delimiter.
    ''' </summary>
    Private Read_Buffer As String
    ''' <summary>
    ''' Backs Peek: True from construction and after Close, False while a file is open.
    ''' </summary>
    Private Closed As Boolean
    ''' <summary>
    ''' Write_Buffer is cut into lines of exactly this many characters before encryption; only the
    ''' line written by Close may be shorter.
    ''' </summary>
    Private Const LINE_LENGTH As Short = 900
    ''' <summary>
    ''' The header line is this text, an equals sign and the recursion count, e.g. RFE=TRUE=3, which
    ''' Open_Read splits on '='.
    ''' </summary>
    Private Const DB_ENCRYPTED_ID As String = "RFE=TRUE"
    Private Const DB_DECRYPTED_ID As String = "RFE=FALSE"

    Public Property Encryption_Enabled() As Boolean
        Get
            Return RFE.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' Changes are ignored while a file is open, so the body is never handled with settings
            ' that differ from its header.
            If blnRead_Active = False And blnWrite_Active = False Then
                RFE.Enabled = Value
            End If
        End Set
    End Property

    Public Property Encryption_Recursions() As Short
        Get
            Return intRecurrsions
        End Get
        Set(ByVal Value As Short)
            If blnRead_Active = False And blnWrite_Active = False Then
                ' Clamps to 1..100: 0 or a negative value gives 1, and 250 gives 100.
                If Value > 1 Then
                    If Value < 100 Then
                        intRecurrsions = Value
                    Else
                        intRecurrsions = 100
                    End If
                Else
                    intRecurrsions = 1
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' DirectoryInfo.Create also creates missing parent folders; any exception becomes False.
    ''' </summary>
    Public Function Create_Folder(ByVal strComplete_File_Path As String) As Boolean
        Dim Directory_Info As New DirectoryInfo(strComplete_File_Path)
        Try
            Directory_Info.Create()
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the folder and everything in it; any exception, such as a missing folder, returns
    ''' False.
    ''' </summary>
    Public Function Delete_Folder(ByVal strComplete_File_Path As String) As Boolean
        Dim Directory_Info As New DirectoryInfo(strComplete_File_Path)
        Try
            Directory_Info.Delete(True)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False without entering read mode if a file is already open, the first line isn't
    ''' FILE_ID or the header is malformed; on success the reader sits at the first data line.
    ''' </summary>
    Public Function Open_Read(ByVal strComplete_File_Path As String) As Boolean
        Dim Header_Array(4) As String
        Dim DB_Type_Header As String

        If blnRead_Active = True Or blnWrite_Active = True Then
            Return False
        End If

        Try
            'Open reader.
            Reader = New StreamReader(strComplete_File_Path)
            ' Saved before the header changes the settings, so Close can restore the caller's
            ' values.
            Encryption_Enabled_Backup = Encryption_Enabled
            Encryption_Recursion_Backup = Encryption_Recursions

            'Read header.
            If Not Reader.ReadLine() = FILE_ID Then
                'The database lacks proper headers.
                Reader.Close()
                Return False
            End If

            'Get second header.
            DB_Type_Header = Reader.ReadLine

            ' A blank header line is accepted as an unencrypted file.
            If DB_Type_Header = "" Then
                Encryption_Enabled = False
                GoTo Success
            End If

            'Parse header.
            If Parse_to_Array(DB_Type_Header, Header_Array, "=") = False Then
                Reader.Close()
                Return False
            End If

            ' The parts are the id text, TRUE or FALSE, and the count; RFE=FALSE=0 passes this
            ' check and reaches the unencrypted branch below.
            If Header_Array(1) = "" Or Header_Array(2) = "" Then
                Reader.Close()
                Return False
            End If

            'Check data.
            If Header_Array(1).ToUpper = "TRUE" Then
                If IsNumeric(Header_Array(2)) Then
                    ' With TRUE, a count of 0 or less is rejected; counts above 100 are clamped by
                    ' the property.
                    If CInt(Header_Array(2)) > 0 Then
                        ' These setters still take effect because blnRead_Active is not yet set.
                        Encryption_Enabled = True
                        Encryption_Recursions = CShort(CInt(Header_Array(2)))
                    Else
                        Reader.Close()
                        Return False
                    End If
                Else
                    Reader.Close()
                    Return False
                End If
            Else
                'This database IS NOT encrypted.
                Encryption_Enabled = False
                GoTo Success
            End If

        Catch
            ' Any I/O or conversion error closes the reader and fails the open.
            If Reader IsNot Nothing Then Reader.Close()
            Return False
        End Try

' Reached by falling through after an encrypted header or by GoTo from the unencrypted cases; only
' here does read mode become active.
Success:
        blnRead_Active = True
        Closed = False
        Read_Buffer = ""
        Return True
    End Function

    Public Function Open_Write(ByVal strComplete_File_Path As String) As Boolean
        If blnRead_Active = True Or blnWrite_Active = True Then
            Return False
        End If

        Try
            ' StreamWriter with only a path overwrites any existing file.
            Writer = New StreamWriter(strComplete_File_Path)

            'Write file identification headers.
            Writer.WriteLine(FILE_ID)

            ' The header stays plain text so Open_Read can learn the settings before decrypting
            ' anything.
            If Encryption_Enabled Then
                Writer.WriteLine(DB_ENCRYPTED_ID & "=" & Encryption_Recursions)
            Else
                Writer.WriteLine(DB_DECRYPTED_ID & "=0")
            End If
        Catch
            Return False
        End Try

        blnWrite_Active = True
        Closed = False
        Write_Buffer = ""
        Return True
    End Function

    ''' <summary>
    ''' Fills Items, which the caller sizes, with one record; buffered records are served first, and
    ''' new lines are read only when none is complete.
    ''' </summary>
    Public Function Read_Record(ByRef Items As System.Array) As Boolean
        Dim strBuff As String
        strBuff = ""

        If Read_From_Buffer(Items) Then
            Return True
        End If

        If blnRead_Active Then
            While Reader.Peek <> -1
                ' Each line is decrypted separately, matching Write_Record, which encrypts each
                ' line separately; lines are added until the text holds a record delimiter.
                strBuff += RFE.Decrypt(Reader.ReadLine, intRecurrsions)
                If Occourences(strBuff, RECORD_DELIMITER, True) > 0 Then
                    Read_Buffer += strBuff
                    Return Read_From_Buffer(Items)
                End If
            End While

            ' At end of file the reader is closed first, and leftover buffered text is treated as
            ' a final record by adding a delimiter.
            If Reader.Peek = -1 Then
                Close()
                If Read_Buffer <> "" Then
                    Read_Buffer += RECORD_DELIMITER
                    Return Read_From_Buffer(Items)
                Else
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Takes the first delimited record from Read_Buffer, puts the rest back and splits the record
    ''' into Items; returns False when no complete record is buffered.
    ''' </summary>
    Private Function Read_From_Buffer(ByRef Items As System.Array) As Boolean
        Dim X As Integer
        Dim intLast As Integer
        ' One slot per character plus one, enough for every record the buffer can hold.
        Dim Item_Array(Len(Read_Buffer)) As String
        Dim blnEndOfFile As Boolean

        X = 1

        'Determine whether EOF is reached.
        If Read_Buffer <> "" Then
            ' A buffer ending in a delimiter holds only complete records, so the rebuilt remainder
            ' must keep its trailing delimiter.
            If Mid$(Read_Buffer, Len(Read_Buffer), 1) = RECORD_DELIMITER Then
                blnEndOfFile = True
            End If
        End If

        If Read_Buffer = "" Then
            Return False
        End If

        If Occourences(Read_Buffer, RECORD_DELIMITER, True) > 0 Then
            If Parse_to_Array(Read_Buffer, Item_Array, RECORD_DELIMITER) = False Then
                Read_Buffer = ""
                Return True
            End If
        Else
            Return False
        End If

        Read_Buffer = ""

        ' Everything after the first record is put back into Read_Buffer for later calls.
        ' Empty entries are kept up to the last non-empty one.
        intLast = Item_Array.Length - 1
        While intLast > 0 AndAlso Item_Array(intLast) = ""
            intLast -= 1
        End While
        ' Example: 'A¦1§B¦2§C' splits into A¦1, B¦2 and C; this loop rebuilds 'B¦2§C§', and since
        ' the buffer didn't end in § the trim leaves 'B¦2§C', so C waits to be joined with the
        ' next decrypted lines.
        While X <= intLast
            Read_Buffer += Item_Array(X) & RECORD_DELIMITER
            X += 1
        End While

        If Read_Buffer <> "" Then
            If blnEndOfFile = False Then
                Read_Buffer = Read_Buffer.TrimEnd(RECORD_DELIMITER)
            End If
        End If

        'Parse pulled record.
        If Parse_to_Array(Item_Array(0), Items, ITEM_DELIMITER) Then
            'Send split items to object
            For X = 0 To Items.GetLength(0) - 1
                ' Stored newline markers turn back into CRLF; empty items are left as they are.
                If Items(X) <> "" Then
                    Items(X) = Recreate_Newlines(Items(X))
                End If
            Next
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Appends the container's items and a record delimiter to Write_Buffer and writes every full
    ''' line; e.g. a 2000-character buffer gives two 900-character lines and keeps 200 characters
    ''' for later records or Close.
    ''' </summary>
    Public Sub Write_Record(ByVal Item_Container As dbContainer)

        If blnWrite_Active Then
            Write_Buffer += Item_Container.Get_Item_List & RECORD_DELIMITER
            If Len(Write_Buffer) >= LINE_LENGTH Then
                While Len(Write_Buffer) >= LINE_LENGTH
                    Writer.WriteLine(RFE.Encrypt(Mid$(Write_Buffer, 1, LINE_LENGTH), intRecurrsions))
                    Write_Buffer = Mid(Write_Buffer, LINE_LENGTH + 1, 1000000)
                End While
            End If
        End If

    End Sub

    ''' <summary>
    ''' When writing, flushes the last short line; when reading, restores the settings saved by
    ''' Open_Read. Does nothing if no file is open.
    ''' </summary>
    Public Sub Close()
        If blnWrite_Active Then
            If Write_Buffer <> "" Then
                Writer.WriteLine(RFE.Encrypt(Write_Buffer, intRecurrsions))
                Write_Buffer = ""
            End If
            Writer.Close()
            Closed = True
            blnWrite_Active = False
        End If
        If blnRead_Active Then
            Reader.Close()
            blnRead_Active = False
            ' blnRead_Active is cleared first so these setters are not ignored.
            Encryption_Enabled = Encryption_Enabled_Backup
            Encryption_Recursions = Encryption_Recursion_Backup
            Closed = True
        End If
    End Sub

    ''' <summary>
    ''' Returns Closed rather than looking ahead: True means no file is open.
    ''' </summary>
    Public ReadOnly Property Peek() As Boolean
        Get
            Return Closed
        End Get
    End Property

    ''' <summary>
    ''' Splits Incoming_Data at each strIdentifier into Outgoing from index 0; returns False for
    ''' empty input, for some delimiter-only short input, or when there are more parts than slots.
    ''' Slots past the last part are left untouched.
    ''' </summary>
    Private Function Parse_to_Array(ByVal Incoming_Data As String, ByRef Outgoing As System.Array, ByVal strIdentifier As String) As Boolean
        Dim blnFound As Boolean
        Dim blnWasIdentifier As Boolean
        Dim intOut_Item As Integer
        Dim intSerach_Index As Integer = 1
        Dim intMax_Items As Integer = Outgoing.GetLength(0)
        Dim Original_String As String = Incoming_Data
        Dim lngIdentifier_Length As Short = Len(strIdentifier)

        If Len(Incoming_Data) = 0 Then
            Return False
        End If

        ' Strings of one or two characters are handled directly: 'x', 'xy' and 'x§' give one item,
        ' while '§' and '§x' fail.
        If Len(Incoming_Data) = 1 Then
            If Incoming_Data = strIdentifier Then
                Return False
            Else
                Outgoing(0) = Incoming_Data
                Return True
            End If
        ElseIf Len(Incoming_Data) = 2 Then
            If Mid$(Incoming_Data, 1, 1) <> strIdentifier And Mid$(Incoming_Data, 2, 1) <> strIdentifier Then
                Outgoing(0) = Incoming_Data
                Return True
            ElseIf Mid$(Incoming_Data, 2, 1) = strIdentifier Then
                Outgoing(0) = Mid$(Incoming_Data, 1, 1)
                Return True
            Else
                Return False
            End If
        ElseIf Len(Incoming_Data) <= lngIdentifier_Length Then
            Return False
        End If

        'Ensure extreme identifier end-points
        Dim strTrial As String

        ' A trailing delimiter is added so that every part, the last included, is followed by one.
        If Not Incoming_Data.EndsWith(strIdentifier) Then
            Incoming_Data += strIdentifier
        End If

        strTrial = Incoming_Data
        strTrial = strTrial.Replace(strIdentifier, "")

        ' With the one-character delimiters used here, a length drop of exactly one means the only
        ' delimiter was the trailing one, so the whole text is one part.
        If Len(strTrial) + 1 = Len(Incoming_Data) Then
            Outgoing(0) = strTrial
            Return True
        End If

        ' Example: 'a¦¦b' becomes 'a¦¦b¦'; the delimiter at position 2 stores 'a', the next one
        ' stores '', the text is cut to 'b¦', and after the loop 'b' is stored, giving a, '', b.
        While intSerach_Index < Len(Incoming_Data) - lngIdentifier_Length + 1
            If Mid$(Incoming_Data, intSerach_Index, lngIdentifier_Length) = strIdentifier Then
                If intOut_Item < intMax_Items Then
                    Outgoing(intOut_Item) = Mid$(Incoming_Data, 1, intSerach_Index - 1)
                    If intSerach_Index + lngIdentifier_Length > Len(Incoming_Data) Then
                        Exit While
                    End If
                    intOut_Item += 1
                    blnFound = False
                    blnWasIdentifier = False
                    ' A run of delimiters gives one empty output slot per extra delimiter.
                    While blnFound = False And intSerach_Index < Len(Incoming_Data) - lngIdentifier_Length + 1
                        blnWasIdentifier = True
                        If strIdentifier <> Mid$(Incoming_Data, intSerach_Index + lngIdentifier_Length, lngIdentifier_Length) Then
                            ' Drops the stored part and its delimiters, so the search restarts at
                            ' position 1 of the remaining text.
                            Incoming_Data = Mid$(Incoming_Data, intSerach_Index + lngIdentifier_Length, 50000)
                            blnFound = True
                        Else
                            intSerach_Index += lngIdentifier_Length
                            If intOut_Item < intMax_Items Then
                                Outgoing(intOut_Item) = ""
                                intOut_Item += 1
                            Else
                                Return False
                            End If
                        End If
                    End While
                    If blnFound = False Then
                        Exit While
                    End If

                    intSerach_Index = 1
                Else
                    Return False
                End If
            Else
                intSerach_Index += 1
            End If
        End While

        ' The remaining text is the last part plus its trailing delimiter, which Replace removes.
        If blnFound And Len(Incoming_Data) > 0 Then
            If intOut_Item < intMax_Items Then
                Outgoing(intOut_Item) = Incoming_Data.Replace(strIdentifier, "")
                intOut_Item += 1
            Else
                Return False
            End If
        ElseIf blnWasIdentifier = False And Len(Incoming_Data) > 0 Then
            If intOut_Item < intMax_Items Then
                Outgoing(intOut_Item) = Mid(Incoming_Data, intSerach_Index, 50000)
                intOut_Item += 1
            Else
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reverses dbContainer.Remove_Newlines.
    ''' </summary>
    Private Function Recreate_Newlines(ByVal Incoming_Data As String) As String
        If Incoming_Data <> "" Then
            Return Incoming_Data.Replace(NEWL_DELIMITER, vbCrLf)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Counts overlapping matches by testing every start position, e.g. 'aa' in 'aaa' gives 2; both
    ''' strings are lowercased unless case-sensitive, and empty input or a longer pattern gives 0.
    ''' </summary>
    Private Function Occourences(ByVal strIncoming_String As String, ByVal strMatch_Value As String, Optional ByVal blnCase_Sensitive As Boolean = False) As Short
        Dim intOccourences As Short
        Dim intSerach_Index As Integer = 1

        If Len(strIncoming_String) = 0 Then
            Return 0
        End If
        If Len(strMatch_Value) = 0 Then
            Return 0
        End If

        If blnCase_Sensitive = False Then
            strIncoming_String = strIncoming_String.ToLower
            strMatch_Value = strMatch_Value.ToLower
        End If

        If Len(strMatch_Value) > Len(strIncoming_String) Then
            Return 0
        ElseIf Len(strMatch_Value) = Len(strIncoming_String) Then
            If strMatch_Value = strIncoming_String Then
                Return 1
            Else
                Return 0
            End If
        End If

        While intSerach_Index + Len(strMatch_Value) < Len(strIncoming_String) + 2
            If Mid$(strIncoming_String, intSerach_Index, Len(strMatch_Value)) = strMatch_Value Then
                intOccourences += 1
            End If
            intSerach_Index += 1
        End While

        Return intOccourences

    End Function
    ''' <summary>
    ''' The activation key goes straight to the RFE instance; recursions default to 3 and no file is
    ''' open.
    ''' </summary>
    Public Sub New(Optional ByVal RFE_Encryption_Activation As String = "")
        RFE = New RFE.RFE
        intRecurrsions = 3
        Closed = True

        RFE.Activation_Key = RFE_Encryption_Activation
    End Sub

    ''' <summary>
    ''' Holds one record's items as strings in the order added; Items has 501 slots, and n only
    ''' grows, so each Get_Item_List call returns every item added so far.
    ''' </summary>
    Public Class dbContainer
        Public Const ITEM_DELIMITER As String = "¦"
        Private Items(500) As String
        Private n As Short

        ''' <summary>
        ''' Booleans are stored as '1' or '0'.
        ''' </summary>
        Public Sub Add_Item(ByVal Data As Boolean)
            If Data Then
                Items(n) = "1"
            Else
                Items(n) = "0"
            End If
            n += 1
        End Sub

        'Each time an item is introduced into the database class,
        'it's value, if a string type, is sent to the below function
        'to remove linear or linear+carrage returns as well as
        'translate ITEM_DELIMITERs into usable form.

        'Different methods may be used to substitute line returns.
        'This usually requires a change in UnvAdapter.Recreate_Newlines().

        Public Sub Add_Item(ByVal Data As String)
            Items(n) = Remove_Newlines(Data)
            n += 1
        End Sub
        Public Sub Add_Item(ByVal Data As Short)
            ' The number becomes its decimal text when assigned to the string array.
            Items(n) = CShort(Data)
            n += 1
        End Sub
        Public Sub Add_Item(ByVal Data As Integer)
            Items(n) = CInt(Data)
            n += 1
        End Sub

        ''' <summary>
        ''' Every item is followed by ITEM_DELIMITER, e.g. 'x', 5 and True give 'x¦5¦1¦'; an empty
        ''' container gives an empty string.
        ''' </summary>
        Public Function Get_Item_List() As String
            Dim X As Short
            Dim strGet_Item_List_Buffer As String
            strGet_Item_List_Buffer = ""
            If n = 0 Then
                Return ""
            End If
            For X = 0 To n - 1
                strGet_Item_List_Buffer += Items(X) & ITEM_DELIMITER
            Next
            Return strGet_Item_List_Buffer
        End Function

        Private Function Remove_Newlines(ByVal Incoming_Data As String) As String
            If Incoming_Data <> "" Then
                ' Only CRLF pairs are replaced; a lone CR or LF is stored unchanged.
                Return Incoming_Data.Replace(vbCrLf, NEWL_DELIMITER)
            Else
                Return ""
            End If
        End Function

    End Class
End Class
