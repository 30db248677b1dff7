''' <summary>
''' Points and comments: COGO point edit, the Edit menu's dialog, deleting a point, comments, and
''' the perimeter and area of feature boundaries.
''' </summary>
Public Class EditTests

    ''' <summary>
    ''' Points 1 to n at the given (north, east), elevation 100.
    ''' </summary>
    Private Shared Sub points(ByVal ParamArray ne() As Double)
        ' This is the same job layout as in the curve tests, but at elevation 100 and with every
        ' comment set to Corner, which the comment test later extends.
        clear_job_variables()
        cs_array.UBound = ne.Length \ 2 - 1
        For i As Integer = 0 To cs_array.UBound
            cs_array(i).number = i + 1
            cs_array(i).north = ne(2 * i)
            cs_array(i).east = ne(2 * i + 1)
            cs_array(i).elevation = 100
            cs_array(i).comment = "Corner"
        Next
        job.next_number = cs_array.UBound + 2
    End Sub

    ''' <summary>
    ''' A one-section feature whose boundary 0 holds the given descriptors.
    ''' </summary>
    Private Shared Function boundry(ByVal type As e_feature_type, ByVal closed As Boolean, ByVal ParamArray entries() As Integer) As c_boundry
        ' Appends a feature, so successive calls give feature indexes 0, 1 and so on, which the
        ' calc and ok_to calls below take. Entries are (segment type, cs_array index) pairs, so P,
        ' 0, P, 1 gives UBound_points 1.
        feature_array.UBound += 1
        Dim f As c_feature = feature_array(feature_array.UBound)
        f.type = type
        f.UBound_sections = 0
        f.UBound_boundrys = 0
        ' f(0)(0) is section 0, boundary 0, the only one the two UBounds above allow.
        Dim bd As c_boundry = f(0)(0)
        bd.closed_boundry = closed
        bd.UBound_points = entries.Length \ 2 - 1
        For k As Integer = 0 To bd.UBound_points
            bd(k).segment = CType(entries(2 * k), e_feature_point_type)
            bd(k).index = entries(2 * k + 1)
        Next
        Return bd
    End Function

    ''' <summary>
    ''' A shorthand so the boundary entries read as type, index pairs.
    ''' </summary>
    Private Const P As Integer = e_feature_point_type.point

    <Fact>
    Public Sub Point_edit_moves_a_corner_and_the_square_is_measured_again()
        Dim frm As Main = show_main()
        Try
            ' A 100 by 100 square, with point 3 at (100, 100).
            points(0, 0, 0, 100, 100, 100, 100, 0)
            Dim bd As c_boundry = boundry(e_feature_type.aerial, True, P, 0, P, 1, P, 2, P, 3)
            ' The same four corners as an open boundary, which is feature 1.
            Dim open As c_boundry = boundry(e_feature_type.aerial, False, P, 0, P, 1, P, 2, P, 3)

            ' COGO > Edit existing Point: point 3 goes 50 north.
            frm.COGO = Main.e_cogo.point
            frm.clicked_point(Windows.Forms.MouseButtons.Left, 2, frm)
            frm.RB_Edit.Checked = True
            frm.TextBox5.Text = "50"
            frm.TextBox10.Text = "Corner moved"
            ' Saving is what measures both boundaries again, since the test calls no calc routine
            ' itself.
            frm.Save_Button.PerformClick()
            Assert.Equal(150.0, cs_array(2).north)
            Assert.Equal("Corner moved", cs_array(2).comment)
            ' The closed perimeter is 100 + 150 + sqrt(100^2 + 50^2) + 100, the slanted side
            ' running from (150, 100) to (100, 0). The area is the trapezoid (100 + 150) / 2 * 100
            ' = 12500.
            Assert.Equal(350 + Math.Sqrt(100 ^ 2 + 50 ^ 2), bd.perimeter, 9)
            Assert.Equal(12500.0, bd.area, 9)
            ' The open boundary drops the closing side from (100, 0) back to (0, 0), so it is 100
            ' less.
            Assert.Equal(250 + Math.Sqrt(100 ^ 2 + 50 ^ 2), open.perimeter, 9)
            ' There is no area for the open boundary, feature 1.
            Assert.False(Edit_dialog.ok_to_calculate_area(1, 0, 0))
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub A_curve_in_a_boundary_is_measured_as_its_arc_either_way_round()
        ' A half circle of radius 50 below the chord from (0, 0) to (0, 100).
        points(0, 0, 0, 100)
        ' One curve, index 0, which both curve entries below refer to.
        cs_curves_array.UBound = 0
        With cs_curves_array(0)
            .center.north = 0 : .center.east = 50
            .pc.north = 0 : .pc.east = 100
            .pt.north = 0 : .pt.east = 0
            .degree = 180
        End With
        ' Clockwise, the boundary runs straight from point 1 to point 2 and then along the arc
        ' back; the counter-clockwise one walks the same shape the other way.
        Dim cw As c_boundry = boundry(e_feature_type.aerial, True, P, 0, P, 1, e_feature_point_type.curve_CW, 0)
        Dim ccw As c_boundry = boundry(e_feature_type.aerial, True, P, 1, P, 0, e_feature_point_type.curve_CCW, 0)
        For Each bd As c_boundry In {cw, ccw}
            ' cw was appended first, so it is feature 0 and ccw is feature 1.
            Dim f As Integer = If(bd Is cw, 0, 1)
            Edit_dialog.calc_boundry_perimeter(f, 0, 0)
            Edit_dialog.calc_boundry_area(f, 0, 0)
            ' The 100 chord plus half of 2 pi 50; the area is half of pi 50^2, with the chord
            ' adding none.
            Assert.Equal(100 + 50 * Math.PI, bd.perimeter, 9)
            Assert.Equal(1250 * Math.PI, bd.area, 9)
        Next
    End Sub

    <Fact>
    Public Sub A_profile_boundary_is_measured_along_its_plane_and_in_elevation()
        ' Plane points 1 and 2 run east; the boundary's points lie 5 north of that line.
        points(0, 0, 0, 100, 5, 10, 5, 30, 5, 30, 5, 10)
        ' Points 3 to 6 form a 20 by 10 rectangle in the plane, east 10 to 30 at elevation 100 and
        ' then at 110; in plan they collapse onto one line.
        cs_array(4).elevation = 110
        cs_array(5).elevation = 110
        Dim bd As c_boundry = boundry(e_feature_type.profile_plane, True, P, 2, P, 3, P, 4, P, 5)
        ' Before the plane's two points are set, the profile cannot be normalized.
        Assert.False(Edit_dialog.ok_to_normalize_points(0, 0, 0))
        feature_array(0)(0).plane_0 = 0
        feature_array(0)(0).plane_1 = 1
        Assert.True(Edit_dialog.ok_to_calculate_area(0, 0, 0))
        Edit_dialog.calc_boundry_perimeter(0, 0, 0)
        Edit_dialog.calc_boundry_area(0, 0, 0)
        ' The perimeter is 20 + 10 + 20 + 10 = 60 and the area 20 * 10 = 200, measured along the
        ' plane and in elevation.
        Assert.Equal(60.0, bd.perimeter, 9)
        Assert.Equal(200.0, bd.area, 9)
    End Sub

    <Fact>
    Public Sub Deleting_a_point_mends_boundaries_sections_terrains_and_dimensions()
        ' Five points up the north axis, 10 apart; every reference below is a cs_array index.
        points(0, 0, 10, 0, 20, 0, 30, 0, 40, 0)
        Dim bd As c_boundry = boundry(e_feature_type.aerial, False, P, 0, P, 2, P, 4)
        With feature_array(0)(0)
            .plane_0 = 2 : .plane_1 = 4 : .cl_point = 1
        End With
        terrain_array.UBound = 0
        terrain_array(0).UBound_points = 2
        terrain_array(0)(0) = 1 : terrain_array(0)(1) = 2 : terrain_array(0)(2) = 3
        dim_array.UBound = 1
        dim_array(0).point_1 = 2 : dim_array(0).point_2 = 0
        dim_array(1).point_1 = 4 : dim_array(1).point_2 = 0 : dim_array(1).point_3 = 3
        ReDim selected_points(4)
        ' Only index 3 is selected, and after the delete it moves to index 2.
        selected_points(3) = True

        ' Deletes index 2, point number 3.
        Edit_dialog.delete_point(2)

        ' Numbers are kept, not closed up: 1, 2, 4, 5.
        Assert.Equal({1, 2, 4, 5}, Enumerable.Range(0, cs_array.UBound + 1).Select(Function(i) cs_array(i).number))
        Assert.Equal(1, bd.UBound_points)
        ' Index 2 leaves the boundary and index 4 shifts down to 3, so the perimeter now runs 0 to
        ' 40.
        Assert.Equal({0, 3}, {bd(0).index, bd(1).index})
        Assert.Equal(40.0, bd.perimeter, 9)
        ' plane_0 pointed at the deleted index, so the remaining plane point (4, now 3) moves into
        ' plane_0 and plane_1 becomes -1; cl_point at 1 lies below the deletion and stays.
        Assert.Equal({3, -1, 1}, {feature_array(0)(0).plane_0, feature_array(0)(0).plane_1, feature_array(0)(0).cl_point})
        Assert.Equal(1, terrain_array(0).UBound_points)
        ' Terrain 1, 2, 3 loses the entry for 2, and 3 becomes 2.
        Assert.Equal({1, 2}, {terrain_array(0)(0), terrain_array(0)(1)})
        ' The dimension on the deleted point goes with it.
        Assert.Equal(0, dim_array.UBound)
        ' The surviving dimension (4, 0, 3) shifts to (3, 0, 2).
        Assert.Equal({3, 0, 2}, {dim_array(0).point_1, dim_array(0).point_2, dim_array(0).point_3})
        Assert.Equal({False, False, True, False}, selected_points)
    End Sub

    <Fact>
    Public Sub Next_number_and_renumber_decide_on_numbers_in_use()
        Dim frm As Main = show_main()
        Dim dlg As New Edit_dialog()
        Try
            points(0, 0, 0, 100, 100, 100)
            ' next_number 4 is free, so a point may be saved there.
            Assert.Equal(Main.e_save_action.save, frm.ok_to_save_point(job.next_number))

            edit_action = e_edit_action.next_number
            dlg.Show()
            Assert.Equal("4", dlg.TextBox2.Text)
            ' Text that is not a number leaves next_number at 4 and puts a message in Label7.
            dlg.TextBox2.Text = "x"
            dlg.OK_Button.PerformClick()
            Assert.Equal(4, job.next_number)
            Assert.NotEqual("", dlg.Label7.Text)
            ' A number in use may be next: saving a point there asks to overwrite it.
            dlg.TextBox2.Text = "2"
            dlg.OK_Button.PerformClick()
            Assert.Equal(2, job.next_number)

            dlg = New Edit_dialog()
            edit_action = e_edit_action.renumber
            dlg.Show()
            ' Renumbering 2 to 3 is refused because 3 is in use, and the dialog stays open for
            ' another try.
            dlg.TextBox1.Text = "2"
            dlg.TextBox2.Text = "3"
            dlg.OK_Button.PerformClick()
            Assert.Equal(2, cs_array(1).number)
            Assert.True(dlg.Visible)
            dlg.TextBox2.Text = "10"
            dlg.OK_Button.PerformClick()
            ' 10 is free, so point 2 becomes 10.
            Assert.Equal(10, cs_array(1).number)
        Finally
            dlg.Dispose()
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub A_comment_goes_on_one_point_then_on_a_range_of_points()
        Dim frm As Main = show_main()
        Try
            points(0, 0, 0, 100, 100, 100, 100, 0)
            frm.COGO = Main.e_cogo.comments
            frm.clicked_point(Windows.Forms.MouseButtons.Left, 0, frm)
            frm.TextBox20.Text = "101 fence"
            Assert.Equal("101 fence", cs_array(0).comment)

            frm.COGO = Main.e_cogo.multiple_comments
            ' The multiple-comments panel is placed at Left 13.
            Assert.Equal(13, frm.GroupBox42.Left)
            frm.clicked_point(Windows.Forms.MouseButtons.Left, 0, frm)
            ' Picks at index 0 and 2 bound a range, points 1 to 3.
            frm.clicked_point(Windows.Forms.MouseButtons.Left, 2, frm)
            frm.TextBox21.Text = "lot A"
            frm.Save_Button.PerformClick()
            ' The text is appended after a space to each comment in the range, including the
            ' single-point edit; point 4 keeps Corner.
            Assert.Equal({"101 fence lot A", "Corner lot A", "Corner lot A", "Corner"}, Enumerable.Range(0, 4).Select(Function(i) cs_array(i).comment))
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Edit_Move_gives_a_point_new_coordinates_and_measures_the_boundary_again()
        Dim frm As Main = show_main()
        Try
            points(0, 0, 0, 100, 100, 100, 100, 0)
            Dim bd As c_boundry = boundry(e_feature_type.aerial, True, P, 0, P, 1, P, 2, P, 3)
            frm.refresh_views()
            ' Queued before the menu click, so the handler is waiting when the Move dialog opens
            ' and receives it as f.
            pending.Enqueue(Sub(f)
                                Dim dlg As Edit_dialog = CType(f, Edit_dialog)
                                dlg.TextBox1.Text = "3"
                                dlg.TextBox3.Text = "150"
                                dlg.TextBox5.Text = "90"
                                dlg.OK_Button.PerformClick()
                            End Sub)
            frm.menu_Move.PerformClick()
            ' East stays at 100, while north and elevation take the typed values.
            Assert.Equal({150.0, 100.0, 90.0}, {cs_array(2).north, cs_array(2).east, cs_array(2).elevation})
            ' This is the same shape as the first test's edit, so the area is again 12500, and the
            ' job is marked changed.
            Assert.Equal(12500.0, bd.area, 9)
            Assert.Equal(e_file_status.open_dirty, file_status)
        Finally
            close_main(frm)
        End Try
    End Sub
End Class
