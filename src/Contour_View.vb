' Draws a plan view of the selected triangulated surfaces (triangle edges, contour lines with
' elevation labels, and feature boundaries) in this window, and prints the same content on a page.
' Toolbar changes, resizes and paints restart Timer1, whose tick calls update_points; that aborts
' any render thread still running and starts draw_contour on a new one. draw_contour first fixes
' the ground-to-pixel mapping in calc_sf, renders each layer into its own bitmap and composites
' them into buff_bm. It then paints that buffer on the window and keeps a copy in redraw_bm, so
' Paint can redraw without recomputing. Mouse handlers invert the same mapping to report
' coordinates, interpolated elevation and cut or fill, while PrintPage repeats the drawing with
' its own page scale, origin and label-spacing state.
Imports System.Threading

Public Class Contour_View

    Dim t_points As Integer
    Dim how_many As Integer
    Dim elev_max As Double
    Dim elev_min As Double
    Dim elev_range As Double
    ''' <summary>
    ''' North and east pixels per ground unit: the drawing height or width divided by the northing
    ''' or easting range shown. calc_sf keeps the smaller of the two in sf so the whole extent fits
    ''' in both directions.
    ''' </summary>
    Dim n_sf As Double
    Dim e_sf As Double
    ''' <summary>
    ''' Screen scale shared by every screen renderer and by the mouse handlers, which divide by it
    ''' to turn pixels back into ground coordinates.
    ''' </summary>
    Dim sf As Double
    ''' <summary>
    ''' Printer pixels per ground unit, set in PrintPage and used by print_line and the rest of the
    ''' print drawing code.
    ''' </summary>
    Dim p_sf As Double
    ''' <summary>
    ''' Pixel position of the top-left corner of the drawing area; n_0 adds the toolbar height so
    ''' nothing is drawn under the toolbar.
    ''' </summary>
    Dim n_0 As Single
    Dim e_0 As Single
    Dim border As Integer

    ''' <summary>
    ''' Extent being shown, taken by calc_sf from the whole job or from the selection box. n_max and
    ''' e_min anchor the pixel mapping, and n_min and n_range serve the mouse inversion.
    ''' </summary>
    Dim n_max As Double
    Dim n_min As Double
    Dim n_range As Double
    Dim e_min As Double

    ''' <summary>
    ''' Printer counterparts. x_0 and y_0 are the left and top margins in printer pixels, pn_max and
    ''' pe_min anchor the page mapping, and x_max and y_max bound the map area once room for the
    ''' legend is taken off.
    ''' </summary>
    Dim x_0 As Integer
    Dim y_0 As Integer
    Dim pn_max As Double
    Dim pe_min As Double
    Dim x_max As Integer
    Dim y_max As Integer
    ''' <summary>
    ''' Copy of box_changed taken by update_points. It forces draw_contour to re-render the TIN and
    ''' contour layers, and draw_contour clears it when it does so.
    ''' </summary>
    Dim local_box_changed As Boolean

    ''' <summary>
    ''' Contour spacing in elevation units, from the job at load and from TB_Interval afterwards.
    ''' Zero or less stops contours from being drawn or printed.
    ''' </summary>
    Dim interval As Double
    ''' <summary>
    ''' Divisor for label spacing, set to 20, 10 or 5 from TB_Density; a larger value lets labels of
    ''' the same elevation sit closer together.
    ''' </summary>
    Dim density As Double
    Dim colors As c_contour_color
    ''' <summary>
    ''' Arc step in degrees when curves are turned into polylines. The screen uses it directly and
    ''' printing uses a tenth of it.
    ''' </summary>
    Dim increment As Integer = 2

    ''' <summary>
    ''' g draws on the window and b draws into buff_bm. p is the printer page of the current
    ''' PrintPage call, and the contour_* objects draw into the matching layer bitmaps.
    ''' </summary>
    Dim g As Graphics
    Dim b As Graphics
    Dim p As Graphics
    Dim contour_feature_g As Graphics
    Dim contour_g As Graphics
    Dim contour_TIN_g As Graphics
    Dim pen_divisor As Integer

    ''' <summary>
    ''' buff_bm is the composited frame and redraw_bm is the copy of it that Paint blits. The three
    ''' layer bitmaps keep the feature, TIN and contour drawing, so a toolbar toggle can recomposite
    ''' them without recalculating.
    ''' </summary>
    Dim buff_bm As Bitmap
    Dim contour_feature_bm As Bitmap
    Dim contour_TIN_bm As Bitmap
    Dim contour_bm As Bitmap
    Dim redraw_bm As Bitmap

    ''' <summary>
    ''' resizing is true between ResizeBegin and ResizeEnd. loading keeps TB_Interval_TextChanged
    ''' from acting while Load fills the box. form_closed stops update_points from starting new
    ''' renders.
    ''' </summary>
    Dim resizing As Boolean
    Dim loading As Boolean
    Dim ignor_0 As Boolean
    Dim form_closed As Boolean
    ''' <summary>
    ''' Index of the single TIN rendered last, compared by selected_TIN_changed. The multiple-TIN
    ''' branch sets it to -1 so that going back to one TIN triggers a full render.
    ''' </summary>
    Dim old_TIN As Integer
    ''' <summary>
    ''' Render thread started by update_points. draw_contour sets it back to Nothing as it finishes,
    ''' so Nothing here means no render is in progress.
    ''' </summary>
    Dim thread1 As System.Threading.Thread

    ''' <summary>
    ''' Form size and window state last seen by size_changed, which compares against them and then
    ''' overwrites them.
    ''' </summary>
    Dim old_height As Integer
    Public old_width As Integer
    Dim old_window_state As System.Windows.Forms.FormWindowState
    ''' <summary>
    ''' TIN index that render_TIN, render_contour, draw_line and the mouse lookup work on; MouseMove
    ''' does nothing while it is -1. p_s_TIN plays the same part for print_line.
    ''' </summary>
    Dim s_TIN As Integer
    Dim p_s_TIN As Integer
    ''' <summary>
    ''' Set by the interval, labelling, density and colour handlers to make draw_contour re-render a
    ''' single TIN; draw_contour clears it when it does.
    ''' </summary>
    Dim interval_changed As Boolean
    Dim label_every_line As Boolean
    ''' <summary>
    ''' Per-elevation lists of label positions already placed, used to keep labels of the same
    ''' contour apart: one set for the screen and one for the page.
    ''' </summary>
    Dim text_spacing_array As New c_array_text_spacing
    Dim p_text_spacing_array As New c_array_text_spacing
    ''' <summary>
    ''' Labels gathered while rendering (contour elevations and TIN edge point numbers, each with
    ''' pixel position and colour). draw_contour draws them over all layers at the end.
    ''' </summary>
    Dim contour_text_array As New c_array_text_at_position
    Dim TIN_text_array As New c_array_text_at_position

    ''' <summary>
    ''' print_setup_used and contour_landscape keep the orientation chosen in page setup.
    ''' layoutArea, returnValue, dim_height and dim_width serve the measurement of the printed scale
    ''' label.
    ''' </summary>
    Dim print_setup_used As Boolean
    Dim contour_landscape As Boolean
    Dim layoutArea As SizeF
    Dim returnValue As SizeF
    Dim dim_height As Integer
    Dim dim_width As Integer

    ''' <summary>
    ''' One TIN corner in ground coordinates; c_Vertex uses this layout as scratch space.
    ''' </summary>
    Structure dVertex
        Dim x As Double              ' Easting
        Dim y As Double              ' Northing
        Dim z As Double              ' Elevation
    End Structure
    Public Vertex() As dVertex
    Structure dTriangle
        Dim vv0 As Integer           ' Triangle vertex 1
        Dim vv1 As Integer           ' Triangle vertex 2
        Dim vv2 As Integer           ' Triangle vertex 3
    End Structure
    Public Triangle() As dTriangle
    ''' <summary>
    ''' Scratch copy of the current triangle's three corners, refilled by draw_line or print_line on
    ''' each call before the edge crossings are computed.
    ''' </summary>
    Public c_Vertex(2) As dVertex

    ''' <summary>
    ''' Height over width of the drawing area, leaving out the toolbar and the border on both sides;
    ''' an area 600 wide and 400 high gives 0.667.
    ''' </summary>
    Public ReadOnly Property aspect_ratio() As Double
        Get
            Return (CDbl(ClientSize.Height - ToolStrip1.Height - (2 * border))) / (ClientSize.Width - (2 * border))
        End Get
    End Property

    ''' <summary>
    ''' form_closed is set before the abort so update_points will not start another render. Clearing
    ''' contour_view_form makes a render still in flight leave at its next check of it, and the main
    ''' form's menu and toolbar checks are cleared to match.
    ''' </summary>
    Private Sub Contour_View_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        form_closed = True
        Dim running As System.Threading.Thread = thread1
        If running Is Nothing Then
        Else
            running.Abort()
        End If

        main_form.menu_ContourView.Checked = False
        main_form.TB_ContourView.Checked = False
        contour_view_form = Nothing
        main_form.COGO_menu()

    End Sub
    ''' <summary>
    ''' Registers the form in contour_view_form and shows the job's contour interval. loading is
    ''' held true meanwhile, so TB_Interval's TextChanged handler neither saves the value back nor
    ''' schedules a render.
    ''' </summary>
    Private Sub Contour_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        contour_view_form = Me
        loading = True

        interval = job.contour_interval
        TB_Interval.Text = Str(interval)

        Me.BackColor = job.color.aerial_back
        If os = e_os_name.vista Then
            ToolStrip1.BackColor = Color.LightBlue
        End If

        ' Margins are in hundredths of an inch, so 50 is half an inch on every side.
        ' Set as a whole: reading Margins throws where no printer is installed.
        PrintDocument1.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(50, 50, 50, 50)

        loading = False

    End Sub
    ''' <summary>
    ''' On a left double-click, opens the new-point dialog next to the cursor with the ground
    ''' coordinates under it filled in, and saves the point only if the dialog returns OK.
    ''' </summary>
    Private Sub Contour_View_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDoubleClick

        Dim x As Integer
        Dim y As Integer
        x = e.X
        y = e.Y
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim edit_contour_dialog As New Dialog_contour_new_point
            Dim width As Integer
            Dim height As Integer
            width = edit_contour_dialog.Width
            height = edit_contour_dialog.Height
            ' A dialog that would run past this form's right edge is placed to the left of the
            ' cursor instead. The offsets add this form's position and the main form's tree view
            ' and splitter widths to place it relative to the main window.
            If x + width + 10 > Me.Width Then
                edit_contour_dialog.Left = x - width - 20 + Me.Left + main_form.TreeView1.Width + main_form.SplitContainer1.Width
            Else
                edit_contour_dialog.Left = x + 30 + Me.Left + main_form.TreeView1.Width + main_form.SplitContainer1.Width
            End If
            ' Same rule vertically: a dialog that would pass the bottom edge opens above the
            ' cursor, and the toolbar container heights are added as offsets.
            If y + height + 10 > Me.Height Then
                edit_contour_dialog.Top = y - height + 50 + Me.Top + main_form.ToolStripContainer1.Height + ToolStripContainer1.Height
            Else
                edit_contour_dialog.Top = y + 50 + Me.Top + main_form.ToolStripContainer1.Height + ToolStripContainer1.Height
            End If
            edit_contour_dialog.StartPosition = FormStartPosition.Manual
            ' Inverse of the screen mapping: northing is n_max minus the pixels below the drawing
            ' top divided by sf. With n_min 1000, n_range 500, toolbar 25, border 0, sf 2 and y
            ' 125, north = 1500 - 100 / 2 = 1450. East is worked out the same way from e_min.
            edit_contour_dialog.north = n_min + n_range - ((y - ToolStrip1.Height - border) / sf)
            edit_contour_dialog.east = e_min + ((x - border) / sf)
            ' The elevation is taken from the status bar, which MouseMove fills from the triangle
            ' under the cursor, so a new point starts on the surface.
            If main_form.SS_Elev.Visible Then edit_contour_dialog.elevation = Val(main_form.SS_Elev.Text)
            edit_contour_dialog.ShowDialog()

            If edit_contour_dialog.DialogResult = Windows.Forms.DialogResult.OK Then
                edit_contour_dialog.save_point()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the coordinate readout once the cursor leaves the form.
    ''' </summary>
    Private Sub Contour_View_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        Main.SS_North.Text = ""
        Main.SS_East.Text = ""
    End Sub
    ''' <summary>
    ''' Shows the cursor's northing and easting in the status bar. It also shows the cut or fill
    ''' between two surfaces when that comparison is active, and the interpolated elevation of the
    ''' selected TIN.
    ''' </summary>
    Private Sub Contour_View_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        ' At least two points in cs_array, a TIN index and a selection array are needed before any
        ' lookup can run.
        If cs_array.UBound < 1 Or s_TIN = -1 Then Exit Sub
        If selected_TINs Is Nothing Then Exit Sub

        Dim x As Integer
        Dim y As Integer
        x = e.X
        y = e.Y

        Dim n As Double
        Dim e0 As Double
        Dim elev As Double
        Dim cut As Double
        Dim found_one As Boolean
        Dim index As Integer
        n = n_min + n_range - ((y - ToolStrip1.Height - border) / sf)
        e0 = e_min + ((x - border) / sf)
        Main.SS_North.Text = Format(n, ".#")
        Main.SS_East.Text = Format(e0, ".#")

        ' For cut and fill, the base surface's elevation is found first. The other surface is
        ' searched only if the base has a triangle under the cursor, and a miss on either shows No
        ' info.
        If cut_fill_valid Then
            found_one = False
            ' Linear scan of the base surface that skips triangles not marked needed. The first
            ' triangle containing the point wins, so a point on a shared edge takes the
            ' lower-indexed triangle.
            For index = 0 To TIN_info_array(cut_fill_base).Ubound_triangle
                If Not TIN_info_array(cut_fill_base).get_triangle(index).needed Then Continue For
                If inside_triangle(cut_fill_base, index, e0, n) Then
                    found_one = True
                    elev = elev_at_point(cut_fill_base, index, e0, n)
                    Exit For
                End If
            Next
            ' found_one is reset so that afterwards it reports the second surface's search alone.
            If found_one Then
                found_one = False
                For index = 0 To TIN_info_array(cut_fill_diff).Ubound_triangle
                    If Not TIN_info_array(cut_fill_diff).get_triangle(index).needed Then Continue For
                    If inside_triangle(cut_fill_diff, index, e0, n) Then
                        found_one = True
                        cut = elev_at_point(cut_fill_diff, index, e0, n)
                        Exit For
                    End If
                Next
            End If
            If Not found_one Then
                main_form.Label179.Text = "No info"
            Else
                Dim diff As Double
                diff = (Math.Abs(elev - cut))
                ' The status reads Fill when the second surface lies above the base and Cut when
                ' below, followed by the absolute difference; base 100.0 and other 102.5 give Fill
                ' with 2.5.
                If elev = cut Then
                    main_form.Label179.Text = "Same elev"
                ElseIf cut > elev Then
                    main_form.Label179.Text = Format(diff, "Fill .0")
                Else
                    main_form.Label179.Text = Format(diff, "Cut .0")
                End If
            End If
        End If

        ' The elevation readout is hidden when the count of selected TINs is not one, or when cut
        ' and fill is active and job.update_while_resizing is off. Otherwise it shows the selected
        ' TIN's elevation to two decimals, or hides when the cursor is off that surface.
        If multiple_TINs_selected() Or (cut_fill_valid And Not job.update_while_resizing) Then
            Main.SS_Elev_label.Visible = False
            Main.SS_Offset_label.Visible = False
            Main.SS_Elev.Visible = False
            Main.SS_Offset.Visible = False
        Else
            found_one = False
            For index = 0 To TIN_info_array(s_TIN).Ubound_triangle
                If Not TIN_info_array(s_TIN).get_triangle(index).needed Then Continue For
                If inside_triangle(s_TIN, index, e0, n) Then
                    found_one = True
                    Main.SS_Elev.Text = Format(elev_at_point(s_TIN, index, e0, n), ".00")
                    Exit For
                End If
            Next
            If found_one Then
                Main.SS_Elev.Visible = True
                Main.SS_Elev_label.Visible = True
            Else
                Main.SS_Elev_label.Visible = False
                Main.SS_Elev.Visible = False
            End If
        End If


    End Sub
    ''' <summary>
    ''' Tests whether (x, y) lies in a triangle of the given TIN. Each result is the cross product
    ''' of the vectors from the point to one edge's ends, positive when point and edge turn
    ''' counterclockwise in east-north. The point counts as inside only when no result is positive,
    ''' which fits triangles stored clockwise; a point on an edge gives zero and counts as inside.
    ''' Example: corners (0,0), (0,10), (10,0) with point (2,2) give -20, -60 and -20, so the point
    ''' is inside.
    ''' </summary>
    Private Function inside_triangle(ByVal s_tin As Integer, ByVal index As Integer, _
            ByVal x As Double, ByVal y As Double) As Boolean
        Dim v0 As Integer
        Dim x0 As Double
        Dim y0 As Double
        Dim v1 As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim v2 As Integer
        Dim x2 As Double
        Dim y2 As Double
        Dim result0 As Double
        Dim result1 As Double
        Dim result2 As Double
        v0 = TIN_array(s_tin)(TIN_info_array(s_tin).get_triangle(index).vertex_0)
        x0 = cs_array(v0).east
        y0 = cs_array(v0).north
        v1 = TIN_array(s_tin)(TIN_info_array(s_tin).get_triangle(index).vertex_1)
        x1 = cs_array(v1).east
        y1 = cs_array(v1).north
        v2 = TIN_array(s_tin)(TIN_info_array(s_tin).get_triangle(index).vertex_2)
        x2 = cs_array(v2).east
        y2 = cs_array(v2).north
        result0 = (x * (y0 - y1)) + (x0 * (y1 - y)) + (x1 * (y - y0))
        If result0 > 0 Then Return False
        result1 = (x * (y1 - y2)) + (x1 * (y2 - y)) + (x2 * (y - y1))
        If result1 > 0 Then Return False
        result2 = (x * (y2 - y0)) + (x2 * (y0 - y)) + (x0 * (y - y2))
        If result2 > 0 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Interpolates the surface elevation at (x, y) inside one triangle. The middle of the
    ''' triangle's elevation range leaves one corner alone on its side. triangle_at_point gives the
    ''' fraction along the edge from that lone corner to its first partner where the contour through
    ''' the point meets it, and the elevation is interpolated along that edge. A flat triangle
    ''' returns its common elevation.
    ''' </summary>
    Private Function elev_at_point(ByVal base_tin As Integer, ByVal index As Integer, _
            ByVal x As Double, ByVal y As Double) As Double
        Dim v0 As Integer
        Dim v1 As Integer
        Dim v2 As Integer
        Dim elev0 As Double
        Dim elev1 As Double
        Dim elev2 As Double
        Dim high As Double
        Dim low As Double
        Dim elev As Double
        Dim result As Double
        v0 = TIN_array(base_tin)(TIN_info_array(base_tin).get_triangle(index).vertex_0)
        v1 = TIN_array(base_tin)(TIN_info_array(base_tin).get_triangle(index).vertex_1)
        v2 = TIN_array(base_tin)(TIN_info_array(base_tin).get_triangle(index).vertex_2)
        elev0 = cs_array(v0).elevation
        elev1 = cs_array(v1).elevation
        elev2 = cs_array(v2).elevation
        high = elev0
        low = elev0
        If elev1 > high Then high = elev1
        If elev2 > high Then high = elev2
        If elev1 < low Then low = elev1
        If elev2 < low Then low = elev2
        If low = high Then Return high
        ' Using the middle of the range means one of the six cases below matches, since a lone
        ' corner then lies strictly above or strictly below it. Example: corners 10, 4 and 2 give
        ' a middle of 6, leaving corner 0 alone above; a fraction of 0.5 along edge 0-1 then gives
        ' 10 - 6 × 0.5 = 7.
        elev = (high + low) / 2
        Dim ratio As Double
        If elev0 > elev And elev1 <= elev And elev2 <= elev Then
            ratio = triangle_at_point(base_tin, index, 0, 1, 2, elev, x, y)
            result = elev0 - ((elev0 - elev1) * ratio)

        ElseIf elev1 > elev And (elev0 <= elev And elev2 <= elev) Then
            ratio = triangle_at_point(base_tin, index, 1, 0, 2, elev, x, y)
            result = elev1 - ((elev1 - elev0) * ratio)

        ElseIf elev2 > elev And (elev0 <= elev And elev1 <= elev) Then
            ratio = triangle_at_point(base_tin, index, 2, 0, 1, elev, x, y)
            result = elev2 - ((elev2 - elev0) * ratio)

        ElseIf elev0 < elev And elev1 >= elev And elev2 >= elev Then
            ratio = triangle_at_point(base_tin, index, 0, 1, 2, elev, x, y)
            result = elev0 + ((elev1 - elev0) * ratio)

        ElseIf elev1 < elev And elev0 >= elev And elev2 >= elev Then
            ratio = triangle_at_point(base_tin, index, 1, 0, 2, elev, x, y)
            result = elev1 + ((elev0 - elev1) * ratio)

        ElseIf elev2 < elev And elev0 >= elev And elev1 >= elev Then
            ratio = triangle_at_point(base_tin, index, 2, 0, 1, elev, x, y)
            result = elev2 + ((elev0 - elev2) * ratio)

        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns the fraction, from vertex0 toward vertex1, at which the line through (x, y) parallel
    ''' to the contour at elev meets edge vertex0-vertex1. On a plane, elevation is constant along
    ''' that line, so elev_at_point can use the fraction as its interpolation weight. The contour's
    ''' direction comes from where it crosses edges vertex0-vertex1 and vertex0-vertex2.
    ''' </summary>
    Private Function triangle_at_point(ByVal base_tin As Integer, ByVal index As Integer, _
            ByVal vertex0 As Integer, ByVal vertex1 As Integer, ByVal vertex2 As Integer, _
            ByVal elev As Double, ByVal x As Double, ByVal y As Double) As Double
        Dim vertex(2) As dVertex
        Dim az1 As Double
        Dim az2 As Double
        Dim az3 As Double
        Dim dist0_1 As Double
        Dim dist0_2 As Double
        Dim a1_2 As Double
        Dim dist0_3 As Double
        Dim x_int As Double
        Dim y_int As Double
        Dim x_int2 As Double
        Dim y_int2 As Double
        Dim dU As Double
        Dim dV As Double
        Dim dW As Double
        Dim dX As Double
        Dim dY As Double
        Dim dZ As Double
        Dim vv0 As Integer
        Dim vv1 As Integer
        Dim vv2 As Integer

        vv0 = TIN_array(base_tin)(TIN_info_array(base_tin).get_triangle(index).vertex_0)
        vv1 = TIN_array(base_tin)(TIN_info_array(base_tin).get_triangle(index).vertex_1)
        vv2 = TIN_array(base_tin)(TIN_info_array(base_tin).get_triangle(index).vertex_2)
        vertex(0).x = cs_array(vv0).east
        vertex(0).y = cs_array(vv0).north
        vertex(0).z = cs_array(vv0).elevation
        vertex(1).x = cs_array(vv1).east
        vertex(1).y = cs_array(vv1).north
        vertex(1).z = cs_array(vv1).elevation
        vertex(2).x = cs_array(vv2).east
        vertex(2).y = cs_array(vv2).north
        vertex(2).z = cs_array(vv2).elevation

        ' elev_at_point passes as vertex0 a corner strictly above or below both others, so from
        ' there neither of these elevation differences is zero.
        If vertex(vertex0).z - vertex(vertex1).z = 0 Then Return vertex(vertex0).z
        ' Share of the edge from vertex0 needed to reach elev, turned into a horizontal distance.
        ' z0 10, z1 2 and elev 6 give 0.5, so on a 20-unit edge the crossing lies 10 units from
        ' vertex0.
        dist0_1 = (vertex(vertex0).z - elev) / (vertex(vertex0).z - vertex(vertex1).z)
        dist0_1 *= Math.Sqrt(((vertex(vertex0).x - vertex(vertex1).x) ^ 2) + _
            (vertex(vertex0).y - vertex(vertex1).y) ^ 2)
        ' The angle comes back in degrees, with sine giving its east part and cosine its north
        ' part, so it is measured from north; the crossing is stepped out from vertex0 along the
        ' edge.
        az1 = xy_xy_to_angle(vertex(vertex0).x, vertex(vertex0).y, vertex(vertex1).x, vertex(vertex1).y)
        az1 = az1 * Math.PI / 180
        x_int = vertex(vertex0).x + Math.Sin(az1) * dist0_1
        y_int = vertex(vertex0).y + Math.Cos(az1) * dist0_1

        If vertex(vertex0).z - vertex(vertex2).z = 0 Then Return vertex(vertex0).z
        dist0_2 = (vertex(vertex0).z - elev) / (vertex(vertex0).z - vertex(vertex2).z)
        dist0_2 *= Math.Sqrt(((vertex(vertex0).x - vertex(vertex2).x) ^ 2) + _
            (vertex(vertex0).y - vertex(vertex2).y) ^ 2)
        az2 = xy_xy_to_angle(vertex(vertex0).x, vertex(vertex0).y, vertex(vertex2).x, vertex(vertex2).y)
        az2 = az2 * Math.PI / 180
        x_int2 = vertex(vertex0).x + Math.Sin(az2) * dist0_2
        y_int2 = vertex(vertex0).y + Math.Cos(az2) * dist0_2

        ' Direction of the contour line through the triangle

        az3 = xy_xy_to_angle(x_int, y_int, x_int2, y_int2)

        ' Find where the line through (x,y) parallel to the contour crosses the edge
        ' from vertex(vertex0) to vertex(vertex1)

        dU = vertex(vertex0).x
        dV = vertex(vertex0).y
        dW = vertex(vertex1).x
        dX = vertex(vertex1).y

        a1_2 = Math.Sqrt(((dU - dW) ^ 2) + ((dV - dX) ^ 2))         '--> Length of the edge

        ' A second point one unit from (x, y) along the contour direction fixes the line through
        ' the point.
        dY = x + Math.Sin(az3 * Math.PI / 180)          '--> Second point on the line through (x,y)
        dZ = y + Math.Cos(az3 * Math.PI / 180)

        'Transform to parametric representation

        Dim a As Double
        Dim b As Double
        Dim r As Double
        Dim s As Double
        Dim denom As Double
        Dim t As Double
        Dim v As Double

        ' The edge is written as vertex0 + t × (vertex0 − vertex1) and the point's line as (x, y)
        ' + v × (r, s). denom is the cross product of the two directions, and t solves for where
        ' they meet.
        a = dU - dW
        b = dV - dX

        r = x - dY
        s = y - dZ

        denom = b * r - a * s

        t = ((dU - x) * s + (y - dV) * r) / denom
        v = ((x - dU) * b + (dV - y) * a) / denom

        ' Point where the edge meets the line. t is negative when it lies toward vertex1, but only
        ' its distance from vertex0 is used.
        dW = dU + a * t                             '--> Intersection with the edge
        dX = dV + b * t

        'Determine horizontal distance from vertex(vertex0) to (dW,dX)

        dist0_3 = Math.Sqrt(((dU - dW) ^ 2) + ((dV - dX) ^ 2))

        ' Distance from vertex0 over the edge length; an intersection 5 units along a 20-unit edge
        ' returns 0.25.
        Return (dist0_3 / a1_2)              '--> This is what we wanted
    End Function

    ''' <summary>
    ''' When size and window state are unchanged and the form is not maximized, Paint only copies
    ''' redraw_bm to the window, ignoring any failure there such as no redraw_bm yet. Otherwise it
    ''' schedules a full render.
    ''' </summary>
    Private Sub Contour_View_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' size_changed records the new size as a side effect. old_width is zeroed below so that
        ' the check in draw_contour also reports the change and rebuilds the bitmaps.
        If Not size_changed() And Not Me.WindowState = FormWindowState.Maximized Then

            Try
                Dim g As Graphics = CreateGraphics()
                Try
                    g.DrawImage(redraw_bm, 0, 0)
                Finally
                    g.Dispose()
                End Try
                g = Nothing
            Catch ex As Exception

            End Try
        Else
            old_width = 0
            Timer1.Stop()
            Timer1.Interval = 50
            Timer1.Start()
        End If

    End Sub
    Private Sub Contour_View_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        resizing = True
    End Sub
    ''' <summary>
    ''' Ending a drag restarts the 50 ms timer so one render follows the final size.
    ''' </summary>
    Private Sub Contour_View_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd

        resizing = False
        Timer1.Stop()
        Timer1.Interval = 50
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Restarting the timer on each size step means a render runs only once the size has been still
    ''' for 50 ms. When a selection box exists, highlight_changed is set, and update_points returns
    ''' without rendering for as long as it stays set.
    ''' </summary>
    Private Sub Contour_View_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If resizing Then
            Timer1.Stop()
            Timer1.Interval = 50
            Timer1.Start()
        Else
            Timer1.Interval = 50
            Timer1.Start()
        End If
        If points_in_box Is Nothing Then
        Else
            highlight_changed = True
        End If

    End Sub
    ''' <summary>
    ''' Returns True and records the new values when width, height or window state differ from the
    ''' last call. The first call returns True because old_width starts at zero.
    ''' </summary>
    Private Function size_changed() As Boolean

        If Me.Width = old_width And Me.Height = old_height And Me.WindowState = old_window_state Then Return False
        old_width = Me.Width
        old_height = Me.Height
        old_window_state = Me.WindowState
        Return True
    End Function
    ''' <summary>
    ''' Entry point for a render. It returns while feature_clicked or highlight_changed is set,
    ''' passes box_changed on through local_box_changed, and replaces any running render thread with
    ''' a new one running draw_contour.
    ''' </summary>
    Public Sub update_points()

        If feature_clicked Or highlight_changed Then Exit Sub
        If box_changed Then local_box_changed = True
        Me.BackColor = job.color.aerial_back

        Dim running As System.Threading.Thread = thread1
        ' After the form closes, a running render is aborted and nothing new starts.
        If form_closed Then
            If running Is Nothing Then
            Else
                running.Abort()
            End If
        Else

            If running Is Nothing Then

            Else
                ' Only the newest render is meant to finish, so a render still running is aborted
                ' before the new thread starts, and the new thread waits until it has ended.
                running.Abort()
                running.Join()
            End If

            ' draw_contour runs on this thread and sets thread1 back to Nothing at its end, so a
            ' later call neither aborts nor joins a finished render.
            thread1 = New System.Threading.Thread(AddressOf draw_contour)
            thread1.Start()

        End If

    End Sub
    ''' <summary>
    ''' Renders one frame. It fixes the mapping, rebuilds the buffer if the size changed, and
    ''' chooses how much to re-render from the selection and the change flags. It then overlays
    ''' features and text, paints the buffer and copies it into redraw_bm.
    ''' </summary>
    Public Sub draw_contour()

        Dim invalid_flag As Boolean
        Dim index As Integer
        Dim temp_color As Color
        Dim new_rect As Rectangle
        Dim format As System.Drawing.Imaging.PixelFormat

        invalid_flag = False
        If contour_view_form Is Nothing Then
            Exit Sub
        End If
        ' A fresh window Graphics is made for each render, after the previous one is disposed,
        ' because the window may have changed since.
        If g IsNot Nothing Then g.Dispose()
        g = Nothing
        g = Me.CreateGraphics()

        ' The scale must be set before any layer renders, since every renderer maps through sf,
        ' n_0, e_0, n_max and e_min. A changed mapping (a point saved outside the extent, say)
        ' leaves the TIN and contour layers stale, so it asks for a re-render.
        Dim old_sf As Double = sf, old_n_max As Double = n_max, old_e_min As Double = e_min
        calc_sf()
        If sf <> old_sf Or n_max <> old_n_max Or e_min <> old_e_min Then local_box_changed = True

        ' If size changes, create buffer bitmap

        If size_changed() Then
            invalid_flag = True
            create_buffer_bitmap()
        Else
            Try
                b.Clear(Me.BackColor)
            Catch ex As Exception

            End Try
        End If

        ' Four cases. With no selection array the text lists are cleared. With no TIN selected a
        ' full render is also forced for the next selection. Several TINs are re-rendered on every
        ' pass, while one TIN is re-rendered only when it or the settings changed, and otherwise
        ' its cached layers are reused.
        If selected_TINs Is Nothing Then
            contour_text_array.UBound = -1
            TIN_text_array.UBound = -1
        ElseIf no_TINs_selected() Then
            contour_text_array.UBound = -1
            TIN_text_array.UBound = -1
            local_box_changed = True
        ElseIf multiple_TINs_selected() Then
            ' old_TIN is reset so that going back to one TIN counts as a change. Contour labels
            ' are cleared once here, so they build up over the TINs; render_TIN clears the
            ' point-number list on each call, leaving only the last TIN's.
            old_TIN = -1
            contour_text_array.UBound = -1
            For index = 0 To TIN_array.UBound
                If index >= selected_TINs.Length Then Exit For
                If Not selected_TINs(index) Then Continue For
                s_TIN = index
                ' elev_max and elev_range feed the colour ratio in draw_line, so they are set per
                ' TIN before its contours are drawn.
                elev_max = TIN_info_array(s_TIN).elev_max
                elev_min = TIN_info_array(s_TIN).elev_min
                elev_range = elev_max - elev_min
                create_TIN_bitmap()
                render_TIN()
                create_contour_bitmap()
                render_contour()
                ' Each TIN's layers are composited into the buffer at once, since the next TIN
                ' replaces the layer bitmaps.
                If TB_TIN.Checked = True And selected_TINs(index) = True Then b.DrawImage(contour_TIN_bm, 0, 0)
                If TB_Contour.Checked = True And selected_TINs(index) = True Then b.DrawImage(contour_bm, 0, 0)
            Next
        ElseIf selected_TIN_changed() Or invalid_flag Or interval_changed Or local_box_changed Or TIN_changed Then
            interval_changed = False
            local_box_changed = False

            ' Find TIN to work with

            For index = 0 To TIN_array.UBound
                If index < selected_TINs.Length AndAlso selected_TINs(index) Then
                    s_TIN = index
                    Exit For
                End If
            Next
            If index <= TIN_array.UBound Then
                elev_max = TIN_info_array(s_TIN).elev_max
                elev_min = TIN_info_array(s_TIN).elev_min
                elev_range = elev_max - elev_min
                create_TIN_bitmap()
                render_TIN()
                create_contour_bitmap()
                If contour_view_form Is Nothing Then Exit Sub       ' Probly closed it while it was rendering
                ' Contour labels are cleared just before render_contour refills them, so the list
                ' holds only this render's labels.
                contour_text_array.UBound = -1
                render_contour()

                If TB_TIN.Checked = True Then b.DrawImage(contour_TIN_bm, 0, 0)
                If TB_Contour.Checked = True Then b.DrawImage(contour_bm, 0, 0)

            End If

        Else

            ' General redraw
            If TB_TIN.Checked = True Then b.DrawImage(contour_TIN_bm, 0, 0)
            If TB_Contour.Checked = True Then b.DrawImage(contour_bm, 0, 0)

        End If

        ' Features are re-rendered on every pass into a fresh bitmap and drawn over the TIN and
        ' contour layers.
        create_feature_bitmap()
        If TIN_aerial_boundry_array.UBound > -1 Then
            render_features()
            b.DrawImage(contour_feature_bm, 0, 0)
        End If

        ' Draw text array

        If TB_TIN.Checked = True Then
            Dim f_TIN As New System.Drawing.Font("Tahoma", 8, FontStyle.Regular)
            Dim b_TIN As SolidBrush
            For index = 0 To TIN_text_array.UBound
                b_TIN = New SolidBrush(TIN_text_array(index).color)
                b.DrawString(TIN_text_array(index).text, f_TIN, b_TIN, CSng(TIN_text_array(index).x), CSng(TIN_text_array(index).y))
            Next
        End If

        If TB_Contour.Checked = True Then
            Dim f_contour As New System.Drawing.Font("Tahoma", 8, FontStyle.Regular)
            Dim b_contour As SolidBrush
            For index = 0 To contour_text_array.UBound
                b_contour = New SolidBrush(contour_text_array(index).color)
                b.DrawString(contour_text_array(index).text, f_contour, b_contour, CSng(contour_text_array(index).x), CSng(contour_text_array(index).y))
            Next
        End If

        ' The buffer goes to the window, then is copied into redraw_bm at the same size and pixel
        ' format for Paint.
        g.DrawImage(buff_bm, 0, 0)

        ' Make copy of buff_bm for faster Paint

        new_rect = New Rectangle(0, 0, buff_bm.Width, buff_bm.Height)
        format = buff_bm.PixelFormat
        If redraw_bm IsNot Nothing Then redraw_bm.Dispose()
        redraw_bm = buff_bm.Clone(new_rect, format)

        ' TIN_changed is cleared because this render has shown the change.
        invalid_flag = False
        TIN_changed = False
        thread1 = Nothing

    End Sub
    ''' <summary>
    ''' Chooses the screen scale and extent: the selection box when points_in_box exists, or else
    ''' the whole job. Pixels are y = n_0 + sf × (n_max − north) and x = e_0 + sf × (east − e_min).
    ''' Example: height 500 over a northing range of 250 gives 2, and width 600 over an easting
    ''' range of 400 gives 1.5. sf is therefore 1.5, so the map fills the width and 375 pixels of
    ''' the height.
    ''' </summary>
    Public Sub calc_sf()

        If points_in_box Is Nothing Then
            n_sf = CDbl(ClientSize.Height - ToolStrip1.Height - (2 * border)) / north_range
            e_sf = CDbl(ClientSize.Width - (2 * border)) / east_range
            n_max = north_max
            n_min = north_min
            n_range = north_max - north_min
            e_min = east_min
        Else
            n_sf = CDbl(ClientSize.Height - ToolStrip1.Height - (2 * border)) / (box_north_max - box_north_min)
            e_sf = CDbl(ClientSize.Width - (2 * border)) / (box_east_max - box_east_min)
            n_max = box_north_max
            n_min = box_north_min
            n_range = box_north_max - box_north_min
            e_min = box_east_min
        End If

        If n_sf < e_sf Then
            sf = n_sf
        Else
            sf = e_sf
        End If

        n_0 = CSng(border + ToolStrip1.Height)
        e_0 = CSng(border)

    End Sub
    ''' <summary>
    ''' Returns True whenever the count of selected TINs is not exactly one, so it is also True when
    ''' none is selected.
    ''' </summary>
    Public Function multiple_TINs_selected() As Boolean
        Dim index As Integer
        Dim num_sel_tins As Integer

        For index = 0 To selected_TINs.Length - 1
            If index >= selected_TINs.Length Then Exit For
            If selected_TINs(index) Then num_sel_tins = num_sel_tins + 1
        Next
        If num_sel_tins = 1 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns True when no entry of selected_TINs is set, including when the array is empty.
    ''' </summary>
    Public Function no_TINs_selected() As Boolean
        Dim index As Integer
        Dim num_sel_tins As Integer

        For index = 0 To selected_TINs.Length - 1
            If index >= selected_TINs.Length Then Exit For
            If selected_TINs(index) Then num_sel_tins = num_sel_tins + 1
        Next
        If num_sel_tins = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Finds the first selected TIN, or TIN_array.UBound + 1 when there is none. It returns True
    ''' when that differs from old_TIN, which it then updates.
    ''' </summary>
    Public Function selected_TIN_changed() As Boolean
        Dim index As Integer

        For index = 0 To TIN_array.UBound
            If selected_TINs(index) Then Exit For
        Next
        If index = old_TIN Then Return False
        old_TIN = index
        Return True
    End Function
    ''' <summary>
    ''' Replaces buff_bm and redraw_bm with bitmaps as wide as the form and as tall as the form less
    ''' the toolbar, and points b at the new buffer cleared to the background colour.
    ''' </summary>
    Public Sub create_buffer_bitmap()

        If b IsNot Nothing Then b.Dispose()
        If buff_bm IsNot Nothing Then buff_bm.Dispose()
        If redraw_bm IsNot Nothing Then redraw_bm.Dispose()
        buff_bm = Nothing
        buff_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        redraw_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        b = Graphics.FromImage(buff_bm)
        b.Clear(Me.BackColor)

    End Sub
    ''' <summary>
    ''' Recreated on each render at the buffer's size so it can be drawn over buff_bm at the origin.
    ''' </summary>
    Public Sub create_feature_bitmap()
        If contour_feature_g IsNot Nothing Then contour_feature_g.Dispose()
        If contour_feature_bm IsNot Nothing Then contour_feature_bm.Dispose()
        contour_feature_bm = Nothing
        contour_feature_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        contour_feature_bm.MakeTransparent()
        contour_feature_g = Graphics.FromImage(contour_feature_bm)
    End Sub
    ''' <summary>
    ''' Cleared to Color.Transparent after MakeTransparent, so that when this layer is composited
    ''' only the lines drawn on it later cover the buffer.
    ''' </summary>
    Public Sub create_TIN_bitmap()
        If contour_TIN_g IsNot Nothing Then contour_TIN_g.Dispose()
        If contour_TIN_bm IsNot Nothing Then contour_TIN_bm.Dispose()
        contour_TIN_bm = Nothing
        contour_TIN_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        contour_TIN_bm.MakeTransparent()
        contour_TIN_g = Graphics.FromImage(contour_TIN_bm)
        contour_TIN_g.Clear(Color.Transparent)
    End Sub
    Public Sub create_contour_bitmap()
        If contour_g IsNot Nothing Then contour_g.Dispose()
        If contour_bm IsNot Nothing Then contour_bm.Dispose()
        contour_bm = Nothing
        contour_bm = New Bitmap(Me.Width, Me.Height - ToolStrip1.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        contour_bm.MakeTransparent()
        contour_g = Graphics.FromImage(contour_bm)
        contour_g.Clear(Color.Transparent)
    End Sub
    ''' <summary>
    ''' Draws each boundary in TIN_aerial_boundry_array as pixel polylines. Point entries add one
    ''' mapped coordinate, arc entries add points every increment degrees around their centre, and a
    ''' line break draws what has been collected and starts a new run. Closing segments and hatch
    ''' fills follow for each boundary.
    ''' </summary>
    Public Sub render_features()

        Dim feature_segment As Integer
        Dim pen As Pen = Pens.Black
        Dim north_p As Integer
        Dim east_p As Integer
        Dim pts(0) As Point
        Dim count As Integer
        Dim index As Integer
        Dim l_feature As Integer
        Dim l_boundry As Integer
        Dim boundry As c_boundry
        Dim z As Integer
        Dim v As Integer
        Dim radius As Double
        Dim az As Double
        Dim circumfrence As Double
        Dim x As Double
        Dim y As Double
        Dim centerE As Double
        Dim centerN As Double
        Dim contact_E As Double
        Dim contact_N As Double
        Dim r_az As Double
        Dim CP_E As Double
        Dim CP_N As Double
        Dim CurvePointE As Double
        Dim CurvePointN As Double
        Dim west As Integer
        Dim east As Integer
        Dim north As Integer
        Dim south As Integer
        Dim pnt As Integer
        Dim hatchbrush As System.Drawing.Drawing2D.HatchBrush

        For index = 0 To TIN_aerial_boundry_array.UBound
            l_feature = TIN_aerial_boundry_array(index).feature
            l_boundry = TIN_aerial_boundry_array(index).boundry
            ' Entries whose boundary index lies past the feature's boundaries are skipped.
            If l_boundry > feature_array(l_feature).UBound_boundrys Then Continue For
            boundry = feature_array(l_feature)(0)(l_boundry)

            ' Put points on contours list

            Dim firstTF As Boolean

            firstTF = False
            feature_segment = -1

            pen = New Pen(boundry.color, boundry.pen_width)
            For z = 0 To boundry.UBound_points
                If boundry(z).segment = e_feature_point_type.line_break Then
                    ' DrawLines needs at least two points, so a run is drawn only when
                    ' feature_segment, its last index, is above zero; the array is then refilled
                    ' from index 0.
                    If feature_segment > 0 Then contour_feature_g.DrawLines(pen, pts)
                    feature_segment = -1

                ElseIf boundry(z).segment = e_feature_point_type.point Then
                    v = boundry(z).index
                    north_p = CInt(n_0 + (sf * (n_max - cs_array(v).north)))
                    east_p = CInt(e_0 + (sf * (cs_array(v).east - e_min)))
                    feature_segment = feature_segment + 1
                    ReDim Preserve pts(feature_segment)
                    pts(feature_segment).X = east_p
                    pts(feature_segment).Y = north_p

                ElseIf boundry(z).segment = e_feature_point_type.curve_CW Then
                    pnt = boundry(z).index
                    centerE = cs_curves_array(pnt).center.east
                    centerN = cs_curves_array(pnt).center.north
                    CP_E = cs_curves_array(pnt).pc.east
                    CP_N = cs_curves_array(pnt).pc.north
                    r_az = xy_xy_to_angle(centerE, centerN, CP_E, CP_N)
                    radius = Math.Pow((Math.Pow((centerE - CP_E), 2)) + (Math.Pow((centerN - CP_N), 2)), 0.5)
                    east = CInt(e_0 + (sf * (CP_E - e_min)))
                    north = CInt(n_0 + (sf * (n_max - CP_N)))

                    ' Clockwise arcs start at the azimuth of the PC from the centre and step up by
                    ' increment until they cover degree. Azimuth 30, degree 10 and step 2 give
                    ' points at 30, 32 … 40, six in all.
                    For x = r_az To r_az + cs_curves_array(pnt).degree Step increment

                        az = degrees_to_radians(x)
                        contact_E = centerE + Math.Sin(az) * radius
                        contact_N = centerN + Math.Cos(az) * radius
                        west = CInt(e_0 + (sf * (contact_E - e_min)))
                        north = CInt(n_0 + (sf * (n_max - contact_N)))

                        feature_segment = feature_segment + 1
                        ReDim Preserve pts(feature_segment)
                        pts(feature_segment).X = west
                        pts(feature_segment).Y = north

                    Next

                ElseIf boundry(z).segment = e_feature_point_type.curve_CCW Then

                    pnt = boundry(z).index
                    centerE = cs_curves_array(pnt).center.east
                    centerN = cs_curves_array(pnt).center.north
                    CurvePointE = cs_curves_array(pnt).pt.east
                    CurvePointN = cs_curves_array(pnt).pt.north
                    r_az = xy_xy_to_angle(centerE, centerN, CurvePointE, CurvePointN)
                    radius = Math.Pow((Math.Pow((centerE - CurvePointE), 2)) + (Math.Pow((centerN - CurvePointN), 2)), 0.5)
                    east = CInt(e_0 + (sf * (CurvePointE - e_min)))
                    north = CInt(n_0 + (sf * (n_max - CurvePointN)))

                    ' Counter-clockwise arcs start at the azimuth of pt and step down by the same
                    ' amount.
                    For x = r_az To r_az - cs_curves_array(pnt).degree Step 0 - increment

                        az = degrees_to_radians(x)
                        contact_E = centerE + Math.Sin(az) * radius
                        contact_N = centerN + Math.Cos(az) * radius
                        west = CInt(e_0 + (sf * (contact_E - e_min)))
                        north = CInt(n_0 + (sf * (n_max - contact_N)))

                        feature_segment = feature_segment + 1
                        ReDim Preserve pts(feature_segment)
                        pts(feature_segment).X = west
                        pts(feature_segment).Y = north

                    Next

                End If

            Next

            ' The run left open at the end is drawn, and a closing segment back to the first point
            ' is added when ok_to_calculate_area accepts this boundary.
            If feature_segment > 0 Then contour_feature_g.DrawLines(pen, pts)
            If feature_segment > 0 And Edit_dialog.ok_to_calculate_area(l_feature, 0, l_boundry) Then contour_feature_g.DrawLine(pen, pts(feature_segment), pts(0))

            ' Shade closed polys

            If feature_array(l_feature)(0)(l_boundry).closed_boundry Then
                If feature_array(l_feature)(0)(l_boundry).area > 0 Then
                    If feature_array(l_feature)(0)(l_boundry).hatch <> -1 Then
                        hatchbrush = New System.Drawing.Drawing2D.HatchBrush(feature_array(l_feature)(0)(l_boundry).hatch, feature_array(l_feature)(0)(l_boundry).color, System.Drawing.Color.Transparent)
                        contour_feature_g.FillPolygon(hatchbrush, pts)
                    End If
                End If
            End If
            pen.Dispose()

        Next

    End Sub
    ''' <summary>
    ''' Draws the contours of s_TIN one triangle at a time. For each triangle it tries elevations
    ''' from the highest multiple of interval at or below its top corner down to its lowest corner,
    ''' and the corner lying alone on one side picks which edges draw_line crosses. Example with
    ''' corners 12.3, 7.1, 9.8 and interval 2: at 12 and 10 corner 0 is alone above, at 8 corner 1
    ''' is alone below, and 6 is under 7.1, which ends the loop.
    ''' </summary>
    Public Sub render_contour()

        Dim elev As Double
        Dim elev0 As Double
        Dim elev1 As Double
        Dim elev2 As Double
        Dim high As Double
        Dim low As Double
        Dim index As Integer

        text_spacing_array.UBound = -1
        ' With zero or a negative interval the loop below would never step under the lowest
        ' corner, so contours are skipped.
        If interval <= 0 Then Exit Sub
        For index = 0 To TIN_info_array(s_TIN).Ubound_triangle
            If Not TIN_info_array(s_TIN).get_triangle(index).needed Then Continue For
            elev0 = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_0)).elevation
            elev1 = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_1)).elevation
            elev2 = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_2)).elevation
            high = elev0
            low = elev0
            If elev1 > high Then high = elev1
            If elev2 > high Then high = elev2
            If elev1 < low Then low = elev1
            If elev2 < low Then low = elev2
            elev = Math.Floor(high / interval) * interval
            Do Until elev < low
                ' A contour exactly at a corner elevation is drawn only when other corners lie
                ' strictly on each side of it. One that touches only the top or only the bottom
                ' corner matches no case, and nothing is drawn.
                If elev0 > elev And elev1 <= elev And elev2 <= elev Then
                    draw_line(index, 0, 1, 2, elev)
                ElseIf elev1 > elev And (elev0 <= elev And elev2 <= elev) Then
                    draw_line(index, 1, 0, 2, elev)
                ElseIf elev2 > elev And (elev0 <= elev And elev1 <= elev) Then
                    draw_line(index, 2, 0, 1, elev)
                ElseIf elev0 < elev And elev1 >= elev And elev2 >= elev Then
                    draw_line(index, 0, 1, 2, elev)
                ElseIf elev1 < elev And elev0 >= elev And elev2 >= elev Then
                    draw_line(index, 1, 0, 2, elev)
                ElseIf elev2 < elev And elev0 >= elev And elev1 >= elev Then
                    draw_line(index, 2, 0, 1, elev)
                End If
                elev = elev - interval
            Loop
        Next

    End Sub
    ''' <summary>
    ''' Draws the three edges of each needed triangle of s_TIN in blue on the TIN layer. It then
    ''' queues the edge points' numbers in TIN_text_array at their pixel positions for draw_contour
    ''' to draw over the layers.
    ''' </summary>
    Public Sub render_TIN()
        Dim pen As Pen
        Dim index As Integer
        Dim n_p0 As Integer
        Dim e_p0 As Integer
        Dim n_1 As Integer
        Dim e_1 As Integer
        Dim n_2 As Integer
        Dim e_2 As Integer
        Dim vertex0 As Integer
        Dim vertex1 As Integer
        Dim vertex2 As Integer
        Dim elev As Integer

        pen = New Pen(Color.Blue, 1)
        For index = 0 To TIN_info_array(s_TIN).Ubound_triangle
            If Not TIN_info_array(s_TIN).get_triangle(index).needed Then Continue For
            vertex0 = TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_0)
            vertex1 = TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_1)
            vertex2 = TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_2)
            n_p0 = CInt(n_0 + (sf * (n_max - cs_array(vertex0).north)))
            e_p0 = CInt(e_0 + (sf * (cs_array(vertex0).east - e_min)))
            n_1 = CInt(n_0 + (sf * (n_max - cs_array(vertex1).north)))
            e_1 = CInt(e_0 + (sf * (cs_array(vertex1).east - e_min)))
            n_2 = CInt(n_0 + (sf * (n_max - cs_array(vertex2).north)))
            e_2 = CInt(e_0 + (sf * (cs_array(vertex2).east - e_min)))

            contour_TIN_g.DrawLine(pen, e_p0, n_p0, e_1, n_1)
            contour_TIN_g.DrawLine(pen, e_1, n_1, e_2, n_2)
            contour_TIN_g.DrawLine(pen, e_p0, n_p0, e_2, n_2)
        Next

        ' Draw edge points

        TIN_text_array.UBound = -1
        For index = 0 To TIN_info_array(s_TIN).Ubound_edge_points

            TIN_text_array.UBound = TIN_text_array.UBound + 1
            ' Here elev holds a point index read from TIN_info_array, used to look up the point in
            ' cs_array.
            elev = TIN_info_array(s_TIN)(index)
            n_p0 = CInt(n_0 + (sf * (n_max - cs_array(elev).north)))
            e_p0 = CInt(e_0 + (sf * (cs_array(elev).east - e_min)))
            TIN_text_array(TIN_text_array.UBound).text = Str(cs_array(elev).number)
            TIN_text_array(TIN_text_array.UBound).color = Color.Blue
            TIN_text_array(TIN_text_array.UBound).y = n_p0
            TIN_text_array(TIN_text_array.UBound).x = e_p0

        Next

    End Sub
    ''' <summary>
    ''' Draws one contour segment across a triangle, with ends where elevation elev crosses the
    ''' edges from the lone corner vertex0 to vertex1 and to vertex2. It also chooses the colour and
    ''' the pen width, and places an elevation label at the first end when spacing allows.
    ''' </summary>
    Public Sub draw_line(ByVal index As Integer, ByVal vertex0 As Integer, _
            ByVal vertex1 As Integer, ByVal vertex2 As Integer, ByVal elev As Double)

        Dim dist0_1 As Double
        Dim dist0_2 As Double
        Dim ratio As Double
        Dim line_color As Color
        Dim pen As Pen
        Dim penwidth As Integer
        Dim n_p0 As Integer
        Dim e_p0 As Integer
        Dim n_1 As Integer
        Dim e_1 As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim az1 As Double
        Dim az2 As Double

        ' ratio is the contour's place in the TIN's elevation range, (elev − elev_min) / range.
        ' With a range of 100 to 200 and elev 185 it is 0.85, which is IndianRed in ten colours
        ' and Red in four.
        ratio = (elev_max - elev) / elev_range
        ratio = 1 - ratio

        ' With several TINs selected, or in TIN colour mode, lines take their TIN's colour so
        ' surfaces can be told apart.
        If multiple_TINs_selected() Or colors = c_contour_color.TIN Then
            line_color = TIN_array(s_TIN).color
        ElseIf colors = c_contour_color.Ten_colors Then
            If ratio > 0.9 Then
                line_color = Color.Red
            ElseIf ratio > 0.8 Then
                line_color = Color.IndianRed
            ElseIf ratio > 0.7 Then
                line_color = Color.Yellow
            ElseIf ratio > 0.6 Then
                line_color = Color.YellowGreen
            ElseIf ratio > 0.5 Then
                line_color = Color.Brown
            ElseIf ratio > 0.4 Then
                line_color = Color.Aqua
            ElseIf ratio > 0.3 Then
                line_color = Color.LightBlue
            ElseIf ratio > 0.2 Then
                line_color = Color.Blue
            ElseIf ratio > 0.1 Then
                line_color = Color.BlueViolet
            Else
                line_color = Color.Violet
            End If
        ElseIf colors = c_contour_color.Four_colors Then
            If ratio > 0.75 Then
                line_color = Color.Red
            ElseIf ratio > 0.5 Then
                line_color = Color.Brown
            ElseIf ratio > 0.25 Then
                line_color = Color.Blue
            Else
                line_color = Color.Violet
            End If
        End If

        ' c_Vertex takes the triangle's corners so that vertex0, vertex1 and vertex2, which are
        ' positions 0 to 2, can pick them in any order.
        c_Vertex(0).x = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_0)).east
        c_Vertex(0).y = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_0)).north
        c_Vertex(0).z = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_0)).elevation
        c_Vertex(1).x = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_1)).east
        c_Vertex(1).y = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_1)).north
        c_Vertex(1).z = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_1)).elevation
        c_Vertex(2).x = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_2)).east
        c_Vertex(2).y = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_2)).north
        c_Vertex(2).z = cs_array(TIN_array(s_TIN)(TIN_info_array(s_TIN).get_triangle(index).vertex_2)).elevation

        ' render_contour calls with vertex0 strictly on one side of elev and the other corners on
        ' the other side or on it, so from there neither difference is zero.
        If c_Vertex(vertex0).z - c_Vertex(vertex1).z = 0 Then Exit Sub
        ' Example: z0 12.3, z1 7.1 and elev 10 give 2.3 / 5.2 ≈ 0.44 of the edge length from
        ' vertex0.
        dist0_1 = (c_Vertex(vertex0).z - elev) / (c_Vertex(vertex0).z - c_Vertex(vertex1).z)
        dist0_1 *= Math.Sqrt(((c_Vertex(vertex0).x - c_Vertex(vertex1).x) ^ 2) + (c_Vertex(vertex0).y - c_Vertex(vertex1).y) ^ 2)
        az1 = xy_xy_to_angle(c_Vertex(vertex0).x, c_Vertex(vertex0).y, c_Vertex(vertex1).x, c_Vertex(vertex1).y)
        az1 = az1 * Math.PI / 180
        x1 = c_Vertex(vertex0).x + (Math.Sin(az1) * dist0_1)
        y1 = c_Vertex(vertex0).y + (Math.Cos(az1) * dist0_1)

        If c_Vertex(vertex0).z - c_Vertex(vertex2).z = 0 Then Exit Sub
        dist0_2 = (c_Vertex(vertex0).z - elev) / (c_Vertex(vertex0).z - c_Vertex(vertex2).z)
        dist0_2 *= Math.Sqrt(((c_Vertex(vertex0).x - c_Vertex(vertex2).x) ^ 2) + (c_Vertex(vertex0).y - c_Vertex(vertex2).y) ^ 2)
        az2 = xy_xy_to_angle(c_Vertex(vertex0).x, c_Vertex(vertex0).y, c_Vertex(vertex2).x, c_Vertex(vertex2).y)
        az2 = az2 * Math.PI / 180
        x2 = c_Vertex(vertex0).x + (Math.Sin(az2) * dist0_2)
        y2 = c_Vertex(vertex0).y + (Math.Cos(az2) * dist0_2)

        ' Both crossings pass through the same mapping as render_TIN, so contours line up with the
        ' triangle edges.
        n_p0 = CInt(n_0 + (sf * (n_max - y1)))
        e_p0 = CInt(e_0 + (sf * (x1 - e_min)))
        n_1 = CInt(n_0 + (sf * (n_max - y2)))
        e_1 = CInt(e_0 + (sf * (x2 - e_min)))

        ' With several TINs each uses its own line width; a single TIN uses 1 pixel, and index
        ' contours add one more.
        If multiple_TINs_selected() Then
            penwidth = TIN_array(s_TIN).line_width
        Else
            penwidth = 1
        End If

        ' A label goes at the first crossing when every line is labelled, or on index contours
        ' otherwise, and then only if text_spacing_ok accepts the spot. Zero is written as 0
        ' because the # pattern would leave it empty, and intervals under 1 show one decimal.
        If label_every_line Then
            If text_spacing_ok(elev, n_p0, e_p0) = True Then
                If elev = 0 Then
                    contour_text_array.UBound = contour_text_array.UBound + 1
                    If multiple_TINs_selected() Then
                        contour_text_array(contour_text_array.UBound).color = System.Drawing.Color.FromArgb(TIN_array(s_TIN).color.ToArgb)
                    Else
                        contour_text_array(contour_text_array.UBound).color = Color.Black
                    End If
                    contour_text_array(contour_text_array.UBound).text = "0"
                    contour_text_array(contour_text_array.UBound).x = e_p0
                    contour_text_array(contour_text_array.UBound).y = n_p0
                Else
                    If interval < 1 Then
                        contour_text_array.UBound = contour_text_array.UBound + 1
                        If multiple_TINs_selected() Then
                            contour_text_array(contour_text_array.UBound).color = System.Drawing.Color.FromArgb(TIN_array(s_TIN).color.ToArgb)
                        Else
                            contour_text_array(contour_text_array.UBound).color = Color.Black
                        End If
                        contour_text_array(contour_text_array.UBound).text = Format(elev, "#.0")
                        contour_text_array(contour_text_array.UBound).x = e_p0
                        contour_text_array(contour_text_array.UBound).y = n_p0
                    Else
                        contour_text_array.UBound = contour_text_array.UBound + 1
                        If multiple_TINs_selected() Then
                            contour_text_array(contour_text_array.UBound).color = System.Drawing.Color.FromArgb(TIN_array(s_TIN).color.ToArgb)
                        Else
                            contour_text_array(contour_text_array.UBound).color = Color.Black
                        End If
                        contour_text_array(contour_text_array.UBound).text = Format(elev, "#.")
                        contour_text_array(contour_text_array.UBound).x = e_p0
                        contour_text_array(contour_text_array.UBound).y = n_p0
                    End If
                End If
            End If
            pen = New Pen(line_color, penwidth)
            contour_g.DrawLine(pen, e_p0, n_p0, e_1, n_1)
        Else
            ' Without every-line labelling, index contours get the labels and a pen one pixel
            ' wider than ordinary lines.
            If fifth_contour(elev) Then
                If text_spacing_ok(elev, n_p0, e_p0) = True Then
                    If elev = 0 Then
                        contour_text_array.UBound = contour_text_array.UBound + 1
                        If multiple_TINs_selected() Then
                            contour_text_array(contour_text_array.UBound).color = System.Drawing.Color.FromArgb(TIN_array(s_TIN).color.ToArgb)
                        Else
                            contour_text_array(contour_text_array.UBound).color = Color.Black
                        End If
                        contour_text_array(contour_text_array.UBound).text = "0"
                        contour_text_array(contour_text_array.UBound).x = e_p0
                        contour_text_array(contour_text_array.UBound).y = n_p0
                    Else
                        If interval < 1 Then
                            contour_text_array.UBound = contour_text_array.UBound + 1
                            If multiple_TINs_selected() Then
                                contour_text_array(contour_text_array.UBound).color = System.Drawing.Color.FromArgb(TIN_array(s_TIN).color.ToArgb)
                            Else
                                contour_text_array(contour_text_array.UBound).color = Color.Black
                            End If
                            contour_text_array(contour_text_array.UBound).text = Format(elev, "#.0")
                            contour_text_array(contour_text_array.UBound).x = e_p0
                            contour_text_array(contour_text_array.UBound).y = n_p0
                        Else
                            contour_text_array.UBound = contour_text_array.UBound + 1
                            If multiple_TINs_selected() Then
                                contour_text_array(contour_text_array.UBound).color = System.Drawing.Color.FromArgb(TIN_array(s_TIN).color.ToArgb)
                            Else
                                contour_text_array(contour_text_array.UBound).color = Color.Black
                            End If
                            contour_text_array(contour_text_array.UBound).text = Format(elev, "#.")
                            contour_text_array(contour_text_array.UBound).x = e_p0
                            contour_text_array(contour_text_array.UBound).y = n_p0
                        End If
                    End If
                End If
                pen = New Pen(line_color, penwidth + 1)
                contour_g.DrawLine(pen, e_p0, n_p0, e_1, n_1)
            Else
                pen = New Pen(line_color, penwidth)
                contour_g.DrawLine(pen, e_p0, n_p0, e_1, n_1)
            End If
        End If
        pen.Dispose()


    End Sub
    ''' <summary>
    ''' Index contours are whole multiples of five intervals, counted from zero; interval 2 makes 0,
    ''' 10, 20 and so on index lines. The elevation is first rounded to a whole number of intervals.
    ''' </summary>
    Public Function fifth_contour(ByVal elev As Double) As Boolean

        If CLng(Math.Round(elev / interval)) Mod 5 = 0 Then
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Accepts a label spot for elevation elev only when no earlier accepted label of that
    ''' elevation lies within min(form height, width) / density pixels, and records each accepted
    ''' spot. Example: an 800 by 600 form at density 10 gives 60 pixels, so a spot 50 pixels from
    ''' another label of the same elevation is refused.
    ''' </summary>
    Public Function text_spacing_ok(ByVal elev As Double, ByVal north As Integer, ByVal east As Integer) As Boolean

        Dim new_text_spacing As Double
        Dim found_text As Boolean
        Dim diff As Double
        Dim pnt1 As Point
        Dim pnt2 As Point
        Dim index As Integer
        Dim index2 As Integer

        pnt1.X = east
        pnt1.Y = north
        found_text = False
        Dim too_close As Boolean

        If text_spacing_array.UBound = -1 Then
            found_text = False
        Else
            For index = 0 To text_spacing_array.UBound
                If elev = text_spacing_array(index) Then
                    found_text = True
                    Exit For
                End If
            Next
        End If

        ' A new elevation gets its own entry, so the loop below is sure to find an entry and
        ' return from within it.
        If Not found_text Then
            text_spacing_array.UBound = text_spacing_array.UBound + 1
            text_spacing_array(text_spacing_array.UBound) = elev
        End If

        ' Spacing follows the smaller side of the form, so labels thin out as the window shrinks.
        new_text_spacing = Math.Min(Me.Height, Me.Width) / density

        For index = 0 To text_spacing_array.UBound
            If elev = text_spacing_array(index) Then

                ' With no label yet at this elevation, the spot is accepted without a distance
                ' check.
                If text_spacing_array.get_text_points(index).UBound = -1 Then
                    too_close = False
                Else

                    For index2 = 0 To text_spacing_array.get_text_points(index).UBound
                        pnt2 = text_spacing_array.get_text_points(index)(index2)

                        ' Calculate distance
                        diff = (((pnt2.X - east) ^ 2) + ((pnt2.Y - north) ^ 2)) ^ 0.5
                        If diff < new_text_spacing Then
                            too_close = True
                        End If

                    Next

                End If
                ' One label of the same elevation closer than the spacing is enough to refuse the
                ' spot. Accepted spots are appended so later labels keep their distance from them
                ' too.
                If too_close Then
                    Return False
                Else   ' Distance is ok, so record this location
                    text_spacing_array.get_text_points(index).UBound = _
                    text_spacing_array.get_text_points(index).UBound + 1
                    text_spacing_array.get_text_points(index)(text_spacing_array.get_text_points(index).UBound) = pnt1
                    Return True
                End If

            End If
        Next

    End Function

    ''' <summary>
    ''' Toggles the TIN layer and asks for a render soon. With no other change, draw_contour just
    ''' recomposites the cached layers.
    ''' </summary>
    Private Sub TB_TIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_TIN.Click

        TB_TIN.Checked = Not TB_TIN.Checked
        Timer1.Interval = 10
        Timer1.Start()

    End Sub
    Private Sub TB_Contour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Contour.Click

        TB_Contour.Checked = Not TB_Contour.Checked
        Timer1.Interval = 10
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Val reads a leading number and gives 0 for text without one, which turns contours off. The
    ''' value is stored in the job and forces a re-render.
    ''' </summary>
    Private Sub TB_Interval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Interval.TextChanged

        If loading Then Exit Sub
        interval = Val(TB_Interval.Text)
        job.contour_interval = interval
        interval_changed = True
        Timer1.Interval = 10
        Timer1.Start()

    End Sub
    Private Sub TB_label_every_line_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_label_every_line.Click

        TB_label_every_line.Checked = Not TB_label_every_line.Checked
        label_every_line = TB_label_every_line.Checked
        interval_changed = True
        Timer1.Interval = 10
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Text other than High, Med or Low leaves density as it was. The change forces a re-render so
    ''' labels are spaced again.
    ''' </summary>
    Private Sub TB_Density_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Density.TextChanged

        Select Case TB_Density.Text
            Case Is = "High"
                density = 20
            Case Is = "Med"
                density = 10
            Case Is = "Low"
                density = 5
        End Select

        interval_changed = True
        Timer1.Interval = 10
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Indexes 0, 1 and 2 select TIN, four and ten colours; the change forces a re-render.
    ''' </summary>
    Private Sub TB_Colors_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Colors.TextChanged

        Select Case TB_Colors.SelectedIndex
            Case Is = 0
                colors = c_contour_color.TIN
            Case Is = 1
                colors = c_contour_color.Four_colors
            Case Is = 2
                colors = c_contour_color.Ten_colors
        End Select
        interval_changed = True
        Timer1.Interval = 10
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' The legend flags are read by PrintPage; the bottom and right buttons work as a pair with one
    ''' checked at a time.
    ''' </summary>
    Private Sub tb_Legend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_Legend.Click
        tb_Legend.Checked = Not tb_Legend.Checked
    End Sub
    Private Sub tb_Bottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_Bottom.Click
        tb_Bottom.Checked = True
        tb_Right.Checked = False
    End Sub
    Private Sub tb_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_Right.Click
        tb_Right.Checked = True
        tb_Bottom.Checked = False
    End Sub
    ''' <summary>
    ''' The timer is stopped first so that each start leads to one render, however many events
    ''' restarted it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        update_points()
    End Sub

    ''' <summary>
    ''' Shows page setup for PrintDocument1 with the current orientation. On OK the chosen
    ''' orientation is kept for later prints and previews.
    ''' </summary>
    Public Sub print_setup()

        PageSetupDialog1.Document = PrintDocument1
        get_print_oriention()

        PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings
        PageSetupDialog1.PrinterSettings = PrintDocument1.PrinterSettings

        If PageSetupDialog1.ShowDialog() <> DialogResult.OK Then
            Return
        End If
        print_setup_used = True
        contour_landscape = PageSetupDialog1.PageSettings.Landscape
        PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        PrintDocument1.PrinterSettings = PageSetupDialog1.PrinterSettings

    End Sub
    ''' <summary>
    ''' Sends the page to the printer with the orientation from get_print_oriention.
    ''' </summary>
    Public Sub print()
        PrintDocument1.DocumentName = "Contour View"
        ' Mono's preview leaves its own controller on the document, which would print nothing.
        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        get_print_oriention()
        PrintDocument1.Print()
    End Sub
    Public Sub preview()
        PrintPreviewDialog1.Document = PrintDocument1
        get_print_oriention()
        PrintPreviewDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Until page setup is used, orientation follows the extent shown: taller than wide prints
    ''' portrait, otherwise landscape. A northing range of 800 with an easting range of 500 gives
    ''' portrait, and equal ranges give landscape.
    ''' </summary>
    Public Sub get_print_oriention()

        If Not print_setup_used Then
            If points_in_box Is Nothing Then
                If north_range > east_range Then
                    PrintDocument1.DefaultPageSettings.Landscape = False
                Else
                    PrintDocument1.DefaultPageSettings.Landscape = True
                End If
            Else
                If box_north_max - box_north_min > box_east_max - box_east_min Then
                    PrintDocument1.DefaultPageSettings.Landscape = False
                Else
                    PrintDocument1.DefaultPageSettings.Landscape = True
                End If
            End If
        Else
            PrintDocument1.DefaultPageSettings.Landscape = contour_landscape
        End If

    End Sub
    ''' <summary>
    ''' Prints one page. It sets the printer origin from the margins, lays out the optional legend
    ''' at the bottom or right and shrinks the map area to suit, and fixes the scale. It then clips
    ''' to the map area, clears it white, and draws features, selected TINs and contours with the
    ''' same rules as the screen.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim pen As Pen
        Dim index As Integer
        Dim region As Region
        Dim scale_y As Integer
        Dim scale_x As Integer
        Dim east As Double
        Dim north As Double
        Dim easting As Double
        Dim northing As Double
        Dim x_int As Integer
        Dim y_int As Integer
        Dim label As String
        Dim row As Integer
        Dim column As Integer
        Dim brush As Brush
        Dim x As Double
        Dim y As Double
        Dim east_p As Integer
        Dim north_p As Integer
        Dim font As System.Drawing.Font
        Dim print_font As System.Drawing.Font
        Dim x_x As Integer
        Dim x_y As Integer
        Dim radius As Double
        Dim az As Double
        Dim circumfrence As Double
        Dim centerE As Double
        Dim centerN As Double
        Dim contact_E As Double
        Dim contact_N As Double
        Dim r_az As Double
        Dim CP_E As Double
        Dim CP_N As Double
        Dim CurvePointE As Double
        Dim CurvePointN As Double
        Dim west As Integer
        Dim east_C As Integer
        Dim north_C As Integer
        Dim south As Integer
        Dim pnt As Integer
        Dim pts(0) As Point
        Dim path As System.Drawing.Drawing2D.GraphicsPath
        Dim contour_left_margin As Integer
        Dim contour_top_margin As Integer
        Dim enSF As Double
        Dim noSF As Double
        Dim temp_sf As Double
        Dim temp_color As Color
        Dim hatchbrush As System.Drawing.Drawing2D.HatchBrush
        Dim temp_string As String
        Dim label_y As Integer
        Dim label_x As Integer
        Dim l_feature As Integer
        Dim l_boundry As Integer
        Dim boundry As c_boundry
        Dim complete_boundryTF As Boolean
        Dim feature_segment As Integer
        Dim z As Integer
        Dim v As Integer
        Dim v0 As Integer
        Dim v1 As Integer
        Dim v2 As Integer
        Dim tn_0 As Integer
        Dim te_0 As Integer
        Dim tn_1 As Integer
        Dim te_1 As Integer
        Dim tn_2 As Integer
        Dim te_2 As Integer
        Dim elev As Double
        Dim elev0 As Double
        Dim elev1 As Double
        Dim elev2 As Double
        Dim high As Double
        Dim low As Double


        column = 0
        print_font = New System.Drawing.Font("Tahoma", 6, FontStyle.Regular)
        font = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)

        p = e.Graphics
        ' Drawing is in printer pixels, so margins in hundredths of an inch are multiplied by Dpi
        ' / 100; a margin of 50 at 600 dpi is 300 pixels.
        p.PageUnit = GraphicsUnit.Pixel
        ' Printed line widths are DpiX / job.pen_width per unit of width, as in the aerial view.
        pen_divisor = job.pen_width
        path = New System.Drawing.Drawing2D.GraphicsPath

        ' Get margins

        x_0 = CInt(PrintDocument1.DefaultPageSettings.Margins.Left * p.DpiX / 100)
        y_0 = CInt(PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100)

        brush = New SolidBrush(job.color.highlight)

        ' Bottom legend: rows stack upward from the bottom margin, features first, then TINs, then
        ' the scale and owner lines, and the map ends 0.2 inch above the top row.
        If tb_Legend.Checked Then
            If tb_Bottom.Checked Then
                x_int = x_0
                If PrintDocument1.DefaultPageSettings.Landscape = False Then
                    ' The page height comes from PaperSize.Height in portrait and from
                    ' PaperSize.Width in landscape, the two being swapped for a turned page.
                    y_int = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom
                Else
                    y_int = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom
                End If

                y_int = CInt(y_int * p.DpiY / 100)
                ' Rows are placed from the bottom up, so the reverse loop leaves the features
                ' reading top to bottom in their stored order.
                For index = TIN_aerial_boundry_array.UBound To 0 Step -1
                    l_feature = TIN_aerial_boundry_array(index).feature
                    l_boundry = TIN_aerial_boundry_array(index).boundry

                    label = feature_array(l_feature).get_boundry_name(l_boundry)
                    p.DrawString(label, font, brush, x_int, y_int)
                    ' Closed boundaries show a line or hatch swatch and their area in square feet
                    ' or metres, with job.dec_string giving the decimals; open ones show a line
                    ' swatch.
                    If feature_array(l_feature)(column)(l_boundry).closed_boundry Then
                        If feature_array(l_feature)(column)(l_boundry).hatch = -1 Then
                            pen = New Pen(feature_array(l_feature)(column)(l_boundry).color, feature_array(l_feature)(column)(l_boundry).pen_width * p.DpiX / pen_divisor)
                            p.DrawLine(pen, CSng(x_int + (1.5 * p.DpiX)), CSng(y_int + (0.1 * p.DpiY)), CSng(x_int + (2.5 * p.DpiX)), CSng(y_int + (0.1 * p.DpiY)))
                        Else
                            hatchbrush = New System.Drawing.Drawing2D.HatchBrush(feature_array(l_feature)(column)(l_boundry).hatch, feature_array(l_feature)(column)(l_boundry).color, System.Drawing.Color.Transparent)
                            p.FillRectangle(hatchbrush, CInt(x_int + (1.5 * p.DpiX)), CInt(y_int + (0.02 * p.DpiY)), p.DpiX, CInt(p.DpiY * 0.1))
                        End If
                        temp_string = "Area = " & Format(feature_array(l_feature)(column)(l_boundry).area, "#0." & job.dec_string)
                        If job.units = e_unittype.Feet Then
                            temp_string = temp_string & " sq Feet"
                        Else
                            temp_string = temp_string & " sq Meters"
                        End If
                        p.DrawString(temp_string, font, brush, CInt(x_int + (3 * p.DpiX)), y_int)
                    Else
                        pen = New Pen(feature_array(l_feature)(column)(l_boundry).color, feature_array(l_feature)(column)(l_boundry).pen_width * p.DpiX / pen_divisor)
                        p.DrawLine(pen, CSng(x_int + (1.5 * p.DpiX)), CSng(y_int + (0.1 * p.DpiY)), CSng(x_int + (2.5 * p.DpiX)), CSng(y_int + (0.1 * p.DpiY)))
                    End If
                    y_int = y_int - CInt(p.DpiY * 0.15)
                Next
                ' Each selected TIN gets a row with a swatch that matches how its contours are
                ' coloured.
                For index = TIN_array.UBound To 0 Step -1

                    If selected_TINs Is Nothing Then
                        Continue For
                    End If
                    If index < selected_TINs.Length AndAlso selected_TINs(index) Then
                        label = TIN_array(index).name
                        p.DrawString(label, font, brush, x_int, y_int)
                        pen = New Pen(TIN_array(index).color, TIN_array(index).line_width * p.DpiX / pen_divisor)
                        If multiple_TINs_selected() Or colors = c_contour_color.TIN Then
                            p.DrawLine(pen, CSng(x_int + (1.5 * p.DpiX)), CSng(y_int + (0.1 * p.DpiY)), CSng(x_int + (2.5 * p.DpiX)), CSng(y_int + (0.1 * p.DpiY)))
                        ElseIf colors = c_contour_color.Ten_colors Then
                            ' Ten-colour swatch made of 0.1-inch segments along one inch, coloured
                            ' by the same thresholds as draw_line, with the low colour at the
                            ' left.
                            x_x = x_int + CInt(p.DpiX * 1.5)
                            x = 0.1
                            Do Until x > 1
                                If x > 0.9 Then
                                    temp_color = Color.Red
                                ElseIf x > 0.8 Then
                                    temp_color = Color.IndianRed
                                ElseIf x > 0.7 Then
                                    temp_color = Color.Yellow
                                ElseIf x > 0.6 Then
                                    temp_color = Color.YellowGreen
                                ElseIf x > 0.5 Then
                                    temp_color = Color.Brown
                                ElseIf x > 0.4 Then
                                    temp_color = Color.Aqua
                                ElseIf x > 0.3 Then
                                    temp_color = Color.LightBlue
                                ElseIf x > 0.2 Then
                                    temp_color = Color.Blue
                                ElseIf x > 0.1 Then
                                    temp_color = Color.BlueViolet
                                Else
                                    temp_color = Color.Violet
                                End If
                                pen = New Pen(temp_color, p.DpiX / pen_divisor)
                                x_y = x_x + CInt(0.1 * p.DpiX)
                                p.DrawLine(pen, x_x, CSng(y_int + (0.1 * p.DpiY)), x_y, CSng(y_int + (0.1 * p.DpiY)))
                                x_x = x_y
                                x = x + 0.1
                            Loop
                        ElseIf colors = c_contour_color.Four_colors Then
                            ' Four-colour swatch with 0.25-inch segments at x 0.1, 0.35, 0.6 and
                            ' 0.85, giving Violet, Blue, Brown and Red.
                            x_x = x_int + CInt(p.DpiX * 1.5)
                            x = 0.1
                            Do Until x > 1
                                If x > 0.75 Then
                                    temp_color = Color.Red
                                ElseIf x > 0.5 Then
                                    temp_color = Color.Brown
                                ElseIf x > 0.25 Then
                                    temp_color = Color.Blue
                                Else
                                    temp_color = Color.Violet
                                End If
                                pen = New Pen(temp_color, p.DpiX / pen_divisor)
                                x_y = x_x + CInt(0.25 * p.DpiX)
                                p.DrawLine(pen, x_x, CSng(y_int + (0.1 * p.DpiY)), x_y, CSng(y_int + (0.1 * p.DpiY)))
                                x_x = x_y
                                x = x + 0.25
                            Loop
                        End If
                        y_int = y_int - CInt(p.DpiY * 0.15)
                    End If
                Next
                ' The scale text can't be written yet, so its position is kept in label_x and
                ' label_y until the scale is known.
                y_int = y_int - CInt(p.DpiY * 0.05)
                label = "Scale"
                label_x = CInt(x_int + (p.DpiX * 1.45))
                label_y = y_int
                p.DrawString(label, font, brush, x_int, y_int)
                y_int = y_int - CInt(p.DpiY * 0.2)
                label = "Owner:    " & job.project_owner & "         Project:   " & job.project_name
                p.DrawString(label, font, brush, x_int, y_int)
                y_int = y_int - CInt(p.DpiY * 0.2)
                ' The map area runs to the right margin and down to 0.2 inch above the highest
                ' legend row.
                If PrintDocument1.DefaultPageSettings.Landscape = False Then
                    x_max = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right
                Else
                    x_max = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Right
                End If
                y_max = y_int - CInt(p.DpiY * 0.2)

                x_max = CInt(x_max * p.DpiX / 100)

            ElseIf tb_Right.Checked Then
                ' Right legend: a column starting 2 inches left of the right margin, listing
                ' owner, project, scale, selected TINs and features downward. The map stops 0.2
                ' inch left of it and runs to the bottom margin.
                y_int = CInt(PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100)
                If PrintDocument1.DefaultPageSettings.Landscape = False Then
                    x_int = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right
                Else
                    x_int = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Right
                End If
                x_int = CInt(((x_int * p.DpiX / 100) - (2 * p.DpiX)))

                label = "Owner:"
                p.DrawString(label, font, brush, x_int, y_int)
                y_int = y_int + CInt(p.DpiY * 0.2)
                label = job.project_owner
                p.DrawString(label, font, brush, x_int, y_int)
                y_int = y_int + CInt(p.DpiY * 0.2)
                label = "Project:"
                p.DrawString(label, font, brush, x_int, y_int)
                y_int = y_int + CInt(p.DpiY * 0.2)
                label = job.project_name
                p.DrawString(label, font, brush, x_int, y_int)
                y_int = y_int + CInt(p.DpiY * 0.2)
                label = "Scale"
                p.DrawString(label, font, brush, x_int, y_int)
                label_x = CInt(x_int + (p.DpiX * 0.55))
                label_y = y_int
                y_int = y_int + CInt(p.DpiY * 0.2)
                For index = 0 To TIN_array.UBound
                    If selected_TINs Is Nothing OrElse index >= selected_TINs.Length OrElse Not selected_TINs(index) Then Continue For
                    label = TIN_array(index).name
                    p.DrawString(label, font, brush, x_int, y_int)
                    pen = New Pen(TIN_array(index).color, TIN_array(index).line_width * p.DpiX / pen_divisor)
                    If multiple_TINs_selected() Or colors = c_contour_color.TIN Then
                        p.DrawLine(pen, x_int, CSng(y_int + (0.2 * p.DpiY)), CInt(x_int + (1 * p.DpiX)), CSng(y_int + (0.2 * p.DpiY)))
                    ElseIf colors = c_contour_color.Ten_colors Then
                        x_y = x_int
                        y_int = y_int + CInt(p.DpiY * 0.1)
                        x = 0.1
                        Do Until x > 1
                            If x > 0.9 Then
                                temp_color = Color.Red
                            ElseIf x > 0.8 Then
                                temp_color = Color.IndianRed
                            ElseIf x > 0.7 Then
                                temp_color = Color.Yellow
                            ElseIf x > 0.6 Then
                                temp_color = Color.YellowGreen
                            ElseIf x > 0.5 Then
                                temp_color = Color.Brown
                            ElseIf x > 0.4 Then
                                temp_color = Color.Aqua
                            ElseIf x > 0.3 Then
                                temp_color = Color.LightBlue
                            ElseIf x > 0.2 Then
                                temp_color = Color.Blue
                            ElseIf x > 0.1 Then
                                temp_color = Color.BlueViolet
                            Else
                                temp_color = Color.Violet
                            End If
                            pen = New Pen(temp_color, p.DpiX / pen_divisor)
                            x_x = x_y + CInt(0.1 * p.DpiX)
                            p.DrawLine(pen, x_y, CSng(y_int + (0.1 * p.DpiY)), x_x, CSng(y_int + (0.1 * p.DpiY)))
                            x_y = x_x
                            x = x + 0.1
                        Loop
                    ElseIf colors = c_contour_color.Four_colors Then
                        x_x = x_int
                        y_int = y_int + CInt(p.DpiY * 0.1)
                        x = 0.1
                        Do Until x > 1
                            If x > 0.75 Then
                                temp_color = Color.Red
                            ElseIf x > 0.5 Then
                                temp_color = Color.Brown
                            ElseIf x > 0.25 Then
                                temp_color = Color.Blue
                            Else
                                temp_color = Color.Violet
                            End If
                            pen = New Pen(temp_color, p.DpiX / pen_divisor)
                            x_y = x_x + CInt(0.25 * p.DpiX)
                            p.DrawLine(pen, x_x, CSng(y_int + (0.1 * p.DpiY)), x_y, CSng(y_int + (0.1 * p.DpiY)))
                            x_x = x_y
                            x = x + 0.25
                        Loop
                    End If
                    y_int = y_int + CInt(p.DpiY * 0.25)
                Next
                For index = 0 To TIN_aerial_boundry_array.UBound
                    l_feature = TIN_aerial_boundry_array(index).feature
                    l_boundry = TIN_aerial_boundry_array(index).boundry

                    label = feature_array(l_feature).get_boundry_name(l_boundry)
                    p.DrawString(label, font, brush, x_int, y_int)
                    If feature_array(l_feature)(column)(l_boundry).closed_boundry Then
                        If feature_array(l_feature)(column)(l_boundry).hatch = -1 Then
                            pen = New Pen(feature_array(l_feature)(column)(l_boundry).color, feature_array(l_feature)(column)(l_boundry).pen_width * p.DpiX / pen_divisor)
                            p.DrawLine(pen, x_int, CSng(y_int + (0.2 * p.DpiY)), x_int + (1 * p.DpiX), CSng(y_int + (0.2 * p.DpiY)))
                        Else
                            hatchbrush = New System.Drawing.Drawing2D.HatchBrush(feature_array(l_feature)(column)(l_boundry).hatch, feature_array(l_feature)(column)(l_boundry).color, System.Drawing.Color.Transparent)
                            p.FillRectangle(hatchbrush, x_int, CInt(y_int + (0.2 * p.DpiY)), p.DpiX, CInt(p.DpiY * 0.1))
                        End If
                        temp_string = "Area = " & Format(feature_array(l_feature)(column)(l_boundry).area, "#0." & job.dec_string)
                        If job.units = e_unittype.Feet Then
                            temp_string = temp_string & " sq Feet"
                        Else
                            temp_string = temp_string & " sq Meters"
                        End If
                        p.DrawString(temp_string, font, brush, x_int, CInt(y_int + (0.3 * p.DpiY)))
                        y_int = y_int + CInt(p.DpiY * 0.45)
                    Else
                        pen = New Pen(feature_array(l_feature)(column)(l_boundry).color, feature_array(l_feature)(column)(l_boundry).pen_width * p.DpiX / pen_divisor)
                        p.DrawLine(pen, x_int, CSng(y_int + (0.2 * p.DpiY)), x_int + (1 * p.DpiX), CSng(y_int + (0.2 * p.DpiY)))
                    End If
                    y_int = y_int + CInt(p.DpiY * 0.25)
                Next
                x_max = x_int - CInt(p.DpiY * 0.2)
                If PrintDocument1.DefaultPageSettings.Landscape = False Then
                    y_max = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom
                Else
                    y_max = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom
                End If

                y_max = CInt(y_max * p.DpiY / 100)

            End If
            ' There are two scales. Here noSF and enSF are ground units per printed inch in each
            ' direction, and the larger one, temp_sf, fits both. Example: a northing range of 500
            ' over 5 inches is 100 and an easting range of 600 over 8 inches is 75, so the label
            ' reads 100 units per inch.
            If points_in_box Is Nothing Then
                noSF = north_range / ((y_max - y_0) / p.DpiY)
                enSF = east_range / ((x_max - x_0) / p.DpiX)
                pn_max = north_max
                pe_min = east_min
            Else
                noSF = (box_north_max - box_north_min) / ((y_max - y_0) / p.DpiY)
                enSF = (box_east_max - box_east_min) / ((x_max - x_0) / p.DpiX)
                pn_max = box_north_max
                pe_min = box_east_min
            End If
            If noSF > enSF Then
                temp_sf = noSF
            Else
                temp_sf = enSF
            End If
            ' p_sf is printer pixels per ground unit, the smaller of the two so the extent fits.
            ' At 600 dpi the example above gives 3000 / 500 = 6 and 4800 / 600 = 8, so 6.
            If points_in_box Is Nothing Then
                noSF = (y_max - y_0) / north_range
                enSF = (x_max - x_0) / east_range
                pn_max = north_max
                pe_min = east_min
            Else
                noSF = (y_max - y_0) / (box_north_max - box_north_min)
                enSF = (x_max - x_0) / (box_east_max - box_east_min)
                pn_max = box_north_max
                pe_min = box_east_min
            End If
            If noSF < enSF Then
                p_sf = noSF
            Else
                p_sf = enSF
            End If
            ' When called_from_click is set, the ScaleFactor dialog is shown with the fitted
            ' scale. Its multiplier then enlarges the drawing and divides the labelled scale, so 2
            ' turns 100 units per inch into 50.
            If called_from_click Then
                ScaleFactor.scale_factor = temp_sf
                ScaleFactor.TopMost = True
                ScaleFactor.ShowDialog()
            End If
            p_sf = p_sf * ScaleFactor.multipler
            temp_sf = temp_sf / ScaleFactor.multipler
            label = "1 in = " & Format(temp_sf, "#.00")
            If job.units = e_unittype.Feet Then
                label = label & " Feet"
            Else
                label = label & " Meters"
            End If
            p.DrawString(label, font, brush, label_x, label_y)
            Dim margin As Integer
            Dim top As Integer
            ' The clip is set before clearing, so Clear whitens only the map rectangle and leaves
            ' the legend already drawn outside it.
            margin = CInt(PrintDocument1.DefaultPageSettings.Margins.Right * p.DpiY / 100)

            top = CInt(PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100)
            path.AddRectangle(New Rectangle(margin, top, (x_max - margin) - 10, y_max - top))
            region = New System.Drawing.Region(path)
            p.Clip = region
            p.Clear(Color.White)
        Else
            ' No legend: the map fills the page inside the margins, with width and height swapped
            ' in landscape.
            If PrintDocument1.DefaultPageSettings.Landscape Then
                y_max = CInt((PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right) * p.DpiY / 100)
                x_max = CInt((PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom) * p.DpiX / 100)
            Else
                x_max = CInt((PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right) * p.DpiX / 100)
                y_max = CInt((PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom) * p.DpiY / 100)
            End If
            If points_in_box Is Nothing Then
                noSF = (y_max - y_0) / north_range
                enSF = (x_max - x_0) / east_range
                pn_max = north_max
                pe_min = east_min
            Else
                noSF = (y_max - y_0) / (box_north_max - box_north_min)
                enSF = (x_max - x_0) / (box_east_max - box_east_min)
                pn_max = box_north_max
                pe_min = box_east_min
            End If
            If noSF < enSF Then
                p_sf = noSF
            Else
                p_sf = enSF
            End If
            ' The scale label is centred across the printable width. It goes above the bottom
            ' limit when the bottom margin is shorter than the text, and below it otherwise.
            If Not tb_Legend.Checked Then
                If points_in_box Is Nothing Then
                    noSF = north_range / ((y_max - y_0) / p.DpiY)
                    enSF = east_range / ((x_max - x_0) / p.DpiX)
                Else
                    noSF = (box_north_max - box_north_min) / ((y_max - y_0) / p.DpiY)
                    enSF = (box_east_max - box_east_min) / ((x_max - x_0) / p.DpiX)
                End If
                If noSF > enSF Then
                    temp_sf = noSF
                Else
                    temp_sf = enSF
                End If
                If called_from_click Then
                    ScaleFactor.scale_factor = temp_sf
                    ScaleFactor.TopMost = True
                    ScaleFactor.ShowDialog()
                End If
                p_sf = p_sf * ScaleFactor.multipler
                temp_sf = temp_sf / ScaleFactor.multipler
                label = "1 in = " & Format(temp_sf, "#.00")
                If job.units = e_unittype.Feet Then label = label & " Feet" Else label = label & " Meters"
                If PrintDocument1.DefaultPageSettings.Landscape = False Then
                    scale_y = CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom)
                Else
                    scale_y = CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom)
                End If
                scale_y = CInt(scale_y * p.DpiY / 100)
                returnValue = p.MeasureString(label, font, layoutArea)
                dim_height = CInt(returnValue.Height)
                dim_width = CInt(returnValue.Width)
                If PrintDocument1.DefaultPageSettings.Landscape = False Then
                    scale_x = CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Width * p.DpiX / 100 / 2)
                Else
                    scale_x = CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Height * p.DpiX / 100 / 2)
                End If
                scale_x = CInt(scale_x - (dim_width / 2))
                If (PrintDocument1.DefaultPageSettings.Margins.Bottom * p.DpiY / 100) < dim_height Then
                    p.DrawString(label, font, brush, scale_x, CInt(scale_y - dim_height))
                Else
                    p.DrawString(label, font, brush, scale_x, CInt(scale_y + dim_height))
                End If
            End If
            pen = New Pen(Color.Black, p.DpiX / pen_divisor)

        End If

        ' Feature boundaries print as in render_features, but through the page mapping and with
        ' arcs stepped at a tenth of increment for smoother curves.
        column = 0
        For index = 0 To TIN_aerial_boundry_array.UBound
            l_feature = TIN_aerial_boundry_array(index).feature
            l_boundry = TIN_aerial_boundry_array(index).boundry
            If l_boundry > feature_array(l_feature).UBound_boundrys Then Continue For
            boundry = feature_array(l_feature)(0)(l_boundry)
            complete_boundryTF = False
            pen = New Pen(boundry.color, boundry.pen_width * p.DpiX / pen_divisor)
            feature_segment = -1

            For z = 0 To boundry.UBound_points
                If boundry(z).segment = e_feature_point_type.line_break Then
                    If feature_segment > 0 Then p.DrawLines(pen, pts)
                    feature_segment = -1

                ElseIf boundry(z).segment = e_feature_point_type.point Then

                    v = boundry(z).index
                    north_p = CInt(y_0 + (p_sf * (pn_max - cs_array(v).north)))
                    east_p = CInt(x_0 + (p_sf * (cs_array(v).east - pe_min)))
                    feature_segment = feature_segment + 1
                    ReDim Preserve pts(feature_segment)
                    pts(feature_segment).X = east_p
                    pts(feature_segment).Y = north_p

                ElseIf boundry(z).segment = e_feature_point_type.curve_CW Then

                    pnt = boundry(z).index
                    centerE = cs_curves_array(pnt).center.east
                    centerN = cs_curves_array(pnt).center.north
                    CP_E = cs_curves_array(pnt).pc.east
                    CP_N = cs_curves_array(pnt).pc.north
                    r_az = xy_xy_to_angle(centerE, centerN, CP_E, CP_N)
                    radius = Math.Pow((Math.Pow((centerE - CP_E), 2)) + (Math.Pow((centerN - CP_N), 2)), 0.5)
                    east_C = CInt(x_0 + (p_sf * (CP_E - pe_min)))
                    north_C = CInt(y_0 + (p_sf * (pn_max - CP_N)))

                    For x = r_az To r_az + cs_curves_array(pnt).degree Step increment / 10

                        az = degrees_to_radians(x)
                        contact_E = centerE + Math.Sin(az) * radius
                        contact_N = centerN + Math.Cos(az) * radius
                        west = CInt(x_0 + (p_sf * (contact_E - pe_min)))
                        south = CInt(y_0 + (p_sf * (pn_max - contact_N)))

                        feature_segment = feature_segment + 1
                        ReDim Preserve pts(feature_segment)
                        pts(feature_segment).X = west
                        pts(feature_segment).Y = south

                    Next

                ElseIf boundry(z).segment = e_feature_point_type.curve_CCW Then

                    pnt = boundry(z).index
                    centerE = cs_curves_array(pnt).center.east
                    centerN = cs_curves_array(pnt).center.north
                    CurvePointE = cs_curves_array(pnt).pt.east
                    CurvePointN = cs_curves_array(pnt).pt.north
                    r_az = xy_xy_to_angle(centerE, centerN, CurvePointE, CurvePointN)
                    radius = Math.Pow((Math.Pow((centerE - CurvePointE), 2)) + (Math.Pow((centerN - CurvePointN), 2)), 0.5)
                    east_C = CInt(x_0 + (p_sf * (CurvePointE - pe_min)))
                    north_C = CInt(y_0 + (p_sf * (pn_max - CurvePointN)))

                    For x = r_az To r_az - cs_curves_array(pnt).degree Step 0 - (increment / 10)

                        az = degrees_to_radians(x)
                        contact_E = centerE + Math.Sin(az) * radius
                        contact_N = centerN + Math.Cos(az) * radius
                        west = CInt(x_0 + (p_sf * (contact_E - pe_min)))
                        south = CInt(y_0 + (p_sf * (pn_max - contact_N)))

                        feature_segment = feature_segment + 1
                        ReDim Preserve pts(feature_segment)
                        pts(feature_segment).X = west
                        pts(feature_segment).Y = south

                    Next

                End If
            Next
            If feature_segment > 0 Then p.DrawLines(pen, pts)
            If feature_segment > 0 And Edit_dialog.ok_to_calculate_area(l_feature, column, l_boundry) Then p.DrawLine(pen, pts(feature_segment), pts(0))

            ' Shade closed polys

            If feature_array(l_feature)(column)(l_boundry).closed_boundry Then
                If feature_array(l_feature)(column)(l_boundry).area > 0 Then
                    If feature_array(l_feature)(column)(l_boundry).hatch <> -1 Then
                        hatchbrush = New System.Drawing.Drawing2D.HatchBrush(feature_array(l_feature)(column)(l_boundry).hatch, feature_array(l_feature)(column)(l_boundry).color, System.Drawing.Color.Transparent)
                        p.FillPolygon(hatchbrush, pts)
                    End If
                End If
            End If
        Next

        ' 2D Render TIN

        If TB_TIN.Checked AndAlso selected_TINs IsNot Nothing Then
            For index = 0 To TIN_array.UBound
                If index >= selected_TINs.Length Then Exit For
                If Not selected_TINs(index) = True Then Continue For
                pen = New Pen(Color.Blue, p.DpiX / pen_divisor)
                For z = 0 To TIN_info_array(index).Ubound_triangle
                    If Not TIN_info_array(index).get_triangle(z).needed Then Continue For
                    v0 = TIN_array(index)(TIN_info_array(index).get_triangle(z).vertex_0)
                    v1 = TIN_array(index)(TIN_info_array(index).get_triangle(z).vertex_1)
                    v2 = TIN_array(index)(TIN_info_array(index).get_triangle(z).vertex_2)
                    tn_0 = CInt(y_0 + (p_sf * (pn_max - cs_array(v0).north)))
                    te_0 = CInt(x_0 + (p_sf * (cs_array(v0).east - pe_min)))
                    tn_1 = CInt(y_0 + (p_sf * (pn_max - cs_array(v1).north)))
                    te_1 = CInt(x_0 + (p_sf * (cs_array(v1).east - pe_min)))
                    tn_2 = CInt(y_0 + (p_sf * (pn_max - cs_array(v2).north)))
                    te_2 = CInt(x_0 + (p_sf * (cs_array(v2).east - pe_min)))

                    p.DrawLine(pen, te_0, tn_0, te_1, tn_1)
                    p.DrawLine(pen, te_1, tn_1, te_2, tn_2)
                    p.DrawLine(pen, te_0, tn_0, te_2, tn_2)
                Next
                For z = 0 To TIN_info_array(index).Ubound_edge_points
                    v = TIN_info_array(index)(z)
                    north_p = CInt(y_0 + (p_sf * (pn_max - cs_array(v).north)))
                    east_p = CInt(x_0 + (p_sf * (cs_array(v).east - pe_min)))
                    Using edge_font As New System.Drawing.Font("Arial Narrow", 8, FontStyle.Regular)
                        p.DrawString(Str(cs_array(v).number), edge_font, System.Drawing.Brushes.Blue, east_p, north_p)
                    End Using
                Next
            Next

        End If

        ' Draw contours

        If TB_Contour.Checked Then
            If selected_TINs Is Nothing Then Exit Sub
            If interval <= 0 Then Exit Sub
            For index = 0 To TIN_array.UBound
                If index >= selected_TINs.Length Then Exit For
                If Not selected_TINs(index) = True Then Continue For
                p_s_TIN = index
                p_text_spacing_array.UBound = -1
                For z = 0 To TIN_info_array(index).Ubound_triangle
                    If Not TIN_info_array(index).get_triangle(z).needed Then Continue For
                    elev0 = cs_array(TIN_array(index)(TIN_info_array(index).get_triangle(z).vertex_0)).elevation
                    elev1 = cs_array(TIN_array(index)(TIN_info_array(index).get_triangle(z).vertex_1)).elevation
                    elev2 = cs_array(TIN_array(index)(TIN_info_array(index).get_triangle(z).vertex_2)).elevation
                    high = elev0
                    low = elev0
                    If elev1 > high Then high = elev1
                    If elev2 > high Then high = elev2
                    If elev1 < low Then low = elev1
                    If elev2 < low Then low = elev2
                    ' Same stepping and corner cases as render_contour, from the highest multiple
                    ' of interval down to the lowest corner.
                    elev = Math.Floor(high / interval) * interval
                    Do Until elev < low
                        If elev0 > elev And elev1 <= elev And elev2 <= elev Then
                            print_line(z, 0, 1, 2, elev)
                        End If
                        If elev1 > elev And (elev0 <= elev And elev2 <= elev) Then
                            print_line(z, 1, 0, 2, elev)
                        End If

                        If elev2 > elev And (elev0 <= elev And elev1 <= elev) Then
                            print_line(z, 2, 0, 1, elev)
                        End If
                        If elev0 < elev And elev1 >= elev And elev2 >= elev Then
                            print_line(z, 0, 1, 2, elev)
                        End If
                        If elev1 < elev And elev0 >= elev And elev2 >= elev Then
                            print_line(z, 1, 0, 2, elev)
                        End If
                        If elev2 < elev And (elev0 >= elev And elev1 >= elev) Then
                            print_line(z, 2, 0, 1, elev)
                        End If
                        elev = elev - interval
                    Loop
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Print counterpart of draw_line, with the same crossings and colour rules, mapped through
    ''' p_sf, x_0, y_0, pn_max and pe_min. Pen widths are scaled by DpiX / pen_divisor, and labels
    ''' are written straight onto the page.
    ''' </summary>
    Public Sub print_line(ByVal index As Integer, ByVal vertex0 As Integer, _
            ByVal vertex1 As Integer, ByVal vertex2 As Integer, ByVal elev As Double)

        Dim dist0_1 As Double
        Dim dist0_2 As Double
        Dim ratio As Double
        Dim line_color As Color
        Dim pen As Pen
        Dim penwidth As Integer
        Dim py_0 As Integer
        Dim px_0 As Integer
        Dim py_1 As Integer
        Dim px_1 As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim az1 As Double
        Dim az2 As Double
        Dim vv0 As Integer
        Dim vv1 As Integer
        Dim vv2 As Integer
        Dim font As System.Drawing.Font
        Dim string_color As String
        Dim a_brush As System.Drawing.SolidBrush
        Dim back As System.Drawing.SolidBrush

        ratio = (elev_max - elev) / elev_range
        ratio = 1 - ratio

        If multiple_TINs_selected() Or colors = c_contour_color.TIN Then
            line_color = TIN_array(p_s_TIN).color
        ElseIf colors = c_contour_color.Ten_colors Then
            If ratio > 0.9 Then
                line_color = Color.Red
            ElseIf ratio > 0.8 Then
                line_color = Color.IndianRed
            ElseIf ratio > 0.7 Then
                line_color = Color.Yellow
            ElseIf ratio > 0.6 Then
                line_color = Color.YellowGreen
            ElseIf ratio > 0.5 Then
                line_color = Color.Brown
            ElseIf ratio > 0.4 Then
                line_color = Color.Aqua
            ElseIf ratio > 0.3 Then
                line_color = Color.LightBlue
            ElseIf ratio > 0.2 Then
                line_color = Color.Blue
            ElseIf ratio > 0.1 Then
                line_color = Color.BlueViolet
            Else
                line_color = Color.Violet
            End If
        ElseIf colors = c_contour_color.Four_colors Then
            If ratio > 0.75 Then
                line_color = Color.Red
            ElseIf ratio > 0.5 Then
                line_color = Color.Brown
            ElseIf ratio > 0.25 Then
                line_color = Color.Blue
            Else
                line_color = Color.Violet
            End If
        End If

        vv0 = TIN_array(p_s_TIN)(TIN_info_array(p_s_TIN).get_triangle(index).vertex_0)
        vv1 = TIN_array(p_s_TIN)(TIN_info_array(p_s_TIN).get_triangle(index).vertex_1)
        vv2 = TIN_array(p_s_TIN)(TIN_info_array(p_s_TIN).get_triangle(index).vertex_2)
        c_Vertex(0).x = cs_array(vv0).east
        c_Vertex(0).y = cs_array(vv0).north
        c_Vertex(0).z = cs_array(vv0).elevation
        c_Vertex(1).x = cs_array(vv1).east
        c_Vertex(1).y = cs_array(vv1).north
        c_Vertex(1).z = cs_array(vv1).elevation
        c_Vertex(2).x = cs_array(vv2).east
        c_Vertex(2).y = cs_array(vv2).north
        c_Vertex(2).z = cs_array(vv2).elevation

        If c_Vertex(vertex0).z - c_Vertex(vertex1).z = 0 Then Exit Sub
        dist0_1 = (c_Vertex(vertex0).z - elev) / (c_Vertex(vertex0).z - c_Vertex(vertex1).z)
        dist0_1 *= Math.Sqrt(((c_Vertex(vertex0).x - c_Vertex(vertex1).x) ^ 2) + _
            (c_Vertex(vertex0).y - c_Vertex(vertex1).y) ^ 2)
        az1 = xy_xy_to_angle(c_Vertex(vertex0).x, c_Vertex(vertex0).y, c_Vertex(vertex1).x, c_Vertex(vertex1).y)
        az1 = az1 * Math.PI / 180
        x1 = c_Vertex(vertex0).x + Math.Sin(az1) * dist0_1
        y1 = c_Vertex(vertex0).y + Math.Cos(az1) * dist0_1

        If c_Vertex(vertex0).z - c_Vertex(vertex2).z = 0 Then Exit Sub
        dist0_2 = (c_Vertex(vertex0).z - elev) / (c_Vertex(vertex0).z - c_Vertex(vertex2).z)
        dist0_2 *= Math.Sqrt(((c_Vertex(vertex0).x - c_Vertex(vertex2).x) ^ 2) + _
            (c_Vertex(vertex0).y - c_Vertex(vertex2).y) ^ 2)
        az2 = xy_xy_to_angle(c_Vertex(vertex0).x, c_Vertex(vertex0).y, c_Vertex(vertex2).x, c_Vertex(vertex2).y)
        az2 = az2 * Math.PI / 180
        x2 = c_Vertex(vertex0).x + Math.Sin(az2) * dist0_2
        y2 = c_Vertex(vertex0).y + Math.Cos(az2) * dist0_2

        py_0 = CInt(y_0 + (p_sf * (pn_max - y1)))
        px_0 = CInt(x_0 + (p_sf * (x1 - pe_min)))
        py_1 = CInt(y_0 + (p_sf * (pn_max - y2)))
        px_1 = CInt(x_0 + (p_sf * (x2 - pe_min)))

        If multiple_TINs_selected() Then
            penwidth = TIN_array(p_s_TIN).line_width
        Else
            penwidth = 1
        End If


        ' A font and two brushes are made for each segment and disposed at the end of the method.
        font = New System.Drawing.Font("Arial Narrow", 8, FontStyle.Regular)
        string_color = TIN_array(p_s_TIN).color.ToString
        a_brush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(TIN_array(p_s_TIN).color.ToArgb))
        back = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        ' A single TIN prints black labels, so the TIN-coloured brush is disposed and replaced by
        ' the black one.
        If Not multiple_TINs_selected() Then
            a_brush.Dispose()
            a_brush = back
        End If
        If label_every_line Then
            If p_text_spacing_ok(elev, py_0, px_0) = True Then
                If elev = 0 Then
                    p.DrawString("0", font, a_brush, px_0, py_0)
                Else
                    If interval < 1 Then
                        p.DrawString(Format(elev, "#.0"), font, a_brush, px_0, py_0)
                    Else
                        p.DrawString(Format(elev, "#."), font, a_brush, px_0, py_0)
                    End If
                End If
            End If
            pen = New Pen(line_color, penwidth * p.DpiX / pen_divisor)
            p.DrawLine(pen, px_0, py_0, px_1, py_1)
        Else
            If fifth_contour(elev) Then
                If p_text_spacing_ok(elev, py_0, px_0) = True Then
                    If elev = 0 Then
                        p.DrawString("0", font, a_brush, px_0, py_0)
                    Else
                        If interval < 1 Then
                            p.DrawString(Format(elev, "#.0"), font, a_brush, px_0, py_0)
                        Else
                            p.DrawString(Format(elev, "#."), font, a_brush, px_0, py_0)
                        End If
                    End If
                End If
                pen = New Pen(line_color, (penwidth + 1) * p.DpiX / pen_divisor)
                p.DrawLine(pen, px_0, py_0, px_1, py_1)
            Else
                pen = New Pen(line_color, penwidth * p.DpiX / pen_divisor)
                p.DrawLine(pen, px_0, py_0, px_1, py_1)
            End If
        End If
        pen.Dispose()
        a_brush.Dispose()
        ' After the swap, back was already disposed as a_brush, so it is disposed here only when
        ' the two differ.
        If a_brush IsNot back Then back.Dispose()
        font.Dispose()


    End Sub
    ''' <summary>
    ''' Same rule as text_spacing_ok, using the page's own lists, but the spacing is min(y_max,
    ''' x_max) × DpiX / (density × 1000). Example: x_max 4800, y_max 6000, 600 dpi and density 10
    ''' give 4800 × 600 / 10000 = 288 pixels, about half an inch.
    ''' </summary>
    Public Function p_text_spacing_ok(ByVal elev As Double, ByVal north As Integer, ByVal east As Integer) As Boolean

        Dim new_text_spacing As Double
        Dim found_text As Boolean
        Dim index As Integer
        Dim index2 As Integer
        Dim diff As Double
        Dim pnt1 As Point
        Dim pnt2 As Point
        Dim too_close As Boolean

        pnt1.X = east
        pnt1.Y = north
        found_text = False
        If p_text_spacing_array.UBound = -1 Then
            found_text = False
        Else
            For index = 0 To p_text_spacing_array.UBound
                If elev = p_text_spacing_array(index) Then
                    found_text = True
                    Exit For
                End If
            Next
        End If
        If Not found_text Then
            p_text_spacing_array.UBound = p_text_spacing_array.UBound + 1
            p_text_spacing_array(p_text_spacing_array.UBound) = elev
        End If
        new_text_spacing = Math.Min(y_max, x_max) * p.DpiX / (density * 1000.0)

        For index = 0 To p_text_spacing_array.UBound
            If elev = p_text_spacing_array(index) Then
                If p_text_spacing_array.get_text_points(index).UBound = -1 Then
                    too_close = False
                Else
                    For index2 = 0 To p_text_spacing_array.get_text_points(index).UBound
                        pnt2 = p_text_spacing_array.get_text_points(index)(index2)
                        ' Calculate distance
                        diff = (((pnt2.X - east) ^ 2) + ((pnt2.Y - north) ^ 2)) ^ 0.5
                        If diff < new_text_spacing Then
                            too_close = True
                        End If
                    Next
                End If
                If too_close Then
                    Return False
                Else   ' Distance is ok, so record this location
                    p_text_spacing_array.get_text_points(index).UBound = _
                        p_text_spacing_array.get_text_points(index).UBound + 1
                    p_text_spacing_array.get_text_points(index)(p_text_spacing_array.get_text_points(index).UBound) = pnt1
                    Return True
                End If
            End If
        Next
    End Function

End Class
