Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

    Enum e_points
        no_points
        no_box
        box
    End Enum

    ''' <summary>
    ''' Draws from (x_0, y_0) at angle degrees clockwise from north, which is up on the page. length
    ''' is in hundredths of an inch at p's DPI, so length 50 at 600 DPI gives 300 device units. A
    ''' selected line is drawn dashed.
    ''' </summary>
    Private Sub print_line_at_direction(ByVal g As Graphics, ByVal point_color As Color, ByVal x_0 As Integer, ByVal y_0 As Integer, ByVal length As Integer, ByVal angle As Double, ByVal selected As Boolean)
        Dim x_1, y_1 As Integer
        Dim a_pen As New Pen(point_color, p.DpiX / job.pen_width)
        If selected Then
            a_pen.DashStyle = Drawing2D.DashStyle.Dash
        End If
        angle = angle * Math.PI / 180
        ' Sine gives the east step and cosine is subtracted for the north step because device y
        ' grows downward. So 0 points up and 90 points right.
        x_1 = x_0 + CInt(Math.Round(Math.Sin(angle) * (length * p.DpiX / 100))) '1 inch at scale 100
        y_1 = y_0 - CInt(Math.Round(Math.Cos(angle) * (length * p.DpiX / 100)))
        g.DrawLine(a_pen, x_0, y_0, x_1, y_1)
        a_pen.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the turned outline of every aerial text box, placed against the full extent
    ''' (east_min, north_max), then flags the ones that overlap.
    ''' </summary>
    Private Sub generate_print_rect_all()
        'make a rectangle for every dimension. overlap is tested for all
        Dim text_size As SizeF
        Dim unlimited_size As New SizeF(10000, 2000)

        Dim text_width, text_height As Integer
        Dim delta_x, delta_y As Integer
        Dim c As Integer

        ' Sized to dim_array so the indices line up. Only aerial text boxes are filled in here.
        print_rectangles.UBound = -1
        print_rectangles.UBound = dim_array.UBound
        Dim x_1 As Double
        Dim y_1 As Double

        For c = 0 To dim_array.UBound
            If dim_array(c).form = Dimension.e_dim_form.aerial And dim_array(c).type = Dimension.e_dim_type.text_box Then
                x_1 = dim_array(c).east
                y_1 = dim_array(c).north
                ' The Double result goes into an Integer, so the position is rounded to a whole
                ' device unit.
                delta_x = x_0 + p_sf * (x_1 - east_min)
                delta_y = y_0 + p_sf * (north_max - y_1)
                print_rectangles(c).vertex_0.x = delta_x
                print_rectangles(c).vertex_0.y = delta_y

                ' The 10000 x 2000 layout size keeps normal labels on one line. Measuring on p
                ' keeps the sizes in the same units as the position.
                text_size = p.MeasureString(dim_array(c).text, dim_array(c).font, unlimited_size)
                text_height = CInt(text_size.Height)
                text_width = CInt(text_size.Width)
                print_rectangles(c).height = text_height
                print_rectangles(c).width = text_width
                Dim x_2, y_2 As Integer
                Dim x_4, y_4 As Integer
                Dim x_3, y_3 As Integer

                ' Corner layout: vertex_0 is the anchor. vertex_1 is text_height along text_angle,
                ' straight up at angle 0. vertex_3 is text_width along text_angle + 90, to the
                ' right at angle 0. vertex_2 is vertex_1 plus the width. test_point_in_printrect
                ' relies on this 0-1-2-3 order round the edge.
                x_2 = delta_x + CInt(Math.Sin(CDbl(dim_array(c).text_angle * Math.PI / 180)) * text_height)
                y_2 = delta_y - CInt(Math.Cos(CDbl(dim_array(c).text_angle * Math.PI / 180)) * text_height)
                print_rectangles(c).vertex_1.x = x_2
                print_rectangles(c).vertex_1.y = y_2

                x_4 = delta_x + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * (text_width))
                y_4 = delta_y - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * (text_width))
                print_rectangles(c).vertex_3.x = x_4
                print_rectangles(c).vertex_3.y = y_4

                x_3 = x_2 + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                y_3 = y_2 - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                print_rectangles(c).vertex_2.x = x_3
                print_rectangles(c).vertex_2.y = y_3
                '1. set y max
                Dim y_max As Integer = delta_y
                If y_2 > y_max Then y_max = y_2
                If y_4 > y_max Then y_max = y_4
                If y_3 > y_max Then y_max = y_3
                print_rectangles(c).y_max = y_max
                '2 set x max
                Dim x_max As Integer = delta_x
                If x_2 > x_max Then x_max = x_2
                If x_4 > x_max Then x_max = x_4
                If x_3 > x_max Then x_max = x_3
                print_rectangles(c).x_max = x_max
                '3 set y_min
                Dim y_min As Integer = delta_y
                If y_2 < y_min Then y_min = y_2
                If y_4 < y_min Then y_min = y_4
                If y_3 < y_min Then y_min = y_3
                print_rectangles(c).y_min = y_min

                '4 set x_min
                Dim x_min As Integer = delta_x
                If x_2 < x_min Then x_min = x_2
                If x_4 < x_min Then x_min = x_4
                If x_3 < x_min Then x_min = x_3
                print_rectangles(c).x_min = x_min
            End If

        Next
        ' This runs only after every rectangle is built, since each check reads the other boxes.
        ' Each pair is checked from both sides, because one check only looks for the other box's
        ' points inside rectangle index.
        For c = 0 To dim_array.UBound
            If dim_array(c).type = Dimension.e_dim_type.text_box Then check_for_rect_overlap_printer(c)
        Next
    End Sub

    ''' <summary>
    ''' Same as generate_print_rect_all, except that positions are taken against box_east_min and
    ''' box_north_max instead of the full extent.
    ''' </summary>
    Private Sub generate_print_rect_box()
        'make a rectangle for every dimension.
        'all_points or box text points
        Dim text_size As SizeF
        Dim unlimited_size As New SizeF(10000, 2000)
        Dim text_width, text_height As Integer
        Dim delta_x, delta_y As Integer
        Dim c As Integer

        print_rectangles.UBound = -1
        print_rectangles.UBound = dim_array.UBound
        Dim x_1 As Double
        Dim y_1 As Double

        For c = 0 To dim_array.UBound
            If dim_array(c).form = Dimension.e_dim_form.aerial And dim_array(c).type = Dimension.e_dim_type.text_box Then
                x_1 = dim_array(c).east
                y_1 = dim_array(c).north
                delta_x = x_0 + p_sf * (x_1 - box_east_min)
                delta_y = y_0 + p_sf * (box_north_max - y_1)
                print_rectangles(c).vertex_0.x = delta_x
                print_rectangles(c).vertex_0.y = delta_y

                text_size = p.MeasureString(dim_array(c).text, dim_array(c).font, unlimited_size)
                text_height = CInt(text_size.Height)
                text_width = CInt(text_size.Width)
                print_rectangles(c).height = text_height
                print_rectangles(c).width = text_width
                Dim x_2, y_2 As Integer
                Dim x_4, y_4 As Integer
                Dim x_3, y_3 As Integer

                x_2 = delta_x + CInt(Math.Sin(CDbl(dim_array(c).text_angle * Math.PI / 180)) * text_height)
                y_2 = delta_y - CInt(Math.Cos(CDbl(dim_array(c).text_angle * Math.PI / 180)) * text_height)
                print_rectangles(c).vertex_1.x = x_2
                print_rectangles(c).vertex_1.y = y_2

                x_4 = delta_x + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * (text_width))
                y_4 = delta_y - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * (text_width))
                print_rectangles(c).vertex_3.x = x_4
                print_rectangles(c).vertex_3.y = y_4

                x_3 = x_2 + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                y_3 = y_2 - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                print_rectangles(c).vertex_2.x = x_3
                print_rectangles(c).vertex_2.y = y_3
                '1. set y max
                Dim y_max As Integer = delta_y
                If y_2 > y_max Then y_max = y_2
                If y_4 > y_max Then y_max = y_4
                If y_3 > y_max Then y_max = y_3
                print_rectangles(c).y_max = y_max
                '2 set x max
                Dim x_max As Integer = delta_x
                If x_2 > x_max Then x_max = x_2
                If x_4 > x_max Then x_max = x_4
                If x_3 > x_max Then x_max = x_3
                print_rectangles(c).x_max = x_max
                '3 set y_min
                Dim y_min As Integer = delta_y
                If y_2 < y_min Then y_min = y_2
                If y_4 < y_min Then y_min = y_4
                If y_3 < y_min Then y_min = y_3
                print_rectangles(c).y_min = y_min

                '4 set x_min
                Dim x_min As Integer = delta_x
                If x_2 < x_min Then x_min = x_2
                If x_4 < x_min Then x_min = x_4
                If x_3 < x_min Then x_min = x_3
                print_rectangles(c).x_min = x_min
            End If

        Next
        For c = 0 To dim_array.UBound
            If dim_array(c).type = Dimension.e_dim_type.text_box Then check_for_rect_overlap_printer(c)
        Next
    End Sub
    ''' <summary>
    ''' Sets overlapping on both index and c when any corner of c, or any sampled point of c, lies
    ''' inside rectangle index. Only aerial text boxes are compared with index. Flags are only ever
    ''' set here, never cleared.
    ''' </summary>
    Private Sub check_for_rect_overlap_printer(ByVal index As Integer)
        Dim c As Integer
        Dim b As Integer
        Dim test_x, test_y As Integer
        Dim test_x_left, test_y_top As Integer
        Dim test_y_step As Integer
        Dim left_x, left_y As Integer
        For c = 0 To dim_array.UBound
            If c <> index Then
                If dim_array(c).form = Dimension.e_dim_form.aerial And dim_array(c).type = Dimension.e_dim_type.text_box Then
                    ' Bounding boxes that do not even touch cannot overlap, so the exact tests are
                    ' skipped. Boxes that only touch go on to the exact tests.
                    If print_rectangles(c).y_min > print_rectangles(index).y_max Or _
                            print_rectangles(c).y_max < print_rectangles(index).y_min Then GoTo next_rect
                    If print_rectangles(c).x_min > print_rectangles(index).x_max Or _
                            print_rectangles(c).x_max < print_rectangles(index).x_min Then GoTo next_rect
                    If Me.test_point_in_printrect(index, print_rectangles(c).vertex_0.x, print_rectangles(c).vertex_0.y) Then
                        print_rectangles(index).overlapping = True
                        print_rectangles(c).overlapping = True
                    ElseIf Me.test_point_in_printrect(index, print_rectangles(c).vertex_1.x, print_rectangles(c).vertex_1.y) Then
                        print_rectangles(index).overlapping = True
                        print_rectangles(c).overlapping = True
                    ElseIf Me.test_point_in_printrect(index, print_rectangles(c).vertex_2.x, print_rectangles(c).vertex_2.y) Then
                        print_rectangles(index).overlapping = True
                        print_rectangles(c).overlapping = True
                    ElseIf Me.test_point_in_printrect(index, print_rectangles(c).vertex_3.x, print_rectangles(c).vertex_3.y) Then
                        print_rectangles(index).overlapping = True
                        print_rectangles(c).overlapping = True
                    Else
                        ' No corner of c lies inside index, yet the boxes can still cross. So c is
                        ' sampled on a grid: every 2 units along its width and every 5 along its
                        ' height, turned by text_angle like the corners.
                        left_x = print_rectangles(c).vertex_0.x
                        left_y = print_rectangles(c).vertex_0.y
                        For b = 0 To print_rectangles(c).width Step 2
                            test_x_left = left_x + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * b)
                            test_y_top = left_y - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * b)
                            For test_y_step = 0 To print_rectangles(c).height Step 5
                                test_x = test_x_left + CInt(Math.Sin(CDbl(dim_array(c).text_angle * Math.PI / 180)) * test_y_step)
                                test_y = test_y_top - CInt(Math.Cos(CDbl(dim_array(c).text_angle * Math.PI / 180)) * test_y_step)
                                If Me.test_point_in_printrect(index, test_x, test_y) Then
                                    print_rectangles(index).overlapping = True
                                    print_rectangles(c).overlapping = True
                                    ' One hit is enough for this pair.
                                    GoTo next_rect
                                End If

                            Next
                        Next
                    End If
                End If
            End If
