''' <summary>
''' The views follow the change flags through Main.refresh_views, and the navigate box picks the
''' points the views show.
''' </summary>
Public Class ViewTests
    ''' <summary>
    ''' The program's main form with the EULA timer stopped, holding a grid of rows x cols points
    ''' 10 units apart from 1000 N, 5000 E.
    ''' </summary>
    Private Shared Function main_with_grid(ByVal rows As Integer, ByVal cols As Integer) As Main
        Dim frm As Main = show_main()
        clear_job_variables()
        cs_array.UBound = rows * cols - 1
        For i As Integer = 0 To cs_array.UBound
            cs_array(i).number = i + 1
            cs_array(i).north = 1000 + 10 * (i \ cols)
            cs_array(i).east = 5000 + 10 * (i Mod cols)
            cs_array(i).comment = CStr(i + 1)
        Next
        point_changed = True
        frm.refresh_views()
        Return frm
    End Function

    ''' <summary>
    ''' The aerial view open, with a navigate box about the grid's first cell and Navigate on.
    ''' </summary>
    Private Shared Sub aerial_with_box(ByVal frm As Main)
        frm.menu_AerialView.PerformClick()
        frm.draw_navigate_panel_box(Main.e_ba.new_box_mouse_pt)
        center_box_north = 1005 : center_box_east = 5005
        frm.draw_navigate_panel_box(Main.e_ba.new_box_coordinate_pt)
        frm.menu_Navigate.PerformClick()
    End Sub

    <Fact>
    Public Sub Refresh_clears_the_flags_and_redraws_each_open_view()
        Dim frm As Main = main_with_grid(2, 2)
        Try
            frm.menu_AerialView.PerformClick()
            frm.menu_TextView.PerformClick()
            Dim sf_before As Double = aerial_view_form.scale_factor_all
            Assert.Equal(4, text_view_form.ListView1.Items.Count)

            ' A point added far off, as COGO or an import would, with every flag raised.
            cs_array.UBound = 4
            cs_array(4).number = 5 : cs_array(4).north = 1400 : cs_array(4).east = 5400
            cs_array(4).comment = "5"
            point_changed = True : highlight_changed = True : feature_clicked = True
            box_changed = True : terrain_changed = True : job_changed = True
            TIN_changed = True : TIN_selected_changed = True : terrain_feature_clicked = True
            frm.refresh_views()

            Assert.False(point_changed Or highlight_changed Or feature_clicked Or box_changed Or _
                terrain_changed Or job_changed Or TIN_changed Or TIN_selected_changed Or terrain_feature_clicked)
            Assert.Equal(400.0, north_range)
            Assert.Equal(5, text_view_form.ListView1.Items.Count)
            Assert.True(aerial_view_form.scale_factor_all < sf_before / 10)
            Assert.Equal(" 5 Points", frm.TreeView1.Nodes(0).Nodes(3).Text)
            Assert.Equal(5, frm.TreeView1.Nodes(1).Nodes.Count)
        Finally
            close_main(frm)
        End Try
        Assert.Null(aerial_view_form)
        Assert.Null(text_view_form)
    End Sub

    <Fact>
    Public Sub Navigate_box_picks_exactly_the_points_inside_it()
        Dim frm As Main = main_with_grid(5, 5)
        Try
            Dim w As Double = frm.Panel1.Width, h As Double = frm.Panel1.Height
            Dim nav_sf As Double = Math.Min((h - 20) / 40, (w - 20) / 40)
            ' A mouse box starts at 1/8 of the panel's width each side of its centre; it is moved
            ' onto point 9 (1010 N, 5030 E) in ground units.
            frm.draw_navigate_panel_box(Main.e_ba.new_box_mouse_pt)
            center_box_north = 1010 : center_box_east = 5030
            frm.draw_navigate_panel_box(Main.e_ba.new_box_coordinate_pt)
            Dim inside_first As Integer = check_box(w, h, nav_sf, 0.125)

            For k As Integer = 1 To 3
                frm.draw_navigate_panel_box(Main.e_ba.zoom_plus)
            Next
            Assert.True(check_box(w, h, nav_sf, 0.125 * 1.1 ^ 3) > inside_first)

            frm.draw_navigate_panel_box(Main.e_ba.no_box)
            Assert.Null(points_in_box)

            ' With the panel off, a saved point still leaves no box behind.
            frm.menu_Navigate.PerformClick()
            job.next_number = 26
            Dim cross As New Main.intersection With {.intersection_x = 5100, .intersection_y = 1100, .comment = "x"}
            cross.save_point()
            point_changed = True
            frm.refresh_views()
            Assert.Equal(25, cs_array.UBound)
            Assert.Null(points_in_box)
        Finally
            close_main(frm)
        End Try
    End Sub

    ''' <summary>
    ''' The box is centred on 1010 N, 5030 E within a panel pixel and sized by npz; every point
    ''' is flagged exactly when it lies within the box bounds. Returns the number inside.
    ''' </summary>
    Private Shared Function check_box(ByVal w As Double, ByVal h As Double, ByVal nav_sf As Double, ByVal npz As Double) As Integer
        Dim half_east As Double = npz * w / nav_sf
        Dim half_north As Double = half_east * h / w
        Assert.Equal(5030.0, (box_east_min + box_east_max) / 2, 1 / nav_sf)
        Assert.Equal(1010.0, (box_north_min + box_north_max) / 2, 1 / nav_sf)
        Assert.Equal(2 * half_east, box_east_max - box_east_min, 6)
        Assert.Equal(2 * half_north, box_north_max - box_north_min, 6)
        Dim inside As Integer = 0
        For i As Integer = 0 To cs_array.UBound
            Dim expected As Boolean = cs_array(i).north >= box_north_min And cs_array(i).north <= box_north_max And _
                cs_array(i).east >= box_east_min And cs_array(i).east <= box_east_max
            Assert.Equal(expected, points_in_box(i))
            If expected Then inside += 1
        Next
        Assert.True(points_in_box(8))
        Assert.False(points_in_box(0))
        Return inside
    End Function

    <Fact>
    Public Sub A_point_shared_with_a_shown_terrain_stays_visible()
        clear_job_variables()
        cs_array.UBound = 3
        terrain_array.UBound = 1
        terrain_array(0).UBound_points = 1 : terrain_array(0)(0) = 0 : terrain_array(0)(1) = 1
        terrain_array(1).UBound_points = 1 : terrain_array(1)(0) = 1 : terrain_array(1)(1) = 2
        selected_terrains = New Boolean() {True, False}
        calc_terrain_array()
        Assert.Equal(New Boolean() {False, True, True, True}, terrain_points)
        clear_job_variables()
    End Sub

    <Fact>
    Public Sub A_row_clicked_in_the_all_points_list_picks_its_own_point()
        Dim frm As Main = main_with_grid(2, 2)
        Try
            ' Point 1 is in a hidden terrain; point 4 is highlighted, so the toolbar shows.
            terrain_array.UBound = 0
            terrain_array(0).UBound_points = 0 : terrain_array(0)(0) = 0
            selected_terrains = New Boolean() {True}
            ReDim high_light_points(3)
            high_light_points(3) = True
            frm.menu_TextView.PerformClick()
            text_view_form.TB_All.PerformClick()
            Dim list As System.Windows.Forms.ListView = text_view_form.ListView1
            Assert.Equal(" 2", list.Items(0).Text)
            list.Items(0).Selected = True
            GetType(System.Windows.Forms.Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, New Object() {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 5, 5, 0)})
            GetType(System.Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, New Object() {EventArgs.Empty})
            Assert.True(selected_points(1))
            Assert.False(selected_points(0))
        Finally
            close_main(frm)
            clear_job_variables()
        End Try
    End Sub

    ''' <summary>
    ''' An aerial boundary of the grid's points 1, break, 2, 4: the run of point 1 alone is no line,
    ''' and the boundary is drawn in the box view and, by the All button, in the whole view. The box
    ''' is made before the boundary is shown and the navigate panel is then turned off.
    ''' </summary>
    <Fact>
    Public Sub A_boundary_broken_after_a_single_point_is_drawn_in_the_aerial_views()
        Dim frm As Main = main_with_grid(2, 2)
        Try
            aerial_with_box(frm)
            feature_array.UBound = 0
            feature_array(0).name = "F0"
            feature_array(0).type = e_feature_type.aerial
            feature_array(0).UBound_sections = 0
            feature_array(0).UBound_boundrys = 0
            Dim bd As c_boundry = feature_array(0)(0)(0)
            bd.UBound_points = 3
            bd(0).index = 0
            bd(1).segment = e_feature_point_type.line_break
            bd(2).index = 1
            bd(3).index = 3
            frm.load_features()
            frm.parse_node(frm.TreeView1.Nodes(3).Nodes(0).Nodes(0))
            frm.update_tree()
            frm.refresh_views()
            Assert.Equal(0, aerial_boundry_array.UBound)
            aerial_view_form.tb_All.PerformClick()
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub An_inverse_profile_of_one_point_shown_in_the_profile_view_leaves_the_plan_views_drawn()
        Dim frm As Main = main_with_grid(2, 2)
        Try
            aerial_with_box(frm)
            feature_array.UBound = 0
            feature_array(0).name = "P0"
            feature_array(0).type = e_feature_type.profile_inverse
            feature_array(0).UBound_sections = 0
            feature_array(0).UBound_boundrys = 0
            feature_array(0)(0)(0).UBound_points = 0
            frm.load_features()
            frm.parse_node(frm.TreeView1.Nodes(5).Nodes(0).Nodes(0))
            frm.update_tree()
            frm.menu_ProfileView.PerformClick()
            Assert.True(inverse_valid)
            ' A point picked, as a COGO command marks it.
            ReDim selected_points(cs_array.UBound)
            frm.refresh_views()
            frm.draw_navigate_panel()
            aerial_view_form.tb_All.PerformClick()
            aerial_view_form.tb_Box.PerformClick()
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Print_draws_the_aerial_page_with_a_cross_at_each_point()
        Dim frm As Main = main_with_grid(2, 3)
        Dim page As New Drawing.Bitmap(850, 1100)
        page.SetResolution(100, 100)
        Try
            frm.menu_AerialView.PerformClick()
            print_page(aerial_view_form.PrintDocument1, page)
            ' Half-inch margins; 20 units east across 750 pixels: 37.5 pixels a unit, north up.
            For i As Integer = 0 To 5
                Assert.Equal(Drawing.Color.Black.ToArgb, page.GetPixel(50 + 375 * (i Mod 3), 425 - 375 * (i \ 3)).ToArgb)
            Next
            Assert.Equal(Drawing.Color.White.ToArgb, page.GetPixel(237, 237).ToArgb)
        Finally
            close_main(frm)
        End Try
    End Sub
    <Fact>
    Public Sub Print_draws_a_boundary_run_that_follows_a_single_point()
        Dim frm As Main = main_with_grid(2, 3)
        Dim page As New Drawing.Bitmap(850, 1100)
        page.SetResolution(100, 100)
        Try
            ' Point 1, a line break, then points 4 and 5 along the north row.
            feature_array.UBound = 0
            feature_array(0).type = e_feature_type.aerial
            feature_array(0).UBound_sections = 0
            feature_array(0).UBound_boundrys = 0
            Dim bd As c_boundry = feature_array(0)(0)(0)
            bd.color = Drawing.Color.Red
            bd.UBound_points = 3
            bd(0).segment = e_feature_point_type.point : bd(0).index = 0
            bd(1).segment = e_feature_point_type.line_break
            bd(2).segment = e_feature_point_type.point : bd(2).index = 3
            bd(3).segment = e_feature_point_type.point : bd(3).index = 4
            frm.menu_AerialView.PerformClick()
            aerial_boundry_array.UBound = 0
            aerial_boundry_array(0).feature = 0 : aerial_boundry_array(0).boundry = 0
            print_page(aerial_view_form.PrintDocument1, page)
            Assert.Equal(Drawing.Color.Red.ToArgb, page.GetPixel(237, 50).ToArgb)
        Finally
            close_main(frm)
        End Try
    End Sub
End Class
