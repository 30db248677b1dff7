Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    Delegate Sub label_settextcallback(ByVal [text] As String)

#Region "Redraw and the hidden default buttons"

    ''' <summary>
    ''' Edits start Timer1; once typing pauses, the job is marked changed and the tree and the views
    ''' follow.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        ' The refresh below reaches update_points, whose reconcile_destination starts this timer
        ' again; with nothing edited since, the round ends here.
        If Not (feature_changed Or feature_modified Or terrain_modified Or TIN_modified) Then Exit Sub
        file_status = e_file_status.open_dirty
        If TIN_modified Then TIN_changed = True
        feature_changed = False
        feature_modified = False
        terrain_modified = False
        TIN_modified = False
        main_form.load_features()
        main_form.load_terrain()
        main_form.load_TINs()
        feature_clicked = True
        main_form.refresh_views()
    End Sub

    ''' <summary>
    ''' Enter on a tab takes the typed entry as it stands: focus moves on, so entries that commit on
    ''' leaving do so, and a pending redraw runs at once.
    ''' </summary>
    Private Sub accept_entry()
        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        If Timer1.Enabled Then Timer1_Tick(Timer1, EventArgs.Empty)
    End Sub

    Private Sub Button_Edit_Default_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Edit_Default.Click
        accept_entry()
    End Sub

    Private Sub Button_terrain_default_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_terrain_default.Click
        accept_entry()
    End Sub

    Private Sub Button_TIN_Default_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_TIN_Default.Click
        accept_entry()
    End Sub

#End Region

#Region "TIN triangulation and boundary"

    ''' <summary>
    ''' Retriangulates the TIN being edited after its point list changed.
    ''' </summary>
    Public Sub setup_and_triangulate()
        setup_and_retriangulate(s_tin)
        TIN_changed = True
        TIN_selected_changed = True
        file_status = e_file_status.open_dirty
    End Sub

    ''' <summary>
    ''' Delaunay triangulation (Bowyer-Watson) of the TIN's points in plan. Each triangle's vertices
    ''' index the TIN's point list and run clockwise in east/north, as Contour_View.inside_triangle
    ''' expects; every triangle starts needed. The mesh's outer ring, as cs_array indices, becomes
    ''' both the default and the current edge points, so a trim is undone. It runs at once and uses
    ''' no control, so a form that was never shown can do it.
    ''' </summary>
    Public Sub setup_and_retriangulate(ByVal tin As Integer)
        Dim i, t, k, j As Integer
        If TIN_info_array.UBound < tin Then TIN_info_array.UBound = tin
        Dim info As c_TIN_info = TIN_info_array(tin)
        info.Ubound_triangle = -1
        info.Ubound_edge_points = -1
        info.Ubound_default_edge_points = -1
        total_points = TIN_array(tin).U_bound_points + 1
        total_triangles = 0
        If total_points < 1 Then Exit Sub

        ' The points, then the three corners of a triangle around them all. Coordinates are taken
        ' about the centre of the points so large state plane values keep their precision.
        ReDim Vertex(total_points + 2)
        Dim e_lo, e_hi, n_lo, n_hi As Double
        e_lo = cs_array(TIN_array(tin)(0)).east : e_hi = e_lo
        n_lo = cs_array(TIN_array(tin)(0)).north : n_hi = n_lo
        elev_min = cs_array(TIN_array(tin)(0)).elevation : elev_max = elev_min
        For i = 0 To total_points - 1
            With cs_array(TIN_array(tin)(i))
                Vertex(i).x = .east : Vertex(i).y = .north : Vertex(i).z = .elevation
                e_lo = Math.Min(e_lo, .east) : e_hi = Math.Max(e_hi, .east)
                n_lo = Math.Min(n_lo, .north) : n_hi = Math.Max(n_hi, .north)
                elev_min = Math.Min(elev_min, .elevation) : elev_max = Math.Max(elev_max, .elevation)
            End With
        Next
        info.elev_max = elev_max
        info.elev_min = elev_min
        Dim size As Double = Math.Max(e_hi - e_lo, n_hi - n_lo)
        If total_points < 3 Or size = 0 Then Exit Sub
        For i = 0 To total_points - 1
            Vertex(i).x -= (e_lo + e_hi) / 2
            Vertex(i).y -= (n_lo + n_hi) / 2
        Next
        Vertex(total_points).x = -20 * size : Vertex(total_points).y = -size
        Vertex(total_points + 1).x = 0 : Vertex(total_points + 1).y = 20 * size
        Vertex(total_points + 2).x = 20 * size : Vertex(total_points + 2).y = -size

        ReDim Triangle(2 * total_points + 5)
        Dim cc_x(2 * total_points + 5), cc_y(2 * total_points + 5), cc_r2(2 * total_points + 5) As Double
        add_triangle(total_points, total_points + 1, total_points + 2, cc_x, cc_y, cc_r2)

        For i = 0 To total_points - 1
            ' Triangles whose circumcircle holds the new point make a hole; a point on one of
            ' their corners is a repeat and is left out.
            Dim bad(total_triangles - 1) As Integer
            Dim n_bad As Integer = 0
            Dim repeat As Boolean = False
            For t = 0 To total_triangles - 1
                If (Vertex(i).x - cc_x(t)) ^ 2 + (Vertex(i).y - cc_y(t)) ^ 2 < cc_r2(t) Then
                    bad(n_bad) = t
                    n_bad += 1
                    Dim corner() As Integer = {Triangle(t).vv0, Triangle(t).vv1, Triangle(t).vv2}
                    For k = 0 To 2
                        If Vertex(corner(k)).x = Vertex(i).x And Vertex(corner(k)).y = Vertex(i).y Then repeat = True
                    Next
                End If
            Next
            If repeat Or n_bad = 0 Then Continue For

            ' The hole's rim: edges of the bad triangles that no other bad triangle shares; a
            ' shared edge is marked -1 in rim_a.
            Dim rim_a(3 * n_bad - 1), rim_b(3 * n_bad - 1) As Integer
            For k = 0 To n_bad - 1
                With Triangle(bad(k))
                    rim_a(3 * k) = .vv0 : rim_b(3 * k) = .vv1
                    rim_a(3 * k + 1) = .vv1 : rim_b(3 * k + 1) = .vv2
                    rim_a(3 * k + 2) = .vv2 : rim_b(3 * k + 2) = .vv0
                End With
            Next
            For k = 0 To UBound(rim_a)
                For j = k + 1 To UBound(rim_a)
                    If rim_a(k) <> -1 And rim_a(j) = rim_b(k) And rim_b(j) = rim_a(k) Then
                        rim_a(k) = -1
                        rim_a(j) = -1
                    End If
                Next
            Next
            ' Bad triangles go from the top down, each replaced by the last one.
            For k = n_bad - 1 To 0 Step -1
                total_triangles -= 1
                Triangle(bad(k)) = Triangle(total_triangles)
                cc_x(bad(k)) = cc_x(total_triangles) : cc_y(bad(k)) = cc_y(total_triangles) : cc_r2(bad(k)) = cc_r2(total_triangles)
            Next
            For k = 0 To UBound(rim_a)
                If rim_a(k) <> -1 Then add_triangle(rim_a(k), rim_b(k), i, cc_x, cc_y, cc_r2)
            Next
        Next

        ' Triangles on the outer corners are dropped.
        Dim edges(3 * total_triangles - 1) As Long
        Dim n_edges As Integer = 0
        For t = 0 To total_triangles - 1
            With Triangle(t)
                If .vv0 >= total_points Or .vv1 >= total_points Or .vv2 >= total_points Then Continue For
                info.Ubound_triangle += 1
                info.get_triangle(info.Ubound_triangle).vertex_0 = .vv0
                info.get_triangle(info.Ubound_triangle).vertex_1 = .vv1
                info.get_triangle(info.Ubound_triangle).vertex_2 = .vv2
                info.get_triangle(info.Ubound_triangle).needed = True
                edges(n_edges) = CLng(.vv0) * total_points + .vv1
                edges(n_edges + 1) = CLng(.vv1) * total_points + .vv2
                edges(n_edges + 2) = CLng(.vv2) * total_points + .vv0
                n_edges += 3
            End With
        Next
        ReDim Preserve edges(n_edges - 1)
        Dim sorted() As Long = edges.Clone
        Array.Sort(sorted)

        ' An edge without its reverse lies on the rim; following them gives the outer ring.
        Dim next_point(total_points - 1) As Integer
        Dim start As Integer = -1
        For i = 0 To total_points - 1
            next_point(i) = -1
        Next
        For k = 0 To UBound(edges)
            Dim a As Integer = CInt(edges(k) \ total_points), b As Integer = CInt(edges(k) Mod total_points)
            If Array.BinarySearch(sorted, CLng(b) * total_points + a) < 0 Then
                next_point(a) = b
                start = a
            End If
        Next
        i = start
        Do While i <> -1
            info.Ubound_default_edge_points += 1
            info.set_default_edge_points(info.Ubound_default_edge_points, TIN_array(tin)(i))
            i = next_point(i)
            If i = start Or info.Ubound_default_edge_points >= total_points Then Exit Do
        Loop
        info.Ubound_edge_points = info.Ubound_default_edge_points
        For i = 0 To info.Ubound_edge_points
            info(i) = info.get_default_edge_points(i)
        Next
    End Sub

    ''' <summary>
    ''' Appends a triangle turned clockwise, with its circumcircle; three points in a line get a
    ''' circle that takes every later point, so the triangle is soon replaced.
    ''' </summary>
    Private Sub add_triangle(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal cc_x() As Double, ByVal cc_y() As Double, ByVal cc_r2() As Double)
        Dim d As Double = 2 * (Vertex(a).x * (Vertex(b).y - Vertex(c).y) + Vertex(b).x * (Vertex(c).y - Vertex(a).y) + Vertex(c).x * (Vertex(a).y - Vertex(b).y))
        If d > 0 Then
            Dim swap As Integer = b : b = c : c = swap
            d = -d
        End If
        Triangle(total_triangles).vv0 = a
        Triangle(total_triangles).vv1 = b
        Triangle(total_triangles).vv2 = c
        If d = 0 Then
            cc_x(total_triangles) = 0 : cc_y(total_triangles) = 0 : cc_r2(total_triangles) = Double.MaxValue
        Else
            Dim sa As Double = Vertex(a).x ^ 2 + Vertex(a).y ^ 2
            Dim sb As Double = Vertex(b).x ^ 2 + Vertex(b).y ^ 2
            Dim sc As Double = Vertex(c).x ^ 2 + Vertex(c).y ^ 2
            cc_x(total_triangles) = (sa * (Vertex(b).y - Vertex(c).y) + sb * (Vertex(c).y - Vertex(a).y) + sc * (Vertex(a).y - Vertex(b).y)) / d
            cc_y(total_triangles) = (sa * (Vertex(c).x - Vertex(b).x) + sb * (Vertex(a).x - Vertex(c).x) + sc * (Vertex(b).x - Vertex(a).x)) / d
            cc_r2(total_triangles) = (Vertex(a).x - cc_x(total_triangles)) ^ 2 + (Vertex(a).y - cc_y(total_triangles)) ^ 2
        End If
        total_triangles += 1
    End Sub

    ''' <summary>
    ''' True when cs point i lies inside the edge ring of the TIN being edited.
    ''' </summary>
    Function point_in_TIN(ByVal i As Integer) As Boolean
        Return Main.point_inside_boundary(i, s_tin)
    End Function

    ''' <summary>
    ''' True when triangle i of the TIN being edited has its centroid inside that TIN's edge ring.
    ''' </summary>
    Function triangle_inside_boundary(ByVal i As Integer) As Boolean
        Return Main.triangle_inside_boundary(s_tin, s_tin, i)
    End Function

    ''' <summary>
    ''' Boundary mode: the destination list holds the TIN's edge ring in order, to be reordered,
    ''' added to or cut before trimming.
    ''' </summary>
    Sub load_TIN_boundary()
        Button_TIN_add.Text = "Add Pt"
        Button_TIN_del.Text = "Del Pt"
        ListView_TIN_destination.BeginUpdate()
        ListView_TIN_destination.Items.Clear()
        For i As Integer = 0 To TIN_info_array(s_tin).Ubound_edge_points
            lv_item = ListView_TIN_destination.Items.Add(cs_array(TIN_info_array(s_tin)(i)).ToString)
            lv_item.SubItems.Add(Str(TIN_info_array(s_tin)(i)))
        Next
        ListView_TIN_destination.EndUpdate()
        check_for_closure()
    End Sub

    ''' <summary>
    ''' The ring closes from its last point back to its first, so three points make a boundary.
    ''' </summary>
    Sub check_for_closure()
        Button_trim.Enabled = ListView_TIN_destination.Items.Count >= 3
    End Sub

