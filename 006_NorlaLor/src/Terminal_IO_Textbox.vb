' Displays a scrolling, color-coded terminal log in a RichTextBox. Up to 5000 lines are kept in a
' fixed array, and the whole RTF document is rebuilt from that array after appends, toggles and
' resizes. Append takes each incoming line either raw or split into margin, contents and timestamp
' fields, with a color chosen from keywords in the margin. It then calls Scroll_To_End, which
' resizes and shifts the box and calls Reload to regenerate the RTF. Scrolling does not use the
' box's own scrollbar: the box is made tall enough for every line and moved upward 16 pixels per
' line, while a custom slider in a side panel sets that offset.
Imports System.Windows.Forms

Partial Public Class Terminal_IO_Textbox
    Inherits UserControl

    ''' <summary>
    ''' Values index RFTColor_Presets, and Color_Code holds one of them, so the enum and the seven
    ''' preset slots must stay in step.
    ''' </summary>
    Public Enum RTFColors
        Standard = 0
        Peripheral = 1
        Command = 2
        Malfunction = 3
        Return_Query = 4
        Launch_External = 5
        Alert_Abort = 6
    End Enum

    ''' <summary>
    ''' One stored line. Dont_Format lines use only Contents and are shown whole; other lines are
    ''' shown as margin, contents and timestamp fields.
    ''' </summary>
    Public Structure sctLines
        Public Margin As String
        Public Timestamp As String
        Public Contents As String
        Public Color_Code As Short
        Public Dont_Format As Boolean
    End Structure
    ''' <summary>
    ''' Slots 0 to 5000, but appends stop once Max reaches 5000, so at most 5000 lines are kept and
    ''' later lines are dropped silently.
    ''' </summary>
    Private Lines(5000) As sctLines
    ''' <summary>
    ''' Count of used slots in Lines, and also the index where the next line is written.
    ''' </summary>
    Private Max As Integer = 0
    Private intViewable_Lines As Short
    ''' <summary>
    ''' Pixel height assumed per rendered line; it converts between line counts and pixel offsets
    ''' for scrolling.
    ''' </summary>
    Private Const Line_Height As Decimal = 16
    Private Intelisense_Enabled As Boolean = True
    Public Full_Size_Width As Short = 768
    Public Mini_Size_Width As Short = 560
    ''' <summary>
    ''' Field widths for the fixed-width "margin // contents // timestamp" layout that Create_Line
    ''' cuts by position.
    ''' </summary>
    Private Const intContent_Length As Short = 65
    Private Const intTime_Stamp_Length As Short = 17
    Private Const intMargin_Length As Short = 5
    Private Const intTotal_length As Short = 93
    Private Const FIELD_PARSE_KEY As String = " // "

    ''' <summary>
    ''' RTF color switches indexed by RTFColors; they are filled only in Load, so strings built
    ''' before then see Nothing.
    ''' </summary>
    Private RFTColor_Presets(6) As String
    Private Sub Terminal_IO_Textbox_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles Me.Load

        ' Each code selects an entry of the header's color table: \cf3 is near-white
        ' (245,245,245), \cf2 gray, \cf1 blue (0,153,255), \cf4 and \cf5 orange shades, \cf6
        ' yellow and \cf7 green.
        RFTColor_Presets(RTFColors.Standard) = "\cf3"
        RFTColor_Presets(RTFColors.Peripheral) = "\cf2"
        RFTColor_Presets(RTFColors.Command) = "\cf1"
        RFTColor_Presets(RTFColors.Malfunction) = "\cf4"
        RFTColor_Presets(RTFColors.Return_Query) = "\cf5"
        RFTColor_Presets(RTFColors.Launch_External) = "\cf6"
        RFTColor_Presets(RTFColors.Alert_Abort) = "\cf7"

        txtOutput.Top = 0
        txtOutput.Left = 0
        txtOutput.Width = pnlSlider.Left
        txtOutput.Height = pnlSlider.Height

        slider.Top = pnlSlider.Top
        slider.Height = pnlSlider.Height

    End Sub
    ''' <summary>
    ''' Courier New keeps the fixed-width fields lined up. The trailing preset is still Nothing when
    ''' this field initializer runs during construction, so it adds nothing; Reload appends the
    ''' Peripheral code itself.
    ''' </summary>
    Private RTFHeader As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fmodern\fprq1\fcharset0 Courier New;}}" & vbNewLine & _
                                    "{\colortbl ;\red0\green153\blue255;\red153\green153\blue153;\red245\green245\blue245;\red255\green102\blue0;\red255\green153\blue0;\red255\green255\blue0;\red0\green255\blue0;}" & vbNewLine & _
                                    "\viewkind4\uc1\pard\f0\fs20 " & RFTColor_Presets(RTFColors.Peripheral)

    Private Sub Terminal_IO_Textbox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Align_Components()
    End Sub

    Private Sub btnSensor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSensor.Click
        ' Both branches redraw, so existing lines switch between keyword colors and plain Standard
        ' color.
        If Intelisense_Enabled = True Then
            Intelisense_Enabled = False
            btnSensor.Text = "Enable Intelisense"
            Reload()
        Else
            Intelisense_Enabled = True
            btnSensor.Text = "Disable Intelisense"
            Reload()
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ResetText()
    End Sub

    Private Sub btnExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        ' The realign is needed because the text box width follows either the panel's left edge or
        ' the control's width.
        Width = Full_Size_Width
        Align_Components()
        Reload()
    End Sub

    Private Sub btnCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCollapse.Click
        Width = Mini_Size_Width
        Align_Components()
        Reload()
    End Sub

