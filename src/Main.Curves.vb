Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private c_task_valid_ As Boolean
    Private c_task_points_valid_ As Boolean

    ''' <summary>
    ''' A curve type is chosen, so picks are taken.
    ''' </summary>
    Private Property c_task_valid() As Boolean
        Get
            Return c_task_valid_
        End Get
        Set(ByVal value As Boolean)
            c_task_valid_ = value
            GroupBox23.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The picks are complete; setting it shows the inputs and calculates. The delta of a curve at
    ''' a PI comes from the picks, so its box is locked.
    ''' </summary>
    Private Property c_task_points_valid() As Boolean
        Get
            Return c_task_points_valid_
        End Get
        Set(ByVal value As Boolean)
            c_task_points_valid_ = value
            GroupBox24.Visible = value
            Angletextbox_DA.locked = value And (Curve_PI.Checked Or Curve_PI_outside.Checked)
            If Angletextbox_DA.locked Then
                GroupBox24.Text = "Enter one more"
            Else
                GroupBox24.Text = "Enter any two"
            End If
            If value Then try_to_calculate_curve()
        End Set
    End Property

    ''' <summary>
    ''' Solves the curve from the two inputs entered last (first_pram, last_pram: 1 delta, 2 radius,
    ''' 3 tangent, 4 curve length, 5 chord), shows its properties and puts it, placed on the picks,
    ''' in temp_curves_array(0). The stored curve runs clockwise from its pc by degree, so a left
    ''' curve is stored from its end.
    ''' </summary>
    Private Sub try_to_calculate_curve()
        c_curve_valid = False
        temp_curves_array.UBound = -1
        Dim a As Integer = Math.Min(first_pram, last_pram)
        Dim b As Integer = Math.Max(first_pram, last_pram)
        Dim v() As Double = {0, c_da, c_radius, c_tan, c_length, c_cord}
        If c_task_points_valid AndAlso a > 0 AndAlso v(a) > 0 AndAlso v(b) > 0 Then
            Dim delta As Double = c_da
            If a > 1 Then
                ' The delta at which a curve of radius 1 has the ratio of the two inputs. The ratio
                ' rises with the delta when a is the radius and falls otherwise.
                Dim lo As Double = 0
                Dim hi As Double = 180
                If a = 2 And b = 4 Then hi = 360
                For i As Integer = 1 To 60
                    delta = (lo + hi) / 2
                    If (curve_part(b, delta) / curve_part(a, delta) < v(b) / v(a)) = (a = 2) Then lo = delta Else hi = delta
                Next
                If Math.Abs(curve_part(b, delta) / curve_part(a, delta) * v(a) - v(b)) > 0.000001 * v(b) Then delta = 0
            End If
            If delta > 0 And delta < 360 Then
                Dim d As Double = degrees_to_radians(delta)
                c_da = delta
                c_radius = Math.Abs(v(b) / curve_part(b, delta))
                c_tan = c_radius * Math.Tan(d / 2)
                c_length = c_radius * d
                c_cord = 2 * c_radius * Math.Sin(d / 2)
                c_ext_dist = c_radius * (1 / Math.Cos(d / 2) - 1)
                c_degree_curvature = 5729.578 / c_radius
                c_curve_valid = True
            End If
        End If
        If c_curve_valid Then
            Dim at As e_directiontype = e_directiontype.HMS
            If job.angle_type = e_directiontype.Decmial Then at = e_directiontype.Decmial
            Label115.Text = Angle.convert_to_text(c_da, at)
            Label116.Text = Format(c_radius, "#." & job.dec_string)
            Label117.Text = Format(Math.Abs(c_tan), "#." & job.dec_string)
            Label118.Text = Format(c_length, "#." & job.dec_string)
            Label119.Text = Format(c_cord, "#." & job.dec_string)
            Label120.Text = Angle.convert_to_text(c_degree_curvature, at)
            Label121.Text = Format(Math.Abs(c_ext_dist), "#." & job.dec_string)

            temp_curves_array.UBound = 0
            Dim c As c_curve = temp_curves_array(0)
            Dim bs As Double ' azimuth from the centre to the stored pc
            If Curve_Right.Checked Or Curve_Left.Checked Then
                ' The curve leaves point 2 in the direction point 1 to point 2.
                Dim s As Integer = 1
                If Curve_Left.Checked Then s = -1
                cs_array.inverse.pair(c_point1, c_point2)
                curve_place(c.center, cs_array(c_point2).north, cs_array(c_point2).east, cs_array.inverse.direction + 90 * s, c_radius)
                bs = cs_array.inverse.direction - 90 * s
                If s = -1 Then bs = bs - c_da
            ElseIf Curve_Center.Checked Then
                curve_place(c.center, cs_array(c_vertex).north, cs_array(c_vertex).east, 0, 0)
                bs = c_dir
            Else
                ' The centre lies on the bisector of the tangents; the arc is the one of c_da degrees
                ' between the tangent points.
                Dim az1, az2 As Double
                cs_array.inverse.pair(c_vertex, c_point1)
                az1 = cs_array.inverse.direction
                cs_array.inverse.pair(c_vertex, c_point2)
                az2 = cs_array.inverse.direction
                Dim vn As Double = cs_array(c_vertex).north
                Dim ve As Double = cs_array(c_vertex).east
                curve_place(c.center, vn, ve, az1 + (((az2 - az1 + 540) Mod 360) - 180) / 2, c_radius / Math.Abs(Math.Cos(degrees_to_radians(c_da) / 2)))
                curve_place(c.pc, vn, ve, az1, Math.Abs(c_tan))
                curve_place(c.pt, vn, ve, az2, Math.Abs(c_tan))
                bs = xy_xy_to_angle(c.center.east, c.center.north, c.pc.east, c.pc.north)
                Dim sweep As Double = (xy_xy_to_angle(c.center.east, c.center.north, c.pt.east, c.pt.north) - bs + 360) Mod 360
                If Math.Abs(sweep - c_da) > Math.Abs(360 - sweep - c_da) Then bs = bs + sweep
            End If
            curve_place(c.pc, c.center.north, c.center.east, bs, c_radius)
            curve_place(c.pt, c.center.north, c.center.east, bs + c_da, c_radius)
            curve_place(c.pi, c.pc.north, c.pc.east, bs + 90, c_tan)
            Dim el As Double
            If c_vertex = -1 Then el = cs_array(c_point2).elevation Else el = cs_array(c_vertex).elevation
            c.pc.elevation = el
            c.pt.elevation = el
            c.pi.elevation = el
            c.center.elevation = el
            c.degree = c_da
            c.color = job.color.temp
        End If
        GroupBox25.Visible = c_curve_valid
        GroupBox26.Visible = c_curve_valid
        GroupBox27.Visible = c_curve_valid
        If is_curve(curve_name) Then
            GroupBox27.Text = "Duplicate Name"
        Else
            GroupBox27.Text = "Name"
        End If
        If c_curve_valid And Not is_curve(curve_name) Then
            Save_Button.Top = Clear_Button.Top
            Save_Button.Left = 110
        Else
            Save_Button.Left = 600
        End If
    End Sub

    ''' <summary>
    ''' Input p (2 radius, 3 tangent, 4 curve length, 5 chord) of a curve of radius 1 and the given
    ''' delta in degrees.
    ''' </summary>
    Private Function curve_part(ByVal p As Integer, ByVal delta As Double) As Double
        Dim d As Double = degrees_to_radians(delta)
        Select Case p
            Case 2 : Return 1
            Case 3 : Return Math.Tan(d / 2)
            Case 4 : Return d
            Case Else : Return 2 * Math.Sin(d / 2)
        End Select
    End Function

    Private Sub curve_place(ByVal p As c_point, ByVal north As Double, ByVal east As Double, ByVal az As Double, ByVal dist As Double)
        p.north = north + dist * Math.Cos(degrees_to_radians(az))
        p.east = east + dist * Math.Sin(degrees_to_radians(az))
    End Sub

    ''' <summary>
    ''' Marks the picks and previews the curve of temp_curves_array(0): its tangents, and in
    ''' aerial_temp_array the points Save adds (CB_Degrees from the PC to the PT, then CB_PI and
    ''' CB_Center).
    ''' </summary>
    Private Sub draw_curve()
        ReDim selected_points(cs_array.UBound)
        If c_vertex <> -1 Then selected_points(c_vertex) = True
        If c_point1 <> -1 Then selected_points(c_point1) = True
        If c_point2 <> -1 Then selected_points(c_point2) = True
        sel_line_from_coordinates.UBound = -1
        aerial_temp_array.UBound = -1
        If c_curve_valid Then
            Dim c As c_curve = temp_curves_array(0)
            sel_line_from_coordinates.UBound = 1
            sel_line_from_coordinates(0).line(c.pc.east, c.pc.north, c.pi.east, c.pi.north, job.color.temp)
            sel_line_from_coordinates(1).line(c.pi.east, c.pi.north, c.pt.east, c.pt.north, job.color.temp)
            Dim steps() As Double = {0, c.degree, 30, 15, 5, 1}
            If CB_Degrees.SelectedIndex > 0 Then
                Dim bs As Double = xy_xy_to_angle(c.center.east, c.center.north, c.pc.east, c.pc.north)
                Dim n As Integer = CInt(Math.Ceiling(c.degree / steps(CB_Degrees.SelectedIndex) - 0.000001))
                ' A left curve is stored from its end, so its PT comes first.
                Dim ends() As String = {" PC", " PT"}
                If Curve_Left.Checked Then ends = New String() {" PT", " PC"}
                For k As Integer = 0 To n
                    Dim cm As String = curve_name
                    If k = 0 Then cm = curve_name & ends(0)
                    If k = n Then cm = curve_name & ends(1)
                    curve_temp_point(c.center, bs + Math.Min(k * steps(CB_Degrees.SelectedIndex), c.degree), c_radius, cm)
                Next
            End If
            If CB_PI.Checked Then curve_temp_point(c.pi, 0, 0, curve_name & " PI")
            If CB_Center.Checked Then curve_temp_point(c.center, 0, 0, curve_name & " Center")
        End If
        highlight_changed = True
    End Sub

    Private Sub curve_temp_point(ByVal p As c_point, ByVal az As Double, ByVal dist As Double, ByVal comment As String)
        aerial_temp_array.UBound += 1
        Dim t As c_point = aerial_temp_array(aerial_temp_array.UBound)
        curve_place(t, p.north, p.east, az, dist)
        t.elevation = p.elevation
        t.comment = comment
    End Sub

    ''' <summary>
    ''' Adds the previewed curve to the job under curve_name with the points of the preview, lists it
    ''' in the tree and selects it there so the views draw it.
    ''' </summary>
    Sub curve_save()
        Dim c As c_curve = temp_curves_array(0)
        c.name = curve_name
        c.color = job.color.job
        cs_curves_array.UBound += 1
        cs_curves_array(cs_curves_array.UBound) = c
        For i As Integer = 0 To aerial_temp_array.UBound
            save_one(aerial_temp_array(i), origion_type.curve)
        Next
        ' Clearing the curve tool puts this status back (COGO_clear).
        c_old_file_dirty = e_file_status.open_dirty
        new_curve = True
        load_curves()
        ReDim Preserve selected_curves(cs_curves_array.UBound)
        selected_curves(cs_curves_array.UBound) = True
        TreeView1.Nodes(7).Nodes(cs_curves_array.UBound).BackColor = Color.PowderBlue
    End Sub

    ''' <summary>
    ''' The first of Curve1, Curve2 ... that no curve of the job carries.
    ''' </summary>
    Sub default_curve_name()
        Dim n As Integer = 0
        Dim taken As Boolean = True
        While taken
            n += 1
            curve_name = "Curve" & CStr(n)
            taken = False
            For i As Integer = 0 To cs_curves_array.UBound
                If cs_curves_array(i).name = curve_name Then taken = True
            Next
        End While
    End Sub

#Region " curve panel "

    ''' <summary>
    ''' The chosen type stays until Clear.
    ''' </summary>
    Private Sub Curve_type_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Curve_Right.CheckedChanged, _
        Curve_Left.CheckedChanged, Curve_PI.CheckedChanged, Curve_PI_outside.CheckedChanged, Curve_Center.CheckedChanged
        If c_managing OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        Curve_Right.Enabled = Curve_Right.Checked
        Curve_Left.Enabled = Curve_Left.Checked
        Curve_PI.Enabled = Curve_PI.Checked
        Curve_PI_outside.Enabled = Curve_PI_outside.Checked
        Curve_Center.Enabled = Curve_Center.Checked
        If Curve_Right.Checked Or Curve_Left.Checked Then
            GroupBox23.Text = "Click 2 points on the line"
        ElseIf Curve_Center.Checked Then
            GroupBox23.Text = "Click the center point"
            Label102.Text = "To PC"
        Else
            GroupBox23.Text = "Click PI, then 2 points"
        End If
        Angletextbox_Start.Visible = Curve_Center.Checked
        Clear_Button.Visible = True
        lock_mouse = False
        c_task_valid = True
    End Sub

    ''' <summary>
    ''' Records the input entered (1 delta ... 5 chord) as the newest of the two the curve is solved
    ''' from; the delta of a curve at a PI stays one of them.
    ''' </summary>
    Private Sub curve_input(ByVal p As Integer)
        If p <> last_pram Then
            If Not Angletextbox_DA.locked Then first_pram = last_pram
            last_pram = p
        End If
        try_to_calculate_curve()
        draw_curve()
    End Sub

    Private Sub Angletextbox_DA_Got_focus() Handles Angletextbox_DA.Got_focus
        focus_DA = True
        Angletextbox_DA.SelectAll()
    End Sub

    Private Sub Angletextbox_DA_Text_Changed() Handles Angletextbox_DA.Text_Changed
        If c_managing Or Not focus_DA Then Exit Sub
        c_da = Angletextbox_DA.degree
        curve_input(1)
    End Sub

    Private Sub curve_TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged, _
        TextBox15.TextChanged, TextBox16.TextChanged, TextBox17.TextChanged
        If c_managing Then Exit Sub
        Dim v As Double = Val(CType(sender, TextBox).Text)
        If sender Is TextBox14 Then
            c_radius = v
            curve_input(2)
        ElseIf sender Is TextBox15 Then
            c_tan = v
            curve_input(3)
        ElseIf sender Is TextBox16 Then
            c_length = v
            curve_input(4)
        Else
            c_cord = v
            curve_input(5)
        End If
    End Sub

    ''' <summary>
    ''' The azimuth from the centre to the PC of a curve at a centre; a bearing is read once its E or W
    ''' is typed.
    ''' </summary>
    Private Sub Angletextbox_Start_Text_Changed() Handles Angletextbox_Start.Text_Changed
        If c_managing Or Not c_task_valid Then Exit Sub
        If Angletextbox_Start.Text Like "[NS]*" And Not Angletextbox_Start.Text Like "*[EW]" Then Exit Sub
        c_dir = Angletextbox_Start.degree
        try_to_calculate_curve()
        draw_curve()
    End Sub

    Private Sub Angletextbox_Start_Lost_Focus() Handles Angletextbox_Start.Lost_Focus
        If c_managing Then Exit Sub
        ' An empty direction is taken as 0.
        If Angletextbox_Start.Text = "" Then
            Angletextbox_Start.Text = "0"
        End If
    End Sub

    Private Sub curve_points_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Degrees.SelectedValueChanged, _
        CB_PI.CheckedChanged, CB_Center.CheckedChanged
        If c_managing Then Exit Sub
        draw_curve()
    End Sub

    Private Sub TextBox18_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.GotFocus, TextBox18.Click
        TextBox18.SelectAll()
    End Sub

    ''' <summary>
    ''' A name another curve carries is refused: Save stays hidden.
    ''' </summary>
    Private Sub TextBox18_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged
        If c_managing Then Exit Sub
        curve_name = TextBox18.Text
        If is_curve(curve_name) Then Beep()
        try_to_calculate_curve()
        draw_curve()
    End Sub

#End Region
End Class
