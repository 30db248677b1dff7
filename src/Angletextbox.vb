''' <summary>
''' Builds a keystroke-driven angle entry control around TextBox1: every key the inner box receives
''' is swallowed and passed to handle_entry, which edits fixed-width buffers (sign, deg, min, sec),
''' a slot index pos and an entry mode, then rebuilds the whole displayed text from those buffers.
''' There are three modes: signed degrees-minutes-seconds, decimal degrees started by a '.', and
''' quadrant bearings started by N or S and completed by E or W. The degree property reads the
''' buffers back into a Double. Its setter, like the Text setter, clears the state and replays
''' characters through handle_entry, so set values and typed input pass the same checks. Focus,
''' text-change and clear notifications are re-raised to the host, and the locked flag makes
''' handle_entry reject every entry.
''' </summary>
Public Class Angletextbox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Got_focus and Lost_Focus are re-raised from the inner TextBox's focus events and
    ''' Text_Changed from its TextChanged event. Cleared comes only from the C/c entry in
    ''' handle_entry, not from clear().
    ''' </summary>
    Public Event Got_focus()
    Public Event Lost_Focus()
    Public Event Text_Changed()
    Public Event Cleared()
    ''' <summary>
    ''' Returns every buffer, pos, the bearing flags and the mode to an empty HMS entry. Emptying
    ''' TextBox1 still fires TextChanged and so Text_Changed, but Cleared is not raised here, and
    ''' this method is not gated by lock.
    ''' </summary>
    Public Sub clear()
        current_input = e_current_directiontype.HMS
        sign = " "
        deg = "   "
        min = "  "
        sec = "  "
        pos = 1
        north = False
        east = False
        bearing_completed = False
        TextBox1.Text = ""
    End Sub
    ''' <summary>
    ''' Scratch total built by the degree getter.
    ''' </summary>
    Dim ang As Double
    ''' <summary>
    ''' Only " " or "-" is ever stored here; the degree getter negates its result whenever sign is
    ''' not " ".
    ''' </summary>
    Dim sign As String = " "
    ''' <summary>
    ''' deg, min and sec are space-padded digit buffers of width 3, 2 and 2 that Mid fills one
    ''' character at a time. Val ignores the spaces, so " 12" and "12 " both read as 12. In decimal
    ''' mode deg grows past three characters as a '.' and fraction digits are appended.
    ''' </summary>
    Dim deg As String = "   "
    Dim min As String = "  "
    Dim sec As String = "  "
    ''' <summary>
    ''' pos is the 1-based next entry slot across the buffers: 1 to 3 for degree digits, 4 to 5 for
    ''' minutes, 6 to 7 for seconds, and 8 or more after the seconds, where a bearing's E/W letter
    ''' goes. In decimal mode it instead equals deg.Length.
    ''' </summary>
    Dim pos As Integer = 1
    Dim del As Boolean
    ''' <summary>
    ''' north records N or S. east is set by E and cleared by W or by any edit. bearing_completed
    ''' becomes true only once E or W is typed, and the degree getter refuses a bearing without it.
    ''' </summary>
    Private north, east As Boolean
    ''' <summary>
    ''' Entry mode used by handle_entry: HMS is the starting mode, Dec is entered with '.', and
    ''' Bearing with N or S at pos 1.
    ''' </summary>
    Private Enum e_current_directiontype
        Dec
        HMS
        Bearing
    End Enum
    Private current_input As e_current_directiontype
    Private bearing_completed As Boolean
    Public Property degree() As Double
        Get
            ' Sums degrees, minutes/60 and seconds/3600. For example, deg "12 ", min "30" and sec
            ' "36" give 12 + 0.5 + 0.01 = 12.51, or -12.51 when sign is "-". In decimal mode min
            ' and sec are blank, so Val of a string such as "12 .5" supplies the whole value,
            ' 12.5.
            ang = Val(deg)
            ang = ang + (Val(min) / 60)
            ang = ang + (Val(sec) / 3600)
            If current_input = e_current_directiontype.Bearing Then
                'double change convert deg sign to bearing directions
                If bearing_completed Then
                    ' Converts the quadrant bearing to a whole-circle value: N..E is kept, S..E is
                    ' 180 minus, S..W is 180 plus and N..W is 360 minus. For example, N45°30'W
                    ' reads as 45.5 and returns 314.5, and S30°E returns 150.
                    If north And east Then
                        Return ang
                    ElseIf Not north And east Then
                        Return 180 - ang
                    ElseIf Not north And Not east Then
                        Return 180 + ang
                    ElseIf north And Not east Then
                        Return 360 - ang
                    End If
                Else
                    ' A bearing without its closing E or W is rejected: the state is reset, the
                    ' message is left in the box and 0 is returned, so reading the property
                    ' changes the control.
                    clear()
                    TextBox1.Text = "Input not complete"
                    Beep()
                    Return 0
                End If
            Else
                If sign = " " Then
                    Return ang
                Else
                    Return -1 * ang
                End If
            End If
        End Get
        Set(ByVal Value As Double)
            ' Starts from an empty HMS state, formats Value with Angle.convert_to_text for
            ' job.angle_type, then replays that text through handle_entry so the same limits and
            ' display rules apply as for typing.
            clear()
            Dim i As Integer
            Dim txt As String = Angle.convert_to_text(Value, job.angle_type)
            Dim h As integer
            Dim m As Integer
            Dim s As integer
            Dim degree_pos As Integer
            Dim minute_pos As Integer
            Dim second_pos As Integer
            Select Case job.angle_type
                Case e_directiontype.Bearing
                    ' For bearing text, the first character is fed at pos 1 to start the bearing.
                    ' Characters from index 3 up to the degree sign become degree digits, and a
                    ' space moves pos to the minutes. Minutes and seconds are taken starting two
                    ' characters after the degree sign and after the apostrophe, and the last
                    ' character is fed as the direction letter.
                    Me.handle_entry(txt.Substring(0, 1))
                    h = txt.IndexOf(Chr(176))
                    For i = 3 To h - 1
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
                    Me.handle_entry(" ")
                    m = txt.IndexOf("'")
                    For i = h + 2 To m - 1
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
                    s = txt.IndexOf(""""c)
                    For i = m + 2 To s - 1
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
                    Me.handle_entry(txt.Substring(txt.Length - 1, 1))
                Case e_directiontype.Decmial
                    ' Decimal text is replayed in full except its last character; any '.' in it
                    ' switches handle_entry into decimal mode.
                    For i = 0 To txt.Length - 2
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
                Case e_directiontype.HMS
                    ' HMS text is replayed from index 1 up to the degree sign, then a space jump,
                    ' then minutes and seconds located by the same marks as for bearings.
                    degree_pos = txt.IndexOf(Chr(176))
                    For i = 1 To degree_pos - 1
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
                    Me.handle_entry(" ")
                    minute_pos = txt.IndexOf("'")
                    For i = degree_pos + 2 To minute_pos - 1
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
                    second_pos = txt.IndexOf(""""c)
                    For i = minute_pos + 2 To second_pos - 1
                        Me.handle_entry(txt.Substring(i, 1))
                    Next
            End Select


        End Set
    End Property
    ''' <summary>
    ''' Tracks the inner TextBox's focus: set on GotFocus and cleared on LostFocus. Focused reports
    ''' this flag.
    ''' </summary>
    Private my_focus As Boolean
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Return my_focus
        End Get
    End Property
    ''' <summary>
    ''' While true, handle_entry beeps and drops every entry, including the C/c clear and the
    ''' characters replayed by the Text and degree setters.
    ''' </summary>
    Dim lock As Boolean = False
    Public Property locked() As Boolean
        Get
            Return lock
        End Get
        Set(ByVal Value As Boolean)
            lock = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by SelectAll and consumed by the next entry, which empties the digit buffers and the
    ''' text before it is processed, so typing replaces the selected angle. The mode, north, east
    ''' and bearing_completed are not reset by this.
    ''' </summary>
    Dim select_all As Boolean = False
    Public Sub SelectAll()
        ' An empty box is not selected, and select_all stays false.
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        select_all = True
        ' The selection is made by Timer1's tick, which runs from the message loop after the
        ' current event handler has returned.
        Timer1.Interval = 1
        Timer1.Start()


    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first makes the tick fire only once.
        Timer1.Stop()
        TextBox1.SelectAll()
    End Sub

    Public Overrides Property Text() As String
        Get
            Return TextBox1.Text
        End Get
        Set(ByVal Value As String)
            ' The "c" entry clears all state and raises Cleared, then each character of Value is
            ' fed as if typed, so Text reads back the rebuilt display rather than Value itself.
            ' For example, setting "12 30" shows " 12° 30'", where the leading space is the sign.
            Me.handle_entry("c")
            For i As Integer = 0 To Value.Length - 1

                Me.handle_entry(Value.Substring(i, 1))
            Next
        End Set
    End Property
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim t As String
        t = e.KeyChar
        ' Setting Handled stops TextBox1 from inserting the key itself, so the text changes only
        ' when handle_entry rebuilds it. Backspace arrives here as Chr(8).
        e.Handled = True
        Me.handle_entry(t)
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Delete raises no KeyPress, so a space is sent with del set. That routes it down each
        ' mode's backspace path. del is cleared again once that entry has been handled.
        If e.KeyData = Keys.Delete Then
            del = True
            Me.handle_entry(" ")
            del = False
        Else
            del = False
        End If
    End Sub
    ''' <summary>
    ''' Processes one character against the current mode and pos: it updates the buffers, rewrites
    ''' TextBox1.Text from them and moves the caret. A beep marks a refused character.
    ''' </summary>
    Private Sub handle_entry(ByVal t As String)
        If lock Then
            Beep()
            Exit Sub
        End If
        If Me.select_all Then
            Me.select_all = False
            sign = " "
            deg = "   "
            min = "  "
            sec = "  "
            pos = 1
            Me.TextBox1.Text = ""
        End If
        Dim i As Integer
        ' Like clear(), this also resets north, east and bearing_completed, and it raises
        ' Cleared.
        If t = "C" Or t = "c" Then
            current_input = e_current_directiontype.HMS
            north = False
            east = False
            bearing_completed = False
            sign = " "
            deg = "   "
            min = "  "
            sec = "  "
            pos = 1
            Me.TextBox1.Text = ""
            RaiseEvent Cleared()
            Exit Sub
        End If
        ' N or S switches to bearing mode only as the very first entry. pos becomes 2, so a
        ' bearing's degree digits use deg slots 2 and 3 and are limited to two digits. The letter
        ' itself then reaches the bearing branch and matches no case there.
        If pos = 1 Then
            If t = "n" Or t = "N" Then
                Me.TextBox1.Text = "N"
                north = True
                bearing_completed = False
                current_input = e_current_directiontype.Bearing
                TextBox1.SelectionStart = TextBox1.Text.Length
                pos = 2
            ElseIf t = "s" Or t = "S" Then
                Me.TextBox1.Text = "S"
                north = False
                bearing_completed = False
                current_input = e_current_directiontype.Bearing
                TextBox1.SelectionStart = TextBox1.Text.Length
                pos = 2
            End If
        End If
        If current_input = e_current_directiontype.Bearing Then
            ' With del set, or for Chr(8) through its empty case, control falls into the deletion
            ' code; any other character jumps to not_backspace.
            If del = True Then
                'nothing to do
            Else
                Select Case t
                    Case Chr(8)
                    Case Else
                        GoTo not_backspace
                End Select
            End If
            ' Deletion steps pos back one slot, blanks that slot and redraws; any deletion also
            ' un-completes the bearing. Stepping back to pos 1 removes the N/S letter through
            ' clear(), which returns the control to HMS mode.
            pos = pos - 1
            bearing_completed = False
            east = False
            Select Case pos
                Case 1
                    clear()
                Case 2
                    Mid(deg, pos, 1) = " "
                    If deg = "   " Then
                        If north Then
                            Me.TextBox1.Text = "N"
                        Else
                            Me.TextBox1.Text = "S"
                        End If
                    Else
                        If north Then
                            Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176)
                        Else
                            Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176)
                        End If
                    End If
                Case 3

                    Mid(deg, pos, 1) = " "
                    If north Then
                        Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176)
                    Else
                        Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176)
                    End If
                Case 4 To 5
                    ' If blanking leaves the minutes reading zero, for example "0 " after deleting
                    ' from "05", the minutes are dropped from the display and pos returns to 4.
                    Mid(min, pos - 3, 1) = " "
                    If Val(min) = 0 Then
                        If north Then
                            Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176)
                        Else
                            Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176)
                        End If
                        pos = 4
                    Else
                        If north Then
                            Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                        Else
                            Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                        End If
                    End If

                Case 6 To 7
                    Mid(sec, pos - 5, 1) = " "
                    If Val(sec) = 0 Then
                        If north Then
                            Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                        Else
                            Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                        End If


                        pos = 6
                    Else
                        If north Then
                            Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                        Else
                            Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                        End If

                    End If

                ' pos 8 is reached by deleting the E/W letter that followed complete seconds (pos
                ' goes from 9 to 8); the redraw leaves the letter off.
                Case 8
                    If north Then
                        Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                    Else
                        Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                    End If
                    bearing_completed = False
                    east = False
            End Select
            TextBox1.SelectionStart = TextBox1.Text.Length
            Exit Sub

not_backspace:
            Select Case t
                ' E or W is accepted at any pos. It completes the bearing and shows blank minutes
                ' and seconds as " 00", and pos advances by one.
                Case "E", "e"
                    east = True
                    bearing_completed = True
                    If north Then
                        Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """" & "E"
                    Else
                        Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """" & "E"
                    End If
                    pos = pos + 1
                    TextBox1.SelectionStart = TextBox1.Text.Length
                Case "W", "w"
                    east = False
                    bearing_completed = True
                    If north Then
                        Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """" & "W"
                    Else
                        Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """" & "W"
                    End If
                    pos = pos + 1
                    TextBox1.SelectionStart = TextBox1.Text.Length
                ' A space moves to the minutes slot (pos 4) without changing the display; the
                ' degree setter relies on this after the degree digits.
                Case " "
                    pos = 4
                Case "0" To "9"
                    ' Digits up to the seconds slots undo a completed bearing, so E or W must be
                    ' typed again; a digit beyond pos 7 keeps the completion.
                    If pos <= 7 Then
                        bearing_completed = False
                        east = False
                    End If
                    Select Case pos
                        Case 1 To 3
                            Mid(deg, pos, 1) = t
                            ' Degrees above 90 are refused: the digit is blanked and pos is
                            ' stepped back so the following increment leaves it unchanged. For
                            ' example, 9 then 5 leaves " 9 " with pos 3.
                            If Val(deg) > 90 Then
                                Mid(deg, pos, 1) = " "
                                pos = pos - 1
                                Beep()
                            End If
                            If north Then
                                Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176)
                            Else
                                Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176)
                            End If
                            pos = pos + 1
                        Case 4 To 5
                            Mid(min, pos - 3, 1) = t
                            ' Minutes over 59 are refused the same way, and at exactly 90° no
                            ' minute digit is accepted.
                            If Val(min) > 59 Or Val(deg) = 90 Then
                                Mid(min, pos - 3, 1) = " "
                                pos = pos - 1
                                Beep()
                            End If
                            If north Then
                                Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                            Else
                                Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                            End If
                            pos = pos + 1
                        Case 6 To 7
                            Mid(sec, pos - 5, 1) = t

                            If Val(sec) > 59 Then
                                Mid(sec, pos - 5, 1) = " "
                                pos = pos - 1
                                Beep()
                            End If

                            If north Then
                                Me.TextBox1.Text = "N" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                            Else
                                Me.TextBox1.Text = "S" & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                            End If
                            pos = pos + 1
                        ' A digit past the seconds slots stores nothing and moves pos back one.
                        Case Is > 7
                            pos = pos - 1
                    End Select
                    TextBox1.SelectionStart = TextBox1.Text.Length

            End Select
        ElseIf current_input = e_current_directiontype.Dec Then

            ' Same backspace and Delete routing as in bearing mode; other characters go to digits.
            If del = True Then
            Else
                Select Case t
                    Case Chr(8)
                    Case Else
                        GoTo digits
                End Select
            End If
            ' i is the index of the '.' in deg. When pos equals i + 1, the '.' was the last
            ' character entered, so deleting it returns to HMS with pos at the minutes slot. For
            ' example, deg "12 ." (i 3, pos 4) becomes "12 " with pos 4.
            i = Me.deg.IndexOf(".")
            If pos = i + 1 Then
                current_input = e_current_directiontype.HMS
                deg = deg.Remove(deg.Length - 1, 1)
                pos = deg.Length + 1
                Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176)
                TextBox1.SelectionStart = TextBox1.Text.Length - 1
                Exit Sub
            ElseIf pos > i + 1 Then
                ' Otherwise the last fraction digit is removed, and if only the '.' remains it is
                ' removed too. For example, "12 .5" becomes "12 " and the mode is HMS again.
                deg = deg.Remove(deg.Length - 1, 1)
                i = Me.deg.IndexOf(".")
                If i = Me.deg.Length - 1 Then
                    current_input = e_current_directiontype.HMS
                    deg = deg.Remove(deg.Length - 1, 1)
                    pos = deg.Length + 1
                    Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176)
                    TextBox1.SelectionStart = TextBox1.Text.Length - 1
                Else
                    pos -= 1
                    ' When the remaining fraction reads as zero, the format gets one '0' per
                    ' fraction digit so typed zeros stay visible: ".00" builds "##0.00" and shows
                    ' 12.00. A nonzero fraction uses up to nine optional places, for example 12.5.
                    Dim str As String = deg.Substring(deg.IndexOf("."), deg.Length - deg.IndexOf("."))
                    If Val(str) = 0 Then
                        Dim num As Integer = str.Length - 2
                        Dim xx As String = ""
                        For j As Integer = 0 To num
                            xx = xx & "0"
                        Next
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0." & xx) & Chr(176)
                        ' In decimal mode the caret is placed just before the trailing degree
                        ' sign.
                        TextBox1.SelectionStart = TextBox1.Text.Length - 1
                    Else
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0.#########") & Chr(176)
                        TextBox1.SelectionStart = TextBox1.Text.Length - 1
                    End If
                    Exit Sub
                End If
            End If
digits:
            ' Only digits are accepted in decimal mode; a second '.', a '-' or a space is ignored.
            Select Case t
                Case "0" To "9"
                    deg = deg & t
                    pos = pos + 1
                    ' Each digit is appended to deg, and pos stays equal to deg.Length. A zero
                    ' fraction is padded as in deletion, so "12 .0" shows 12.0.
                    Dim str As String = deg.Substring(deg.IndexOf("."), deg.Length - deg.IndexOf("."))
                    If Val(str) = 0 Then
                        Dim num As Integer = str.Length - 2
                        Dim xx As String = ""
                        For j As Integer = 0 To num
                            xx = xx & "0"
                        Next
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0." & xx) & Chr(176)
                        TextBox1.SelectionStart = TextBox1.Text.Length - 1
                    Else
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0.#########") & Chr(176)
                        TextBox1.SelectionStart = TextBox1.Text.Length - 1
                    End If
            End Select

        Else

            ' Same backspace and Delete routing as in the other modes; other characters go to
            ' sign.
            If del = True Then
                'nothing to do
            Else
                Select Case t
                    Case Chr(8)
                    Case Else
                        GoTo sign
                End Select
            End If

            ' At pos 1 there is no digit left to remove, so deletion resets the sign instead;
            ' otherwise pos steps back one slot.
            If pos = 1 Then
                sign = " "
            Else
                pos = pos - 1
            End If
            Select Case pos

                Case 1 To 3
                    Mid(deg, pos, 1) = " "
                    ' When the blanked slot is the first degree slot, the degree sign is left off
                    ' the display.
                    If pos = 1 Then
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0")
                    Else
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176)
                    End If

                Case 4 To 5

                    Mid(min, pos - 3, 1) = " "
                    ' As in bearing mode, minutes or seconds that read as zero after blanking are
                    ' dropped from the display, and pos returns to the start of their slots.
                    If Val(min) = 0 Then
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176)
                        pos = 4
                    Else
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                    End If
                Case 6 To 7
                    Mid(sec, pos - 5, 1) = " "
                    If Val(sec) = 0 Then
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                        pos = 6
                    Else
                        Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                    End If
            End Select
            TextBox1.SelectionStart = TextBox1.Text.Length
            Exit Sub
sign:
            Select Case t
                ' '-' toggles the sign and redraws all three parts without moving pos, so on an
                ' empty entry it shows "-0° 00' 00"".
                Case "-"
                    If sign = " " Then
                        sign = "-"
                    Else
                        sign = " "
                    End If
                    Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                Case " "
                    pos = 4
                Case "."
                    ' A '.' is accepted only while the minutes are blank. It appends to deg,
                    ' switches to decimal mode and sets pos to deg's new length; for example, "12
                    ' " becomes "12 ." with pos 4.
                    If min <> "  " Then
                        Exit Sub
                    End If
                    current_input = e_current_directiontype.Dec
                    deg = deg & "."
                    pos = deg.Length
                    Me.TextBox1.Text = sign & Format(Val(deg), "##0") & "." & Chr(176)
                    TextBox1.SelectionStart = TextBox1.Text.Length

                Case "0" To "9"
                    Select Case pos
                        ' HMS degrees are limited only by the three slots, so values up to 999 are
                        ' accepted. Minutes and seconds over 59 are refused with a beep, as in
                        ' bearing mode.
                        Case 1 To 3
                            Mid(deg, pos, 1) = t
                            Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176)
                            pos = pos + 1
                        Case 4 To 5
                            Mid(min, pos - 3, 1) = t
                            If Val(min) > 59 Then
                                Mid(min, pos - 3, 1) = " "
                                pos = pos - 1
                                Beep()
                            End If
                            Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'"
                            pos = pos + 1
                        Case 6 To 7
                            Mid(sec, pos - 5, 1) = t
                            If Val(sec) > 59 Then
                                Mid(sec, pos - 5, 1) = " "
                                pos = pos - 1
                                Beep()
                            End If
                            Me.TextBox1.Text = sign & Format(Val(deg), "##0") & Chr(176) & Format(Val(min), " 00") & "'" & Format(Val(sec), " 00") & """"
                            pos = pos + 1
                        Case Is > 7
                            pos = pos - 1

                    End Select
                    TextBox1.SelectionStart = TextBox1.Text.Length
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Got_focus is raised before my_focus is set, so a handler that reads Focused at that point
    ''' still sees false. Timer2 is started, and its tick only stops it again.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        RaiseEvent Got_focus()
        my_focus = True
        Timer2.Interval = 1
        Timer2.Start()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()

    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Lost_Focus is raised only after a GotFocus has set my_focus.
        If my_focus Then
            my_focus = False
            RaiseEvent Lost_Focus()
        End If

    End Sub
    ''' <summary>
    ''' Fires for each change of the displayed text, including the intermediate states while a
    ''' setter replays characters.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        RaiseEvent Text_Changed()
    End Sub

End Class