#Region "Textbox dragging"
    Private Sub slider_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles slider.MouseDown
        ' The flag ignores repeated MouseDown events until MouseUp.
        If Me.blnmousedown = False Then
            Me.blnmousedown = True
            ' Cursor.Position is in screen coordinates, so the grab offset is kept and subtracted
            ' on every move to hold the slider under the same point of the cursor.
            intdisplacement = System.Windows.Forms.Cursor.Position.Y - slider.Top

            ' The box must be as tall as all lines before it can be shifted.
            Prepare_To_Scroll()

        End If
    End Sub
    Private Sub slider_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles slider.MouseUp

        Me.blnmousedown = False

    End Sub
    Private blnmousedown As Boolean
    Private intdisplacement As Short
    Private Sub slider_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles slider.MouseMove

        If blnmousedown Then

            ' Clamped to 0..(panel height - slider height), the same travel range that
            ' Scroll_Value divides by.
            Dim sngNew_Position As Short = System.Windows.Forms.Cursor.Position.Y - intdisplacement
            If sngNew_Position < 0 Then sngNew_Position = 0
            If sngNew_Position > (pnlSlider.Height - slider.Height) Then sngNew_Position = pnlSlider.Height - slider.Height
            slider.Top = sngNew_Position

            Scroll_To_Line()
        End If
        
    End Sub
#End Region

    Private Sub txtOutput_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOutput.MouseDown
        ' Focus is handed to Focus_Target on press and release, so the output box doesn't keep it.
        Focus_Target.Focus()
        ' The output box covers the whole control, so its clicks are passed on as the control's own.
        OnMouseDown(e)
    End Sub
    Private Sub txtOutput_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOutput.MouseDoubleClick
        OnMouseDoubleClick(e)
    End Sub
    Private Sub txtOutput_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOutput.MouseUp
        Focus_Target.Focus()
    End Sub

    Private Sub Operations_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Operations.Popup

        ' An exact match against Full_Size_Width; any other width, including manual resizes,
        ' offers Expand.
        If Me.Width = Full_Size_Width Then
            btnCollapse.Visible = True
            btnExpand.Visible = False
        Else
            btnCollapse.Visible = False
            btnExpand.Visible = True
        End If
        
    End Sub

    Private Sub pnlSlider_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlSlider.SizeChanged
        Align_Components()
        Reload()
    End Sub


