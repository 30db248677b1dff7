' Draws the navigation panel, a scaled plan view of the job's points and feature boundaries, and
' handles mouse and timer events on it. Drawing happens in three layers. render_nav_image paints
' points and boundaries into the cached bitmap nav_bm and sets nav_sf. create_high_bitmap and
' render_high_image clone that bitmap into nav_high_bm and add highlighted points and curves.
' render_sel_image then draws selections, temporary points and helper lines straight onto the
' panel Graphics g. draw_navigate_panel chooses which cached layer to reuse from the change flags,
' and draw_navigate_panel_box updates the view box state (npx, npy, npz) before each redraw.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "  wide spread  "

#End Region

#Region "  navigate panel  "

    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove

        ' With fewer than two points nav_sf is never set by render_nav_image, so no
        ' pixel-to-coordinate conversion is possible.
        If cs_array.UBound < 1 Then Exit Sub

        Dim m_pos_east As Double   ' position of the new point
        Dim m_pos_north As Double   ' position of the new point

        Dim m_pos_x As Integer
        Dim m_pos_y As Integer


        m_pos_x = e.X
        m_pos_y = e.Y

        ' Inverts the pixel mapping used when drawing, with the 10-pixel margin removed before
        ' dividing by nav_sf; with nav_sf = 2, moving the mouse from y = 10 to y = 110 lowers the
        ' shown north by 50.
        m_pos_north = north_min + north_range - (m_pos_y - 10) / nav_sf
        m_pos_east = east_min + (m_pos_x - 10) / nav_sf

        SS_North.Text = Format(m_pos_north, "#.0")
        SS_East.Text = Format(m_pos_east, "#.0")

        ' Elevation and offset have no meaning for a bare panel position, so their status fields
        ' are hidden while the mouse is here.
        SS_Elev_label.Visible = False
        SS_Offset_label.Visible = False
        SS_Elev.Visible = False
        SS_Offset.Visible = False

        ' npx = -1 is the no-box marker set by the no_box action; without a box there is nothing
        ' to pan, so edge cursors are not offered.
        If npx = -1 Then Exit Sub

        ' The outer 10-pixel bands pick a pan direction stored in npm, and within a band the first
        ' or last 20 pixels of the other axis make it a corner. For example, x = 5 and y = 15
        ' gives NW, while x = 5 and y = 100 gives west. The left and right bands are tested first,
        ' so they win where they overlap the top or bottom band.
        If m_pos_x < 10 Then
            If m_pos_y < 20 Then
                Me.Cursor = Cursors.PanNW
                npm = e_move.nw
            ElseIf m_pos_y > SplitContainer1.Panel1.Height - 20 Then
                Me.Cursor = Cursors.PanSW
                npm = e_move.sw
            Else
                Me.Cursor = Cursors.PanWest
                npm = e_move.west
            End If
        ElseIf m_pos_x > SplitContainer1.Panel1.Width - 10 Then
            If m_pos_y < 20 Then
                Me.Cursor = Cursors.PanNE
                npm = e_move.ne
            ElseIf m_pos_y > SplitContainer1.Panel1.Height - 20 Then
                Me.Cursor = Cursors.PanSE
                npm = e_move.se
            Else
                Me.Cursor = Cursors.PanEast
                npm = e_move.east
            End If
        ElseIf m_pos_y < 10 Then
            If m_pos_x < 20 Then
                Me.Cursor = Cursors.PanNW
                npm = e_move.nw
            ElseIf m_pos_x > SplitContainer1.Panel1.Width - 20 Then
                Me.Cursor = Cursors.PanNE
                npm = e_move.ne
            Else
                Me.Cursor = Cursors.PanNorth
                npm = e_move.north
            End If
        ElseIf m_pos_y > SplitContainer1.Panel1.Height - 10 Then
            If m_pos_x < 20 Then
                Me.Cursor = Cursors.PanSW
                npm = e_move.sw
            ElseIf m_pos_x > SplitContainer1.Panel1.Width - 20 Then
                Me.Cursor = Cursors.PanSE
                npm = e_move.se
            Else
                Me.Cursor = Cursors.PanSouth
                npm = e_move.south
            End If
        Else
            ' Away from every edge band the cursor and npm return to their neutral values.
            Me.Cursor = Cursors.Default
            npm = e_move.no
        End If

    End Sub

    ''' <summary>
    ''' Releasing the button always passes quit to slide_move_box, whichever edge was active.
    ''' </summary>
    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp
        slide_move_box(e_slide.quit)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' A repaint reuses whatever box state exists, and the redraw_box action leaves box_changed
        ' False.
        draw_navigate_panel_box(e_ba.redraw_box)
    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Stopping first makes each Start produce exactly one redraw; with a box present, its
        ' pixel position is recomputed from its stored coordinates before drawing.
        Timer2.Stop()
        If npx = -1 Then
            draw_navigate_panel_box(e_ba.redraw_box)
        Else
            draw_navigate_panel_box(e_ba.old_box_coordinate_pt)
        End If
    End Sub


    Sub draw_navigate_panel()

        ' A fresh Graphics is taken from Panel1 on every call, and the previous one is disposed,
        ' because the panel's size or handle may have changed.
        If g IsNot Nothing Then g.Dispose()
        g = Nothing
        g = Panel1.CreateGraphics

        ' VB's Or does not short-circuit, so panel_changed() is called on every redraw even when
        ' another flag is already set. Any change rebuilds the base bitmap, and the highlight
        ' bitmap is rebuilt only if something is highlighted.
        If panel_changed() Or point_changed Or feature_clicked Or terrain_changed Then

            create_nav_bitmap()
            render_nav_image()
            If high_light_points Is Nothing And selected_curves Is Nothing Then
                g.DrawImage(nav_bm, 0, 0)
            Else
                create_high_bitmap()
                render_high_image()
                g.DrawImage(nav_high_bm, 0, 0)
            End If

        ElseIf high_light_points Is Nothing And selected_curves Is Nothing Then

            ' With no highlights and no changes, the cached base bitmap is enough.
            g.DrawImage(nav_bm, 0, 0)

        ElseIf highlight_changed Then

            ' A highlight change only needs a new clone of the unchanged base bitmap plus fresh
            ' highlight marks.
            create_high_bitmap()
            render_high_image()
            g.DrawImage(nav_high_bm, 0, 0)

        ElseIf cs_array.UBound <> -1 Then

            ' Otherwise the cached highlight bitmap from an earlier call is shown as is.
            g.DrawImage(nav_high_bm, 0, 0)

        End If

        ' The selection layer is drawn only when at least one of the four sources has something to
        ' show; it goes straight onto g, so it is redrawn after every DrawImage above.
        If selected_points Is Nothing And aerial_temp_array.UBound = -1 And _
            Not station_valid And Not inverse_valid Then
        Else
            render_sel_image()
        End If

    End Sub

    ''' <summary>
    ''' Each action changes the box state, then redraws the panel and draws the box over it with
    ''' render_nav_box. Every action except redraw_box sets box_changed to True.
    ''' </summary>
    Sub draw_navigate_panel_box(ByVal action As e_ba)
        Select Case action
            Case e_ba.no_box
                ' Setting npx and npy to -1 is what MouseMove and Timer2 test to know that no box
                ' exists.
                npx = -1
                npy = -1
                center_box_east = 0
                center_box_north = 0
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.new_box_mouse_pt
                ' A box placed by the mouse always starts at zoom 0.125.
                npz = 0.125
                convert_mouse_to_coordinate()
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.new_box_coordinate_pt
                convert_coordinate_to_mouse()
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.old_box_coordinate_pt
                convert_coordinate_to_mouse()
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.zoom_minus
                ' Zooming changes npz by 10 percent of its current value, for example 0.125
                ' becomes 0.1125. zoom_minus stops at 0.005, while zoom_plus has no upper limit.
                npz -= 0.1 * npz
                If npz < 0.005 Then npz = 0.005
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.zoom_plus
                npz += 0.1 * npz
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.slide_east
                ' Each slide step is 0.5 percent of the split container panel's height; at a
                ' height of 400 the box moves 2 units per call.
                npx = npx + 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.slide_west
                npx = npx - 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.slide_north
                npy = npy - 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.slide_south
                npy = npy + 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.slide_nw
                npx = npx - 0.005 * SplitContainer1.Panel1.Height
                npy = npy - 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()

                render_nav_box()
                box_changed = True
            Case e_ba.slide_ne
                npy = npy - 0.005 * SplitContainer1.Panel1.Height
                npx = npx + 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()

                render_nav_box()
                box_changed = True
            Case e_ba.slide_sw
                npx = npx - 0.005 * SplitContainer1.Panel1.Height
                npy = npy + 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()

                render_nav_box()
                box_changed = True
            Case e_ba.slide_se
                npx = npx + 0.005 * SplitContainer1.Panel1.Height
                npy = npy + 0.005 * SplitContainer1.Panel1.Height
                draw_navigate_panel()
                render_nav_box()
                box_changed = True
            Case e_ba.redraw_box
                draw_navigate_panel()
                render_nav_box()
                box_changed = False
        End Select

    End Sub

    ''' <summary>
    ''' The old Graphics must be disposed along with its bitmap, because nav draws only into the
    ''' nav_bm it was created from; the new bitmap matches Panel1's current size and has no alpha
    ''' channel.
    ''' </summary>
    Sub create_nav_bitmap()

        If nav IsNot Nothing Then nav.Dispose()
        If nav_bm IsNot Nothing Then nav_bm.Dispose()
        nav_bm = Nothing
        nav_bm = New Bitmap(Panel1.Width, Panel1.Height, Imaging.PixelFormat.Format32bppRgb)
        nav = Graphics.FromImage(nav_bm)

    End Sub


    ''' <summary>
    ''' Builds the base layer: it clears to the aerial background colour, draws a cross for each
    ''' terrain point, and draws feature boundaries as polylines. It also sets nav_sf, which every
    ''' other drawing routine and MouseMove read.
    ''' </summary>
    Sub render_nav_image()

        If nav Is Nothing Then Exit Sub

        Dim b As New Pen(job.color.job)

        nav.Clear(job.color.aerial_back)

        Dim center_north As Double
        Dim center_east As Double
        Dim main_north As Double   'drawing lines from point to point
        Dim main_east As Double
        Dim object_north As Double   'drawing lines from point to point
        Dim object_east As Double
        Dim old_north As Double
        Dim old_east As Double
        Dim object_center As c_point
        Dim object_PC As c_point

        Dim m_bearing As Double
        Dim m_dist As Double

        Dim m_world_x As Double
        Dim m_world_y As Double

        Dim point_color As Color

        Dim m_grd_center_x As Double
        Dim m_grd_center_y As Double
        Dim m_pc_x As Double
        Dim m_pc_y As Double
        Dim m_degree_rad As Double
        Dim m_feature_object As Integer
        Dim m_x0 As Double
        Dim m_y0 As Double
        Dim m_x1 As Double
        Dim m_y1 As Double
        Dim m_dist0 As Double
        Dim m_brg0 As Double
        Dim m_brg0_rad As Double

        Dim m_point_type As e_feature_point_type
        Dim m_transparent As Color

        Dim h1 As Integer ' north
        Dim v1 As Integer ' east

        Dim h As Integer   'position of object and main for drawing lines and text
        Dim v As Integer
        Dim old_h As Integer
        Dim old_v As Integer

        Dim center_offset As Integer
        Dim center_south As Integer

        Dim feature_object_array(0) As Point
        Dim last_flag As Integer       ' location in array for last valid point to connect line
        Dim pen_size As Integer = 2

        ' With no points nothing beyond the cleared background is drawn. A single point has zero
        ' range, so it gets a centre cross and nav_sf is left unchanged.
        Select Case cs_array.UBound
            Case -1
                Exit Sub
            Case 0
                Dim center_y As Integer = Panel1.Height / 2
                Dim center_x As Integer = Panel1.Width / 2
                nav.DrawLine(b, center_x, center_y - 1, center_x, center_y + 1)
                nav.DrawLine(b, center_x - 1, center_y, center_x + 1, center_y)
                Exit Sub
        End Select


        Const offset As Integer = 10

        Dim ns As Double
        Dim ew As Double
        ' Pixels per world unit are computed for each axis inside 10-pixel margins, and the
        ' smaller one is used so the whole extent fits without distortion. For example, a 420 by
        ' 220 panel with both ranges 100 gives ns = 2 and ew = 4, so sf = 2. If north_range is
        ' zero, Double division gives infinity and the east scale is chosen.
        ns = (Panel1.Height - offset * 2) / north_range
        ew = (Panel1.Width - offset * 2) / east_range

        Dim sf As Double

        If ns < ew Then
            sf = ns
        Else
            sf = ew
        End If

        nav_sf = sf

        ' Despite their names, v1 is the horizontal margin and h1 the vertical one; both are 10,
        ' so the swap has no effect.
        v1 = offset
        h1 = offset
        Dim i As Integer
        Dim d As Integer
        Dim j As Integer
        Dim bdy As c_boundry
        Dim line As c_line
        Dim arc As c_curve

        ' terrain_points, which is read below, is expected to be filled by calc_terrain_array for
        ' the current point set.
        calc_terrain_array()

        For i = 0 To cs_array.UBound
            If terrain_points(i) = True Then
                ' north_max maps to the top margin and east_min to the left margin, rounded to
                ' whole pixels. For example, with sf = 2, north_max = 500 and east_min = 100, a
                ' point at north 480 and east 130 lands at h = 70, v = 50.
                v = h1 + sf * (north_max - cs_array(i).north)
                h = v1 + sf * (cs_array(i).east - east_min)
                nav.DrawLine(b, h, v - 1, h, v + 1)
                nav.DrawLine(b, h - 1, v, h + 1, v)
            End If
        Next


        Dim count As Integer = 0
        Dim index As Integer

        For i = 0 To aerial_boundry_array.UBound

            ' Each entry names a feature and one of its boundaries; indexes past that feature's
            ' boundary count are skipped.
            j = aerial_boundry_array(i).feature
            d = aerial_boundry_array(i).boundry

            If d > feature_array(j).UBound_boundrys Then Continue For
            bdy = feature_array(j)(0)(d)

            Dim first_point As Boolean = False
            ' num is the last filled index of feature_object_array, with -1 meaning the current
            ' run is empty; the array is shared by all boundaries.
            Dim num As Integer = -1
            For p As Integer = 0 To bdy.UBound_points

                ' The pen takes the boundary's colour and width; the last pen created here is the
                ' one used for the closing draw after the loop.
                b = New Pen(bdy.color, bdy.pen_width)

                ' A line break ends the current run: it is drawn if it holds at least two points,
                ' and the next point starts a new run.
                If bdy(p).segment = e_feature_point_type.line_break Then
                    If num > 0 Then
                        nav.DrawLines(b, feature_object_array)
                    End If
                    num = -1

                ElseIf bdy(p).segment = e_feature_point_type.point Then

                    ' A plain point refers to cs_array by index and adds one vertex at its pixel
                    ' position.
                    index = bdy(p).index
                    v = h1 + sf * (north_max - cs_array(index).north)
                    h = v1 + sf * (cs_array(index).east - east_min)
                    num += 1
                    ReDim Preserve feature_object_array(num)
                    feature_object_array(num).X = h
                    feature_object_array(num).Y = v

                ElseIf bdy(p).segment = e_feature_point_type.curve_CW Then

                    ' A clockwise curve is sampled from its PC around its centre. Bearings count
                    ' clockwise from north (sin gives east, cos gives north), so increasing them
                    ' by 2 degrees moves clockwise; a 10-degree curve adds 6 vertices.
                    index = bdy(p).index

                    m_x0 = cs_curves_array(index).center.east
                    m_y0 = cs_curves_array(index).center.north

                    m_grd_center_x = cs_curves_array(index).pc.east
                    m_grd_center_y = cs_curves_array(index).pc.north

                    m_brg0 = xy_xy_to_angle(m_x0, m_y0, m_grd_center_x, m_grd_center_y)
                    m_dist0 = ((m_x0 - m_grd_center_x) ^ 2 + (m_y0 - m_grd_center_y) ^ 2) ^ 0.5

                    center_offset = v1 + sf * (m_grd_center_x - east_min)

                    center_south = h1 + sf * (north_max - m_grd_center_y)

                    For m_brg As Double = m_brg0 To m_brg0 + cs_curves_array(index).degree Step pen_size
                        m_degree_rad = degrees_to_radians(m_brg)

                        m_x1 = m_x0 + Math.Sin(m_degree_rad) * m_dist0
                        m_y1 = m_y0 + Math.Cos(m_degree_rad) * m_dist0

                        h = v1 + sf * (m_x1 - east_min)
                        v = h1 + sf * (north_max - m_y1)
                        num += 1
                        ReDim Preserve feature_object_array(num)
                        feature_object_array(num).X = h
                        feature_object_array(num).Y = v
                    Next

                ElseIf bdy(p).segment = e_feature_point_type.curve_CCW Then

                    ' A counter-clockwise curve is sampled from its PT, with the bearing lowered 2
                    ' degrees at a time until the curve's degree has been covered.
                    index = bdy(p).index

                    m_x0 = cs_curves_array(index).center.east
                    m_y0 = cs_curves_array(index).center.north
                    m_grd_center_x = cs_curves_array(index).pt.east
                    m_grd_center_y = cs_curves_array(index).pt.north

                    m_brg0 = xy_xy_to_angle(m_x0, m_y0, m_grd_center_x, m_grd_center_y)
                    m_dist0 = ((m_x0 - m_grd_center_x) ^ 2 + (m_y0 - m_grd_center_y) ^ 2) ^ 0.5

                    center_offset = v1 + sf * (m_grd_center_x - east_min)

                    center_south = h1 + sf * (north_max - m_grd_center_y)

                    For m_brg As Double = m_brg0 To m_brg0 - cs_curves_array(index).degree Step -pen_size
                        m_degree_rad = degrees_to_radians(m_brg)

                        m_x1 = m_x0 + Math.Sin(m_degree_rad) * m_dist0
                        m_y1 = m_y0 + Math.Cos(m_degree_rad) * m_dist0

                        h = v1 + sf * (m_x1 - east_min)
                        v = h1 + sf * (north_max - m_y1)
                        num += 1
                        ReDim Preserve feature_object_array(num)
                        feature_object_array(num).X = h
                        feature_object_array(num).Y = v
                    Next

                End If


            Next

            ' Whatever run remains is drawn, and it is closed back to its first vertex only when
            ' Edit_dialog.ok_to_calculate_area accepts that boundary.
            If num > 0 Then
                nav.DrawLines(b, feature_object_array)
                If Edit_dialog.ok_to_calculate_area(j, 0, d) Then nav.DrawLine(b, feature_object_array(num), feature_object_array(0))
            End If

        Next

    End Sub

    ''' <summary>
    ''' Cloning nav_bm lets highlights be drawn without touching the base image, so they can be
    ''' cleared later by cloning again; nav_bm must already exist.
    ''' </summary>
    Sub create_high_bitmap()

        If nav_high IsNot Nothing Then nav_high.Dispose()
        If nav_high_bm IsNot Nothing Then nav_high_bm.Dispose()
        nav_high_bm = Nothing
        nav_high_bm = nav_bm.Clone
        nav_high = Graphics.FromImage(nav_high_bm)

    End Sub

    ''' <summary>
    ''' Draws highlighted points as crosses of radius 2 and selected curves as arcs, into
    ''' nav_high_bm, using the nav_sf left by render_nav_image.
    ''' </summary>
    Sub render_high_image()

        Dim d As Integer ' index for high point
        Dim b As New Pen(job.color.highlight)
        Dim v As Integer
        Dim v1, h1 As Single

        Dim m_bearing As Double
        Dim m_dist As Double

        Dim m_world_x As Double
        Dim m_world_y As Double

        Dim m_center_x As Double
        Dim m_center_y As Double
        Dim m_pc_x As Double
        Dim m_pc_y As Double
        Dim m_degree_rad As Double
        Dim m_x1 As Double
        Dim m_y1 As Double
        Dim m_h1 As Integer
        Dim m_v1 As Integer
        Dim h As Integer

        v1 = 10
        h1 = 10

        If Not high_light_points Is Nothing Then

            ' These exits also skip the curve highlighting below, so with zero or one point no
            ' curve is highlighted.
            Select Case cs_array.UBound
                Case -1
                    Exit Sub
                Case 0
                    Dim center_y As Integer = Panel1.Height / 2
                    Dim center_x As Integer = Panel1.Width / 2
                    nav_high.DrawLine(b, center_x, center_y - 1, center_x, center_y + 1)
                    nav_high.DrawLine(b, center_x - 1, center_y, center_x + 1, center_y)
                    Exit Sub
            End Select

            ' high_light_points is indexed by point number, so it is expected to have an entry for
            ' every cs_array index.
            For d = 0 To cs_array.UBound
                If high_light_points(d) = True Then
                    v = v1 + nav_sf * (north_max - cs_array(d).north)
                    h = h1 + nav_sf * (cs_array(d).east - east_min)
                    nav_high.DrawLine(b, h, v - 2, h, v + 2)
                    nav_high.DrawLine(b, h - 2, v, h + 2, v)
                End If
            Next

        End If

        If selected_curves Is Nothing Then Exit Sub

        ' Each selected curve is drawn clockwise from its PC in 1-degree chords, since the For
        ' loop uses the default step. A 5-degree curve gives 6 chords, and the first one has zero
        ' length.
        For d = 0 To cs_curves_array.UBound

            If selected_curves(d) = True Then

                m_center_x = cs_curves_array(d).center.east
                m_center_y = cs_curves_array(d).center.north
                m_pc_x = cs_curves_array(d).pc.east
                m_pc_y = cs_curves_array(d).pc.north

                m_bearing = xy_xy_to_angle(m_center_x, m_center_y, m_pc_x, m_pc_y)
                m_dist = ((m_center_x - m_pc_x) ^ 2 + (m_center_y - m_pc_y) ^ 2) ^ 0.5

                h = h1 + nav_sf * (m_pc_x - east_min)
                v = v1 + nav_sf * (north_max - m_pc_y)

                For m_brg_deg As Double = m_bearing To (m_bearing + cs_curves_array(d).degree)
                    m_degree_rad = degrees_to_radians(m_brg_deg)

                    m_x1 = m_center_x + Math.Sin(m_degree_rad) * m_dist
                    m_y1 = m_center_y + Math.Cos(m_degree_rad) * m_dist

                    m_h1 = h1 + nav_sf * (m_x1 - east_min)
                    m_v1 = v1 + nav_sf * (north_max - m_y1)

                    nav_high.DrawLine(b, h, v, m_h1, m_v1)

                    h = m_h1
                    v = m_v1

                Next m_brg_deg
            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws the selection layer directly on the panel Graphics g. It covers selected points,
    ''' temporary points, the station line, the profile inverse boundary, three kinds of helper
    ''' lines and temporary curves. Nothing here is cached, so the caller repeats it after each
    ''' bitmap is shown.
    ''' </summary>
    Sub render_sel_image()

        Dim h1, ea, p, transp_no, transp_yes As Single
        Dim selectPen As Pen
        Dim transp_pen As Pen

        Dim line As c_line
        Dim dir_line As c_line_dir
        Dim d1, d2 As Integer
        Dim x1, x2, hn, v, y1, y2, y2n As Integer
        Dim sp, ep, j As Integer

        Dim d As Integer ' index for selected point

        selectPen = New Pen(job.color.selected)

        Dim m1t, m2t, dxt, dyt As Double
        Dim m1, m2, dx, dy, ptx, pty As Double
        Dim v1, h2, v2 As Integer

        Dim m_chord As Double
        Dim adjacent_leg As Double
        Dim dx1, dy1, dx2, dy2 As Double
        Dim hn1, v1n, hn2, v2n As Integer


        Dim arc As c_curve
        Dim m_bearing As Double

        Dim center_north As Double
        Dim center_east As Double
        Dim main_north As Double   'drawing lines from point to point
        Dim main_east As Double
        Dim object_north As Double   'drawing lines from point to point
        Dim object_east As Double
        Dim old_north As Double
        Dim old_east As Double
        Dim object_center As c_point
        Dim object_PC As c_point

        Dim m_dist As Double
        Dim m_world_x As Double
        Dim m_world_y As Double
        Dim m_degree_rad As Double
        Dim m_x0 As Double
        Dim m_y0 As Double
        Dim m_x1 As Double
        Dim m_y1 As Double
        Dim m_dist0 As Double
        Dim m_brg0 As Double
        Dim m_brg0_rad As Double

        h1 = 10
        ea = 10

        ' With no points, or only one, nothing on g is drawn.
        Select Case cs_array.UBound
            Case -1
                Exit Sub
            Case 0
                Dim center_y As Integer = Panel1.Height / 2
                Dim center_x As Integer = Panel1.Width / 2
                nav.DrawLine(selectPen, center_x, center_y - 1, center_x, center_y + 1)
                nav.DrawLine(selectPen, center_x - 1, center_y, center_x + 1, center_y)
                Exit Sub
        End Select

        Dim align As c_alignment
        Dim arc_object As c_curve

        If Not (selected_points Is Nothing) Then
            For d = 0 To cs_array.UBound
                If selected_points(d) = True Then
                    ' Selected points get crosses of radius 3, larger than highlight and terrain
                    ' crosses so they stay visible on top.
                    v = h1 + nav_sf * (north_max - cs_array(d).north)
                    hn = ea + nav_sf * (cs_array(d).east - east_min)
                    g.DrawLine(selectPen, hn, v - 3, hn, v + 3)
                    g.DrawLine(selectPen, hn - 3, v, hn + 3, v)
                End If
            Next
        End If

        ' Temporary points are left out while the last form used is the profile view.
        If last_form Is profile_view_form Then

        Else
            selectPen = New Pen(job.color.temp)

            For d = 0 To aerial_temp_array.UBound
                v = h1 + nav_sf * (north_max - aerial_temp_array(d).north)
                hn = ea + nav_sf * (aerial_temp_array(d).east - east_min)
                g.DrawLine(selectPen, hn, v - 1, hn, v + 1)
                g.DrawLine(selectPen, hn - 1, v, hn + 1, v)
            Next

        End If

        ' The line through the two station points is stretched to run edge to edge across the
        ' panel.
        If station_valid Then
            x1 = ea + nav_sf * (cs_array(station_0).east - east_min)
            v1 = h1 + nav_sf * (north_max - cs_array(station_0).north)
            x2 = ea + nav_sf * (cs_array(station_1).east - east_min)
            v2 = h1 + nav_sf * (north_max - cs_array(station_1).north)

            dx = x1 - x2
            dy = v1 - v2

            ' Equal x gives a full-height vertical line, and equal y gives a full-width horizontal
            ' one. This also covers two stations on the same pixel, which fall into the vertical
            ' case.
            If dx = 0 Then
                v1 = 0
                v2 = Panel1.Height
            ElseIf dy = 0 Then
                x1 = 0
                x2 = Panel1.Width
            Else
                ' Slope and intercept of the line through the two points, evaluated at x = 0 and
                ' at the form's Width. For points (10, 20) and (30, 60), m2 = 2 and m1 = 0, so the
                ' line runs from (0, 0) to (Width, 2 × Width).
                m2 = dy / dx
                m1 = v2 - m2 * x2
                x1 = 0
                v1 = m1
                x2 = Width
                v2 = m2 * x2 + m1
            End If

            selectPen = New Pen(job.color.temp)
            g.DrawLine(selectPen, x1, v1, x2, v2)
        End If

        ' Only the first profile boundary entry is drawn, and only when its feature is a profile
        ' inverse; j counts the vertices appended here.
        If inverse_valid AndAlso profile_boundry_array.UBound <> -1 Then

            Dim ppoints() As System.Drawing.Point  ' pen points
            ReDim ppoints(0)

            Dim i, fi As Integer
            fi = profile_boundry_array(0).feature

            Dim b As Integer
            b = profile_boundry_array(0).boundry

            If feature_array(fi).type = e_feature_type.profile_inverse Then

                Dim k As Integer
                For k = 0 To feature_array(fi)(0)(b).UBound_points

                    i = feature_array(fi)(0)(b)(k).index
                    v = h1 + nav_sf * (north_max - cs_array(i).north)
                    hn = ea + nav_sf * (cs_array(i).east - east_min)

                    ReDim Preserve ppoints(j)

                    ppoints(j).X = hn
                    ppoints(j).Y = v

                    j += 1
                Next

                selectPen = New Pen(job.color.temp)
                ' DrawLines needs two points, so a boundary of fewer is not drawn.
                If j > 1 Then g.DrawLines(selectPen, ppoints)
            End If
        End If

        Dim dd As Integer

        If sel_line_array.UBound <> -1 Then
            For dd = 0 To sel_line_array.UBound
                ' Endpoints come from the point indexes stored in each selected line; each line is
                ' drawn with its own colour.
                x1 = ea + nav_sf * (cs_array(sel_line_array(dd).start_point).east - east_min)
                y1 = h1 + nav_sf * (north_max - cs_array(sel_line_array(dd).start_point).north)
                x2 = ea + nav_sf * (cs_array(sel_line_array(dd).end_point).east - east_min)
                y2 = h1 + nav_sf * (north_max - cs_array(sel_line_array(dd).end_point).north)

                Select Case sel_line_array(dd).type
                    Case line_type.Edge_to_Edge

                        dx = x1 - x2
                        dy = y1 - y2

                        If dx = 0 Then
                            y1 = 0
                            y2 = Panel1.Height
                        ElseIf dy = 0 Then
                            x1 = 0
                            x2 = Panel1.Width
                        Else
                            m2 = dy / dx
                            m1 = y2 - m2 * x2
                            x1 = 0
                            y1 = m1
                            x2 = Width
                            y2 = m2 * x2 + m1
                        End If

                    ' For these types the segment is drawn between the two endpoints as computed.
                    Case line_type.P_to_P
                    Case line_type.P_to_P_with_arrow
                End Select
                selectPen = New Pen(sel_line_array(dd).color)
                g.DrawLine(selectPen, x1, y1, x2, y2)
            Next
        End If

        If sel_line_dir_array.UBound <> -1 Then
            For dd = 0 To sel_line_dir_array.UBound

                ' Only lines of aerial origin are drawn here. The end point comes from the start
                ' point, a bearing in degrees and a world length. Screen y grows southward, so the
                ' cosine term is subtracted: bearing 90, length 10 and nav_sf 2 give an end 20
                ' pixels east at the same y.
                If sel_line_dir_array(dd).origion = line_origion.aerial Then
                    x1 = ea + nav_sf * (cs_array(sel_line_dir_array(dd).start_point).east - east_min)
                    y1 = h1 + nav_sf * (north_max - cs_array(sel_line_dir_array(dd).start_point).north)

                    m_brg0_rad = sel_line_dir_array(dd).direction * Math.PI / 180

                    x2 = x1 + CInt(Math.Sin(m_brg0_rad) * nav_sf * sel_line_dir_array(dd).length)
                    y2 = y1 - CInt(Math.Cos(m_brg0_rad) * nav_sf * sel_line_dir_array(dd).length)

                    selectPen = New Pen(sel_line_dir_array(dd).color)
                    g.DrawLine(selectPen, x1, y1, x2, y2)
                End If
            Next
        End If

        If sel_line_from_coordinates.UBound <> -1 Then

            Dim n As Integer

            For n = 0 To sel_line_from_coordinates.UBound
                ' These lines come from raw world coordinates rather than point indexes, with X as
                ' east and Y as north.
                x1 = ea + nav_sf * (sel_line_from_coordinates(n).X0 - east_min)
                y1 = h1 + nav_sf * (north_max - sel_line_from_coordinates(n).Y0)
                x2 = ea + nav_sf * (sel_line_from_coordinates(n).X1 - east_min)
                y2 = h1 + nav_sf * (north_max - sel_line_from_coordinates(n).Y1)

                selectPen = New Pen(sel_line_from_coordinates(n).color)
                g.DrawLine(selectPen, x1, y1, x2, y2)
            Next
        End If

        If temp_curves_array.UBound <> -1 Then

            Dim f As Integer

            ' Temporary curves are drawn like highlighted curves, in 1-degree chords clockwise
            ' from the PC, each chord in that curve's colour.
            For f = 0 To temp_curves_array.UBound

                center_east = temp_curves_array(f).center.east
                center_north = temp_curves_array(f).center.north

                main_east = temp_curves_array(f).pc.east
                main_north = temp_curves_array(f).pc.north

                m_bearing = xy_xy_to_angle(center_east, center_north, _
                        main_east, main_north)
                m_dist0 = ((center_east - main_east) ^ 2 + (center_north - main_north) ^ 2) ^ 0.5

                h2 = ea + nav_sf * (main_east - east_min)
                v2 = h1 + nav_sf * (north_max - main_north)

                For m_brg_deg As Double = m_bearing To (m_bearing + temp_curves_array(f).degree)
                    m_degree_rad = degrees_to_radians(m_brg_deg)

                    m_x1 = center_east + Math.Sin(m_degree_rad) * m_dist0
                    m_y1 = center_north + Math.Cos(m_degree_rad) * m_dist0

                    hn = ea + nav_sf * (m_x1 - east_min)
                    y2n = h1 + nav_sf * (north_max - m_y1)

                    selectPen = New Pen(temp_curves_array(f).color)
                    g.DrawLine(selectPen, h2, v2, hn, y2n)

                    h2 = hn
                    v2 = y2n

                Next m_brg_deg
            Next
        End If

    End Sub

#End Region


End Class
