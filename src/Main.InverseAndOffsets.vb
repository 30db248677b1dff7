' Handles mouse picks for the coordinate geometry tools on the main form: showing one point,
' inversing between two points, finding a point's perpendicular offset from a line, and finding a
' point's distance from a plane through three points. Each COGO handler gets the mouse button, the
' picked point index (-1 when the click hit no point), the source form and the last input kind.
' Each handler keeps its picks in Static locals, which are reset when the shared COGO_cleared flag
' is set. It then updates selected_points, the selected-line arrays and the labels of one group
' box. A left click advances the pick sequence, a right click restarts it, and a redraw input
' skips the pick step and only rebuilds the display.
Imports System.io
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plays audible feedback only when job.sound is on. The wave file is chosen first by the
    ''' operating system and then by the kind of sound; for example, vista with missed_click picks
    ''' "Windows Battery Low.wav".
    ''' </summary>
    Public Sub play_sound(ByVal action As e_sound_type)
        ' The starting value stays in use when os matches none of the listed cases or action is
        ' none of the three sound kinds.
        Dim sound_file As String = "c:\windows\media\Windows XP Start.wav"

        If job.sound Then
            Select Case os
                Case e_os_name.win_98, e_os_name.win_me
                    Select Case action
                        Case e_sound_type.click
                            sound_file = "c:\windows\media\Start.wav"
                        Case e_sound_type.missed_click
                            sound_file = "c:\windows\media\Windows XP Battery Low.wav"
                        Case e_sound_type.temp_click
                            sound_file = "c:\windows\media\Windows XP Ding.wav"
                    End Select
                Case e_os_name.win_xp, e_os_name.server_2003
                    Select Case action
                        Case e_sound_type.click
                            sound_file = "c:\windows\media\Windows XP Start.wav"
                        Case e_sound_type.missed_click
                            sound_file = "c:\windows\media\Windows XP Battery Low.wav"
                        Case e_sound_type.temp_click
                            sound_file = "c:\windows\media\Windows XP Ding.wav"
                    End Select
                Case e_os_name.vista
                    Select Case action
                        Case e_sound_type.click
                            sound_file = "c:\windows\media\Windows Startup.wav"
                        Case e_sound_type.missed_click
                            sound_file = "c:\windows\media\Windows Battery Low.wav"
                        Case e_sound_type.temp_click
                            sound_file = "c:\windows\media\Windows Critical Stop.wav"
                    End Select
                Case e_os_name.win7
                    Select Case action
                        Case e_sound_type.click
                            sound_file = "c:\windows\media\Windows Startup.wav"
                        Case e_sound_type.missed_click
                            sound_file = "c:\windows\media\Windows Battery Low.wav"
                        Case e_sound_type.temp_click
                            sound_file = "c:\windows\media\Windows Critical Stop.wav"
                    End Select
            End Select

            ' Background play returns at once. Any failure, such as a missing file, is ignored so
            ' that click handling goes on; Mono loads the file on a pool thread, out of this Try.
            Try
                If My.Computer.FileSystem.FileExists(sound_file) Then My.Computer.Audio.Play(sound_file, AudioPlayMode.Background)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub COGO_point(ByVal button As System.Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        '----------------------------------------------------------------------
        '   Cogo point processing
        '----------------------------------------------------------------------

        If button <> MouseButtons.Right Then
            ' A right click plays nothing here; a left or other button plays the missed sound when
            ' no point was hit, and the click sound otherwise.
            If pt = -1 Then     'not a pont & not right click
                play_sound(e_sound_type.missed_click)
            Else
                play_sound(e_sound_type.click)
            End If
        End If


        Select Case button
            Case MouseButtons.Left
                If pt = -1 Then
                    COGO_clear()
                Else
                    Select Case last
                        Case e_last_input.redraw
                            'do nothing
                        Case Else
                            ' ReDim sizes the flags to cover every point index and sets all of
                            ' them to False, so the clicked point becomes the only selected one.
                            ' On a redraw the existing selection is kept as it is.
                            ReDim selected_points(cs_array.UBound)
                            selected_points(pt) = True
                    End Select
                    ' The group box is pinned at the same spot the other COGO group boxes use, and
                    ' Clear_Button is placed just below it.
                    GroupBox1.Left = 13
                    GroupBox1.Top = 37
                    GroupBox1.Text = "Clicked Point"

                    GroupBox1.Visible = True
                    Label5.Text = Str(cs_array(pt).number)
                    ' The pattern is "#." followed by job.dec_string. For instance, if dec_string
                    ' were "00", the pattern "#.00" would show 12.3456 as 12.35.
                    Label6.Text = Format(cs_array(pt).north, "#." & job.dec_string)
                    Label7.Text = Format(cs_array(pt).east, "#." & job.dec_string)
                    Label8.Text = Format(cs_array(pt).elevation, "#." & job.dec_string)
                    ' Trailing spaces are trimmed so the comment label holds only the comment
                    ' text.
                    Label9.Text = cs_array(pt).comment.TrimEnd(" "c)


                    Clear_Button.Top = GroupBox1.Top + GroupBox1.Height + 5
                    Clear_Button.Visible = True
                End If
            Case MouseButtons.Right

                ' A right click clears the form whether or not a point was hit.
                COGO_clear()      'reset the form
            Case Else

        End Select

        '** WARNING: After COGO_clear form can not be accessed  **********
    End Sub

    ''' <summary>
    ''' Runs a two-pick inverse. The first pick, or a right click on a point, sets first_pt. Each
    ''' later left click on a point sets or replaces second_pt while first_pt is kept. Once both
    ''' picks exist, cs_array.inverse.pair computes the results, and the handler shows the
    ''' horizontal and slope distance, the elevation change, the grade, a run-to-rise ratio, the
    ''' direction and the bearing. In the profile view the same pair is also inversed on
    ''' profile_array through profile_map_array.
    ''' </summary>
    Public Sub COGO_inverse(ByVal button As System.Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        '----------------------------------------------------------------------
        '   Cogo inverse processing
        '----------------------------------------------------------------------

        Static first_pt As Integer = -1
        ' Static picks last between clicks; -1 marks a pick not yet made.
        Static second_pt As Integer = -1

        ' The flag throws away picks left over from earlier use. It is set back to False here so
        ' the next call keeps its picks.
        If COGO_cleared Then
            first_pt = -1
            second_pt = -1
            COGO_cleared = False
        End If

        COGO_sound(pt, button)

        '------------Set selected point(s) and sound up-------------
        If last = e_last_input.redraw Then

            'do nothing

        ElseIf button = MouseButtons.Right Or first_pt = -1 Then
            '**** first click (or reset) *****

            If pt = -1 Then    'reset form if not a point
                ' A right click or first click that misses every point clears the form and forgets
                ' both picks.
                COGO_clear()
                first_pt = -1
                second_pt = -1
            Else
                COGO_clear()

                first_pt = pt
                second_pt = -1

                ReDim selected_points(cs_array.UBound)     'add to selected_points array
                selected_points(first_pt) = True
            End If
        Else
            '****** second click ***********
            If pt = -1 Then
                ' A miss during the second stage leaves the picks and the display unchanged.
                Exit Sub            'not a point leave form as is
            ElseIf second_pt = -1 Then    'first second point
                second_pt = pt
            Else
                ' When second_pt is replaced, the old second point is unflagged so only two points
                ' stay selected. For example, with picks 3 and 7, clicking 9 clears flag 7 and
                ' sets flag 9. The next lines set the first point's flag again, in case the
                ' replaced point was the first point itself.
                selected_points(second_pt) = False
                second_pt = pt
            End If

            selected_points(first_pt) = True        'add to selected_points array
            selected_points(second_pt) = True
            ' Setting UBound to 0 keeps a single selected line, so each new second point replaces
            ' the previous arrow.
            sel_line_array.UBound = 0
            sel_line_array(0).line(first_pt, second_pt, job.color.selected, line_type.P_to_P_with_arrow)
        End If

        If first_pt <> -1 Then
            '--------------Initialize form---------------------------
            COGO_view_needed = True
            GroupBox2.Left = 13
            GroupBox2.Top = 37
            GroupBox2.Text = "Inverse"
            ' The profile view needs a taller box to fit the extra profile result labels.
            If frm Is profile_view_form Then
                GroupBox2.Height = 350
            Else
                GroupBox2.Height = 265
            End If
            GroupBox2.Visible = True
            Clear_Button.Top = GroupBox2.Top + GroupBox2.Height + 5
            Clear_Button.Visible = True
            Label12.Text = "to Point"
            Label11.Text = cs_array(first_pt).ToString
        End If

        ' Until a second point exists, the profile labels are hidden and blanked and no inverse is
        ' run.
        If second_pt = -1 Then
            '*********no second point defined do not inverse ***********
            Label122.Visible = False
            Label123.Visible = False
            Label124.Visible = False
            Label125.Visible = False
            Label126.Text = ""
            Label127.Text = ""
            Label128.Text = ""
            Exit Sub
        End If

        Label13.Text = cs_array(second_pt).ToString
        ' pair fills the inverse fields that are read below, so it has to run first.
        cs_array.inverse.pair(first_pt, second_pt)  'do inverse

        Label14.Visible = True
        Label15.Visible = True
        Label16.Visible = True
        Label17.Visible = True
        Label18.Visible = True
        Label185.Visible = True

        Label19.Text = Format(cs_array.inverse.h_dist, "#." & job.dec_string)
        Label20.Text = Format(cs_array.inverse.s_dist, "#." & job.dec_string)
        Label21.Text = Format(cs_array.inverse.delta_elev, "#." & job.dec_string)
        Label22.Text = Format(cs_array.inverse.slope, "#,##0." & job.dec_string & "%")
        ' The ratio is the reciprocal of the grade fraction. A grade of 0.25 gives 4, shown as
        ' "4.00 to 1". A flat line gives a Double infinity, which fails the 0.5 to 10 test, so the
        ' label is left blank.
        Dim slope As Double = Math.Abs(1 / cs_array.inverse.slope)

        If slope >= 0.5 And slope <= 10 Then
            Label147.Text = Format(slope, ".00 to 1")
        Else
            Label147.Text = ""
        End If

        ' The direction follows the job's decimal or HMS setting, while Label186 always shows the
        ' bearing form.
        If job.angle_type = e_directiontype.Decmial Then
            Label23.Text = Angle.convert_to_text(cs_array.inverse.direction, e_directiontype.Decmial)
        Else
            Label23.Text = Angle.convert_to_text(cs_array.inverse.direction, e_directiontype.HMS)
        End If
        Label186.Text = Angle.convert_to_text(cs_array.inverse.direction, e_directiontype.Bearing)


        '------------------Profile View ----------------------------
        If frm Is profile_view_form Then
            Label122.Visible = True
            Label123.Visible = True
            Label124.Visible = True
            Label125.Visible = True

            ' A point with no profile entry maps to -1, so the profile results are blanked instead
            ' of inversed.
            If profile_map_array(first_pt) = -1 Or profile_map_array(second_pt) = -1 Then
                Label126.Text = ""
                Label127.Text = ""
                Label128.Text = ""
                Exit Sub
            End If
            ' The profile inverse works on profile indices, not cs_array indices.
            profile_array.inverse.pair(profile_map_array(first_pt), profile_map_array(second_pt))
            Label126.Text = Format(profile_array.inverse.h_dist, "#." & job.dec_string)
            Label127.Text = Format(profile_array.inverse.s_dist, "#." & job.dec_string)
            Label128.Text = Format(profile_array.inverse.slope, "#,##0." & job.dec_string & "%")
        End If

    End Sub

    ''' <summary>
    ''' Finds how far a work point lies off a line defined by two picks. The picks come in order:
    ''' start, end, then a work point that later clicks replace. The text and aerial forms are
    ''' treated as plan view using east and north. Any other form is treated as profile view using
    ''' east and elevation. The result label gives the perpendicular distance and the side, and a
    ''' direction vector in sel_line_dir_array is filled for drawing from the work point toward the
    ''' line.
    ''' </summary>
    Public Sub COGO_Point_Line(ByVal button As System.Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        '----------------------------------------------------------------------
        '   Cogo Offset Line processing
        '----------------------------------------------------------------------

        Static start_pt As Integer
        Static end_pt As Integer
        Static sel_pt As Integer
        Dim text As String
        Dim x1, y1, x2, y2, x3, y3 As Double
        Dim direction, slope, y_intercept, distance, delta_x, delta_y As Double
        Dim line_angle, offset_angle As Double
        Dim start_prof, end_prof, sel_prof As Integer

        '-------------- Get Selected Points --------------------------------- 

        If COGO_cleared Then
            start_pt = -1
            end_pt = -1
            sel_pt = -1
            COGO_cleared = False
        End If

        COGO_sound(pt, button)

        ' A redraw keeps the picks and only recomputes the results.
        If last = e_last_input.redraw Then  'must compute the form was reset
            'do nothing

        ElseIf button = MouseButtons.Right Or start_pt = -1 Then   '*** first click or right click (reset) ***

            If pt = -1 Then    'reset form if not a point
                COGO_clear()
                start_pt = -1
                end_pt = -1
                sel_pt = -1
            Else
                COGO_clear()
                start_pt = pt
                end_pt = -1
                sel_pt = -1

                ReDim selected_points(cs_array.UBound)     'add to selected_points array
                selected_points(start_pt) = True

            End If
        Else  '********** second point either first or second end of line point ***********


            If pt = -1 Then
                Exit Sub            'not a point leave form as is
            ElseIf end_pt = -1 Then    'first second point
                end_pt = pt
                ' The second pick sets the line's end point and draws a highlighted arrow from
                ' start to end.
                selected_points(end_pt) = True          'add to selected_points array
                sel_line_array.UBound = 0
                sel_line_array(0).line(start_pt, end_pt, job.color.highlight, line_type.Edge_to_Edge_with_arrow)

            Else         'third point 
                If sel_pt = -1 Then
                    sel_pt = pt
                    selected_points(sel_pt) = True
                Else
                    ' A replaced work point is unflagged. All three picks are then flagged again,
                    ' in case the old work point was one of the line's ends.
                    selected_points(sel_pt) = False
                    sel_pt = pt
                End If
                selected_points(start_pt) = True        'add to selected_points array
                selected_points(end_pt) = True
                selected_points(sel_pt) = True
            End If
        End If

        ' Labels fill in as picks arrive, and nothing is computed until both line ends exist.
        If start_pt = -1 Then
            Exit Sub
        Else
            Label25.Text = cs_array(start_pt).ToString
            Label26.Text = "to"

        End If

        If end_pt = -1 Then
            Exit Sub
        Else
            Label27.Text = cs_array(end_pt).ToString
            Label29.Text = "Point"
        End If


        '** If another work-point has been selected, determine the amount the point is on or off the line

        If sel_pt = -1 Then
            Clear_Button.Visible = True
        Else
            Label30.Text = cs_array(sel_pt).ToString
        End If

        ' In plan view, x is east and y is north.
        If frm Is text_view_form Or frm Is aerial_view_form Then '---------- plan view ------------------------------
            x1 = cs_array(start_pt).east
            y1 = cs_array(start_pt).north
            x2 = cs_array(end_pt).east
            y2 = cs_array(end_pt).north
            If sel_pt <> -1 Then
                x3 = cs_array(sel_pt).east
                y3 = cs_array(sel_pt).north
            End If

            'get the slope and y intercept (offset)
            delta_x = x2 - x1
            delta_y = y2 - y1
            ' With no change in east the line runs north-south, so the offset is just the east
            ' difference.
            If delta_x = 0 Then
                'vertical line
                distance = Math.Abs(x1 - x3)
            Else
                ' The point-to-line distance is |m*x3 - y3 + b| / sqrt(m^2 + 1). For example, the
                ' line (0,0)-(4,4) has m=1 and b=0, so the point (4,0) lies 4/1.414 = 2.83 off.
                slope = delta_y / delta_x
                y_intercept = y1 - slope * x1

                '   Get the distance
                distance = Math.Abs(slope * x3 - y3 + y_intercept) / (slope ^ 2 + 1) ^ 0.5
            End If
            '---------- Display Results ---------------------------------

            'line information
            cs_array.inverse.pair(start_pt, end_pt)
            direction = cs_array.inverse.direction
            Label28.Text = "Line direction  " & Angle.convert_to_text(direction, job.angle_type)

            If sel_pt = -1 Then Exit Sub    'rest is nothing else selected 

            ' The plan view treats only an exact zero as on the line.
            If distance = 0 Then   'point is on the line
                Label31.Text = "On the line"
                Label32.Text = ""
                sel_line_dir_array.UBound = -1     'blank out old direction vector
            Else

                ' The side is found from the direction of start to work point, minus the line
                ' direction, wrapped into 0 to 360. With a line direction of 90, a point at 135
                ' gives 45 (Right), and a point at 45 gives 315 (Left).
                cs_array.inverse.pair(start_pt, sel_pt)   'find out if work point is right or left of line
                offset_angle = cs_array.inverse.direction

                offset_angle -= direction   'find out if work point is right or left of line
                If offset_angle < 0 Then offset_angle += 360

                'create a new direction vector
                sel_line_dir_array.UBound = 0

                If offset_angle > 0 And offset_angle < 180 Then
                    text = " Right"
                    ' The vector is turned 90 degrees from the line direction: minus 90 for a
                    ' right-side point and plus 90 for a left-side point.
                    sel_line_dir_array(0).direction = direction - 90 'new vector is at a right angle to line
                Else
                    text = " Left"
                    sel_line_dir_array(0).direction = direction + 90
                End If

                Label31.Text = "is"
                Label32.Text = Format(distance, "###,###." & job.dec_string) & "  " & text & " of the line"
                ' Each field of this entry is set so the vector can be drawn from the work point,
                ' with a length equal to the offset.
                sel_line_dir_array(0).origion = line_origion.aerial
                sel_line_dir_array(0).start_point = sel_pt
                sel_line_dir_array(0).length = distance
                sel_line_dir_array(0).color = job.color.selected

            End If
        Else  '------------------------Profile View ----------------------------
            ' Plan indices are mapped to profile indices. Any point missing from the profile maps
            ' to -1, and the result is left as it was.
            start_prof = profile_map_array(start_pt)
            end_prof = profile_map_array(end_pt)
            If sel_pt <> -1 Then sel_prof = profile_map_array(sel_pt)

            If start_prof = -1 Or end_prof = -1 Or sel_prof = -1 Then Exit Sub

            ' In profile view, x is east and y is elevation.
            x1 = profile_array(start_prof).east
            y1 = profile_array(start_prof).elevation
            x2 = profile_array(end_prof).east
            y2 = profile_array(end_prof).elevation
            x3 = profile_array(sel_prof).east
            y3 = profile_array(sel_prof).elevation

            'Display line slope
            delta_x = x2 - x1 'get the slope 
            delta_y = y2 - y1
            If delta_x = 0 Then
                Label28.Text = "Vertical line"
            Else
                ' The absolute value, signed by delta_y alone, makes the grade's sign follow the
                ' elevation change, whatever the east order. For example, dy=-2 and dx=-10 give
                ' -0.2, shown as a negative percentage.
                slope = Math.Abs(delta_y / delta_x)
                If delta_y < 0 Then slope *= -1
                Label28.Text = "Line slope " & Format(slope, "#,##0." & job.dec_string & "%")
            End If

            If sel_pt = -1 Then Exit Sub    'rest is nothing else selected 

            'find the direction of the line angle
            line_angle = Math.Atan(delta_y / delta_x) * 180 / Math.PI + 90

            ' line_angle, computed above as the line's arctangent in degrees plus 90, is used
            ' below for the side test. The distance uses the same formula as the plan view.
            If delta_x = 0 Then
                distance = Math.Abs(x1 - x3)
            Else
                slope = delta_y / delta_x
                y_intercept = y1 - slope * x1

                '   Get the distance
                distance = Math.Abs(slope * x3 - y3 + y_intercept) / (slope ^ 2 + 1) ^ 0.5
            End If

            ' Here a point within 0.001 of the line counts as on it.
            If distance < 0.001 Then  'this is on the line
                Label31.Text = "On the line"
                Label32.Text = ""
                sel_line_dir_array.UBound = -1     'blank out old direction vector
            Else
                'find the direction the pt is off of the line
                offset_angle = Angle.xy_xy_to_angle(y3, x3, y1, x1) + 90

                ' Both terms carry a plus 90 shift, so the difference can fall below 0 or above
                ' 360 and is wrapped from either side. A result strictly between 0 and 180 reads
                ' as Below, and anything else as Above.
                offset_angle -= line_angle
                If offset_angle < 0 Then offset_angle += 360
                If offset_angle > 360 Then offset_angle -= 360

                'create a new direction vector
                sel_line_dir_array.UBound = 0

                If offset_angle > 0 And offset_angle < 180 Then
                    text = " Below"
                    ' The drawn vector is perpendicular to the line, using line_angle minus or
                    ' plus 90 as in the plan view.
                    sel_line_dir_array(0).direction = line_angle - 90 'new vector is at a right angle to line
                Else
                    text = " Above"
                    sel_line_dir_array(0).direction = line_angle + 90
                End If

                '  get the distance of point either above or below
                Label31.Text = "is"
                Label32.Text = Format(distance, "###,###." & job.dec_string) & "  " & text & " of the line"
                ' The profile origin tells the drawing code to place the vector in profile
                ' coordinates.
                sel_line_dir_array(0).origion = line_origion.profile
                sel_line_dir_array(0).start_point = sel_pt
                sel_line_dir_array(0).length = distance
                sel_line_dir_array(0).color = job.color.selected
            End If
        End If

    End Sub

    ''' <summary>
    ''' Measures a point's distance from the plane through three picked points. The third pick draws
    ''' the triangle in the temp color and calls cs_array.plane.plane_points. That call yields the
    ''' downhill direction, the slope and the slope angle, which are cached in Statics so later
    ''' calls, including redraws, can show them. The fourth and later picks set the work point. The
    ''' plane's signed distance then reads Below when under -0.001, Above when over 0.001, and On
    ''' Plane otherwise, and a highlight vector is drawn from the point.
    ''' </summary>
    Public Sub COGO_Point_Plane(ByVal button As System.Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        '-------------------------------------------------------------
        '   Point to Plane COGO
        '-------------------------------------------------------------
        Static pt1 As Integer
        Static pt2 As Integer
        Static pt3 As Integer
        Static sel_pt As Integer
        ' These cached plane values persist across calls and are only reset through COGO_cleared.
        Static dis_temp As Double
        Static dir_temp As Double
        Static slope_temp As Double
        Static slope_dir_temp As Double
        Dim dir_pl As Double

        ' The reset also clears the cached plane values, so an old plane is not shown again.
        If COGO_cleared Then
            pt1 = -1
            pt2 = -1
            pt3 = -1
            sel_pt = -1
            dis_temp = 0
            dir_temp = 0
            slope_temp = 0
            slope_dir_temp = 0
            COGO_cleared = False
        End If

        COGO_sound(pt, button)

        If last = e_last_input.redraw Then    'do nothing
        ElseIf button = MouseButtons.Right Or pt1 = -1 Then    '***** first point (or right click reset) *******

            If pt = -1 Then    'reset form if not a point
                COGO_clear()
                pt1 = -1
                pt2 = -1
                pt3 = -1
                sel_pt = -1
            Else
                COGO_clear()
                pt1 = pt
                pt2 = -1
                pt3 = -1
                sel_pt = -1

                ReDim selected_points(cs_array.UBound)     'add to selected_points array
                selected_points(pt1) = True

            End If
        Else '--------------------------------------------------------------

            If pt = -1 Then
                Exit Sub            'not a point leave form as is
            ElseIf pt2 = -1 Then    'first second point
                pt2 = pt
                selected_points(pt2) = True
            ElseIf pt3 = -1 Then  '---------------- third point ----------------------------
                pt3 = pt
                selected_points(pt3) = True          'add to selected_points array
                ' UBound 2 gives three entries, one for each edge of the picked triangle.
                sel_line_array.UBound = 2
                sel_line_array(0).line(pt1, pt2, job.color.temp, line_type.P_to_P) 'set sel_line_array to selected color
                sel_line_array(1).line(pt2, pt3, job.color.temp, line_type.P_to_P)
                sel_line_array(2).line(pt3, pt1, job.color.temp, line_type.P_to_P)

                ' The plane has to be computed from the three picks before its slope values are
                ' read and cached.
                cs_array.plane.plane_points(pt1, pt2, pt3) 'find slope angle & direction of a plane
                dir_temp = cs_array.plane.slope_direction
                slope_temp = cs_array.plane.slope
                slope_dir_temp = cs_array.plane.slope_angle

            Else         'fourth point or more 
                If sel_pt = -1 Then
                    sel_pt = pt
                    selected_points(sel_pt) = True
                Else
                    selected_points(sel_pt) = False 'release previous work point
                    sel_pt = pt
                End If
                selected_points(pt1) = True        'add to selected_points array
                selected_points(pt2) = True
                selected_points(pt3) = True
                selected_points(sel_pt) = True
                ' The work point is handed to the plane object before plane.distance is read
                ' below.
                cs_array.plane.point = sel_pt
            End If
        End If

        If pt1 <> -1 Then   '------------------- build form ---------------------

            GroupBox4.Left = 13
            GroupBox4.Top = 37
            GroupBox4.Text = "Distance from Point to Plane"
            GroupBox4.Visible = True
            ' Clear_Button sits 5 pixels below the group box.
            Clear_Button.Top = GroupBox4.Top + GroupBox4.Height + 5
            Clear_Button.Visible = True
            Label34.Text = cs_array(pt1).ToString
            Label35.Text = "Point #2"
        End If

        If pt2 <> -1 Then
            Label36.Text = cs_array(pt2).ToString
            Label37.Text = "Point #3"
        End If

        If pt3 <> -1 Then
            Label38.Text = cs_array(pt3).ToString
            ' slope_direction is labelled as the direction water runs on the plane.
            Label39.Text = "Water runs @  " + Angle.convert_to_text(dir_temp, job.angle_type)

            ' A slope angle of exactly 90 is shown as Vertical instead of a percentage.
            If slope_dir_temp = 90 Then
                Label40.Text = "Slope                Vertical"
            Else
                ' Here the slope fraction is scaled by hand and "%" is added as plain text. For
                ' example, 0.125 with dec_string "00" shows as "12.50%".
                Label40.Text = "Slope                " + Format(slope_temp * 100, "#." & job.dec_string) + "%"
            End If

            Label41.Text = "Slope angle      " + Angle.convert_to_text(slope_dir_temp, job.angle_type)

            ' The sketch is drawn only for slope angles strictly between 0.01 and 90, anchored at
            ' the first pick and sized by the picks' spread.
            If slope_dir_temp > 0.01 And slope_dir_temp < 90 Then
                draw_plane(cs_array(pt1).east, cs_array(pt1).north, slope_dir_temp, dir_temp, range(pt1, pt2, pt3))
            End If
        End If

        If sel_pt = -1 Then
            Label42.Visible = False
            Label43.Text = ""
            Label44.Text = ""
        Else
            Label42.Visible = True
            Label43.Text = cs_array(sel_pt).ToString

            dis_temp = cs_array.plane.distance

            ' The thresholds treat anything within 0.001 of the plane as on it.
            Select Case dis_temp
                Case Is < -0.001
                    Label44.Text = "is Below Plane  " + Format(Math.Abs(dis_temp), "#." & job.dec_string)
                Case Is > 0.001
                    Label44.Text = "is Above Plane  " + Format(dis_temp, "#." & job.dec_string)
                Case Else
                    Label44.Text = "is On Plane  " + Format(dis_temp, "#." & job.dec_string)

            End Select

            '------------ set direction for point ------------------------------------
            sel_line_dir_array.UBound = 0

            ' The vector length is |distance| times |sin(slope angle)|. A point below points along
            ' the downhill direction, and a point above points the opposite way. For example, a
            ' distance of -2 at a 30 degree angle gives a length of 1 along dir_temp.
            Select Case dis_temp
                Case Is < -0.001
                    dis_temp *= -1
                    dir_pl = dis_temp * Math.Abs(Math.Sin(Angle.degrees_to_radians(slope_dir_temp)))
                    sel_line_dir_array(0).line(sel_pt, dir_temp, dir_pl, job.color.highlight)
                Case Is > 0.001
                    dir_pl = dis_temp * Math.Abs(Math.Sin(Angle.degrees_to_radians(slope_dir_temp)))
                    sel_line_dir_array(0).line(sel_pt, dir_temp + 180, dir_pl, job.color.highlight)
                Case Else
                    ' For a point on the plane, the vector is kept but given zero length.
                    sel_line_dir_array(0).length = 0
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Returns the larger of the east spread and the north spread of three points. For example,
    ''' easts 10, 30, 20 give 20 and norths 5, 8, 6 give 3, so the result is 20. draw_plane uses
    ''' this value to size its sketch.
    ''' </summary>
    Public Function range(ByVal p1 As Integer, ByVal p2 As Integer, ByVal p3 As Integer) As Double

        ' returns the larger distance from the picked plane from from east to west or north to south

        Dim x_max, x_min, xr As Double  'east
        Dim y_max, y_min, yr As Double  'north
        Dim temp As Double

        x_max = cs_array(p1).east
        x_min = x_max
        temp = cs_array(p2).east
        x_max = Math.Max(x_max, temp)
        x_min = Math.Min(x_min, temp)
        temp = cs_array(p3).east
        x_max = Math.Max(x_max, temp)
        x_min = Math.Min(x_min, temp)
        xr = x_max - x_min

        y_max = cs_array(p1).north
        y_min = y_max
        temp = cs_array(p2).north
        y_max = Math.Max(y_max, temp)
        y_min = Math.Min(y_min, temp)
        temp = cs_array(p3).north
        y_max = Math.Max(y_max, temp)
        y_min = Math.Min(y_min, temp)
        yr = y_max - y_min

        Return Math.Max(xr, yr)

    End Function

    ''' <summary>
    ''' Fills the five entries of sel_line_from_coordinates with highlight lines that sketch a
    ''' sloping plane around (x, y). Sine moves east and cosine moves north, so a direction of 0
    ''' points north and 90 points east. A marker line runs perpendicular to slope_dir, two flow
    ''' lines run along slope_dir with length range times cos(slope), a fourth line joins their
    ''' ends, and a short fifth line is added whose size comes from the slope.
    ''' </summary>
    Public Sub draw_plane(ByVal x As Double, ByVal y As Double, ByVal slope As Double, ByVal slope_dir As Double, ByVal range As Double)


        'ratio of a 4 to 1 rectangle
        'dimensions are 5% of range   * = 5% of range  ' ** = 1/2 range
        '         |----*----*----------|
        '         |    *    *          |
        '         |    *    *          |
        '         |                    |
        '        *|    *    *        * |
        '         *    *    *            |
        '         *    *    *            |
        '         *    *    *           *
        '         *    *    *          *
        '         *   **----*---------*
        '         *  *     *         *
        ' slope 10% = *    *    *            0.1 * dr * sin(slope_dir)
        '                 *                    0.1 * dr * cos(slope_dir)

        '
        '       x = slope direction
        '       y = slope angle

        Dim start_x, start_y, rise, run, new_x, new_y, new_x1, new_y1, new_x2, new_y2 As Double
        Dim temp As Double


        ' Indices 0 through 4 hold the five sketch lines.
        sel_line_from_coordinates.UBound = 4

        '--------------- set upper left corner of plane ---------------
        temp = 0.05 * range  'get edge of plane to water direction
        ' The start is pushed 5% of range opposite slope_dir, toward the uphill edge.
        start_x = x + temp * Math.Sin(Angle.degrees_to_radians(slope_dir - 180))
        start_y = y + temp * Math.Cos(Angle.degrees_to_radians(slope_dir - 180))

        'Start at start_x, start_y  move 1/2 range  in direction slope dir + 90 degree and create marker line
        x = start_x + 0.5 * range * Math.Sin(Angle.degrees_to_radians(slope_dir + 90))
        ' Together with the x line above, this moves half the range at slope_dir plus 90 to reach
        ' the first flow line's start.
        y = start_y + 0.5 * range * Math.Cos(Angle.degrees_to_radians(slope_dir + 90))

        'slope runs
        run = Math.Cos(Angle.degrees_to_radians(slope))

        'vertical distance across write direction lines
        'slope rise
        rise = 0.1 * range * Math.Sin(Angle.degrees_to_radians(slope))
        'new horzionatl distance accross
        temp = 0.1 * range * Math.Cos(Angle.degrees_to_radians(slope))


        '-------- create marker line ------------------
        new_x2 = x + Math.Sin(Angle.degrees_to_radians(slope_dir - 90)) * range
        ' The marker line runs a full range at slope_dir minus 90. Above, run is cos(slope), rise
        ' is 0.1 range sin(slope) and temp is 0.1 range cos(slope). For example, range 100 at 30
        ' degrees gives run 0.866, rise 5 and temp 8.66.
        new_y2 = y + Math.Cos(Angle.degrees_to_radians(slope_dir - 90)) * range

        'draw marker line
        sel_line_from_coordinates(0).line(x, y, new_x2, new_y2, job.color.highlight)

        'move 1/2 horizontal in direction of the slope to direction
        new_x = x + Math.Sin(Angle.degrees_to_radians(slope_dir)) * range * run
        ' The first flow line runs along slope_dir for range times run.
        new_y = y + Math.Cos(Angle.degrees_to_radians(slope_dir)) * range * run

        'draw line across page to the right
        sel_line_from_coordinates(1).line(x, y, new_x, new_y, job.color.highlight)

        'from marker line to 1/2 flow line
        new_x1 = new_x2 + Math.Sin(Angle.degrees_to_radians(slope_dir)) * range * run
        ' The second flow line starts at the far end of the marker line and is parallel to the
        ' first.
        new_y1 = new_y2 + Math.Cos(Angle.degrees_to_radians(slope_dir)) * range * run

        'draw line across page starting first on the markar line
        sel_line_from_coordinates(2).line(new_x2, new_y2, new_x1, new_y1, job.color.highlight)

        '--------------- draw slope flow line -------------------------
        sel_line_from_coordinates(3).line(new_x, new_y, new_x1, new_y1, job.color.highlight)


        '---------------- draw the last line from high to low across small lines -----------------------
        If slope_dir >= 0 And slope_dir <= 180 Then
            ' For slope_dir from 0 to 180, the short fifth line is built around the first flow
            ' line's start. It runs from a point rise away at slope_dir minus 90 to a point temp
            ' away along slope_dir.
            new_x = x + Math.Sin(Angle.degrees_to_radians(slope_dir - 90)) * rise
            new_y = y + Math.Cos(Angle.degrees_to_radians(slope_dir - 90)) * rise

            new_x1 = x + Math.Sin(Angle.degrees_to_radians(slope_dir)) * temp
            new_y1 = y + Math.Cos(Angle.degrees_to_radians(slope_dir)) * temp
            sel_line_from_coordinates(4).line(new_x, new_y, new_x1, new_y1, job.color.highlight)

        Else

            ' For other directions, the short line is built around the marker line's far end,
            ' offset the other way at slope_dir plus 90.
            new_x = new_x2 + Math.Sin(Angle.degrees_to_radians(slope_dir + 90)) * rise
            new_y = new_y2 + Math.Cos(Angle.degrees_to_radians(slope_dir + 90)) * rise

            new_x1 = new_x2 + Math.Sin(Angle.degrees_to_radians(slope_dir)) * temp
            new_y1 = new_y2 + Math.Cos(Angle.degrees_to_radians(slope_dir)) * temp
            sel_line_from_coordinates(4).line(new_x, new_y, new_x1, new_y1, job.color.highlight)
        End If

    End Sub
End Class
