' Draws the highlight overlay of the aerial view onto the aer_all_points graphics surface in three
' passes: crosses for flagged survey points, chord polylines for flagged curves, and dimension
' annotations when the annotate button is on. Every ground coordinate goes through one mapping,
' screen x = e_0 + aerial_all_sf * (east - east_min) and screen y = n_0 + aerial_all_sf *
' (north_max - north), so north points up the screen; n_0 and e_0 are set ahead of the point loop
' and read again by the later passes. Directions are azimuths clockwise from north, so moving by d
' shifts screen x by +sin(d) and screen y by -cos(d). Line and angle dimensions take direction and
' ground length from cs_array.inverse after a pair call, made before each read. The font, pen and
' brush created at the top are disposed at each of the method's three exits.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments; it reads form state (point, curve and dimension arrays, scale, extents
    ''' and toolbar toggles) and draws only to aer_all_points, which must be ready before the call.
    ''' </summary>
    Sub render_aer_all_high_image()

        ' Small fixed font for point-number labels; it and the pen and brush below are released on
        ' every return from this method.
        Dim label_font As New Font("Tahoma", 6, FontStyle.Regular)
        Dim i As Integer
        Dim line_pen As Pen
        Dim label_brush As Brush
        ' The pen and brush start in job.color.highlight; the north-arrow branch swaps this pen
        ' for one in the dimension's colour, and the Dispose at the end releases whichever pen is
        ' current.
        Dim pen_point_label As New Pen(job.color.highlight)
        label_brush = New SolidBrush(job.color.highlight)

        '=================================================================================
        '  Render the high light points
        '=================================================================================

        Dim direction As String = ""
        ' Text buffers live across loop iterations; format_string is reassigned only for 0 to 6
        ' decimal places, so any other count keeps the pattern set by an earlier dimension or its
        ' initial value.
        Dim dim_text As String = ""
        Dim distance As String = ""
        Dim format_string As String = ""

        ' Screen pixel positions; the *_o pairs further down are a dimension line's ends after its
        ' perpendicular offset.
        Dim xpos, ypos As Integer
        Dim txt_height, textwidth As Integer
        Dim xpos1_o, ypos1_o, xpos2_o, ypos2_o As Integer

        ' Without highlight flags, the point-count check and the origin assignment are also
        ' bypassed, and the curve pass starts with n_0 and e_0 as they already stand.
        If high_light_points Is Nothing Then GoTo skip_high_lights

        ' UBound -1 means no points at all, so nothing is drawn. With exactly one point a fixed
        ' cross with 3-pixel arms goes at the middle of the drawing area, and the method returns
        ' before the curve and dimension passes.
        Select Case cs_array.UBound
            Case -1
                label_font.Dispose()
                pen_point_label.Dispose()
                label_brush.Dispose()
                Exit Sub

            Case 0 ' draw center mark
                ' Vertical centre of the area below the toolstrip, pushed down 10 pixels. Example:
                ' client height 500 and toolstrip 25 give 247.5, which the Integer assignment
                ' rounds to 248.
                ypos = (Me.ClientSize.Height - toolstrip1.Height) / 2 + 10
                xpos = Me.ClientSize.Width / 2
                aer_all_points.DrawLine(pen_point_label, xpos, ypos - 3, xpos, ypos + 3)
                aer_all_points.DrawLine(pen_point_label, xpos - 3, ypos, xpos + 3, ypos)
                label_font.Dispose()
                pen_point_label.Dispose()
                label_brush.Dispose()
                Exit Sub

        End Select

        ' Top-left origin of the drawing area: the top edge sits below the toolstrip plus the
        ' border margin, the left edge at the border margin.
        n_0 = border + toolstrip1.Height
        e_0 = border

        ' high_light_points is indexed in step with cs_array, so it must be at least as long as
        ' cs_array.
        For i = 0 To cs_array.UBound
            If Not high_light_points(i) Then Continue For
            ' North grows upward on the ground but downward on screen, hence north_max minus
            ' north. Example: scale 2, north_max 1000, point north 990 and n_0 40 give ypos 60.
            ypos = n_0 + aerial_all_sf * (north_max - cs_array(i).north)
            xpos = e_0 + aerial_all_sf * (cs_array(i).east - east_min)

            ' Cross with 4-pixel arms, one pixel longer each way than the single-point mark.
            aer_all_points.DrawLine(pen_point_label, xpos, ypos - 4, xpos, ypos + 4)
            aer_all_points.DrawLine(pen_point_label, xpos - 4, ypos, xpos + 4, ypos)

            ' Labels need both the form flag and the toolbar button; text starts 2 pixels right of
            ' and 5 above the cross centre, and Str puts a leading space before non-negative
            ' numbers, widening the gap.
            If point_numbers_all_selected And tb_pointnumbers.Checked Then
                aer_all_points.DrawString(Str(cs_array(i).number), label_font, label_brush, xpos + 2, ypos - 5)
            End If
        Next

' The curve pass does not depend on point highlights, so it runs even when they are absent.
skip_high_lights:

        '----------------------------------------------------------------
        '  Render the highlight curves
        '----------------------------------------------------------------
        If selected_curves Is Nothing Then GoTo skip_curve_high_lights

        ' Working values for the curve pass; j is a Double so the sweep can start at a fractional
        ' azimuth.
        Dim xc, yc, xp, yp As Double
        Dim angle_p As Double
        Dim radius As Double
        Dim j As Double
        Dim xpos2, ypos2 As Integer
        Dim radians As Double
        Dim x1, y1 As Double

        ' selected_curves is indexed in step with cs_curves_array.
        For i = 0 To cs_curves_array.UBound
            If Not selected_curves(i) Then Continue For
            xc = cs_curves_array(i).center.east
            yc = cs_curves_array(i).center.north
            xp = cs_curves_array(i).pc.east
            yp = cs_curves_array(i).pc.north

            ' Azimuth from the curve centre to its PC is the sweep's starting angle; the radius is
            ' the straight centre-to-PC distance in ground units.
            angle_p = xy_xy_to_angle(xc, yc, xp, yp)
            radius = ((xc - xp) ^ 2 + (yc - yp) ^ 2) ^ 0.5

            ' The polyline starts at the PC itself, so the first chord begins exactly at the
            ' curve's start.
            xpos = e_0 + aerial_all_sf * (xp - east_min)
            ypos = n_0 + aerial_all_sf * (north_max - yp)

            ' Steps one degree at a time from the PC azimuth through degree more; with the default
            ' Step 1, a negative degree gives no iterations, and a fractional one stops at the
            ' last whole step, e.g. degree 10.5 from 40 draws up to 50.
            For j = (angle_p) To (angle_p + cs_curves_array(i).degree)
                radians = degrees_to_radians(j)
                ' Sin feeds east and Cos feeds north because the angles are azimuths measured
                ' clockwise from north.
                x1 = xc + Sin(radians) * radius
                y1 = yc + Cos(radians) * radius

                xpos2 = e_0 + aerial_all_sf * (x1 - east_min)
                ypos2 = n_0 + aerial_all_sf * (north_max - y1)

                ' Chord from the previous point to this one; the current point then becomes the
                ' start of the next chord.
                aer_all_points.DrawLine(pen_point_label, xpos, ypos, xpos2, ypos2)

                xpos = xpos2
                ypos = ypos2
            Next
        Next

skip_curve_high_lights:

        '----------------------------------------------------------------
        '  Annotate Dimensions
        '----------------------------------------------------------------
        If Not tb_annotate.Checked OrElse dim_array.UBound = -1 Then GoTo skip_annotation
        ' Called before the loop; the text-box branch reads text_rectangles(i) with the same index
        ' as dim_array.
        generate_text_rect_all()
        For i = 0 To dim_array.UBound
            ' Layout box large enough for one line of dimension text when measuring.
            Dim layout_size As New SizeF(1000, 200)
            Dim text_size As SizeF
            ' Profile-form dimensions are never drawn here; a selected dimension is drawn even
            ' when hidden, an unselected hidden one is skipped.
            If dim_array(i).form = Dimension.e_dim_form.profile Then Continue For
            If dim_array(i).selected Then
            ElseIf Not dim_array(i).visible Then
                Continue For
            End If
            ' Line and line-direction dimensions share this branch; they differ only in the
            ' appended direction text, the split-label layout and the end marks.
            If dim_array(i).type = Dimension.e_dim_type.line Or dim_array(i).type = Dimension.e_dim_type.line_direction Then
                ' A point index of -1 marks an unset end, so the dimension cannot be placed.
                If dim_array(i).point_1 = -1 Or dim_array(i).point_2 = -1 Then Continue For
                Dim xp1, yp1 As Double
                xp1 = cs_array(dim_array(i).point_1).east
                yp1 = cs_array(dim_array(i).point_1).north
                xpos = e_0 + aerial_all_sf * (xp1 - east_min)
                ypos = n_0 + aerial_all_sf * (north_max - yp1)
                Dim xp2, yp2 As Double
                xp2 = cs_array(dim_array(i).point_2).east
                yp2 = cs_array(dim_array(i).point_2).north
                xpos2 = e_0 + aerial_all_sf * (xp2 - east_min)
                ypos2 = n_0 + aerial_all_sf * (north_max - yp2)

                Dim distance2 As Double
                ' Screen length in pixels between the two unshifted ends, compared below against
                ' one text height.
                distance2 = ((xpos - xpos2) ^ 2 + (ypos - ypos2) ^ 2) ^ 0.5

                ' A sample numeric string gives a typical line height for the dimension's font;
                ' unselected dimensions shorter on screen than that are skipped, selected ones are
                ' always drawn.
                text_size = aer_all_points.MeasureString("129", dim_array(i).font, layout_size)
                txt_height = CInt(text_size.Height)
                If dim_array(i).selected Then
                ElseIf distance2 < txt_height Then
                    Continue For
                End If

                ' Sets inverse.direction and inverse.h_dist from the first point to the second;
                ' every later read of inverse in this branch depends on this call.
                cs_array.inverse.pair(dim_array(i).point_1, dim_array(i).point_2)
                Dim line_direction As Double = cs_array.inverse.direction
                ' A direction just under 360 is treated as 0, so it falls in the 0 to 65 band
                ' instead of the 245 to 360 band below.
                If line_direction > 359.999999 And line_direction < 360 Then line_direction = 0
                Dim orig_dir As Double
                orig_dir = line_direction
                Dim txt_rotate As Single
                ' Rotation that lays text along the line: azimuth 90 (east) gives 0, so text reads
                ' left to right. Example: direction 30 gives -60, normalised to 300.
                txt_rotate = CSng(line_direction - 90)
                If txt_rotate < 0 Then txt_rotate = txt_rotate + 360

                Dim angr As Double
                Dim offset_distance As Integer

                ' With no ground length or no offset, the dimension line sits on the points
                ' themselves and no witness lines are drawn.
                If cs_array.inverse.h_dist = 0 Or dim_array(i).offset = 0 Then
                    xpos1_o = xpos
                    ypos1_o = ypos
                Else
                    ' The perpendicular is direction + 90 for the right side and direction - 90
                    ' for the left, 4 pixels per offset unit. Example: direction 0, offset 2,
                    ' right gives 90 degrees and 8 pixels, moving both ends 8 pixels east.
                    If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                        angr = line_direction + 90
                    Else
                        angr = line_direction - 90
                    End If
                    angr = angr * PI / 180
                    offset_distance = dim_array(i).offset * 4
                    xpos1_o = xpos + CInt(Sin(angr) * offset_distance)
                    ypos1_o = ypos - CInt(Cos(angr) * offset_distance)

                    ' Witness line from the point to the shifted end; selected dimensions use a
                    ' dashed pen.
                    If dim_array(i).selected Then
                        line_pen = New Pen(dim_array(i).color)
                        line_pen.DashStyle = Drawing2D.DashStyle.Dash
                    Else
                        line_pen = New Pen(dim_array(i).color)
                    End If
                    aer_all_points.DrawLine(line_pen, xpos, ypos, xpos1_o, ypos1_o)
                    line_pen.Dispose()
                End If

                ' Same condition as above, so angr and offset_distance were set there before being
                ' reused for the second end.
                If cs_array.inverse.h_dist = 0 Or dim_array(i).offset = 0 Then
                    xpos2_o = xpos2
                    ypos2_o = ypos2
                Else
                    xpos2_o = xpos2 + CInt(Sin(angr) * offset_distance)
                    ypos2_o = ypos2 - CInt(Cos(angr) * offset_distance)
                    If dim_array(i).selected Then
                        line_pen = New Pen(dim_array(i).color)
                        line_pen.DashStyle = Drawing2D.DashStyle.Dash
                    Else
                        line_pen = New Pen(dim_array(i).color)

                    End If
                    aer_all_points.DrawLine(line_pen, xpos2, ypos2, xpos2_o, ypos2_o)
                    line_pen.Dispose()

                End If

                ' Builds a fixed-decimal pattern for 0 to 6 places.
                Select Case dim_array(i).decimal_places
                    Case 0
                        format_string = "0."
                    Case 1
                        format_string = "0.0"
                    Case 2
                        format_string = "0.00"
                    Case 3
                        format_string = "0.000"
                    Case 4
                        format_string = "0.0000"
                    Case 5
                        format_string = "0.00000"
                    Case 6
                        format_string = "0.000000"
                End Select

                ' The label shows the ground distance from the inverse, not the screen length.
                distance = Format(cs_array.inverse.h_dist, format_string)

                ' Direction dimensions append the azimuth after an @ sign, rendered in the job's
                ' angle style.
                If dim_array(i).type = Dimension.e_dim_type.line_direction Then
                    Select Case job.angle_type
                        Case e_directiontype.Bearing
                            direction = convert_to_text(line_direction, e_directiontype.Bearing)
                        Case e_directiontype.Decmial
                            direction = convert_to_text(line_direction, e_directiontype.Decmial)
                        Case e_directiontype.HMS
                            direction = convert_to_text(line_direction, e_directiontype.HMS)
                    End Select
                    dim_text = distance & " @ " & direction
                Else
                    dim_text = distance
                End If

                ' Measured from the whole label; its width decides whether the text fits inside
                ' the dimension line.
                text_size = aer_all_points.MeasureString(dim_text, dim_array(i).font, layout_size)
                txt_height = CInt(text_size.Height)
                textwidth = CInt(text_size.Width)

                Dim midpoint_1 As Integer
                Dim midpoint_2 As Integer
                ' Midpoint of the offset dimension line, the base point for placing the label.
                midpoint_1 = CInt((xpos1_o + xpos2_o) / 2)
                midpoint_2 = CInt((ypos1_o + ypos2_o) / 2)

                ' Text brush in the dimension's colour; it and line_pen are disposed at full_dist
                ' whichever layout path runs.
                Dim shadow As New SolidBrush(dim_array(i).color)

                If dim_array(i).selected Then
                    line_pen = New Pen(dim_array(i).color)
                    line_pen.DashStyle = Drawing2D.DashStyle.Dash
                Else
                    line_pen = New Pen(dim_array(i).color)
                End If

                Dim line_dist As Integer
                ' Pixel length of the offset line. The direction is held in radians for the
                ' Sin/Cos calls of the fit branch, and converted back to degrees at the top of the
                ' other branch.
                line_dist = CInt(((xpos1_o - xpos2_o) ^ 2 + (ypos1_o - ypos2_o) ^ 2) ^ 0.5)
                line_direction *= PI / 180
                Dim measure_string As String
                measure_string = dim_text
                ' Text at least as long as the line: the line is drawn unbroken and the text is
                ' set across it instead of along it.
                If textwidth >= line_dist Then
                    aer_all_points.DrawLine(line_pen, xpos1_o, ypos1_o, xpos2_o, ypos2_o)
                    line_direction = line_direction * 180 / PI

                    ' When two stacked lines (2 text heights) fit in the line's length, a
                    ' direction label is split into the distance part and the direction, each set
                    ' across the line, then control jumps to full_dist past the single-label draw.
                    If txt_height < line_dist / 2 And dim_array(i).type = Dimension.e_dim_type.line_direction Then
                        'draw dist
                        text_size = aer_all_points.MeasureString(distance & " @", dim_array(i).font, layout_size)
                        txt_height = CInt(text_size.Height)
                        textwidth = CInt(text_size.Width)

                        ' The direction band picks the rotation: +90 makes it equal the direction,
                        ' +270 adds 180 so text stays readable from 65 to 245. orig_dir is
                        ' reversed, then turned 90 toward the offset side, and the midpoint moves
                        ' 2 pixels or 2 plus the text width so the text lies wholly on that side
                        ' with a 2-pixel gap.
                        If line_direction >= 0 And line_direction < 65 Then
                            txt_rotate = txt_rotate + 90
                            orig_dir = (orig_dir + 180) * PI / 180

                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir = orig_dir - PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            End If

                        ElseIf line_direction >= 65 And line_direction < 225 Then
                            txt_rotate = txt_rotate + 270
                            orig_dir = (orig_dir + 180) * PI / 180

                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir = orig_dir - PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            End If

                        ElseIf line_direction >= 225 And line_direction < 245 Then
                            txt_rotate = txt_rotate + 270
                            orig_dir = (orig_dir + 180) * PI / 180

                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir -= PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            End If

                        ElseIf line_direction >= 245 And line_direction < 360 Then
                            txt_rotate = txt_rotate + 90
                            orig_dir = (orig_dir + 180) * PI / 180
                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir -= PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            End If
                        End If

                        ' Near and Far put the anchor at the start of the text and the bottom of
                        ' its line box, so the text lies on the side the rotation treats as up.
                        Using sf As New StringFormat
                            sf.Alignment = StringAlignment.Near
                            sf.LineAlignment = StringAlignment.Far
                            RotateAt(aer_all_points, midpoint_1, midpoint_2, txt_rotate) ' <- Rotate AT desired point
                            aer_all_points.DrawString(distance & " @", dim_array(i).font, shadow, midpoint_1, midpoint_2, sf)
                            aer_all_points.ResetTransform() ' <- Reset the curent Object's tranform to nothing
                        End Using

                        ' Restart from the original direction and the unshifted midpoint before
                        ' placing the direction half.
                        orig_dir = line_direction
                        txt_rotate = CSng(line_direction - 90)
                        If txt_rotate < 0 Then txt_rotate = txt_rotate + 360
                        midpoint_1 = CInt((xpos1_o + xpos2_o) / 2)
                        midpoint_2 = CInt((ypos1_o + ypos2_o) / 2)
                        ' The direction half is measured on its own; its width drives the side
                        ' offsets below.
                        text_size = aer_all_points.MeasureString(direction, dim_array(i).font, layout_size)
                        txt_height = CInt(text_size.Height)
                        textwidth = CInt(text_size.Width)
                        If line_direction >= 0 And line_direction < 65 Then
                            txt_rotate = txt_rotate + 90
                            orig_dir = (orig_dir + 180) * PI / 180
                            ' Moving one text height along the line (txt_height + 3 in the 65 to
                            ' 225 band) stacks the direction under the distance part instead of
                            ' overlapping it.
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (txt_height)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (txt_height)))
                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir = orig_dir - PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            End If

                        ElseIf line_direction >= 65 And line_direction < 225 Then
                            txt_rotate = txt_rotate + 270
                            orig_dir = (orig_dir + 180) * PI / 180
                            midpoint_1 -= CInt(Math.Round(Sin(orig_dir) * (txt_height + 3)))
                            midpoint_2 += CInt(Math.Round(Cos(orig_dir) * (txt_height + 3)))

                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir = orig_dir - PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            End If

                        ElseIf line_direction >= 225 And line_direction < 245 Then
                            txt_rotate = txt_rotate + 270
                            orig_dir = (orig_dir + 180) * PI / 180
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (txt_height)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (txt_height)))
                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir = orig_dir - PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            Else
                                orig_dir = orig_dir + PI / 2

                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            End If

                        ElseIf line_direction >= 245 And line_direction < 360 Then
                            txt_rotate = txt_rotate + 90
                            orig_dir = (orig_dir + 180) * PI / 180
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (txt_height)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (txt_height)))
                            If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                orig_dir = orig_dir - PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                            Else
                                orig_dir = orig_dir + PI / 2
                                midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                                midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                            End If
                        End If

                        Using sf As New StringFormat
                            sf.Alignment = StringAlignment.Near
                            sf.LineAlignment = StringAlignment.Far
                            RotateAt(aer_all_points, midpoint_1, midpoint_2, txt_rotate) ' <- Rotate AT desired point
                            aer_all_points.DrawString(direction, dim_array(i).font, shadow, midpoint_1, midpoint_2, sf)
                            aer_all_points.ResetTransform() ' <- Reset the curent Object's tranform to nothing
                        End Using

                        ' Both halves are drawn; the jump skips the single-label draw but still
                        ' reaches the disposal and end marks.
                        GoTo full_dist

                    End If

                    ' Unsplit label set across the line, shifted about half a text height along it
                    ' so it straddles the dimension line.
                    If line_direction >= 0 And line_direction < 65 Then
                        txt_rotate = txt_rotate + 90
                        orig_dir = (orig_dir + 180) * PI / 180
                        midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (txt_height / 2)))
                        midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (txt_height / 2)))
                        If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                            orig_dir = orig_dir - PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                        Else
                            orig_dir = orig_dir + PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                        End If

                    ElseIf line_direction >= 65 And line_direction < 225 Then
                        txt_rotate = txt_rotate + 270
                        orig_dir = (orig_dir + 180) * PI / 180
                        midpoint_1 -= CInt(Math.Round(Sin(orig_dir) * ((txt_height + 3) / 2)))
                        midpoint_2 += CInt(Math.Round(Cos(orig_dir) * ((txt_height + 3) / 2)))

                        If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                            orig_dir = orig_dir - PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                        Else
                            orig_dir = orig_dir + PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                        End If
                    ElseIf line_direction >= 225 And line_direction < 245 Then
                        txt_rotate = txt_rotate + 270
                        orig_dir = (orig_dir + 180) * PI / 180
                        midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (txt_height / 2)))
                        midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (txt_height / 2)))
                        If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                            orig_dir = orig_dir - PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                        Else
                            orig_dir = orig_dir + PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                        End If
                    ElseIf line_direction >= 245 And line_direction < 360 Then
                        txt_rotate = txt_rotate + 90
                        orig_dir = (orig_dir + 180) * PI / 180
                        midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (txt_height / 2)))
                        midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (txt_height / 2)))
                        If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                            orig_dir = orig_dir - PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * 2))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * 2))
                        Else
                            orig_dir = orig_dir + PI / 2
                            midpoint_1 += CInt(Math.Round(Sin(orig_dir) * (2 + textwidth)))
                            midpoint_2 -= CInt(Math.Round(Cos(orig_dir) * (2 + textwidth)))
                        End If
                    End If
                Else
                    ' Text fits, so the line is broken around it. Example: line_dist 100 and
                    ' textwidth 40 leave 60, split 30 per side, so the gap runs from 30 to 70
                    ' pixels along the line from the first offset end.
                    Dim balance_dist, end_dist, begin_dist As Integer
                    balance_dist = line_dist - textwidth
                    end_dist = CInt(balance_dist / 2)
                    begin_dist = balance_dist - end_dist
                    Dim text_begin_x, text_begin_y, text_end_x, text_end_y As Integer
                    ' line_direction is in radians here, from the conversion above.
                    text_begin_x = CInt(xpos1_o + Math.Round(Sin(line_direction) * end_dist))
                    text_begin_y = CInt(ypos1_o - Math.Round(Cos(line_direction) * end_dist))
                    text_end_x = CInt(xpos1_o + Math.Round(Sin(line_direction) * (end_dist + textwidth)))
                    text_end_y = CInt(ypos1_o - Math.Round(Cos(line_direction) * (end_dist + textwidth)))
                    aer_all_points.DrawLine(line_pen, xpos1_o, ypos1_o, text_begin_x, text_begin_y)
                    aer_all_points.DrawLine(line_pen, text_end_x, text_end_y, xpos2_o, ypos2_o)

                    ' Back to degrees for the band choice. From 145 to 325 the text turns 180 and
                    ' is anchored at the gap's far end, running back toward the start so it stays
                    ' upright; elsewhere it starts at the near end. Each anchor moves about half a
                    ' text height sideways so text drawn above it straddles the line. Example:
                    ' direction 200 gives rotation 110 - 180 = -70.
                    line_direction = line_direction * 180 / PI
                    If line_direction >= 0 And line_direction < 90 Then
                        orig_dir = (orig_dir + 90) * PI / 180
                        midpoint_1 = CInt(text_begin_x + Math.Round(Sin(orig_dir) * ((txt_height + 3) / 2)))
                        midpoint_2 = CInt(text_begin_y - Math.Round(Cos(orig_dir) * ((txt_height + 3) / 2)))
                    ElseIf line_direction >= 90 And line_direction < 145 Then
                        orig_dir = (orig_dir + 90) * PI / 180
                        midpoint_1 = CInt(text_begin_x + Math.Round(Sin(orig_dir) * (txt_height / 2)))
                        midpoint_2 = CInt(text_begin_y - Math.Round(Cos(orig_dir) * (txt_height / 2)))
                    ElseIf line_direction >= 145 And line_direction < 325 Then
                        txt_rotate -= 180
                        orig_dir = (orig_dir - 90) * PI / 180
                        midpoint_1 = CInt(text_end_x + Math.Round(Sin(orig_dir) * ((txt_height + 3) / 2)))
                        midpoint_2 = CInt(text_end_y - Math.Round(Cos(orig_dir) * ((txt_height + 3) / 2)))
                    ElseIf line_direction >= 325 And line_direction < 360 Then
                        orig_dir = (orig_dir + 90) * PI / 180
                        midpoint_1 = CInt(text_begin_x + Math.Round(Sin(orig_dir) * ((txt_height + 3) / 2)))
                        midpoint_2 = CInt(text_begin_y - Math.Round(Cos(orig_dir) * ((txt_height + 3) / 2)))
                    End If

                End If

                ' Shared draw for the unsplit label, at the anchor and rotation chosen by
                ' whichever branch ran above.
                Using sf As New StringFormat
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far
                    RotateAt(aer_all_points, midpoint_1, midpoint_2, txt_rotate) ' <- Rotate AT desired point
                    aer_all_points.DrawString(dim_text, dim_array(i).font, shadow, midpoint_1, midpoint_2, sf)
                    aer_all_points.ResetTransform() ' <- Reset the curent Object's tranform to nothing
                End Using