next_rect:

        Next
    End Sub
    ''' <summary>
    ''' True when (test_x, test_y) lies strictly inside rectangle index. Each test_k is the cross
    ''' product of the edge from vertex_k to the next vertex with the vector from vertex_k to the
    ''' point. All four positive means the point is on the inner side of every edge, given the
    ''' corner order set when the rectangle was built. A point on an edge gives 0 and counts as
    ''' outside, and a box of zero width or height has no inside. Example at angle 0, with vertex_0
    ''' (0,0) and vertex_1 (0,-10): the point (10,-5) gives test_1 = 100.
    ''' </summary>
    Public Function test_point_in_printrect(ByVal index As Integer, ByVal test_x As Integer, ByVal test_y As Integer) As Boolean
        Dim test_1 As Double
        Dim test_2 As Double
        Dim test_3 As Double
        Dim test_4 As Double
        test_1 = print_rectangles(index).vertex_1.x * test_y - print_rectangles(index).vertex_1.y * test_x - _
print_rectangles(index).vertex_0.x * test_y + print_rectangles(index).vertex_0.y * test_x + _
print_rectangles(index).vertex_0.x * print_rectangles(index).vertex_1.y - _
print_rectangles(index).vertex_0.y * print_rectangles(index).vertex_1.x

        test_2 = print_rectangles(index).vertex_2.x * test_y - print_rectangles(index).vertex_2.y * test_x - _