#Region "Properties"
    Public ReadOnly Property Viewable_Lines() As Short
        Get

            ' With Line_Height 16, a 320-pixel panel gives 20 lines; the Double result is rounded
            ' into a Short.
            Return pnlSlider.Height / Line_Height

        End Get
    End Property
    Public ReadOnly Property Scroll_Value() As Short

        Get

            Dim OUT As Short

            If Max > 0 Then

                Dim Current_Position As Short = slider.Top
                Dim Percentage As Double = Current_Position / (pnlSlider.Height - slider.Height)

                If Percentage <= 0 Then
                    OUT = 0
                    Return OUT
                End If
                ' At the bottom of its travel, the slider maps to the last full page rather than
                ' past it.
                If Percentage >= 1 AndAlso Max - Viewable_Lines > 0 Then
                    OUT = Max - Viewable_Lines
                    Return OUT
                End If

                ' When all lines fit there is nothing to scroll, whatever the slider says.
                If Max - Viewable_Lines <= 0 Then
                    Return 0
                End If

                OUT = Percentage * (Max - Viewable_Lines)
            Else
                OUT = 0
            End If

            Return OUT
        End Get
    End Property
    Public Property Intelisense() As Boolean
        Get
            Return Intelisense_Enabled

        End Get
        Set(ByVal Value As Boolean)
            Intelisense_Enabled = Value
            Reload()

        End Set
    End Property
    Public ReadOnly Property Stored_Chars As Integer

        Get

            ' An estimate of a fixed 95 characters per line (5 + 17 + 65 + two 4-character keys),
            ' not the actual string lengths; 10 lines report 950.
            Return Max * (intContent_Length + intTime_Stamp_Length + intMargin_Length + (Len(FIELD_PARSE_KEY) * 2))

        End Get
    End Property

    ''' <summary>
    ''' Colors are forwarded to the inner RichTextBox, which covers the control.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return txtOutput.BackColor

        End Get
        Set(ByVal value As System.Drawing.Color)
            txtOutput.BackColor = value
        End Set
    End Property
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return txtOutput.ForeColor

        End Get
        Set(ByVal value As System.Drawing.Color)
            txtOutput.ForeColor = value
        End Set
    End Property
    Public Property Scrollbar_Backcolor() As System.Drawing.Color
        Get
            Return pnlSlider.BackColor

        End Get
        Set(ByVal value As System.Drawing.Color)
            pnlSlider.BackColor = value
        End Set
    End Property
    Public Property Scrollbar_ForeColor() As System.Drawing.Color
        Get
            Return slider.BackColor

        End Get
        Set(ByVal value As System.Drawing.Color)
            slider.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds plain text from the stored lines in the same "margin // contents // timestamp"
    ''' layout, one text line per stored line.
    ''' </summary>
    Public Overrides Property Text() As String
        Get

            Dim OUT As String
            If Max > 0 Then

                For intloop As Short = 0 To Max - 1
                    If Lines(intloop).Dont_Format Then
                        OUT &= Lines(intloop).Contents & vbNewLine
                    Else
                        OUT &= Lines(intloop).Margin & FIELD_PARSE_KEY & Lines(intloop).Contents & FIELD_PARSE_KEY & Lines(intloop).Timestamp & vbNewLine
                    End If
                Next
                Return OUT
            Else
                Return ""
            End If

        End Get
        Set(ByVal Command_Line As String)

            ' Setting Text adds one formatted line instead of replacing the content.
            Append(Command_Line, True)

        End Set
    End Property
    Public Overrides Sub ResetText()

        For intloop As Short = 0 To Max - 1
            Lines(intloop).Contents = ""
            Lines(intloop).Margin = ""
            Lines(intloop).Timestamp = ""
            Lines(intloop).Color_Code = 0
            Lines(intloop).Dont_Format = False
        Next
        ' Reload runs while Max still has its old value, but every Contents is now empty, so each
        ' line is skipped and the box shows no lines.
        Reload()
        Align_Components()
        Max = 0

    End Sub
    ''' <summary>
    ''' Rebuilds the whole RTF document from the stored lines, so its cost grows with Max; it runs
    ''' on every append through Scroll_To_End.
    ''' </summary>
    Private Sub Reload()

        Dim currentRTFcontents As String = RTFHeader & RFTColor_Presets(RTFColors.Peripheral)

        If Max > 0 Then

            For intloop As Short = 0 To Max - 1

                ' Empty contents, including slots cleared by ResetText, produce no paragraph.
                If Lines(intloop).Contents = "" Then GoTo SkipLine

                ' With Intelisense on, margin and timestamp stay in the Peripheral gray and only
                ' the contents use the line's Color_Code; with it off, all text uses Standard.
                If Intelisense_Enabled Then
                    If Lines(intloop).Dont_Format Then
                        ' Backslash is escaped before the braces so the backslashes added for
                        ' braces are not doubled; this keeps contents from opening or closing RTF
                        ' groups.
                        currentRTFcontents &= RFTColor_Presets(RTFColors.Standard) & Lines(intloop).Contents.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") & "\par" & RFTColor_Presets(RTFColors.Peripheral) & vbNewLine
                    Else
                        currentRTFcontents &= Lines(intloop).Margin & FIELD_PARSE_KEY & RFTColor_Presets(Lines(intloop).Color_Code) & Lines(intloop).Contents.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") & RFTColor_Presets(RTFColors.Peripheral) & FIELD_PARSE_KEY & Lines(intloop).Timestamp & "\par" & vbNewLine

                    End If
                Else
                    If Lines(intloop).Dont_Format Then
                        currentRTFcontents &= RFTColor_Presets(RTFColors.Standard) & Lines(intloop).Contents.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") & "\par" & RFTColor_Presets(RTFColors.Standard) & vbNewLine
                    Else
                        currentRTFcontents &= Lines(intloop).Margin & FIELD_PARSE_KEY & RFTColor_Presets(RTFColors.Standard) & Lines(intloop).Contents.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") & RFTColor_Presets(RTFColors.Standard) & FIELD_PARSE_KEY & Lines(intloop).Timestamp & "\par" & vbNewLine
                    End If
                End If