full_dist:
                ' Reached by falling through and by the jump from the split-label path, so the pen
                ' and brush made for this dimension are released on both.
                line_pen.Dispose()
                shadow.Dispose()
                ' Two 8-pixel strokes at the reversed direction minus and plus 25 degrees mark the
                ' second offset end; plain line dimensions get a matching pair at the first end
                ' using the forward direction, while direction dimensions mark only the second
                ' end.
                line_direction = cs_array.inverse.direction - 180
                draw_line_at_direction(aer_all_points, dim_array(i).color, xpos2_o, ypos2_o, 8, line_direction - 25, dim_array(i).selected)
                draw_line_at_direction(aer_all_points, dim_array(i).color, xpos2_o, ypos2_o, 8, line_direction + 25, dim_array(i).selected)
                If dim_array(i).type = Dimension.e_dim_type.line Then
                    line_direction = cs_array.inverse.direction
                    draw_line_at_direction(aer_all_points, dim_array(i).color, xpos1_o, ypos1_o, 8, line_direction - 25, dim_array(i).selected)
                    draw_line_at_direction(aer_all_points, dim_array(i).color, xpos1_o, ypos1_o, 8, line_direction + 25, dim_array(i).selected)
                End If


            ElseIf dim_array(i).type = Dimension.e_dim_type.angle Then
                ' Azimuths from the vertex (point_1) to point_2 and to point_3; their difference,
                ' wrapped into 0 to 360, is the clockwise sweep from the first ray to the second.
                cs_array.inverse.pair(dim_array(i).point_1, dim_array(i).point_2)
                Dim starting_direction As Double = cs_array.inverse.direction
                cs_array.inverse.pair(dim_array(i).point_1, dim_array(i).point_3)
                Dim ending_direction As Double = cs_array.inverse.direction
                Dim Angle As Double
                Angle = ending_direction - starting_direction
                If Angle < 0 Then Angle = Angle + 360
                Dim rotate_flag As Boolean
                ' Inside keeps the sweep of 180 or less, outside the one of 180 or more;
                ' rotate_flag says which ray the arc starts from. Example: rays at 30 and 100 give
                ' 70; inside sweeps 70 from the 30 ray, outside sweeps 290 from the 100 ray back
                ' round to 30.
                If dim_array(i).offset_dir = Dimension.e_dim_offset_dir.inside Then
                    If Angle > 180 Then
                        Angle = 360 - Angle
                        rotate_flag = False
                    Else
                        rotate_flag = True
                    End If
                Else
                    If Angle < 180 Then
                        Angle = 360 - Angle
                        rotate_flag = False
                    Else
                        rotate_flag = True
                    End If
                End If
                ' The angle text uses the job's angle style, the same conversion used for line
                ' directions.
                Select Case job.angle_type
                    Case e_directiontype.Bearing
                        dim_text = convert_to_text(Angle, e_directiontype.Bearing)
                    Case e_directiontype.Decmial
                        dim_text = convert_to_text(Angle, e_directiontype.Decmial)
                    Case e_directiontype.HMS
                        dim_text = convert_to_text(Angle, e_directiontype.HMS)
                End Select

                ' Arc radius in pixels grows 10 per offset step: offset 0 gives 10, offset 2 gives
                ' 30.
                Dim txt_heightx As Double = (dim_array(i).offset + 1) * 10
                Dim xp1_a, yp1_a As Double

                Dim center_x, center_y As Integer
                Dim xpos1, ypos1 As Integer
                xp1_a = cs_array(dim_array(i).point_1).east
                yp1_a = cs_array(dim_array(i).point_1).north
                ' point_1 is the vertex and the arc's centre on screen.
                center_x = CInt(e_0 + aerial_all_sf * (xp1_a - east_min))
                center_y = CInt(n_0 + aerial_all_sf * (north_max - yp1_a))
                xp1_a = cs_array(dim_array(i).point_2).east
                yp1_a = cs_array(dim_array(i).point_2).north
                xpos1 = CInt(e_0 + aerial_all_sf * (xp1_a - east_min))
                ypos1 = CInt(n_0 + aerial_all_sf * (north_max - yp1_a))

                Dim len_1 As Double = (((center_x - xpos1) ^ 2 + (center_y - ypos1) ^ 2) ^ 0.5)
                xp1_a = cs_array(dim_array(i).point_3).east
                yp1_a = cs_array(dim_array(i).point_3).north
                xpos2 = CInt(e_0 + aerial_all_sf * (xp1_a - east_min))
                ypos2 = CInt(n_0 + aerial_all_sf * (north_max - yp1_a))
                Dim len_2 As Double = (((center_x - xpos2) ^ 2 + (center_y - ypos2) ^ 2) ^ 0.5)
                ' Shorter of the two legs on screen; the angle is skipped when either leg would
                ' not reach the arc.
                If len_1 > len_2 Then len_1 = len_2

                If len_1 < txt_heightx Then
                    Continue For
                End If

                Dim text_direction As Double
                Dim distance2 As Double
                Dim xpos2_a, ypos2_a As Integer
                ' Re-pairs so inverse.direction is the azimuth of the ray the sweep starts from.
                If rotate_flag Then
                    cs_array.inverse.pair(dim_array(i).point_1, dim_array(i).point_2)
                Else
                    cs_array.inverse.pair(dim_array(i).point_1, dim_array(i).point_3)
                End If

                ' Bisector of the swept angle, where the label goes.
                text_direction = degrees_to_radians(cs_array.inverse.direction + Angle / 2)

                Dim bdirect As Double = cs_array.inverse.direction
                Dim sdirect As Double = degrees_to_radians(bdirect)
                ' Point where the first ray meets the arc, also the first point of the arc
                ' polyline.
                xpos2_a = CInt(center_x + Sin(sdirect) * txt_heightx)
                ypos2_a = CInt(center_y - Cos(sdirect) * txt_heightx)
                If dim_array(i).selected Then
                    line_pen = New Pen(dim_array(i).color)
                    line_pen.DashStyle = DashStyle.Dash
                Else
                    line_pen = New Pen(dim_array(i).color)
                End If
                ' Ray from the vertex to the arc start; dashed when selected.
                aer_all_points.DrawLine(line_pen, center_x, center_y, xpos2_a, ypos2_a)
                line_pen.Dispose()

                Dim direction2 As Double
                Dim arc_x, arc_y As Integer
                Dim loop_1 As Integer
                Dim xp1, yp1 As Integer
                line_pen = New Pen(dim_array(i).color)

                ' Arc drawn as chords every 2 degrees; the last chord ends at the final 2-degree
                ' step not past the sweep end.
                For direction2 = bdirect To bdirect + Angle Step 2

                    radians = degrees_to_radians(direction2)
                    arc_x = CInt(center_x + Sin(radians) * txt_heightx)
                    arc_y = CInt(center_y - Cos(radians) * txt_heightx)
                    ' Selected angles are dashed by hand: loop_1 anchors a start point, chords are
                    ' skipped while within 3 pixels of it and drawn beyond that, and once past 5
                    ' pixels the anchor resets on the next step, giving alternating gaps and
                    ' dashes.
                    If dim_array(i).selected Then
                        If loop_1 = 0 Then
                            loop_1 = 1
                            xp1 = arc_x
                            yp1 = arc_y
                        End If
                        distance2 = ((xp1 - arc_x) ^ 2 + (yp1 - arc_y) ^ 2) ^ 0.5

                        If distance2 < 3 Then
                        Else
                            aer_all_points.DrawLine(line_pen, xpos2_a, ypos2_a, arc_x, arc_y)
                        End If
                        If distance2 > 5 Then
                            loop_1 = 0
                        End If
                    Else
                        aer_all_points.DrawLine(line_pen, xpos2_a, ypos2_a, arc_x, arc_y)
                    End If
                    ' The current arc point becomes the start of the next chord whether or not a
                    ' chord was drawn.
                    xpos2_a = arc_x
                    ypos2_a = arc_y
                Next

                line_pen.Dispose()
                ' Closing ray from the vertex to the sweep's end on the arc.
                radians = degrees_to_radians(bdirect + Angle)
                arc_x = CInt(center_x + Sin(radians) * txt_heightx)
                arc_y = CInt(center_y - Cos(radians) * txt_heightx)
                If dim_array(i).selected Then
                    line_pen = New Pen(dim_array(i).color)
                    line_pen.DashStyle = DashStyle.Dash
                Else
                    line_pen = New Pen(dim_array(i).color)
                End If
                aer_all_points.DrawLine(line_pen, center_x, center_y, arc_x, arc_y)
                line_pen.Dispose()

                ' Label anchor: the bisector's point on the arc.
                arc_x = CInt(center_x + Sin(text_direction) * txt_heightx)
                arc_y = CInt(center_y - Cos(text_direction) * txt_heightx)

                text_size = aer_all_points.MeasureString(dim_text, dim_array(i).font, layout_size)
                txt_height = CInt(text_size.Height)
                textwidth = CInt(text_size.Width)

                Dim shadow_a As New SolidBrush(dim_array(i).color)
                ' Bisector back in degrees, wrapped once into 0 to 360. Up to 90 the text starts
                ' at the anchor, centred on it vertically; up to 180 its top sits only a quarter
                ' height above the anchor; past 180 it is right-aligned to the anchor so it
                ' extends westward, away from the vertex.
                text_direction = radians_to_degrees(text_direction)
                If text_direction > 360 Then text_direction = text_direction - 360
                If text_direction < 0 Then text_direction = text_direction + 360
                If text_direction >= 0 And text_direction <= 90 Then
                    aer_all_points.DrawString(dim_text, dim_array(i).font, shadow_a, arc_x, arc_y - CInt(txt_height / 2))
                ElseIf text_direction > 90 And text_direction <= 180 Then
                    aer_all_points.DrawString(dim_text, dim_array(i).font, shadow_a, arc_x, arc_y - CInt(txt_height / 4))
                Else
                    aer_all_points.DrawString(dim_text, dim_array(i).font, shadow_a, arc_x - textwidth, arc_y - CInt(txt_height / 4))
                End If
                shadow_a.Dispose()
            ElseIf dim_array(i).type = Dimension.e_dim_type.text_box Then
                ' Text boxes whose rectangle is flagged as overlapping are not drawn, though a
                ' selected one still gets its outline.
                If text_rectangles(i).overlapping Then
                Else
                    ' vertex_0 of the rectangle is the anchor; the text is rotated there by
                    ' text_angle and, with Far line alignment, sits above that corner in the
                    ' rotated frame.
                    Dim text_x As Integer = text_rectangles(i).vertex_0.X
                    Dim text_y As Integer = text_rectangles(i).vertex_0.Y
                    Dim textbrush As New SolidBrush(dim_array(i).color)

                    Using sf As New StringFormat
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Far
                        RotateAt(aer_all_points, text_x, text_y, CSng(dim_array(i).text_angle)) ' <- Rotate AT desired point
                        aer_all_points.DrawString(dim_array(i).text, dim_array(i).font, textbrush, text_x, text_y, sf)
                        aer_all_points.ResetTransform() ' <- Reset the curent Object's tranform to nothing
                    End Using
                    textbrush.Dispose()
                End If

                ' Selected text boxes get a black outline through the four rectangle vertices in
                ' order.
                If dim_array(i).selected = False Then GoTo skip_select_draw
                aer_all_points.DrawLine(Pens.Black, text_rectangles(i).vertex_0.X, text_rectangles(i).vertex_0.Y, text_rectangles(i).vertex_1.X, text_rectangles(i).vertex_1.Y)
                aer_all_points.DrawLine(Pens.Black, text_rectangles(i).vertex_1.X, text_rectangles(i).vertex_1.Y, text_rectangles(i).vertex_2.X, text_rectangles(i).vertex_2.Y)
                aer_all_points.DrawLine(Pens.Black, text_rectangles(i).vertex_2.X, text_rectangles(i).vertex_2.Y, text_rectangles(i).vertex_3.X, text_rectangles(i).vertex_3.Y)
                aer_all_points.DrawLine(Pens.Black, text_rectangles(i).vertex_3.X, text_rectangles(i).vertex_3.Y, text_rectangles(i).vertex_0.X, text_rectangles(i).vertex_0.Y)

