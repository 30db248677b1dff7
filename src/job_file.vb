''' <summary>
''' The job file (.CS2): plain text with a version line, then one section per array. A section
''' line holds the section's name and its count; each item is one line of tab-separated fields.
''' Activation, sound and the other user settings are not part of a job and are not saved.
''' </summary>
Module job_file
    ''' <summary>
    ''' read_job compares the first field of the first line with this text exactly, so changing it
    ''' makes every earlier job file unreadable.
    ''' </summary>
    Private Const job_file_header As String = "CS2 job file"
    ''' <summary>
    ''' read_job refuses a file whose version field is larger than this number and accepts an equal
    ''' or smaller one.
    ''' </summary>
    Private Const job_file_version As Integer = 1
    Private Const job_file_filter As String = "CS2 job (*.CS2)|*.CS2|All files|*.*"

    ''' <summary>
    ''' Held at module level so put can write without the writer being passed down; cs_write opens
    ''' it and closes it again in its Finally block.
    ''' </summary>
    Private out_file As System.IO.StreamWriter
    Private in_file As System.IO.StreamReader
    ''' <summary>
    ''' Together with field_index this is a read cursor over the current line: next_line fills it
    ''' and each get_ call takes the next field, so the reader must ask for fields in exactly the
    ''' order write_job put them.
    ''' </summary>
    Private fields() As String
    Private field_index As Integer

    ''' <summary>
    ''' Loads a job into the cleared arrays. False on cancel, or after a message when the file is
    ''' not a job file; the job is then left empty.
    ''' </summary>
    Public Function cs_read(ByVal task As e_IO_task, ByVal file_name As String) As Boolean
        ' For any other task the given file_name is used as it stands and no dialog is shown.
        If task = e_IO_task.ask Then
            Dim ofd As New OpenFileDialog()
            ofd.Filter = job_file_filter
            ofd.DefaultExt = ".CS2"
            ofd.CheckFileExists = True
            If ofd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            file_name = ofd.FileName
        End If
        Try
            in_file = New System.IO.StreamReader(file_name)
            ' Any exception from here is handled by the Catch: a missing section, a newer version,
            ' an early end of file, a field that fails to parse, or a line with too few fields.
            read_job()
        Catch exc As Exception
            ' Cleared before the message, so the views never draw a half-read job.
            clear_job_variables()
            MsgBox("Can't open " & file_name & " as a CS2 job" & vbCrLf & exc.Message)
            Return False
        Finally
            ' Runs on success and on failure, so the file is released even when read_job throws
            ' partway through.
            If in_file IsNot Nothing Then in_file.Close()
            in_file = Nothing
        End Try
        ' Reached only after a full read, so a failed load never changes the job's file name or
        ' the recent-files list.
        job.CS_full_fn = file_name
        add_last_used_file(file_name)
        Return True
    End Function

    Public Function cs_write(ByVal task As e_IO_task, ByVal file_name As String) As Boolean
        If task = e_IO_task.ask Then
            Dim sfd As New SaveFileDialog()
            sfd.Filter = job_file_filter
            sfd.DefaultExt = ".CS2"
            sfd.FileName = job.CS_short_fn
            If sfd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
            file_name = sfd.FileName
        End If
        Try
            ' Any exception while writing is reported and makes the call return False, leaving
            ' job.CS_full_fn and the recent-files list unchanged.
            out_file = New System.IO.StreamWriter(file_name)
            write_job()
        Catch exc As Exception
            MsgBox("Can't save " & file_name & vbCrLf & exc.Message)
            Return False
        Finally
            ' Closing also flushes the writer, so lines are only sure to reach the file once this
            ' has run.
            If out_file IsNot Nothing Then out_file.Close()
            out_file = Nothing
        End Try
        job.CS_full_fn = file_name
        add_last_used_file(file_name)
        Return True
    End Function

    ''' <summary>
    ''' Open forms hand their edits to the job before it is written.
    ''' </summary>
    Public Sub notify_forms_to_save()
        If job_editor_form IsNot Nothing Then job_editor_form.save_job_pages()
    End Sub

    ''' <summary>
    ''' The file goes to the top of the File menu's list; the others move down and the fourth drops
    ''' off.
    ''' </summary>
    Private Sub add_last_used_file(ByVal fn As String)
        ' Slot 0 is the new name and slots 1 to 4 are the saved list. Example: with LUF1..4 = A,
        ' fn, C, D, the search stops at k = 2, the shift copies C and D down, and the list becomes
        ' fn, A, C, D.
        Dim luf() As String = {fn, My.Settings.LUF1, My.Settings.LUF2, My.Settings.LUF3, My.Settings.LUF4}
        Dim k As Integer
        ' When fn is not found in slots 1 to 3, k ends at 4, no shift happens and the old LUF4
        ' drops off; a match in slot 4 is dropped the same way, so fn never appears twice.
        For k = 1 To 3
            If luf(k) = fn Then Exit For
        Next
        For i As Integer = k To 3
            luf(i) = luf(i + 1)
        Next
        My.Settings.LUF1 = luf(0)
        My.Settings.LUF2 = luf(1)
        My.Settings.LUF3 = luf(2)
        My.Settings.LUF4 = luf(3)
        ' The menu is refreshed only if the main form exists, so a load with no main form still
        ' updates the settings.
        If main_form IsNot Nothing Then main_form.set_last_used_files()
    End Sub

    Private Sub write_job()
        ' The version line holds the header text and the version number in two tab-separated
        ' fields.
        put(New Object() {job_file_header, job_file_version})

        ' The count 14 must equal the number of key lines written below, because read_job reads
        ' exactly that many lines for this section.
        put(New Object() {"job", 14})
        put(New Object() {"project_name", job.project_name})
        put(New Object() {"project_owner", job.project_owner})
        put(New Object() {"notes", job.notes})
        put(New Object() {"data_collector_file", job.data_collector_file})
        put(New Object() {"ASCII_full_fn", job.ASCII_full_fn})
        put(New Object() {"units", job.units})
        put(New Object() {"dec_place", job.dec_place})
        put(New Object() {"angle_type", job.angle_type})
        put(New Object() {"next_number", job.next_number})
        ' Three numbers share one key line; read_job takes them in the same order: north, east,
        ' elevation.
        put(New Object() {"default_point", job.default_north, job.default_east, job.default_elev})
        put(New Object() {"contour_interval", job.contour_interval})
        put(New Object() {"pen_width", job.pen_width})
        put(New Object() {"mouse_sensitivity", job.mouse_sensitivity})
        put(New Object() {"colors", job.color.job, job.color.selected, job.color.highlight, job.color.foresight, _
            job.color.backsight, job.color.temp, job.color.aerial_back})

        ' Each section line stores a count, one more than the upper bound, so an empty array is
        ' written as 0 and its loop writes no lines.
        put(New Object() {"points", cs_array.UBound + 1})
        For i As Integer = 0 To cs_array.UBound
            put_point(cs_array(i))
        Next

        ' A feature's boundary names and types come first, then each section with its boundaries.
        put(New Object() {"features", feature_array.UBound + 1})
        For i As Integer = 0 To feature_array.UBound
            Dim f As c_feature = feature_array(i)
            ' Both upper bounds are written in this line, so the reader knows how many name lines
            ' and section lines follow before it reaches them.
            put(New Object() {f.name, f.type, f.used_as_boundry, f.auto_bounds, f.upper_bound, f.lower_bound, _
                f.horizontal_scale, f.vertical_scale, f.UBound_boundrys, f.UBound_sections})
            For b As Integer = 0 To f.UBound_boundrys
                put(New Object() {f.get_boundry_name(b), f.get_boundry_type(b)})
            Next
            For s As Integer = 0 To f.UBound_sections
                ' The section's own boundary upper bound is written here, and one line per
                ' boundary follows.
                put(New Object() {f(s).name, f(s).plane_0, f(s).plane_1, f(s).cl_point, f(s).UBound_boundrys})
                For b As Integer = 0 To f(s).UBound_boundrys
                    Dim bd As c_boundry = f(s)(b)
                    ' Eight fixed fields, then one segment and index pair for each point on the
                    ' same line. Example: UBound_points = 1 gives 8 + 2 × 2 = 12 fields.
                    Dim line() As Object = {bd.closed_boundry, bd.area, bd.perimeter, bd.station_offset, _
                        bd.pen_width, bd.color, bd.hatch, bd.UBound_points}
                    For p As Integer = 0 To bd.UBound_points
                        add(line, bd(p).segment)
                        add(line, bd(p).index)
                    Next
                    put(line)
                Next
            Next
        Next

        put(New Object() {"terrains", terrain_array.UBound + 1})
        For i As Integer = 0 To terrain_array.UBound
            ' The name and the upper bound, followed by every point value on the same line.
            Dim line() As Object = {terrain_array(i).name, terrain_array(i).UBound_points}
            For k As Integer = 0 To terrain_array(i).UBound_points
                add(line, terrain_array(i)(k))
            Next
            put(line)
        Next

        ' Each TIN is followed by its info: the edge rings, then one line per triangle.
        put(New Object() {"TINs", TIN_array.UBound + 1})
        For i As Integer = 0 To TIN_array.UBound
            Dim t As c_TIN = TIN_array(i)
            ' The TIN's point list goes on this line; its info is written on the next line with
            ' the same index i, so TIN_array and TIN_info_array must be the same length.
            Dim line() As Object = {t.name, t.color, t.line_width, t.shade, t.U_bound_points}
            For k As Integer = 0 To t.U_bound_points
                add(line, t(k))
            Next
            put(line)
            Dim info As c_TIN_info = TIN_info_array(i)
            ' Three lists share one line, each preceded by its own upper bound, so the reader can
            ' split them without any separator.
            line = New Object() {info.elev_max, info.elev_min, info.Ubound_edge_points}
            For k As Integer = 0 To info.Ubound_edge_points
                add(line, info(k))
            Next
            add(line, info.Ubound_default_edge_points)
            For k As Integer = 0 To info.Ubound_default_edge_points
                add(line, info.get_default_edge_points(k))
            Next
            ' Only the triangle upper bound ends this line; each triangle then gets a line of its
            ' own.
            add(line, info.Ubound_triangle)
            put(line)
            For k As Integer = 0 To info.Ubound_triangle
                Dim tri As c_triangle = info.get_triangle(k)
                put(New Object() {tri.vertex_0, tri.vertex_1, tri.vertex_2, tri.needed})
            Next
        Next

        put(New Object() {"curves", cs_curves_array.UBound + 1})
        For i As Integer = 0 To cs_curves_array.UBound
            Dim c As c_curve = cs_curves_array(i)
            ' A curve takes five lines: this one, then one point line each for pc, pt, pi and
            ' center, in that order.
            put(New Object() {c.name, c.degree, c.color})
            put_point(c.pc)
            put_point(c.pt)
            put_point(c.pi)
            put_point(c.center)
        Next

        ' Each dimension is followed by its font; a dimension without one gets an empty line.
        put(New Object() {"dimensions", dim_array.UBound + 1})
        For i As Integer = 0 To dim_array.UBound
            Dim d As Dimension.c_dimension = dim_array(i)
            ' Seventeen fields in a fixed order that read_job mirrors field for field.
            put(New Object() {d.type, d.form, d.visible, d.point_1, d.point_2, d.point_3, d.north, d.east, d.elev, _
                d.text, d.text_angle, d.offset, d.offset_dir, d.decimal_places, d.color, d.current_feature, d.station})
            If d.font Is Nothing Then
                put(New Object() {""})
            Else
                ' OriginalFontName can be Nothing, and the face name is used instead, so a font
                ' line never begins with an empty name when a font exists.
                Dim font_name As String = d.font.OriginalFontName
                If font_name Is Nothing Then font_name = d.font.Name
                ' Size is a Single and goes through the G17 path in put; style, unit and character
                ' set are written as integers.
                put(New Object() {font_name, d.font.Size, d.font.Style, d.font.Unit, d.font.GdiCharSet})
            End If
        Next

        ' Each comment line holds one escaped text field, so tabs or line breaks inside a comment
        ' cannot split it.
        put(New Object() {"comments", comment_upperbound + 1})
        For i As Integer = 0 To comment_upperbound
            put(New Object() {comments(i)})
        Next
    End Sub

    Private Sub read_job()
        ' Only the first two fields of the version line are read; any further fields are ignored.
        next_line()
        If get_s() <> job_file_header Then Throw New System.IO.InvalidDataException("This is not a CS2 job file.")
        ' An older version number is accepted and read with the current layout.
        If get_i() > job_file_version Then Throw New System.IO.InvalidDataException("The job was saved by a newer CS2.")

        ' The loop runs for the stored count, so key lines may come in any order; an unknown key
        ' matches no Case and its line is skipped, leaving that value as it was after clearing.
        For i As Integer = 0 To get_section("job")
            next_line()
            Select Case get_s()
                Case "project_name" : job.project_name = get_s()
                Case "project_owner" : job.project_owner = get_s()
                Case "notes" : job.notes = get_s()
                Case "data_collector_file" : job.data_collector_file = get_s()
                Case "ASCII_full_fn" : job.ASCII_full_fn = get_s()
                Case "units" : job.units = get_i()
                Case "dec_place" : job.dec_place = get_i()
                Case "angle_type" : job.angle_type = get_i()
                Case "next_number" : job.next_number = get_i()
                Case "default_point"
                    job.default_north = get_d()
                    job.default_east = get_d()
                    job.default_elev = get_d()
                Case "contour_interval" : job.contour_interval = get_d()
                Case "pen_width" : job.pen_width = get_i()
                Case "mouse_sensitivity" : job.mouse_sensitivity = get_i()
                Case "colors"
                    job.color.job = get_c()
                    job.color.selected = get_c()
                    job.color.highlight = get_c()
                    job.color.foresight = get_c()
                    job.color.backsight = get_c()
                    job.color.temp = get_c()
                    job.color.aerial_back = get_c()
            End Select
        Next

        ' The upper bound is set before the loop, and each point is then filled through
        ' cs_array(i).
        cs_array.UBound = get_section("points")
        For i As Integer = 0 To cs_array.UBound
            get_point(cs_array(i))
        Next

        feature_array.UBound = get_section("features")
        For i As Integer = 0 To feature_array.UBound
            Dim f As c_feature = feature_array(i)
            ' This header line supplies both upper bounds before any boundary name or section line
            ' is read.
            next_line()
            f.name = get_s()
            f.type = get_i()
            f.used_as_boundry = get_b()
            f.auto_bounds = get_b()
            f.upper_bound = get_d()
            f.lower_bound = get_d()
            f.horizontal_scale = get_d()
            f.vertical_scale = get_d()
            ' The boundary count is set before the sections, so every new section gets it.
            f.UBound_boundrys = get_i()
            f.UBound_sections = get_i()
            For b As Integer = 0 To f.UBound_boundrys
                next_line()
                f.set_boundry_name(b, get_s())
                f.set_boundry_type(b, get_i())
            Next
            For s As Integer = 0 To f.UBound_sections
                next_line()
                f(s).name = get_s()
                f(s).plane_0 = get_i()
                f(s).plane_1 = get_i()
                f(s).cl_point = get_i()
                f(s).UBound_boundrys = get_i()
                ' The boundary count stored on the section line is set before its boundaries are
                ' filled.
                For b As Integer = 0 To f(s).UBound_boundrys
                    Dim bd As c_boundry = f(s)(b)
                    next_line()
                    bd.closed_boundry = get_b()
                    bd.area = get_d()
                    bd.perimeter = get_d()
                    bd.station_offset = get_d()
                    bd.pen_width = get_i()
                    bd.color = get_c()
                    bd.hatch = get_i()
                    bd.UBound_points = get_i()
                    ' No next_line here: the segment and index pairs sit on the boundary line,
                    ' after its eight fixed fields.
                    For p As Integer = 0 To bd.UBound_points
                        bd(p).segment = get_i()
                        bd(p).index = get_i()
                    Next
                Next
            Next
        Next

        terrain_array.UBound = get_section("terrains")
        For i As Integer = 0 To terrain_array.UBound
            next_line()
            terrain_array(i).name = get_s()
            terrain_array(i).UBound_points = get_i()
            For k As Integer = 0 To terrain_array(i).UBound_points
                terrain_array(i)(k) = get_i()
            Next
        Next

        TIN_array.UBound = get_section("TINs")
        ' The info array is sized from the TIN count, because the file gives no separate count for
        ' TIN info.
        TIN_info_array.UBound = TIN_array.UBound
        For i As Integer = 0 To TIN_array.UBound
            Dim t As c_TIN = TIN_array(i)
            next_line()
            t.name = get_s()
            t.color = get_c()
            t.line_width = get_i()
            t.shade = get_i()
            t.U_bound_points = get_i()
            For k As Integer = 0 To t.U_bound_points
                t(k) = get_i()
            Next
            ' The info comes from the next line and fills the entry at the same index i as its
            ' TIN.
            Dim info As c_TIN_info = TIN_info_array(i)
            next_line()
            info.elev_max = get_d()
            info.elev_min = get_d()
            info.Ubound_edge_points = get_i()
            For k As Integer = 0 To info.Ubound_edge_points
                info(k) = get_i()
            Next
            info.Ubound_default_edge_points = get_i()
            For k As Integer = 0 To info.Ubound_default_edge_points
                info.set_default_edge_points(k, get_i())
            Next
            ' The triangle upper bound is the last field of the info line; the triangles
            ' themselves begin on the following line.
            info.Ubound_triangle = get_i()
            For k As Integer = 0 To info.Ubound_triangle
                Dim tri As c_triangle = info.get_triangle(k)
                next_line()
                tri.vertex_0 = get_i()
                tri.vertex_1 = get_i()
                tri.vertex_2 = get_i()
                tri.needed = get_b()
            Next
        Next

        cs_curves_array.UBound = get_section("curves")
        For i As Integer = 0 To cs_curves_array.UBound
            Dim c As c_curve = cs_curves_array(i)
            next_line()
            c.name = get_s()
            c.degree = get_d()
            c.color = get_c()
            ' Each get_point call reads its own line, matching the four put_point lines write_job
            ' writes after the curve line.
            get_point(c.pc)
            get_point(c.pt)
            get_point(c.pi)
            get_point(c.center)
        Next

        dim_array.UBound = get_section("dimensions")
        For i As Integer = 0 To dim_array.UBound
            Dim d As Dimension.c_dimension = dim_array(i)
            next_line()
            d.type = get_i()
            d.form = get_i()
            d.visible = get_b()
            d.point_1 = get_i()
            d.point_2 = get_i()
            d.point_3 = get_i()
            d.north = get_d()
            d.east = get_d()
            d.elev = get_d()
            d.text = get_s()
            d.text_angle = get_d()
            d.offset = get_i()
            d.offset_dir = get_i()
            d.decimal_places = get_i()
            d.color = get_c()
            d.current_feature = get_i()
            d.station = get_i()
            ' The font line is always present, even when it holds only an empty name.
            next_line()
            Dim font_name As String = get_s()
            ' An empty first field marks a dimension saved without a font, and d.font is then left
            ' untouched.
            If font_name <> "" Then
                ' The arguments come in the order write_job wrote them: size as a number read back
                ' as Single, then style, unit and character set.
                d.font = New Font(font_name, CSng(get_d()), CType(get_i(), FontStyle), CType(get_i(), GraphicsUnit), CByte(get_i()))
            End If
        Next

        comment_upperbound = get_section("comments")
        ' For a count of 0 the upper bound is -1, and ReDim with -1 gives a zero-length array, so
        ' the loop reads no lines.
        ReDim comments(comment_upperbound)
        For i As Integer = 0 To comment_upperbound
            next_line()
            comments(i) = get_s()
        Next
    End Sub

    Private Sub put_point(ByVal p As c_point)
        put(New Object() {p.number, p.north, p.east, p.elevation, p.origion, p.comment})
    End Sub

    Private Sub get_point(ByVal p As c_point)
        ' Reads one line in the field order put_point writes: number, north, east, elevation,
        ' origin, comment.
        next_line()
        p.number = get_i()
        p.north = get_d()
        p.east = get_d()
        p.elevation = get_d()
        p.origion = get_i()
        p.comment = get_s()
    End Sub

    ''' <summary>
    ''' Writes one line. Numbers are written so they read back exactly in any culture ("R" does not
    ''' always do so under Mono, G17 does); tabs and line breaks in text are escaped.
    ''' </summary>
    Private Sub put(ByVal values() As Object)
        ' One text slot per value; the slots are joined with tabs at the end, so each value
        ' becomes exactly one field.
        Dim text(values.Length - 1) As String
        For i As Integer = 0 To values.Length - 1
            Dim v As Object = values(i)
            ' CStr(Nothing) is an empty string in Visual Basic, so a Nothing text is written as an
            ' empty field and reads back as "".
            If v Is Nothing OrElse TypeOf v Is String Then
                ' The backslash is escaped first, so the backslashes added for tab, CR and LF are
                ' not doubled again. Example: the text C:\t (a backslash, not a tab) is written as
                ' C:\\t and get_s turns it back into C:\t.
                text(i) = CStr(v).Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
            ElseIf TypeOf v Is Double OrElse TypeOf v Is Single Then
                ' Single values are widened to Double before formatting, so a size read back with
                ' get_d and narrowed with CSng returns to the same Single.
                text(i) = CDbl(v).ToString("G17", System.Globalization.CultureInfo.InvariantCulture)
            ElseIf TypeOf v Is Color Then
                ' A colour is stored as one signed ARGB integer, which get_c passes to
                ' Color.FromArgb.
                text(i) = CType(v, Color).ToArgb.ToString(System.Globalization.CultureInfo.InvariantCulture)
            ElseIf TypeOf v Is [Enum] Then
                ' This test must come before the general case, because Convert.ToString on an enum
                ' gives its name, which get_i could not parse.
                text(i) = Convert.ToInt32(v).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' Integers and Booleans take this path; Booleans come out as True or False, which
                ' Boolean.Parse in get_b accepts.
                text(i) = Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture)
            End If
        Next
        out_file.WriteLine(String.Join(vbTab, text))
    End Sub

    Private Sub add(ByRef line() As Object, ByVal value As Object)
        ' Grows the array by one slot and keeps its contents; each call copies the array, so a
        ' line of n values is built with n copies.
        ReDim Preserve line(UBound(line) + 1)
        line(UBound(line)) = value
    End Sub

    Private Sub next_line()
        Dim line As String = in_file.ReadLine()
        ' A missing line always means the file was cut short, since every section states how many
        ' lines follow it.
        If line Is Nothing Then Throw New System.IO.EndOfStreamException("The job file ends early.")
        ' Tabs inside values were written as \t, so only separator tabs remain for the split.
        fields = line.Split(ControlChars.Tab)
        field_index = 0
    End Sub

    ''' <summary>
    ''' Reads a section line and returns the upper bound for its count.
    ''' </summary>
    Private Function get_section(ByVal name As String) As Integer
        next_line()
        If get_s() <> name Then Throw New System.IO.InvalidDataException("The " & name & " section is missing.")
        ' Turns the stored count into an upper bound: a count of 3 gives 2, and a count of 0 gives
        ' -1, so the caller's loop runs zero times.
        Return get_i() - 1
    End Function

    Private Function get_s() As String
        ' Reading past the last field throws IndexOutOfRangeException, which cs_read catches like
        ' any other read error.
        Dim s As String = fields(field_index)
        field_index += 1
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer = 0
        While i < s.Length
            ' A backslash that ends the field has no character after it and is kept as it is.
            If s(i) = "\"c AndAlso i + 1 < s.Length Then
                i += 1
                Select Case s(i)
                    Case "t"c : sb.Append(vbTab)
                    Case "r"c : sb.Append(vbCr)
                    Case "n"c : sb.Append(vbLf)
                    ' Covers the escaped backslash: \\ becomes a single \, and any other escaped
                    ' character is kept without its backslash.
                    Case Else : sb.Append(s(i))
                End Select
            Else
                sb.Append(s(i))
            End If
            i += 1
        End While
        Return sb.ToString
    End Function

    Private Function get_i() As Integer
        ' InvariantCulture matches the culture put uses, so the file reads back the same on any
        ' machine.
        Return Integer.Parse(get_s(), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function get_d() As Double
        Return Double.Parse(get_s(), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function get_b() As Boolean
        ' Parses the True or False text that put writes for Booleans, without regard to letter
        ' case.
        Return Boolean.Parse(get_s())
    End Function

    Private Function get_c() As Color
        ' Rebuilds the colour from the single ARGB integer written by put.
        Return Color.FromArgb(get_i())
    End Function
End Module