#End Region

#Region "Curve tab"

    ''' <summary>
    ''' Lists the job's curves; after the first visit only a new curve reloads the list.
    ''' </summary>
    Sub set_up_curves()
        If curves_loaded And Not new_curve Then Exit Sub
        If Not curves_loaded Then CB_Curve_points.SelectedIndex = 0
        curves_loaded = True
        curves_load()
    End Sub

    Sub curves_load()
        ListView_Curve.BeginUpdate()
        ListView_Curve.Clear()
        ListView_Curve.View = View.Details
        ListView_Curve.Columns.Add("Curve Name", 240, HorizontalAlignment.Left)
        For i As Integer = 0 To cs_curves_array.UBound
            lv_item = ListView_Curve.Items.Add(cs_curves_array(i).name)
            lv_item.SubItems.Add(Str(i))
        Next
        ListView_Curve.EndUpdate()
        ' The rebuilt list has no selection.
        s_cur = -1
        new_curve = False
        load_curve_data()
    End Sub

    ''' <summary>
    ''' Shows the selected curve: its name, delta, radius, tangent and arc lengths, the centre, PC,
    ''' PT and PI, and how many job points lie on it.
    ''' </summary>
    Sub load_curve_data()
        Dim fmt As String = "#0." & job.dec_string
        Dim shown As Boolean = s_cur <> -1 AndAlso s_cur <= cs_curves_array.UBound
        TextBox17.Enabled = shown
        GroupBox14.Enabled = shown
        loading = True
        If Not shown Then
            TextBox17.Clear()
            Dim lbl() As Label = {Label43, Label83, Label87, Label88, Label40, Label41, Label53, Label57, Label72, Label76, Label77, Label81, Label84}
            For i As Integer = 0 To UBound(lbl)
                lbl(i).Text = ""
            Next
        Else
            With cs_curves_array(s_cur)
                Dim radius As Double = curve_radius(s_cur)
                TextBox17.Text = .name
                Label43.Text = convert_to_text(.degree, e_directiontype.HMS)
                Label83.Text = Format(radius, fmt)
                Label87.Text = Format(radius * Math.Tan(.degree * Math.PI / 360), fmt)
                Label88.Text = Format(radius * .degree * Math.PI / 180, fmt)
                Label40.Text = Format(.center.north, fmt) : Label41.Text = Format(.center.east, fmt)
                Label53.Text = Format(.pc.north, fmt) : Label57.Text = Format(.pc.east, fmt)
                Label72.Text = Format(.pt.north, fmt) : Label76.Text = Format(.pt.east, fmt)
                Label77.Text = Format(.pi.north, fmt) : Label81.Text = Format(.pi.east, fmt)
            End With
            Dim on_curve As Integer = 0
            For i As Integer = 0 To cs_array.UBound
                If point_on_curve(i, s_cur) Then on_curve += 1
            Next
            Label84.Text = Str(on_curve).Trim & " job points are on this curve"
        End If
        loading = False
    End Sub

    Private Function curve_radius(ByVal c As Integer) As Double
        With cs_curves_array(c)
            Return Math.Sqrt((.pc.north - .center.north) ^ 2 + (.pc.east - .center.east) ^ 2)
        End With
    End Function

    ''' <summary>
    ''' A curve's point is one made from a curve that sits on its centre or PI or on its circle.
    ''' </summary>
    Private Function point_on_curve(ByVal i As Integer, ByVal c As Integer) As Boolean
        Const tolerance As Double = 0.001
        If cs_array(i).origion <> origion_type.curve Then Return False
        With cs_curves_array(c)
            Dim from_center As Double = Math.Sqrt((cs_array(i).north - .center.north) ^ 2 + (cs_array(i).east - .center.east) ^ 2)
            Dim from_pi As Double = Math.Sqrt((cs_array(i).north - .pi.north) ^ 2 + (cs_array(i).east - .pi.east) ^ 2)
            Return from_center < tolerance Or from_pi < tolerance Or Math.Abs(from_center - curve_radius(c)) < tolerance
        End With
    End Function

    Private Sub ListView_Curve_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView_Curve.SelectedIndexChanged
        If ListView_Curve.SelectedItems.Count = 0 Then
            s_cur = -1
        Else
            s_cur = CInt(ListView_Curve.SelectedItems(0).SubItems(1).Text)
        End If
        load_curve_data()
    End Sub

    Private Sub TextBox17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.GotFocus
        TextBox17.SelectAll()
    End Sub

    ''' <summary>
    ''' Renames the curve; a name another curve has is refused and the row shows "Duplicate Name".
    ''' </summary>
    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        If loading Or s_cur = -1 Then Exit Sub
        Dim row As ListViewItem = ListView_Curve.SelectedItems(0)
        For i As Integer = 0 To cs_curves_array.UBound
            If i <> s_cur AndAlso cs_curves_array(i).name = TextBox17.Text Then
                Beep()
                row.Text = "Duplicate Name"
                Exit Sub
            End If
        Next
        cs_curves_array(s_cur).name = TextBox17.Text
        row.Text = TextBox17.Text
        main_form.load_curves()
        file_status = e_file_status.open_dirty
    End Sub

    ''' <summary>
    ''' Adds the checked key points, then points on the arc every 30, 15, 5 or 1 degrees from the PC,
    ''' as new job points under the next numbers. Arc points take their elevation between the PC's
    ''' and the PT's.
    ''' </summary>
    Private Sub Button_Save_Curve_points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Save_Curve_points.Click
        If s_cur = -1 Then Exit Sub
        Dim steps() As Double = {0, 30, 15, 5, 1}
        Dim c As c_curve = cs_curves_array(s_cur)
        If CB_Center.Checked Then save_curve_point(c.center, c.name & " Center")
        If CB_PC.Checked Then save_curve_point(c.pc, c.name & " PC")
        If CB_PT.Checked Then save_curve_point(c.pt, c.name & " PT")
        If CB_PI.Checked Then save_curve_point(c.pi, c.name & " PI")
        Dim stp As Double = steps(Math.Max(CB_Curve_points.SelectedIndex, 0))
        If stp > 0 Then
            Dim radius As Double = curve_radius(s_cur)
            Dim az_pc As Double = xy_xy_to_angle(c.center.east, c.center.north, c.pc.east, c.pc.north)
            Dim swept As Double = stp
            Do While swept < c.degree
                Dim pt As New c_point
                Dim az As Double = degrees_to_radians(az_pc + swept)
                pt.north = c.center.north + Math.Cos(az) * radius
                pt.east = c.center.east + Math.Sin(az) * radius
                pt.elevation = c.pc.elevation + (c.pt.elevation - c.pc.elevation) * swept / c.degree
                If Not save_curve_point(pt, c.name & " " & Format(swept, "0.#") & Chr(176)) Then Exit Do
                swept += stp
            Loop
        End If
        point_changed = True
        file_status = e_file_status.open_dirty
        load_curve_data()
    End Sub

    Private Function save_curve_point(ByVal src As c_point, ByVal comment As String) As Boolean
        Dim pt As New c_point
        pt.north = src.north
        pt.east = src.east
        pt.elevation = src.elevation
        pt.comment = comment
        Return Main.save_one(pt, origion_type.curve)
    End Function

    ''' <summary>
    ''' Deletes the job points that lie on the selected curve, from the last one down.
    ''' </summary>
    Private Sub Button_Remove_Curve_points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Remove_Curve_points.Click
        If s_cur = -1 Or cs_array.UBound = -1 Then Exit Sub
        ProgressBar7.Maximum = cs_array.UBound
        For i As Integer = cs_array.UBound To 0 Step -1
            If point_on_curve(i, s_cur) Then Edit_dialog.delete_point(i)
            ProgressBar7.Value = Math.Min(i, ProgressBar7.Maximum)
        Next
        ProgressBar7.Value = 0
        point_changed = True
        file_status = e_file_status.open_dirty
        load_curve_data()
    End Sub

#End Region

End Class
