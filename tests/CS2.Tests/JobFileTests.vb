''' <summary>
''' Job files: Save and Open through the File menu, last-used files, New and the job editor, run on
''' the main form as the program joins them. Tests begin behind the activation check.
''' </summary>
Public Class JobFileTests
    Private Shared ReadOnly folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "cs2_jobfile_tests")

    Shared Sub New()
        System.IO.Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Builds a handler for the New dialog. Each radio button's Checked takes the result of
    ''' comparing kind with its own value, so only the matching button is left checked. The handler
    ''' then types height and width into the text boxes and presses OK. The cast fails with
    ''' InvalidCastException if the form handed in is not a New_type.
    ''' </summary>
    Private Shared Function choose(ByVal kind As e_new_job, ByVal height As String, ByVal width As String) As Action(Of Windows.Forms.Form)
        Return Sub(f)
                   Dim dlg As New_type = CType(f, New_type)
                   dlg.RB_zero_points.Checked = kind = e_new_job.zero_points
                   dlg.RB_one_point.Checked = kind = e_new_job.one_point
                   dlg.RB_four_points.Checked = kind = e_new_job.four_points
                   dlg.TextBox_height.Text = height
                   dlg.TextBox_width.Text = width
                   ' As the New test shows, choose(four_points, "100", "250") yields a fourth
                   ' point 100 north and 250 east of the job defaults.
                   dlg.OK_Button.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Two of every kind of item, each field with its own value.
    ''' </summary>
    Private Shared Sub fill_job()
        ' The header values are picked to expose loss in a save and read. Notes holds CR LF, a tab
        ' and a literal backslash-n. default_east carries a full-precision double. aerial_back has
        ' alpha 128, so a file that dropped alpha would not match.
        With globals.job
            .project_name = "Lot 7" : .project_owner = "A. Owner" : .notes = "line one" & vbCrLf & "tab" & vbTab & "\n"
            .data_collector_file = "dc.raw" : .ASCII_full_fn = "C:\jobs\lot7.asc" : .units = e_unittype.Meters
            .dec_place = 4 : .angle_type = e_directiontype.Bearing : .next_number = 23
            .default_north = 1001.5 : .default_east = 5131.8682381566005 : .default_elev = 99.5 : .contour_interval = 0.5
            .pen_width = 150 : .mouse_sensitivity = 5
            .color.job = Drawing.Color.Teal : .color.selected = Drawing.Color.Orange : .color.highlight = Drawing.Color.Gold
            .color.foresight = Drawing.Color.Pink : .color.backsight = Drawing.Color.Navy : .color.temp = Drawing.Color.Silver
            .color.aerial_back = Drawing.Color.FromArgb(128, 1, 2, 3)
        End With
        ' An upper bound of 1 makes indices 0 and 1 valid in each collection; the loop below fills
        ' both. Comments use a separate count and a ReDim'd array instead.
        globals.cs_array.UBound = 1
        globals.feature_array.UBound = 1
        globals.terrain_array.UBound = 1
        globals.TIN_array.UBound = 1
        globals.TIN_info_array.UBound = 1
        globals.cs_curves_array.UBound = 1
        globals.dim_array.UBound = 1
        globals.comment_upperbound = 1
        ReDim globals.comments(1)
        For i As Integer = 0 To 1
            fill_point(globals.cs_array(i), i)
            Dim f As c_feature = globals.feature_array(i)
            ' Both enum fields are the base member plus or minus the index. The two boolean flags
            ' are opposite for the two features, so a swapped or dropped flag shows up.
            f.name = "F" & i : f.type = e_feature_type.profile_plane + i : f.used_as_boundry = i = 1
            f.auto_bounds = i = 0 : f.upper_bound = 120 + i : f.lower_bound = 80 - i
            f.horizontal_scale = 20 + i : f.vertical_scale = 2 + i
            ' Each feature gets two boundary names and types and two sections, all indexed by b.
            f.UBound_boundrys = 1 : f.UBound_sections = 1
            For b As Integer = 0 To 1
                f.set_boundry_name(b, "B" & i & b) : f.set_boundry_type(b, e_boundry_type.feature - b)
                Dim s As c_section = f(b)
                ' The planes swap with b: section 0 gets 0 and 1, section 1 gets 1 and 0.
                s.name = "S" & i & b : s.plane_0 = b : s.plane_1 = 1 - b : s.cl_point = i
                For k As Integer = 0 To 1
                    Dim bd As c_boundry = s(k)
                    ' Area varies with all three indices; for example i=1, b=0, k=1 gives 10.25*3
                    ' = 30.75. A perimeter of 1/3 + k has no exact binary form, so the exact
                    ' compare later needs full double precision in the file.
                    bd.closed_boundry = k = 1 : bd.area = 10.25 * (i + b + k + 1) : bd.perimeter = 1 / 3 + k
                    ' Alpha 200 with red, green and blue taken from the indices gives each
                    ' boundary its own color and checks that alpha survives.
                    bd.station_offset = 2.5 * k : bd.pen_width = 3 + k : bd.color = Drawing.Color.FromArgb(200, i, b, k)
                    ' hatch is k-1, so the first boundary saves a negative value (-1). Each
                    ' boundary holds two points.
                    bd.hatch = k - 1 : bd.UBound_points = 1
                    ' Point 0 of each boundary is a plain point and point 1 a curve segment
                    ' (curve_CW + i). Their indices swap with k.
                    bd(0).segment = e_feature_point_type.point : bd(0).index = k
                    bd(1).segment = e_feature_point_type.curve_CW + i : bd(1).index = 1 - k
                Next
            Next
            ' Each terrain holds two entries: 0 then 1 for the first terrain, 1 then 0 for the
            ' second.
            globals.terrain_array(i).name = "T" & i : globals.terrain_array(i).UBound_points = 1
            globals.terrain_array(i)(0) = i : globals.terrain_array(i)(1) = 1 - i
            Dim t As c_TIN = globals.TIN_array(i)
            t.name = "TIN" & i : t.color = Drawing.Color.Green : t.line_width = 2 + i : t.shade = 7 + i
            ' An upper bound of 2 gives three TIN entries, the last equal to i.
            t.U_bound_points = 2 : t(0) = 0 : t(1) = 1 : t(2) = i
            Dim info As c_TIN_info = globals.TIN_info_array(i)
            info.elev_max = 110.5 + i : info.elev_min = 90.25 - i
            ' Two edge points and three default edge points, the last of each depending on i.
            info.Ubound_edge_points = 1 : info(0) = 1 : info(1) = i
            info.Ubound_default_edge_points = 2
            info.set_default_edge_points(0, 0) : info.set_default_edge_points(1, 1) : info.set_default_edge_points(2, i)
            info.Ubound_triangle = 1
            info.get_triangle(0).vertex_0 = 0 : info.get_triangle(0).vertex_1 = 1 : info.get_triangle(0).vertex_2 = 2
            info.get_triangle(1).vertex_0 = 2 : info.get_triangle(1).vertex_1 = i : info.get_triangle(1).vertex_2 = 0
            ' The first triangle is always marked needed; the second only for i = 1.
            info.get_triangle(0).needed = True : info.get_triangle(1).needed = i = 1
            Dim c As c_curve = globals.cs_curves_array(i)
            c.name = "C" & i : c.degree = 12.345 + i : c.color = Drawing.Color.Purple
            ' The curve's four points use offsets 10, 20, 30 and 40 plus i, so every point has its
            ' own number and coordinates. check_point recomputes the same offsets.
            fill_point(c.pc, 10 + i) : fill_point(c.pt, 20 + i) : fill_point(c.pi, 30 + i) : fill_point(c.center, 40 + i)
            Dim d As Dimension.c_dimension = globals.dim_array(i)
            ' Type and form step in opposite directions from their base members. Only the first
            ' dimension is visible. point_3 = i-1, so the first dimension stores -1.
            d.type = Dimension.e_dim_type.angle + i : d.form = Dimension.e_dim_form.profile - i : d.visible = i = 0
            d.point_1 = 0 : d.point_2 = 1 : d.point_3 = i - 1 : d.north = 1010.1 + i : d.east = 5010.2 + i
            d.elev = 101.3 + i : d.text = "Dim" & vbTab & i : d.text_angle = 33.3 + i : d.offset = 12 + i
            d.offset_dir = Dimension.e_dim_offset_dir.inside + i : d.decimal_places = 1 + i : d.color = Drawing.Color.Brown
            d.current_feature = i : d.station = 3 + i
            ' Only the first dimension gets a font: Arial Narrow, 16 point, bold, GDI charset 1.
            ' The second gets Nothing, so the file must carry both a font and the lack of one.
            d.font = If(i = 0, New Drawing.Font("Arial Narrow", 16, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(1, Byte)), Nothing)
            ' Each comment includes a backslash path fragment.
            globals.comments(i) = "Comment " & i & " C:\x"
        Next
        ' Runs last, once every point has its final coordinates.
        calc_CS_bounds()
    End Sub

    Private Shared Sub fill_point(ByVal p As c_point, ByVal i As Integer)
        ' In VB, / always yields a Double, so i/3 and i/7 give repeating fractions; for i=1, north
        ' is 1000.333… and east 4999.857…. The comment ends in a tab and a backslash.
        p.number = 100 + i : p.north = 1000 + i / 3 : p.east = 5000 - i / 7 : p.elevation = 100.125 + i
        p.origion = origion_type.parallel - i : p.comment = "P" & i & vbTab & "\"
    End Sub

    Private Shared Sub check_point(ByVal p As c_point, ByVal i As Integer)
        ' The same expressions are recomputed and compared exactly, so any rounding in the stored
        ' coordinates fails here.
        Assert.Equal(100 + i, p.number) : Assert.Equal(1000 + i / 3, p.north) : Assert.Equal(5000 - i / 7, p.east)
        Assert.Equal(100.125 + i, p.elevation) : Assert.Equal(origion_type.parallel - i, p.origion)
        Assert.Equal("P" & i & vbTab & "\", p.comment)
    End Sub

    ''' <summary>
    ''' Mirrors fill_job field by field, so a value the save or the read loses fails the test.
    ''' </summary>
    Private Shared Sub check_job()
        With globals.job
            Assert.Equal("Lot 7", .project_name) : Assert.Equal("A. Owner", .project_owner)
            Assert.Equal("line one" & vbCrLf & "tab" & vbTab & "\n", .notes) : Assert.Equal("dc.raw", .data_collector_file)
            Assert.Equal("C:\jobs\lot7.asc", .ASCII_full_fn) : Assert.Equal(e_unittype.Meters, .units)
            Assert.Equal(4, .dec_place) : Assert.Equal(e_directiontype.Bearing, .angle_type) : Assert.Equal(23, .next_number)
            Assert.Equal(1001.5, .default_north) : Assert.Equal(5131.8682381566005, .default_east) : Assert.Equal(99.5, .default_elev)
            Assert.Equal(0.5, .contour_interval) : Assert.Equal(150, .pen_width) : Assert.Equal(5, .mouse_sensitivity)
            ' Colors are compared as ARGB integers, because Color equality also compares how a
            ' color was made (a named Teal differs from FromArgb of the same value). Packing all
            ' seven into arrays checks them in one assertion.
            Assert.Equal(New Integer() {Drawing.Color.Teal.ToArgb, Drawing.Color.Orange.ToArgb, Drawing.Color.Gold.ToArgb, Drawing.Color.Pink.ToArgb, Drawing.Color.Navy.ToArgb, Drawing.Color.Silver.ToArgb, Drawing.Color.FromArgb(128, 1, 2, 3).ToArgb},
                         New Integer() { .color.job.ToArgb, .color.selected.ToArgb, .color.highlight.ToArgb, .color.foresight.ToArgb, .color.backsight.ToArgb, .color.temp.ToArgb, .color.aerial_back.ToArgb})
        End With
        Assert.Equal(1, globals.cs_array.UBound) : Assert.Equal(1, globals.feature_array.UBound)
        Assert.Equal(1, globals.terrain_array.UBound) : Assert.Equal(1, globals.TIN_array.UBound)
        Assert.Equal(1, globals.TIN_info_array.UBound) : Assert.Equal(1, globals.cs_curves_array.UBound)
        Assert.Equal(1, globals.dim_array.UBound) : Assert.Equal(1, globals.comment_upperbound)
        For i As Integer = 0 To 1
            check_point(globals.cs_array(i), i)
            Dim f As c_feature = globals.feature_array(i)
            Assert.Equal("F" & i, f.name) : Assert.Equal(e_feature_type.profile_plane + i, f.type)
            Assert.Equal(i = 1, f.used_as_boundry) : Assert.Equal(i = 0, f.auto_bounds) : Assert.Equal(120.0 + i, f.upper_bound)
            Assert.Equal(80.0 - i, f.lower_bound) : Assert.Equal(20.0 + i, f.horizontal_scale) : Assert.Equal(2.0 + i, f.vertical_scale)
            Assert.Equal(1, f.UBound_boundrys) : Assert.Equal(1, f.UBound_sections)
            For b As Integer = 0 To 1
                Assert.Equal("B" & i & b, f.get_boundry_name(b)) : Assert.Equal(e_boundry_type.feature - b, f.get_boundry_type(b))
                Dim s As c_section = f(b)
                Assert.Equal("S" & i & b, s.name) : Assert.Equal(b, s.plane_0) : Assert.Equal(1 - b, s.plane_1)
                ' Each section is also expected to report two boundaries, though fill_job never
                ' sets that count on a section.
                Assert.Equal(i, s.cl_point) : Assert.Equal(1, s.UBound_boundrys)
                For k As Integer = 0 To 1
                    Dim bd As c_boundry = s(k)
                    Assert.Equal(k = 1, bd.closed_boundry) : Assert.Equal(10.25 * (i + b + k + 1), bd.area)
                    Assert.Equal(1 / 3 + k, bd.perimeter) : Assert.Equal(2.5 * k, bd.station_offset) : Assert.Equal(3 + k, bd.pen_width)
                    Assert.Equal(Drawing.Color.FromArgb(200, i, b, k).ToArgb, bd.color.ToArgb) : Assert.Equal(k - 1, bd.hatch)
                    Assert.Equal(1, bd.UBound_points)
                    Assert.Equal(e_feature_point_type.point, bd(0).segment) : Assert.Equal(k, bd(0).index)
                    Assert.Equal(e_feature_point_type.curve_CW + i, bd(1).segment) : Assert.Equal(1 - k, bd(1).index)
                Next
            Next
            Assert.Equal("T" & i, globals.terrain_array(i).name) : Assert.Equal(1, globals.terrain_array(i).UBound_points)
            Assert.Equal(i, globals.terrain_array(i)(0)) : Assert.Equal(1 - i, globals.terrain_array(i)(1))
            Dim t As c_TIN = globals.TIN_array(i)
            Assert.Equal("TIN" & i, t.name) : Assert.Equal(Drawing.Color.Green.ToArgb, t.color.ToArgb) : Assert.Equal(2 + i, t.line_width)
            Assert.Equal(7 + i, t.shade) : Assert.Equal(2, t.U_bound_points)
            Assert.Equal(0, t(0)) : Assert.Equal(1, t(1)) : Assert.Equal(i, t(2))
            Dim info As c_TIN_info = globals.TIN_info_array(i)
            Assert.Equal(110.5 + i, info.elev_max) : Assert.Equal(90.25 - i, info.elev_min)
            Assert.Equal(1, info.Ubound_edge_points) : Assert.Equal(1, info(0)) : Assert.Equal(i, info(1))
            Assert.Equal(2, info.Ubound_default_edge_points) : Assert.Equal(0, info.get_default_edge_points(0))
            Assert.Equal(1, info.get_default_edge_points(1)) : Assert.Equal(i, info.get_default_edge_points(2))
            Assert.Equal(1, info.Ubound_triangle)
            ' Each triangle's three vertices are packed into an array and compared at once.
            Assert.Equal({0, 1, 2}, {info.get_triangle(0).vertex_0, info.get_triangle(0).vertex_1, info.get_triangle(0).vertex_2})
            Assert.Equal({2, i, 0}, {info.get_triangle(1).vertex_0, info.get_triangle(1).vertex_1, info.get_triangle(1).vertex_2})
            Assert.True(info.get_triangle(0).needed) : Assert.Equal(i = 1, info.get_triangle(1).needed)
            Dim c As c_curve = globals.cs_curves_array(i)
            Assert.Equal("C" & i, c.name) : Assert.Equal(12.345 + i, c.degree) : Assert.Equal(Drawing.Color.Purple.ToArgb, c.color.ToArgb)
            check_point(c.pc, 10 + i) : check_point(c.pt, 20 + i) : check_point(c.pi, 30 + i) : check_point(c.center, 40 + i)
            Dim d As Dimension.c_dimension = globals.dim_array(i)
            Assert.Equal(Dimension.e_dim_type.angle + i, d.type) : Assert.Equal(Dimension.e_dim_form.profile - i, d.form)
            Assert.Equal(i = 0, d.visible) : Assert.Equal(0, d.point_1) : Assert.Equal(1, d.point_2) : Assert.Equal(i - 1, d.point_3)
            Assert.Equal(1010.1 + i, d.north) : Assert.Equal(5010.2 + i, d.east) : Assert.Equal(101.3 + i, d.elev)
            Assert.Equal("Dim" & vbTab & i, d.text) : Assert.Equal(33.3 + i, d.text_angle) : Assert.Equal(12 + i, d.offset)
            Assert.Equal(Dimension.e_dim_offset_dir.inside + i, d.offset_dir) : Assert.Equal(1 + i, d.decimal_places)
            Assert.Equal(Drawing.Color.Brown.ToArgb, d.color.ToArgb) : Assert.Equal(i, d.current_feature) : Assert.Equal(3 + i, d.station)
            Assert.Equal("Comment " & i & " C:\x", globals.comments(i))
        Next
        ' The font is checked outside the loop since only the first dimension has one.
        ' OriginalFontName is the name asked for, so the check holds even if another face is
        ' substituted.
        Dim fnt As Drawing.Font = globals.dim_array(0).font
        Assert.Equal("Arial Narrow", fnt.OriginalFontName) : Assert.Equal(16.0F, fnt.Size) : Assert.Equal(Drawing.FontStyle.Bold, fnt.Style)
        Assert.Equal(Drawing.GraphicsUnit.Point, fnt.Unit) : Assert.Equal(CByte(1), fnt.GdiCharSet)
        ' The second dimension's missing font must come back as Nothing.
        Assert.Null(globals.dim_array(1).font)
    End Sub

    <Fact>
    Public Sub Save_then_open_from_the_file_list_gives_back_the_same_job()
        Dim frm As Main = start_main(e_activation.demo)
        Try
            Dim fn As String = System.IO.Path.Combine(folder, "round trip.CS2")
            ' File.Delete does nothing when the file is absent, so the later Exists check reflects
            ' only this run.
            System.IO.File.Delete(fn)
            fill_job()
            globals.job.CS_full_fn = fn
            ' Marks the job as changed, so Save has work to do.
            globals.file_status = e_file_status.open_dirty
            ' At the demo level Save returns at once.
            frm.menu_Save.PerformClick()
            ' At the demo level no file is written.
            Assert.False(System.IO.File.Exists(fn))

            ' At the full level Save writes the file and marks the job clean. The job name becomes
            ' the file name with its extension, and the path becomes the first last-used entry.
            ' Only the first last-used menu item is shown.
            globals.job.Activation_Level = e_activation.full
            frm.menu_Save.PerformClick()
            Assert.Equal(e_file_status.open_clean, globals.file_status)
            Assert.Equal("round trip.CS2", globals.job.name)
            Assert.Equal(fn, Global.CS2.My.Settings.LUF1)
            Assert.True(frm.menu_luf1.Available)
            Assert.False(frm.menu_luf2.Available)

            ' Reading through the last-used item brings back every field. The tree puts the
            ' project name three levels down and the count as " 2 Points", with a leading space.
            ' The comment list shows both comments.
            frm.menu_luf1.PerformClick()
            check_job()
            Assert.Equal(fn, globals.job.CS_full_fn)
            Assert.Equal("round trip.CS2", globals.job.name)
            Assert.Equal("Lot 7", frm.TreeView1.Nodes(0).Nodes(0).Nodes(0).Text)
            Assert.Equal(" 2 Points", frm.TreeView1.Nodes(0).Nodes(3).Text)
            Assert.Equal(2, frm.Listbox_Comment.Items.Count)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("x,1000,5000,100,not a job")>
    <InlineData("CS2 job file|1/job|1/project_name|Half/points|3/1|1000|5000|100|0|only one")>
    Public Sub A_file_that_is_not_a_job_gives_a_message_and_an_empty_job(ByVal content As String)
        ' The three contents are an empty file, a comma-separated line, and a job text whose
        ' points section gives 3 but holds one row. Before writing, '|' becomes a tab and '/' a
        ' line feed.
        Dim frm As Main = start_main(e_activation.full)
        Try
            Dim fn As String = System.IO.Path.Combine(folder, "not a job.CS2")
            System.IO.File.WriteAllText(fn, content.Replace("|", vbTab).Replace("/", vbLf))
            ' The path is opened directly. One message is expected, and the job is left empty: no
            ' points, no name, no path, status none. The path is not added to the last-used list.
            frm.open_luf(fn)
            Assert.Single(seen)
            Assert.Equal(-1, globals.cs_array.UBound)
            Assert.Equal("", globals.job.project_name)
            Assert.Equal("", globals.job.CS_full_fn)
            Assert.Equal(e_file_status.none, globals.file_status)
            Assert.Equal("", Global.CS2.My.Settings.LUF1)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Theory>
    <InlineData(e_new_job.zero_points, -1, 1)>
    <InlineData(e_new_job.one_point, 0, 2)>
    <InlineData(e_new_job.four_points, 3, 5)>
    Public Sub New_builds_the_job_chosen_in_the_dialog(ByVal kind As e_new_job, ByVal ubound As Integer, ByVal next_number As Integer)
        Dim frm As Main = start_main(e_activation.demo)
        Try
            fill_job()
            ' Loads the two comments into the list box, so the later count of zero shows that New
            ' cleared it.
            frm.load_comment_listbox()
            globals.file_status = e_file_status.open_dirty
            ' At the demo level the changed job is dropped without asking.
            pending.Enqueue(choose(kind, "100", "250"))
            frm.menu_New.PerformClick()
            ' Only the New dialog appears, with no prompt about unsaved work.
            Assert.Equal({"New Job"}, seen)
            Assert.Equal(0, frm.Listbox_Comment.Items.Count)
            ' From the data rows: zero points gives upper bound -1 and next number 1, one point
            ' gives 0 and 2, four points gives 3 and 5. The next number is one past the count of
            ' points made.
            Assert.Equal(ubound, globals.cs_array.UBound)
            Assert.Equal(next_number, globals.job.next_number)
            Assert.Equal(-1, globals.feature_array.UBound)
            Assert.Equal("Unnamed Project", globals.job.project_name)
            ' The fourth point is numbered 4. It sits height north and width east of the defaults,
            ' and east_range equals the width, 250.
            If kind = e_new_job.four_points Then
                Assert.Equal(4, globals.cs_array(3).number)
                Assert.Equal(globals.job.default_north + 100, globals.cs_array(3).north)
                Assert.Equal(globals.job.default_east + 250, globals.cs_array(3).east)
                Assert.Equal(250.0, globals.east_range)
            End If
            ' A single point is listed as "1 Point", singular, with no leading space, unlike " 2
            ' Points" above.
            If kind = e_new_job.one_point Then Assert.Equal("1 Point", frm.TreeView1.Nodes(0).Nodes(3).Text)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Cancel_in_New_leaves_the_job_as_it_was()
        ' At the full level a changed job raises the unsaved-work message. The queued handlers
        ' answer No and then cancel the New dialog, in that order. The job stays as filled and
        ' still marked changed.
        Dim frm As Main = start_main(e_activation.full)
        Try
            fill_job()
            globals.file_status = e_file_status.open_dirty
            pending.Enqueue(click("No"))
            pending.Enqueue(Sub(f) CType(f, New_type).Cancel_Button.PerformClick())
            frm.menu_New.PerformClick()
            Assert.Equal({"Current work is not Saved", "New Job"}, seen)
            Assert.Equal(1, globals.cs_array.UBound)
            Assert.Equal("Lot 7", globals.job.project_name)
            Assert.Equal(e_file_status.open_dirty, globals.file_status)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job_editor_settings_are_saved_with_the_job_and_shown_again()
        Dim frm As Main = start_main(e_activation.full)
        Try
            Dim fn As String = System.IO.Path.Combine(folder, "editor.CS2")
            ' Opening the editor puts the form in globals.job_editor_form, where the test reaches
            ' its controls.
            frm.menu_JobEditor.PerformClick()
            Dim ed As Job_Editor = globals.job_editor_form
            ed.TextBox1.Text = "Site A"
            ed.TextBox3.Text = "B. Owner"
            ed.TextBox4.Text = "first" & vbCrLf & "second"
            ed.RB_Meters.Checked = True
            ed.CB_Decimal_Place.SelectedIndex = 3
            ' Index 2 of the angle style list reads back as "Degree Minute Second" after the
            ' reopen.
            ed.CB_Angle_Style.SelectedIndex = 2
            ' The third tab is selected before Dark_theme is pressed. After reopening, the theme
            ' shows as Label5 white and Label11 black.
            ed.TabControl1.SelectedIndex = 2
            ed.Dark_theme.PerformClick()
            ' The path is set without marking the job changed; at the full level Save still writes
            ' it.
            globals.job.CS_full_fn = fn
            frm.menu_Save.PerformClick()

            ' Reopening through the file list closes the editor, so the global is Nothing. Notes
            ' appear in the tree one node per line, the second node holding "second".
            frm.menu_luf1.PerformClick()
            Assert.Null(globals.job_editor_form)
            Assert.Equal("B. Owner", globals.job.project_owner)
            Assert.Equal("second", frm.TreeView1.Nodes(0).Nodes(2).Nodes(1).Text)
            frm.menu_JobEditor.PerformClick()
            ed = globals.job_editor_form
            Assert.Equal("Site A", ed.TextBox1.Text)
            Assert.Equal("first" & vbCrLf & "second", ed.TextBox4.Text)
            Assert.True(ed.RB_Meters.Checked)
            Assert.Equal(3, ed.CB_Decimal_Place.SelectedIndex)
            Assert.Equal("Degree Minute Second", ed.CB_Angle_Style.Text)
            Assert.Equal(Drawing.Color.White.ToArgb, ed.Label5.BackColor.ToArgb)
            Assert.Equal(Drawing.Color.Black.ToArgb, ed.Label11.BackColor.ToArgb)
        Finally
            close_main(frm)
        End Try
    End Sub

    ''' <summary>
    ''' Under Mono the menu's combo box never loses focus, so the pick radius follows the choice
    ''' itself; opening the Edit menu again shows the radius chosen.
    ''' </summary>
    <Fact>
    Public Sub Mouse_to_Point_takes_the_pixels_chosen_at_once()
        Dim frm As Main = show_main()
        Try
            frm.menu_Edit.PerformClick()
            ' The pick list starts at index 2. Choosing index 4 sets the sensitivity to 5 at once,
            ' and reopening the Edit menu keeps both.
            Assert.Equal(2, frm.menu_Mouse_to_Point.SelectedIndex)
            frm.menu_Mouse_to_Point.SelectedIndex = 4
            Assert.Equal(5, globals.job.mouse_sensitivity)
            frm.menu_Edit.PerformClick()
            Assert.Equal(4, frm.menu_Mouse_to_Point.SelectedIndex)
            Assert.Equal(5, globals.job.mouse_sensitivity)
        Finally
            close_main(frm)
        End Try
    End Sub

    ''' <summary>
    ''' Under Mono an Enter in Notes is a line feed alone. Timer1 ticks a second after typing.
    ''' </summary>
    <Fact>
    Public Sub Job_editor_text_reaches_the_tree_when_typing_pauses()
        Dim frm As Main = start_main(e_activation.demo)
        Try
            frm.menu_JobEditor.PerformClick()
            Dim ed As Job_Editor = globals.job_editor_form
            ed.TextBox1.Text = "Site B"
            ed.TextBox4.Text = "A" & vbLf & "B" & vbLf
            ' OnTick is protected, so it is called by reflection; this fires Tick at once instead
            ' of waiting for the timer.
            GetType(Windows.Forms.Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ed.Timer1, New Object() {EventArgs.Empty})
            frm.refresh_views()
            Assert.Equal("Site B", frm.TreeView1.Nodes(0).Nodes(0).Nodes(0).Text)
            Dim notes As Windows.Forms.TreeNodeCollection = frm.TreeView1.Nodes(0).Nodes(2).Nodes
            ' Notes of "A", LF, "B", LF give two nodes; the trailing line feed adds no empty third
            ' node.
            Assert.Equal(2, notes.Count)
            Assert.Equal("B", notes(1).Text)
            ' Closed before the tick.
            ed.TextBox3.Text = "C. Owner"
            ed.Close()
            frm.refresh_views()
            ' The owner typed just before Close still reaches the tree, though the timer never
            ' ticked.
            Assert.Equal("C. Owner", frm.TreeView1.Nodes(0).Nodes(1).Nodes(0).Text)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job_editor_decimals_and_angle_style_reach_its_previews_and_the_COGO_panel()
        Dim frm As Main = start_main(e_activation.demo)
        Try
            ' A four-point job 100 by 200 is built, the aerial view opened and point 1 clicked.
            ' This gives the editor previews and the COGO panel something to show.
            pending.Enqueue(choose(e_new_job.four_points, "100", "200"))
            frm.menu_New.PerformClick()
            frm.menu_AerialView.PerformClick()
            frm.clicked_point(Windows.Forms.MouseButtons.Left, 1, aerial_view_form)
            frm.menu_JobEditor.PerformClick()
            Dim ed As Job_Editor = globals.job_editor_form
            ed.CB_Decimal_Place.SelectedIndex = 4
            ed.CB_Angle_Style.SelectedIndex = 2
            frm.refresh_views()
            ' With decimal index 4 and angle style index 2, the previews read "1.3457" and
            ' degrees, minutes and seconds. The panel's Label6 shows four decimals too.
            Assert.Equal("1.3457", ed.Label3.Text)
            Assert.Equal(" 41° 18' 36""", ed.Label4.Text)
            Assert.Equal("1100.0000", frm.Label6.Text)
            ' A new job closes the views and the panel with them: nothing is replayed.
            pending.Enqueue(choose(e_new_job.zero_points, "", ""))
            ' After an empty zero-point job, changing units and refreshing must not raise,
            ' although the earlier views are closed.
            frm.menu_New.PerformClick()
            frm.menu_JobEditor.PerformClick()
            globals.job_editor_form.RB_Meters.Checked = True
            frm.refresh_views()
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub The_file_list_keeps_the_last_four_with_the_latest_on_top()
        Dim frm As Main = start_main(e_activation.full)
        Try
            Dim fn(4) As String
            For k As Integer = 0 To 4
                fn(k) = System.IO.Path.Combine(folder, "job" & k & ".CS2")
                ' Five jobs are written by path through use_passed, each write expected to report
                ' True.
                Assert.True(job_file.cs_write(globals.e_IO_task.use_passed, fn(k)))
            Next
            Assert.True(job_file.cs_read(globals.e_IO_task.use_passed, fn(2)))
            With Global.CS2.My.Settings
                ' The list keeps four entries, newest first. Reading job2 moves it to the top
                ' without a duplicate, and job0, the oldest, is dropped.
                Assert.Equal({fn(2), fn(4), fn(3), fn(1)}, { .LUF1, .LUF2, .LUF3, .LUF4})
            End With
            Assert.True(frm.menu_luf4.Available)
            ' A menu item shows the short form of its path, as made by short_fn.
            Assert.Equal(frm.short_fn(fn(4)), frm.menu_luf2.Text)

            ' Clearing the list empties the settings and hides the first menu item.
            frm.menu_ClearFileList.PerformClick()
            Assert.Equal("", Global.CS2.My.Settings.LUF1)
            Assert.False(frm.menu_luf1.Available)
        Finally
            close_main(frm)
        End Try
    End Sub
End Class