skip_select_draw:

            ElseIf dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                ' The N goes at the top right: one text width in from Me.Width minus the border,
                ' one text height below the border. Me.Width includes the window frame, unlike the
                ' ClientSize used for the single-point cross.
                text_size = aer_all_points.MeasureString("N", dim_array(i).font, layout_size)
                txt_height = CInt(text_size.Height)
                textwidth = CInt(text_size.Width)
                Dim xs, y_s As Integer
                Dim arrow_x, arrow_y As Integer
                xs = Me.Width - border
                y_s = border
                arrow_x = xs - textwidth
                arrow_y = y_s + txt_height

                Dim shadow As New SolidBrush(dim_array(i).color)
                aer_all_points.DrawString("N", dim_array(i).font, shadow, arrow_x, arrow_y)
                shadow.Dispose()

                Dim arrow_xpos As Integer
                ' Horizontal centre of the N, used for the shaft.
                arrow_xpos = CInt(arrow_x + textwidth / 2)
                ' The highlight pen is swapped for one in this dimension's colour; the Dispose at
                ' the end releases whichever pen is current.
                pen_point_label.Dispose()
                pen_point_label = New Pen(dim_array(i).color)

                ' The shaft spans one text height down from arrow_y, the top of the N's layout
                ' box.
                aer_all_points.DrawLine(pen_point_label, arrow_xpos, arrow_y, arrow_xpos, arrow_y + txt_height)  'vertrical line
                ' Strokes at 155 and 205 degrees, 25 either side of due south, leave the shaft's
                ' top end.
                draw_line_at_direction(aer_all_points, dim_array(i).color, arrow_xpos, arrow_y, 8, 180 - 25, False)
                draw_line_at_direction(aer_all_points, dim_array(i).color, arrow_xpos, arrow_y, 8, 180 + 25, False)

            End If
        Next


' Reached by falling out of the loop or from the annotation check; releases the shared font, pen
' and brush.
skip_annotation:
        '-----------------------------------------------------------
        '  end of dim annotation
        '-----------------------------------------------------------
        label_font.Dispose()
        pen_point_label.Dispose()
        label_brush.Dispose()
    End Sub

End Class