SkipLine:
            Next
            currentRTFcontents &= "}"
        End If

        txtOutput.Rtf = currentRTFcontents

    End Sub

#End Region


#Region "Scrolling"
    ''' <summary>
    ''' Moves the slider to the bottom when lines overflow the view, otherwise to the panel's top,
    ''' then redraws.
    ''' </summary>
    Public Sub Scroll_To_End()


        If Viewable_Lines < Max Then
            slider.Top = pnlSlider.Height - slider.Height
            Prepare_To_Scroll()
            Scroll_To_Line()
            Reload()

        Else
            slider.Top = pnlSlider.Top
            Prepare_To_Scroll()
            Scroll_To_Line()
            Reload()
        End If

    End Sub

    Private Sub Prepare_To_Scroll()

        ' Makes the box 16 pixels per stored line so that a negative Top can bring any line into
        ' view; 50 lines give 800 pixels. It is never shorter than the control.
        txtOutput.Height = Line_Height * (Max)
        If txtOutput.Height < Me.Height Then txtOutput.Height = MyBase.Height
    End Sub

    Private Sub Scroll_To_Line()

        ' Shifts the box up by whole lines; a first line of 15 sets Top to -240.
        txtOutput.Top = -(Scroll_Value * Line_Height)


    End Sub

#End Region

