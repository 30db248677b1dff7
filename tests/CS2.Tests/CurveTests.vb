Imports System.Windows.Forms

''' <summary>
''' COGO > Curve: the curve panel solves a circular curve, previews it and saves it with its points.
''' </summary>
Public Class CurveTests
    ''' <summary>
    ''' Main in curve mode on a job of the given points (north, east pairs), numbered from 1.
    ''' </summary>
    Private Shared Function curve_main(ByVal ParamArray ne() As Double) As Main
        ' Builds a fresh job from (north, east) pairs. Six values give UBound 2, points numbered 1
        ' to 3 at elevation 50, and next_number 4, one past the last number; the curve mode is set
        ' only once the job is filled.
        Dim frm As Main = show_main()
        globals.clear_job_variables()
        globals.cs_array.UBound = ne.Length \ 2 - 1
        For i As Integer = 0 To globals.cs_array.UBound
            globals.cs_array(i).number = i + 1
            globals.cs_array(i).north = ne(2 * i)
            globals.cs_array(i).east = ne(2 * i + 1)
            globals.cs_array(i).elevation = 50
        Next
        globals.job.next_number = globals.cs_array.UBound + 2
        frm.COGO = Main.e_cogo.curve
        Return frm
    End Function

    ''' <summary>
    ''' Each value is an index into cs_array, not a point number, so pick(frm, 0, 1, 2) left-clicks
    ''' points 1, 2 and 3 in that order.
    ''' </summary>
    Private Shared Sub pick(ByVal frm As Main, ByVal ParamArray pts() As Integer)
        For Each p As Integer In pts
            frm.clicked_point(MouseButtons.Left, p, frm)
        Next
    End Sub

    <Fact>
    Public Sub Curve_at_PI_takes_its_delta_from_the_picks_and_is_solved_with_the_radius()
        ' PI at 1000,1000; tangents due north and due east: delta 90.
        Dim frm As Main = curve_main(1000, 1000, 1100, 1000, 1000, 1100)
        Try
            ' The type is chosen before the picks, since the Clear test shows that picks are not
            ' taken while no type is checked.
            frm.Curve_PI.Checked = True
            pick(frm, 0, 1, 2)
            frm.TextBox14.Text = "100"
            ' T = R tan 45 = 100, L = R pi/2, C = 2R sin 45, E = R (1/cos 45 - 1), D = 5729.578/R.
            Assert.Equal(90.0, Val(frm.Label115.Text))
            ' Label115 shows delta, 117 the tangent, 118 the length, 119 the chord, 120 the degree
            ' of curve and 121 the external, each read back through Val so that only the number in
            ' the text is compared.
            Assert.Equal(100.0, Val(frm.Label117.Text))
            Assert.Equal(157.08, Val(frm.Label118.Text))
            Assert.Equal(141.42, Val(frm.Label119.Text))
            ' With precision 2, xUnit rounds both sides to two decimals, so 5729.578 / 100 =
            ' 57.29578 passes as 57.3.
            Assert.Equal(57.3, Val(frm.Label120.Text), 2)
            Assert.Equal(41.42, Val(frm.Label121.Text))
            ' Centre on the bisector; the arc runs clockwise from the east tangent point to the north one.
            Dim c As c_curve = globals.temp_curves_array(0)
            ' The centre lies R / cos 45 = 141.42 from the PI along azimuth 45, which is 100 north
            ' and 100 east, giving 1100,1100; PC and PT are each T = 100 from the PI along their
            ' own tangents.
            Assert.Equal(90.0, c.degree, 9)
            Assert.Equal(1100.0, c.center.north, 6) : Assert.Equal(1100.0, c.center.east, 6)
            Assert.Equal(1000.0, c.pc.north, 6) : Assert.Equal(1100.0, c.pc.east, 6)
            Assert.Equal(1100.0, c.pt.north, 6) : Assert.Equal(1000.0, c.pt.east, 6)
            Assert.Equal(1000.0, c.pi.north, 6) : Assert.Equal(1000.0, c.pi.east, 6)
            ' Once the curve is fully solved the Save button sits at Left 110; the other tests see
            ' 600 while it is not ready or the name is refused.
            Assert.Equal(110, frm.Save_Button.Left)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Right_curve_on_a_line_is_solved_from_radius_and_tangent()
        ' Line due north from point 1 to point 2; the curve leaves point 2 turning right.
        Dim frm As Main = curve_main(1000, 1000, 1100, 1000)
        Try
            ' Point 2 becomes the PC, and the centre lies R to the right of the north-running
            ' line, at 1100,1100.
            frm.Curve_Right.Checked = True
            pick(frm, 0, 1)
            frm.TextBox14.Text = "100"
            ' With only the radius typed, Save stays at Left 600.
            Assert.Equal(600, frm.Save_Button.Left)
            ' 57.735027 is 100 tan 30, so the tangent alone fixes delta at 60.
            frm.TextBox15.Text = "57.735027"
            ' delta = 2 atan(T/R) = 60, L = 100 pi/3, C = 2R sin 30 = 100.
            Assert.Equal(60.0, Val(frm.Label115.Text))
            Assert.Equal(100.0, Val(frm.Label116.Text))
            Assert.Equal(104.72, Val(frm.Label118.Text))
            Assert.Equal(100.0, Val(frm.Label119.Text))
            Assert.Equal(15.47, Val(frm.Label121.Text))
            Dim c As c_curve = globals.temp_curves_array(0)
            Assert.Equal(60.0, c.degree, 6)
            Assert.Equal(1100.0, c.center.north, 6) : Assert.Equal(1100.0, c.center.east, 6)
            Assert.Equal(1100.0, c.pc.north, 6) : Assert.Equal(1000.0, c.pc.east, 6)
            ' PT is 100 from the centre at azimuth 330, the PC's 270 turned 60 clockwise: north
            ' 1100 + 100 cos 330 = 1186.6025, east 1100 + 100 sin 330 = 1050.
            Assert.Equal(1186.6025, c.pt.north, 4) : Assert.Equal(1050.0, c.pt.east, 4)
            ' The PI is the PC moved T = 57.735 along the north line.
            Assert.Equal(1157.735, c.pi.north, 3) : Assert.Equal(1000.0, c.pi.east, 6)
            ' Curve length and chord alone give the same curve.
            frm.TextBox16.Text = "104.719755"
            ' 104.719755 is 100 pi/3, and with chord 100 only delta 60 and radius 100 fit both,
            ' since 2R sin 30 = 100; so delta and Label116 come back unchanged.
            frm.TextBox17.Text = "100"
            Assert.Equal(60.0, globals.temp_curves_array(0).degree, 5)
            Assert.Equal(100.0, Val(frm.Label116.Text))
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Curve_at_PI_outside_of_tangents_more_than_180_degrees_apart_takes_the_long_arc()
        ' Tangents at azimuths 90 and 300: 150 degrees apart, so 30 inside and 330 outside.
        Dim frm As Main = curve_main(1000, 1000, 1000, 1100, 1050, 1000 - 86.6025404)
        ' The third point lies 50 north and 86.6025404 west of the PI, which puts its tangent at
        ' azimuth 300, as 86.6 / 50 is tan 60.
        Try
            frm.Curve_PI_outside.Checked = True
            pick(frm, 0, 1, 2)
            frm.TextBox14.Text = "10"
            Assert.Equal(330.0, globals.temp_curves_array(0).degree, 6)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Save_adds_the_curve_and_its_points_every_30_degrees_and_refuses_its_name_again()
        Dim frm As Main = curve_main(1000, 1000, 1100, 1000, 1000, 1100)
        Try
            frm.Curve_PI.Checked = True
            pick(frm, 0, 1, 2)
            frm.TextBox14.Text = "100"
            ' This is the spacing entry the test name gives as 30 degrees, so delta 90 splits into
            ' three steps and four arc points.
            frm.CB_Degrees.SelectedIndex = 2
            ' The centre is added as a fifth point.
            frm.CB_Center.Checked = True
            frm.Save_Button.Focus()
            frm.Save_Button.PerformClick()

            ' UBound 0 means exactly one curve was saved, named from the default in the name box.
            Assert.Equal(0, globals.cs_curves_array.UBound)
            Assert.Equal("Curve1", globals.cs_curves_array(0).name)
            Assert.Equal("Curve1", frm.TreeView1.Nodes(7).Nodes(0).Text)
            ' PC, 30, 60 and PT about the centre 1100,1100 from azimuth 180, then the centre.
            Dim expect(,) As Double = {{1000, 1100}, {1013.3975, 1050}, {1050, 1013.3975}, {1100, 1000}, {1100, 1100}}
            ' For the second point, azimuth 210 from the centre gives north 1100 + 100 cos 210 =
            ' 1013.3975 and east 1100 + 100 sin 210 = 1050.
            Dim comments() As String = {"Curve1 PC", "Curve1", "Curve1", "Curve1 PT", "Curve1 Center"}
            ' Three job points plus five new ones give UBound 7; the new ones take numbers 4 to 8
            ' from next_number, which ends at 9.
            Assert.Equal(7, globals.cs_array.UBound)
            For i As Integer = 0 To 4
                Dim p As c_point = globals.cs_array(3 + i)
                Assert.Equal(4 + i, p.number)
                Assert.Equal(expect(i, 0), p.north, 4)
                Assert.Equal(expect(i, 1), p.east, 4)
                Assert.Equal(comments(i), p.comment)
                ' Every saved point is marked as coming from a curve, and among them only the PC,
                ' PT and centre carry a suffix in their comment.
                Assert.Equal(origion_type.curve, p.origion)
            Next
            Assert.Equal(9, globals.job.next_number)
            ' No navigate box before, none after: the views keep drawing all points.
            Assert.Null(globals.points_in_box)

            ' The panel is cleared for the next curve; the same name is refused.
            Assert.Equal("Curve2", frm.TextBox18.Text)
            frm.Curve_Right.Checked = True
            pick(frm, 0, 1)
            frm.TextBox14.Text = "100"
            ' 41.421356 is 100 tan 22.5, a 45 degree curve, which is enough for Save to move to
            ' 110 before the name is changed.
            frm.TextBox15.Text = "41.421356"
            Assert.Equal(110, frm.Save_Button.Left)
            ' Typing the saved name again flags it in the group box title and moves Save back to
            ' 600, so the click below adds nothing.
            frm.TextBox18.Text = "Curve1"
            Assert.Equal("Duplicate Name", frm.GroupBox27.Text)
            Assert.Equal(600, frm.Save_Button.Left)
            frm.Save_Button.Focus()
            frm.Save_Button.PerformClick()
            ' Still UBound 0, so the duplicate was not saved.
            Assert.Equal(0, globals.cs_curves_array.UBound)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Clear_resets_the_panel()
        Dim frm As Main = curve_main(1000, 1000, 1100, 1000)
        Try
            ' Choosing left disables the right option until Clear.
            frm.Curve_Left.Checked = True
            Assert.False(frm.Curve_Right.Enabled)
            pick(frm, 0, 1)
            frm.TextBox14.Text = "100"
            ' Radius and length are enough to build a temporary curve, seen as UBound 0 of
            ' temp_curves_array.
            frm.TextBox16.Text = "50"
            Assert.Equal(0, globals.temp_curves_array.UBound)
            ' Clear has to empty both temporary arrays, uncheck the type and return Save to 600,
            ' not just blank the text boxes.
            frm.Clear_Button.PerformClick()
            Assert.True(frm.Curve_Right.Enabled)
            Assert.False(frm.Curve_Left.Checked)
            Assert.Equal("", frm.TextBox14.Text)
            Assert.Equal(-1, globals.temp_curves_array.UBound)
            Assert.Equal(-1, globals.aerial_temp_array.UBound)
            Assert.Equal(600, frm.Save_Button.Left)
            ' No type chosen: picks are not taken.
            pick(frm, 0, 1)
            Assert.Equal("", frm.Label101.Text)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Curve_at_centre_starts_at_the_bearing_or_azimuth_typed_and_a_click_selects_its_name()
        ' A single point, which in this mode is the centre the curve is laid around.
        Dim frm As Main = curve_main(1000, 1000)
        Try
            frm.Curve_Center.Checked = True
            pick(frm, 0)
            frm.TextBox14.Text = "100"
            frm.TextBox15.Text = "100"
            ' N45E is azimuth 45, so the PC is 100 from the centre at 1000 + 100 sin 45 =
            ' 1070.7107, both north and east.
            frm.Angletextbox_Start.Text = "N45E"
            Assert.Equal(1070.7107, globals.temp_curves_array(0).pc.north, 4)
            Assert.Equal(1070.7107, globals.temp_curves_array(0).pc.east, 4)
            ' A plain number is read as an azimuth: 135 gives north 1000 + 100 cos 135 = 929.2893.
            frm.Angletextbox_Start.Text = "135"
            Assert.Equal(929.2893, globals.temp_curves_array(0).pc.north, 4)
            ' A click in the name box, which puts the caret in it, selects the name for typing over.
            frm.TextBox18.SelectionStart = 3
            ' Control.OnClick is protected, so reflection raises Click as a mouse click on the box
            ' would; SelectionStart 3 has already put the caret mid-name.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.TextBox18, New Object() {EventArgs.Empty})
            Assert.Equal("Curve1", frm.TextBox18.SelectedText)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Curve_after_a_traverse_keeps_Clear_and_Save_below_the_panel()
        Dim frm As Main = curve_main(1000, 1000, 1100, 1000, 1000, 1100)
        Try
            ' A traverse runs first. From picks 0 and 1, a foresight angle of 90 and a horizontal
            ' distance of 50, Save and Advance adds a fourth point (UBound 3).
            frm.COGO = Main.e_cogo.transverse
            pick(frm, 0, 1)
            frm.Angletextbox_fs.degree = 90
            frm.Activate()
            frm.CB_Distance.Text = "Horizontal"
            frm.TextBox11.Text = "50"
            frm.t_Button_for_focus.Focus()
            frm.t_Save_Advance.PerformClick()
            Assert.Equal(3, globals.cs_array.UBound)
            frm.COGO = Main.e_cogo.curve
            frm.Curve_PI.Focus()
            frm.Curve_PI.Checked = True
            pick(frm, 0, 1, 2)
            frm.TextBox14.Text = "100"
            ' The curve panel laid out after the traverse must place Clear 5 below GroupBox22,
            ' with Save level with it.
            Assert.Equal(frm.GroupBox22.Bottom + 5, frm.Clear_Button.Top)
            Assert.Equal(frm.Clear_Button.Top, frm.Save_Button.Top)
        Finally
            close_main(frm)
        End Try
    End Sub
End Class
