Imports Microsoft.Win32
Imports System.Drawing

''' <summary>
''' Members of a Module are shared, so callers write Tools.Sort_Numbers(...) with no instance.
''' The nested classes do their work in Default properties, so an instance is called like a
''' function, e.g. Dim t As New Truncate : t("abcdef", 3).
''' </summary>
Public Module Tools

    ''' <summary>
    ''' This path is relative to HKEY_CURRENT_USER. Create_Reg_Key and the one-argument
    ''' Return_Reg_Key both work under this key, so changing it leaves values saved by earlier
    ''' runs behind.
    ''' </summary>
    Public Const strApplication_Registry_Path As String = "SOFTWARE\NorlaLor\"

#Region "Sorting"

    ''' <summary>
    ''' Sorts Data_Array in place, ascending, with a two-way bubble pass (up, then down) that
    ''' repeats until a pass swaps nothing. 0 counts as a blank, so blanks, including real zero
    ''' values, are pushed to the top end. With blnRemove_Duplicates each extra copy becomes 0
    ''' and ends up there too, so the length never changes. Example: {3, 3, 1} becomes {1, 3,
    ''' 0}. Element access on a plain System.Array is late bound, so this needs Option Strict
    ''' Off.
    ''' </summary>
    Public Sub Sort_Numbers(ByRef Data_Array As Array, Optional ByVal blnRemove_Duplicates As Boolean = True)

        'var declarations
        Dim Array_Size As Integer
        Dim Counter As Integer
        Dim Lowest_Pos As Integer
        Dim Highest_Pos As Integer
        Dim Lowest_Moved_Pos As Integer
        ' Stays True only while the last pass swapped something. An empty or one-element array
        ' runs one forward pass with no swap and leaves at once.
        Dim bool_FirstTime As Boolean = True

        'the ubound and lower_bound of a vector are the same
        Array_Size = Data_Array.GetLength(0)
        Lowest_Pos = 0

        'sort both the 
        While bool_FirstTime = True

            'reset values
            bool_FirstTime = False

            'for all the elements within the desired range
            For Counter = Lowest_Pos To (Data_Array.GetLength(0) - 2) Step 1

                'get rid of blank elements
                If Not Data_Array(Counter + 1) = 0 Then

                    'dont do the following if the array is not properly populated
                    If Not Data_Array(Counter) = 0 Then

                        'we have 2 matches
                        If Data_Array(Counter) = Data_Array(Counter + 1) Then

                            'blnRemove the duplicate element
                            If blnRemove_Duplicates = True Then

                                'remove and sort
                                Data_Array(Counter) = 0
                                ' The first copy is blanked before the swap, so the kept copy
                                ' lands at Counter and the 0 moves up to Counter + 1. The next
                                ' comparison keeps pushing it toward the end.
                                Array.Reverse(Data_Array, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True

                            End If

                        Else

                            'if current element is bigger than the next one
                            If Data_Array(Counter) > Data_Array(Counter + 1) Then
                                'reverse the 2 of them
                                Array.Reverse(Data_Array, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True
                            End If

                        End If

                        'if the ellement deserves special consideration, reverse it
                    Else

                        'reverse the 2 of them
                        Array.Reverse(Data_Array, Counter, 2)
                        ' A 0 with a non-zero above it is always swapped, whatever the other
                        ' value is, which is what carries blanks past larger numbers to the
                        ' end.
                        Highest_Pos = Counter
                        bool_FirstTime = True

                    End If

                End If

            Next Counter

            ' The last forward swap was at Highest_Pos, so the slots from Highest_Pos + 1
            ' upward are sorted and the downward pass starts below them. Each forward pass
            ' still runs to the top end, so a blank made by a removed duplicate rides past them.
            Array_Size = Highest_Pos + 1

            'if the order must be changed and further sorting is required
            If bool_FirstTime = True Then

                'deskip the below topmost loop
                bool_FirstTime = False

                'push from the top
                For Counter = (Array_Size - 1) To Lowest_Pos Step -1

                    'get rid of blank elements
                    If Not Data_Array(Counter + 1) = 0 Then

                        'dont do the following if the array is not properly populated
                        If Not Data_Array(Counter) = 0 Then

                            'we have 2 matches
                            If Data_Array(Counter) = Data_Array(Counter + 1) Then

                                'blnRemove the duplicate element
                                If blnRemove_Duplicates = True Then

                                    'remove and sort
                                    Data_Array(Counter) = 0
                                    Array.Reverse(Data_Array, Counter, 2)
                                    ' Counting downward, the last swap recorded is the lowest
                                    ' one. Slots below Lowest_Moved_Pos are then final, and
                                    ' the next forward pass starts there.
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If

                                'if current element is bigger than the next one
                            Else

                                'if current element is bigger than the next one
                                If Data_Array(Counter) > Data_Array(Counter + 1) Then

                                    'reverse the 2 of them
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If
                            End If

                        Else    'if the ellement deserves special consideration, reverse it

                            'reverse the 2 of them
                            Array.Reverse(Data_Array, Counter, 2)
                            Lowest_Moved_Pos = Counter
                            bool_FirstTime = True

                        End If

                    End If

                Next Counter
                'now we know the lowest position from which to retreat
                Lowest_Pos = Lowest_Moved_Pos

            End If

        End While

    End Sub

    ''' <summary>
    ''' Same sort as the one-array version, but every swap is repeated on With_Respect1 so its
    ''' entries stay paired with Data_Array by index. With_Respect1 must be at least as long as
    ''' Data_Array, or Array.Reverse throws once a swap reaches past its end.
    ''' </summary>
    Public Sub Sort_Numbers(ByRef Data_Array As Array, ByRef With_Respect1 As System.Array, Optional ByVal blnRemove_Duplicates As Boolean = True)

        'var declarations
        Dim Array_Size As Integer
        Dim Counter As Integer
        Dim Lowest_Pos As Integer
        Dim Highest_Pos As Integer
        Dim Lowest_Moved_Pos As Integer
        Dim bool_FirstTime As Boolean = True

        'the ubound and lower_bound of a vector are the same
        Array_Size = Data_Array.GetLength(0)
        Lowest_Pos = 0

        'sort both the 
        While bool_FirstTime = True

            'reset values
            bool_FirstTime = False

            'for all the elements within the desired range
            For Counter = Lowest_Pos To (Data_Array.GetLength(0) - 2) Step 1

                'get rid of blank elements
                If Not Data_Array(Counter + 1) = 0 Then

                    'dont do the following if the array is not properly populated
                    If Not Data_Array(Counter) = 0 Then

                        'we have 2 matches
                        If Data_Array(Counter) = Data_Array(Counter + 1) Then

                            'blnRemove the duplicate element
                            If blnRemove_Duplicates = True Then

                                'remove and sort
                                Data_Array(Counter) = 0
                                ' The partner of the blanked copy is set to 0 with it, so only
                                ' the partner of the copy that sat higher in the array
                                ' survives.
                                With_Respect1(Counter) = 0
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True

                            End If

                        Else

                            'if current element is bigger than the next one
                            If Data_Array(Counter) > Data_Array(Counter + 1) Then
                                'reverse the 2 of them
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True
                            End If

                        End If

                        'if the ellement deserves special consideration, reverse it
                    Else

                        'reverse the 2 of them
                        Array.Reverse(Data_Array, Counter, 2)
                        Array.Reverse(With_Respect1, Counter, 2)
                        Highest_Pos = Counter
                        bool_FirstTime = True

                    End If

                End If

            Next Counter

            ' As in the one-array version, the downward pass starts below the last forward
            ' swap.
            Array_Size = Highest_Pos + 1

            'if the order must be changed and further sorting is required
            If bool_FirstTime = True Then

                'deskip the below topmost loop
                bool_FirstTime = False

                'push from the top
                For Counter = (Array_Size - 1) To Lowest_Pos Step -1

                    'get rid of blank elements
                    If Not Data_Array(Counter + 1) = 0 Then

                        'dont do the following if the array is not properly populated
                        If Not Data_Array(Counter) = 0 Then

                            'we have 2 matches
                            If Data_Array(Counter) = Data_Array(Counter + 1) Then

                                'blnRemove the duplicate element
                                If blnRemove_Duplicates = True Then

                                    'remove and sort
                                    Data_Array(Counter) = 0
                                    With_Respect1(Counter) = 0
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If

                                'if current element is bigger than the next one
                            Else

                                'if current element is bigger than the next one
                                If Data_Array(Counter) > Data_Array(Counter + 1) Then

                                    'reverse the 2 of them
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If
                            End If

                        Else    'if the ellement deserves special consideration, reverse it

                            'reverse the 2 of them
                            Array.Reverse(Data_Array, Counter, 2)
                            Array.Reverse(With_Respect1, Counter, 2)
                            Lowest_Moved_Pos = Counter
                            bool_FirstTime = True

                        End If

                    End If

                Next Counter
                'now we know the lowest position from which to retreat
                Lowest_Pos = Lowest_Moved_Pos

            End If

        End While

    End Sub

#End Region 'Sorting

#Region "Sort_Strings"

    ''' <summary>
    ''' String twin of Sort_Numbers: "" is the blank that moves to the end, and removed
    ''' duplicates become "". Order follows the file's Option Compare setting (Binary puts "B"
    ''' before "a"). Example with duplicates removed: {"b", "", "a", "b"} becomes {"a", "b", "",
    ''' ""}.
    ''' </summary>
    Public Sub Sort_Strings(ByRef Data_Array As Array, Optional ByVal blnRemove_Duplicates As Boolean = True)

        'var declarations
        Dim Array_Size As Integer
        Dim Counter As Integer
        Dim Lowest_Pos As Integer
        Dim Highest_Pos As Integer
        Dim Lowest_Moved_Pos As Integer
        Dim bool_FirstTime As Boolean = True

        'the ubound and lower_bound of a vector are the same
        Array_Size = Data_Array.GetLength(0)
        Lowest_Pos = 0

        'sort both the 
        While bool_FirstTime = True

            'reset values
            bool_FirstTime = False

            'for all the elements within the desired range
            For Counter = Lowest_Pos To (Data_Array.GetLength(0) - 2) Step 1

                'get rid of blank elements
                If Not Data_Array(Counter + 1) = "" Then

                    'dont do the following if the array is not properly populated
                    If Not Data_Array(Counter) = "" Then

                        'we have 2 matches
                        If Data_Array(Counter) = Data_Array(Counter + 1) Then

                            'blnRemove the duplicate element
                            If blnRemove_Duplicates = True Then

                                'remove and sort
                                Data_Array(Counter) = ""
                                ' As with numbers, the kept copy stays at Counter and the
                                ' blank moves on upward.
                                Array.Reverse(Data_Array, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True

                            End If

                        Else

                            'if current element is bigger than the next one
                            If Data_Array(Counter) > Data_Array(Counter + 1) Then
                                'reverse the 2 of them
                                Array.Reverse(Data_Array, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True
                            End If

                        End If

                        'if the ellement deserves special consideration, reverse it
                    Else

                        'reverse the 2 of them
                        Array.Reverse(Data_Array, Counter, 2)
                        Highest_Pos = Counter
                        bool_FirstTime = True

                    End If

                End If

            Next Counter

            Array_Size = Highest_Pos + 1

            'if the order must be changed and further sorting is required
            If bool_FirstTime = True Then

                'deskip the below topmost loop
                bool_FirstTime = False

                'push from the top
                For Counter = (Array_Size - 1) To Lowest_Pos Step -1

                    'get rid of blank elements
                    If Not Data_Array(Counter + 1) = "" Then

                        'dont do the following if the array is not properly populated
                        If Not Data_Array(Counter) = "" Then

                            'we have 2 matches
                            If Data_Array(Counter) = Data_Array(Counter + 1) Then

                                'blnRemove the duplicate element
                                If blnRemove_Duplicates = True Then

                                    'remove and sort
                                    Data_Array(Counter) = ""
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If

                                'if current element is bigger than the next one
                            Else

                                'if current element is bigger than the next one
                                If Data_Array(Counter) > Data_Array(Counter + 1) Then

                                    'reverse the 2 of them
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If
                            End If

                        Else    'if the ellement deserves special consideration, reverse it

                            'reverse the 2 of them
                            Array.Reverse(Data_Array, Counter, 2)
                            Lowest_Moved_Pos = Counter
                            bool_FirstTime = True

                        End If

                    End If

                Next Counter

                'now we know the lowest position from which to retreat
                Lowest_Pos = Lowest_Moved_Pos

            End If

        End While

    End Sub

    ''' <summary>
    ''' One partner array. Each swap and each blanking with "" is repeated on With_Respect1,
    ''' which must be at least as long as Data_Array.
    ''' </summary>
    Public Sub Sort_Strings(ByRef Data_Array As Array, ByRef With_Respect1 As System.Array, Optional ByVal blnRemove_Duplicates As Boolean = True)

        'var declarations
        Dim Array_Size As Integer
        Dim Counter As Integer
        Dim Lowest_Pos As Integer
        Dim Highest_Pos As Integer
        Dim Lowest_Moved_Pos As Integer
        Dim bool_FirstTime As Boolean = True

        'the ubound and lower_bound of a vector are the same
        Array_Size = Data_Array.GetLength(0)
        Lowest_Pos = 0

        'sort both the 
        While bool_FirstTime = True

            'reset values
            bool_FirstTime = False

            'for all the elements within the desired range
            For Counter = Lowest_Pos To (Data_Array.GetLength(0) - 2) Step 1

                'get rid of blank elements
                If Not Data_Array(Counter + 1) = "" Then

                    'dont do the following if the array is not properly populated
                    If Not Data_Array(Counter) = "" Then

                        'we have 2 matches
                        If Data_Array(Counter) = Data_Array(Counter + 1) Then

                            'blnRemove the duplicate element
                            If blnRemove_Duplicates = True Then

                                'remove and sort
                                Data_Array(Counter) = ""
                                ' The partner of the blanked copy is cleared with it, and the
                                ' partner of the surviving copy is kept.
                                With_Respect1(Counter) = ""
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True

                            End If

                        Else

                            'if current element is bigger than the next one
                            If Data_Array(Counter) > Data_Array(Counter + 1) Then
                                'reverse the 2 of them
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True
                            End If

                        End If

                        'if the ellement deserves special consideration, reverse it
                    Else

                        'reverse the 2 of them
                        Array.Reverse(Data_Array, Counter, 2)
                        Array.Reverse(With_Respect1, Counter, 2)
                        Highest_Pos = Counter
                        bool_FirstTime = True

                    End If

                End If

            Next Counter

            Array_Size = Highest_Pos + 1

            'if the order must be changed and further sorting is required
            If bool_FirstTime = True Then

                'deskip the below topmost loop
                bool_FirstTime = False

                'push from the top
                For Counter = (Array_Size - 1) To Lowest_Pos Step -1

                    'get rid of blank elements
                    If Not Data_Array(Counter + 1) = "" Then

                        'dont do the following if the array is not properly populated
                        If Not Data_Array(Counter) = "" Then

                            'we have 2 matches
                            If Data_Array(Counter) = Data_Array(Counter + 1) Then

                                'blnRemove the duplicate element
                                If blnRemove_Duplicates = True Then

                                    'remove and sort
                                    Data_Array(Counter) = ""
                                    With_Respect1(Counter) = ""
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If

                                'if current element is bigger than the next one
                            Else

                                'if current element is bigger than the next one
                                If Data_Array(Counter) > Data_Array(Counter + 1) Then

                                    'reverse the 2 of them
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If
                            End If

                        Else    'if the ellement deserves special consideration, reverse it

                            'reverse the 2 of them
                            Array.Reverse(Data_Array, Counter, 2)
                            Array.Reverse(With_Respect1, Counter, 2)
                            Lowest_Moved_Pos = Counter
                            bool_FirstTime = True

                        End If

                    End If

                Next Counter

                'now we know the lowest position from which to retreat
                Lowest_Pos = Lowest_Moved_Pos

            End If

        End While

    End Sub

    ''' <summary>
    ''' Two partner arrays, each handled exactly like With_Respect1 in the single-partner
    ''' version. All of them must be at least as long as Data_Array.
    ''' </summary>
    Public Sub Sort_Strings(ByRef Data_Array As Array, ByRef With_Respect1 As System.Array, ByRef With_Respect2 As System.Array, Optional ByVal blnRemove_Duplicates As Boolean = True)

        'var declarations
        Dim Array_Size As Integer
        Dim Counter As Integer
        Dim Lowest_Pos As Integer
        Dim Highest_Pos As Integer
        Dim Lowest_Moved_Pos As Integer
        Dim bool_FirstTime As Boolean = True

        'the ubound and lower_bound of a vector are the same
        Array_Size = Data_Array.GetLength(0)
        Lowest_Pos = 0

        'sort both the 
        While bool_FirstTime = True

            'reset values
            bool_FirstTime = False

            'for all the elements within the desired range
            For Counter = Lowest_Pos To (Data_Array.GetLength(0) - 2) Step 1

                'get rid of blank elements
                If Not Data_Array(Counter + 1) = "" Then

                    'dont do the following if the array is not properly populated
                    If Not Data_Array(Counter) = "" Then

                        'we have 2 matches
                        If Data_Array(Counter) = Data_Array(Counter + 1) Then

                            'blnRemove the duplicate element
                            If blnRemove_Duplicates = True Then

                                'remove and sort
                                Data_Array(Counter) = ""
                                With_Respect1(Counter) = ""
                                With_Respect2(Counter) = ""
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Array.Reverse(With_Respect2, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True

                            End If

                        Else

                            'if current element is bigger than the next one
                            If Data_Array(Counter) > Data_Array(Counter + 1) Then
                                'reverse the 2 of them
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Array.Reverse(With_Respect2, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True
                            End If

                        End If

                        'if the ellement deserves special consideration, reverse it
                    Else

                        'reverse the 2 of them
                        Array.Reverse(Data_Array, Counter, 2)
                        Array.Reverse(With_Respect1, Counter, 2)
                        Array.Reverse(With_Respect2, Counter, 2)
                        Highest_Pos = Counter
                        bool_FirstTime = True

                    End If

                End If

            Next Counter

            Array_Size = Highest_Pos + 1

            'if the order must be changed and further sorting is required
            If bool_FirstTime = True Then

                'deskip the below topmost loop
                bool_FirstTime = False

                'push from the top
                For Counter = (Array_Size - 1) To Lowest_Pos Step -1

                    'get rid of blank elements
                    If Not Data_Array(Counter + 1) = "" Then

                        'dont do the following if the array is not properly populated
                        If Not Data_Array(Counter) = "" Then

                            'we have 2 matches
                            If Data_Array(Counter) = Data_Array(Counter + 1) Then

                                'blnRemove the duplicate element
                                If blnRemove_Duplicates = True Then

                                    'remove and sort
                                    Data_Array(Counter) = ""
                                    With_Respect1(Counter) = ""
                                    With_Respect2(Counter) = ""
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Array.Reverse(With_Respect2, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If

                                'if current element is bigger than the next one
                            Else

                                'if current element is bigger than the next one
                                If Data_Array(Counter) > Data_Array(Counter + 1) Then

                                    'reverse the 2 of them
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Array.Reverse(With_Respect2, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If
                            End If

                        Else    'if the ellement deserves special consideration, reverse it

                            'reverse the 2 of them
                            Array.Reverse(Data_Array, Counter, 2)
                            Array.Reverse(With_Respect1, Counter, 2)
                            Array.Reverse(With_Respect2, Counter, 2)
                            Lowest_Moved_Pos = Counter
                            bool_FirstTime = True

                        End If

                    End If

                Next Counter

                'now we know the lowest position from which to retreat
                Lowest_Pos = Lowest_Moved_Pos

            End If

        End While

    End Sub

    ''' <summary>
    ''' Three partner arrays, with the same rules as the two-partner version.
    ''' </summary>
    Public Sub Sort_Strings(ByRef Data_Array As Array, ByRef With_Respect1 As Array, ByRef With_Respect2 As Array, ByRef With_Respect3 As System.Array, Optional ByVal blnRemove_Duplicates As Boolean = True)

        'var declarations
        Dim Array_Size As Integer
        Dim Counter As Integer
        Dim Lowest_Pos As Integer
        Dim Highest_Pos As Integer
        Dim Lowest_Moved_Pos As Integer
        Dim bool_FirstTime As Boolean = True

        'the ubound and lower_bound of a vector are the same
        Array_Size = Data_Array.GetLength(0)
        Lowest_Pos = 0

        'sort both the 
        While bool_FirstTime = True

            'reset values
            bool_FirstTime = False

            'for all the elements within the desired range
            For Counter = Lowest_Pos To (Data_Array.GetLength(0) - 2) Step 1

                'get rid of blank elements
                If Not Data_Array(Counter + 1) = "" Then

                    'dont do the following if the array is not properly populated
                    If Not Data_Array(Counter) = "" Then

                        'we have 2 matches
                        If Data_Array(Counter) = Data_Array(Counter + 1) Then

                            'blnRemove the duplicate element
                            If blnRemove_Duplicates = True Then

                                'remove and sort
                                Data_Array(Counter) = ""
                                With_Respect1(Counter) = ""
                                With_Respect2(Counter) = ""
                                With_Respect3(Counter) = ""
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Array.Reverse(With_Respect2, Counter, 2)
                                Array.Reverse(With_Respect3, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True

                            End If

                        Else

                            'if current element is bigger than the next one
                            If Data_Array(Counter) > Data_Array(Counter + 1) Then
                                'reverse the 2 of them
                                Array.Reverse(Data_Array, Counter, 2)
                                Array.Reverse(With_Respect1, Counter, 2)
                                Array.Reverse(With_Respect2, Counter, 2)
                                Array.Reverse(With_Respect3, Counter, 2)
                                Highest_Pos = Counter
                                bool_FirstTime = True
                            End If

                        End If

                        'if the ellement deserves special consideration, reverse it
                    Else

                        'reverse the 2 of them
                        Array.Reverse(Data_Array, Counter, 2)
                        Array.Reverse(With_Respect1, Counter, 2)
                        Array.Reverse(With_Respect2, Counter, 2)
                        Array.Reverse(With_Respect3, Counter, 2)
                        Highest_Pos = Counter
                        bool_FirstTime = True

                    End If

                End If

            Next Counter

            Array_Size = Highest_Pos + 1

            'if the order must be changed and further sorting is required
            If bool_FirstTime = True Then

                'deskip the below topmost loop
                bool_FirstTime = False

                'push from the top
                For Counter = (Array_Size - 1) To Lowest_Pos Step -1

                    'get rid of blank elements
                    If Not Data_Array(Counter + 1) = "" Then

                        'dont do the following if the array is not properly populated
                        If Not Data_Array(Counter) = "" Then

                            'we have 2 matches
                            If Data_Array(Counter) = Data_Array(Counter + 1) Then

                                'blnRemove the duplicate element
                                If blnRemove_Duplicates = True Then

                                    'remove and sort
                                    Data_Array(Counter) = ""
                                    With_Respect1(Counter) = ""
                                    With_Respect2(Counter) = ""
                                    With_Respect3(Counter) = ""
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Array.Reverse(With_Respect2, Counter, 2)
                                    Array.Reverse(With_Respect3, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If

                                'if current element is bigger than the next one
                            Else

                                'if current element is bigger than the next one
                                If Data_Array(Counter) > Data_Array(Counter + 1) Then

                                    'reverse the 2 of them
                                    Array.Reverse(Data_Array, Counter, 2)
                                    Array.Reverse(With_Respect1, Counter, 2)
                                    Array.Reverse(With_Respect2, Counter, 2)
                                    Array.Reverse(With_Respect3, Counter, 2)
                                    Lowest_Moved_Pos = Counter
                                    bool_FirstTime = True

                                End If
                            End If

                        Else    'if the ellement deserves special consideration, reverse it

                            'reverse the 2 of them
                            Array.Reverse(Data_Array, Counter, 2)
                            Array.Reverse(With_Respect1, Counter, 2)
                            Array.Reverse(With_Respect2, Counter, 2)
                            Array.Reverse(With_Respect3, Counter, 2)
                            Lowest_Moved_Pos = Counter
                            bool_FirstTime = True

                        End If

                    End If

                Next Counter

                'now we know the lowest position from which to retreat
                Lowest_Pos = Lowest_Moved_Pos
            End If

        End While

    End Sub

#End Region 'Sort_Strings

    Public Class String_Manip

        Public Class Inflate
            ''' <summary>
            ''' Cuts Incoming_Data to Desired_Length, then pads it with Pad_Character to exactly
            ''' that length, on the right unless Pad_Left is set. Examples: ("abcdef", 4) gives
            ''' "abcd", ("abc", 5) gives "abc  ", and ("7", 3, True, "0"c) gives "007". Since
            ''' Len(Nothing) is 0, Nothing with a Desired_Length above 0 gives a string made
            ''' only of pad characters.
            ''' </summary>
            Default Public ReadOnly Property Inflate(ByVal Incoming_Data As String _
                        , ByVal Desired_Length As Integer _
                        , Optional ByVal Pad_Left As Boolean = False _
                        , Optional ByVal Pad_Character As Char = " "c) As String

                Get

                    'reduce to the right size where possible
                    Incoming_Data = Trunc(Incoming_Data, Desired_Length)

                    'and then fill anything left
                    If Pad_Left = False Then

                        'normal padding
                        Do While Len(Incoming_Data) < Desired_Length

                            'plah
                            Incoming_Data &= Pad_Character

                        Loop

                    Else

                        'RD padding
                        Do While Len(Incoming_Data) < Desired_Length

                            'plah
                            Incoming_Data = Pad_Character & Incoming_Data

                        Loop

                    End If

                    Return Incoming_Data

                End Get

            End Property
        End Class

        ''' <summary>
        ''' Pads with spaces on the right only. Unlike Inflate it never shortens, so text
        ''' already at or over Desired_Length is returned unchanged.
        ''' </summary>
        Public Class PadRight
            Default Public ReadOnly Property Pad(ByVal Incoming_Data As String, ByVal Desired_Length As Integer) As String

                Get

                    Do While Len(Incoming_Data) < Desired_Length

                        'plah
                        Incoming_Data &= " "

                    Loop

                    Return Incoming_Data

                End Get

            End Property
        End Class

        ''' <summary>
        ''' Left-side twin of PadRight: ("42", 5) gives "   42", and longer text is not cut.
        ''' </summary>
        Public Class PadLeft
            Default Public ReadOnly Property Pad(ByVal Incoming_Data As String, ByVal Desired_Length As Integer) As String

                Get

                    Do While Len(Incoming_Data) < Desired_Length

                        'plah
                        Incoming_Data = " " & Incoming_Data

                    Loop

                    Return Incoming_Data

                End Get

            End Property
        End Class

        ''' <summary>
        ''' Keeps the first Desired_Length characters: ("abcdef", 3) gives "abc", and shorter
        ''' text is returned as is.
        ''' </summary>
        Public Class Truncate
            Default Public ReadOnly Property Truncate(ByVal Incoming_Data As String, ByVal Desired_Length As Integer) As String

                Get

                    Return Trunc(Incoming_Data, Desired_Length)

                End Get

            End Property
        End Class

        Public Class Multiline_Converter

#Region "Customize byRef"
            ''' <summary>
            ''' Converts between real line breaks (CR+LF) and the two-character text \n. By
            ''' default \n becomes CR+LF for a multiline box. With blnConvert_From_Lines, CR+LF
            ''' becomes \n, and with blnAuto_Trim_Each_Line each line is also trimmed and every
            ''' line, the last one included, ends with \n. Example of the trimmed form: "a "
            ''' &amp; vbCrLf &amp; " b" gives "a\nb\n". A lone CR or LF is left alone.
            ''' </summary>
            Default Public ReadOnly Property Converter(ByVal Incoming_Data As String _
                    , Optional ByVal blnConvert_From_Lines As Boolean = False _
                    , Optional ByVal blnAuto_Trim_Each_Line As Boolean = False) As String

                Get

                    'var declarations
                    Dim strConversion_SQL As String = ""
                    ' A fresh array on each call matters here. Parse_to_Array only fills slots
                    ' from 0 upward, and the rebuild loop stops at the first slot still
                    ' Nothing, which compares equal to "". If the text splits into more pieces
                    ' than the 10001 slots, Parse_to_Array returns False.
                    Dim Params_Main(10000) As String
                    Dim Counter As Int16
                    Dim strClean_Line As String = ""
                    Dim bool_Clean As Boolean

                    'here we go - would need to add punctuated data like "his" "kids" in here
                    If Incoming_Data <> "" Then

                        'do a reverse translation
                        If blnConvert_From_Lines = True Then

                            ' The space after each \n keeps consecutive line breaks apart.
                            ' Parse_to_Array skips runs of repeated identifiers, so without
                            ' the space blank lines would vanish. Each blank line survives as
                            ' a piece " " that Trim turns back into "", e.g. "a", blank, "b"
                            ' gives "a\n\nb\n". If splitting fails, the tagged text is
                            ' returned untrimmed, with the extra spaces still in it.
                            If blnAuto_Trim_Each_Line = True Then

                                'tag the end of each line with blnRemove the expl point
                                strConversion_SQL = Incoming_Data.Replace(Chr(13) & Chr(10), "\n" & Chr(32))

                                'break it up
                                bool_Clean = Tools.Parse_to_Array(strConversion_SQL, Params_Main, "\n")

                                'in necesasry, undo the prenthese elimination now that free spaces are balanced
                                If bool_Clean = True Then

                                    'reset the value
                                    Counter = 0

                                    'hollistic line sweep for begoan
                                    Do Until Params_Main(Counter) Is Nothing

                                        'put all the broken up lines back together
                                        strClean_Line += Trim(Params_Main(Counter)) & "\n"

                                        'incremen
                                        Counter += 1

                                    Loop

                                Else    'if there is a problem

                                    'hey, we gotta work with something, no?
                                    strClean_Line = strConversion_SQL

                                End If

                                'overwrire
                                Return strClean_Line

                            Else

                                'tag the end of each line with blnRemove the expl point
                                Return Incoming_Data.Replace(Chr(13) & Chr(10), "\n")

                            End If


                        Else    'auto pigeon hole lines into multiline text box

                            'tag the end of each line with blnRemove the expl point
                            Return Incoming_Data.Replace("\n", Chr(13) & Chr(10))

                        End If


                    Else

                        ' A String that is Nothing also fails the <> "" test, so Nothing and
                        ' "" both give "" in every mode.
                        Return ""

                    End If

                End Get

            End Property
#End Region 'Customize byRef

        End Class

    End Class

    Public Class Generators

        Public Class RandomNumber

            ''' <summary>
            ''' Each instance keeps its own accumulator, starting at 0.
            ''' </summary>
            Private intRandom_Number_Accumulator_Seed As Integer
            ''' <summary>
            ''' Returns a String, not a number: a value from Min up to below Max, rounded to
            ''' Decimals places, and the rounding can reach Max. For example (1, 10) might give
            ''' "7", and (0, 1, 2) might give "0.43".
            ''' </summary>
            Default Public ReadOnly Property Generate(ByVal Min As Decimal _
                    , ByVal Max As Decimal _
                    , Optional ByVal Decimals As Integer = 0) As String

                Get

                    Return rndnum(Min, Max, Decimals)

                End Get

            End Property

            ''' <summary>
            ''' Randomize with no argument reseeds from the system timer on every call.
            ''' </summary>
            Private Function rndnum(ByVal Min As Decimal, ByVal Max As Decimal, Optional ByVal Decimals As Integer = 0) As String

                'init rnd
                Randomize()

                'Desc: Returns a random whole number from 'Min' to 'Max'
                'if Decimals is provided, the decimal value shallnt exceed the decimal places value
                'Variables:
                '1. Min (required, the smallest number)
                '2. Max (required, the biggest number)
                '3. Decimals (optional, by default = 0, how many numbers after decimal point to support in number)

                'directive variables
                Dim random_delta As Integer
                ' The Decimal result is first turned into text in the current culture, and
                ' FormatNumber reads it back from that text.
                Dim Result As String

                'init rnd
                random_delta = Rnd(intRandom_Number_Accumulator_Seed) * 1000

                'this way we have a virtually biased seud for all other easycales and it should make 1000's of Random seed  enter the queue :)
                intRandom_Number_Accumulator_Seed += random_delta

                'with zero decimals make sure the random line will contain a whole number
                Result = (Rnd(random_delta) * (Max - Min)) + Min
                If Decimals = 0 Then
                    ' Group digits is TriState.False here, so 1234 comes out as "1234" rather
                    ' than "1,234". A caller parsing the result can rely on that only for
                    ' whole numbers.
                    Result = FormatNumber(Result, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
                Else
                    ' Here grouping and the leading digit follow the regional settings, so
                    ' 1234.5 with 2 decimals can come out as "1,234.50".
                    Result = FormatNumber(Result, Decimals, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                End If

                'avoid reentrance
                If intRandom_Number_Accumulator_Seed > 1000000 Then
                    ' Each call adds at most 1000 (Rnd is below 1, and times 1000 it rounds to
                    ' 0..1000). Resetting once past one million keeps the accumulator far
                    ' below Integer.MaxValue.
                    intRandom_Number_Accumulator_Seed = Result
                End If

                'output
                rndnum = Result

            End Function

        End Class

    End Class

    Public Class Load_Image
        ''' <summary>
        ''' The file is read whole through a stream (Mono maps a path's backslashes for file access,
        ''' not for Image.FromFile), so it is not kept open. The caller owns the Image.
        ''' </summary>
        Default Public ReadOnly Property Load(ByVal Complete_File_Path As String) As Image

            Get

                Try
                    Return Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Complete_File_Path)))
                Catch
                    ' Any failure, such as a missing file, an unsupported format or a bad
                    ' path, comes back as Nothing instead of an exception, so callers must
                    ' test for Nothing.
                    Return Nothing
                End Try

            End Get
        End Property
    End Class

    Public Class Embedded_Value
        ''' <summary>
        ''' True when strMatch_Value occurs anywhere in strIncoming_String, with case ignored
        ''' unless blnCase_Sensitive is set. Empty or Nothing in either argument, or a match
        ''' longer than the text, gives False. Example: ("Hello", "LL") is True, but False with
        ''' blnCase_Sensitive.
        ''' </summary>
        Default Public ReadOnly Property HAS_Embedded_Value(ByVal strIncoming_String As String _
                , ByVal strMatch_Value As String _
                , Optional ByVal blnCase_Sensitive As Boolean = False) As Boolean

            Get
                'var declarations
                Dim Counter As Int32 = 1
                ' Counter is the 1-based Mid start used by the scan below. The Until bound
                ' stops after start N - L + 1, the last place the match still fits: text
                ' "abcd" with "cd" tries 1, 2 and 3 and matches at 3.
                Dim bool_Match As Boolean

                'check that the incoming data is set
                If Len(strIncoming_String) <> 0 Then

                    'check that the to be searched for value is set
                    If Len(strMatch_Value) <> 0 Then

                        'if and only if it isnt case sensitive
                        If blnCase_Sensitive = False Then

                            'pick either type
                            strIncoming_String = strIncoming_String.ToLower
                            ' ToLower follows the current culture.
                            strMatch_Value = strMatch_Value.ToLower

                        End If

                        'val must be minor or equal to data length
                        If Len(strMatch_Value) <= Len(strIncoming_String) Then

                            'it it's equal
                            If Len(strMatch_Value) = Len(strIncoming_String) Then

                                'it it's equal
                                If strMatch_Value = strIncoming_String Then

                                    'flash out in case it does indeed match
                                    bool_Match = True

                                End If

                            Else

                                'do until either matched or reached when there's nothing else left to match
                                Do Until bool_Match = True Or Counter + Len(strMatch_Value) >= Len(strIncoming_String) + 2

                                    'scan if there's a match
                                    If Mid(strIncoming_String, Counter, Len(strMatch_Value)) = strMatch_Value Then
                                        bool_Match = True
                                    End If

                                    'increment
                                    Counter += 1

                                Loop

                            End If

                        End If

                    End If

                End If

                'there might be a match
                Return bool_Match

            End Get
        End Property
    End Class

#Region "Utility Functions"

    ''' <summary>
    ''' Splits Incoming_Data at each strIdentifier into Outgoing from index 0 upward, without
    ''' clearing the slots it doesn't reach. A run of repeated identifiers counts as one, and a
    ''' trailing identifier adds no empty piece: "a,,b," gives "a", "b". A leading identifier
    ''' does give an empty first piece: ",ab" gives "", "ab". Returns False for empty input or
    ''' when Outgoing runs out of room, and pieces stored before that stay written.
    ''' </summary>
    Public Function Parse_to_Array(ByVal Incoming_Data As String, ByRef Outgoing As System.Array, ByVal strIdentifier As String) As Boolean

        'Description: splits the incoming data at every identifier and places the pieces into the outgoing array

        'declarations
        Dim bool_Scanned As Boolean
        Dim bool_Cut As Boolean
        Dim Item_Count As Integer
        Dim bool_Parsed As Boolean
        Dim strStripped As String
        Dim Position As Integer = 1
        ' Capacity counts every slot of the first dimension. Once Item_Count reaches it, the
        ' next piece makes the function return False.
        Dim Outgoing_Size As Integer = Outgoing.GetLength(0)
        ' strIdentifier must not be empty. For input of three or more characters,
        ' String.Replace throws on an empty old value.
        Dim Identifier_Length As Short = Len(strIdentifier)

        'nothing to do without data
        If Len(Incoming_Data) <> 0 Then

            'a single character
            If Len(Incoming_Data) = 1 Then

                ' A one-character input that is itself the identifier stores nothing and
                ' returns False.
                If Not Incoming_Data = strIdentifier Then
                    Outgoing(0) = Incoming_Data
                    Return True
                End If

                'two characters
            ElseIf Len(Incoming_Data) = 2 Then

                ' Each Mid here takes one character, so these tests can only match a
                ' one-character identifier. An input like ",a" stores nothing and returns
                ' False.
                If Not Mid(Incoming_Data, 1, 1) = strIdentifier And Not Mid(Incoming_Data, 2, 1) = strIdentifier Then
                    Outgoing(0) = Incoming_Data
                    Return True
                End If

                ' "x," stores "x".
                If Mid(Incoming_Data, 2, 1) = strIdentifier Then
                    Outgoing(0) = Mid(Incoming_Data, 1, 1)
                    Return True
                End If

                'longer than the identifier
            ElseIf Len(Incoming_Data) > Identifier_Length Then

                'make sure the data ends with the identifier
                If Not Incoming_Data.EndsWith(strIdentifier) Then
                    ' The added identifier ends the last piece like all the others. It is
                    ' stripped again when the tail is stored.
                    Incoming_Data &= strIdentifier
                End If

                'a single piece only
                strStripped = Incoming_Data
                strStripped = strStripped.Replace(strIdentifier, "")
                ' If removing every identifier shortens the text by exactly one identifier,
                ' the only one is the trailing one. For "abc," the stripped text is "abc" and
                ' 3 + 1 = 4, so "abc" is the single piece.
                If Len(strStripped) + Identifier_Length = Len(Incoming_Data) Then
                    Outgoing(0) = strStripped
                    Return True
                End If

                'walk along the data
                Do While Position < Len(Incoming_Data) - Identifier_Length + 1

                    ' The scan stops one identifier short of the end, so the trailing
                    ' identifier is never matched here. The tail is stored after the loop.
                    If Mid(Incoming_Data, Position, Identifier_Length) = strIdentifier Then

                        If Item_Count < Outgoing_Size Then

                            'store the piece before the identifier
                            Outgoing(Item_Count) = Mid(Incoming_Data, 1, Position - 1)

                            If Position + Identifier_Length > Len(Incoming_Data) Then
                                Exit Do
                            End If

                            Item_Count += 1
                            bool_Cut = False
                            bool_Scanned = False

                            'skip repeated identifiers and cut the data
                            Do Until bool_Cut Or Position >= Len(Incoming_Data) - Identifier_Length + 1

                                bool_Scanned = True

                                ' Skips every identifier that directly follows, then cuts the
                                ' consumed text off the front of Incoming_Data. That is why
                                ' Position goes back to 1 below.
                                If strIdentifier <> Mid(Incoming_Data, Position + Identifier_Length, Identifier_Length) Then
                                    Incoming_Data = Mid(Incoming_Data, Position + Identifier_Length, 50000)
                                    bool_Cut = True
                                Else
                                    Position += Identifier_Length
                                End If

                            Loop

                            ' The identifiers ran up to the end of the data, so there is
                            ' nothing left to store.
                            If Not bool_Cut Then
                                Exit Do
                            End If

                            Position = 1

                        Else

                            'the outgoing array is full
                            Return False

                        End If

                    Else

                        Position += 1

                    End If

                Loop

                'store what is left
                If bool_Cut And Len(Incoming_Data) > 0 Then

                    If Item_Count < Outgoing_Size Then
                        ' The tail still ends in the identifier added above, and Replace drops
                        ' it.
                        Outgoing(Item_Count) = Incoming_Data.Replace(strIdentifier, "")
                        Item_Count += 1
                    Else
                        Return False
                    End If

                ElseIf Not bool_Scanned And Len(Incoming_Data) > 0 Then

                    If Item_Count < Outgoing_Size Then
                        Outgoing(Item_Count) = Mid(Incoming_Data, Position, 50000)
                        Item_Count += 1
                    Else
                        Return False
                    End If

                End If

                ' True only says the data was walked to the end. The number of pieces is not
                ' returned.
                bool_Parsed = True

            End If

        End If

        Return bool_Parsed

    End Function

    ''' <summary>
    ''' Binary search for Key in Data_Array, which must be sorted ascending under the same
    ''' comparison the = and &lt; below use (string order per Option Compare). Total_Records, a
    ''' Short and so at most 32767, sets the upper end of the range. The search gives up after
    ''' 30 probes.
    ''' </summary>
    Public Function Quick_Search(ByRef Data_Array As Array, ByVal Key As String, ByVal Total_Records As Short, Optional ByRef Index As Short = -1) As Boolean

        'Description: searches through a list of data_arrays up to 1 million items to find one of them
        'we assume that the array given by the user is indeed sorted, if it isn't the public version of the
        'function Scan_For() should be used instead

        'Variables:
        '---> 1. Data_Array      (Byref array)       the array which holds the data
        '---> 2. Key             (String)            what object we are searching for
        '---> 3. Total_Records   (Short)             the size of the array Data_Array (populated members)
        '---> 4. Index           (short)             the index in the array if found
        '<--- success or failure                     (Boolean)

        'declare vars
        Dim Current_Lives As Short
        Dim bool_Found As Boolean
        ' The range starts one past the last populated index, so the first probe is the
        ' middle: with 10 records it starts at Index 5.
        Dim Searchspace_High As Short = Total_Records
        Dim Searchspace_Low As Short = 0

        'add some protection in with regard to the number of iterations to put the machine into
        Current_Lives = 30

        'assume the matching fault once shot
        Index = Math.Round(Total_Records * 0.5)

        'this is a speedy way to search, given a matrix with records of unknown type
        Try

            'decrement time out chained HR
            Do Until (bool_Found = True Or Current_Lives = 0)

                'found
                If Key = Data_Array(Index) Then

                    'fire flag out
                    bool_Found = True

                ElseIf Key < Data_Array(Index) Then

                    'roll back the split
                    Searchspace_High = Index
                    ' The halved distance is a Double, and assigning it to a Short rounds to
                    ' even: from 5 with range 0..5, 5 - 2.5 gives 2.
                    Index = Index - ((Searchspace_High - Searchspace_Low) * 0.5)

                Else

                    'roll back the split
                    Searchspace_Low = Index
                    ' This rounds to even the same way, moving up by half the remaining range.
                    Index = Index + ((Searchspace_High - Searchspace_Low) * 0.5)

                End If

                'decrement time marker
                Current_Lives -= 1

            Loop

        Catch

            'set index as not found
            Index = -1

        End Try

        'so that the consumer does not use an innappropriate index
        If Not bool_Found = True Then Index = -1

        ' False also covers any exception during the probes, such as an index past the end of
        ' the array.
        Return bool_Found

    End Function

    ''' <summary>
    ''' Linear scan from index 0 for an element equal to Key, so unsorted data works. An empty
    ''' Key always gives False.
    ''' </summary>
    Public Function Scan_For(ByVal Key As String, ByVal Data_Array As System.Array, Optional ByVal Case_Sensitive As Boolean = False) As Boolean

        'Description and memo: this scans the array from start to finish for a match
        'no assumption is made regarding the prior ordering of the array
        'therefore, it should be noted that this is the slowest possible method for scan and that
        'the more suitable way of searching should be used if it is provided for.

        'declarations
        Dim Count As Integer

        'fail safes
        If Not Key = "" Then

            ' Key is lowered once here, while each element is lowered as it is compared.
            If Case_Sensitive = False Then Key = Key.ToLower
            ' The loop covers every slot of the first dimension. Without a match, execution
            ' falls off the end and the function returns False, the Boolean default.
            Do Until (Count = Data_Array.GetLength(0))

                'do a case sensitive or insensitive search
                If Case_Sensitive = True Then

                    'case sensitive comparison
                    If Data_Array(Count) = Key Then Return True

                Else

                    'case insensitive comparison
                    If Not Data_Array(Count) = "" Then
                        ' tolower is late bound, so in case-insensitive mode the elements must
                        ' be strings. Blank elements are skipped before it is called.
                        If Data_Array(Count).tolower = Key Then Return True
                    End If

                End If

                'variable increment
                Count += 1

            Loop

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Keeps the first Desired_Length characters of longer text, while shorter text, "" and
    ''' Nothing come back unchanged. Desired_Length must not be negative when the text is longer
    ''' than it, because Mid rejects a negative length.
    ''' </summary>
    Private Function Trunc(ByVal Incoming_Data As String, ByVal Desired_Length As Integer) As String

        'vars
        Dim Count As Integer = Len(Incoming_Data)

        'truncate to the desired length
        If Not Count <= 0 Then If Count > Desired_Length Then Incoming_Data = Mid(Incoming_Data, 1, Desired_Length)

        'give it back
        Return Incoming_Data

    End Function

    ''' <summary>
    ''' Stores Value as a string value named Name under
    ''' HKEY_CURRENT_USER\strApplication_Registry_Path, replacing any existing value.
    ''' CreateSubKey makes the key and any missing parents, and only opens it if it already
    ''' exists.
    ''' </summary>
    Public Sub Create_Reg_Key(ByVal Name As String, ByVal Value As String)

        Dim reg As RegistryKey

        Registry.CurrentUser.CreateSubKey(strApplication_Registry_Path).Close()

        ' The key is reopened with write access (the True) because SetValue needs a writable
        ' key.
        reg = Registry.CurrentUser.OpenSubKey(strApplication_Registry_Path, True)
        reg.SetValue(Name, Value)
        reg.Close()

    End Sub

    ''' <summary>
    ''' A missing key and a missing value both give "". OpenSubKey returns Nothing for a missing
    ''' key, and the GetValue call on it throws into the Catch. Non-string values come back
    ''' through Convert.ToString, so a DWORD 5 reads as "5".
    ''' </summary>
    Public Function Return_Reg_Key(ByVal Name As String) As String

        Dim reg As RegistryKey

        reg = Registry.CurrentUser.OpenSubKey(strApplication_Registry_Path)
        Try
            Return Convert.ToString(reg.GetValue(Name, ""))
        Catch
            Return ""
        Finally
            If reg IsNot Nothing Then reg.Close()
        End Try

    End Function

    ''' <summary>
    ''' REG_Path is relative to HKEY_CURRENT_USER and is opened read-only. A missing key or
    ''' value gives "", as in the other overload.
    ''' </summary>
    Public Function Return_Reg_Key(ByVal REG_Path As String, ByVal Name As String) As String

        Dim regOpened As RegistryKey

        regOpened = Registry.CurrentUser.OpenSubKey(REG_Path)

        Try
            Return Convert.ToString(regOpened.GetValue(Name, ""))
        Catch
            Return ""
        Finally
            If regOpened IsNot Nothing Then regOpened.Close()
        End Try

    End Function

#End Region 'Utility Functions

End Module
