Imports System.Windows.Forms

''' <summary>
''' The COGO and Annotate commands run through a shown Main form as the program joins them: the
''' command is chosen, points are picked with clicked_point from the plan view and the results are
''' read from the COGO panel. Points (north, east, elevation): 1 (1000, 1000, 100),
''' 2 (1000, 1100, 100), 3 (1050, 1100, 100), 4 (1050, 1000, 100), 5 (1100, 1100, 120).
''' </summary>
Public Class CogoTests
    Implements IDisposable

    ''' <summary>
    ''' One Main form per test, shown in the constructor and closed in Dispose, so no state carries
    ''' over between tests through the form.
    ''' </summary>
    Private ReadOnly m As Main
    Private ReadOnly aerial As Aerial_View

    Public Sub New()
        m = show_main()
        ' The activation level is set before the job is cleared and filled.
        job.Activation_Level = e_activation.eula
        clear_job_variables()
        Dim p(,) As Double = {{1000, 1000, 100}, {1000, 1100, 100}, {1050, 1100, 100}, {1050, 1000, 100}, {1100, 1100, 120}}
        ' Index i holds point number i + 1, so pick(0) picks point 1 and pick(4) picks point 5.
        cs_array.UBound = 4
        For i As Integer = 0 To 4
            cs_array(i).number = i + 1
            cs_array(i).north = p(i, 0)
            cs_array(i).east = p(i, 1)
            cs_array(i).elevation = p(i, 2)
        Next
        ' The first point saved by a command therefore gets number 6 at index 5, as the save tests
        ' check.
        job.next_number = 6
        aerial = New Aerial_View()
        ' Registered globally, because clicked_point receives this view as the one that was
        ' clicked.
        aerial_view_form = aerial
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Some tests leave the job marked open_dirty, as one of them asserts; the status is set
        ' back to none before Main is closed.
        file_status = e_file_status.none
        aerial_view_form = Nothing
        aerial.Dispose()
        close_main(m)
    End Sub

    Private Sub pick(ByVal ParamArray pts() As Integer)
        For Each pt As Integer In pts
            ' Each value is an index into cs_array and is sent as a left click; -1 is the miss
            ' some tests send.
            m.clicked_point(MouseButtons.Left, pt, aerial)
        Next
    End Sub

    ''' <summary>
    ''' A typed value is taken up when Timer3 ticks; the tick is raised at once instead of pumping
    ''' messages, which would also run the timers of other forms.
    ''' </summary>
    Private Sub tick_timer3()
        ' A disabled timer is not fired, so the helper only does what a real tick could do.
        If Not m.Timer3.Enabled Then Exit Sub
        ' OnTick is protected on Timer and raises its Tick event, so calling it through reflection
        ' runs the form's handler at once on the test thread.
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m.Timer3, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub assert_point(ByVal index As Integer, ByVal number As Integer, ByVal north As Double, ByVal east As Double, ByVal elev As Double)
        ' Coordinates are compared to two decimal places, enough for the rounded values used in
        ' the tests.
        Assert.Equal(number, cs_array(index).number)
        Assert.Equal(north, cs_array(index).north, 2)
        Assert.Equal(east, cs_array(index).east, 2)
        Assert.Equal(elev, cs_array(index).elevation, 2)
    End Sub

    <Fact>
    Public Sub Inverse_measures_from_the_first_pick_to_the_last_and_a_miss_keeps_it()
        m.COGO = Main.e_cogo.inverse
        ' From point 1 (1000, 1000, 100) to point 5 (1100, 1100, 120): north and east each change
        ' by 100, giving 141.42 across, a rise of 20 and a bearing of N 45° E; the final miss must
        ' leave these results in place.
        pick(0, 4, -1)
        Assert.Equal("141.42", m.Label19.Text)
        Assert.Equal("20.00", m.Label21.Text)
        Assert.Equal("45.00" & Chr(176), m.Label23.Text)
        Assert.Equal("N  45" & Chr(176) & " 00' 00"" E", m.Label186.Text)
    End Sub

    <Fact>
    Public Sub Distance_to_line_is_perpendicular_and_sided()
        m.COGO = Main.e_cogo.distance_to_line
        ' The line runs from point 1 to point 5 toward the northeast, and point 2 (1000, 1100)
        ' lies 100/√2 = 70.71 from it on the right.
        pick(0, 4, 1)
        Assert.Equal("70.71   Right of the line", m.Label32.Text)
    End Sub

    <Fact>
    Public Sub Distance_to_line_after_a_miss_is_redrawn_for_its_work_point_when_the_job_changes()
        m.COGO = Main.e_cogo.distance_to_line
        pick(0, 4, 1, -1)
        m.menu_JobEditor.PerformClick()
        ' Judging by the three decimals expected below, index 3 of the list means three decimal
        ' places.
        job_editor_form.CB_Decimal_Place.SelectedIndex = 3
        ' The result is redrawn from the stored work point after the miss, so it shows 70.711
        ' rather than the old two-decimal text.
        m.refresh_views()
        Assert.Equal("70.711   Right of the line", m.Label32.Text)
        Assert.Equal(1, sel_line_dir_array(0).start_point)
        job_editor_form.Close()
    End Sub

    <Fact>
    Public Sub Distance_to_plane_is_perpendicular_to_the_three_point_plane()
        m.COGO = Main.e_cogo.distance_to_plane
        ' The plane through points 1, 2 and 5 rises 20 per 100 north, so it stands at elevation
        ' 110 above point 3 (1050, 1100, 100); the vertical gap of 10 gives a perpendicular
        ' distance of 10/√1.04 = 9.81, on a 20% grade.
        pick(0, 1, 4, 2)
        Assert.Equal("is Below Plane  9.81", m.Label44.Text)
        Assert.EndsWith(" 20.00%", m.Label40.Text)
    End Sub

    <Fact>
    Public Sub Angle_turns_from_backsight_to_foresight_at_the_vertex()
        m.COGO = Main.e_cogo.angle
        ' The angle is 90 only with point 1 as the vertex: point 4 lies due north of it and point
        ' 2 lies 100 due east, which is the 100.00 shown.
        pick(0, 3, 1)
        Assert.Equal("90.00" & Chr(176), m.Label59.Text)
        Assert.Equal("100.00", m.Label60.Text)
    End Sub

    <Fact>
    Public Sub Multiple_distance_adds_every_leg()
        m.COGO = Main.e_cogo.multiple_distance
        ' The legs are 1 to 2 (100) and 2 to 3 (50), adding up to 150.
        pick(0, 1, 2)
        Assert.Equal("150.00", m.Label138.Text)
    End Sub

    <Fact>
    Public Sub Area_is_found_when_the_boundary_closes_on_its_first_point()
        m.COGO = Main.e_cogo.area
        ' Points 1 to 4 form a 100 by 50 rectangle, but the area stays Undefined until point 1 is
        ' picked again, which gives 5,000 and a perimeter of 300.
        pick(0, 1, 2, 3)
        Assert.Equal("Undefined", m.Label67.Text)
        pick(0)
        Assert.Equal("5,000.00", m.Label67.Text)
        Assert.Equal("300.00", m.Label66.Text)
    End Sub

    <Fact>
    Public Sub Intersection_of_two_lines_is_saved_under_the_next_number()
        m.COGO = Main.e_cogo.intersection
        ' The diagonals 1 to 3 and 2 to 4 cross at their common midpoint (1025, 1050); the new
        ' point takes the default elevation, and the next number then moves on to 7.
        pick(0, 2, 1, 3)
        Assert.Equal("1025.00", m.Label78.Text)
        Assert.Equal("1050.00", m.Label79.Text)
        m.Save_Button.PerformClick()
        assert_point(5, 6, 1025, 1050, job.default_elev)
        Assert.Equal(7, job.next_number)
    End Sub

    <Fact>
    Public Sub Parallel_line_is_offset_to_the_chosen_side_and_saves_both_ends()
        m.COGO = Main.e_cogo.parallel
        ' The line from point 1 to point 2 runs due east, so the right side is south and a 10
        ' offset puts both ends at north 990.
        pick(0, 1)
        m.RB_Para_Right.Checked = True
        ' Enter comes before Timer3 has read the box.
        m.TextBox1.Text = "10"
        m.Save_Button.PerformClick()
        Assert.Equal(6, cs_array.UBound)
        assert_point(5, 6, 990, 1000, 100)
        assert_point(6, 7, 990, 1100, 100)
        Assert.Equal(origion_type.parallel, cs_array(6).origion)
    End Sub

    <Fact>
    Public Sub Point_from_two_distances_takes_the_chosen_side_and_keeps_the_pair()
        m.COGO = Main.e_cogo.d_2_points
        pick(0, 1)
        m.RB_D2P_Left.Checked = True
        ' Each pass uses 60 from point 1 with the given distance from point 2, 100 apart. With 80
        ' the triangle is 60-80-100, giving 36 along the line and 48 across: north 1048 on the
        ' left, 952 on the right. With 200 the circles cannot meet, so Keep adds nothing and
        ' exactly two points are saved.
        For Each r2 As String In New String() {"80", "200", "80"}
            ' Right stays checked for the final 80, which is why the second kept point is the
            ' southern one.
            If r2 = "200" Then m.RB_D2P_Right.Checked = True
            m.TextBox2.Text = "60"
            m.TextBox3.Text = r2
            ' The typed distances are only taken up on a Timer3 tick, so the tick is forced before
            ' Keep is pressed.
            tick_timer3()
            m.Button_D2P_Keep.PerformClick()
        Next
        Assert.Equal(6, cs_array.UBound)
        assert_point(5, 6, 1048, 1036, job.default_elev)
        assert_point(6, 7, 952, 1036, job.default_elev)
    End Sub

    <Fact>
    Public Sub Point_at_elevation_lies_on_the_grade_between_the_picks()
        m.COGO = Main.e_cogo.point_at_elevation
        pick(0, 4)
        ' 110 lies halfway between elevations 100 and 120, so the point falls midway along the
        ' line, at (1050, 1050).
        m.TextBox19.Text = "110"
        m.Save_Button.PerformClick()
        assert_point(5, 6, 1050, 1050, 110)
    End Sub

    <Fact>
    Public Sub Points_at_an_interval_follow_the_line_and_its_grade()
        m.COGO = Main.e_cogo.point_at_interval
        pick(0, 4)
        ' The results show index 6 spacing points 20 apart along the 141.42 line, giving 7
        ' temporary points with the first at north 1000 + 20/√2 = 1014.14.
        m.CB_interval.SelectedIndex = 6
        Assert.Equal(6, aerial_temp_array.UBound)
        Assert.Equal(1014.14, aerial_temp_array(0).north, 2)
        ' Index 7 spaces points 50 apart: the saved points sit 50 and 100 along the line, with
        ' elevations rising by 20 × 50/141.42 = 7.07 each step.
        m.CB_interval.SelectedIndex = 7
        m.Save_Button.PerformClick()
        Assert.Equal(6, cs_array.UBound)
        assert_point(5, 6, 1035.36, 1035.36, 107.07)
        assert_point(6, 7, 1070.71, 1070.71, 114.14)
    End Sub

    <Fact>
    Public Sub Transverse_turns_the_angle_from_the_backsight_levels_the_slope_and_advances()
        m.COGO = Main.e_cogo.transverse
        ' Point 1 is occupied with point 4 as the backsight, which lies due north, so turning 90
        ' points the new leg due east.
        pick(0, 3)
        m.Angletextbox_fs.degree = 90
        ' The form is activated so that the Focus calls below actually move focus, as a user
        ' leaving each box would.
        m.Activate()
        m.CB_Distance.Text = "Slope"
        m.TextBox11.Text = "50"
        m.t_Button_for_focus.Focus()
        ' A slope distance of 50 with a rise from 100 to 130 levels to 40 across, so the new point
        ' is (1000, 1040, 130).
        m.TextBox12.Text = "130"
        m.t_Button_for_focus.Focus()
        m.t_Save_Advance.PerformClick()
        assert_point(5, 6, 1000, 1040, 130)
        ' After advancing, the new point is occupied and looks back west toward point 1, which is
        ' 270°.
        Assert.Equal("Direction 270.00" & Chr(176), m.Label98.Text)
        Assert.False(m.t_Save_Advance.Visible)
    End Sub

    <Fact>
    Public Sub Transverse_onto_a_used_number_is_cleared_when_refused_and_occupies_the_point_it_overwrites()
        ' Setting the next number to 2 makes every transverse save land on the existing point 2,
        ' so each save asks whether to overwrite it.
        job.next_number = 2
        Dim saves() As Button = {m.t_Save_Stay, m.t_Save_Advance, m.t_Save_Advance}
        Dim answers() As String = {"No", "No", "Yes"}
        For i As Integer = 0 To 2
            m.COGO = Main.e_cogo.transverse
            pick(0, 3)
            m.Angletextbox_fs.degree = 90
            m.Activate()
            m.TextBox11.Text = "40"
            m.t_Button_for_focus.Focus()
            m.TextBox12.Text = "100"
            m.t_Button_for_focus.Focus()
            ' The answer is queued before the save because the save asks its question during the
            ' click.
            pending.Enqueue(click(answers(i)))
            saves(i).PerformClick()
            If answers(i) = "No" Then
                Assert.False(m.Clear_Button.Visible)
                assert_point(1, 2, 1000, 1100, 100)
            End If
        Next
        ' Only the final Yes overwrites point 2: 40 due east of point 1 at elevation 100, after
        ' which point 2 is occupied and looks back at 270°.
        assert_point(1, 2, 1000, 1040, 100)
        Assert.Equal("Direction 270.00" & Chr(176), m.Label98.Text)
    End Sub

    <Fact>
    Public Sub Rotate_turns_every_point_and_curve_about_the_anchor_after_a_translation()
        ' One curve, with its center 200 east of point 1, is added so the test checks that curves
        ' are moved as well as points.
        cs_curves_array.UBound = 0
        cs_curves_array(0).center.north = 1000
        cs_curves_array(0).center.east = 1200
        m.COGO = Main.e_cogo.rotate
        m.CB_Translate.Checked = True
        ' The translation adds 10 north and 20 east, so point 1, the anchor, ends at (1010, 1020).
        m.TextBox22.Text = "10"
        m.TextBox23.Text = "20"
        m.CB_Rotate.Checked = True
        pick(0)
        m.Activate()
        m.RB_enter_degrees.Checked = True
        m.Angletextbox_Rotate.degree = 90
        m.TextBox22.Focus()
        ' A 90° turn about the anchor takes a point 100 east of it to 100 south: point 2 goes to
        ' (910, 1020), and the curve center, 200 east, goes to (810, 1020).
        m.Save_Button.PerformClick()
        assert_point(0, 1, 1010, 1020, 100)
        assert_point(1, 2, 910, 1020, 100)
        Assert.Equal(810, cs_curves_array(0).center.north, 6)
        Assert.Equal(1020, cs_curves_array(0).center.east, 6)
    End Sub

    <Fact>
    Public Sub Dimension_is_kept_on_save_dropped_on_clear_and_deleted_in_edit()
        m.COGO = Main.e_cogo.dimension
        m.RB_dim_new.Checked = True
        pick(0, 1)
        m.RB_dim_type_line.Checked = True
        m.CB_dim_decimal_places.SelectedIndex = 3
        m.CB_dim_offset_distance.SelectedIndex = 8
        m.Save_Button.PerformClick()
        Assert.Equal(0, dim_array.UBound)
        Assert.Equal(Dimension.e_dim_type.line, dim_array(0).type)
        ' The dimension's point fields hold cs_array indexes, so the picks 0 and 1 are stored as 0
        ' and 1.
        Assert.Equal(1, dim_array(0).point_2)
        Assert.Equal(3, dim_array(0).decimal_places)
        Assert.Equal(8, dim_array(0).offset)
        ' The next new dimension stores the offset and places its panel shows.
        m.RB_dim_new.Checked = True
        pick(1, 2)
        m.RB_dim_type_line.Checked = True
        m.Save_Button.PerformClick()
        Assert.Equal("2", m.CB_dim_offset_distance.Text)
        Assert.Equal(2, dim_array(1).offset)
        Assert.Equal(2, dim_array(1).decimal_places)
        m.RB_dim_new.Checked = True
        ' Clear is pressed with nothing new picked, so the count stays at two saved dimensions.
        m.Clear_Button.PerformClick()
        Assert.Equal(1, dim_array.UBound)
        m.RB_dim_edit.Checked = True
        ' In edit mode a pick selects the existing dimension that Delete then removes.
        pick(1)
        m.Button_dim_delete.PerformClick()
        Assert.Equal(0, dim_array.UBound)
    End Sub

    <Fact>
    Public Sub Dimension_deleted_in_edit_is_not_brought_back_by_a_later_clear()
        m.COGO = Main.e_cogo.dimension
        m.RB_dim_new.Checked = True
        pick(0, 1)
        m.RB_dim_type_line.Checked = True
        m.Save_Button.PerformClick()
        m.RB_dim_new.Checked = True
        pick(2, 3)
        m.RB_dim_type_line.Checked = True
        m.Save_Button.PerformClick()
        m.RB_dim_edit.Checked = True
        pick(0, 1)
        m.Button_dim_delete.PerformClick()
        m.RB_dim_new.Checked = True
        m.Clear_Button.PerformClick()
        Assert.Equal(0, dim_array.UBound)
        ' The dimension left is the one picked through indexes 2 and 3, so the deleted one was not
        ' put back by Clear.
        Assert.Equal(2, dim_array(0).point_1)
        Assert.Equal(3, dim_array(0).point_2)
        ' The delete marks the job as changed.
        Assert.Equal(e_file_status.open_dirty, file_status)
    End Sub

    <Fact>
    Public Sub Angle_dimension_takes_the_vertex_and_both_arms()
        m.COGO = Main.e_cogo.angle_dimension
        m.RBa_dim_new.Checked = True
        ' As in the angle test, the first pick is the vertex and the other two are the arms,
        ' stored as point_2 and point_3.
        pick(0, 3, 1)
        m.CB_dima_offset.SelectedIndex = 4
        m.Save_Button.PerformClick()
        Assert.Equal(Dimension.e_dim_type.angle, dim_array(0).type)
        Assert.Equal(3, dim_array(0).point_2)
        Assert.Equal(1, dim_array(0).point_3)
        ' The next one stores the "2" its panel shows as offset 1.
        m.RBa_dim_new.Checked = True
        pick(2, 1, 3)
        m.Save_Button.PerformClick()
        Assert.Equal(1, dim_array(1).offset)
    End Sub

    <Fact>
    Public Sub Text_is_placed_at_the_clicked_coordinate()
        m.COGO = Main.e_cogo.text_dimension
        m.RB_text_new.Checked = True
        ' This overload sends a click at explicit coordinates rather than at a point, which is
        ' where the text is placed.
        m.clicked_point(MouseButtons.Left, 1020.0, 1030.0, 0.0, 0, aerial)
        m.TextBox25.Text = "Gate"
        m.Save_Button.PerformClick()
        Assert.Equal(Dimension.e_dim_type.text_box, dim_array(0).type)
        Assert.Equal("Gate", dim_array(0).text)
        Assert.Equal(1020.0, dim_array(0).north)
        Assert.Equal(1030.0, dim_array(0).east)
        ' Edit offers Delete after a new text was placed.
        m.RB_text_edit.Checked = True
        ' The only text in the job is the one just placed, so index 0 selects it for deletion.
        m.CB_Text.SelectedIndex = 0
        m.Button_text_delete.PerformClick()
        Assert.Equal(-1, dim_array.UBound)
    End Sub

    <Fact>
    Public Sub North_arrow_is_made_once_and_hidden_with_its_box()
        m.COGO = Main.e_cogo.north_dimension
        ' Choosing the command a second time must not make a second arrow.
        m.COGO = Main.e_cogo.north_dimension
        Assert.Equal(0, dim_array.UBound)
        Assert.Equal(Dimension.e_dim_type.north_arrow, dim_array(0).type)
        m.CB_NA_Visible.Checked = False
        Assert.False(dim_array(0).visible)
    End Sub

    <Fact>
    Public Sub Angle_solver_shows_the_angle_in_each_form()
        Dim s As New Angle_Solver()
        s.Show()
        Try
            ' 91.5° is 91° 30' 00", and as an azimuth it falls in the south-east quadrant: 180 −
            ' 91.5 = 88.5 gives S 88° 30' E.
            s.Angletextbox1.degree = 91.5
            s.Button_Convert.PerformClick()
            Assert.Equal(" 91" & Chr(176) & " 30' 00""", s.Label5.Text)
            Assert.Equal("91.500000" & Chr(176), s.Label6.Text)
            Assert.Equal("S  88" & Chr(176) & " 30' 00"" E", s.Label7.Text)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub A_bearing_begun_after_C_is_incomplete_until_E_or_W()
        Dim s As New Angle_Solver()
        s.Show()
        Try
            ' S 30° W is the azimuth 180 + 30 = 210.
            s.Angletextbox1.Text = "s30w"
            Assert.Equal(210, s.Angletextbox1.degree)
            ' Text replays C first, as the user's C to clear.
            s.Angletextbox1.Text = "n30"
            Assert.Equal(0, s.Angletextbox1.degree)
            Assert.Equal("Input not complete", s.Angletextbox1.Text)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Backspace_after_a_decimal_point_returns_to_whole_degrees()
        Dim s As New Angle_Solver()
        s.Show()
        Try
            ' Chr(8) is a backspace, which removes the decimal point and leaves whole degrees.
            s.Angletextbox1.Text = "123." & Chr(8)
            Assert.Equal(" 123" & Chr(176), s.Angletextbox1.Text)
            Assert.Equal(123, s.Angletextbox1.degree)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Scale_factor_offers_larger_scales_and_their_multiplier()
        Dim s As New ScaleFactor()
        s.scale_factor = 25
        ' Only scales larger than 25 are offered, after the option to keep the current scale.
        Assert.Equal(New Object() {"Keep current", "1 in = 30", "1 in = 40", "1 in = 50", "1 in = 60"}, s.ListBox1.Items.Cast(Of Object)().ToArray())
        s.ListBox1.SelectedIndex = 3
        ' Index 3 is 1 in = 50, and 25/50 = 0.5.
        Assert.Equal(0.5, s.multipler)
        s.Dispose()
    End Sub

    <Fact>
    Public Sub Angle_dimension_deleted_in_edit_leaves_a_fresh_pick()
        m.COGO = Main.e_cogo.angle_dimension
        m.RBa_dim_new.Checked = True
        pick(0, 3, 1)
        m.Save_Button.PerformClick()
        m.RBa_dim_edit.Checked = True
        pick(0, 3, 1)
        m.Button_dima_delete.PerformClick()
        Assert.Equal(-1, dim_array.UBound)
        pick(1)
        ' After the delete the next pick starts a new selection, so point 2 is taken as the first
        ' point.
        Assert.Equal(cs_array(1).ToString, m.Label201.Text)
    End Sub
End Class
