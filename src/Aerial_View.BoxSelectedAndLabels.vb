Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D

Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

    'legend vars

#Region " windows code "

    ''' <summary>
    ''' Draws the box view's selection overlay onto g: crosshairs for selected and temporary points,
    ''' an inverse line, a profile inverse polyline, selected lines, direction lines with
    ''' arrowheads, coordinate lines and temporary curves. Every world point goes through one
    ''' transform: screen x = e_0 + aerial_box_sf * (east - box_east_min) and screen y = n_0 +
    ''' aerial_box_sf * (box_north_max - north), so north runs up the screen. It also sets
    ''' aerial_box_sf, n_0 and e_0, which generate_text_rect_box and cal_dimensions_of_box_box read
    ''' later.
    ''' </summary>
    Public Sub render_aer_box_selected_image()
        'this sub draws the borders selection data in the image 
        Dim large_sf As Double
        ' The font, the brush and pn_sel are disposed at the end, and also on the early exit when
        ' selected_points is Nothing, so every path releases them.
        Dim f As New Drawing.Font("Tahoma", 6, FontStyle.Regular)
        Dim i As Integer
        Dim pn As Drawing.Pen
        Dim pn_sel As New Drawing.Pen(job.color.selected)
        Dim text_brush As Drawing.Brush = New SolidBrush(job.color.selected)
        Dim sf_h As Double
        Dim sf_w As Double
        Dim sx As Integer
        Dim sy As Integer


        ' Branches on the highest index of cs_array. At -1 there are no points and nothing is
        ' drawn. At 0 a single point has no extent to scale, so a small crosshair goes at the
        ' centre of the drawing area. Any larger value uses the scaled transform.
        Select Case cs_array.UBound
            Case -1
            Case 0
                ' This is the vertical centre of the area below the toolstrip, plus 10. Example:
                ' client height 400 and toolstrip 25 give CInt(187.5) = 188 (CInt rounds halves to
                ' even), so sy = 198.
                sy = CInt((Me.ClientSize.Height - ToolStrip1.Height) / 2) + 10
                sx = CInt(Me.ClientSize.Width / 2)
                g.DrawLine(pn_sel, sx, sy - 3, sx, sy + 3)
                g.DrawLine(pn_sel, sx - 3, sy, sx + 3, sy)
            Case Else
                ' Each factor fits one extent of the box into the client area less the toolstrip
                ' and a border on both sides. The smaller factor is kept so both extents fit.
                ' Example: height 400, toolstrip 25, border 10 and north range 100 give sf_h = 355
                ' / 100 = 3.55. Width 600 and east range 200 give sf_w = 580 / 200 = 2.9, so
                ' large_sf becomes 2.9.
                sf_h = (ClientSize.Height - ToolStrip1.Height - (2 * border)) / (box_north_max - box_north_min)
                sf_w = (ClientSize.Width - 2 * border) / (box_east_max - box_east_min)
                If sf_h < sf_w Then
                    large_sf = sf_h
                Else
                    large_sf = sf_w
                End If
                ' The scale and origin are stored on the form so later drawing and text-rectangle
                ' code map points the same way. n_0 puts box_north_max just below the toolstrip
                ' and border, and e_0 puts box_east_min at the left border.
                aerial_box_sf = large_sf
                n_0 = border + ToolStrip1.Height
                e_0 = border

                ' selected_points is read by the same index as cs_array, so it must have at least
                ' as many entries as cs_array has points.
                If selected_points Is Nothing Then f.Dispose() : text_brush.Dispose() : pn_sel.Dispose() : Exit Sub

                'selected points
                For i = 0 To cs_array.UBound
                    If selected_points(i) Then
                        sy = CInt(n_0 + (aerial_box_sf * (box_north_max - cs_array(i).north)))
                        sx = CInt(e_0 + (aerial_box_sf * (cs_array(i).east - box_east_min)))
                        g.DrawLine(pn_sel, sx, sy - 4, sx, sy + 4)
                        g.DrawLine(pn_sel, sx - 4, sy, sx + 4, sy)
                        ' A label needs both point_numbers_box_selected and the tb_pointnumbers
                        ' button checked. It is drawn 2 px right of and 5 px above the point. Str
                        ' puts a leading space before non-negative numbers.
                        If point_numbers_box_selected And tb_pointnumbers.Checked Then g.DrawString(Str(cs_array(i).number), f, text_brush, sx + 2, sy - 5)
                    End If
                Next


                'render temp points
                pn_sel.Dispose()
                ' pn_sel is replaced, not shadowed, so the Dispose calls at the end release this
                ' temp-colour pen. The profile inverse polyline below is also drawn with it. The
                ' text brush keeps the selected colour.
                pn_sel = New Drawing.Pen(job.color.temp)
                ' Temporary point labels depend only on point_numbers_box_selected, not on the
                ' tb_pointnumbers button.
                For i = 0 To aerial_temp_array.UBound
                    sy = CInt(n_0 + (aerial_box_sf * (box_north_max - aerial_temp_array(i).north)))
                    sx = CInt(e_0 + (aerial_box_sf * (aerial_temp_array(i).east - box_east_min)))
                    g.DrawLine(pn_sel, sx, sy - 4, sx, sy + 4)
                    g.DrawLine(pn_sel, sx - 4, sy, sx + 4, sy)
                    If point_numbers_box_selected Then g.DrawString(Str(aerial_temp_array(i).number), f, text_brush, sx + 2, sy - 5)
                Next

                Dim sx2, sy2 As Integer
                Dim dx, dy As Double
                Dim k As Double
                Dim yint As Double

                'render inverse line
                If station_valid Then
                    sx = CInt(e_0 + (aerial_box_sf * (cs_array(station_0).east - box_east_min)))
                    sy = CInt((n_0 + (aerial_box_sf * (box_north_max - cs_array(station_0).north))))
                    sx2 = CInt(e_0 + (aerial_box_sf * (cs_array(station_1).east - box_east_min)))
                    sy2 = CInt(n_0 + (aerial_box_sf * (box_north_max - cs_array(station_1).north)))
                    dx = sx - sx2
                    dy = sy - sy2
                    If dx = 0 Then
                        sy = 0
                        sy2 = Me.Height
                    ElseIf dy = 0 Then
                        sx = 0
                        sx2 = Me.Width
                    Else
                        k = dy / dx
                        yint = sy2 - k * sx2
                        sx = 0
                        sy = CInt(yint)
                        sx2 = Me.Width
                        sy2 = CInt(k * sx2 + yint)
                    End If
                    pn = New Drawing.Pen(job.color.temp)
                    g.DrawLine(pn, sx, sy, sx2, sy2)
                    pn.Dispose()
                End If

                'inverse formation line
                If inverse_valid Then
                    ' Only the first entry of profile_boundry_array is used. Its feature and
                    ' boundary select a boundary whose point indexes into cs_array become the
                    ' polyline vertices. The polyline is drawn only for features of type
                    ' profile_inverse, and only with at least two vertices, because DrawLines
                    ' needs two points.
                    If profile_boundry_array.UBound <> -1 Then
                        Dim points(0) As Point
                        Dim point_count As Integer

                        Dim feature_number As Integer = profile_boundry_array(0).feature
                        Dim boundry_number As Integer = profile_boundry_array(0).boundry

                        Select Case feature_array(feature_number).type
                            Case e_feature_type.profile_inverse
                                For i = 0 To feature_array(feature_number)(0)(boundry_number).UBound_points
                                    Dim index As Integer = feature_array(feature_number)(0)(boundry_number)(i).index
                                    sy = CInt(n_0 + (aerial_box_sf * (box_north_max - cs_array(index).north)))
                                    sx = CInt(e_0 + (aerial_box_sf * (cs_array(index).east - box_east_min)))
                                    ' Dim points(0) already gives one element, so the first pass
                                    ' fills index 0. Each later pass grows the array by one and
                                    ' keeps the earlier vertices.
                                    ReDim Preserve points(point_count)
                                    points(point_count).X = sx
                                    points(point_count).Y = sy
                                    point_count += 1
                                Next
                                If point_count > 1 Then g.DrawLines(pn_sel, points)
                        End Select
                    End If

                End If


                'draw lines
                For i = 0 To sel_line_array.UBound
                    ' The line's start_point and end_point are indexes into cs_array, mapped with
                    ' the shared transform.
                    sx = CInt(e_0 + (aerial_box_sf * (cs_array(sel_line_array(i).start_point).east - box_east_min)))
                    sy = CInt(n_0 + (aerial_box_sf * (box_north_max - cs_array(sel_line_array(i).start_point).north)))
                    sx2 = CInt(e_0 + (aerial_box_sf * (cs_array(sel_line_array(i).end_point).east - box_east_min)))
                    sy2 = CInt(n_0 + (aerial_box_sf * (box_north_max - cs_array(sel_line_array(i).end_point).north)))

                    'add arrow outside of screen range
                    If sel_line_array(i).type = line_type.Edge_to_Edge_with_arrow Or sel_line_array(i).type = line_type.P_to_P_with_arrow Then
                        ' The arrow direction is whatever cs_array.inverse reports after pair is
                        ' called with the end point first and then the start point. Two 8 px
                        ' strokes at 25 degrees either side of that direction are drawn from the
                        ' end point. They are computed before the edge-to-edge extension below, so
                        ' they sit at the real end point, not at the window edge.
                        cs_array.inverse.pair(sel_line_array(i).end_point, sel_line_array(i).start_point)
                        Dim arrow_direction As Double = cs_array.inverse.direction
                        draw_line_at_direction(g, sel_line_array(i).color, sx2, sy2, 8, arrow_direction - 25, False)
                        draw_line_at_direction(g, sel_line_array(i).color, sx2, sy2, 8, arrow_direction + 25, False)
                    End If

                    ' Edge-to-edge types are stretched across the window using the same vertical,
                    ' horizontal and slope cases as the inverse line. Other types are drawn only
                    ' between their two points.
                    If sel_line_array(i).type = line_type.Edge_to_Edge Or sel_line_array(i).type = line_type.Edge_to_Edge_with_arrow Then
                        dx = sx - sx2
                        dy = sy - sy2
                        If dx = 0 Then
                            sy = 0
                            sy2 = Me.Height
                        ElseIf dy = 0 Then
                            sx = 0
                            sx2 = Me.Width
                        Else
                            Dim slope As Double
                            slope = dy / dx
                            Dim y_intercept As Double
                            y_intercept = sy2 - slope * sx2
                            sx = 0
                            sy = CInt(y_intercept)
                            sx2 = Me.Width
                            sy2 = CInt(slope * sx2 + y_intercept)
                        End If
                    End If
                    pn = New Drawing.Pen(sel_line_array(i).color)
                    g.DrawLine(pn, sx, sy, sx2, sy2)
                    pn.Dispose()
                Next

                ' Only direction lines whose origion is aerial are drawn, and a zero length skips
                ' the line after its start is mapped. The direction is in degrees clockwise from
                ' north, so the end lies at start + (sin * length * sf, -cos * length * sf).
                ' Example: direction 90, length 10 and sf 2 put the end 20 px to the right at the
                ' same height.
                For i = 0 To sel_line_dir_array.UBound
                    'draw line
                    If sel_line_dir_array(i).origion = line_origion.aerial Then
                        Dim start_x, end_x, start_y, end_y As Integer
                        Dim direction As Double
                        start_x = CInt(e_0 + (aerial_box_sf * (cs_array(sel_line_dir_array(i).start_point).east - box_east_min)))
                        start_y = CInt(n_0 + (aerial_box_sf * (box_north_max - cs_array(sel_line_dir_array(i).start_point).north)))
                        If sel_line_dir_array(i).length = 0 Then Continue For

                        direction = sel_line_dir_array(i).direction * 3.141592653589793 / 180
                        end_x = start_x + CInt(Math.Sin(direction) * aerial_box_sf * sel_line_dir_array(i).length)
                        end_y = start_y - CInt(Math.Cos(direction) * aerial_box_sf * sel_line_dir_array(i).length)
                        pn = New Drawing.Pen(sel_line_dir_array(i).color)
                        g.DrawLine(pn, start_x, start_y, end_x, end_y)
                        pn.Dispose()

                        'draw arrow head
                        direction = sel_line_dir_array(i).direction - 180
                        ' Turning the direction by 180 points the arrowhead back toward the start.
                        ' Its two strokes fan 25 degrees either side of that from the end point.
                        draw_line_at_direction(g, sel_line_dir_array(i).color, end_x, end_y, 8, direction - 25, False)
                        draw_line_at_direction(g, sel_line_dir_array(i).color, end_x, end_y, 8, direction + 25, False)
                    End If
                Next

                For i = 0 To sel_line_from_coordinates.UBound
                    ' X0 and X1 are eastings and Y0 and Y1 are northings here, mapped straight
                    ' through the shared transform with no point lookup.
                    Dim x0 As Integer = CInt(e_0 + (aerial_box_sf * (sel_line_from_coordinates(i).X0 - box_east_min)))
                    Dim x1 As Integer = CInt(e_0 + (aerial_box_sf * (sel_line_from_coordinates(i).X1 - box_east_min)))
                    Dim y0 As Integer = CInt(n_0 + (aerial_box_sf * (box_north_max - sel_line_from_coordinates(i).Y0)))
                    Dim y1 As Integer = CInt(n_0 + (aerial_box_sf * (box_north_max - sel_line_from_coordinates(i).Y1)))
                    pn = New Drawing.Pen(sel_line_from_coordinates(i).color)
                    g.DrawLine(pn, x0, y0, x1, y1)
                    pn.Dispose()
                Next

                'temp curve array
                If temp_curves_array.UBound <> -1 Then
                    ' The centre and the PC give the start azimuth and the radius. The arc is
                    ' traced in 1-degree steps from that azimuth through the curve's degree,
                    ' joining each new screen point to the previous one, starting from the PC.
                    ' Sine feeds east and cosine feeds north, so z is used as an azimuth from
                    ' north. Because the loop variable steps by whole degrees, it stops at the
                    ' last whole degree not past the end. A negative degree makes the loop run
                    ' zero times.
                    For z2 As Integer = 0 To temp_curves_array.UBound
                        Dim center_x2, center_y2 As Double
                        Dim start_x2, start_y2 As Double
                        Dim radius2 As Double
                        Dim start_azimuth2 As Double
                        Dim x2, y2 As Double
                        Dim radians2 As Double
                        Dim z As Double
                        Dim rx_0 As Integer
                        Dim ry_0 As Integer
                        Dim x_1 As Integer
                        Dim y_1 As Integer
                        center_x2 = temp_curves_array(z2).center.east
                        center_y2 = temp_curves_array(z2).center.north
                        start_x2 = temp_curves_array(z2).pc.east
                        start_y2 = temp_curves_array(z2).pc.north
                        start_azimuth2 = angle.xy_xy_to_angle(center_x2, center_y2, start_x2, start_y2)
                        radius2 = Math.Pow((center_x2 - start_x2) ^ 2 + (center_y2 - start_y2) ^ 2, 0.5)
                        rx_0 = CInt(e_0 + (aerial_box_sf * (start_x2 - box_east_min)))
                        ry_0 = CInt(n_0 + (aerial_box_sf * (box_north_max - start_y2)))
                        pn = New Drawing.Pen(temp_curves_array(z2).color)
                        For z = start_azimuth2 To start_azimuth2 + temp_curves_array(z2).degree
                            radians2 = angle.degrees_to_radians(z)
                            x2 = center_x2 + (Math.Sin(radians2) * radius2)
                            y2 = center_y2 + (Math.Cos(radians2) * radius2)
                            x_1 = CInt(e_0 + (aerial_box_sf * (x2 - box_east_min)))
                            y_1 = CInt(n_0 + (aerial_box_sf * (box_north_max - y2)))
                            g.DrawLine(pn, rx_0, ry_0, x_1, y_1)
                            rx_0 = x_1
                            ry_0 = y_1
                        Next
                        pn.Dispose()
                    Next
                End If
        End Select
        ' These releases are for the normal path. Only the selected_points check exits earlier,
        ' and it disposes the same three objects.
        f.Dispose()
        text_brush.Dispose()
        pn_sel.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the transform of gr so that later drawing is rotated by angle degrees about (cx, cy).
    ''' The point is moved to the origin, rotated and moved back. Append makes the three steps apply
    ''' in that order. ResetTransform first discards any transform left from earlier drawing.
    ''' Because screen y grows downward, a positive angle turns clockwise on screen.
    ''' </summary>
    Private Sub RotateAt(ByVal gr As Graphics, ByVal cx As Integer, ByVal cy As Integer, ByVal angle As Single)
        gr.ResetTransform()
        gr.TranslateTransform(0 - cx, 0 - cy, Drawing2D.MatrixOrder.Append)
        gr.RotateTransform(angle, Drawing2D.MatrixOrder.Append)
        gr.TranslateTransform(cx, cy, Drawing2D.MatrixOrder.Append)
    End Sub

    ''' <summary>
    ''' For every aerial text-box dimension, builds the rotated rectangle its text covers in the
    ''' all-points view and then flags overlapping rectangles. It maps points with aerial_all_sf,
    ''' east_min, north_max and the shared n_0 and e_0, so those must already hold the all-view
    ''' values. Text is measured against aer_all_points within a 1000 by 200 layout size.
    ''' </summary>
    Private Sub generate_text_rect_all()
        Dim q As Integer
        Dim string_h As Integer
        Dim string_w As Integer
        Dim sz As New SizeF(1000, 200)


        ' text_rectangles is sized to match dim_array, so index q names the same dimension in both
        ' arrays. Entries for other kinds of dimension are not filled in.
        text_rectangles.UBound = -1
        text_rectangles.UBound = dim_array.UBound

        For q = 0 To dim_array.UBound
            If dim_array(q).form = Dimension.e_dim_form.aerial And dim_array(q).type = Dimension.e_dim_type.text_box Then
                Dim ex, nx As Double
                Dim x2_0, y2_0 As Integer
                ex = dim_array(q).east
                nx = dim_array(q).north

                ' vertex_0, the anchor corner, is the dimension's own point in screen coordinates.
                x2_0 = CInt(e_0 + (aerial_all_sf * (ex - east_min)))
                y2_0 = CInt(n_0 + (aerial_all_sf * (north_max - nx)))


                'set location of overlapping rectangles
                text_rectangles(q).vertex_0.x = x2_0
                text_rectangles(q).vertex_0.y = y2_0

                Dim s_size As SizeF = aer_all_points.MeasureString(dim_array(q).text, dim_array(q).font, sz)
                string_h = CInt(s_size.Height)
                string_w = CInt(s_size.Width)
                text_rectangles(q).height = string_h
                text_rectangles(q).width = string_w

                Dim x_2, y_2 As Integer


                'lower corner
                x_2 = x2_0 + CInt(Math.Sin(dim_array(q).text_angle * 3.141592653589793 / 180) * string_h)
                y_2 = y2_0 - CInt(Math.Cos(dim_array(q).text_angle * 3.141592653589793 / 180) * string_h)

                text_rectangles(q).vertex_1.x = x_2
                text_rectangles(q).vertex_1.y = y_2

                Dim x_3, y_3 As Integer

                x_3 = x2_0 + CInt(Math.Sin((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)
                y_3 = y2_0 - CInt(Math.Cos((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)

                'point xs and ys for overlap rectangle
                text_rectangles(q).vertex_3.x = x_3
                text_rectangles(q).vertex_3.y = y_3

                Dim x_4, y_4 As Integer

                x_4 = x_2 + CInt(Math.Sin((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)
                y_4 = y_2 - CInt(Math.Cos((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)
                text_rectangles(q).vertex_2.x = x_4
                text_rectangles(q).vertex_2.y = y_4

                Dim y_max As Integer

                ' The axis-aligned bounds of the four corners let check_for_rect_overlap_screen
                ' reject far-apart pairs cheaply before any point tests.
                y_max = y2_0
                If y_2 > y_max Then y_max = y_2
                If y_3 > y_max Then y_max = y_3
                If y_4 > y_max Then y_max = y_4
                text_rectangles(q).y_max = y_max

                Dim x_max As Integer

                x_max = x2_0
                If x_2 > x_max Then x_max = x_2
                If x_3 > x_max Then x_max = x_3
                If x_4 > x_max Then x_max = x_4
                text_rectangles(q).x_max = x_max

                Dim y_min As Integer

                y_min = y2_0
                If y_2 < y_min Then y_min = y_2
                If y_3 < y_min Then y_min = y_3
                If y_4 < y_min Then y_min = y_4
                text_rectangles(q).y_min = y_min

                Dim x_min As Integer

                x_min = x2_0
                If x_2 < x_min Then x_min = x_2
                If x_3 < x_min Then x_min = x_3
                If x_4 < x_min Then x_min = x_4
                text_rectangles(q).x_min = x_min
            End If
        Next

        'search for overlaps
        'extends rect until overlap is found or reaches other rect on screen
        For i As Integer = 0 To dim_array.UBound
            ' The overlap pass runs only after every rectangle is built, because each check reads
            ' the other entries. Each text box takes a turn as index, so every pair is tested in
            ' both directions.
            If dim_array(i).type = Dimension.e_dim_type.text_box Then check_for_rect_overlap_screen(i)
        Next
    End Sub

    ''' <summary>
    ''' Works the same way as generate_text_rect_all, but for the box view. It uses aerial_box_sf,
    ''' box_east_min and box_north_max, and measures against aer_box_points. It therefore depends on
    ''' the scale and origin that render_aer_box_selected_image stores.
    ''' </summary>
    Private Sub generate_text_rect_box()
        Dim q As Integer
        Dim string_h As Integer
        Dim string_w As Integer
        Dim sz As New SizeF(1000, 200)


        text_rectangles.UBound = -1
        text_rectangles.UBound = dim_array.UBound

        For q = 0 To dim_array.UBound
            If dim_array(q).form = Dimension.e_dim_form.aerial And dim_array(q).type = Dimension.e_dim_type.text_box Then
                Dim ex, nx As Double
                Dim x2_0, y2_0 As Integer
                ex = dim_array(q).east
                nx = dim_array(q).north

                x2_0 = CInt(e_0 + (aerial_box_sf * (ex - box_east_min)))
                y2_0 = CInt(n_0 + (aerial_box_sf * (box_north_max - nx)))


                'set location of overlapping rectangles
                text_rectangles(q).vertex_0.x = x2_0
                text_rectangles(q).vertex_0.y = y2_0

                Dim s_size As SizeF = aer_box_points.MeasureString(dim_array(q).text, dim_array(q).font, sz)
                string_h = CInt(s_size.Height)
                string_w = CInt(s_size.Width)
                text_rectangles(q).height = string_h
                text_rectangles(q).width = string_w

                Dim x_2, y_2 As Integer


                'lower corner
                x_2 = x2_0 + CInt(Math.Sin(dim_array(q).text_angle * 3.141592653589793 / 180) * string_h)
                y_2 = y2_0 - CInt(Math.Cos(dim_array(q).text_angle * 3.141592653589793 / 180) * string_h)

                text_rectangles(q).vertex_1.x = x_2
                text_rectangles(q).vertex_1.y = y_2

                Dim x_3, y_3 As Integer

                x_3 = x2_0 + CInt(Math.Sin((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)
                y_3 = y2_0 - CInt(Math.Cos((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)

                'point xs and ys for overlap rectangle
                text_rectangles(q).vertex_3.x = x_3
                text_rectangles(q).vertex_3.y = y_3

                Dim x_4, y_4 As Integer

                x_4 = x_2 + CInt(Math.Sin((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)
                y_4 = y_2 - CInt(Math.Cos((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * string_w)
                text_rectangles(q).vertex_2.x = x_4
                text_rectangles(q).vertex_2.y = y_4

                Dim y_max As Integer

                y_max = y2_0
                If y_2 > y_max Then y_max = y_2
                If y_3 > y_max Then y_max = y_3
                If y_4 > y_max Then y_max = y_4
                text_rectangles(q).y_max = y_max

                Dim x_max As Integer

                x_max = x2_0
                If x_2 > x_max Then x_max = x_2
                If x_3 > x_max Then x_max = x_3
                If x_4 > x_max Then x_max = x_4
                text_rectangles(q).x_max = x_max

                Dim y_min As Integer

                y_min = y2_0
                If y_2 < y_min Then y_min = y_2
                If y_3 < y_min Then y_min = y_3
                If y_4 < y_min Then y_min = y_4
                text_rectangles(q).y_min = y_min

                Dim x_min As Integer

                x_min = x2_0
                If x_2 < x_min Then x_min = x_2
                If x_3 < x_min Then x_min = x_3
                If x_4 < x_min Then x_min = x_4
                text_rectangles(q).x_min = x_min
            End If
        Next

        'search for overlaps
        'extends rect until overlap is found or reaches other rect on screen
        For i As Integer = 0 To dim_array.UBound
            If dim_array(i).type = Dimension.e_dim_type.text_box Then check_for_rect_overlap_screen(i)
        Next
    End Sub

    ''' <summary>
    ''' Checks the rectangle at index against each other aerial text box. A pair whose bounds don't
    ''' meet is skipped. Next, each corner of the other rectangle is tested inside this one. If no
    ''' corner is inside, points across the other rectangle are sampled on a 2 px grid. The first
    ''' hit marks both rectangles as overlapping and moves on to the next q. This routine only ever
    ''' sets the flags to True, never clears them.
    ''' </summary>
    Private Sub check_for_rect_overlap_screen(ByVal index As Integer)
        'determins if two text blocks are overlapping on the image file.
        'the first loop determins if two text rectangles vertexes are inside one another.  if this is not true, a line perpendicular to the text block is followed looking for intersecting.
        Dim q As Integer
        Dim r As Integer


        'bounding rect check

        For q = 0 To dim_array.UBound
            If q <> index Then
                If dim_array(q).form = Dimension.e_dim_form.aerial And dim_array(q).type = Dimension.e_dim_type.text_box Then

                    'y max min check
                    If text_rectangles(q).y_min > text_rectangles(index).y_max Or text_rectangles(q).y_max < text_rectangles(index).y_min Then
                        GoTo jump_out
                    End If

                    'x max min check
                    If text_rectangles(q).x_min > text_rectangles(index).x_max Or text_rectangles(q).x_max < text_rectangles(index).x_min Then
                        GoTo jump_out
                    End If

                    'find overlap
                    'top left vertex
                    If test_point_in_rect(index, text_rectangles(q).vertex_0.x, text_rectangles(q).vertex_0.y) = True Then
                        text_rectangles(index).overlapping = True
                        text_rectangles(q).overlapping = True
                        GoTo jump_out
                    End If
                    'bottom left vertex
                    If test_point_in_rect(index, text_rectangles(q).vertex_1.x, text_rectangles(q).vertex_1.y) = True Then
                        text_rectangles(index).overlapping = True
                        text_rectangles(q).overlapping = True
                        GoTo jump_out
                    End If
                    'bottom right vertex
                    If test_point_in_rect(index, text_rectangles(q).vertex_2.x, text_rectangles(q).vertex_2.y) = True Then
                        text_rectangles(index).overlapping = True
                        text_rectangles(q).overlapping = True
                        GoTo jump_out
                    End If
                    'top right vertex
                    If test_point_in_rect(index, text_rectangles(q).vertex_3.x, text_rectangles(q).vertex_3.y) = True Then
                        text_rectangles(index).overlapping = True
                        text_rectangles(q).overlapping = True
                        GoTo jump_out
                    End If


                    'above if statement catches any rect that overlap checked rect.  if none return, then test for text blocks on screen
                    Dim start_x As Integer
                    Dim start_y As Integer
                    Dim step_x As Integer
                    Dim step_y As Integer
                    Dim test_x As Integer
                    Dim test_y As Integer
                    start_x = text_rectangles(q).vertex_0.x
                    start_y = text_rectangles(q).vertex_0.y
                    ' p walks from vertex_0 along the width direction and r along the height
                    ' direction, each from 0 to the full size inclusive in steps of 2. Example:
                    ' width 40 and height 12 give 21 values of p and 7 of r, so up to 147 tests.
                    For p As Integer = 0 To text_rectangles(q).width Step 2
                        step_x = start_x + CInt(Math.Sin((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * p)
                        step_y = start_y - CInt(Math.Cos((dim_array(q).text_angle + 90) * 3.141592653589793 / 180) * p)
                        For r = 0 To text_rectangles(q).height Step 2
                            test_x = step_x + CInt(Math.Sin(dim_array(q).text_angle * 3.141592653589793 / 180) * r)
                            test_y = step_y - CInt(Math.Cos(dim_array(q).text_angle * 3.141592653589793 / 180) * r)
                            If test_point_in_rect(index, test_x, test_y) = True Then
                                text_rectangles(index).overlapping = True
                                text_rectangles(q).overlapping = True
                                GoTo jump_out
                            End If
                        Next r
                    Next p
                End If
            End If
jump_out:
        Next q
    End Sub

    ''' <summary>
    ''' Each of a, b, c and d is the 2D cross product of one edge (0→1, 1→2, 2→3, 3→0) with the
    ''' vector from that edge's start to the test point, expanded as (Qx-Px)(Ty-Py) -
    ''' (Qy-Py)(Tx-Px). The point counts as inside only when it is strictly on the positive side of
    ''' all four edges, so points on an edge return False. Example: for the rectangle (100,100),
    ''' (100,88), (140,88), (140,100) and the point (120,94), all four values are 240.
    ''' </summary>
    Public Function test_point_in_rect(ByVal index As Integer, ByVal test_x As Integer, ByVal test_y As Integer) As Boolean
        'check_for_overlap is passed the line number, another text block is checked to see if any points within this block lies inside the rect of the line in question.

        test_point_in_rect = False
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double

        a = text_rectangles(index).vertex_1.x * test_y - text_rectangles(index).vertex_1.y * test_x - text_rectangles(index).vertex_0.x * test_y + text_rectangles(index).vertex_0.y * test_x + text_rectangles(index).vertex_0.x * text_rectangles(index).vertex_1.y - text_rectangles(index).vertex_0.y * text_rectangles(index).vertex_1.x
        b = text_rectangles(index).vertex_2.x * test_y - text_rectangles(index).vertex_2.y * test_x - text_rectangles(index).vertex_1.x * test_y + text_rectangles(index).vertex_1.y * test_x + text_rectangles(index).vertex_1.x * text_rectangles(index).vertex_2.y - text_rectangles(index).vertex_1.y * text_rectangles(index).vertex_2.x
        c = text_rectangles(index).vertex_3.x * test_y - text_rectangles(index).vertex_3.y * test_x - text_rectangles(index).vertex_2.x * test_y + text_rectangles(index).vertex_2.y * test_x + text_rectangles(index).vertex_2.x * text_rectangles(index).vertex_3.y - text_rectangles(index).vertex_2.y * text_rectangles(index).vertex_3.x
        d = text_rectangles(index).vertex_0.x * test_y - text_rectangles(index).vertex_0.y * test_x - text_rectangles(index).vertex_3.x * test_y + text_rectangles(index).vertex_3.y * test_x + text_rectangles(index).vertex_3.x * text_rectangles(index).vertex_0.y - text_rectangles(index).vertex_3.y * text_rectangles(index).vertex_0.x

        If a > 0 And b > 0 And c > 0 And d > 0 Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds terrain_points with one flag per cs_array point, all True at first, and leaves it
    ''' that way when selected_terrains is Nothing. Points of selected terrains are then cleared,
    ''' and points of unselected terrains are set True again. Because the second pass runs last, a
    ''' point shared by a selected and an unselected terrain ends up True. Only points belonging
    ''' solely to selected terrains end up False. terrain_array entries hold cs_array indexes, and
    ''' selected_terrains is read by the same index as terrain_array.
    ''' </summary>
    Public Sub calc_terrain_array()
        Dim i As Integer
        Dim z As Integer
        Dim q As Integer

        ReDim terrain_points(cs_array.UBound)

        For i = 0 To cs_array.UBound
            terrain_points(i) = True
        Next


        If selected_terrains Is Nothing Then Exit Sub

        For i = 0 To selected_terrains.Length - 1
            If selected_terrains(i) Then
                For z = 0 To terrain_array(i).UBound_points
                    terrain_points(terrain_array(i)(z)) = False
                Next
            End If
        Next

        For i = 0 To selected_terrains.Length - 1
            If selected_terrains(i) = False Then
                For q = 0 To terrain_array(i).UBound_points
                    terrain_points(terrain_array(i)(q)) = True
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws a segment length pixels long from (x_0, y_0) at angle degrees clockwise from screen
    ''' up: sine moves x right, and cosine is subtracted from y because screen y grows downward.
    ''' Example: angle 0 with length 8 ends 8 px straight up, and angle 90 ends 8 px to the right.
    ''' When selected is True the stroke is dashed. A pen is made and disposed on every call.
    ''' </summary>
    Private Sub draw_line_at_direction(ByVal g As Graphics, ByVal point_color As System.Drawing.Color, ByVal x_0 As Integer, ByVal y_0 As Integer, ByVal length As Integer, ByVal angle As Double, ByVal selected As Boolean)
        Dim pn_d As New Drawing.Pen(point_color, 1)
        Dim x_1 As Integer
        Dim y_1 As Integer

        If selected Then pn_d.DashStyle = Drawing2D.DashStyle.Dash
        angle = angle * 3.141592653589793 / 180
        x_1 = x_0 + CInt(Math.Round(Math.Sin(angle) * length))
        y_1 = y_0 - CInt(Math.Round(Math.Cos(angle) * length))
        g.DrawLine(pn_d, x_0, y_0, x_1, y_1)
        pn_d.Dispose()
    End Sub

#End Region

#Region " aerial all changed/ cal_dimensions "
    ''' <summary>
    ''' The Static h and w keep the last outer size seen by this method between calls. It returns
    ''' True and records the new size whenever Me.Height or Me.Width differs, including the first
    ''' call unless the form is 0 by 0. aerial_box_changed keeps its own separate pair, so each view
    ''' notices a resize on its own.
    ''' </summary>
    Public Function aerial_all_changed() As Boolean
        Static h As Integer
        Static w As Integer

        If Me.Height = h And Me.Width = w Then
            Return False
        Else
            h = Me.Height
            w = Me.Width
            Return True
        End If
    End Function


    Public Function aerial_box_changed() As Boolean
        Static h As Integer
        Static w As Integer

        If Me.Height = h And Me.Width = w Then
            Return False
        Else
            h = Me.Height
            w = Me.Width
            Return True
        End If
    End Function

    ''' <summary>
    ''' Converts the drawable area back to world units by dividing by the scale. The zero check
    ''' skips this before a scale has been set. Example: client width 600, border 10 and sf 2.9 give
    ''' 580 / 2.9 = 200. A height of 400 with a 25 px toolstrip gives 355 / 2.9 ≈ 122. With Str's
    ''' leading spaces the result is " 200  X  122".
    ''' </summary>
    Public Sub cal_dimensions_of_box_all()
        Dim width_temp As Integer
        Dim height_temp As Integer
        If aerial_all_sf = 0 Then Exit Sub
        width_temp = CInt((ClientSize.Width - (2 * border)) / aerial_all_sf)
        height_temp = CInt((ClientSize.Height - ToolStrip1.Height - (2 * border)) / aerial_all_sf)
        dimensions_of_box_all = Str(width_temp) + "  X " + Str(height_temp)
    End Sub

    ''' <summary>
    ''' Same calculation as cal_dimensions_of_box_all, but using the box view's scale, with its
    ''' result in dimensions_of_box_box.
    ''' </summary>
    Public Sub cal_dimensions_of_box_box()
        Dim width_temp As Integer
        Dim height_temp As Integer
        If aerial_box_sf = 0 Then Exit Sub
        width_temp = CInt((ClientSize.Width - (2 * border)) / aerial_box_sf)
        height_temp = CInt((ClientSize.Height - ToolStrip1.Height - (2 * border)) / aerial_box_sf)
        dimensions_of_box_box = Str(width_temp) + "  X " + Str(height_temp)
    End Sub
#End Region

#Region " toolstrip buttons "
    ''' <summary>
    ''' loading is held True while Checked values are set in code, so the click handlers ignore
    ''' those changes. With no box, the box button is disabled and the all-points view is forced
    ''' whatever view is passed. With a box, the requested view is applied. In both cases the
    ''' point-number buttons are restored from that view's own flags. For any other current_points
    ''' value, only loading is toggled.
    ''' </summary>
    Public Sub set_view(ByVal view As e_view)
        loading = True
        Select Case current_points
            Case e_points.no_box
                tb_Box.Enabled = False
                tb_All.Checked = True
                tb_Box.Checked = False
                tb_All_Points.Checked = point_numbers_all
                tb_Selected_Points.Checked = point_numbers_all_selected
                current_view = e_view.all_points
            Case e_points.box
                tb_Box.Enabled = True
                Select Case view
                    Case e_view.all_points
                        tb_All.Checked = True
                        tb_Box.Checked = False
                        current_view = e_view.all_points
                        tb_All_Points.Checked = point_numbers_all
                        tb_Selected_Points.Checked = point_numbers_all_selected
                    Case e_view.box_points
                        tb_All.Checked = False
                        tb_Box.Checked = True
                        current_view = e_view.box_points
                        tb_All_Points.Checked = point_numbers_box
                        tb_Selected_Points.Checked = point_numbers_box_selected
                End Select
        End Select
        loading = False
    End Sub

    ''' <summary>
    ''' The click is ignored while loading, when the all view is already checked, or when no box
    ''' exists. Otherwise the all-points view is redrawn.
    ''' </summary>
    Private Sub tb_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_All.Click
        If loading Then Exit Sub
        If tb_All.Checked Then Exit Sub
        If tb_Box.Enabled = False Then Exit Sub
        draw_all_points()
    End Sub

    ''' <summary>
    ''' The click is ignored while loading or when the box view is already checked.
    ''' </summary>
    Private Sub tb_Box_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_Box.Click
        If loading Then Exit Sub
        If tb_Box.Checked Then Exit Sub
        draw_box_points()
    End Sub

    Private Sub tb_annotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_annotate.Click
        If loading Then Exit Sub
        ' The button state is flipped here in code. legend_changed is True only for the length of
        ' the update_points call, so only that redraw sees the legend as changed.
        tb_annotate.Checked = Not tb_annotate.Checked
        legend_changed = True
        update_points()
        legend_changed = False
    End Sub

    Private Sub tb_pointnumbers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_pointnumbers.Click
        If loading Then Exit Sub
        ' Each point-number button flips its own state and then leaves syncing to
        ' reconcile_pointnumbers.
        tb_pointnumbers.Checked = Not tb_pointnumbers.Checked
        reconcile_pointnumbers()
    End Sub

    Private Sub tb_All_Points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_All_Points.Click
        If loading Then Exit Sub
        tb_All_Points.Checked = Not tb_All_Points.Checked
        reconcile_pointnumbers()
    End Sub

    Private Sub tb_Selected_Points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_Selected_Points.Click
        If loading Then Exit Sub
        tb_Selected_Points.Checked = Not tb_Selected_Points.Checked
        reconcile_pointnumbers()
    End Sub
#End Region

End Class
