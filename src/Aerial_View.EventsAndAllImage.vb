' Draws a plan view of the job's points, curves and boundaries, and turns mouse activity on that
' view into point selections and a live north/east readout. Drawing is layered. A background
' bitmap holds the point crosses, boundary lines, hatching and legend; a highlight bitmap cloned
' from it carries highlights; a selection overlay is rendered last. draw_all_points and
' draw_box_points decide which layers to rebuild from flags such as local_job_changed, box_changed
' and highlight_changed. Both views place a point at n_0 or e_0 plus a scale factor times its
' offset from the extent's top-left corner, and the mouse handlers reuse that mapping to hit-test
' points or to convert the pointer back to coordinates.
Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the result to main_form.clicked_point in one of three forms: a point index (0 when the
    ''' job has a single point, -1 when nothing is near the click), or, when allow_temp_mouse_points
    ''' is set, the north/east coordinates under the pointer.
    ''' </summary>
    Private Sub Aerial_View_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        'selects a point near the mouse click
        'did not need a button argument to be able to click marker to edit
        If Is_Nothing(e, "CS2 / Aerial_View / mouse click", False) Then Exit Sub

        Dim y As Integer = e.Y
        Dim x As Integer = e.X

        ' An empty cs_array has nothing to select. A single point is chosen wherever the click
        ' lands, because the renderer draws it at the centre without computing a scale factor.
        If cs_array.UBound < 0 Then Exit Sub

        If cs_array.UBound = 0 Then
            main_form.clicked_point(e.Button, 0, aerial_view_form)
            Exit Sub
        End If

        'determine point location from aerial view displayed on screen sent to clicked_point sub to find closest point
        If allow_temp_mouse_points Then
            Dim pn_, pe_ As Double
            Select Case current_view

                Case e_view.all_points

                    ' Inverts the drawing projection: the pixel offset below the toolstrip and
                    ' border is divided by the scale factor and taken down from the top of the
                    ' extent, and the offset inside the left border is added east of the western
                    ' edge.
                    pn_ = north_min + north_range - (y - ToolStrip1.Height - border) / aerial_all_sf
                    pe_ = east_min + (x - border) / aerial_all_sf

                Case e_view.box_points

                    ' For example, with aerial_box_sf 2, a 25-pixel toolstrip and a 10-pixel
                    ' border, a click at y = 57 gives box_north_max minus (57 - 25 - 10) / 2,
                    ' which is box_north_max minus 11.
                    pn_ = box_north_max - (y - ToolStrip1.Height - border) / aerial_box_sf
                    pe_ = box_east_min + (x - border) / aerial_box_sf

                Case e_view.no_points

                    ' The no_points view has no mapping, so no temporary point is sent.
                    Exit Sub

            End Select

            main_form.clicked_point(e.Button, pn_, pe_, 0, 0, aerial_view_form)
            Exit Sub
        End If

        Dim ew As Integer
        Dim ns As Integer
        Dim i As Integer

        Select Case current_view

            Case e_view.no_points

                Exit Sub

            Case e_view.all_points

                ' Recomputes each visible point's pixel position with the renderer's formula and
                ' takes the first point strictly within job.mouse_sensitivity pixels of the click
                ' on both axes, so overlapping points resolve to the lowest index. Example: with
                ' aerial_all_sf 2, n_0 35, e_0 10, north_max 1000 and east_min 500, a point at
                ' north 990, east 520 sits at (50, 55); with sensitivity 5, a click at (52, 57)
                ' selects it.
                For i = 0 To cs_array.UBound
                    ' Points not flagged in terrain_points are not drawn, so they cannot be
                    ' clicked either.
                    If terrain_points(i) Then
                        ns = CInt(n_0 + aerial_all_sf * (north_max - cs_array(i).north))
                        ' The north band is tested first, so the east position is only computed
                        ' for points in the clicked row band.
                        If y > (ns - job.mouse_sensitivity) And y < (ns + job.mouse_sensitivity) Then
                            ew = CInt(e_0 + aerial_all_sf * (cs_array(i).east - east_min))
                            If x > (ew - job.mouse_sensitivity) And x < (ew + job.mouse_sensitivity) Then
                                ' Only the whole-job view sets show_all_after_click on a hit; the
                                ' boxed view leaves it alone.
                                show_all_after_click = True
                                main_form.clicked_point(e.Button, i, aerial_view_form)
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                ' Reached only when the loop found no point within the sensitivity window.
                main_form.clicked_point(e.Button, -1, aerial_view_form) 'no point found on form to be clicked

            Case e_view.box_points

                ' Same hit test as the whole-job view, but measured from the box's northern and
                ' western edges with aerial_box_sf.
                For i = 0 To cs_array.UBound
                    If terrain_points(i) Then
                        ns = CInt(n_0 + aerial_box_sf * (box_north_max - cs_array(i).north))
                        If y > (ns - job.mouse_sensitivity) And y < (ns + job.mouse_sensitivity) Then
                            ew = CInt(e_0 + aerial_box_sf * (cs_array(i).east - box_east_min))
                            If x > (ew - job.mouse_sensitivity) And x < (ew + job.mouse_sensitivity) Then
                                main_form.clicked_point(e.Button, i, aerial_view_form)
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                main_form.clicked_point(e.Button, -1, aerial_view_form) 'no point found on form to be clicked

        End Select

    End Sub

    Private Sub Aerial_View_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        ' Blanks the coordinate readout once the pointer leaves the form, since the last values no
        ' longer match any position.
        Main.SS_North.Text = ""
        Main.SS_East.Text = ""

    End Sub

    ''' <summary>
    ''' Converts the pointer position to north/east with the same inverse mapping as a temporary
    ''' click, and shows it in the main form's status strip to one decimal.
    ''' </summary>
    Private Sub Aerial_View_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ' Needs at least two points; with one or none, no scale factor has been computed to
        ' invert.
        If cs_array.UBound < 1 Then Exit Sub

        Dim x As Integer = e.X
        Dim y As Integer = e.Y

        Dim north_, east_ As Double

        ' In the no_points view neither case runs, so north_ and east_ stay zero.
        Select Case current_view

            Case e_view.all_points

                north_ = north_min + north_range - (y - ToolStrip1.Height - border) / aerial_all_sf
                east_ = east_min + (x - border) / aerial_all_sf

            Case e_view.box_points

                north_ = box_north_max - (y - ToolStrip1.Height - border) / aerial_box_sf
                east_ = box_east_min + (x - border) / aerial_box_sf

        End Select

        'does not meet accuracy requirements, only for reference, point locations high accurace
        Main.SS_North.Text = Format(north_, ".#")
        Main.SS_East.Text = Format(east_, ".#")

        'elevation and offset are voided
        Main.SS_Elev_label.Visible = False
        Main.SS_Offset_label.Visible = False
        Main.SS_Elev.Visible = False
        Main.SS_Offset.Visible = False

    End Sub

    Private Sub Aerial_View_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paint rebuilds through local_update_points on every call, except during a drag resize,
        ' where job.update_while_resizing decides whether each intermediate size is redrawn.
        If resizing Then
            If job.update_while_resizing Then
                local_update_points() 'update display while resizing the form
            End If
        Else '<-- creates new graphic
            local_update_points()
        End If
    End Sub

    Private Sub Aerial_View_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' While this is set, Paint and SizeChanged skip or limit redrawing until ResizeEnd clears
        ' it.
        resizing = True
    End Sub

    Private Sub Aerial_View_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        resizing = False
        ' When points_in_box is Nothing, all views are refreshed at the new size. Otherwise only
        ' highlight_changed is set, so the next draw rebuilds the highlight layer.
        If points_in_box Is Nothing Then
            Main.refresh_views()
        Else
            highlight_changed = True
        End If
    End Sub

    Private Sub Aerial_View_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Static locals keep the last maximized size between calls, so repeated SizeChanged events
        ' at the same maximized size are ignored. Sizes outside the maximized state are not
        ' recorded.
        Static last_height As Integer
        Static last_width As Integer
        If WindowState = FormWindowState.Maximized Then
            If Me.Height = last_height And Me.Width = last_width Then
                Exit Sub
            Else
                last_height = Me.Height
                last_width = Me.Width
            End If
        End If
        ' Behaves like Paint during a drag resize and like ResizeEnd otherwise, so size changes
        ' that come without a drag, such as maximizing, still refresh the view.
        If resizing Then
            If job.update_while_resizing Then
                local_update_points() 'update display while resizing the form
            End If
        Else '<-- creates new graphic
            If points_in_box Is Nothing Then
                Main.refresh_views()
            Else
                highlight_changed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the cheapest redraw of the whole-job view. The background is re-rendered only when the
    ''' extent or job changed, the highlight layer only when highlights changed, and otherwise the
    ''' cached bitmap is just copied to the form.
    ''' </summary>
    Public Sub draw_all_points()

        set_view(e_view.all_points)

        ' A new Graphics is taken from the form on each call and the previous one is disposed
        ' first, so g refers to the form's current surface.
        If g IsNot Nothing Then g.Dispose()
        g = Nothing
        g = CreateGraphics()

        ' VB's Or evaluates both sides, so aerial_all_changed() is called on every draw, even when
        ' local_job_changed is already True.
        If aerial_all_changed() Or local_job_changed Then
            local_job_changed = False 'reset

            ' create_all_bitmap must run before render_aer_all_image, because rendering draws
            ' through aer_all, the Graphics that create_all_bitmap makes.
            create_all_bitmap() 'updates everything
            render_aer_all_image()

            ' With no highlighted points, selected curves or dimensions, the background is copied
            ' straight to the form and the highlight bitmap is not touched.
            If high_light_points Is Nothing And selected_curves Is Nothing And dim_array.UBound = -1 Then
                'no highlighted points
                g.DrawImage(aer_all_bm, 0, 0)
            Else
                ' The highlight bitmap is a clone of the background, so it must be rebuilt after
                ' each background render or it would show old vectors.
                create_all_high_bitmap()
                render_aer_all_high_image()
                g.DrawImage(aer_all_points_bm, 0, 0)
            End If

        Else

            'temp changed
            If high_light_points Is Nothing And selected_curves Is Nothing And dim_array.UBound = -1 Then
                'no highlighted points
                g.DrawImage(aer_all_bm, 0, 0)
            Else
                'only the points in box array has changed, use exisiting background render
                If highlight_changed Or aer_all_points_bm Is Nothing Then
                    ' Rebuilding from a fresh clone of the background is what clears highlights
                    ' from items that were deselected.
                    create_all_high_bitmap()
                    render_aer_all_high_image()
                    g.DrawImage(aer_all_points_bm, 0, 0)
                Else
                    ' mouse_down_reset forces one re-render of the highlight layer and is cleared,
                    ' so later calls reuse the cached bitmap.
                    If mouse_down_reset Then
                        mouse_down_reset = False
                        create_all_high_bitmap()
                        render_aer_all_high_image()
                    End If
                    g.DrawImage(aer_all_points_bm, 0, 0)
                End If
            End If

        End If

        ' When nothing is selected and no temporary, station or inverse item is active, the method
        ' returns before the selection overlay is drawn and before the title is updated.
        If selected_points Is Nothing And aerial_temp_array.UBound = -1 And Station_valid = False And inverse_valid = False Then
            Exit Sub
        End If

        render_aer_all_selected_image()

        ' Shows the extent text that cal_dimensions_of_box_all produced during rendering.
        Me.Text = "Aerial View  " & dimensions_of_box_all

    End Sub

    ''' <summary>
    ''' Same layering as draw_all_points, applied to the boxed view with the aer_box bitmaps.
    ''' </summary>
    Public Sub draw_box_points()

        set_view(e_view.box_points)

        If g IsNot Nothing Then g.Dispose()
        g = Nothing
        g = CreateGraphics()

        ' Or evaluates all three operands, so aerial_box_changed() runs on each call, and
        ' box_changed also forces a background rebuild.
        If aerial_box_changed() Or box_changed Or local_box_changed Then
            ' Only local_box_changed is cleared here; box_changed keeps its value.
            local_box_changed = False
            create_box_bitmap()
            render_aer_box_image()

            If high_light_points Is Nothing And selected_curves Is Nothing And dim_array.UBound = -1 Then
                g.DrawImage(aer_box_bm, 0, 0)
            Else
                'draw highlights
                create_box_high_bitmap()
                render_aer_box_high_image()
                g.DrawImage(aer_box_points_bm, 0, 0)
            End If

        Else

            'same as above
            If high_light_points Is Nothing And selected_curves Is Nothing And dim_array.UBound = -1 Then
                g.DrawImage(aer_box_bm, 0, 0)
            Else
                If highlight_changed Or aer_box_points_bm Is Nothing Then 'highlight changed
                    ' rebuilt from the background, so a deselected item loses its highlight
                    create_box_high_bitmap()
                    render_aer_box_high_image()
                    g.DrawImage(aer_box_points_bm, 0, 0)
                Else
                    If mouse_down_reset Then
                        mouse_down_reset = False
                        create_box_high_bitmap()
                        render_aer_box_high_image()
                    End If
                    g.DrawImage(aer_box_points_bm, 0, 0)
                End If
            End If

        End If

        ' Same early return as the whole-job view: no overlay and no title update when nothing is
        ' selected.
        If selected_points Is Nothing And aerial_temp_array.UBound = -1 And Station_valid = False And inverse_valid = False Then
            Exit Sub
        End If

        render_aer_box_selected_image()

        Me.Text = "Aerial View  " & dimensions_of_box_box

    End Sub

    ''' <summary>
    ''' The bitmap uses the form's outer Width and Height less the toolstrip, not ClientSize, so it
    ''' is at least as large as the drawing area. The old Graphics and bitmap are disposed first, so
    ''' each rebuild releases them.
    ''' </summary>
    Public Sub create_all_bitmap()
        If aer_all IsNot Nothing Then aer_all.Dispose()
        If aer_all_bm IsNot Nothing Then aer_all_bm.Dispose()
        aer_all_bm = Nothing
        ' Format32bppRgb has no alpha channel, so the background is opaque and fully covers what
        ' it is drawn over at (0, 0).
        aer_all_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        aer_all = Graphics.FromImage(aer_all_bm)
    End Sub

    ''' <summary>
    ''' aer_all_bm must already exist. Highlights are drawn on this copy, so the background bitmap
    ''' stays reusable.
    ''' </summary>
    Public Sub create_all_high_bitmap()
        If aer_all_points IsNot Nothing Then aer_all_points.Dispose()
        If aer_all_points_bm IsNot Nothing Then aer_all_points_bm.Dispose()
        aer_all_points_bm = Nothing
        aer_all_points_bm = aer_all_bm.Clone
        aer_all_points = Graphics.FromImage(aer_all_points_bm)
    End Sub

    ''' <summary>
    ''' Box counterpart of create_all_bitmap, with the same sizing and disposal order.
    ''' </summary>
    Public Sub create_box_bitmap()
        If aer_box IsNot Nothing Then aer_box.Dispose()
        If aer_box_bm IsNot Nothing Then aer_box_bm.Dispose()
        aer_box_bm = Nothing
        aer_box_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        aer_box = Graphics.FromImage(aer_box_bm)
    End Sub

    ''' <summary>
    ''' Box counterpart of create_all_high_bitmap; aer_box_bm must already exist.
    ''' </summary>
    Public Sub create_box_high_bitmap()
        If aer_box_points IsNot Nothing Then aer_box_points.Dispose()
        If aer_box_points_bm IsNot Nothing Then aer_box_points_bm.Dispose()
        aer_box_points_bm = Nothing
        aer_box_points_bm = aer_box_bm.Clone
        aer_box_points = Graphics.FromImage(aer_box_points_bm)
    End Sub

    ''' <summary>
    ''' Draws into aer_all, so create_all_bitmap must run first. It also sets aerial_all_sf, n_0,
    ''' e_0 and the extent text, which the mouse handlers and draw_all_points read later.
    ''' </summary>
    Public Sub render_aer_all_image()
        'renders background vectors and text

        Dim yellow_pen As Pen

        Dim ew As Integer
        Dim ns As Integer

        Dim i As Integer

        Dim small_font As New Font("Tahoma", 6, FontStyle.Regular)
        Dim large_font As New Font("Tahoma", 9, FontStyle.Regular)

        yellow_pen = New Pen(job.color.job)

        Dim yellow_brush = New SolidBrush(job.color.job)

        ' Clearing first means the previous render is gone even when the method exits early below.
        aer_all.Clear(job.color.aerial_back)

        Select Case cs_array.UBound
            Case -1
                'no draw
                Exit Sub

            ' A single point is drawn as a cross near the centre of the client area, 10 pixels
            ' below the middle. The method returns before the scale factor is computed, so
            ' aerial_all_sf keeps its earlier value.
            Case 0

                'puts a tick mark at the centre of the control screen
                'does no scale the image

                ns = CInt((ClientSize.Height - ToolStrip1.Height) / 2) + 10
                ew = CInt(ClientSize.Width / 2)

                dimensions_of_box_all = ""

                aer_all.DrawLine(yellow_pen, ew, ns - 3, ew, ns + 3)
                aer_all.DrawLine(yellow_pen, ew - 3, ns, ew + 3, ns)

                Exit Sub
        End Select

        ' Each axis gets the pixels per ground unit that would fit its range between the borders,
        ' and the smaller is used so both ranges fit at one scale. Example: an 800 by 600 client
        ' area with a 25-pixel toolstrip and a 10-pixel border. A north range of 111 gives 555 /
        ' 111 = 5 and an east range of 200 gives 780 / 200 = 3.9, so aerial_all_sf is 3.9.
        Dim v_sf As Double = (ClientSize.Height - ToolStrip1.Height - 2 * border) / north_range
        Dim h_sf As Double = (ClientSize.Width - 2 * border) / east_range

        If v_sf < h_sf Then aerial_all_sf = v_sf Else aerial_all_sf = h_sf
        'calculate dimensions of box before photo is scaled
        cal_dimensions_of_box_all()

        ' The origin sits below the toolstrip and inside the border. North is measured down from
        ' north_max because screen y grows downward.
        n_0 = border + ToolStrip1.Height
        e_0 = border

        ' Must run before the loop below, which reads terrain_points.
        calc_terrain_array()

        For i = 0 To cs_array.UBound

            If terrain_points(i) Then
                'within aerial range small enough to use single precision with out rounding errors
                'since the range represents reel distance

                ns = CInt(n_0 + aerial_all_sf * (north_max - cs_array(i).north))
                ew = CInt(e_0 + aerial_all_sf * (cs_array(i).east - east_min))

                ' Each visible point is drawn as a cross of two 7-pixel strokes centred on its
                ' position.
                aer_all.DrawLine(yellow_pen, ew, ns - 3, ew, ns + 3)
                aer_all.DrawLine(yellow_pen, ew - 3, ns, ew + 3, ns)

                If point_numbers_all = True Then
                    If tb_pointnumbers.Checked Then
                        ' The label sits 2 pixels right of and 5 pixels above the cross centre.
                        aer_all.DrawString(Str(cs_array(i).number), small_font, yellow_brush, ew + 2, ns - 5)
                    End If
                End If
            End If
        Next

        'Jan19,2014, rewrote code sp curves can be displayed with the arcs drawn

        Dim n As Integer

        Dim f As Integer 'feature being examined, boundry = absolute boundry number, n = point being examined

        Dim boundry_layer As Integer = 0 'for background hatching

        Dim be As c_boundry

        Dim pts(0) As Point
        Dim point_number As Integer 'arraay for poloygons, point_number=last point
        Dim first As Boolean

        Dim e_ As Integer
        Dim p As Integer

        Dim absolute_boundry As Integer 'absoulte boundry number

        ' Each entry names a feature and one of its boundaries. Its vertices are collected into
        ' pts and drawn as a polyline, and line breaks split the polyline into separate pieces.
        For f = 0 To aerial_boundry_array.UBound 'draws from highest to lowest  feature number as larger feature is at the bottom of the database

            absolute_boundry = aerial_boundry_array(f).feature
            p = aerial_boundry_array(f).boundry
            'cut points with the same locaiton are being removed but the database still has the boundry's calculated area
            If p <= feature_array(absolute_boundry).UBound_boundrys Then
                be = feature_array(absolute_boundry)(0)(p)
                first = False
                ' point_number is the index of the last vertex in the current piece, and -1 means
                ' the piece is empty. DrawLines needs at least two vertices, hence the
                ' point_number > 0 checks.
                point_number = -1
                For n = 0 To be.UBound_points
                    ' The pen is replaced at every vertex with the boundary's colour and width,
                    ' and the last pen is the one used for the final polyline and closing line.
                    yellow_pen.Dispose()
                    yellow_pen = New Pen(be.color, be.pen_width)
                    If be(n).segment = e_feature_point_type.line_break Then
                        'draw polygon
                        If point_number > 0 Then
                            ' ReDim Preserve has kept pts at exactly point_number + 1 entries, so
                            ' the whole array is the current piece.
                            aer_all.DrawLines(yellow_pen, pts)
                        End If
                        ' On the next vertex, ReDim Preserve shrinks pts back to one element,
                        ' dropping the piece just drawn.
                        point_number = -1 'new line segment
                    ElseIf be(n).segment = e_feature_point_type.point Then
                        ' For point vertices, index refers to cs_array; for curve vertices it
                        ' refers to cs_curves_array.
                        e_ = be(n).index
                        ns = CInt(n_0 + aerial_all_sf * (north_max - cs_array(e_).north))
                        ew = CInt(e_0 + aerial_all_sf * (cs_array(e_).east - east_min))

                        point_number += 1

                        ReDim Preserve pts(point_number)
                        pts(point_number).X = ew
                        pts(point_number).Y = ns
                    ElseIf be(n).segment = e_feature_point_type.curve_CW Then
                        Dim center_e, center_n As Double
                        Dim pc_e, pc_n As Double
                        Dim bearing_pc_to_center, radius, bearing, new_point_east, new_point_north As Double
                        Dim temp_ns, temp_ew As Integer
                        Dim cc As Integer
                        cc = be(n).index
                        center_e = cs_curves_array(cc).center.east
                        center_n = cs_curves_array(cc).center.north
                        pc_e = cs_curves_array(cc).pc.east
                        pc_n = cs_curves_array(cc).pc.north

                        ' The arc is sampled from the PC's bearing around the centre through the
                        ' curve's degree, in steps of increment. Positions use east = sin and
                        ' north = cos, so bearings run clockwise from north; at bearing 90 the
                        ' sample lies one radius due east of the centre.
                        bearing_pc_to_center = Angle.xy_xy_to_angle(center_e, center_n, pc_e, pc_n)
                        radius = ((center_e - pc_e) ^ 2 + (center_n - pc_n) ^ 2) ^ 0.5
                        ew = CInt(e_0 + aerial_all_sf * (pc_e - east_min))
                        ns = CInt(n_0 + aerial_all_sf * (north_max - pc_n))

                        ' The loop stops once bearing passes the end value, so the end bearing is
                        ' included only if the steps land on it exactly.
                        For bearing = bearing_pc_to_center To bearing_pc_to_center + cs_curves_array(cc).degree Step increment
                            Dim bearing_rad As Double = Angle.degrees_to_radians(bearing)
                            new_point_east = center_e + Math.Sin(bearing_rad) * radius
                            new_point_north = center_n + Math.Cos(bearing_rad) * radius

                            temp_ew = CInt(e_0 + aerial_all_sf * (new_point_east - east_min))
                            temp_ns = CInt(n_0 + aerial_all_sf * (north_max - new_point_north))

                            point_number += 1
                            ReDim Preserve pts(point_number)
                            pts(point_number).X = temp_ew
                            pts(point_number).Y = temp_ns
                        Next

                    ElseIf be(n).segment = e_feature_point_type.curve_CCW Then
                        ' Counter-clockwise curves start from the PT and step the bearing downward
                        ' by increment through the curve's degree.
                        Dim center_e, center_n As Double
                        Dim pt_e, pt_n As Double
                        Dim bearing_pt_to_center, radius, bearing, new_point_east, new_point_north As Double
                        Dim temp_ns, temp_ew As Integer
                        Dim cc As Integer
                        cc = be(n).index
                        center_e = cs_curves_array(cc).center.east
                        center_n = cs_curves_array(cc).center.north
                        pt_e = cs_curves_array(cc).pt.east
                        pt_n = cs_curves_array(cc).pt.north

                        bearing_pt_to_center = Angle.xy_xy_to_angle(center_e, center_n, pt_e, pt_n)
                        radius = ((center_e - pt_e) ^ 2 + (center_n - pt_n) ^ 2) ^ 0.5
                        ew = CInt(e_0 + aerial_all_sf * (pt_e - east_min))
                        ns = CInt(n_0 + aerial_all_sf * (north_max - pt_n))

                        For bearing = bearing_pt_to_center To bearing_pt_to_center - cs_curves_array(cc).degree Step -increment
                            Dim bearing_rad As Double = Angle.degrees_to_radians(bearing)
                            new_point_east = center_e + Math.Sin(bearing_rad) * radius
                            new_point_north = center_n + Math.Cos(bearing_rad) * radius

                            temp_ew = CInt(e_0 + aerial_all_sf * (new_point_east - east_min))
                            temp_ns = CInt(n_0 + aerial_all_sf * (north_max - new_point_north))

                            point_number += 1
                            ReDim Preserve pts(point_number)
                            pts(point_number).X = temp_ew
                            pts(point_number).Y = temp_ns
                        Next
                    End If
                Next

                ' The closing segment from the last vertex back to the first is drawn only when
                ' Edit_dialog.ok_to_calculate_area accepts this boundary.
                If point_number > 0 Then
                    'draw polygon
                    aer_all.DrawLines(yellow_pen, pts)
                    If Edit_dialog.ok_to_calculate_area(absolute_boundry, 0, p) Then aer_all.DrawLine(yellow_pen, pts(point_number), pts(0))
                End If

                ' Hatching needs a closed boundary, a positive area and a hatch value other than
                ' -1. The stored value is cast to a HatchStyle and drawn in the boundary colour on
                ' a transparent background, so only the pattern covers what is beneath.
                If feature_array(absolute_boundry)(boundry_layer)(p).closed_boundry = True Then
                    'draw hatch
                    If feature_array(absolute_boundry)(boundry_layer)(p).area > 0 Then
                        If feature_array(absolute_boundry)(boundry_layer)(p).hatch <> -1 Then 'solid pollygon
                            Dim hatch_brush As New Drawing2D.HatchBrush(CType(feature_array(absolute_boundry)(boundry_layer)(p).hatch, Drawing2D.HatchStyle), feature_array(absolute_boundry)(boundry_layer)(p).color, Color.Transparent)
                            aer_all.FillPolygon(hatch_brush, pts)
                        End If
                    End If
                End If

            End If
        Next

        'use feature 0.  copy this with the legend counter as seen in count_new_feaures() so
        'that features wit the same name are only written once e.g. natural, natural, natural is the legend
        'but they are in different parts of the screen
        If tb_Legend.Checked Then
            ' The legend lists each entry of aerial_boundry_array with its name, a sample of its
            ' line or hatch, and, for closed boundaries, the area in the job's units.
            yellow_brush = New SolidBrush(job.color.highlight)
            Dim hatch_brush As Drawing2D.HatchBrush
            ' The bottom layout starts 50 pixels above the form's lower edge and walks the list
            ' backwards, moving up a row per entry, so entry 0 ends up highest.
            If tb_Bottom.Checked Then
                'polygons go from bottom to top on the legend list
                Dim f_pen As Pen
                Dim first_ns As Integer
                Dim s As String
                first_ns = border
                ns = Me.Height - 50
                For f = aerial_boundry_array.UBound To 0 Step -1 'points in box only draws highest boundry numbers
                    absolute_boundry = aerial_boundry_array(f).feature
                    p = aerial_boundry_array(f).boundry
                    s = feature_array(absolute_boundry).get_boundry_name(p)
                    aer_all.DrawString(s, large_font, yellow_brush, first_ns, ns)
                    If feature_array(absolute_boundry)(boundry_layer)(p).closed_boundry Then
                        If feature_array(absolute_boundry)(boundry_layer)(p).hatch = -1 Then
                            f_pen = New Pen(feature_array(absolute_boundry)(boundry_layer)(p).color, feature_array(absolute_boundry)(boundry_layer)(p).pen_width)
                            ' Legend offsets are in inches through DpiX and DpiY: the sample runs
                            ' from 1.5 to 2.5 inches right of the name, and the area text starts
                            ' at 3 inches.
                            aer_all.DrawLine(f_pen, first_ns + aer_all.DpiX * 1.5F, ns + aer_all.DpiY * 0.1F, first_ns + 2.5F * aer_all.DpiX, ns + aer_all.DpiY * 0.1F)
                        Else
                            ' At 96 dpi, the hatch swatch is 96 pixels wide and about 10 pixels
                            ' high.
                            Dim h As Integer = aer_all.DpiY * 0.1
                            hatch_brush = New Drawing2D.HatchBrush(CType(feature_array(absolute_boundry)(boundry_layer)(p).hatch, Drawing2D.HatchStyle), feature_array(absolute_boundry)(boundry_layer)(p).color, Color.Transparent)
                            aer_all.FillRectangle(hatch_brush, first_ns + aer_all.DpiX * 1.5F, ns + aer_all.DpiY * 0.02F, aer_all.DpiX, h)
                        End If
                        ' The area is formatted with job.dec_string as the pattern after the
                        ' decimal point, and labelled in square feet or square meters according to
                        ' job.units.
                        s = "Area = " & Format(feature_array(absolute_boundry)(boundry_layer)(p).area, "#0." & job.dec_string)
                        If job.units = e_unittype.Feet Then
                            s += " sq Feet"
                        Else
                            s += " sq Meters"
                        End If
                        aer_all.DrawString(s, large_font, yellow_brush, first_ns + aer_all.DpiX * 3, ns)
                    Else
                        f_pen = New Pen(feature_array(absolute_boundry)(boundry_layer)(p).color, feature_array(absolute_boundry)(boundry_layer)(p).pen_width)
                        aer_all.DrawLine(f_pen, first_ns + aer_all.DpiX * 1.5F, ns + aer_all.DpiY * 0.1F, first_ns + 2.5F * aer_all.DpiX, ns + aer_all.DpiY * 0.1F)
                    End If

                    ' At 96 dpi, each row moves up 14 pixels.
                    ns -= CInt(aer_all.DpiY * 0.15)

                Next f
            ElseIf tb_Right.Checked Then
                Dim f_pen As Pen
                Dim first_ew As Integer
                Dim s As String
                ' The right layout starts 1.75 inches in from the form's right edge at n_0 and
                ' walks the list forwards, moving down.
                first_ew = Me.Width - CInt(aer_all.DpiX * 1.75)
                ns = CInt(n_0)
                For f = 0 To aerial_boundry_array.UBound 'points in box only draws highest boundry numbers
                    absolute_boundry = aerial_boundry_array(f).feature
                    p = aerial_boundry_array(f).boundry
                    s = feature_array(absolute_boundry).get_boundry_name(p)
                    aer_all.DrawString(s, large_font, yellow_brush, first_ew, ns)
                    If feature_array(absolute_boundry)(boundry_layer)(p).closed_boundry Then
                        If feature_array(absolute_boundry)(boundry_layer)(p).hatch = -1 Then
                            f_pen = New Pen(feature_array(absolute_boundry)(boundry_layer)(p).color, feature_array(absolute_boundry)(boundry_layer)(p).pen_width)
                            aer_all.DrawLine(f_pen, first_ew, ns + aer_all.DpiY * 0.2F, first_ew + 1 * aer_all.DpiX, ns + aer_all.DpiY * 0.2F)
                        Else
                            Dim h As Integer = aer_all.DpiY * 0.1
                            hatch_brush = New Drawing2D.HatchBrush(CType(feature_array(absolute_boundry)(boundry_layer)(p).hatch, Drawing2D.HatchStyle), feature_array(absolute_boundry)(boundry_layer)(p).color, Color.Transparent)
                            aer_all.FillRectangle(hatch_brush, first_ew, ns + aer_all.DpiY * 0.2F, aer_all.DpiX, h)
                        End If
                        s = "Area = " & Format(feature_array(absolute_boundry)(boundry_layer)(p).area, "#0." & job.dec_string)
                        If job.units = e_unittype.Feet Then
                            s += " sq Feet"
                        Else
                            s += " sq Meters"
                        End If
                        aer_all.DrawString(s, large_font, yellow_brush, first_ew, ns + aer_all.DpiY * 0.3)
                        ' A closed boundary adds 0.45 inch for its area line on top of the 0.25
                        ' inch every entry gets, so at 96 dpi closed entries advance 67 pixels and
                        ' open ones 24.
                        ns += CInt(aer_all.DpiY * 0.45)
                    Else
                        f_pen = New Pen(feature_array(absolute_boundry)(boundry_layer)(p).color, feature_array(absolute_boundry)(boundry_layer)(p).pen_width)
                        aer_all.DrawLine(f_pen, first_ew, ns + aer_all.DpiY * 0.2F, first_ew + 1 * aer_all.DpiX, ns + aer_all.DpiY * 0.2F)
                    End If

                    ns += CInt(aer_all.DpiY * 0.25)
                Next f
            End If
        End If

    End Sub

End Class