print_rectangles(index).vertex_1.x * test_y + print_rectangles(index).vertex_1.y * test_x + _
print_rectangles(index).vertex_1.x * print_rectangles(index).vertex_2.y - _
print_rectangles(index).vertex_1.y * print_rectangles(index).vertex_2.x

        test_3 = print_rectangles(index).vertex_3.x * test_y - print_rectangles(index).vertex_3.y * test_x - _
print_rectangles(index).vertex_2.x * test_y + print_rectangles(index).vertex_2.y * test_x + _
print_rectangles(index).vertex_2.x * print_rectangles(index).vertex_3.y - _
print_rectangles(index).vertex_2.y * print_rectangles(index).vertex_3.x

        test_4 = print_rectangles(index).vertex_0.x * test_y - print_rectangles(index).vertex_0.y * test_x - _
print_rectangles(index).vertex_3.x * test_y + print_rectangles(index).vertex_3.y * test_x + _
print_rectangles(index).vertex_3.x * print_rectangles(index).vertex_0.y - _
print_rectangles(index).vertex_3.y * print_rectangles(index).vertex_0.x


        If test_1 > 0.0# And test_2 > 0.0# And test_3 > 0.0# And test_4 > 0.0# Then
            test_point_in_printrect = True
        Else
            test_point_in_printrect = False
        End If

    End Function
    ''' <summary>
    ''' Finds the device area that all visible aerial dimensions need. It starts from the view
    ''' itself (0..x_max, 0..y_max). It widens that with both ends of each offset dimension line and
    ''' all four corners of each text box, then turns the result into ground ranges.
    ''' </summary>
    Private Sub generate_print_ranges()
        ' These locals hide the x_0 and y_0 fields, so the field origin is read as Me.x_0 and
        ' Me.y_0.
        Dim x_0, y_0 As Integer
        Dim x_1, y_1 As Integer
        Dim x_2, y_2 As Integer
        Dim text_width, text_height As Integer
        Dim delta_x, delta_y As Integer
        Dim c As Integer
        Dim x_min, x_max As Integer
        Dim y_min, y_max As Integer
        x_min = 0
        x_max = Me.x_max
        y_min = 0
        y_max = Me.y_max
        Dim test_point As System.Drawing.SizeF
        test_point = New SizeF(10000, 2000)
        Dim text_size As SizeF
        Dim inverse_direction, angle As Double
        Dim projection As Integer
        Dim p_x_1, p_y_1, p_x_2, p_y_2 As Double
        For c = 0 To dim_array.UBound
            If dim_array(c).form = Dimension.e_dim_form.aerial And dim_array(c).visible Then
                If dim_array(c).type = Dimension.e_dim_type.line Or dim_array(c).type = Dimension.e_dim_type.line_direction Then
                    ' A line dimension without both points cannot be placed and is left out of the
                    ' extent.
                    If dim_array(c).point_1 = -1 Or dim_array(c).point_2 = -1 Then GoTo cannot_do_this
                    p_x_1 = cs_array(dim_array(c).point_1).east
                    p_y_1 = cs_array(dim_array(c).point_1).north
                    x_0 = Me.x_0 + p_sf * (p_x_1 - east_min)
                    y_0 = Me.y_0 + p_sf * (north_max - p_y_1)

                    p_x_2 = cs_array(dim_array(c).point_2).east
                    p_y_2 = cs_array(dim_array(c).point_2).north
                    delta_x = Me.x_0 + p_sf * (p_x_2 - east_min)
                    delta_y = Me.y_0 + p_sf * (north_max - p_y_2)

                    cs_array.inverse.pair(dim_array(c).point_1, dim_array(c).point_2)
                    inverse_direction = cs_array.inverse.direction

                    ' A direction just under 360, such as 359.9999995, is read as 0.
                    If inverse_direction > 359.999999 And inverse_direction < 360 Then inverse_direction = 0
                    ' With no length or no offset there is no offset line, so the extent is not
                    ' widened.
                    If cs_array.inverse.h_dist = 0 Or dim_array(c).offset = 0 Then
                        x_1 = x_0
                        y_1 = y_0
                    Else
                        ' A right offset turns clockwise from the line direction and a left offset
                        ' turns anticlockwise.
                        If dim_array(c).offset_dir = Dimension.e_dim_offset_dir.right Then
                            angle = inverse_direction + 90
                        Else
                            angle = inverse_direction - 90
                        End If
                        angle = angle * Math.PI / 180
                        ' offset counts in 4/100 inch, so offset 25 is one inch, which is 600
                        ' device units at 600 DPI. The Integer store rounds it.
                        projection = dim_array(c).offset * (4 * p.DpiX / 100)

                        x_1 = x_0 + CInt(Math.Sin(angle) * projection)
                        y_1 = y_0 - CInt(Math.Cos(angle) * projection)
                        If x_1 < x_min Then x_min = x_1
                        If x_1 > x_max Then x_max = x_1
                        If y_1 < y_min Then y_min = y_1
                        If y_1 > y_max Then y_max = y_1

                        x_2 = delta_x + CInt(Math.Sin(angle) * projection)
                        y_2 = delta_y - CInt(Math.Cos(angle) * projection)
                        If x_2 < x_min Then x_min = x_2
                        If x_2 > x_max Then x_max = x_2
                        If y_2 < y_min Then y_min = y_2
                        If y_2 > y_max Then y_max = y_2
                    End If
                ElseIf dim_array(c).type = Dimension.e_dim_type.text_box Then
                    Dim text_east As Double
                    Dim text_north As Double
                    text_east = dim_array(c).east
                    text_north = dim_array(c).north
                    delta_x = Me.x_0 + p_sf * (text_east - east_min)
                    delta_y = Me.y_0 + p_sf * (north_max - text_north)
                    If delta_x < x_min Then x_min = delta_x
                    If delta_x > x_max Then x_max = delta_x
                    If delta_y < y_min Then y_min = delta_y
                    If delta_y > y_max Then y_max = delta_y
                    text_size = p.MeasureString(dim_array(c).text, dim_array(c).font, test_point)
                    text_height = CInt(text_size.Height)
                    text_width = CInt(text_size.Width)
                    x_2 = delta_x + CInt(Math.Sin(CDbl(dim_array(c).text_angle * Math.PI / 180)) * text_height)
                    y_2 = delta_y - CInt(Math.Cos(CDbl(dim_array(c).text_angle * Math.PI / 180)) * text_height)
                    If x_2 < x_min Then x_min = x_2
                    If x_2 > x_max Then x_max = x_2
                    If y_2 < y_min Then y_min = y_2
                    If y_2 > y_max Then y_max = y_2
                    Dim x_3 As Integer
                    Dim y_3 As Integer
                    ' Same corners as in generate_print_rect_all, except that here x_3 is the
                    ' width corner and x_4 is the far corner.
                    x_3 = delta_x + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                    y_3 = delta_y - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                    If x_3 < x_min Then x_min = x_3
                    If x_3 > x_max Then x_max = x_3
                    If y_3 < y_min Then y_min = y_3
                    If y_3 > y_max Then y_max = y_3
                    Dim x_4 As Integer
                    Dim y_4 As Integer
                    x_4 = x_2 + CInt(Math.Sin(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                    y_4 = y_2 - CInt(Math.Cos(CDbl(((dim_array(c).text_angle + 90) * Math.PI) / 180)) * text_width)
                    If x_4 < x_min Then x_min = x_4
                    If x_4 > x_max Then x_max = x_4
                    If y_4 < y_min Then y_min = y_4
                    If y_4 > y_max Then y_max = y_4
                End If
            End If
cannot_do_this:
        Next c
        p_north_min = north_min - (y_max - Me.y_max) / p_sf
        p_north_max = north_max - y_min / p_sf
        p_east_min = east_min + x_min / p_sf
        p_east_max = east_max + (x_max - Me.x_max) / p_sf


        p_north_range = p_north_max - p_north_min
        p_east_range = p_east_max - p_east_min


    End Sub
End Class
