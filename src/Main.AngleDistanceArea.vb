' Provides three mouse-driven measurements on the main form: the angle at a picked vertex, the
' cumulative distance along a picked path, and the area enclosed by a picked boundary.
' Radio-button handlers choose between stored points and temporary mouse points for these tools.
' Each tool takes the mouse button, the picked point index (-1 when no point was hit), the form
' clicked on and the kind of input. Each one updates shared selection state (selected_points,
' sel_line_array, clicked, points_UB) and then rewrites the labels in its group box. COGO_cleared
' signals that this shared state was reset elsewhere, and a right click calls COGO_clear to
' restart. Clicks on the text or aerial view use east/north coordinates, while clicks on any other
' form use east/elevation, taken either from cs_array through profile_map_array or from the
' temporary arrays.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ar holds the second pick in COGO_angle, the end of the line drawn in the backsight colour,
    ''' or -1 while it has not been picked.
    ''' </summary>
    Private ar As Integer
    ''' <summary>
    ''' at holds the third pick, drawn in the foresight colour; later left clicks replace it, so
    ''' only one such line exists.
    ''' </summary>
    Private at As Integer
    ''' <summary>
    ''' bb is the vertex that both directions are measured from; -1 means the next click starts a
    ''' new angle.
    ''' </summary>
    Private bb As Integer

    ''' <summary>
    ''' Each click advances a three-pick sequence: the vertex, then a fixed second point, then a
    ''' third point that can be re-picked any number of times. Once all three exist, the two
    ''' directions, the angle from the first direction to the second and, in plan views, an angle
    ''' computed from the triangle's sides are shown.
    ''' </summary>
    Public Sub COGO_angle(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        '# this function determines the angle between points cgi(J) and the coordinates of B.
        '# initially cgi(J) is the same as cgi(B) but is temporarily moved with the reading of the mouse.

        Dim theta1 As Double, theta2 As Double
        Dim alpha3 As Double, beta As Double
        Dim SA As Double, S As Double
        Dim X1 As Double, y1 As Double, X2 As Double, y2 As Double, X3 As Double, y3 As Double
        Dim ang1 As Double, ang2 As Double
        Dim diff As Double

        ' After an external reset the three picks are dropped, so the next left click is treated
        ' as a new vertex.
        If COGO_cleared Then
            bb = -1
            ar = -1
            at = -1

            COGO_cleared = False
        End If

        ' Sound feedback is given before any state change, even for clicks that are then ignored
        ' by the early exit further down.
        COGO_sound(pt, button)

        Select Case last
            Case e_last_input.redraw
                '# SUBTASK OF REDRAW DIAGRAM:
                '#   establish cgi background color, and point color.
                '#   establish SELECTED point and line color, and brush.
                '#   don't call this function after redrawing the screen.
            Case Else
                '# new point was picked on screen, put text on screen.
                If button = MouseButtons.Right Or bb = -1 Then
                    '# the first point so let's make this it.
                    If pt = -1 Then
                        ' A right click, or a first click that misses every point, leaves nothing
                        ' selected.
                        COGO_clear()
                        bb = -1
                        ar = -1
                        at = -1

                    Else
                        '# x is real point. make a selected point out of it.
                        COGO_clear()
                        bb = pt
                        ar = -1
                        at = -1

                        ' selected_points is rebuilt to the size of cs_array so that pt can index
                        ' it; the old highlight flags are discarded.
                        ReDim selected_points(cs_array.UBound)
                        selected_points(bb) = True

                    End If
                Else
                    '# need to draw a connecting line.
                    If pt = -1 Then
                        '# x isn't a real point so we aren't going to draw.
                        Exit Sub
                    Else
                        '# x is a real point and we will connect a line.
                        '# is the second part of the diameter picked?
                        If ar = -1 Then
                            '# stretch the line to the target (third point).
                            ar = pt

                            ' The second pick is marked and stays fixed until the next reset;
                            ' later left clicks only move the third pick.
                            selected_points(ar) = True
                            ' Setting UBound to 1 makes index 0 the vertex-to-second-point line
                            ' and leaves index 1 ready for the vertex-to-third-point line.
                            sel_line_array.UBound = 1
                            sel_line_array(0).line(bb, ar, job.color.backsight, line_type.P_to_P_with_arrow)

                        Else
                            '# so the target may already have a point. remove it and replace it.
                            If at = -1 Then
                                '# must be the first time picked
                                at = pt

                                selected_points(at) = True
                            Else
                                '# the bottom point has already been picked. erase it by erasing the line.

                                selected_points(at) = False
                                at = pt
                            End If
                            selected_points(at) = True

                            '# stretch the line to the bottom point (third point).
                            sel_line_array(1).line(bb, at, job.color.foresight, line_type.P_to_P_with_arrow)

                        End If
                    End If
                End If
        End Select

        ' The group box is positioned and shown on every call, including the redraw case, which
        ' falls through to here.
        GroupBox5.Left = 13
        GroupBox5.Top = 37
        GroupBox5.Text = "Angle between Points"
        GroupBox5.Visible = True

        Clear_Button.Top = GroupBox5.Top + GroupBox5.Height + 5
        Clear_Button.Visible = True

        If bb <> -1 Then
            Label46.Text = cs_array(bb).ToString
            Label47.Text = "Backsight"
            Label47.Visible = True
        End If

        If ar <> -1 Then
            Label48.Text = cs_array(ar).ToString
            Label49.Text = "Foresight"
            Label49.Visible = True
        End If

        If at <> -1 Then
            Label50.Text = cs_array(at).ToString
            If frm Is text_view_form Or frm Is aerial_view_form Then
                Label51.Visible = True
                Label52.Visible = True
                Label53.Visible = True
                Label54.Visible = True
                Label56.Visible = True

                ' inverse.pair loads one pair into shared inverse state, so direction and h_dist
                ' must be read before the next pair call overwrites them.
                cs_array.inverse.pair(bb, ar)
                theta1 = cs_array.inverse.direction

                Label57.Text = Angle.convert_to_text(theta1, job.angle_type)

                cs_array.inverse.pair(bb, at)
                theta2 = cs_array.inverse.direction

                Label58.Text = Angle.convert_to_text(theta2, job.angle_type)

                ' Negative differences are wrapped into 0 to 360, e.g. a first direction of 350
                ' and a second of 10 give -340, shown as 20.
                alpha3 = theta2 - theta1
                If alpha3 < 0 Then alpha3 += 360.0
                Label59.Text = Angle.convert_to_text(alpha3, job.angle_type)
                ' h_dist comes from the last pair loaded, vertex to third point; job.dec_string
                ' supplies the decimal part of the format.
                Label60.Text = Format((cs_array.inverse.h_dist), "###,###." & job.dec_string)

                ' Angles over 180 also get their explement shown in Label61, with Label55 made
                ' visible; e.g. 200 also shows 160.
                If alpha3 <= 180 Then
                    Label55.Visible = False
                    Label61.Text = ""
                Else
                    Label55.Visible = True
                    Label61.Text = Angle.convert_to_text(360 - alpha3, job.angle_type)
                End If

                ' Side lengths of the triangle: X1 is vertex to second point, X2 is vertex to
                ' third point, and X3 joins the two targets opposite the vertex; s_dist is used
                ' here rather than h_dist.
                cs_array.inverse.pair(bb, ar)
                X1 = cs_array.inverse.s_dist
                cs_array.inverse.pair(bb, at)
                X2 = cs_array.inverse.s_dist
                cs_array.inverse.pair(ar, at)
                X3 = cs_array.inverse.s_dist

                ' S is the semiperimeter used by the half-angle formula below.
                S = (X1 + X2 + X3) / 2.0

                ' sin(A/2) = sqrt((S-X1)(S-X2)/(X1*X2)) gives the vertex angle from the side
                ' lengths alone; for an equilateral triangle with sides 1, S is 1.5, the root is
                ' 0.5, Asin gives 30 and beta is 60.
                SA = Math.Sqrt((S - X1) * (S - X2) / (X1 * X2))
                beta = Angle.radians_to_degrees(Math.Asin(SA) * 2.0)

                Label62.Text = Angle.convert_to_text(beta, job.angle_type)

            Else
                ' Any other form is treated as a profile view: angles come from east and
                ' elevation, and the result is folded to at most 180.
                Label53.Text = "Acute Angle"

                Label51.Visible = True
                Label52.Visible = True
                Label53.Visible = True
                Label54.Visible = True
                Label56.Visible = False

                ' Exits with the labels shown but not refreshed when any pick has no profile
                ' counterpart (a mapping of -1).
                If profile_map_array(bb) = -1 Or profile_map_array(ar) = -1 Or profile_map_array(at) = -1 Then Exit Sub
                X1 = profile_array(profile_map_array(bb)).east
                y1 = profile_array(profile_map_array(bb)).elevation

                X2 = profile_array(profile_map_array(ar)).east
                y2 = profile_array(profile_map_array(ar)).elevation

                X3 = profile_array(profile_map_array(at)).east
                y3 = profile_array(profile_map_array(at)).elevation

                ' 180 is subtracted from the value Angle.xy_xy_to_angle returns, and negatives are
                ' wrapped into 0 to 360.
                ang1 = Angle.xy_xy_to_angle(y1, X1, y2, X2) - 180

                If ang1 < 0 Then ang1 += 360

                Label57.Text = Angle.convert_to_text(ang1, job.angle_type)

                ang2 = Angle.xy_xy_to_angle(y1, X1, y3, X3) - 180

                If ang2 < 0 Then ang2 += 360
                Label58.Text = Angle.convert_to_text(ang2, job.angle_type)


                ' The difference is wrapped and then folded to the smaller side; e.g. 30 and 250
                ' give 220, which is shown as 140.
                diff = ang2 - ang1
                If diff < 0 Then diff += 360.0

                If diff > 180.0 Then diff = 360.0 - diff

                Label59.Text = Angle.convert_to_text(diff, job.angle_type)

                ' The distance shown runs from the vertex to the third pick, using profile
                ' indices.
                profile_array.inverse.pair(profile_map_array(bb), profile_map_array(at))

                Label60.Text = Format((profile_array.inverse.h_dist), "###,###." & job.dec_string)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Each accepted left click appends to clicked, and the whole path is re-measured from scratch,
    ''' rebuilding every segment line; e.g. picks A, B, C with segments of 3 and 4 show 7.
    ''' </summary>
    Public Sub COGO_Multiple_Distance(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        '# this subroutine is used to compute the total distance of all clicked points
        '# on the screen. This routine starts with 2. The user clicks on the screen.
        '# the second click causes it to automatically compute and shows at the botton.
        '# from there on, each click shows the cumulative distance.
        '# a right click will reset.

        Dim sum_h_dist As Double
        Dim i As Integer
        Dim sum_s_dist As Double

        If COGO_cleared Then COGO_cleared = False

        If button = MouseButtons.Right Then
            COGO_clear()
            ' COGO_clear leaves mouse mode; the chosen source stays.
            allow_temp_mouse_points = RB_Mouse_M.Checked
            '# a right-click will reset the distances
            GroupBox30.Left = 13
            GroupBox30.Top = 37
            GroupBox30.Text = "Cumulative distance"
            GroupBox30.Visible = True
            '# don't null points_UB here or else routine does not work correctly.
            play_sound(e_sound_type.click)
            Exit Sub
        End If

        ' A miss plays the missed-click sound; in mouse mode it first shrinks both temporary
        ' arrays by one.
        If pt = -1 Then
            If allow_temp_mouse_points Then
                '# profile
                profile_temp_array.UBound -= 1
                aerial_temp_array.UBound -= 1
            End If

            play_sound(e_sound_type.missed_click)
            Exit Sub
        End If
        Label137.Visible = True
        Label138.Visible = True
        Clear_Button.Top = GroupBox30.Top + GroupBox30.Height + 5
        Clear_Button.Visible = True

        If frm Is text_view_form Or frm Is aerial_view_form Then
            ' clicked grows by one per accepted click and points_UB is its last index; the entries
            ' are indices into aerial_temp_array in mouse mode, or into cs_array otherwise.
            points_UB += 1
            ReDim Preserve clicked(points_UB)
            clicked(points_UB) = pt
            If allow_temp_mouse_points Then
                sum_h_dist = 0
                ' The line list is emptied and refilled, so it always holds exactly points_UB
                ' segments.
                sel_line_from_coordinates.UBound = -1
                If points_UB >= 1 Then

                    For i = 1 To points_UB
                        aerial_temp_array.inverse.pair(clicked(i - 1), clicked(i))
                        sum_h_dist += aerial_temp_array.inverse.h_dist

                        sel_line_from_coordinates.UBound += 1
                        sel_line_from_coordinates(i - 1).line(aerial_temp_array(clicked(i - 1)).east, aerial_temp_array(clicked(i - 1)).north, aerial_temp_array(clicked(i)).east, aerial_temp_array(clicked(i)).north, job.color.selected)

                    Next

                End If

                Label138.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)
                play_sound(e_sound_type.temp_click)

            Else

                Label181.Visible = True
                Label182.Visible = True

                ' selected_points is created on demand and sized by cs_array, so pt must be a
                ' cs_array index here.
                If selected_points Is Nothing Then ReDim selected_points(cs_array.UBound)
                selected_points(pt) = True

                sum_h_dist = 0
                sum_s_dist = 0
                sel_line_array.UBound = -1
                If points_UB >= 1 Then
                    For i = 1 To points_UB

                        cs_array.inverse.pair(clicked(i - 1), clicked(i))

                        sum_h_dist += cs_array.inverse.h_dist
                        ' For stored plan points both the horizontal and the s_dist totals are
                        ' kept; mouse points get only the horizontal total.
                        sum_s_dist += cs_array.inverse.s_dist

                        sel_line_array.UBound += 1
                        sel_line_array(i - 1).line(clicked(i - 1), clicked(i), job.color.selected, line_type.P_to_P)

                    Next

                End If

                '# determine the distances.
                Label138.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)
                Label182.Text = Format(sum_s_dist, "#,###,###." & job.dec_string)

                play_sound(e_sound_type.click)

            End If
        Else
            '# profile point is selected.
            points_UB += 1
            ReDim Preserve clicked(points_UB)
            clicked(points_UB) = pt

            If allow_temp_mouse_points Then
                sum_h_dist = 0
                profile_sel_line_from_coordinates.UBound = -1

                If points_UB >= 1 Then

                    For i = 1 To points_UB
                        profile_temp_array.inverse.pair(clicked(i - 1), clicked(i))
                        ' In profile mode the running total adds s_dist from profile pairs, and it
                        ' is shown in the same label as the plan total.
                        sum_h_dist += profile_temp_array.inverse.s_dist
                        profile_sel_line_from_coordinates.UBound += 1
                        profile_sel_line_from_coordinates(i - 1).line(profile_temp_array(clicked(i - 1)).east, profile_temp_array(clicked(i - 1)).elevation, profile_temp_array(clicked(i)).east, profile_temp_array(clicked(i)).elevation, job.color.selected)

                    Next

                    ' When aerial temporary points exist, the plan-view path is redrawn using the
                    ' same indices into aerial_temp_array, so the two temporary arrays are indexed
                    ' in parallel.
                    If aerial_temp_array.UBound <> -1 Then
                        sel_line_from_coordinates.UBound = -1
                        For i = 1 To points_UB
                            aerial_temp_array.inverse.pair(clicked(i - 1), clicked(i))
                            sel_line_from_coordinates.UBound += 1
                            sel_line_from_coordinates(i - 1).line(aerial_temp_array(clicked(i - 1)).east, aerial_temp_array(clicked(i - 1)).north, aerial_temp_array(clicked(i)).east, aerial_temp_array(clicked(i)).north, job.color.selected)
                        Next
                    End If
                End If

                Label138.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)

                play_sound(e_sound_type.temp_click)

            Else
                If selected_points Is Nothing Then ReDim selected_points(cs_array.UBound)
                selected_points(pt) = True

                sum_h_dist = 0
                sel_line_array.UBound = -1
                If points_UB >= 1 Then
                    For i = 1 To points_UB

                        ' Stored points are translated through profile_map_array before the
                        ' inverse is taken.
                        profile_array.inverse.pair(profile_map_array(clicked(i - 1)), profile_map_array(clicked(i)))

                        sum_h_dist += profile_array.inverse.s_dist

                        sel_line_array.UBound += 1
                        sel_line_array(i - 1).line(clicked(i - 1), clicked(i), job.color.selected, line_type.P_to_P)

                    Next

                End If
                '# determine the distances.
                Label138.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)

                play_sound(e_sound_type.click)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Choosing stored points clears the current measurement and turns off temporary mouse points
    ''' for the distance tool.
    ''' </summary>
    Private Sub RB_Points_M_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Points_M.CheckedChanged
        If RB_Points_M.Checked Then
            COGO_clear()
            allow_temp_mouse_points = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing mouse points clears the current measurement and makes later clicks build temporary
    ''' points.
    ''' </summary>
    Private Sub RB_Mouse_M_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Mouse_M.CheckedChanged
        If RB_Mouse_M.Checked Then
            COGO_clear()
            allow_temp_mouse_points = True
        End If
    End Sub
    ''' <summary>
    ''' Picks are chained as in COGO_Multiple_Distance. The area is computed only when there are at
    ''' least four clicks and the last click repeats the first; this closes the boundary and blocks
    ''' further picks until a right click.
    ''' </summary>
    Public Sub COGO_Area(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        Dim sum_h_dist As Double
        Dim area As Double
        Dim i As Integer, j As Integer, row_count As Integer

        ' An external reset also reopens the boundary.
        If COGO_cleared Then
            boundry_closed = False
            COGO_cleared = False
        End If

        If button = MouseButtons.Right Then
            COGO_clear()
            allow_temp_mouse_points = RB_Mouse.Checked
            boundry_closed = False
            '# a right-click will reset the distances
            GroupBox6.Left = 13
            GroupBox6.Top = 37
            GroupBox6.Text = "Area inside the boundry"
            GroupBox6.Visible = True
            '# don't null points_UB here or else routine does not work correctly.
            play_sound(e_sound_type.click)
            Exit Sub
        End If

        ' Clicks after closure count as misses; here the temporary arrays are shrunk only when
        ' they are not empty.
        If pt = -1 Or boundry_closed Then
            If allow_temp_mouse_points Then
                '# profile
                If profile_temp_array.UBound > -1 Then profile_temp_array.UBound -= 1
                If aerial_temp_array.UBound > -1 Then aerial_temp_array.UBound -= 1
            End If

            play_sound(e_sound_type.missed_click)
            Exit Sub
        End If

        Label63.Visible = True
        Label64.Visible = True

        Clear_Button.Top = GroupBox6.Top + GroupBox6.Height + 5
        Clear_Button.Visible = True

        If frm Is text_view_form Or frm Is aerial_view_form Then
            points_UB += 1
            ReDim Preserve clicked(points_UB)
            clicked(points_UB) = pt
            If allow_temp_mouse_points Then
                sum_h_dist = 0
                sel_line_from_coordinates.UBound = -1
                If points_UB >= 1 Then

                    For i = 1 To points_UB
                        aerial_temp_array.inverse.pair(clicked(i - 1), clicked(i))
                        sum_h_dist += aerial_temp_array.inverse.h_dist

                        sel_line_from_coordinates.UBound += 1
                        sel_line_from_coordinates(i - 1).line(aerial_temp_array(clicked(i - 1)).east, aerial_temp_array(clicked(i - 1)).north, aerial_temp_array(clicked(i)).east, aerial_temp_array(clicked(i)).north, job.color.selected)

                    Next

                End If

                Label66.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)
                ' points_UB < 3 means fewer than four clicks, which is too few for a triangle plus
                ' its closing repeat.
                If points_UB < 3 Then
                    Label67.Text = "Undefined"

                    Label65.Visible = False
                    Label68.Text = ""
                Else
                    ' Closure is detected by comparing indices, not coordinates, so the user must
                    ' click exactly the starting point again.
                    If clicked(0) = clicked(points_UB) Then
                        boundry_closed = True

                        ' Shoelace sum over all clicks; the repeated closing point adds a zero
                        ' term when j wraps to 0. For the square (0,0),(10,0),(10,10),(0,10),(0,0)
                        ' the terms are 0, 100, 100, 0, 0, so the sum is 200 and the area is 100.
                        row_count = points_UB + 1
                        For i = 0 To row_count - 1
                            j = (i + 1) Mod row_count
                            area = area + aerial_temp_array(clicked(i)).east * aerial_temp_array(clicked(j)).north
                            area = area - aerial_temp_array(clicked(i)).north * aerial_temp_array(clicked(j)).east
                        Next
                        ' Abs makes the result the same whichever direction the boundary was
                        ' picked in.
                        area = Math.Abs(area / 2)

                        Label67.Text = Format(area, "#,###,###." & job.dec_string)

                        Label65.Visible = True
                        ' In feet the area is also converted at 43,560 square feet per acre; for
                        ' other units Label68 is not set here.
                        If job.units = e_unittype.Feet Then
                            Label65.Text = "Acres"
                            Label68.Text = Format(area / 43560.0, "#,###,###." & job.dec_string)
                        End If
                    End If
                End If

                play_sound(e_sound_type.temp_click)

            Else

                ' selected_points is created on demand and sized by cs_array, so pt must be a
                ' cs_array index here.
                If selected_points Is Nothing Then ReDim selected_points(cs_array.UBound)
                selected_points(pt) = True

                sum_h_dist = 0
                sel_line_array.UBound = -1
                If points_UB >= 1 Then
                    For i = 1 To points_UB

                        cs_array.inverse.pair(clicked(i - 1), clicked(i))

                        sum_h_dist += cs_array.inverse.h_dist

                        sel_line_array.UBound += 1
                        sel_line_array(i - 1).line(clicked(i - 1), clicked(i), job.color.selected, line_type.P_to_P)

                    Next

                End If
                '# determine the distances.

                Label66.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)

                If points_UB < 3 Then
                    Label67.Text = "Undefined"

                Else
                    If clicked(0) = clicked(points_UB) Then
                        boundry_closed = True
                        row_count = points_UB + 1

                        For i = 0 To row_count - 1
                            j = (i + 1) Mod row_count
                            area = area + cs_array(clicked(i)).east * cs_array(clicked(j)).north
                            area = area - cs_array(clicked(i)).north * cs_array(clicked(j)).east
                        Next
                        area = Math.Abs(area / 2)

                        Label67.Text = Format(area, "#,###,###." & job.dec_string)

                        Label65.Visible = True
                        If job.units = e_unittype.Feet Then
                            Label65.Text = "Acres"
                            Label68.Text = Format(area / 43560.0, "#,###,###." & job.dec_string)
                        End If

                    End If
                End If

                play_sound(e_sound_type.click)

            End If

            ' Plan-view clicks end here and skip the profile branch below.
            GoTo End_Area_Calculation
        End If

        '# profile point is selected.
        points_UB += 1
        ReDim Preserve clicked(points_UB)
        clicked(points_UB) = pt

        If allow_temp_mouse_points Then
            sum_h_dist = 0

            profile_sel_line_from_coordinates.UBound = -1
            If points_UB >= 1 Then

                For i = 1 To points_UB
                    profile_temp_array.inverse.pair(clicked(i - 1), clicked(i))
                    sum_h_dist += profile_temp_array.inverse.s_dist

                    profile_sel_line_from_coordinates.UBound += 1
                    profile_sel_line_from_coordinates(i - 1).line(profile_temp_array(clicked(i - 1)).east, profile_temp_array(clicked(i - 1)).elevation, profile_temp_array(clicked(i)).east, profile_temp_array(clicked(i)).elevation, job.color.selected)

                Next

                If aerial_temp_array.UBound <> -1 Then
                    sel_line_from_coordinates.UBound = -1
                    For i = 1 To points_UB
                        aerial_temp_array.inverse.pair(clicked(i - 1), clicked(i))
                        sel_line_from_coordinates.UBound += 1
                        sel_line_from_coordinates(i - 1).line(aerial_temp_array(clicked(i - 1)).east, aerial_temp_array(clicked(i - 1)).north, aerial_temp_array(clicked(i)).east, aerial_temp_array(clicked(i)).north, job.color.selected)
                    Next
                End If
            End If

            Label66.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)
            If points_UB < 3 Then
                Label67.Text = "Undefined"

                Label65.Visible = False
                Label68.Text = ""
            Else
                If clicked(0) = clicked(points_UB) Then
                    boundry_closed = True

                    row_count = points_UB + 1
                    For i = 0 To row_count - 1
                        j = (i + 1) Mod row_count
                        area += profile_temp_array(clicked(i)).east * profile_temp_array(clicked(j)).elevation
                        area -= profile_temp_array(clicked(i)).elevation * profile_temp_array(clicked(j)).east
                    Next
                    area = Math.Abs(area / 2)

                    Label67.Text = Format(area, "#,###,###." & job.dec_string)
                End If
            End If

            play_sound(e_sound_type.temp_click)

        Else
            If selected_points Is Nothing Then ReDim selected_points(cs_array.UBound)
            selected_points(pt) = True

            sum_h_dist = 0
            sel_line_array.UBound = -1
            If points_UB >= 1 Then
                For i = 1 To points_UB

                    ' A pick with no profile counterpart aborts the update partway, leaving the
                    ' lines built so far and the labels unchanged.
                    If profile_map_array(clicked(i - 1)) = -1 Or profile_map_array(clicked(i)) = -1 Then Exit Sub
                    profile_array.inverse.pair(profile_map_array(clicked(i - 1)), profile_map_array(clicked(i)))

                    sum_h_dist += profile_array.inverse.s_dist

                    sel_line_array.UBound += 1
                    sel_line_array(i - 1).line(clicked(i - 1), clicked(i), job.color.selected, line_type.P_to_P)

                Next

            End If
            '# determine the distances.

            Label66.Text = Format(sum_h_dist, "#,###,###." & job.dec_string)

            If points_UB < 3 Then
                Label67.Text = "Undefined"
            Else
                If clicked(0) = clicked(points_UB) Then
                    boundry_closed = True
                    row_count = points_UB + 1
                    For i = 0 To row_count - 1
                        j = (i + 1) Mod row_count
                        area += profile_array(profile_map_array(clicked(i))).east * profile_array(profile_map_array(clicked(j))).elevation
                        area -= profile_array(profile_map_array(clicked(i))).elevation * profile_array(profile_map_array(clicked(j))).east
                    Next
                    area = Math.Abs(area / 2)

                    Label67.Text = Format(area, "#,###,###." & job.dec_string)
                End If
            End If

            play_sound(e_sound_type.click)

        End If

End_Area_Calculation:
    End Sub
    ''' <summary>
    ''' Choosing stored points clears the current measurement and turns off temporary mouse points
    ''' for the area tool.
    ''' </summary>
    Private Sub RB_Points_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Points.CheckedChanged
        If RB_Points.Checked Then
            COGO_clear()
            allow_temp_mouse_points = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing mouse points clears the current measurement and makes later area clicks build
    ''' temporary points.
    ''' </summary>
    Private Sub RB_Mouse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Mouse.CheckedChanged
        If RB_Mouse.Checked Then
            COGO_clear()
            allow_temp_mouse_points = True
        End If
    End Sub
End Class
