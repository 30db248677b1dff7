' Renders two aerial plan views of survey points and linework onto GDI+ surfaces held by the form.
' render_aer_all_selected_image draws onto g using the existing scale aerial_all_sf.
' render_aer_box_image clears and draws onto aer_box with a scale it works out itself and stores
' in aerial_box_sf. Both map ground coordinates to pixels in the same way: east grows rightward
' from a left border, and north is flipped so the largest north value sits at the top, just below
' the tool strip. Both methods read points, selections, colors and extents from the shared Globals
' state, and each resets the n_0 and e_0 origins they share before using them.
Imports System.Drawing.Drawing2D

Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws several layers onto g in this order, so later layers paint over earlier ones: selected
    ''' points, stacked temporary points, the station line, one profile boundary, selected lines,
    ''' direction lines, coordinate lines and temporary curves. It relies on aerial_all_sf,
    ''' north_max and east_min already matching g's size, since none of them is computed here, and
    ''' it does not clear g first.
    ''' </summary>
    Public Sub render_aer_all_selected_image()
        ' This procedure is the graphics code to make a aerial image of all the selected points.
        Dim f As New Font("Tahoma", 6, FontStyle.Regular)
        Dim point_number_brush As Brush

        ' p starts in the selected color for the point crosses and is later replaced by a
        ' temp-color pen for the stacked points and the profile boundary.
        Dim p As New Pen(Globals.job.color.selected)
        point_number_brush = New SolidBrush(Globals.job.color.selected)

        ' j and k are the screen x and y of the lone point in the single-point case.
        Dim j, k As Integer
        ' The upper bound picks the layout: -1 means no points, and 0 means one point, which has
        ' no extent to scale, so it is placed at the centre. Anything higher is scaled from the
        ' north_max/east_min corner.
        Select Case (Globals.cs_array.UBound)
            Case -1
                Exit Sub
            Case 0 'There is only one point
                ' Example: ClientSize.Height 500 and a 25-pixel tool strip give 475 / 2 = 237.5,
                ' which CInt rounds to the even 238, so k = 248. The cross is 7 pixels across.
                k = CInt(((ClientSize.Height - ToolStrip1.Height) / 2)) + 10
                j = CInt(ClientSize.Width / 2)
                g.DrawLine(p, j, k - 3, j, k + 3)
                g.DrawLine(p, j - 3, k, j + 3, k)

                ' In the single-point case only the cross and the aerial direction lines are
                ' drawn; none of the other layers are.
                If Globals.sel_line_dir_array.UBound = -1 Then Exit Sub

                Dim p1 As Pen
                Dim angle_in_radians As Double
                Dim dir_line_end_east As Integer
                Dim dir_line_end_north As Integer

                For i0 As Integer = 0 To Globals.sel_line_dir_array.UBound
                    If Globals.sel_line_dir_array(i0).origion = line_origion.aerial Then
                        ' Direction is taken as degrees clockwise from north. Sine gives the east
                        ' offset and cosine the north offset, and north is subtracted because
                        ' screen y grows downward. Example: 90 degrees gives sin 1 and cos 0, a
                        ' line straight to the right.
                        angle_in_radians = Globals.sel_line_dir_array(i0).direction * Math.PI / 180
                        ' A zero-length entry is skipped; later direction lines are still drawn.
                        If Globals.sel_line_dir_array(i0).length = 0 Then Continue For
                        ' The 10000-pixel reach is fixed rather than scaled, so the line runs off
                        ' any window edge. Here length only decides whether the entry is skipped.
                        dir_line_end_east = j + CInt(Math.Sin(angle_in_radians) * 10000)
                        dir_line_end_north = k - CInt(Math.Cos(angle_in_radians) * 10000)
                        ' Each entry gets a new pen in its own color, disposed right after the
                        ' line is drawn.
                        p1 = New Pen(Globals.sel_line_dir_array(i0).color)
                        g.DrawLine(p1, j, k, dir_line_end_east, dir_line_end_north)
                        p1.Dispose()
                    End If
                Next
            Case Else
                ' Screen origin: e_0 is the left border and n_0 sits border pixels below the tool
                ' strip, so a point at north_max and east_min lands exactly on (e_0, n_0).
                n_0 = border + ToolStrip1.Height
                e_0 = border

                Dim n1, e1 As Integer
                ' selected_points is indexed in step with cs_array, so it must hold at least as
                ' many entries as cs_array. When it is Nothing, no selected point is drawn but
                ' every later layer still is.
                If Globals.selected_points IsNot Nothing Then
                    For i0 As Integer = 0 To Globals.cs_array.UBound
                        If Globals.selected_points(i0) Then
                            ' Example: with border 10, a 25-pixel tool strip, aerial_all_sf 2 and
                            ' north_max 1000, a point at north 990 maps to y = 35 + 2 * 10 = 55.
                            n1 = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(i0).north))
                            e1 = CInt(e_0 + aerial_all_sf * (Globals.cs_array(i0).east - Globals.east_min))
                            g.DrawLine(p, e1, n1 - 4, e1, n1 + 4)
                            g.DrawLine(p, e1 - 4, n1, e1 + 4, n1)
                            ' Numbers need both the point_numbers_all_selected flag and the
                            ' tool-strip button. Str puts a leading space before a positive
                            ' number, and the text starts 2 pixels right of and 5 pixels above the
                            ' cross centre.
                            If point_numbers_all_selected And tb_pointnumbers.Checked Then g.DrawString(Str(Globals.cs_array(i0).number), f, point_number_brush, e1 + 2, n1 - 5)
                        End If
                    Next
                End If
                ' From here on p is the temp-color pen, which the profile boundary below also
                ' uses.
                p = New Pen(Globals.job.color.temp)
                ' Stacked points use the temp color for the cross but keep the selected-color
                ' brush for their numbers. Their numbers depend only on
                ' point_numbers_all_selected.
                For i0 As Integer = 0 To Globals.aerial_temp_array.UBound ' Draw the points that are stacked up
                    n1 = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.aerial_temp_array(i0).north))
                    e1 = CInt(e_0 + aerial_all_sf * (Globals.aerial_temp_array(i0).east - Globals.east_min))
                    g.DrawLine(p, e1, n1 - 4, e1, n1 + 4)
                    g.DrawLine(p, e1 - 4, n1, e1 + 4, n1)
                    If point_numbers_all_selected Then g.DrawString(Str(Globals.aerial_temp_array(i0).number), f, point_number_brush, e1 + 2, n1 - 5)
                Next
                Dim e_beg, e_end As Integer
                Dim n_beg, n_end As Integer
                ' station_0 and station_1 index cs_array. The line through those two points is
                ' extended across the whole form rather than drawn only between them.
                If Globals.station_valid Then 'The stations have been established
                    e_beg = CInt(e_0 + aerial_all_sf * (Globals.cs_array(Globals.station_0).east - Globals.east_min))
                    n_beg = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(Globals.station_0).north))
                    e_end = CInt(e_0 + aerial_all_sf * (Globals.cs_array(Globals.station_1).east - Globals.east_min))
                    n_end = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(Globals.station_1).north))

                    Dim e_diff, n_diff As Double
                    Dim m, b As Double
                    e_diff = e_beg - e_end
                    n_diff = n_beg - n_end
                    ' Vertical and horizontal lines are handled first so the slope never divides
                    ' by zero. Otherwise the slope m and the y-intercept b at x = 0 give end
                    ' points at x = 0 and x = Me.Width, which is the outer form size, so the ends
                    ' fall past the client area and are clipped. Example: begin (10, 20) and end
                    ' (30, 60) give m = 2 and b = 60 - 60 = 0, so the line runs from (0, 0) to
                    ' (Me.Width, 2 * Me.Width).
                    If e_diff = 0 Then
                        n_beg = 0
                        n_end = Me.Height
                    ElseIf n_diff = 0 Then
                        e_beg = 0
                        e_end = Me.Width
                    Else
                        m = n_diff / e_diff
                        b = n_end - m * e_end
                        e_beg = 0
                        n_beg = CInt(b)
                        e_end = Me.Width
                        n_end = CInt(m * e_end + b)
                    End If
                    Dim temp_line_dots_thick As New Pen(Globals.job.color.temp)
                    g.DrawLine(temp_line_dots_thick, e_beg, n_beg, e_end, n_end)
                End If

                If Globals.inverse_valid Then
                    ' Only the first entry of profile_boundry_array is drawn, and only when its
                    ' feature's type is profile_inverse. Section 0 of that feature is read.
                    If Globals.profile_boundry_array.UBound <> -1 Then
                        ' points starts with one slot so that ReDim Preserve can grow it to j0 + 1
                        ' entries; it then holds exactly the vertices collected.
                        Dim points(0) As Point
                        Dim feature, boundry As Integer
                        Dim point_index As Integer
                        Dim j0 As Integer = 0
                        feature = Globals.profile_boundry_array(0).feature
                        boundry = Globals.profile_boundry_array(0).boundry
                        If Globals.feature_array(feature).type = e_feature_type.profile_inverse Then
                            ' Each boundary vertex carries an index into cs_array, and that point
                            ' is mapped with the same scale and flip as the point crosses.
                            For i0 As Integer = 0 To Globals.feature_array(feature)(0)(boundry).UBound_points
                                point_index = Globals.feature_array(feature)(0)(boundry)(i0).index
                                n1 = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(point_index).north))
                                e1 = CInt(e_0 + aerial_all_sf * (Globals.cs_array(point_index).east - Globals.east_min))
                                ReDim Preserve points(j0)
                                points(j0).X = e1
                                points(j0).Y = n1
                                j0 += 1
                            Next
                            ' p still holds the temp-color pen set above, so this boundary is
                            ' drawn in the temp color. DrawLines needs at least two points, so a
                            ' boundary of fewer is not drawn.
                            If j0 > 1 Then g.DrawLines(p, points)
                        End If
                    End If
                End If

                '* start line segment test *****************************************************************************************************
                If Globals.sel_line_array.UBound <> -1 Then
                    ' Each selected line's start_point and end_point index cs_array. These
                    ' integers hold their screen positions, and m and b serve the edge-to-edge
                    ' extension below.
                    Dim n0 As Integer
                    Dim n As Integer
                    Dim e0 As Integer
                    Dim e As Integer
                    Dim m, b As Double
                    Dim p1 As Pen

                    For i0 As Integer = 0 To Globals.sel_line_array.UBound
                        e0 = CInt(e_0 + aerial_all_sf * (Globals.cs_array(Globals.sel_line_array(i0).start_point).east - Globals.east_min))
                        n0 = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(Globals.sel_line_array(i0).start_point).north))
                        e = CInt(e_0 + aerial_all_sf * (Globals.cs_array(Globals.sel_line_array(i0).end_point).east - Globals.east_min))
                        n = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(Globals.sel_line_array(i0).end_point).north))
                        ' For arrow types, pair is called with end_point before start_point. The
                        ' direction read from inverse afterwards is the base angle for two 8-pixel
                        ' strokes at 25 degrees either side of it, drawn from the line's end point
                        ' to form the arrowhead.
                        If Globals.sel_line_array(i0).type = line_type.Edge_to_Edge_with_arrow Or _
                           Globals.sel_line_array(i0).type = line_type.P_to_P_with_arrow Then
                            Globals.cs_array.inverse.pair(Globals.sel_line_array(i0).end_point, Globals.sel_line_array(i0).start_point)
                            Dim temp_angle As Double = Globals.cs_array.inverse.direction
                            draw_line_at_direction(g, Globals.sel_line_array(i0).color, e, n, 8, temp_angle - 25, False)
                            draw_line_at_direction(g, Globals.sel_line_array(i0).color, e, n, 8, temp_angle + 25, False)
                        End If
                        ' Edge-to-edge types replace both end points with where their line meets x
                        ' = 0 and x = Me.Width, using the same slope and intercept rule as the
                        ' station line. Point-to-point types keep their real end points. Any
                        ' arrowhead has already been placed at the real end point before this
                        ' extension.
                        If Globals.sel_line_array(i0).type = line_type.Edge_to_Edge Or _
                           Globals.sel_line_array(i0).type = line_type.Edge_to_Edge_with_arrow Then
                            Dim e_diff, n_diff As Double
                            e_diff = e0 - e
                            n_diff = n0 - n
                            If e_diff = 0 Then
                                n0 = 0
                                n = Me.Height
                            ElseIf n_diff = 0 Then
                                e0 = 0
                                e = Me.Width
                            Else
                                m = n_diff / e_diff
                                b = n - m * e
                                e0 = 0
                                n0 = CInt(b)
                                e = Me.Width
                                n = CInt(m * e + b)
                            End If
                        End If
                        ' The line is drawn last so it uses whichever end points the extension
                        ' step left.
                        p1 = New Pen(Globals.sel_line_array(i0).color)
                        g.DrawLine(p1, e0, n0, e, n)
                        p1.Dispose()
                    Next
                End If
                '***************************************************************************************************** end line segment test*


                '* start direction line test ****************************************************************************************************
                '************************************************************************************************************************************
                If Globals.sel_line_dir_array.UBound <> -1 Then
                    Dim dir_line_end_east As Integer
                    Dim dir_line_end_north As Integer
                    Dim dir_line_start_east As Integer
                    Dim dir_line_start_north As Integer
                    Dim p1 As Pen
                    Dim angle_in_radians As Double

                    For i0 As Integer = 0 To Globals.sel_line_dir_array.UBound
                        ' Entries of any other origion are skipped.
                        If Globals.sel_line_dir_array(i0).origion = line_origion.aerial Then
                            dir_line_start_east = CInt(e_0 + aerial_all_sf * (Globals.cs_array(Globals.sel_line_dir_array(i0).start_point).east - Globals.east_min))
                            dir_line_start_north = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.cs_array(Globals.sel_line_dir_array(i0).start_point).north))
                            angle_in_radians = Globals.sel_line_dir_array(i0).direction * Math.PI / 180
                            ' As above, a zero-length entry is skipped.
                            If Globals.sel_line_dir_array(i0).length = 0 Then Continue For
                            ' Unlike the single-point case, length is scaled by aerial_all_sf, so
                            ' the line ends at its ground distance from the start point. Example:
                            ' length 50, scale 2 and direction 0 end 100 pixels straight above the
                            ' start.
                            dir_line_end_east = dir_line_start_east + CInt(Math.Sin(angle_in_radians) * aerial_all_sf * Globals.sel_line_dir_array(i0).length)
                            dir_line_end_north = dir_line_start_north - CInt(Math.Cos(angle_in_radians) * aerial_all_sf * Globals.sel_line_dir_array(i0).length)
                            p1 = New Pen(Globals.sel_line_dir_array(i0).color)
                            g.DrawLine(p1, dir_line_start_east, dir_line_start_north, dir_line_end_east, dir_line_end_north)
                            p1.Dispose()
                            ' angle_in_radians is reused here to hold degrees: the reverse of the
                            ' line's direction. The two strokes 25 degrees either side of it,
                            ' drawn at the end point, therefore lean back toward the start and
                            ' form the arrowhead.
                            angle_in_radians = Globals.sel_line_dir_array(i0).direction - 180
                            draw_line_at_direction(g, Globals.sel_line_dir_array(i0).color, dir_line_end_east, dir_line_end_north, 8, angle_in_radians - 25, False)
                            draw_line_at_direction(g, Globals.sel_line_dir_array(i0).color, dir_line_end_east, dir_line_end_north, 8, angle_in_radians + 25, False)
                        End If
                    Next
                End If
                '***************************************************************************************************** end line direction test*

                '******************************************************************************* start line from coordinates temp line
                If Globals.sel_line_from_coordinates.UBound <> -1 Then
                    Dim X0_place As Integer
                    Dim X1_place As Integer
                    Dim Y0_place As Integer
                    Dim Y1_place As Integer
                    Dim p1 As Pen

                    For i0 As Integer = 0 To Globals.sel_line_from_coordinates.UBound
                        ' X0, Y0, X1 and Y1 are ground east and north values, not point indices,
                        ' and are mapped with the same scale and flip as the points.
                        X0_place = CInt(e_0 + aerial_all_sf * (Globals.sel_line_from_coordinates(i0).X0 - Globals.east_min))
                        Y0_place = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.sel_line_from_coordinates(i0).Y0))
                        X1_place = CInt(e_0 + aerial_all_sf * (Globals.sel_line_from_coordinates(i0).X1 - Globals.east_min))
                        Y1_place = CInt(n_0 + aerial_all_sf * (Globals.north_max - Globals.sel_line_from_coordinates(i0).Y1))

                        ' Each coordinate line gets a pen in its own color.
                        p1 = New Pen(Globals.sel_line_from_coordinates(i0).color)
                        g.DrawLine(p1, X0_place, Y0_place, X1_place, Y1_place)
                    Next
                End If
                '************************************************************************************************* end line from coordinates temp line*

                '******************************************************************************************************************  temp curves
                If Globals.temp_curves_array.UBound <> -1 Then
                    Dim center_east As Double ' ground coordinates
                    Dim center_north As Double
                    Dim pc_east As Double
                    Dim pc_north As Double
                    Dim start_direction As Double
                    Dim radius As Double
                    Dim e0 As Integer
                    Dim n0 As Integer
                    Dim e As Integer
                    Dim n As Integer
                    Dim ce As Double
                    Dim cn As Double
                    Dim temp_angle As Double
                    Dim angle_in_radians As Double
                    Dim temp_line_pen As Pen
                    For i0 As Integer = 0 To Globals.temp_curves_array.UBound
                        center_east = Globals.temp_curves_array(i0).center.east
                        center_north = Globals.temp_curves_array(i0).center.north
                        pc_east = Globals.temp_curves_array(i0).pc.east
                        pc_north = Globals.temp_curves_array(i0).pc.north
                        ' The arc is built around the pc: start_direction is the angle from the
                        ' centre to the pc, and radius is their distance. Every arc position is
                        ' therefore the centre plus radius along a swept angle.
                        start_direction = Angle.xy_xy_to_angle(center_east, center_north, pc_east, pc_north)
                        radius = ((center_east - pc_east) ^ 2 + (center_north - pc_north) ^ 2) ^ 0.5

                        e0 = CInt(e_0 + aerial_all_sf * (pc_east - Globals.east_min))
                        n0 = CInt(n_0 + aerial_all_sf * (Globals.north_max - pc_north))

                        ' With no Step the loop moves one degree at a time from start_direction
                        ' through start_direction + degree, drawing a chord from the previous
                        ' screen point. Example: a degree of 45.5 gives angles start through start
                        ' + 45, so the arc stops half a degree short. A negative degree runs no
                        ' steps and draws nothing.
                        For temp_angle = start_direction To start_direction + Globals.temp_curves_array(i0).degree

                            angle_in_radians = Angle.degrees_to_radians(temp_angle)

                            ce = center_east + Math.Sin(angle_in_radians) * radius
                            cn = center_north + Math.Cos(angle_in_radians) * radius

                            e = CInt(e_0 + aerial_all_sf * (ce - Globals.east_min))
                            n = CInt(n_0 + aerial_all_sf * (Globals.north_max - cn))

                            temp_line_pen = New Pen(Globals.temp_curves_array(i0).color)
                            g.DrawLine(temp_line_pen, e0, n0, e, n)
                            temp_line_pen.Dispose()
                            ' Each chord's end becomes the next chord's start, so the chords join
                            ' into one continuous line.
                            e0 = e
                            n0 = n
                        Next
                    Next
                End If
                '********************************************************************************************************************** end curves
        End Select
    End Sub

    ''' <summary>
    ''' Clears aer_box and fits the box extents into the client area below the tool strip. It then
    ''' draws the in-box terrain points, each boundary listed in aerial_boundry_array with its
    ''' optional hatch, and an optional legend at the bottom or the right. The scale is stored in
    ''' aerial_box_sf before cal_dimensions_of_box_box and calc_terrain_array run. Every later
    ''' mapping uses box_north_max and box_east_min as the top-left corner.
    ''' </summary>
    Public Sub render_aer_box_image()
        Dim point_number_font As New Font("Tahoma", 6, FontStyle.Regular)
        Dim legend_font As New Font("Tahoma", 9, FontStyle.Regular)
        Dim p As Pen

        Dim points(0) As Point
        Dim i As Integer

        Dim point_number_brush As Brush

        p = New Pen(Globals.job.color.job)
        point_number_brush = New SolidBrush(Globals.job.color.job)

        ' Clearing comes before the empty checks, so an empty job or a flat box still leaves a
        ' blank background rather than the previous image.
        aer_box.Clear(Globals.job.color.aerial_back)

        Dim box_scale_factor, vertical_scale_factor, horizontal_scale_factor As Double

        If (Globals.cs_array.UBound = -1) Then Exit Sub
        ' A box narrower than 1e-9 in either direction would make a scale factor divide by almost
        ' zero, so nothing more is drawn.
        If Globals.box_north_max - Globals.box_north_min < 0.000000001 Or Globals.box_east_max - Globals.box_east_min < 0.000000001 Then Exit Sub

        ' Each factor fits the box into the pixels left after two borders, and the smaller one
        ' wins so the whole box fits with equal scaling on both axes. Example: client 600 by 500,
        ' a 25-pixel tool strip, border 10 and a box 100 north by 200 east give vertical 455 / 100
        ' = 4.55 and horizontal 580 / 200 = 2.9, so 2.9 is used.
        vertical_scale_factor = (Me.ClientSize.Height - ToolStrip1.Height - 2 * border) / (Globals.box_north_max - Globals.box_north_min)
        horizontal_scale_factor = (Me.ClientSize.Width - 2 * border) / (Globals.box_east_max - Globals.box_east_min)

        If vertical_scale_factor < horizontal_scale_factor Then
            box_scale_factor = vertical_scale_factor
        Else
            box_scale_factor = horizontal_scale_factor
        End If

        ' Stored so the boundary drawing below, and any code reading aerial_box_sf, uses the same
        ' scale as the points.
        aerial_box_sf = box_scale_factor

        Dim pbox_pts_CS_index As Integer

        cal_dimensions_of_box_box()

        n_0 = border + ToolStrip1.Height
        e_0 = border

        Dim n, e As Integer

        ' Called before the point loop, which reads points_in_box and terrain_points for every
        ' cs_array index, so both must cover the whole of cs_array.
        calc_terrain_array()

        For i = 0 To Globals.cs_array.UBound
            ' A point is drawn only when it is both in the box and a terrain point. These crosses
            ' are 6 pixels across, smaller than the 8 of the all-selected view.
            If Globals.points_in_box(i) And Globals.terrain_points(i) Then
                n = CInt(n_0 + box_scale_factor * (Globals.box_north_max - Globals.cs_array(i).north))
                e = CInt(e_0 + box_scale_factor * (Globals.cs_array(i).east - Globals.box_east_min))
                aer_box.DrawLine(p, e, n - 3, e, n + 3)
                aer_box.DrawLine(p, e - 3, n, e + 3, n)

                If point_numbers_box And tb_pointnumbers.Checked Then aer_box.DrawString(Str(Globals.cs_array(i).number), point_number_font, point_number_brush, e + 2, n - 5)
            End If
        Next

        Dim section, boundry, feature As Integer

        ' section is never changed from 0, so every feature_array(feature)(section)(boundry)
        ' below reads the same boundary object that box_boundry holds for that entry.
        section = 0
        ' box_boundry is the boundary now being drawn; points and point_array_cnt hold its screen
        ' vertices as they are gathered.
        Dim box_boundry As c_boundry
        For i = 0 To Globals.aerial_boundry_array.UBound
            feature = Globals.aerial_boundry_array(i).feature
            boundry = Globals.aerial_boundry_array(i).boundry
            ' An entry whose boundary index exceeds the feature's boundary count is skipped here.
            If Not boundry > Globals.feature_array(feature).UBound_boundrys Then

                box_boundry = Globals.feature_array(feature)(0)(boundry)

                Dim line_break_found As Boolean = False
                ' point_array_cnt is the index of the last vertex collected, so -1 means none.
                ' DrawLines runs only once it is above 0, that is, with at least two vertices.
                Dim point_array_cnt As Integer = -1
                For p_count = 0 To box_boundry.UBound_points
                    '*************************
                    p.Dispose()
                    ' The pen is rebuilt for every vertex from the boundary's color and width. The
                    ' one alive after the loop draws the outline and closing segment, and the last
                    ' one is disposed after all boundaries.
                    p = New Pen(box_boundry.color, box_boundry.pen_width)
                    '*************************
                    If box_boundry(p_count).segment = e_feature_point_type.line_break Then
                        If point_array_cnt > 0 Then
                            aer_box.DrawLines(p, points)
                        End If
                        point_array_cnt = -1
                    ElseIf box_boundry(p_count).segment = e_feature_point_type.point Then
                        ' A plain point appends the screen position of the cs_array point its
                        ' index names.
                        pbox_pts_CS_index = box_boundry(p_count).index
                        n = CInt(n_0 + aerial_box_sf * (Globals.box_north_max - Globals.cs_array(pbox_pts_CS_index).north))
                        e = CInt(e_0 + aerial_box_sf * (Globals.cs_array(pbox_pts_CS_index).east - Globals.box_east_min))
                        point_array_cnt += 1
                        ReDim Preserve points(point_array_cnt)
                        points(point_array_cnt).X = e
                        points(point_array_cnt).Y = n
                    ElseIf box_boundry(p_count).segment = e_feature_point_type.curve_CW Then
                        Dim center_east As Double ' ground coordinates
                        Dim center_north As Double
                        Dim pc_east As Double
                        Dim pc_north As Double
                        Dim start_direction As Double
                        Dim radius As Double

                        Dim i0 As Integer = box_boundry(p_count).index
                        center_east = Globals.cs_curves_array(i0).center.east
                        center_north = Globals.cs_curves_array(i0).center.north
                        pc_east = Globals.cs_curves_array(i0).pc.east
                        pc_north = Globals.cs_curves_array(i0).pc.north
                        start_direction = Angle.xy_xy_to_angle(center_east, center_north, pc_east, pc_north)
                        radius = ((center_east - pc_east) ^ 2 + (center_north - pc_north) ^ 2) ^ 0.5

                        e = CInt(e_0 + aerial_box_sf * (pc_east - Globals.box_east_min))
                        n = CInt(n_0 + aerial_box_sf * (Globals.box_north_max - pc_north))

                        Dim temp_angle, angle_in_radians As Double
                        Dim ce, cn As Double
                        Dim e0, n0 As Integer

                        ' The step comes from increment. Example: increment 5 and degree 90 give
                        ' samples at 0, 5 and on through 90 past the start, 19 vertices. With
                        ' degree 92 the last sample is still at 90.
                        For temp_angle = start_direction To start_direction + Globals.cs_curves_array(i0).degree Step increment

                            angle_in_radians = Angle.degrees_to_radians(temp_angle)
                            ce = center_east + Math.Sin(angle_in_radians) * radius
                            cn = center_north + Math.Cos(angle_in_radians) * radius

                            e0 = CInt(e_0 + aerial_box_sf * (ce - Globals.box_east_min))
                            n0 = CInt(n_0 + aerial_box_sf * (Globals.box_north_max - cn))

                            point_array_cnt += 1
                            ReDim Preserve points(point_array_cnt)
                            points(point_array_cnt).X = e0
                            points(point_array_cnt).Y = n0
                        Next
                    ElseIf box_boundry(p_count).segment = e_feature_point_type.curve_CCW Then
                        Dim center_east As Double ' ground coordinates
                        Dim center_north As Double
                        Dim pt_east As Double
                        Dim pt_north As Double
                        Dim end_direction As Double
                        Dim radius As Double

                        Dim i0 As Integer = box_boundry(p_count).index
                        center_east = Globals.cs_curves_array(i0).center.east
                        center_north = Globals.cs_curves_array(i0).center.north
                        pt_east = Globals.cs_curves_array(i0).pt.east
                        pt_north = Globals.cs_curves_array(i0).pt.north
                        end_direction = Angle.xy_xy_to_angle(center_east, center_north, pt_east, pt_north)
                        radius = ((center_east - pt_east) ^ 2 + (center_north - pt_north) ^ 2) ^ 0.5

                        e = CInt(e_0 + aerial_box_sf * (pt_east - Globals.box_east_min))
                        n = CInt(n_0 + aerial_box_sf * (Globals.box_north_max - pt_north))

                        Dim temp_angle, angle_in_radians As Double
                        Dim ce, cn As Double
                        Dim e0, n0 As Integer

                        For temp_angle = end_direction To end_direction - Globals.cs_curves_array(i0).degree Step -increment

                            angle_in_radians = Angle.degrees_to_radians(temp_angle)
                            ce = center_east + Math.Sin(angle_in_radians) * radius
                            cn = center_north + Math.Cos(angle_in_radians) * radius
                            e0 = CInt(e_0 + aerial_box_sf * (ce - Globals.box_east_min))
                            n0 = CInt(n_0 + aerial_box_sf * (Globals.box_north_max - cn))

                            point_array_cnt += 1
                            ReDim Preserve points(point_array_cnt)
                            points(point_array_cnt).X = e0
                            points(point_array_cnt).Y = n0
                        Next
                    End If
                Next
                ' A single vertex draws nothing. When ok_to_calculate_area approves the boundary,
                ' a last segment joins the final vertex back to the first.
                If point_array_cnt > 0 Then
                    aer_box.DrawLines(p, points)
                    If Edit_dialog.ok_to_calculate_area(feature, 0, boundry) Then aer_box.DrawLine(p, points(point_array_cnt), points(0))
                End If
                Dim hatchBrush As System.Drawing.Drawing2D.HatchBrush
                ' The fill needs a closed boundary, a positive area and a hatch other than -1. The
                ' hatch number is cast straight to HatchStyle, and its transparent background lets
                ' the outline and points show through. It fills whatever is in points at this
                ' moment, after the outline has been drawn.
                If Globals.feature_array(feature)(section)(boundry).closed_boundry Then
                    If Globals.feature_array(feature)(section)(boundry).area > 0 Then
                        If Globals.feature_array(feature)(section)(boundry).hatch <> -1 Then
                            hatchBrush = New System.Drawing.Drawing2D.HatchBrush(CType(Globals.feature_array(feature)(section)(boundry).hatch, HatchStyle), Globals.feature_array(feature)(section)(boundry).color, Color.Transparent)
                            aer_box.FillPolygon(hatchBrush, points)
                        End If
                    End If
                End If
            End If
        Next
        ' Disposes the pen left from the last vertex drawn, or the job-color pen when no boundary
        ' had a vertex.
        p.Dispose()
        '==============================================================================================================
        '========================================================================================================== Legend
        '==============================================================================================================
        If tb_Legend.Checked Then
            Dim q As Pen
            Dim name As String
            ' Legend names and area text are drawn in the highlight color.
            point_number_brush = New SolidBrush(Globals.job.color.highlight)

            ' Bottom layout: starts 50 pixels above the form's bottom edge and walks the
            ' boundaries backwards, moving up 0.15 inch per entry, so the first boundary ends on
            ' top and the list reads in array order. At 96 dpi each row moves up CInt(14.4) = 14
            ' pixels.
            If tb_Bottom.Checked Then
                Dim legend_left As Integer = border
                Dim legend_top As Integer = Me.Height - 50

                For i = Globals.aerial_boundry_array.UBound To 0 Step -1 ' go through the boundries in reverse order
                    feature = Globals.aerial_boundry_array(i).feature
                    boundry = Globals.aerial_boundry_array(i).boundry
                    name = Globals.feature_array(feature).get_boundry_name(boundry)

                    aer_box.DrawString(name, legend_font, point_number_brush, legend_left, legend_top)
                    ' A closed boundary shows a hatch swatch 1 inch wide and 0.1 inch tall when
                    ' hatched, otherwise a line sample from 1.5 to 2.5 inches right of the name,
                    ' followed by its area 3 inches right. An open boundary shows only the line
                    ' sample.
                    If Globals.feature_array(feature)(section)(boundry).closed_boundry Then
                        If Globals.feature_array(feature)(section)(boundry).hatch = -1 Then
                            q = New Pen(Globals.feature_array(feature)(section)(boundry).color, Globals.feature_array(feature)(section)(boundry).pen_width)
                            aer_box.DrawLine(q, CInt(legend_left + aer_box.DpiX * 1.5), CInt(legend_top + aer_box.DpiY * 0.1), CInt(legend_left + 2.5 * aer_box.DpiX), CInt(legend_top + aer_box.DpiY * 0.1))
                        Else
                            Dim hb As New System.Drawing.Drawing2D.HatchBrush(CType(Globals.feature_array(feature)(section)(boundry).hatch, HatchStyle), Globals.feature_array(feature)(section)(boundry).color, Color.Transparent)
                            aer_box.FillRectangle(hb, CInt(legend_left + aer_box.DpiX * 1.5), CInt(legend_top + aer_box.DpiY * 0.02), aer_box.DpiX, CInt(aer_box.DpiY * 0.1))
                        End If
                        ' The area is formatted with at least one integer digit and the decimals
                        ' given by job.dec_string. Any unit other than Feet is labelled square
                        ' meters.
                        name = "Area = " & Format(Globals.feature_array(feature)(section)(boundry).area, "#0." & Globals.job.dec_string)
                        If Globals.job.units = e_unittype.Feet Then
                            name += " sq Feet"
                        Else
                            name += " sq Meters"
                        End If
                        aer_box.DrawString(name, legend_font, point_number_brush, CInt(legend_left + aer_box.DpiX * 3), legend_top)
                    Else
                        q = New Pen(Globals.feature_array(feature)(section)(boundry).color, Globals.feature_array(feature)(section)(boundry).pen_width)
                        aer_box.DrawLine(q, CInt(legend_left + aer_box.DpiX * 1.5), CInt(legend_top + aer_box.DpiY * 0.1), CInt(legend_left + 2.5 * aer_box.DpiX), CInt(legend_top + aer_box.DpiY * 0.1))
                    End If

                    legend_top = legend_top - CInt(aer_box.DpiY * 0.15)
                Next i
            ElseIf tb_Right.Checked Then
                ' Right layout: a 1.75-inch column at the form's right edge, starting at n_0 and
                ' walking forward. Each row puts the name, a sample 0.2 inch below it, and, for a
                ' closed boundary, the area 0.3 inch below.
                Dim legend_left As Integer = Me.Width - CInt(aer_box.DpiX * 1.75)
                Dim legend_top As Integer = CInt(n_0)

                For i = 0 To Globals.aerial_boundry_array.UBound
                    feature = Globals.aerial_boundry_array(i).feature
                    boundry = Globals.aerial_boundry_array(i).boundry

                    name = Globals.feature_array(feature).get_boundry_name(boundry)

                    aer_box.DrawString(name, legend_font, point_number_brush, legend_left, legend_top)
                    If Globals.feature_array(feature)(section)(boundry).closed_boundry Then
                        If Globals.feature_array(feature)(section)(boundry).hatch = -1 Then
                            q = New Pen(Globals.feature_array(feature)(section)(boundry).color, Globals.feature_array(feature)(section)(boundry).pen_width)
                            aer_box.DrawLine(q, legend_left, CInt(legend_top + aer_box.DpiY * 0.2), CInt(legend_left + 1 * aer_box.DpiX), CInt(legend_top + aer_box.DpiY * 0.2))
                        Else
                            Dim hb As New System.Drawing.Drawing2D.HatchBrush(CType(Globals.feature_array(feature)(section)(boundry).hatch, HatchStyle), Globals.feature_array(feature)(section)(boundry).color, Color.Transparent)
                            aer_box.FillRectangle(hb, legend_left, CInt(legend_top + aer_box.DpiY * 0.2), aer_box.DpiX, CInt(aer_box.DpiY * 0.1))
                        End If

                        name = "Area = " & Format(Globals.feature_array(feature)(section)(boundry).area, "#0." & Globals.job.dec_string)
                        If Globals.job.units = e_unittype.Feet Then
                            name += " sq Feet"
                        Else
                            name += " sq Meters"
                        End If

                        aer_box.DrawString(name, legend_font, point_number_brush, legend_left, CInt(legend_top + aer_box.DpiY * 0.3))
                        ' A closed entry adds 0.45 inch for its area line on top of the 0.25 inch
                        ' every entry gets. At 96 dpi that is 43 + 24 = 67 pixels, against 24 for
                        ' an open entry.
                        legend_top = legend_top + CInt(aer_box.DpiY * 0.45)
                    Else
                        q = New Pen(Globals.feature_array(feature)(section)(boundry).color, Globals.feature_array(feature)(section)(boundry).pen_width)
                        aer_box.DrawLine(q, legend_left, CInt(legend_top + aer_box.DpiY * 0.2), CInt(legend_left + 1 * aer_box.DpiX), CInt(legend_top + aer_box.DpiY * 0.2))
                    End If

                    legend_top = legend_top + CInt(aer_box.DpiY * 0.25)

                Next i
            End If
        End If
    End Sub


End Class