#Region "Textbox Special Appending"

    ''' <summary>
    ''' With blnFormat the line goes through Create_Line; without it the line is kept whole as a
    ''' Dont_Format line. Either way the box is redrawn at its end.
    ''' </summary>
    Public Sub Append(ByVal strLine As String, ByVal blnFormat As Boolean)
        ' Unformatted lines skip parsing and keyword coloring, but the same 5000-line cap applies.
        If blnFormat Then
            Create_Line(strLine)
        ElseIf Max < Lines.GetLength(0) - 1 Then
            Lines(Max).Contents = strLine
            Lines(Max).Dont_Format = True
            Max += 1
            Adjust_Slider_Size()
        End If
        ' Runs after the slider resize, because Align_Components resets the box to panel height
        ' and Prepare_To_Scroll inside Scroll_To_End makes it tall again.
        Scroll_To_End()
    End Sub

    ''' <summary>
    ''' Splits a fixed-width line into its three fields and picks a color from keywords in the
    ''' margin. Lines that are empty, fail the " // " check or arrive when the array is full are
    ''' dropped without notice.
    ''' </summary>
    Private Sub Create_Line(ByVal strLine As String)
        Dim EmbeddedValue As New Tools.Tools.Embedded_Value
        Dim ML_Converter As New Tools.Tools.String_Manip.Multiline_Converter
        If Max < Lines.GetLength(0) - 1 Then

            If strLine <> "" Then
                If EmbeddedValue.HAS_Embedded_Value(strLine, FIELD_PARSE_KEY, False) Then

                    ' Positions are 1-based for Mid: the margin is characters 1–5, the contents
                    ' start at 9 (5 + 4) for 65 characters, and the timestamp starts at 77 (5 + 8
                    ' + 65 - 1) for 17.
                    Lines(Max).Margin = Mid(strLine, 1, intMargin_Length)
                    Lines(Max).Contents = Mid(strLine, intMargin_Length + Len(FIELD_PARSE_KEY), intContent_Length)
                    Lines(Max).Timestamp = Mid(strLine, (intMargin_Length + (Len(FIELD_PARSE_KEY) * 2) + intContent_Length - 1), intTime_Stamp_Length)
                    Lines(Max).Dont_Format = False

                    ' Checks run in this order and the first keyword found wins, so a margin
                    ' holding both CMD and ERROR is colored as Command.
                    If EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "CMD", False) Then
                        Lines(Max).Color_Code = RTFColors.Command

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "TOPIC", False) Then
                        Lines(Max).Color_Code = RTFColors.Command
                        ' TOPIC and DGRAY lines also have their margin rewritten, unlike the other
                        ' keywords.
                        Lines(Max).Margin = GD.Inflate.Inflate("", intMargin_Length, False, " "c)

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "DGRAY", False) Then
                        Lines(Max).Color_Code = RTFColors.Peripheral
                        Lines(Max).Margin = GD.Inflate.Inflate("", intMargin_Length, False, " "c)

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "ABORT", False) Then
                        Lines(Max).Color_Code = RTFColors.Alert_Abort
                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "ALERT", False) Then
                        Lines(Max).Color_Code = RTFColors.Alert_Abort
                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "LINK", False) Then
                        Lines(Max).Color_Code = RTFColors.Alert_Abort

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "ERROR", False) Then
                        Lines(Max).Color_Code = RTFColors.Malfunction

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "OPEN", False) Then
                        Lines(Max).Color_Code = RTFColors.Return_Query
                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "WHOIS", False) Then
                        Lines(Max).Color_Code = RTFColors.Return_Query

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "START", False) Then
                        Lines(Max).Color_Code = RTFColors.Launch_External
                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "RUN", False) Then
                        Lines(Max).Color_Code = RTFColors.Launch_External

                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "LAUNCH", False) Then
                        Lines(Max).Color_Code = RTFColors.Launch_External
                    ElseIf EmbeddedValue.HAS_Embedded_Value(Lines(Max).Margin, "EXIT", False) Then
                        Lines(Max).Color_Code = RTFColors.Launch_External
                    Else
                        Lines(Max).Color_Code = RTFColors.Standard
                    End If
                    ' Max grows only once the line is stored, so a line failing the checks above
                    ' never takes a slot.
                    Max += 1
                    Adjust_Slider_Size()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Slider height shrinks in proportion to the line count, with a 30-pixel minimum; a 320-pixel
    ''' panel gives 80 pixels for 4 lines and 30 for 20 lines.
    ''' </summary>
    Private Sub Adjust_Slider_Size()

        If Max <= 0 Then
            ' Full height is the signal Align_Components uses to hide the scrollbar.
            slider.Height = pnlSlider.Height
        Else

            slider.Height = (pnlSlider.Height) / (Max)
        End If

        If slider.Height < 30 Then slider.Height = 30

        Align_Components()

    End Sub

    Private Sub Align_Components()

        ' The scrollbar is hidden when the slider fills its panel and shown only once lines exceed
        ' the view; otherwise its visibility is left as it was.
        If slider.Height = pnlSlider.Height Then
            pnlSlider.Visible = False
        Else
            If Max > Viewable_Lines Then pnlSlider.Visible = True
        End If


        ' A hidden scrollbar lets the box take the full control width.
        If pnlSlider.Visible Then
            txtOutput.Top = 0
            txtOutput.Left = 0
            txtOutput.Width = pnlSlider.Left
            txtOutput.Height = pnlSlider.Height


        Else
            txtOutput.Top = 0
            txtOutput.Left = 0
            txtOutput.Width = Me.Width
            txtOutput.Height = pnlSlider.Height

        End If

    End Sub
#End Region


End Class
