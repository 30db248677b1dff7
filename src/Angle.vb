Module Angle
    ''' <summary>
    ''' a is first brought into 0..360, with 360 itself kept, so 720 gives 360 and -30 gives 330.
    ''' </summary>
    Function convert_to_text(ByVal a As Double, ByVal type As e_directiontype) As String
        Dim dms_text As String
        Dim degree As Double
        Dim minutes As Double
        Dim seconds As Double


        dms_text = ""
        If a > 360 Then ' check for angle more than 360
            Do Until a <= 360# ' display for angles over 360 which cannot be entered by the user but may arise as an inverse angle
                a = a - 360#
            Loop
        End If
        If a < 0 Then
            Do Until a >= 0# ' display for negative angles
                a = a + 360#
            Loop
        End If


        Select Case type
            Case e_directiontype.Decmial
                dms_text = Format(a, "#." & job.dec_string) & Chr(176)
            Case e_directiontype.HMS
                ' Example: 12.5 gives 12 degrees, 30 minutes and 0 seconds, printed as " 12° 30'
                ' 00"". Str puts a blank before a non-negative number, so the text starts with a
                ' space.
                degree = Math.Floor(a)
                minutes = (a - degree) * 60
                seconds = (minutes - Math.Floor(minutes)) * 60
                ' Seconds above 59.5 are carried into the minutes instead of printing as 60.
                If seconds > 59.5 Then
                    seconds = 0
                    minutes = minutes + 1
                End If
                If minutes > 60 Then
                    minutes = 0
                    degree = degree + 1
                End If
                dms_text = Str(degree) & Chr(176) & " "
                dms_text = dms_text & Format(Math.Floor(minutes), "00") & "' "
                dms_text = dms_text & Format(seconds, "00") & Chr(34)
            Case e_directiontype.Bearing
                ' The ranges share their ends and the first match wins: 90 is N 90 E, 180 is S 0
                ' E, 270 is S 90 W and 360 is N 0 W. Example: 135 gives S 45° E.
                Select Case a
                    Case 0 To 90
                        dms_text = "N " & convert_to_text(a, e_directiontype.HMS) & " E"
                    Case 90 To 180
                        dms_text = "S " & convert_to_text(180 - a, e_directiontype.HMS) & " E"
                    Case 180 To 270
                        dms_text = "S " & convert_to_text((a) - 180, e_directiontype.HMS) & " W"
                    Case 270 To 360
                        dms_text = "N " & convert_to_text(360 - a, e_directiontype.HMS) & " W"
                End Select
        End Select

        convert_to_text = dms_text
    End Function
    ''' <summary>
    ''' Direction from (x0, y0) to (x1, y1) in degrees clockwise from +y, in 0 up to 360. Two
    ''' identical points give 270.
    ''' </summary>
    Function xy_xy_to_angle(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double) As Double
        Dim angle, offset_angle As Double
        Dim slope As Double
        If y1 = y0 Then
            If x1 > x0 Then
                angle = 90
            Else
                angle = 270
            End If
        ElseIf x1 = x0 Then
            If y1 > y0 Then
                angle = 0
            Else
                angle = 180
            End If
        Else
            ' Atan covers only -90..90, so the offset puts each quadrant right: (1,1) gives 45,
            ' (1,-1) gives 180 - 45 = 135, (-1,-1) gives 225 and (-1,1) gives 360 - 45 = 315.
            Select Case x1
                Case Is > x0
                    Select Case y1
                        Case Is > y0
                            offset_angle = 0
                            slope = (x1 - x0) / (y1 - y0)
                        Case Is < y0
                            offset_angle = 180
                            slope = (x1 - x0) / (y1 - y0)
                    End Select
                Case Is < x0
                    Select Case y1
                        Case Is > y0
                            offset_angle = 360
                            slope = (x1 - x0) / (y1 - y0)
                        Case Is < y0
                            offset_angle = 180
                            slope = (x1 - x0) / (y1 - y0)
                    End Select
            End Select
            angle = (offset_angle + Math.Atan(slope) * 180 / Math.PI)
        End If
        xy_xy_to_angle = angle
    End Function
    Function radians_to_degrees(ByVal r As Double) As Double
        radians_to_degrees = r * 180 / Math.PI
    End Function

    Function degrees_to_radians(ByVal d As Double) As Double
        degrees_to_radians = d * Math.PI / 180
    End Function

End Module
