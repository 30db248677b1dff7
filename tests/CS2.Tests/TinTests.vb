''' <summary>
''' TINs, reached behind the licence check at the contour level: triangulation, trimming to a
''' boundary and the volume between two TINs. Also the feature editor: hatch, curve tab, TIN tab,
''' feature boundaries, Delete Boundary, the edit tab and Delete Feature.
''' </summary>
Public Class TinTests

    ''' <summary>
    ''' Appends one point and numbers it one more than its index, so the first point added is number
    ''' 1, whatever job.next_number holds.
    ''' </summary>
    Private Shared Sub add_point(ByVal north As Double, ByVal east As Double, ByVal elevation As Double)
        cs_array.UBound += 1
        With cs_array(cs_array.UBound)
            .number = cs_array.UBound + 1
            .north = north
            .east = east
            .elevation = elevation
        End With
    End Sub

    ''' <summary>
    ''' A TIN of the cs points first to last, triangulated as the rotate command does it: on an
    ''' editor that is never shown.
    ''' </summary>
    Private Shared Sub add_TIN(ByVal name As String, ByVal first As Integer, ByVal last As Integer)
        ' The TIN list and its info list are grown together and kept the same size. The TIN holds
        ' last - first + 1 entries, each a cs_array index stored at i - first; add_TIN("Design",
        ' 5, 9), for instance, stores points 5 to 9 at positions 0 to 4.
        TIN_array.UBound += 1
        TIN_info_array.UBound = TIN_array.UBound
        TIN_array(TIN_array.UBound).name = name
        TIN_array(TIN_array.UBound).U_bound_points = last - first
        For i As Integer = first To last
            TIN_array(TIN_array.UBound)(i - first) = i
        Next
        ' The editor exists only to run setup_and_retriangulate on the new TIN, and Using disposes
        ' it straight after.
        Using fe As New Feature_Editor
            fe.setup_and_retriangulate(TIN_array.UBound)
        End Using
    End Sub

    ''' <summary>
    ''' The program's main form at the contour level, with an empty job. Timer3 is stopped so no
    ''' EULA prompt blocks while a test pumps messages.
    ''' </summary>
    Private Shared Function start_main() As Main
        ' stop_answering disposes the shared dialog timer, so any modal dialog these tests raise
        ' must be answered by a timer of the test's own, as in answer_hatch. The level is set
        ' before init_treeview and set_menu_and_buttons so that the tree and menus are built for
        ' contours.
        Dim frm As Main = show_main()
        stop_answering()
        job.Activation_Level = e_activation.contour
        frm.init_treeview()
        frm.set_menu_and_buttons()
        clear_job_variables()
        ' Points the program creates start at number 100, which the curve and double-click tests
        ' check.
        job.next_number = 100
        Return frm
    End Function

    ''' <summary>
    ''' The editor is closed first when there is one; close_main then disposes the dialog timer,
    ''' resets the file status, and closes and disposes the main form.
    ''' </summary>
    Private Shared Sub close_all(ByVal fe As System.Windows.Forms.Form, ByVal frm As Main)
        If fe IsNot Nothing Then fe.Close()
        close_main(frm)
    End Sub

    ''' <summary>
    ''' Features F0 and F1; F0 has one boundary through the corners of a 20 x 20 square.
    ''' </summary>
    Private Shared Sub two_features(ByVal closed As Boolean)
        ' The corners are added in walking order, (0,0), (0,20), (20,20), (20,0), so boundary
        ' indices 0 to 3 trace the square's outline. F1 is given no boundary here.
        add_point(0, 0, 100) : add_point(0, 20, 100) : add_point(20, 20, 100) : add_point(20, 0, 100)
        feature_array.UBound = 1
        For f As Integer = 0 To 1
            feature_array(f).name = "F" & f
            feature_array(f).type = e_feature_type.aerial
            feature_array(f).UBound_sections = 0
        Next
        feature_array(0).UBound_boundrys = 0
        feature_array(0).set_boundry_name(0, "Boundry1")
        feature_array(0).set_boundry_type(0, e_boundry_type.line_curve)
        feature_array(0)(0)(0).closed_boundry = closed
        feature_array(0)(0)(0).UBound_points = 3
        For i As Integer = 0 To 3
            feature_array(0)(0)(0)(i).index = i
        Next
    End Sub

    <Fact>
    Public Sub Triangulation_is_Delaunay_clockwise_and_ringed_by_its_hull()
        clear_job_variables()
        ' The ninth point repeats the fifth at (20, 30), so the triangulation must cope with a
        ' duplicate. Elevations run 100 to 108 by index.
        Dim pts(,) As Double = {{0, 0}, {0, 100}, {100, 100}, {100, 0}, {20, 30}, {35, 70}, {60, 45}, {75, 20}, {20, 30}}
        For i As Integer = 0 To 8
            add_point(pts(i, 0), pts(i, 1), 100 + i)
        Next
        add_TIN("TIN1", 0, 8)

        ' 8 distinct points, 4 on the hull: 2 * 8 - 4 - 2 triangles; the repeated point is left out.
        Dim info As c_TIN_info = TIN_info_array(0)
        ' Ten triangles give an upper bound of 9.
        Assert.Equal(9, info.Ubound_triangle)
        For k As Integer = 0 To info.Ubound_triangle
            ' Triangle vertices index the TIN's own point list, and TIN_array(0) maps each one to
            ' its cs_array point.
            Dim a As c_point = cs_array(TIN_array(0)(info.triangle(k).vertex_0))
            Dim b As c_point = cs_array(TIN_array(0)(info.triangle(k).vertex_1))
            Dim c As c_point = cs_array(TIN_array(0)(info.triangle(k).vertex_2))
            Assert.True(info.triangle(k).needed)
            ' Clockwise in east/north, as the contour view's point test needs.
            Assert.True((b.east - a.east) * (c.north - a.north) - (c.east - a.east) * (b.north - a.north) < 0)
            ' d is twice the triangle's signed area; ce and cn are the east and north of its
            ' circumcentre, and r is the circumradius measured to vertex a.
            Dim d As Double = 2 * (a.east * (b.north - c.north) + b.east * (c.north - a.north) + c.east * (a.north - b.north))
            Dim ce As Double = ((a.east ^ 2 + a.north ^ 2) * (b.north - c.north) + (b.east ^ 2 + b.north ^ 2) * (c.north - a.north) + (c.east ^ 2 + c.north ^ 2) * (a.north - b.north)) / d
            Dim cn As Double = ((a.east ^ 2 + a.north ^ 2) * (c.east - b.east) + (b.east ^ 2 + b.north ^ 2) * (a.east - c.east) + (c.east ^ 2 + c.north ^ 2) * (b.east - a.east)) / d
            Dim r As Double = Math.Sqrt((a.east - ce) ^ 2 + (a.north - cn) ^ 2)
            ' This is the empty-circle test: no point may lie strictly inside any triangle's
            ' circumcircle. The 0.000001 allowance lets a triangle's own vertices, and cocircular
            ' points such as the four corners of the square, sit on the circle.
            For p As Integer = 0 To cs_array.UBound
                Assert.True(Math.Sqrt((cs_array(p).east - ce) ^ 2 + (cs_array(p).north - cn) ^ 2) > r - 0.000001)
            Next
        Next
        ' On an untrimmed TIN, the current edge ring must equal the default ring entry by entry.
        ' Sorted, it must be exactly the four corners, with no interior point and not the repeat.
        Dim ring As New System.Collections.Generic.List(Of Integer)
        For i As Integer = 0 To info.Ubound_edge_points
            ring.Add(info(i))
            Assert.Equal(info(i), info.get_default_edge_points(i))
        Next
        ring.Sort()
        Assert.Equal(New Integer() {0, 1, 2, 3}, ring.ToArray)
        ' 108 is the elevation of the repeated ninth point, not the 107 of the last distinct one;
        ' 100 comes from point 0.
        Assert.Equal(108.0, info.elev_max)
        Assert.Equal(100.0, info.elev_min)
    End Sub

    <Fact>
    Public Sub Trimming_keeps_the_triangles_inside_the_edited_boundary()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            ' A 20 x 20 square with its centre: four triangles about the centre.
            add_point(0, 0, 100) : add_point(0, 20, 100) : add_point(20, 20, 100) : add_point(20, 0, 100) : add_point(10, 10, 104)
            add_TIN("TIN1", 0, 4)
            fe.Show()
            ' Tab 3 is the TIN tab. Boundary Points lists the TIN's edge ring in the destination
            ' list, which here is the four corners.
            fe.TabControl1.SelectedIndex = 3
            fe.ListView_TIN.Items(0).Selected = True
            fe.Button_Boundary_Points.PerformClick()
            Assert.Equal(4, fe.ListView_TIN_destination.Items.Count)

            ' Cutting the corner at north 20, east 20 leaves the triangle (0,0), (0,20), (20,0).
            For Each item As System.Windows.Forms.ListViewItem In fe.ListView_TIN_destination.Items
                ' Column 1 holds the cs index, so only point 2, the corner (20, 20), is selected
                ' and deleted. Three boundary points are left, which is enough for Trim.
                item.Selected = (CInt(item.SubItems(1).Text) = 2)
            Next
            fe.Button_TIN_del.PerformClick()
            Assert.True(fe.Button_trim.Enabled)
            fe.Button_trim.PerformClick()
            ' Of the four triangles about the centre, only the two on the sides (0,0)-(0,20) and
            ' (0,0)-(20,0) lie inside the cut triangle. The edge ring shrinks to three points,
            ' while the default ring keeps all four corners.
            Dim needed As Integer = 0
            For k As Integer = 0 To TIN_info_array(0).Ubound_triangle
                If TIN_info_array(0).triangle(k).needed Then needed += 1
            Next
            Assert.Equal(2, needed)
            Assert.Equal(2, TIN_info_array(0).Ubound_edge_points)
            Assert.Equal(3, TIN_info_array(0).Ubound_default_edge_points)

            ' Two points close no boundary.
            fe.Button_Boundary_Points.PerformClick()
            ' The list is refilled from the trimmed three-point ring, and removing one more point
            ' leaves two.
            fe.ListView_TIN_destination.Items(0).Selected = True
            fe.Button_TIN_del.PerformClick()
            Assert.False(fe.Button_trim.Enabled)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Del_All_leaves_the_TIN_no_triangles()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            add_point(0, 0, 100) : add_point(0, 20, 100) : add_point(20, 20, 100)
            add_TIN("TIN1", 0, 2)
            fe.Show()
            fe.TabControl1.SelectedIndex = 3
            fe.ListView_TIN.Items(0).Selected = True
            fe.Button_TIN_del_all.PerformClick()
            ' Del All empties both the TIN's point list and its triangle list, each to an upper
            ' bound of -1.
            Assert.Equal(-1, TIN_array(0).U_bound_points)
            Assert.Equal(-1, TIN_info_array(0).Ubound_triangle)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub TIN_volume_between_two_planes_over_a_square()
        Dim frm As Main = start_main()
        Try
            ' Base flat at 100; design rising 0.2 per unit east from 101: 2 higher on average over
            ' 100 square units.
            Dim pts(,) As Double = {{0, 0}, {0, 10}, {10, 10}, {10, 0}, {5, 5}}
            ' The base stands at 100 at all five points, which are the square's corners and its
            ' centre.
            For i As Integer = 0 To 4
                add_point(pts(i, 0), pts(i, 1), 100)
            Next
            For i As Integer = 0 To 4
                ' pts(i, 1) is the east value, so the design rises from 101 at east 0 to 103 at
                ' east 10. The difference grows linearly from 1 to 3 and averages 2, giving 2 ×
                ' 100 = 200.
                add_point(pts(i, 0), pts(i, 1), 101 + 0.2 * pts(i, 1))
            Next
            add_TIN("Base", 0, 4)
            add_TIN("Design", 5, 9)
            frm.set_menu_and_buttons()

            frm.menu_TIN_Volume.PerformClick()
            frm.RB_two_TIN.Checked = True
            frm.CB_Base_TIN.SelectedIndex = 0
            frm.CB_diff_TIN.SelectedIndex = 0
            ' Timer3 would run the comparison next; it is run here instead.
            frm.Timer3.Stop()
            ' The comparison is run directly, on this thread, so the labels are ready to read.
            frm.two_TIN_calc()
            Assert.Equal(200.0, Val(frm.Label170.Text), 2)
            ' The design is above the base everywhere, so the other total is expected to be zero.
            Assert.Equal(0.0, Val(frm.Label168.Text))
        Finally
            frm.menu_TIN_Volume.PerformClick()
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub TIN_volume_to_a_plane_through_a_triangle()
        Dim frm As Main = start_main()
        Try
            ' Triangles of 50 square units that the plane at 103 cuts halfway up: one with a single
            ' vertex above it, one with a single vertex below it.
            add_point(0, 0, 100) : add_point(0, 10, 100) : add_point(10, 0, 106)
            add_point(0, 0, 106) : add_point(0, 10, 106) : add_point(10, 0, 100)
            add_TIN("Up", 0, 2)
            add_TIN("Down", 3, 5)
            frm.set_menu_and_buttons()
            frm.menu_TIN_Volume.PerformClick()
            frm.RB_single_TIN.Checked = True
            frm.CB_single_TIN.SelectedIndex = 0
            ' No calculation is called explicitly, so choosing the TIN and typing the elevation
            ' are expected to refresh the labels by themselves.
            frm.TextBox_TIN_elev.Text = "103"
            ' A pyramid of 12.5 * 3 / 3 above; 50 * (103 - 102) net below, so 62.5 fill.
            Assert.Equal(12.5, Val(frm.Label155.Text), 2)
            Assert.Equal(62.5, Val(frm.Label157.Text), 2)
            ' For the second TIN, the mean surface of 104 is net 50 above the plane, plus a 12.5
            ' pyramid below it. The two totals therefore trade places: 62.5 and 12.5.
            frm.CB_single_TIN.SelectedIndex = 1
            Assert.Equal(62.5, Val(frm.Label155.Text), 2)
            Assert.Equal(12.5, Val(frm.Label157.Text), 2)
        Finally
            frm.menu_TIN_Volume.PerformClick()
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub A_feature_raised_and_turned_by_zero_has_its_TIN_rebuilt()
        Dim frm As Main = start_main()
        Try
            ' A closed square of points 0 to 3, all at 100, with a TIN on the same points.
            two_features(True)
            add_TIN("TIN1", 0, 3)
            frm.COGO = Main.e_cogo.rotate
            frm.CB__Rotate.SelectedIndex = 1
            frm.CB_Translate.Checked = True
            ' The asserted 110 is the square's 100 plus this 10.
            frm.TextBox24.Text = "10"
            frm.CB_Rotate.Checked = True
            ' The left click at index 0 picks what the rotate command will move. Save then applies
            ' the move with an angle of 0.
            frm.clicked_point(System.Windows.Forms.MouseButtons.Left, 0, frm)
            frm.Activate()
            frm.RB_enter_degrees.Checked = True
            frm.Angletextbox_Rotate.degree = 0
            frm.TextBox22.Focus()
            frm.Save_Button.PerformClick()
            Assert.Equal(110.0, cs_array(2).elevation)
            ' elev_max can only read 110 if the TIN was rebuilt from the moved points.
            Assert.Equal(110.0, TIN_info_array(0).elev_max)
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    ''' <summary>
    ''' Answers the next HatchDialog: notes the row it opened on, picks a row and closes it.
    ''' </summary>
    Private Shared Sub answer_hatch(ByVal row As Integer, ByVal ok As Boolean, ByVal opened_on As System.Collections.Generic.List(Of Integer))
        ' The timer polls every 50 ms for a visible HatchDialog and stops at the first one, so it
        ' answers exactly one dialog. It must be started before the click because the modal dialog
        ' keeps PerformClick from returning until the dialog closes. The row the dialog opened on
        ' is recorded before a new row is chosen.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                   Dim hd As HatchDialog = TryCast(f, HatchDialog)
                                   If hd Is Nothing OrElse Not hd.Visible Then Continue For
                                   t.Stop()
                                   opened_on.Add(hd.ListBox1.SelectedIndex)
                                   hd.ListBox1.SelectedIndex = row
                                   If ok Then hd.OK_Button.PerformClick() Else hd.Cancel_Button.PerformClick()
                                   Exit For
                               Next
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub A_hatch_chosen_is_kept_by_the_boundary_in_every_section()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(True)
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            Assert.True(fe.Button_Hatch.Enabled)

            ' Rows: "None", then the HatchStyle values from 0.
            ' The dialog pumps messages: no change flag may be left for the refresh timers of
            ' main forms that earlier tests closed.
            frm.refresh_views()
            Dim opened_on As New System.Collections.Generic.List(Of Integer)
            ' Row 0 is "None", so row Cross + 1 is stored as the hatch value Cross, one less than
            ' the row.
            answer_hatch(System.Drawing.Drawing2D.HatchStyle.Cross + 1, True, opened_on)
            fe.Button_Hatch.PerformClick()
            Assert.Equal(CInt(System.Drawing.Drawing2D.HatchStyle.Cross), feature_array(0)(0)(0).hatch)

            ' Opened again it shows the kept hatch; Cancel changes nothing.
            frm.refresh_views()
            answer_hatch(0, False, opened_on)
            fe.Button_Hatch.PerformClick()
            ' The first opening showed row 0, since the boundary had no hatch yet; the second
            ' showed the kept hatch's row. The Cancel after choosing row 0 changed nothing.
            Assert.Equal(New Integer() {0, System.Drawing.Drawing2D.HatchStyle.Cross + 1}, opened_on.ToArray)
            Assert.Equal(CInt(System.Drawing.Drawing2D.HatchStyle.Cross), feature_array(0)(0)(0).hatch)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Curve_tab_shows_a_curve_and_adds_its_checked_points()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            ' A quarter circle of radius 100 about the origin, clockwise from north to east.
            cs_curves_array.UBound = 0
            With cs_curves_array(0)
                .name = "Curve1"
                .degree = 90
                .center.north = 0 : .center.east = 0
                .pc.north = 100 : .pc.east = 0 : .pc.elevation = 10
                .pt.north = 0 : .pt.east = 100 : .pt.elevation = 40
                .pi.north = 100 : .pi.east = 100
            End With
            fe.Show()
            ' Tab 4 is the curve tab. Selecting the curve fills its name and figures.
            fe.TabControl1.SelectedIndex = 4
            fe.ListView_Curve.Items(0).Selected = True
            Assert.Equal("Curve1", fe.TextBox17.Text)
            ' The radius and the tangent from PC (100, 0) to PI (100, 100) are both 100 here, and
            ' the arc is 100 × π / 2 ≈ 157.08.
            Assert.Equal("100.00", fe.Label83.Text)
            Assert.Equal("100.00", fe.Label87.Text)
            Assert.Equal("157.08", fe.Label88.Text)

            ' PC and PT, plus points every 30 degrees between them.
            fe.CB_PC.Checked = True
            fe.CB_PT.Checked = True
            ' PC, PT and the 30° and 60° points make four new points, an upper bound of 3,
            ' numbered from job.next_number, 100.
            fe.CB_Curve_points.SelectedIndex = 1
            fe.Button_Save_Curve_points.PerformClick()
            frm.refresh_views()
            Assert.Equal(3, cs_array.UBound)
            Assert.Equal(100, cs_array(0).number)
            ' Index 2 holds the 30° point: north 100 cos 30° ≈ 86.6, east 100 sin 30° = 50, and
            ' elevation 10 + (40 - 10) × 30 / 90 = 20. The elevation follows the arc linearly from
            ' PC to PT.
            Assert.Equal(100.0 * Math.Cos(Math.PI / 6), cs_array(2).north, 6)
            Assert.Equal(50.0, cs_array(2).east, 6)
            Assert.Equal(20.0, cs_array(2).elevation, 6)
            Assert.Equal(origion_type.curve, cs_array(3).origion)
            Assert.StartsWith("4 ", fe.Label84.Text)
        Finally
            close_all(fe, frm)
        End Try
    End Sub
    <Fact>
    Public Sub Below_the_contour_level_the_TIN_tab_says_so_and_TIN_commands_are_off()
        ' This test uses show_main rather than start_main, so the job stays at the level of a
        ' fresh job, below contours, and the dialog timer stays on.
        Dim frm As Main = show_main()
        Dim fe As New Feature_Editor
        Try
            Assert.False(contour_ver)
            Assert.False(frm.menu_ContourView.Enabled)
            Assert.False(frm.menu_TIN_Volume.Enabled)
            fe.Show()
            fe.TabControl1.SelectedIndex = 3
            Assert.True(fe.GroupBox19.Visible)
            Assert.Equal("TIN's are not turned on", fe.GroupBox19.Text)
            ' The tab survives the views' refresh.
            point_changed = False
            frm.refresh_views()
            Assert.True(fe.GroupBox19.Visible)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Feature_as_boundry_adds_a_boundary_made_of_the_other_features()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            add_point(0, 0, 100) : add_point(0, 20, 100)
            ' There are three features, Lot0 to Lot2, with no boundaries yet. load_features puts
            ' them into the tree and lists.
            feature_array.UBound = 2
            For f As Integer = 0 To 2
                feature_array(f).name = "Lot" & f
                feature_array(f).type = e_feature_type.aerial
                feature_array(f).UBound_sections = 0
            Next
            frm.load_features()
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            ' The list loses its selection on the way from one feature to the next.
            fe.ListView_Features.Items(1).Selected = True
            fe.ListView_Features.Items(1).Selected = False
            fe.ListView_Features.Items(0).Selected = True
            ' The new boundary is boundary 0 of Lot0, of type feature. Its source list offers the
            ' other features but not Lot0 itself.
            fe.Button_New_from_Features.PerformClick()
            Assert.Equal(0, feature_array(0).UBound_boundrys)
            Assert.Equal(e_boundry_type.feature, feature_array(0).get_boundry_type(0))
            Assert.Equal("Feature", fe.ListView_Boundrys.Items(0).SubItems(1).Text)
            Dim names = Function(lv As System.Windows.Forms.ListView) lv.Items.Cast(Of System.Windows.Forms.ListViewItem).Select(Function(i) i.Text)
            Assert.Equal({"Lot1", "Lot2"}, names(fe.ListView_Source))

            ' The boundary takes one feature: it is stored, listed when the boundary is chosen
            ' again, and Add is off while it is there.
            Assert.Empty(names(fe.ListView_Destination))
            fe.ListView_Source.Items(1).Selected = True
            ' Source item 1 is Lot2. It is stored as a single boundary entry of segment type
            ' feature whose index is the feature number, 2.
            fe.Button_Point_Add.PerformClick()
            Assert.Equal(0, feature_array(0)(0)(0).UBound_points)
            Assert.Equal(e_feature_point_type.feature, feature_array(0)(0)(0)(0).segment)
            Assert.Equal(2, feature_array(0)(0)(0)(0).index)
            fe.ListView_Boundrys.Items(0).Selected = False
            ' Deselecting and reselecting the boundary reloads the destination list from the
            ' stored entry.
            fe.ListView_Boundrys.Items(0).Selected = True
            Assert.Equal({"Lot2"}, names(fe.ListView_Destination))
            Assert.False(fe.Button_Point_Add.Enabled)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Feature_editor_goes_on_when_the_selected_boundary_goes_away()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(False)
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            ' An area thread started for that boundary runs after feature 1 was chosen.
            fe.ListView_Features.Items(0).Selected = False
            fe.ListView_Features.Items(1).Selected = True
            ' Record.Exception returns Nothing when the call throws nothing. The direct call
            ' stands in for the area thread running after feature 1, which has no boundaries, was
            ' chosen.
            Assert.Null(Record.Exception(Sub() fe.try_to_calculate_area()))
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Deleted_boundaries_take_their_type_and_points_with_them()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(False)
            ' A second boundary of type feature is added, holding feature 1 as its single entry.
            feature_array(0).UBound_boundrys = 1
            feature_array(0).set_boundry_name(1, "Boundry2")
            feature_array(0).set_boundry_type(1, e_boundry_type.feature)
            feature_array(0)(0)(1).UBound_points = 0
            feature_array(0)(0)(1)(0).segment = e_feature_point_type.feature
            feature_array(0)(0)(1)(0).index = 1
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            ' Deleting boundary 0 moves boundary 1 down into slot 0, bringing its feature type
            ' with it.
            fe.Button_Delete_Boundary.PerformClick()
            Assert.Equal(e_boundry_type.feature, feature_array(0).get_boundry_type(0))
            Assert.Equal("Feature", fe.ListView_Boundrys.Items(0).SubItems(1).Text)

            ' With the last one gone, a new boundary starts with no points.
            fe.ListView_Boundrys.Items(0).Selected = True
            fe.Button_Delete_Boundary.PerformClick()
            ' With every boundary deleted, New from Points must start an empty boundary, not reuse
            ' the deleted one's points.
            fe.Button_New_from_Points.PerformClick()
            Assert.Equal(-1, feature_array(0)(0)(0).UBound_points)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub An_inverse_profile_shows_no_offset_once_its_boundary_is_unselected()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(False)
            feature_array(0).type = e_feature_type.profile_inverse
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            ' While a boundary of an inverse profile is selected, the offset box is shown.
            Assert.True(fe.TextBox9.Visible)
            fe.ListView_Boundrys.Items(0).Selected = False
            ' Flagging a point change makes the refresh rebuild the editor, which must then hide
            ' the offset box.
            point_changed = True
            frm.refresh_views()
            Assert.False(fe.TextBox9.Visible)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Going_back_from_Box_Points_to_All_Points_lists_all_the_points_again()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(False)
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            Assert.Equal(4, fe.ListView_Source.Items.Count)
            ' The navigate box holds the first point only.
            calc_terrain_array()
            points_in_box = New Boolean() {True, False, False, False}
            fe.RB_Box.Checked = True
            Assert.Equal(1, fe.ListView_Source.Items.Count)
            fe.RB_All.Checked = True
            Assert.Equal(4, fe.ListView_Source.Items.Count)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub A_plane_set_before_any_boundary_is_selected_keeps_its_two_points()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(False)
            feature_array(0).type = e_feature_type.profile_plane
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            ' Set Plane is pressed with no boundary selected. The two points chosen next must
            ' still reach the feature's plane.
            fe.Button_SetPlane.PerformClick()
            fe.ListView_Source.Items(1).Selected = True
            fe.ListView_Source.Items(2).Selected = True
            fe.Button_Point_Add.PerformClick()
            Assert.Equal(2, fe.ListView_Destination.Items.Count)
            Assert.Equal(1, feature_array(0)(0).plane_0)
            ' All four points are listed, so source items 1 and 2 are points 1 and 2, which become
            ' plane_0 and plane_1.
            Assert.Equal(2, feature_array(0)(0).plane_1)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Enter_on_the_edit_tab_puts_a_new_name_in_the_tree_at_once()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            feature_array.UBound = 0
            feature_array(0).name = "Feature1"
            feature_array(0).type = e_feature_type.aerial
            feature_array(0).UBound_sections = 0
            frm.load_features()
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            ' Typing alone leaves the tree unchanged; Tree node 3 holds the features.
            fe.TextBox6.Text = "Lot 7"
            Assert.Equal("Feature1", frm.TreeView1.Nodes(3).Nodes(0).Text)
            ' Enter applies the name, updates the tree node at once, and marks the file as
            ' changed.
            fe.Button_Edit_Default.PerformClick()
            Assert.Equal("Lot 7", frm.TreeView1.Nodes(3).Nodes(0).Text)
            Assert.Equal(e_file_status.open_dirty, file_status)
            ' A refresh starts Timer1; a tick with nothing edited starts no new refresh.
            frm.refresh_views()
            Assert.True(fe.Timer1.Enabled)
            fe.Button_Edit_Default.PerformClick()
            ' Pressing Enter with nothing edited is expected to leave Timer1 off.
            Assert.False(fe.Timer1.Enabled)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    ''' <summary>
    ''' A TIN of a 100 x 100 square and its centre, rising the given amount a unit east.
    ''' </summary>
    Private Shared Sub add_square(ByVal name As String, ByVal elevation As Double, ByVal rise As Double)
        ' New points go after any existing ones, so a second square gets the indices that follow
        ' the first. The elevation is elevation + rise × east: rising 0.1 over east 0 to 100 takes
        ' 100.5 to 110.5.
        Dim first As Integer = cs_array.UBound + 1
        Dim pts(,) As Double = {{0, 0}, {0, 100}, {100, 100}, {100, 0}, {50, 50}}
        For i As Integer = 0 To 4
            add_point(pts(i, 0), pts(i, 1), elevation + rise * pts(i, 1))
        Next
        add_TIN(name, first, first + 4)
    End Sub

    ''' <summary>
    ''' The contour view showing the last TIN. It draws on its own thread after a refresh; it is
    ''' drawn here instead.
    ''' </summary>
    Private Shared Function contour_view(ByVal frm As Main) As Contour_View
        ' ReDim leaves every entry False, so only the last TIN is selected.
        ReDim selected_TINs(TIN_array.UBound)
        selected_TINs(TIN_array.UBound) = True
        frm.refresh_views()
        ' The menu opens the view and sets contour_view_form. draw_contour then renders on this
        ' thread, so the frame is complete before it is read.
        frm.menu_ContourView.PerformClick()
        contour_view_form.draw_contour()
        Return contour_view_form
    End Function

    ''' <summary>
    ''' The left button at x, y on the contour view: "OnMouseMove" or "OnMouseDoubleClick".
    ''' </summary>
    Private Shared Sub mouse(ByVal cv As Contour_View, ByVal on_event As String, ByVal x As Integer, ByVal y As Integer)
        ' Calls the protected OnMouseMove or OnMouseDoubleClick through reflection, with the left
        ' button, a click count of 2 and no wheel delta, at (x, y).
        GetType(System.Windows.Forms.Control).GetMethod(on_event, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cv, New Object() {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 2, x, y, 0)})
    End Sub

    <Fact>
    Public Sub Contour_view_draws_the_contour_lines_of_the_selected_TIN()
        Dim frm As Main = start_main()
        Try
            add_square("Base", 100.5, 0.1)
            Dim cv As Contour_View = contour_view(frm)
            ' The finished frame the view keeps for its Paint.
            Dim bm As Drawing.Bitmap = CType(GetType(Contour_View).GetField("redraw_bm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cv), Drawing.Bitmap)
            ' Contours 101 to 110 run north-south: ten lines cross a row low in the view.
            Dim y As Integer = bm.Height - 10
            ' The rightmost pixel of the row is taken as the background. A line is counted where a
            ' non-background pixel follows a background one, so a line several pixels wide counts
            ' once.
            Dim back As Integer = bm.GetPixel(bm.Width - 1, y).ToArgb
            Dim lines As Integer = 0
            For x As Integer = 1 To bm.Width - 1
                If bm.GetPixel(x, y).ToArgb <> back And bm.GetPixel(x - 1, y).ToArgb = back Then lines += 1
            Next
            Assert.Equal(10, lines)
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    ''' <summary>
    ''' Finds any pixel exactly equal to Color.Red, the colour the test boundary is drawn in.
    ''' </summary>
    Private Shared Function has_red(ByVal bm As Drawing.Bitmap) As Boolean
        For x As Integer = 0 To bm.Width - 1
            For y As Integer = 0 To bm.Height - 1
                If bm.GetPixel(x, y).ToArgb = Drawing.Color.Red.ToArgb Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub Contour_view_draws_and_prints_a_shown_boundary_of_an_arc()
        Dim frm As Main = start_main()
        ' Letter size at 100 dpi, matching the page rectangle that print_page uses.
        Dim page As New Drawing.Bitmap(850, 1100)
        page.SetResolution(100, 100)
        Try
            add_square("Base", 100.5, 0.1)
            ' A quarter circle of radius 30 about the centre, clockwise from north.
            cs_curves_array.UBound = 0
            Dim c As c_curve = cs_curves_array(0)
            ' The arc is centred on the square's centre, with PC 30 north of it at (80, 50): a
            ' radius of 30, turning 90° clockwise.
            c.center.north = 50 : c.center.east = 50 : c.pc.north = 80 : c.pc.east = 50 : c.degree = 90
            feature_array.UBound = 0
            feature_array(0).UBound_sections = 0
            feature_array(0).UBound_boundrys = 1
            feature_array(0)(0)(0).color = Drawing.Color.Red
            feature_array(0)(0)(0).UBound_points = 0
            feature_array(0)(0)(0)(0).segment = e_feature_point_type.curve_CW
            ' A second shown boundary holding a single point has no line to draw.
            feature_array(0)(0)(1).UBound_points = 0
            feature_array(0)(0)(1)(0).segment = e_feature_point_type.point
            ' Both boundaries of feature 0 are listed as shown on the TIN, the arc and the lone
            ' point.
            TIN_aerial_boundry_array.UBound = 1
            TIN_aerial_boundry_array(0).feature = 0 : TIN_aerial_boundry_array(0).boundry = 0
            TIN_aerial_boundry_array(1).feature = 0 : TIN_aerial_boundry_array(1).boundry = 1
            Dim cv As Contour_View = contour_view(frm)
            ' Red in the feature layer means the arc was drawn in its boundary's colour, and the
            ' one-point boundary did not stop the drawing.
            Assert.True(has_red(CType(GetType(Contour_View).GetField("contour_feature_bm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cv), Drawing.Bitmap)))
            For legend As Integer = 0 To 2
                ' Then with the legend at the bottom and at the right, after a second TIN is added
                ' past the end of selected_TINs.
                If legend = 1 Then add_square("Second", 100.5, 0.1) : cv.tb_Legend.Checked = True
                ' Pass 2 puts the legend on the right, and passes 0 and 1 at the bottom. Each pass
                ' prints onto the same page bitmap.
                cv.tb_Right.Checked = (legend = 2) : cv.tb_Bottom.Checked = (legend <> 2)
                print_page(cv.PrintDocument1, page)
                Assert.True(has_red(page))
            Next
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Contour_view_redraws_its_contours_at_the_new_scale_when_a_point_widens_the_extent()
        Dim frm As Main = start_main()
        Try
            add_square("Base", 100.5, 0.1)
            Dim cv As Contour_View = contour_view(frm)
            ' A point saved far north of the TIN, as a COGO save does: the view's scale shrinks.
            add_point(300, 50, 100)
            ' Flagging a point change makes the refresh take in the new extent and start a redraw.
            point_changed = True
            frm.refresh_views()
            Dim render As Threading.Thread = CType(GetType(Contour_View).GetField("thread1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cv), Threading.Thread)
            ' thread1 is the view's render thread. Joining it, when there is one, ensures
            ' redraw_bm holds the frame at the new scale.
            If render IsNot Nothing Then render.Join()
            Dim bm As Drawing.Bitmap = CType(GetType(Contour_View).GetField("redraw_bm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cv), Drawing.Bitmap)
            ' The easternmost contour drawn, 110, lies at east 95: the mouse there reads it so.
            Dim y As Integer = bm.Height - 10
            Dim back As Integer = bm.GetPixel(bm.Width - 1, y).ToArgb
            Dim last As Integer = -1
            For x As Integer = 1 To bm.Width - 1
                ' This keeps the last non-background pixel in the row, which is the easternmost
                ' line.
                If bm.GetPixel(x, y).ToArgb <> back Then last = x
            Next
            mouse(cv, "OnMouseMove", last, y)
            ' On the plane 100.5 + 0.1 × east, east 95 gives 110. Zero-digit precision compares
            ' the rounded values.
            Assert.Equal(95, Val(frm.SS_East.Text), 0)
            Assert.Equal(110, Val(frm.SS_Elev.Text), 0)
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Contour_view_labels_the_index_contours_of_a_fractional_interval()
        Dim frm As Main = start_main()
        Try
            ' 10.45 to 11.45 west to east at 0.2: only 11.0 is a whole five intervals.
            job.contour_interval = 0.2
            ' The surface rises 0.01 per unit east over 100 units. The contours fall at 10.6,
            ' 10.8, 11.0, 11.2 and 11.4, and only 11.0 is a whole number.
            add_square("Base", 10.45, 0.01)
            Dim cv As Contour_View = contour_view(frm)
            ' The view's labels are read through reflection. At least one must exist, and every
            ' one must read "11.0".
            Dim labels As c_array_text_at_position = CType(GetType(Contour_View).GetField("contour_text_array", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cv), c_array_text_at_position)
            Assert.True(labels.UBound > -1)
            For i As Integer = 0 To labels.UBound
                Assert.Equal("11.0", labels(i).text)
            Next
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Double_click_in_the_contour_view_saves_a_point_at_the_place()
        Dim frm As Main = start_main()
        Try
            add_square("Base", 100.5, 0.1)
            Dim cv As Contour_View = contour_view(frm)
            ' The new-point dialog is modal, so this timer must be running before the double click
            ' to fill in the comment and press OK.
            Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim dlg As Dialog_contour_new_point = System.Windows.Forms.Application.OpenForms.OfType(Of Dialog_contour_new_point).FirstOrDefault
                                   If dlg Is Nothing Then Exit Sub
                                   t.Stop()
                                   dlg.TextBox2.Text = "spot"
                                   dlg.OK_Button.PerformClick()
                               End Sub
            t.Start()
            ' The status bar shows the place under the mouse and the TIN's elevation there.
            mouse(cv, "OnMouseMove", 150, 200)
            mouse(cv, "OnMouseDoubleClick", 150, 200)
            ' The five square points are at indices 0 to 4, so the saved point is index 5,
            ' numbered 100 from job.next_number.
            Assert.Equal(5, cs_array.UBound)
            With cs_array(5)
                Assert.Equal(100, .number)
                Assert.Equal(Val(frm.SS_North.Text), .north, 1)
                Assert.Equal(Val(frm.SS_East.Text), .east, 1)
                ' The elevation must equal the status bar's reading and also lie on the plane
                ' 100.5 + east / 10.
                Assert.Equal(Val(frm.SS_Elev.Text), .elevation)
                Assert.Equal(100.5 + .east / 10, .elevation, 2)
                Assert.Equal("spot", .comment)
            End With
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Cut_and_fill_shows_the_difference_between_two_TINs_under_the_mouse()
        Dim frm As Main = start_main()
        Try
            ' Design is TIN 0, flat at 105; Base is TIN 1, the sloping square, and it is the one
            ' the view shows.
            add_square("Design", 105, 0)
            add_square("Base", 100.5, 0.1)
            Dim cv As Contour_View = contour_view(frm)
            frm.menu_Cut_Fill.PerformClick()
            ' The comparison runs from Base (index 1) to Design (index 0), so the fill is 105 -
            ' (100.5 + east / 10) = 4.5 - east / 10. East 30 gives a fill of 1.5; east 60 gives a
            ' cut of 1.5.
            frm.CB_CF_origion.SelectedIndex = 1
            frm.CB_CF_diff.SelectedIndex = 0
            For Each x As Integer In New Integer() {100, 300}
                mouse(cv, "OnMouseMove", x, 200)
                Dim fill As Double = 4.5 - Val(frm.SS_East.Text) / 10
                ' The label must show the size of the difference with the word chosen by its sign.
                Assert.Equal(Format(Math.Abs(fill), If(fill > 0, "Fill .0", "Cut .0")), frm.Label179.Text)
            Next

            ' New and Open close the view and clear the job: the comparison goes with its TINs.
            frm.menu_ContourView.PerformClick()
            clear_job_variables()
            add_square("Base", 100.5, 0.1)
            ' The view is reopened on a new job whose only TIN is the fresh square. A mouse move
            ' must still show the elevation, with no stale comparison left in the way.
            mouse(contour_view(frm), "OnMouseMove", 100, 200)
            Assert.True(frm.SS_Elev.Visible)
        Finally
            close_all(Nothing, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Delete_Feature_takes_the_feature_out_of_the_tree_the_views_and_the_feature_boundaries()
        Dim frm As Main = start_main()
        Dim fe As New Feature_Editor
        Try
            two_features(False)
            ' F1 gets F0's square as its boundary, and F2 a feature boundary that holds F1.
            feature_array(1).UBound_boundrys = 0
            ' F1's single boundary uses the same four points as F0's.
            feature_array(1)(0)(0).UBound_points = 3
            For i As Integer = 0 To 3
                feature_array(1)(0)(0)(i).index = i
            Next
            feature_array.UBound = 2
            feature_array(2).name = "F2"
            feature_array(2).type = e_feature_type.aerial
            feature_array(2).UBound_sections = 0
            feature_array(2).UBound_boundrys = 0
            feature_array(2).set_boundry_type(0, e_boundry_type.feature)
            feature_array(2)(0)(0).UBound_points = 0
            feature_array(2)(0)(0)(0).segment = e_feature_point_type.feature
            ' F2's entry points at feature 1, so deleting F0 must renumber it to 0.
            feature_array(2)(0)(0)(0).index = 1
            frm.load_features()
            ' The boundaries of F0 and F1 are shown, as clicks in the tree show them.
            For f As Integer = 0 To 1
                ' Node 0 under each feature is its first boundary. parse_node shows that boundary,
                ' and update_tree follows each one.
                frm.parse_node(frm.TreeView1.Nodes(3).Nodes(f).Nodes(0))
                frm.update_tree()
            Next
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            ' Enter runs a pending refresh at once: the one of the selection first, then the delete's.
            fe.Button_Edit_Default.PerformClick()
            fe.Button_Delete_Feature.PerformClick()
            ' Deleting F0 shifts F1 to index 0 and F2 to index 1.
            Assert.Equal(1, feature_array.UBound)
            Assert.Equal("F1", feature_array(0).name)
            fe.Button_Edit_Default.PerformClick()
            Assert.Equal(2, frm.TreeView1.Nodes(3).Nodes.Count)
            ' Only F1's boundary is still shown, under F1's new index, and F2 still holds F1.
            Assert.Equal(0, aerial_boundry_array.UBound)
            Assert.Equal(0, aerial_boundry_array(0).feature)
            ' F2, now at index 1, must hold F1 under its new index, 0.
            Assert.Equal(0, feature_array(1)(0)(0)(0).index)
        Finally
            close_all(fe, frm)
        End Try
    End Sub

    <Fact>
    Public Sub A_closed_boundary_is_drawn_back_to_its_first_point()
        clear_job_variables()
        ' A V on the profile: down from 110 to 100 and up again; the closing side runs along 110.
        add_point(0, 0, 110) : add_point(0, 10, 100) : add_point(0, 20, 110)
        feature_array.UBound = 0
        feature_array(0).type = e_feature_type.profile_inverse
        feature_array(0).UBound_sections = 0
        feature_array(0).UBound_boundrys = 0
        Dim be As c_boundry = feature_array(0)(0)(0)
        be.closed_boundry = True
        be.color = System.Drawing.Color.Red
        ' Three points, 0 to 2, walked in order. The closed flag joins point 2 back to point 0.
        be.UBound_points = 2
        For i As Integer = 0 To 2
            be(i).index = i
        Next
        profile_boundry_array.UBound = 0
        profile_boundry_array(0).feature = 0
        profile_boundry_array(0).boundry = 0
        Using view As New Profile_View, bm As New System.Drawing.Bitmap(600, 400)
            ' The view is sized to the bitmap before update_points, so that Panel1 is laid out at
            ' the size it is drawn at.
            view.Size = bm.Size
            view.update_points()
            view.Panel1.DrawToBitmap(bm, New System.Drawing.Rectangle(0, 0, bm.Width, bm.Height))
            Dim red As New System.Collections.Generic.List(Of System.Drawing.Point)
            For x As Integer = 0 To bm.Width - 1
                For y As Integer = 0 To bm.Height - 1
                    If bm.GetPixel(x, y).ToArgb = System.Drawing.Color.Red.ToArgb Then red.Add(New System.Drawing.Point(x, y))
                Next
            Next
            ' The top red row is the 110 level. Only the closing side is red midway along it;
            ' without that side, the V's open top would leave the midpoint unpainted.
            Dim top As Integer = red.Min(Function(q) q.Y)
            Assert.Equal(System.Drawing.Color.Red.ToArgb, bm.GetPixel((red.Min(Function(q) q.X) + red.Max(Function(q) q.X)) \ 2, top).ToArgb)
        End Using
    End Sub
End Class
