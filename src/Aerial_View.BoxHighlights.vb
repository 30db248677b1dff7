' Draws the highlight and annotation layer of the aerial view onto the aer_box_points graphics
' surface. It draws crosses over highlighted points, arcs for selected curves, and then, when
' annotation is switched on, each dimension record as a line, angle, text box or north arrow.
' Every world coordinate goes through the same projection, so that north is up on screen. Line and
' angle dimensions read directions and distances from the shared inverse object on cs_array, which
' has to be paired with two point indices before direction or h_dist is read. Directions are
' clockwise from north and become screen offsets of +sin for x and −cos for y.
Imports System.Drawing.Drawing2D
Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

#Region " High Light Image "
    ''' <summary>
    ''' Runs in three phases that share the global arrays by index: point highlights, selected
    ''' curves, then dimensions. Any Exit Sub ends all remaining phases. With an empty cs_array
    ''' nothing is drawn. With exactly one point only the centre cross is drawn. With annotation
    ''' off, or no dimensions, only the first two phases run.
    ''' </summary>
    Public Sub render_aer_box_high_image()

        ' The font, pen and brush are made before the Try and released in its Finally block, so
        ' they are disposed even when one of the early Exit Sub lines leaves the routine.
        Dim font As New System.Drawing.Font("Tahoma", 6, FontStyle.Regular)
        Dim high_pen As New System.Drawing.Pen(Globals.job.color.highlight)
        Dim high_brush As New System.Drawing.SolidBrush(Globals.job.color.highlight)
        Try
        Dim line_pen As System.Drawing.Pen
        Dim i As Integer
        Dim dist_text, bearing_text, combined_text, each_text As String
        dist_text = ""
        bearing_text = ""
        combined_text = ""
        each_text = ""

        'high light points
        If Globals.high_light_points IsNot Nothing Then
            ' The branch depends on how many points exist: UBound −1 means none, and 0 means a
            ' single point.
            Select Case Globals.cs_array.UBound
                Case Is = -1
                    Exit Sub
                Case Is = 0
                    Dim pn_y As Integer
                    Dim pn_x As Integer
                    ' For a single point the cross is not projected through the box scale. It is
                    ' placed at the middle of the client area below the toolbar, 10 pixels lower.
                    ' For example, a 400×300 client with a 25-pixel toolbar gives a centre of
                    ' (200, 147.5) before the value is rounded into pn_y.
                    pn_y = ((Me.ClientSize.Height - ToolStrip1.Height) / 2) + 10
                    pn_x = Me.ClientSize.Width / 2
                    Me.aer_box_points.DrawLine(high_pen, pn_x, pn_y - 3, pn_x, pn_y + 3)
                    Me.aer_box_points.DrawLine(high_pen, pn_x - 3, pn_y, pn_x + 3, pn_y)
                    Exit Sub
                Case Else
                    Dim startnorth, starteast As Double
                    Dim x As Integer 'starting point
                    Dim y As Integer 'starting point
                    Dim x_end As Integer
                    Dim y_end As Integer
                    startnorth = Globals.box_north_max
                    starteast = Globals.box_east_min
                    For i = 0 To Globals.cs_array.UBound
                        If Globals.high_light_points(i) Then
                            ' Screen y grows downward, so north is measured down from
                            ' box_north_max. Example: box_north_max 1000, north 990, scale 2, n_0
                            ' 5, border 10, toolbar 25 gives y = 20 + 5 + 10 + 25 = 60. The Double
                            ' result is rounded into the Integer.
                            y = (startnorth - Globals.cs_array(i).north) * aerial_box_sf + n_0 + border + ToolStrip1.Height
                            x = (Globals.cs_array(i).east - starteast) * aerial_box_sf + e_0 + border
                            ' The highlight cross has arms of 4 pixels each way, one pixel longer
                            ' than the single-point cross above.
                            Me.aer_box_points.DrawLine(high_pen, x, y - 4, x, y + 4)
                            Me.aer_box_points.DrawLine(high_pen, x - 4, y, x + 4, y)
                            ' A point number is printed only when both the point-number option and
                            ' the toolbar toggle are on. The label is offset 2 right and 5 up from
                            ' the cross centre.
                            If point_numbers_box_selected = True And Me.tb_pointnumbers.Checked = True Then
                                Me.aer_box_points.DrawString(Str(Globals.cs_array(i).number), font, high_brush, x + 2, y - 5)
                            End If
                        End If
                    Next
            End Select
        End If

        'Draw Selected Curve!
        If Globals.selected_curves IsNot Nothing Then
            ' selected_curves is read at the same index as cs_curves_array, so the two arrays are
            ' expected to be at least the same length.
            For i = 0 To Globals.cs_curves_array.UBound
                If Globals.selected_curves(i) Then
                    Dim bearing As Double
                    Dim x As Double
                    Dim x_start As Double
                    Dim x_center As Double
                    Dim x_end As Double
                    Dim y As Double
                    Dim y_start As Double
                    Dim y_center As Double
                    Dim y_end As Double
                    Dim radius As Double
                    Dim degree As Double
                    Dim x_start_box As Integer
                    Dim y_start_box As Integer
                    Dim x_end_box As Integer
                    Dim y_end_box As Integer

                    x_center = Globals.cs_curves_array(i).center.east
                    y_center = Globals.cs_curves_array(i).center.north

                    x_start = Globals.cs_curves_array(i).pc.east
                    y_start = Globals.cs_curves_array(i).pc.north

                    ' The direction from the curve centre to the PC is used as the starting angle
                    ' in degrees. It feeds a degree loop and degrees_to_radians below.
                    bearing = xy_xy_to_angle(x_center, y_center, x_start, y_start)

                    ' The radius is the plain Euclidean distance from the centre to the PC, in
                    ' world units.
                    radius = ((((x_center - x_start) ^ 2) + ((y_center - y_start) ^ 2)) ^ 0.5)

                    ' The first polyline vertex is the PC projected to screen. Each loop step
                    ' below draws a chord from the previous vertex to the next one.
                    x_start_box = e_0 + aerial_box_sf * (x_start - Globals.box_east_min) + border
                    y_start_box = n_0 + aerial_box_sf * (Globals.box_north_max - y_start) + border + ToolStrip1.Height

                    ' The loop walks the arc in 1-degree steps from the PC direction through the
                    ' curve's degree sweep. It stops at the last whole-degree step that does not
                    ' pass the end. If the sweep is negative, the body never runs, because the
                    ' step is +1.
                    For degree = bearing To bearing + Globals.cs_curves_array(i).degree
                        Dim x_radii As Double
                        Dim y_radii As Double
                        x_radii = degrees_to_radians(degree)
                        ' The arc point is placed in world coordinates with sin on east and cos on
                        ' north, which matches the clockwise-from-north convention. Only after
                        ' that is it projected to screen.
                        x = x_center + Math.Sin(x_radii) * radius
                        y = y_center + Math.Cos(x_radii) * radius
                        x_end_box = e_0 + aerial_box_sf * (x - Globals.box_east_min) + border
                        y_end_box = n_0 + aerial_box_sf * (Globals.box_north_max - y) + border + ToolStrip1.Height
                        Me.aer_box_points.DrawLine(high_pen, x_start_box, y_start_box, x_end_box, y_end_box)
                        ' The end of this chord becomes the start of the next one, so the arc is
                        ' drawn as one connected polyline.
                        x_start_box = x_end_box
                        y_start_box = y_end_box
                    Next degree

                End If
            Next i
        End If

        If Me.tb_annotate.Checked = False Then Exit Sub
        If Globals.dim_array.UBound = -1 Then Exit Sub

        ' This has to run before the loop, because the text-box branch reads text_rectangles(i)
        ' with the same index as dim_array.
        generate_text_rect_box()

        For i = 0 To Globals.dim_array.UBound

            Dim max_size As New System.Drawing.SizeF(1000, 200) 'no wrap so size doesn't matter
            ' Profile dimensions are never drawn here. A selected dimension is drawn even when it
            ' is marked not visible, and an unselected hidden one is skipped.
            If Globals.dim_array(i).form = Dimension.e_dim_form.profile Then Continue For
            If Globals.dim_array(i).selected = True Then
                'do nothing
            ElseIf Globals.dim_array(i).visible = False Then
                Continue For
            End If

            'do line
            If Globals.dim_array(i).type = Dimension.e_dim_type.line Or Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then

                ' A point index of −1 means the line has no endpoint assigned, and it is skipped
                ' before cs_array is indexed.
                If Globals.dim_array(i).point_1 = -1 Or Globals.dim_array(i).point_2 = -1 Then Continue For
                Dim pt1 As Point_Cross_Section
                Dim pt2 As Point_Cross_Section
                pt1 = Globals.cs_array(Globals.dim_array(i).point_1)
                pt2 = Globals.cs_array(Globals.dim_array(i).point_2)
                Dim x_1 As Integer
                Dim y_1 As Integer
                Dim x_2 As Integer
                Dim y_2 As Integer
                x_1 = e_0 + aerial_box_sf * (pt1.east - Globals.box_east_min) + border
                y_1 = n_0 + aerial_box_sf * (Globals.box_north_max - pt1.north) + border + ToolStrip1.Height
                x_2 = e_0 + aerial_box_sf * (pt2.east - Globals.box_east_min) + border
                y_2 = n_0 + aerial_box_sf * (Globals.box_north_max - pt2.north) + border + ToolStrip1.Height

                Dim dist As Double
                ' The on-screen length, in pixels, between the two unoffset endpoints is compared
                ' with the height of a sample number string. An unselected line shorter than one
                ' text height is skipped, so the label is not crushed onto it.
                dist = ((((x_1 - x_2) ^ 2) + ((y_1 - y_2) ^ 2)) ^ 0.5)
                Dim size_text As System.Drawing.SizeF
                size_text = Me.aer_box_points.MeasureString("129", Globals.dim_array(i).font, max_size)
                Dim ht As Integer
                ht = size_text.Height


                If Globals.dim_array(i).selected = True Then
                    'do nothing
                ElseIf dist < ht Then
                    'if the points are to close don't bother
                    Continue For
                End If


                ' The inverse must be paired with the two point indices before direction and
                ' h_dist are read. Each later pair call replaces this state.
                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                Dim bearing As Double
                bearing = Globals.cs_array.inverse.direction
                ' A direction just below 360 is snapped to 0 so that it falls into the 0-based
                ' bearing ranges used for text placement below.
                If bearing > 359.999999 And bearing < 360 Then bearing = 0
                Dim dbearing As Double
                dbearing = bearing
                Dim bearing_text_small As Single
                ' bearing_text_small is the text rotation for RotateAt. Bearing minus 90 turns a
                ' line into a text angle along that line. For example, bearing 90 (due east) gives
                ' 0, which is horizontal text. Negative results wrap by adding 360.
                bearing_text_small = bearing - 90
                If bearing_text_small < 0 Then bearing_text_small += 360

                Dim x_1_offset As Integer
                Dim y_1_offset As Integer
                Dim x_2_offset As Integer
                Dim y_2_offset As Integer
                Dim temp_bearing As Double
                Dim dist_temp As Integer
                ' With no horizontal distance or no offset, the dimension is drawn directly
                ' between the two points. Otherwise both ends are pushed sideways, and an
                ' extension line joins each point to its offset end.
                If Globals.cs_array.inverse.h_dist = 0 Or Globals.dim_array(i).offset = 0 Then
                    x_1_offset = x_1
                    y_1_offset = y_1
                Else
                    ' Right is the bearing plus 90 and left is the bearing minus 90. Each offset
                    ' unit is 4 pixels. Example: bearing 0 with a right offset of 2 gives a
                    ' sideways angle of 90° and 8 pixels, so x grows by 8 and y stays the same.
                    If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                        temp_bearing = bearing + 90
                    Else
                        temp_bearing = bearing - 90
                    End If
                    temp_bearing = temp_bearing * Math.PI / 180
                    dist_temp = Globals.dim_array(i).offset * 4
                    x_1_offset = x_1 + Math.Sin(temp_bearing) * dist_temp
                    y_1_offset = y_1 - Math.Cos(temp_bearing) * dist_temp
                    Dim line_offset_pen As System.Drawing.Pen
                    If Globals.dim_array(i).selected = True Then
                        line_offset_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                        line_offset_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    Else
                        line_offset_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                    End If
                    Me.aer_box_points.DrawLine(line_offset_pen, x_1, y_1, x_1_offset, y_1_offset)
                    line_offset_pen.Dispose()


                End If


                ' The second end reuses temp_bearing and dist_temp from the first end. This relies
                ' on both If tests being the same condition.
                If Globals.cs_array.inverse.h_dist = 0 Or Globals.dim_array(i).offset = 0 Then
                    x_2_offset = x_2
                    y_2_offset = y_2
                Else
                    x_2_offset = x_2 + Math.Sin(temp_bearing) * dist_temp
                    y_2_offset = y_2 - Math.Cos(temp_bearing) * dist_temp
                    Dim line_offset_pen As System.Drawing.Pen
                    If Globals.dim_array(i).selected = True Then
                        line_offset_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                        line_offset_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    Else
                        line_offset_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                    End If
                    Me.aer_box_points.DrawLine(line_offset_pen, x_2, y_2, x_2_offset, y_2_offset)
                    line_offset_pen.Dispose()
                End If

                ' decimal_places 0 through 6 each select a numeric format pattern with that many
                ' digits after the point, and Format applies it to the horizontal distance.
                Select Case Globals.dim_array(i).decimal_places
                    Case Is = 0
                        dist_text = "0."
                    Case Is = 1
                        dist_text = "0.0"
                    Case Is = 2
                        dist_text = "0.00"
                    Case Is = 3
                        dist_text = "0.000"
                    Case Is = 4
                        dist_text = "0.0000"
                    Case Is = 5
                        dist_text = "0.00000"
                    Case Is = 6
                        dist_text = "0.000000"
                End Select
                dist_text = Format(Globals.cs_array.inverse.h_dist, dist_text)
                ' Only line_direction dimensions add " @ " and the direction, written in the job's
                ' angle style. Plain line dimensions show the distance alone.
                If Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                    Select Case Globals.job.angle_type
                        Case e_directiontype.Bearing
                            bearing_text = convert_to_text(bearing, e_directiontype.Bearing)
                        Case e_directiontype.Decmial
                            bearing_text = convert_to_text(bearing, e_directiontype.Decmial)
                        Case e_directiontype.HMS
                            bearing_text = convert_to_text(bearing, e_directiontype.HMS)
                    End Select
                    combined_text = dist_text & " @ " & bearing_text
                Else
                    combined_text = dist_text
                End If

                'because point gets rotated we start with just text not + bearing...
                size_text = Me.aer_box_points.MeasureString(combined_text, Globals.dim_array(i).font, max_size)
                ht = size_text.Height

                Dim wd As Integer
                wd = size_text.Width
                Dim x_mid As Integer 'text point
                Dim y_mid As Integer 'text point
                ' The label anchor starts at the midpoint of the offset dimension line. The
                ' branches below move it from there.
                x_mid = (x_1_offset + x_2_offset) / 2
                y_mid = (y_1_offset + y_2_offset) / 2


                Dim brush As System.Drawing.SolidBrush
                brush = New System.Drawing.SolidBrush(Globals.dim_array(i).color)

                If Globals.dim_array(i).selected = True Then
                    line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                    line_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                Else
                    line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                End If


                Dim w_line, d_line, w_half, d_half, w_space, d_space, x_start_1, y_start_1, x_start_2, y_start_2, x_end_1, y_end_1, x_end_2, y_end_2, extra_text As Integer
                ' d_line is the on-screen length of the offset line, rounded to an Integer. If the
                ' measured text is at least that wide, it cannot fit along the line. In that case
                ' the whole line is drawn and the text is turned across it. Otherwise the line is
                ' split around the text.
                d_line = ((x_1_offset - x_2_offset) ^ 2 + (y_1_offset - y_2_offset) ^ 2) ^ 0.5

                ' bearing is held in radians only for the split-line arithmetic below. Each branch
                ' converts it back to degrees before its range tests.
                bearing = bearing * Math.PI / 180
                If wd >= d_line Then

                    Me.aer_box_points.DrawLine(line_pen, x_1_offset, y_1_offset, x_2_offset, y_2_offset)

                    bearing = bearing * 180 / Math.PI
                    ' If the text height is less than half the line length and a direction is
                    ' shown, the label is split into two stacked rows: "distance @" and then the
                    ' direction. Otherwise one combined row is used.
                    If ht < d_line / 2 And Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then

                        'We have extra room put distance and '@' below and rotate
                        'if we always put text "under" the user might get confused

                        size_text = Me.aer_box_points.MeasureString(dist_text & " @", Globals.dim_array(i).font, max_size)
                        ht = size_text.Height

                        wd = size_text.Width


                        ' In this wide-text case the added rotation turns the text across the
                        ' line. Between 65 and 245 degrees an extra 180 is added so the text does
                        ' not read upside down. The dbearing shifts place the anchor 2 pixels from
                        ' the line on the offset side, or 2 plus the text width on the other side,
                        ' so the text reads toward or away from the line.
                        If bearing >= 0 And bearing < 65 Then 'text points towards the line
                            bearing_text_small += 90
                            ' dbearing is the reversed line direction. Subtracting 90° gives the
                            ' right-hand perpendicular and adding 90° gives the left. These are
                            ' then used as screen offsets of +sin for x and −cos for y.
                            dbearing = (dbearing + 180) * Math.PI / 180
                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            End If

                        ElseIf bearing >= 65 And bearing < 225 Then
                            'old system used case else on all then did checks and created confusion
                            bearing_text_small += 270
                            dbearing = (dbearing + 180) * Math.PI / 180
                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            End If
                        ElseIf bearing >= 225 And bearing < 245 Then
                            bearing_text_small += 270
                            dbearing = (dbearing + 180) * Math.PI / 180
                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            End If
                        ElseIf bearing >= 245 And bearing < 360 Then
                            bearing_text_small += 90
                            dbearing = (dbearing + 180) * Math.PI / 180
                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            End If
                        End If
                        ' With LineAlignment Far, the anchor is at the bottom of the text.
                        ' ResetTransform must follow every RotateAt, or later drawing on the
                        ' shared surface would inherit the rotation.
                        Using format_small As StringFormat = New StringFormat()
                            With format_small
                                .Alignment = StringAlignment.Near
                                .LineAlignment = StringAlignment.Far
                                RotateAt(Me.aer_box_points, x_mid, y_mid, bearing_text_small)
                                Me.aer_box_points.DrawString(dist_text & " @", Globals.dim_array(i).font, brush, x_mid, y_mid, format_small)
                                Me.aer_box_points.ResetTransform()
                            End With
                        End Using


                        ' Before the second row is laid out, the direction, rotation and midpoint
                        ' anchor are reset to their starting values, because the first row changed
                        ' them.
                        dbearing = bearing
                        bearing_text_small = bearing - 90
                        If bearing_text_small < 0 Then bearing_text_small += 360

                        x_mid = (x_1_offset + x_2_offset) / 2
                        y_mid = (y_1_offset + y_2_offset) / 2

                        ' The second row is measured on its own, because its width decides the
                        ' sideways shift on the far side.
                        size_text = Me.aer_box_points.MeasureString(bearing_text, Globals.dim_array(i).font, max_size)
                        ht = size_text.Height

                        wd = size_text.Width

                        If bearing >= 0 And bearing < 65 Then 'text points towards the line
                            bearing_text_small += 90
                            dbearing = (dbearing + 180) * Math.PI / 180

                            ' In this extra step the anchor moves one text height along the line,
                            ' so the direction row stacks beside the "distance @" row instead of
                            ' overlapping it.
                            x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (ht))
                            y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (ht))

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            End If

                        ElseIf bearing >= 65 And bearing < 225 Then
                            'old system used case else on all then did checks and created confusion
                            bearing_text_small += 270
                            dbearing = (dbearing + 180) * Math.PI / 180
                            ' In the 65–225 range the text is turned a further 180°, so the
                            ' stacking shift goes the opposite way and uses ht + 3 pixels instead
                            ' of ht.
                            x_mid = x_mid - Math.Round(Math.Sin(dbearing) * (ht + 3))
                            y_mid = y_mid + Math.Round(Math.Cos(dbearing) * (ht + 3)) '5 for font size 6 because of top being colon?

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            End If
                        ElseIf bearing >= 225 And bearing < 245 Then
                            bearing_text_small += 270
                            dbearing = (dbearing + 180) * Math.PI / 180

                            x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (ht))
                            y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (ht))

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            End If
                        ElseIf bearing >= 245 And bearing < 360 Then
                            bearing_text_small += 90
                            dbearing = (dbearing + 180) * Math.PI / 180
                            x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (ht))
                            y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (ht))

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            End If
                        End If

                        Using format As StringFormat = New StringFormat()
                            With format
                                .Alignment = StringAlignment.Near
                                .LineAlignment = StringAlignment.Far
                                RotateAt(Me.aer_box_points, x_mid, y_mid, bearing_text_small)
                                Me.aer_box_points.DrawString(bearing_text, Globals.dim_array(i).font, brush, x_mid, y_mid, format)
                                Me.aer_box_points.ResetTransform()
                            End With
                        End Using

                    Else
                        ' In the single-row case the anchor moves only half a text height along
                        ' the line, which centres the combined label on the midpoint.
                        If bearing >= 0 And bearing < 65 Then 'text points towards the line

                            bearing_text_small += 90
                            dbearing = (dbearing + 180) * Math.PI / 180
                            x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (ht / 2))
                            y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (ht / 2))

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            End If
                        ElseIf bearing >= 65 And bearing < 225 Then 'old system
                            'old system used case else on all then did checks and created confusion
                            bearing_text_small += 270
                            dbearing = (dbearing + 180) * Math.PI / 180
                            x_mid = x_mid - Math.Round(Math.Sin(dbearing) * ((ht + 3) / 2))
                            y_mid = y_mid + Math.Round(Math.Cos(dbearing) * ((ht + 3) / 2)) '5 for font size 6 because of top being colon?

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            End If
                        ElseIf bearing >= 225 And bearing < 245 Then
                            bearing_text_small += 270
                            dbearing = (dbearing + 180) * Math.PI / 180

                            x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (ht / 2))
                            y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (ht / 2))

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)

                            End If
                        ElseIf bearing >= 245 And bearing < 360 Then
                            bearing_text_small += 90
                            dbearing = (dbearing + 180) * Math.PI / 180

                            x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (ht / 2))
                            y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (ht / 2))

                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                dbearing -= Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * 2)
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * 2)
                            Else
                                dbearing += Math.PI / 2
                                x_mid = x_mid + Math.Round(Math.Sin(dbearing) * (2 + wd))
                                y_mid = y_mid - Math.Round(Math.Cos(dbearing) * (2 + wd))

                            End If
                        End If

                        Using format_multiple As StringFormat = New StringFormat()
                            With format_multiple
                                .Alignment = StringAlignment.Near
                                .LineAlignment = StringAlignment.Far
                                RotateAt(Me.aer_box_points, x_mid, y_mid, bearing_text_small)
                                Me.aer_box_points.DrawString(combined_text, Globals.dim_array(i).font, brush, x_mid, y_mid, format_multiple)
                                Me.aer_box_points.ResetTransform()
                            End With
                        End Using
                    End If

                Else 'length of the line is to small - but spacing is positive put it in the middle

                    ' The text fits along the line, so the line is cut into two pieces with a gap
                    ' equal to the text width. For example, a 100-pixel line with 40-pixel text
                    ' gives a 30-pixel piece, a 40-pixel gap, and a 30-pixel piece.
                    w_line = d_line - wd
                    w_half = w_line / 2
                    w_space = w_line - w_half
                    x_start_1 = x_1_offset + Math.Round(Math.Sin(bearing) * (w_half))
                    y_start_1 = y_1_offset - Math.Round(Math.Cos(bearing) * (w_half))
                    x_start_2 = x_1_offset + Math.Round(Math.Sin(bearing) * (w_half + wd))
                    y_start_2 = y_1_offset - Math.Round(Math.Cos(bearing) * (w_half + wd))

                    Me.aer_box_points.DrawLine(line_pen, x_1_offset, y_1_offset, x_start_1, y_start_1)
                    Me.aer_box_points.DrawLine(line_pen, x_start_2, y_start_2, x_2_offset, y_2_offset)


                    bearing = bearing * 180 / Math.PI

                    ' The text is shifted half a text height sideways (+90) from the start of the
                    ' gap. Between 145 and 325 degrees the text is turned 180° and anchored at the
                    ' far side of the gap instead, so that it stays upright.
                    If bearing >= 0 And bearing < 90 Then 'text points towards the line
                        dbearing = (dbearing + 90) * Math.PI / 180
                        x_mid = x_start_1 + Math.Round(Math.Sin(dbearing) * ((ht + 3) / 2))
                        y_mid = y_start_1 - Math.Round(Math.Cos(dbearing) * ((ht + 3) / 2))
                    ElseIf bearing >= 90 And bearing < 145 Then 'text points towards the line
                        dbearing = (dbearing + 90) * Math.PI / 180
                        x_mid = x_start_1 + Math.Round(Math.Sin(dbearing) * (ht / 2))
                        y_mid = y_start_1 - Math.Round(Math.Cos(dbearing) * (ht / 2))
                    ElseIf bearing >= 145 And bearing < 325 Then
                        bearing_text_small -= 180
                        dbearing = (dbearing - 90) * Math.PI / 180
                        x_mid = x_start_2 + Math.Round(Math.Sin(dbearing) * ((ht + 3) / 2))
                        y_mid = y_start_2 - Math.Round(Math.Cos(dbearing) * ((ht + 3) / 2))
                    ElseIf bearing >= 325 And bearing < 360 Then
                        dbearing = (dbearing + 90) * Math.PI / 180
                        x_mid = x_start_1 + Math.Round(Math.Sin(dbearing) * ((ht + 3) / 2))
                        y_mid = y_start_1 - Math.Round(Math.Cos(dbearing) * ((ht + 3) / 2))
                    End If

                    Using format_multiple As StringFormat = New StringFormat()
                        With format_multiple
                            .Alignment = StringAlignment.Near
                            .LineAlignment = StringAlignment.Far
                            RotateAt(Me.aer_box_points, x_mid, y_mid, bearing_text_small)
                            Me.aer_box_points.DrawString(combined_text, Globals.dim_array(i).font, brush, x_mid, y_mid, format_multiple)
                            Me.aer_box_points.ResetTransform()
                        End With
                    End Using
                End If

                ' The tick marks are drawn with draw_line_at_direction using the dimension's
                ' colour, so the brush and pen made for the label are released first.
                brush.Dispose()
                line_pen.Dispose()
                'draw tick marks
                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                bearing = Globals.cs_array.inverse.direction - 180
                ' At point 2, two 8-pixel strokes at 25° either side of the reversed direction
                ' form a V. Plain line dimensions also get a V at point 1, drawn around the
                ' forward direction. Line_direction dimensions get only the end at point 2.
                draw_line_at_direction(Me.aer_box_points, Globals.dim_array(i).color, x_2_offset, y_2_offset, 8, bearing - 25, Globals.dim_array(i).selected)
                draw_line_at_direction(Me.aer_box_points, Globals.dim_array(i).color, x_2_offset, y_2_offset, 8, bearing + 25, Globals.dim_array(i).selected)
                If Globals.dim_array(i).type = Dimension.e_dim_type.line Then
                    bearing = Globals.cs_array.inverse.direction
                    draw_line_at_direction(Me.aer_box_points, Globals.dim_array(i).color, x_1_offset, y_1_offset, 8, bearing - 25, Globals.dim_array(i).selected)
                    draw_line_at_direction(Me.aer_box_points, Globals.dim_array(i).color, x_1_offset, y_1_offset, 8, bearing + 25, Globals.dim_array(i).selected)
                End If
                'do angle
            ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.angle Then

                Dim dir_1 As Double
                Dim dir_2 As Double
                Dim del_angle As Double
                ' The angle runs clockwise from the direction 1→2 to the direction 1→3 and is
                ' normalized into 0–360. Example: 350 and 20 give −330, plus 360, which is 30.
                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                dir_1 = Globals.cs_array.inverse.direction
                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_3)
                dir_2 = Globals.cs_array.inverse.direction
                del_angle = dir_2 - dir_1
                If del_angle < 0 Then del_angle += 360 'can only be zero to 360
                Dim inside As Boolean 'want it that way - rot dir 1 to dir 2
                ' For an inside angle that is over 180, the complement is taken and inside becomes
                ' False, so the sweep starts from the 1→3 leg. Example: 20 and 350 give 330, which
                ' becomes 30 measured clockwise from 350. The outside option does the reverse for
                ' angles under 180.
                If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.inside Then
                    If del_angle > 180 Then del_angle = 360 - del_angle : inside = False Else : inside = True
                Else
                    If del_angle < 180 Then del_angle = 360 - del_angle : inside = False Else : inside = True
                End If
                Select Case Globals.job.angle_type
                    Case e_directiontype.Bearing
                        each_text = convert_to_text(del_angle, e_directiontype.Bearing)
                    Case e_directiontype.Decmial
                        each_text = convert_to_text(del_angle, e_directiontype.Decmial)
                    Case e_directiontype.HMS
                        each_text = convert_to_text(del_angle, e_directiontype.HMS)
                End Select

                'do the line stuff
                Dim x_translate As Double
                ' The arc radius in pixels grows by 10 per offset step: offset 0 gives 10 and
                ' offset 2 gives 30.
                x_translate = (Globals.dim_array(i).offset + 1) * 10
                Dim pt1 As Point_Cross_Section
                Dim pt2 As Point_Cross_Section
                Dim pt3 As Point_Cross_Section
                Dim x_1 As Double
                Dim y_1 As Double
                Dim x_2 As Double
                Dim y_2 As Double
                Dim x_3 As Double
                Dim y_3 As Double
                Dim x_1_box As Integer
                Dim y_1_box As Integer
                Dim x_2_box As Integer
                Dim y_2_box As Integer
                Dim x_3_box As Integer
                Dim y_3_box As Integer

                pt1 = Globals.cs_array(Globals.dim_array(i).point_1)
                pt2 = Globals.cs_array(Globals.dim_array(i).point_2)
                pt3 = Globals.cs_array(Globals.dim_array(i).point_3)
                x_1 = pt1.east
                y_1 = pt1.north
                x_2 = pt2.east
                y_2 = pt2.north
                x_3 = pt3.east
                y_3 = pt3.north
                x_1_box = e_0 + aerial_box_sf * (x_1 - Globals.box_east_min) + border
                y_1_box = n_0 + aerial_box_sf * (Globals.box_north_max - y_1) + border + ToolStrip1.Height
                x_2_box = e_0 + aerial_box_sf * (x_2 - Globals.box_east_min) + border
                y_2_box = n_0 + aerial_box_sf * (Globals.box_north_max - y_2) + border + ToolStrip1.Height
                x_3_box = e_0 + aerial_box_sf * (x_3 - Globals.box_east_min) + border
                y_3_box = n_0 + aerial_box_sf * (Globals.box_north_max - y_3) + border + ToolStrip1.Height

                Dim dist_1_2 As Double
                Dim dist_1_3 As Double
                Dim dist_min As Double
                dist_1_2 = ((((x_1_box - x_2_box) ^ 2) + ((y_1_box - y_2_box) ^ 2)) ^ 0.5)
                dist_1_3 = ((((x_1_box - x_3_box) ^ 2) + ((y_1_box - y_3_box) ^ 2)) ^ 0.5)
                dist_min = dist_1_2
                If dist_min > dist_1_3 Then dist_min = dist_1_3
                ' If either leg is shorter on screen than the arc radius, the angle dimension is
                ' skipped entirely.
                If dist_min < x_translate Then
                    Continue For
                End If
                ' The sweep always starts on the leg chosen by inside. The inverse is paired with
                ' that leg, so its direction gives the start angle, and half the angle is added to
                ' get the label direction.
                If inside = True Then
                    Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                Else
                    Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_3)
                End If

                Dim mid_bearing As Double
                mid_bearing = degrees_to_radians(Globals.cs_array.inverse.direction + (del_angle / 2))
                Dim dir_1_radian As Double
                dir_1 = Globals.cs_array.inverse.direction  'reset
                dir_1_radian = degrees_to_radians(dir_1)
                Dim temp_x1_box As Integer
                Dim temp_y1_box As Integer
                Dim temp_x2_box As Integer
                Dim temp_y2_box As Integer
                Dim temp_x1 As Double
                Dim temp_y1 As Double
                Dim temp_x2 As Double
                Dim temp_y2 As Double
                Dim d_i As Integer
                ' The first radial line runs from the vertex out to the arc radius along the
                ' starting leg. It is dashed when the dimension is selected.
                temp_x1_box = x_1_box + Math.Sin(dir_1_radian) * x_translate
                temp_y1_box = y_1_box - Math.Cos(dir_1_radian) * x_translate
                If Globals.dim_array(i).selected = True Then
                    line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                    line_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                Else
                    line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                End If

                Me.aer_box_points.DrawLine(line_pen, x_1_box, y_1_box, temp_x1_box, temp_y1_box)
                line_pen.Dispose()

                ' The arc pen is always solid. For a selected dimension, the dashed look comes
                ' from skipping chords in the loop below.
                line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)

                Dim dx As Integer
                Dim dy As Integer
                ' The arc is drawn as 2-degree chords from the start direction through the full
                ' sweep.
                For d As Double = dir_1 To dir_1 + del_angle Step 2
                    Dim temp_dir As Double
                    temp_dir = degrees_to_radians(d)
                    temp_x2_box = x_1_box + Math.Sin(temp_dir) * x_translate
                    temp_y2_box = y_1_box - Math.Cos(temp_dir) * x_translate
                    If Globals.dim_array(i).selected = True Then
                        ' For a selected dimension, (dx, dy) marks the start of a dash cycle.
                        ' Nothing is drawn until the arc is at least 3 pixels from that mark.
                        ' After it passes 5 pixels the mark is reset, which gives alternating gaps
                        ' and dashes.
                        If d_i = 0 Then
                            dx = temp_x2_box
                            dy = temp_y2_box
                            d_i = 1
                        End If
                        Dim dist As Double
                        dist = ((((dx - temp_x2_box) ^ 2) + ((dy - temp_y2_box) ^ 2)) ^ 0.5)
                        If dist >= 3 Then
                            Me.aer_box_points.DrawLine(line_pen, temp_x1_box, temp_y1_box, temp_x2_box, temp_y2_box)
                        End If

                        If dist > 5 Then
                            d_i = 0
                        End If

                    Else
                        Me.aer_box_points.DrawLine(line_pen, temp_x1_box, temp_y1_box, temp_x2_box, temp_y2_box)
                    End If

                    temp_x1_box = temp_x2_box
                    temp_y1_box = temp_y2_box
                Next d
                line_pen.Dispose()

                Dim dir_2_radian As Double
                dir_2 = Globals.cs_array.inverse.direction
                ' The closing radial line uses the start direction plus the sweep, so it lands on
                ' the other leg whichever leg the sweep started from.
                dir_2_radian = degrees_to_radians(dir_1 + del_angle)
                temp_x2_box = x_1_box + Math.Sin(dir_2_radian) * x_translate
                temp_y2_box = y_1_box - Math.Cos(dir_2_radian) * x_translate
                If Globals.dim_array(i).selected = True Then
                    line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                    line_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                Else
                    line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                End If


                Me.aer_box_points.DrawLine(line_pen, x_1_box, y_1_box, temp_x2_box, temp_y2_box)
                line_pen.Dispose()

                temp_x2_box = x_1_box + Math.Sin(mid_bearing) * x_translate
                temp_y2_box = y_1_box - Math.Cos(mid_bearing) * x_translate

                Dim size_text As System.Drawing.SizeF
                size_text = Me.aer_box_points.MeasureString(each_text, Globals.dim_array(i).font, max_size)
                Dim ht As Integer
                ht = size_text.Height

                Dim wd As Integer
                wd = size_text.Width
                Dim brush As System.Drawing.SolidBrush
                brush = New System.Drawing.SolidBrush(Globals.dim_array(i).color)

                ' The label direction is wrapped into 0–360 to pick a quadrant. From 0 to 90 the
                ' text is raised half its height. From 90 to 180 it is raised a quarter. In the
                ' western half it is moved left by its full width, so it sits outside the arc.
                mid_bearing = radians_to_degrees(mid_bearing)
                If mid_bearing > 360 Then mid_bearing -= 360
                If mid_bearing < 0 Then mid_bearing += 360
                If mid_bearing >= 0 And mid_bearing <= 90 Then
                    Me.aer_box_points.DrawString(each_text, Globals.dim_array(i).font, brush, temp_x2_box, temp_y2_box - (ht / 2))
                ElseIf mid_bearing > 90 And mid_bearing <= 180 Then
                    Me.aer_box_points.DrawString(each_text, Globals.dim_array(i).font, brush, temp_x2_box, temp_y2_box - (ht / 4))
                Else
                    Me.aer_box_points.DrawString(each_text, Globals.dim_array(i).font, brush, temp_x2_box - wd, temp_y2_box - (ht / 4))
                End If
                brush.Dispose()

                'dim text
            ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.text_box Then
                ' Overlapping text rectangles are not drawn. The outline of a selected text box is
                ' still drawn in black below, even when its text is hidden.
                If text_rectangles(i).overlapping = True Then
                Else
                    Dim x As Integer
                    Dim y As Integer
                    x = text_rectangles(i).vertex_0.x
                    y = text_rectangles(i).vertex_0.y
                    Dim brush As System.Drawing.SolidBrush
                    brush = New System.Drawing.SolidBrush(Globals.dim_array(i).color)
                    Using format As StringFormat = New StringFormat()
                        With format
                            .Alignment = StringAlignment.Near
                            .LineAlignment = StringAlignment.Far
                            ' The text is turned about the rectangle's first vertex by the
                            ' dimension's own text angle. The transform is then reset for later
                            ' drawing.
                            RotateAt(Me.aer_box_points, x, y, Globals.dim_array(i).text_angle)
                            Me.aer_box_points.DrawString(Globals.dim_array(i).text, Globals.dim_array(i).font, brush, x, y, format)
                            Me.aer_box_points.ResetTransform()
                        End With
                    End Using
                    brush.Dispose()
                End If
                If Globals.dim_array(i).selected Then
                    Me.aer_box_points.DrawLine(Pens.Black, text_rectangles(i).vertex_0.x, text_rectangles(i).vertex_0.y, text_rectangles(i).vertex_1.x, text_rectangles(i).vertex_1.y)
                    Me.aer_box_points.DrawLine(Pens.Black, text_rectangles(i).vertex_1.x, text_rectangles(i).vertex_1.y, text_rectangles(i).vertex_2.x, text_rectangles(i).vertex_2.y)
                    Me.aer_box_points.DrawLine(Pens.Black, text_rectangles(i).vertex_2.x, text_rectangles(i).vertex_2.y, text_rectangles(i).vertex_3.x, text_rectangles(i).vertex_3.y)
                    Me.aer_box_points.DrawLine(Pens.Black, text_rectangles(i).vertex_3.x, text_rectangles(i).vertex_3.y, text_rectangles(i).vertex_0.x, text_rectangles(i).vertex_0.y)


                End If
            ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                Dim size_text As SizeF
                size_text = Me.aer_box_points.MeasureString("N", Globals.dim_array(i).font, max_size)
                Dim ht As Integer
                ht = size_text.Height
                Dim wd As Integer
                wd = size_text.Width
                Dim x_n As Integer
                Dim y_n As Integer
                Dim x_mid As Integer
                ' The north arrow is tied to the top-right corner using the full form width minus
                ' the border. It does not use the dimension's points.
                x_n = Me.Width - border
                y_n = border
                x_mid = x_n - wd
                Dim y_line_bottom As Integer
                y_line_bottom = y_n + ht
                Dim brush As System.Drawing.SolidBrush
                brush = New System.Drawing.SolidBrush(Globals.dim_array(i).color)
                ' The "N" is drawn starting one text height below the border. The stem runs down
                ' from that same y for another text height.
                Me.aer_box_points.DrawString("N", Globals.dim_array(i).font, brush, x_mid, y_line_bottom)
                brush.Dispose()

                Dim x_line As Integer
                x_mid = x_mid + wd / 2
                x_line = x_mid
                line_pen = New System.Drawing.Pen(Globals.dim_array(i).color)
                Me.aer_box_points.DrawLine(line_pen, x_line, y_line_bottom, x_line, y_line_bottom + ht)
                line_pen.Dispose()
                ' Two 8-pixel strokes at 155° and 205° come back from the top of the stem to form
                ' the arrowhead. They are always drawn solid.
                draw_line_at_direction(Me.aer_box_points, Globals.dim_array(i).color, x_line, y_line_bottom, 8, 155, False)
                draw_line_at_direction(Me.aer_box_points, Globals.dim_array(i).color, x_line, y_line_bottom, 8, 205, False)

            End If

        Next i 'end dim loop

        Finally
            ' These run on every exit, including each early Exit Sub, and release the three
            ' drawing objects made at the start.
            font.Dispose()
            high_pen.Dispose()
            high_brush.Dispose()
        End Try
    End Sub
#End Region


End Class
