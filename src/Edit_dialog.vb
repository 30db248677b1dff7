''' <summary>
''' Next number, renumber, move and delete of a point, as edit_action asks; its shared helpers
''' keep feature boundaries measured.
''' </summary>
Public Class Edit_dialog

    ''' <summary>
    ''' The default instance is shown again for every menu click, so the layout is set each time
    ''' it becomes visible.
    ''' </summary>
    Private Sub Edit_dialog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Dim point_row As Boolean = edit_action <> e_edit_action.next_number
        Dim number_row As Boolean = edit_action = e_edit_action.next_number Or edit_action = e_edit_action.renumber
        Dim move_rows As Boolean = edit_action = e_edit_action.move
        Label1.Visible = point_row : TextBox1.Visible = point_row : Label6.Visible = point_row
        Label2.Visible = number_row : TextBox2.Visible = number_row
        Label3.Visible = move_rows : TextBox3.Visible = move_rows
        Label4.Visible = move_rows : TextBox4.Visible = move_rows
        Label5.Visible = move_rows : TextBox5.Visible = move_rows
        Label7.Text = ""
        Select Case edit_action
            Case e_edit_action.next_number
                Text = "Next Number"
                Label2.Text = "Next Number"
                TextBox2.Text = CStr(job.next_number)
            Case e_edit_action.renumber
                Text = "Renumber"
                Label2.Text = "New Number"
                TextBox2.Text = ""
            Case e_edit_action.move
                Text = "Move"
            Case e_edit_action.delete
                Text = "Delete"
        End Select
        ' A point clicked before the menu was chosen, or else one picked in the tree, is offered.
        TextBox1.Text = ""
        Dim flags()() As Boolean = {selected_points, high_light_points}
        For k As Integer = 0 To 1
            If flags(k) Is Nothing Or TextBox1.Text <> "" Then Continue For
            For i As Integer = 0 To Math.Min(UBound(flags(k)), cs_array.UBound)
                If flags(k)(i) Then
                    TextBox1.Text = CStr(cs_array(i).number)
                    Exit For
                End If
            Next
        Next
        If point_row And TextBox1.Text = "" Then
            TextBox1.Focus()
        ElseIf number_row Then
            TextBox2.Focus()
        ElseIf move_rows Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The cs_array index of a point number; -1 when no point has it.
    ''' </summary>
    Private Shared Function point_index(ByVal text As String) As Integer
        Dim number As Integer
        If Not Integer.TryParse(text, number) Then Return -1
        For i As Integer = 0 To cs_array.UBound
            If cs_array(i).number = number Then Return i
        Next
        Return -1
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim index As Integer = point_index(TextBox1.Text)
        If index = -1 Then
            Label6.Text = ""
            Exit Sub
        End If
        Label6.Text = cs_array(index).ToString
        TextBox3.Text = Format(cs_array(index).north, "#.00000")
        TextBox4.Text = Format(cs_array(index).east, "#.00000")
        TextBox5.Text = Format(cs_array(index).elevation, "#.00000")
    End Sub

    ''' <summary>
    ''' A refused entry keeps the dialog open with the reason under the boxes.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim index As Integer = point_index(TextBox1.Text)
        Dim number As Integer
        If edit_action <> e_edit_action.next_number And index = -1 Then
            Beep()
            Label7.Text = "No point has the number " & TextBox1.Text
            Exit Sub
        End If
        Select Case edit_action
            Case e_edit_action.next_number
                If Not Integer.TryParse(TextBox2.Text, number) OrElse number < 1 Then
                    Beep()
                    Label7.Text = "The next number must be a whole number above 0"
                    Exit Sub
                End If
                ' A number in use is allowed: saving a point then asks to overwrite it.
                job.next_number = number
            Case e_edit_action.renumber
                If Not Integer.TryParse(TextBox2.Text, number) OrElse number < 1 Then
                    Beep()
                    Label7.Text = "The new number must be a whole number above 0"
                    Exit Sub
                End If
                If point_index(TextBox2.Text) <> -1 Then
                    Beep()
                    Label7.Text = "Point " & TextBox2.Text & " exists already"
                    Exit Sub
                End If
                cs_array(index).number = number
            Case e_edit_action.move
                ' A box left as shown keeps the stored value, as in COGO point edit.
                If TextBox3.Text <> Format(cs_array(index).north, "#.00000") Then cs_array(index).north = Val(TextBox3.Text)
                If TextBox4.Text <> Format(cs_array(index).east, "#.00000") Then cs_array(index).east = Val(TextBox4.Text)
                If TextBox5.Text <> Format(cs_array(index).elevation, "#.00000") Then cs_array(index).elevation = Val(TextBox5.Text)
                cs_array(index).origion = origion_type.crossSection_point
                Main.measure_all_boundrys()
            Case e_edit_action.delete
                delete_point(index)
        End Select
        ' The running command starts again, as after a COGO save, so no panel shows an old number.
        main_form.COGO_window()
        point_changed = True
        file_status = e_file_status.open_dirty
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '--------------------------------------------------------------------------------
    '---- Boundary measures. Shared: the feature editor calls them from its own thread.
    '--------------------------------------------------------------------------------

    ''' <summary>
    ''' Walks a boundary in the plane it is drawn in: east and north for an aerial feature; for a
    ''' profile, distance along the section's plane points (or, for an inverse profile, along the
    ''' boundary itself) and elevation. Straight runs add to the perimeter and the shoelace sum, a
    ''' curve adds its arc.
    ''' </summary>
    Private Class c_walk
        Public perimeter As Double
        Public area As Double   ' signed, counter-clockwise positive
        Public vertices As Integer
        Public breaks As Boolean
        Private x0, y0, x1, y1 As Double
        Private in_run As Boolean

        Public Sub go_to(ByVal x As Double, ByVal y As Double)
            If in_run Then
                perimeter += Math.Sqrt((x - x1) ^ 2 + (y - y1) ^ 2)
                area += (x1 * y - x * y1) / 2
            Else
                x0 = x : y0 = y
                in_run = True
            End If
            x1 = x : y1 = y
            vertices += 1
        End Sub

        ''' <summary>
        ''' An arc about (ce, cn) of radius r from bearing b0 through sweep degrees (positive is
        ''' clockwise). The area term is the line integral (x dy - y dx) / 2 along the arc.
        ''' </summary>
        Public Sub arc(ByVal ce As Double, ByVal cn As Double, ByVal r As Double, ByVal b0 As Double, ByVal sweep As Double)
            Dim a0 As Double = degrees_to_radians(b0)
            Dim a1 As Double = degrees_to_radians(b0 + sweep)
            go_to(ce + r * Math.Sin(a0), cn + r * Math.Cos(a0))
            perimeter += r * Math.Abs(a1 - a0)
            area += (r * ce * (Math.Cos(a1) - Math.Cos(a0)) - r * cn * (Math.Sin(a1) - Math.Sin(a0)) - r * r * (a1 - a0)) / 2
            x1 = ce + r * Math.Sin(a1) : y1 = cn + r * Math.Cos(a1)
            vertices += 1
        End Sub

        Public Sub line_break()
            breaks = True
            in_run = False
        End Sub

        Public Sub close()
            If in_run Then go_to(x0, y0)
        End Sub
    End Class

    ''' <summary>
    ''' Nothing when the boundary does not exist, is empty, or holds a point, curve or feature
    ''' that cannot be placed.
    ''' </summary>
    Private Shared Function walk(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer) As c_walk
        If f < 0 Or f > feature_array.UBound Then Return Nothing
        If s < 0 Or s > feature_array(f).UBound_sections Then Return Nothing
        If b < 0 Or b > feature_array(f)(s).UBound_boundrys Then Return Nothing
        Dim bd As c_boundry = feature_array(f)(s)(b)
        If bd.UBound_points = -1 Then Return Nothing
        Dim type As e_feature_type = feature_array(f).type
        Dim p0 As Integer = feature_array(f)(s).plane_0
        Dim p1 As Integer = feature_array(f)(s).plane_1
        Dim dn, de, length, station As Double
        Dim last As Integer = -1
        If type = e_feature_type.profile_plane Or type = e_feature_type.profile_stations Then
            If p0 < 0 Or p1 < 0 Or p0 > cs_array.UBound Or p1 > cs_array.UBound Then Return Nothing
            dn = cs_array(p1).north - cs_array(p0).north
            de = cs_array(p1).east - cs_array(p0).east
            length = Math.Sqrt(dn ^ 2 + de ^ 2)
            If length = 0 Then Return Nothing
        End If
        Dim w As New c_walk
        For k As Integer = 0 To bd.UBound_points
            Dim i As Integer = bd(k).index
            Select Case bd(k).segment
                Case e_feature_point_type.point
                    If i < 0 Or i > cs_array.UBound Then Return Nothing
                    Select Case type
                        Case e_feature_type.aerial
                            w.go_to(cs_array(i).east, cs_array(i).north)
                        Case e_feature_type.profile_inverse
                            If last <> -1 Then station += Math.Sqrt((cs_array(i).north - cs_array(last).north) ^ 2 + (cs_array(i).east - cs_array(last).east) ^ 2)
                            last = i
                            w.go_to(station, cs_array(i).elevation)
                        Case Else
                            w.go_to(((cs_array(i).north - cs_array(p0).north) * dn + (cs_array(i).east - cs_array(p0).east) * de) / length, cs_array(i).elevation)
                    End Select
                Case e_feature_point_type.curve_CW, e_feature_point_type.curve_CCW
                    If type <> e_feature_type.aerial Or i < 0 Or i > cs_curves_array.UBound Then Return Nothing
                    ' CW sweeps +degree from the PC, CCW sweeps -degree from the PT, as drawn.
                    Dim c As c_curve = cs_curves_array(i)
                    Dim start As c_point = c.pt
                    Dim sweep As Double = -c.degree
                    If bd(k).segment = e_feature_point_type.curve_CW Then start = c.pc : sweep = c.degree
                    Dim r As Double = Math.Sqrt((start.east - c.center.east) ^ 2 + (start.north - c.center.north) ^ 2)
                    Dim b0 As Double = Angle.xy_xy_to_angle(c.center.east, c.center.north, start.east, start.north)
                    w.arc(c.center.east, c.center.north, r, b0, sweep)
                Case e_feature_point_type.line_break
                    w.line_break()
                Case Else
                    Return Nothing
            End Select
        Next
        If bd.closed_boundry And Not w.breaks Then w.close()
        Return w
    End Function

    Public Shared Function ok_to_normalize_points(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer) As Boolean
        Return walk(f, s, b) IsNot Nothing
    End Function

    Public Shared Sub calc_boundry_perimeter(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer)
        Dim w As c_walk = walk(f, s, b)
        If w IsNot Nothing Then feature_array(f)(s)(b).perimeter = w.perimeter
    End Sub

    ''' <summary>
    ''' Only a closed boundary without line breaks and with three corners or more has an area.
    ''' </summary>
    Public Shared Function ok_to_calculate_area(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer) As Boolean
        Dim w As c_walk = walk(f, s, b)
        If w Is Nothing Then Return False
        Return feature_array(f)(s)(b).closed_boundry And Not w.breaks And w.vertices >= 3
    End Function

    Public Shared Sub calc_boundry_area(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer)
        Dim w As c_walk = walk(f, s, b)
        If w IsNot Nothing Then feature_array(f)(s)(b).area = Math.Abs(w.area)
    End Sub

    '--------------------------------------------------------------------------------
    '---- Delete
    '--------------------------------------------------------------------------------

    Private Shared Function mend(ByVal i As Integer, ByVal index As Integer) As Integer
        If i = index Then Return -1
        If i > index Then Return i - 1
        Return i
    End Function

    Private Shared Sub remove_flag(ByRef flags() As Boolean, ByVal index As Integer)
        If flags Is Nothing OrElse index >= flags.Length Then Exit Sub
        For i As Integer = index To flags.Length - 2
            flags(i) = flags(i + 1)
        Next
        ReDim Preserve flags(flags.Length - 2)
    End Sub

    ''' <summary>
    ''' Removes cs point index and mends every list that holds cs indexes: feature boundaries,
    ''' section plane and centre-line points, terrains, TINs and dimensions. A dimension on the
    ''' point goes with it; curves hold copies of their points and keep them.
    ''' </summary>
    Public Shared Sub delete_point(ByVal index As Integer)
        Dim i, k As Integer
        If index < 0 Or index > cs_array.UBound Then Exit Sub
        For i = index To cs_array.UBound - 1
            cs_array(i) = cs_array(i + 1)
        Next
        cs_array.UBound -= 1
        remove_flag(selected_points, index)
        remove_flag(high_light_points, index)
        remove_flag(points_in_box, index)
        remove_flag(terrain_points, index)

        For f As Integer = 0 To feature_array.UBound
            For s As Integer = 0 To feature_array(f).UBound_sections
                Dim sect As c_section = feature_array(f)(s)
                sect.plane_0 = mend(sect.plane_0, index)
                sect.plane_1 = mend(sect.plane_1, index)
                If sect.plane_0 = -1 Then sect.plane_0 = sect.plane_1 : sect.plane_1 = -1
                sect.cl_point = mend(sect.cl_point, index)
                For b As Integer = 0 To sect.UBound_boundrys
                    Dim bd As c_boundry = sect(b)
                    k = 0
                    For i = 0 To bd.UBound_points
                        If bd(i).segment = e_feature_point_type.point And bd(i).index = index Then Continue For
                        If bd(i).segment = e_feature_point_type.point And bd(i).index > index Then bd(i).index -= 1
                        bd(k) = bd(i)
                        k += 1
                    Next
                    bd.UBound_points = k - 1
                Next
            Next
        Next

        ' Terrain, TIN and TIN edge lists drop the point; the indexes above it move down one.
        For t As Integer = 0 To terrain_array.UBound
            k = 0
            For i = 0 To terrain_array(t).UBound_points
                If terrain_array(t)(i) = index Then Continue For
                terrain_array(t)(k) = mend(terrain_array(t)(i), index)
                k += 1
            Next
            terrain_array(t).UBound_points = k - 1
        Next

        ' A TIN that held the point is triangulated again from its remaining points, as after a
        ' rotate.
        For t As Integer = 0 To TIN_array.UBound
            Dim held As Boolean = False
            k = 0
            For i = 0 To TIN_array(t).U_bound_points
                If TIN_array(t)(i) = index Then held = True : Continue For
                TIN_array(t)(k) = mend(TIN_array(t)(i), index)
                k += 1
            Next
            TIN_array(t).U_bound_points = k - 1
            If t <= TIN_info_array.UBound Then
                Dim info As c_TIN_info = TIN_info_array(t)
                k = 0
                For i = 0 To info.Ubound_edge_points
                    If info(i) = index Then Continue For
                    info(k) = mend(info(i), index)
                    k += 1
                Next
                info.Ubound_edge_points = k - 1
                k = 0
                For i = 0 To info.Ubound_default_edge_points
                    If info.get_default_edge_points(i) = index Then Continue For
                    info.set_default_edge_points(k, mend(info.get_default_edge_points(i), index))
                    k += 1
                Next
                info.Ubound_default_edge_points = k - 1
            End If
            If held Then
                If feature_editor_form Is Nothing Then
                    Dim fe As New Feature_Editor
                    fe.setup_and_retriangulate(t)
                    fe.Dispose()
                Else
                    feature_editor_form.setup_and_retriangulate(t)
                End If
                TIN_changed = True
            End If
        Next

        k = 0
        For i = 0 To dim_array.UBound
            Dim d As Dimension.c_dimension = dim_array(i)
            If d.point_1 = index Or d.point_2 = index Or d.point_3 = index Then Continue For
            If d.point_1 > index Then d.point_1 -= 1
            If d.point_2 > index Then d.point_2 -= 1
            If d.point_3 > index Then d.point_3 -= 1
            dim_array(k) = d
            k += 1
        Next
        dim_array.UBound = k - 1

        Main.measure_all_boundrys()
        point_changed = True
    End Sub

End Class
