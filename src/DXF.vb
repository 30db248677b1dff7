''' <summary>
''' Imports points and curves from a DXF drawing into the job's shared point, feature and curve
''' arrays by reading the same text file in two passes. Opening a file scans every group code 8
''' value inside sections to fill the layer list. Explore snapshots the upper bounds of cs_array,
''' feature_array, aerial_boundry_array and cs_curves_array, together with job.next_number and
''' file_status. It then reads the checked entity types on the selected layers into one "DXF import"
''' feature plus new curves, and lists their generated names. Picking names fills the display arrays
''' through select_boundarys. Keep rolls back to the snapshot and reads the file again, storing only
''' the picked names under one feature per layer, while Clear only rolls back, so Explore must run
''' before either of them.
''' </summary>
Public Class DXF

    ''' <summary>
    ''' Explore reads with all, which collects every entity under one feature; Keep reads with
    ''' keep_selected, which filters by the picked names and groups entities by layer.
    ''' </summary>
    Enum e_dxf_Import_type
        all = 0
        keep_selected = 1
    End Enum

    ''' <summary>
    ''' Chooses the name tag and the storage used in save_this_point: the line and polyline kinds
    ''' append to cs_array and a feature boundary, the two _no_elev kinds replace the elevation with
    ''' job.default_elev, and circle and arc create a cs_curves_array entry instead.
    ''' </summary>
    Enum e_dxf_type
        line = 0
        line_no_elev = 1
        polyline = 2
        polyline_no_elev = 3
        three_d_polyline = 4
        arc = 5
        circle = 6
    End Enum
    ''' <summary>
    ''' Holds the current DXF record as a pair of lines: index 0 holds the trimmed group code and
    ''' index 1 holds the untrimmed value. Every read loop in the class advances this shared pair
    ''' two lines at a time.
    ''' </summary>
    Dim codes(1) As String
    ''' <summary>
    ''' Counts the pairs read so far by read_dxf; the count drives the progress bar.
    ''' </summary>
    Dim count As Integer
    ''' <summary>
    ''' Counts the pairs read by the layer scan in Button_Open_Click; it becomes the progress bar
    ''' maximum for later reads of the same file.
    ''' </summary>
    Dim count_total As Integer
    ''' <summary>
    ''' Counts the LWPOLYLINE vertices completed so far. A vertex is saved whenever counter moves
    ''' past old_counter, so each vertex is stored once.
    ''' </summary>
    Dim counter As Integer
    Dim old_counter As Integer
    ''' <summary>
    ''' Set when an entity on a selected layer starts. save_this_point clears it after opening a new
    ''' boundary, so all points of one entity land in the same boundary.
    ''' </summary>
    Dim new_boundry As Boolean
    ''' <summary>
    ''' Entity numbers per type, used in generated names such as "ROAD L3". read_dxf resets them, so
    ''' both passes give the same entity the same name.
    ''' </summary>
    Dim polyline_count As Integer
    Dim line_count As Integer
    Dim arc_count As Integer
    Dim circle_count As Integer
    Dim three_d_count As Integer
    Dim num_vertices As Integer
    ''' <summary>
    ''' True while the entity being read is on a selected layer; coordinate codes are ignored
    ''' otherwise.
    ''' </summary>
    Dim get_layer As Boolean = False
    ''' <summary>
    ''' True once an LWPOLYLINE carries a group 38 elevation, which then applies to every vertex.
    ''' </summary>
    Dim elev_used As Boolean = False
    ''' <summary>
    ''' True while a north value is held but not yet saved. The LINE and LWPOLYLINE readers use it
    ''' to tell that a 2D point is complete.
    ''' </summary>
    Dim have_north As Boolean = False
    ''' <summary>
    ''' Coordinates, radius, and CAD start and end angles of the current entity. They are filled
    ''' from codes 10, 20, 30, 40, 50 and 51 and read by save_this_point.
    ''' </summary>
    Dim east As Double
    Dim north As Double
    Dim elev As Double
    Dim radius As Double
    Dim start_curve As Double
    Dim end_curve As Double
    ''' <summary>
    ''' Names picked for Keep, split by kind in add_item; each list starts with one unset element
    ''' from ReDim (0).
    ''' </summary>
    Dim line() As String
    Dim p_line() As String
    Dim threed_line() As String
    Dim circle() As String
    Dim layer As String
    ''' <summary>
    ''' Snapshot taken by Explore. Keep and Clear restore the arrays and job state to these values,
    ''' which drops everything appended since then.
    ''' </summary>
    Dim original_cs_ub As Integer
    Dim original_feature_ub As Integer
    Dim original_aerial_boundry_ub As Integer
    Dim original_curve_ub As Integer
    Dim original_nextnumber As Integer
    Dim original_file_status As e_file_status
    Dim import_type As e_dxf_Import_type
    ''' <summary>
    ''' Suppresses the per-item selection handler while Select All or Clear All changes many rows.
    ''' </summary>
    Dim loading As Boolean
    ''' <summary>
    ''' Armed by a VERTEX record of a selected 3D polyline, so only vertex coordinates are saved and
    ''' never the header's.
    ''' </summary>
    Dim get_point As Boolean
    ''' <summary>
    ''' True until the first layer code of a POLYLINE is handled, so the layer codes on its VERTEX
    ''' records don't start further boundaries.
    ''' </summary>
    Dim sequence_end As Boolean
    ''' <summary>
    ''' Backing field of explore_points_valid.
    ''' </summary>
    Dim epv As Boolean = False
    ''' <summary>
    ''' Set by save_this_point whenever something is stored during a read. Explore uses it to choose
    ''' between listing names and rolling back.
    ''' </summary>
    Dim dxf_found As Boolean
    Private Sub DXF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If an Explore result is still pending, the Clear button removes it before the form
        ' closes. The menu and toolbar items are then unchecked and the shared dxf_form reference
        ' is released.
        If explore_points_valid = True Then
            Button_Clear.PerformClick()
        End If
        main_form.menu_Import_DXF.Checked = False
        main_form.TB_Import_DXF.Checked = False
        dxf_form = Nothing
        main_form.COGO_menu()
    End Sub

    Private Sub DXF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registers this instance in the shared dxf_form reference and empties the layer list
        ' before the title and buttons are set from it.
        dxf_form = Me
        ProgressBar1.Visible = False
        ReDim layer_name(-1)
        set_form_text()
        set_explore_enable()
    End Sub

    ''' <summary>
    ''' Sets the title from the file name and rebuilds the layer list when layers are known. Keep
    ''' and Clear are disabled here; only explore_points_valid enables them.
    ''' </summary>
    Sub set_form_text()
        If dxf_file_name = "" Then
            Me.Text = "DXF Import - No Open File"
            Button_Keep.Enabled = False
            Button_Clear.Enabled = False
        Else
            'remove path information from filename
            Dim file_name As String
            ' LastIndexOf gives -1 when there is no backslash, and Substring(0) then returns the
            ' whole name. For "C:\jobs\site.dxf", pos is 7 and the title shows "site.dxf".
            Dim pos As Integer = dxf_file_name.LastIndexOf("\")
            If pos = 0 Then
                file_name = dxf_file_name
            Else
                file_name = dxf_file_name.Substring(pos + 1)
            End If
            Me.Text = "DXF Import - " & file_name

            Button_Keep.Enabled = False
            Button_Clear.Enabled = False

            With Me
                If layer_name Is Nothing Then
                Else
                    If layer_name.Length > 0 Then
                        ' Clear removes the columns as well as the items, so the single column is
                        ' added again on each rebuild.
                        ListView_Layer.Clear()
                        ListView_Layer.View = View.Details
                        ListView_Layer.Columns.Add("Layer Name", 150, HorizontalAlignment.Left)
                        For pos = 0 To layer_name.Length - 1
                            ListView_Layer.Items.Add(layer_name(pos))
                        Next
                    End If

                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Explore needs at least one selected layer and at least one checked entity type.
    ''' </summary>
    Sub set_explore_enable()
        If ListView_Layer.SelectedItems.Count = 0 Then
            Button_Explore.Enabled = False
        ElseIf CB_Line.Checked Or CB_PolyLine.Checked Or CB_3D_Line.Checked Or CB_Circle.Checked Or CB_Arc.Checked Then
            Button_Explore.Enabled = True
        Else
            Button_Explore.Enabled = False
        End If
    End Sub

    Private Sub Button_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Open.Click
        'setup a file selector that only displays DXF files
        Dim open_file_dialog As New OpenFileDialog
        open_file_dialog.Filter = "DXF files (*.dxf)|*.dxf|All Files (*.*)|*.*"
        open_file_dialog.FileName = ""
        open_file_dialog.DefaultExt = ".dxf"
        open_file_dialog.CheckFileExists = True
        open_file_dialog.CheckPathExists = True

        If open_file_dialog.ShowDialog() = DialogResult.OK Then
            dxf_file_name = open_file_dialog.FileName
            ' Shows the new name at once; the call after the scan rebuilds the layer list from
            ' what was found.
            set_form_text()

            ' Every pair read is counted, so later reads of this file can show progress against
            ' the total.
            count_total = 0
            'read file and find Layer names
            Try

                Dim dxf_file_stream As New System.IO.FileStream(open_file_dialog.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Dim sr As New System.IO.StreamReader(dxf_file_stream)
                ReDim layer_name(-1)
                'read a line from the file
                codes(0) = Trim(sr.ReadLine)
                codes(1) = sr.ReadLine()
                count_total += 1

                ' Pairs are read as a code line then a value line until an EOF value or the end of
                ' the stream; pairs outside sections are skipped.
                While codes(1) <> "EOF" AndAlso codes(1) IsNot Nothing
                    If codes(0) = "0" And codes(1) = "SECTION" Then
                        codes(0) = Trim(sr.ReadLine)
                        codes(1) = sr.ReadLine()
                        count_total += 1
                        While codes(1) <> "ENDSEC" AndAlso codes(1) IsNot Nothing
                            ' Every group code 8 inside any section is taken as a layer name, and
                            ' add_layer drops repeats.
                            If codes(0) = "8" Then
                                add_layer(codes(1))
                            End If
                            codes(0) = Trim(sr.ReadLine)
                            codes(1) = sr.ReadLine()
                            count_total += 1
                        End While
                    Else
                        codes(0) = Trim(sr.ReadLine)
                        codes(1) = sr.ReadLine()
                        count_total += 1
                    End If
                End While
                sr.Close()

            Catch ex As Exception
                MsgBox("Can't open DXF file" & vbCrLf & ex.Message)
                ' On an open or read failure the file name is cleared, so set_form_text shows no
                ' open file.
                dxf_file_name = ""
            End Try
            set_form_text()
            set_explore_enable()
            ProgressBar1.Maximum = count_total
        End If

    End Sub
    ''' <summary>
    ''' Appends a layer name only if it isn't already listed, keeping first-seen order. ReDim
    ''' Preserve to the current length adds one slot, so a list of 2 becomes 3 with the new name at
    ''' index 2.
    ''' </summary>
    Sub add_layer(ByVal layer As String)
        Dim count As Integer
        If layer_name.Length = 0 Then
            ReDim layer_name(0)
            layer_name(0) = layer
        Else
            For count = 0 To layer_name.Length - 1
                If layer_name(count) = layer Then
                    Exit Sub
                End If
            Next
            ReDim Preserve layer_name(layer_name.Length)
            layer_name(layer_name.Length - 1) = layer
        End If
    End Sub
    Private Sub Button_Explore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Explore.Click
        '   Find and keep the original numbers
        original_cs_ub = cs_array.UBound
        original_feature_ub = feature_array.UBound
        original_aerial_boundry_ub = aerial_boundry_array.UBound
        original_curve_ub = cs_curves_array.UBound
        original_nextnumber = job.next_number
        original_file_status = file_status
        ' A next_number of -1 is taken to mean no point numbers yet, so numbering starts at 1.
        If job.next_number = -1 Then
            job.next_number = 1
        End If
        dxf_found = False

        ListView_Selected.Clear()
        import_type = e_dxf_Import_type.all
        ProgressBar1.Visible = True
        ' On a read failure only the point and feature bounds are restored here; the found flag
        ' stays False, so the Clear handler below restores the rest.
        Try
            read_dxf()
            explore_points_valid = True
        Catch ex As Exception
            MsgBox("Can't read DXF file" & vbCrLf & ex.Message)
            explore_points_valid = False
            dxf_found = False
            cs_array.UBound = original_cs_ub
            feature_array.UBound = original_feature_ub
        End Try
        ' The selection and highlight arrays are resized to match cs_array after points were added
        ' or rolled back.
        ReDim selected_points(cs_array.UBound)
        ReDim high_light_points(cs_array.UBound)
        If dxf_found = False Then
            ' With nothing found, the Clear handler restores the whole snapshot and the file
            ' status.
            Button_Clear_Click(Button_Clear, EventArgs.Empty)
            ListView_Selected.Clear()
            ListView_Selected.View = View.Details
            ListView_Selected.Columns.Add("No Points were found", 150, HorizontalAlignment.Left)
        Else
            point_changed = True
            ListView_Selected.Clear()
            ListView_Selected.View = View.Details
            ListView_Selected.Columns.Add("Points to Keep", 150, HorizontalAlignment.Left)

            Dim feature_count As Integer
            Dim boundary_count As Integer
            Dim count As Integer
            ' Boundaries of the "DXF import" feature are listed first and the new curves after
            ' them. select_boundarys relies on this order when it matches names back.
            For feature_count = 0 To feature_array.UBound
                If feature_array(feature_count).name = "DXF import" Then
                    For boundary_count = 0 To feature_array(feature_count).UBound_boundrys
                        ListView_Selected.Items.Add(feature_array(feature_count).get_boundry_name(boundary_count))
                    Next
                End If
            Next
            For count = original_curve_ub + 1 To cs_curves_array.UBound
                ListView_Selected.Items.Add(cs_curves_array(count).name)
            Next
        End If
        ProgressBar1.Visible = False
    End Sub

    Private Sub Button_Keep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Keep.Click
        ' Call the read points function and keep only points in selected boundaries
        '	   read dxf file
        '	   Add the points
        cs_array.UBound = original_cs_ub
        feature_array.UBound = original_feature_ub
        aerial_boundry_array.UBound = original_aerial_boundry_ub
        cs_curves_array.UBound = original_curve_ub
        job.next_number = original_nextnumber
        If job.next_number = -1 Then
            job.next_number = 1
        End If
        import_type = e_dxf_Import_type.keep_selected
        ProgressBar1.Visible = True
        ' The picked names must be copied before explore_points_valid is set to False below,
        ' because that empties ListView_Selected. The names still match because read_dxf resets
        ' its counts and the layer and type controls stay locked between the two reads.
        setup_selected_points()
        Try
            ' Here a failure rolls back without a message.
            read_dxf()
        Catch ex As Exception
            explore_points_valid = False
            cs_array.UBound = original_cs_ub
            feature_array.UBound = original_feature_ub
            cs_curves_array.UBound = original_curve_ub
        End Try
        ReDim selected_points(cs_array.UBound)
        ReDim high_light_points(cs_array.UBound)
        point_changed = True
        ' The kept points change the job, as an ASCII import does.
        file_status = e_file_status.open_dirty
        ' The main form reloads its feature, curve and TIN lists from the changed arrays.
        main_form.load_features()
        main_form.load_curves()
        main_form.load_TINs()
        ' Unlocks the inputs and empties the name list, which ends this Explore.
        explore_points_valid = False
        ProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Discards everything appended since the Explore snapshot and restores the file status,
    ''' returning the job to its state before Explore.
    ''' </summary>
    Private Sub Button_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear.Click
        '   Remove new points
        explore_points_valid = False
        ' An original bound of -1 means the job had no points before Explore, so the navigation
        ' box is removed.
        If original_cs_ub = -1 Then
            main_form.draw_navigate_panel_box(Main.e_ba.no_box)
        End If
        cs_array.UBound = original_cs_ub
        feature_array.UBound = original_feature_ub
        aerial_boundry_array.UBound = original_aerial_boundry_ub
        cs_curves_array.UBound = original_curve_ub
        job.next_number = original_nextnumber
        ReDim selected_points(cs_array.UBound)
        point_changed = True
        main_form.load_features()
        main_form.load_TINs()
        feature_clicked = True
        file_status = original_file_status
    End Sub
    ''' <summary>
    ''' Reads the whole file pair by pair. Inside each section a "0" code starts an entity; LINE,
    ''' LWPOLYLINE, POLYLINE, CIRCLE and ARC are parsed when their check box is on, and their points
    ''' go through save_this_point, while every other entity is skipped.
    ''' </summary>
    Sub read_dxf()
        Dim dxf_file_stream As New System.IO.FileStream(dxf_file_name, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim sr As New System.IO.StreamReader(dxf_file_stream)
        ' Finally closes the reader on any exit. Exceptions still reach the caller, which rolls
        ' back; one example is a value that VB's implicit String to Double conversion rejects.
        Try

        ' Resetting the counts here gives both passes identical entity numbers and so identical
        ' names.
        count = 0
        old_counter = 0
        line_count = 0
        polyline_count = 0
        circle_count = 0
        arc_count = 0
        three_d_count = 0
        'read a line from the file
        codes(0) = Trim(sr.ReadLine)
        codes(1) = sr.ReadLine()
        count += 1
        While codes(1) <> "EOF" AndAlso codes(1) IsNot Nothing
            ProgressBar1.Value = count
            If codes(0) = "0" And codes(1) = "SECTION" Then
                codes(0) = Trim(sr.ReadLine)
                codes(1) = sr.ReadLine()
                count += 1
                While codes(1) <> "ENDSEC" AndAlso codes(1) IsNot Nothing
                    ProgressBar1.Value = count
                    ' Only "0" records start entities; other pairs at this level are passed over
                    ' by the read at the end of the loop.
                    If codes(0) = "0" Then
                        Select Case codes(1)
                            Case "LINE"
                                '(0->30) 
                                If CB_Line.Checked = True Then
                                    have_north = False
                                    get_layer = False
                                    ' With elevations, code 30 saves the start point and code 31
                                    ' saves the end point and ends the loop. Without them, code 11
                                    ' saves the start point before east is overwritten, and code
                                    ' 21 saves the end point and exits. For a line from E 5 N 10
                                    ' to E 8 N 12, the save at 11 uses E 5 N 10 and the save at 21
                                    ' uses E 8 N 12.
                                    Do

                                        codes(0) = Trim(sr.ReadLine)
                                        codes(1) = sr.ReadLine()
                                        count += 1
                                        Select Case codes(0)
                                            Case "8"
                                                If selected_layer(codes(1)) Then
                                                    line_count += 1
                                                    new_boundry = True
                                                    get_layer = True
                                                    layer = codes(1)
                                                End If
                                            Case "10"
                                                If get_layer Then
                                                    east = codes(1)
                                                End If
                                            Case "20"
                                                If get_layer Then
                                                    north = codes(1)
                                                    have_north = True
                                                End If
                                            Case "30"
                                                If get_layer Then
                                                    elev = codes(1)
                                                    save_this_point(e_dxf_type.line)
                                                    have_north = False
                                                End If
                                            Case "11"
                                                If get_layer Then
                                                    If have_north Then
                                                        save_this_point(e_dxf_type.line_no_elev)
                                                    End If
                                                    east = codes(1)
                                                End If
                                            Case "21"
                                                If get_layer Then
                                                    north = codes(1)
                                                    If have_north Then
                                                        save_this_point(e_dxf_type.line_no_elev)
                                                        Exit Do
                                                    End If
                                                End If
                                            Case "31"
                                                If get_layer Then
                                                    elev = codes(1)
                                                    save_this_point(e_dxf_type.line)
                                                End If
                                        End Select
                                    Loop Until codes(0) = "31" Or codes(0) = "0" Or codes(1) Is Nothing
                                    ' As in Case Else: a loop that ended on the next 0 pair
                                    ' leaves it to be examined.
                                    Continue While
                                End If
                            Case "LWPOLYLINE"
                                '(0->83)
                                If CB_PolyLine.Checked = True Then
                                    ' num_vertices stays 1 until a code 90 gives the count; the
                                    ' counters restart for each polyline.
                                    have_north = False
                                    elev_used = False
                                    get_layer = False
                                    num_vertices = 1

                                    counter = 0
                                    old_counter = 0
                                    Do
                                        codes(0) = Trim(sr.ReadLine)
                                        codes(1) = sr.ReadLine()
                                        count += 1
                                        Select Case codes(0)
                                            Case "8"
                                                If selected_layer(codes(1)) Then
                                                    polyline_count += 1
                                                    new_boundry = True
                                                    get_layer = True
                                                    layer = codes(1)
                                                End If
                                            ' Group 38 is read whatever the layer, and it makes
                                            ' each vertex complete at its own 20 code.
                                            Case "38"
                                                elev_used = True
                                                elev = codes(1)

                                            Case "90"
                                                num_vertices = codes(1)
                                            ' Without an elevation, a held vertex is saved only
                                            ' when the next 10 arrives, and its east and north are
                                            ' still those of the previous vertex, because east is
                                            ' overwritten only after the save.
                                            Case "10"
                                                If have_north Then
                                                    counter += 1
                                                    If get_layer And counter > old_counter Then
                                                        save_this_point(e_dxf_type.polyline_no_elev)
                                                        old_counter = counter
                                                    End If
                                                End If
                                                east = codes(1)
                                            Case "20"
                                                north = codes(1)
                                                have_north = True
                                                ' With a group 38 elevation, code 20 bumps counter,
                                                ' so the check after the Select saves this vertex at
                                                ' that elevation.
                                                If elev_used Then
                                                    counter += 1
                                                    have_north = False
                                                End If
                                                ' The last vertex has no following 10, so without an
                                                ' elevation it is saved here once counter reaches
                                                ' num_vertices - 1. For 3 vertices, the second 10
                                                ' saves vertex 1, the third 10 saves vertex 2, and
                                                ' the third 20 raises counter to 3, saves vertex 3
                                                ' and ends the loop.
                                                If have_north = True And counter = num_vertices - 1 Then
                                                    counter += 1
                                                    If get_layer And counter > old_counter Then
                                                        ' This save uses the polyline kind, so when earlier
                                                        ' vertices exist it keeps the elev left by their
                                                        ' no-elevation saves, which is job.default_elev.
                                                        save_this_point(e_dxf_type.polyline)
                                                        old_counter = counter
                                                    End If
                                                End If
                                            Case "30"
                                                If elev_used = False Then
                                                    counter += 1
                                                End If
                                                elev = codes(1)

                                        End Select
                                        If get_layer And counter > old_counter Then
                                            save_this_point(e_dxf_type.polyline)
                                            old_counter = counter
                                        End If
                                    Loop Until counter >= num_vertices Or codes(1) Is Nothing

                                End If
                            Case "POLYLINE"
                                ' A POLYLINE header is followed by VERTEX records and a SEQEND;
                                ' the loop consumes every pair through SEQEND.
                                If CB_3D_Line.Checked = True Then
                                    sequence_end = True
                                    get_layer = False
                                    get_point = False
                                    Do
                                        codes(0) = Trim(sr.ReadLine)
                                        codes(1) = sr.ReadLine()
                                        count += 1
                                        Select Case codes(0)
                                            Case "8"
                                                If selected_layer(codes(1)) Then
                                                    If sequence_end Then
                                                        three_d_count += 1
                                                        new_boundry = True
                                                        get_layer = True
                                                        layer = codes(1)
                                                        get_point = False
                                                        sequence_end = False
                                                    End If
                                                End If
                                            ' Inside this loop a "0" pair is a VERTEX or SEQEND
                                            ' record. Only a VERTEX after a selected header arms
                                            ' point capture, which skips the header's own 10/20/30
                                            ' point.
                                            Case "0"
                                                If codes(1) = "VERTEX" And get_layer Then
                                                    get_point = True
                                                End If
                                            Case "10"
                                                If get_point Then
                                                    east = codes(1)
                                                End If
                                            Case "20"
                                                If get_point Then
                                                    north = codes(1)
                                                End If
                                            Case "30"
                                                If get_point Then
                                                    elev = codes(1)
                                                    ' Each vertex is saved at its 30 code and capture is
                                                    ' disarmed until the next VERTEX.
                                                    save_this_point(e_dxf_type.three_d_polyline)
                                                    get_point = False
                                                End If
                                        End Select
                                    Loop Until codes(1) = "SEQEND" Or codes(1) Is Nothing
                                End If
                            Case "CIRCLE"
                                '(0 -> 40)
                                If CB_Circle.Checked = True Then
                                    get_layer = False

                                    Do
                                        codes(0) = Trim(sr.ReadLine)
                                        codes(1) = sr.ReadLine()
                                        count += 1
                                        Select Case codes(0)
                                            Case "8"
                                                If selected_layer(codes(1)) Then
                                                    circle_count += 1
                                                    new_boundry = True
                                                    get_layer = True
                                                    layer = codes(1)
                                                End If
                                            Case "10"
                                                If get_layer Then
                                                    east = codes(1)
                                                End If
                                            Case "20"
                                                If get_layer Then
                                                    north = codes(1)
                                                End If
                                            Case "30"
                                                If get_layer Then
                                                    elev = codes(1)
                                                End If
                                            Case "40"
                                                If get_layer Then
                                                    radius = codes(1)
                                                    save_this_point(e_dxf_type.circle)
                                                End If
                                        End Select
                                    Loop Until codes(0) = "40" Or codes(1) Is Nothing
                                End If
                            Case "ARC"
                                '(0 -> 51)
                                If CB_Arc.Checked = True Then
                                    get_layer = False

                                    Do
                                        codes(0) = Trim(sr.ReadLine)
                                        codes(1) = sr.ReadLine()
                                        count += 1
                                        Select Case codes(0)
                                            Case "8"
                                                If selected_layer(codes(1)) Then
                                                    arc_count += 1
                                                    new_boundry = True
                                                    get_layer = True
                                                    layer = codes(1)
                                                End If
                                            Case "10"
                                                If get_layer Then
                                                    east = codes(1)
                                                End If
                                            Case "20"
                                                If get_layer Then
                                                    north = codes(1)
                                                End If
                                            Case "30"
                                                If get_layer Then
                                                    elev = codes(1)
                                                End If
                                            Case "40"
                                                If get_layer Then
                                                    radius = codes(1)
                                                End If
                                            Case "50"
                                                If get_layer Then
                                                    start_curve = codes(1)
                                                End If
                                            Case "51"
                                                If get_layer Then
                                                    end_curve = codes(1)
                                                    save_this_point(e_dxf_type.arc)
                                                End If
                                        End Select
                                    Loop Until codes(0) = "51" Or codes(1) Is Nothing
                                End If
                            Case Else
                                ' Pairs of any other entity are skipped through the next "0";
                                ' Continue While then examines that pair as the next entity.
                                Do
                                    codes(0) = Trim(sr.ReadLine)
                                    codes(1) = sr.ReadLine()
                                    count += 1
                                Loop Until codes(0) = "0" Or codes(1) Is Nothing
                                Continue While

                        End Select
                    End If

                    ' Advances past the pair just handled. Any codes left after the LWPOLYLINE,
                    ' POLYLINE, CIRCLE or ARC loops end are skipped here until the next "0".
                    codes(0) = Trim(sr.ReadLine)
                    codes(1) = sr.ReadLine()
                    count += 1
                End While
            Else
                ' Pairs outside a section are skipped.
                codes(0) = Trim(sr.ReadLine)
                codes(1) = sr.ReadLine()
                count += 1
            End If
        End While
        Finally
            sr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Matches a layer name exactly and case-sensitively against the selected rows of the layer
    ''' list; with no match the function returns its default False.
    ''' </summary>
    Function selected_layer(ByVal code As String) As Boolean
        Dim count As Integer
        For count = 0 To ListView_Layer.SelectedItems.Count - 1
            If ListView_Layer.SelectedItems(count).Text = code Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Stores one parsed point or curve. Its name is the layer plus a type tag and the entity
    ''' number: the third line on layer "ROAD" gives "ROAD L3". That name becomes the point comment
    ''' and the boundary or curve name, and Keep matches against it. Circle and arc jump to labels
    ''' that add a curve instead of a point.
    ''' </summary>
    Sub save_this_point(ByVal type As e_dxf_type)
        Dim feature_count As Integer
        Dim point_count As Integer
        Dim feature As Integer
        Dim boundry As Integer
        Dim comment As String = ""
        Dim f_name As String = "DXF import"
        Dim feature_found As Boolean = False
        Dim degrees As Double
        Dim start_angle As Double
        Dim end_angle As Double
        Select Case type
            Case e_dxf_type.line
                comment = layer & " L" & line_count
                '     get point for entity
            Case e_dxf_type.line_no_elev
                comment = layer & " L" & line_count
                elev = job.default_elev
                '     get point for entity
            Case e_dxf_type.polyline
                comment = layer & " PL" & polyline_count
                '     get point for entity
            Case e_dxf_type.polyline_no_elev
                comment = layer & " PL" & polyline_count
                elev = job.default_elev
                '     get point for entity
            Case e_dxf_type.three_d_polyline
                comment = layer & " 3dPL" & three_d_count
                '     get point for entity
            Case e_dxf_type.circle
                comment = layer & " Circle" & circle_count
                GoTo circle
            Case e_dxf_type.arc
                comment = layer & " Curve" & arc_count
                GoTo curve
        End Select
        ' In Keep, entities whose names weren't picked are dropped before anything is stored.
        If import_type = e_dxf_Import_type.keep_selected Then
            If keep_this_point(comment) = False Then
                Exit Sub
            End If
        End If
        dxf_found = True
        ' The new point takes the next array slot and the next job number, and is marked as CAD
        ' origin.
        cs_array.UBound = cs_array.UBound + 1
        cs_array(cs_array.UBound).number = job.next_number
        job.next_number += 1
        cs_array(cs_array.UBound).north = north
        cs_array(cs_array.UBound).east = east
        cs_array(cs_array.UBound).elevation = elev
        cs_array(cs_array.UBound).comment = comment
        cs_array(cs_array.UBound).origion = origion_type.cadd
        ' Keep groups points in a feature named after the layer, reusing an existing feature of
        ' that name. Explore puts everything into one "DXF import" feature.
        If import_type = e_dxf_Import_type.keep_selected Then
            For feature_count = 0 To feature_array.UBound
                If feature_array(feature_count).name = layer Then 'use this, find feature and add point
                    feature_found = True
                    feature = feature_count
                    Exit For
                End If
            Next
        Else
            For feature_count = 0 To feature_array.UBound
                If feature_array(feature_count).name = f_name Then 'use this, find feature and add point
                    feature_found = True
                    feature = feature_count
                    Exit For
                End If
            Next
        End If
        ' A missing feature is created as aerial with a sections bound of 0, so its boundaries
        ' live in section 0.
        If feature_found = False Then
            feature_array.UBound = feature_array.UBound + 1
            feature = feature_array.UBound
            If import_type = e_dxf_Import_type.keep_selected Then
                feature_array(feature).name = layer
            Else
                feature_array(feature).name = f_name
            End If
            feature_array(feature).UBound_sections = 0
            feature_array(feature).type = e_feature_type.aerial
        End If
        ' The first point of each entity opens a new boundary named after the entity. Keep draws
        ' it at pen width 1 and Explore at width 2.
        If new_boundry = True Then
            new_boundry = False
            feature_array(feature).UBound_boundrys += 1
            feature_array(feature).set_boundry_name(feature_array(feature).UBound_boundrys, comment)
            If import_type = e_dxf_Import_type.keep_selected Then
                feature_array(feature)(0)(feature_array(feature).UBound_boundrys).pen_width = 1
            Else
                feature_array(feature)(0)(feature_array(feature).UBound_boundrys).pen_width = 2
            End If
        End If
        boundry = feature_array(feature).UBound_boundrys
        ' The point is appended to the current boundary of section 0 by its cs_array index.
        feature_array(feature)(0)(boundry).UBound_points += 1
        point_count = feature_array(feature)(0)(boundry).UBound_points
        feature_array(feature)(0)(boundry)(point_count).index = cs_array.UBound
        feature_array(feature)(0)(boundry)(point_count).segment = e_feature_point_type.point
        Exit Sub

circle:
        '         (South Radius West)
        If import_type = e_dxf_Import_type.keep_selected Then
            If keep_this_point(comment) = False Then
                Exit Sub
            End If
        End If
        dxf_found = True
        cs_curves_array.UBound = cs_curves_array.UBound + 1
        ' selected_curves grows with each new curve, so select_boundarys can flag any of them.
        ReDim selected_curves(cs_curves_array.UBound)
        feature = cs_curves_array.UBound
        cs_curves_array(feature).name = comment
        cs_curves_array(feature).degree = 360
        cs_curves_array(feature).center.north = north
        cs_curves_array(feature).center.east = east
        cs_curves_array(feature).center.elevation = elev

        cs_curves_array(feature).pc.north = north + radius
        cs_curves_array(feature).pc.east = east
        cs_curves_array(feature).pc.elevation = elev
        cs_curves_array(feature).pc.origion = origion_type.cadd
        Exit Sub
curve:
        If import_type = e_dxf_Import_type.keep_selected Then
            If keep_this_point(comment) = False Then
                Exit Sub
            End If
        End If
        dxf_found = True
        cs_curves_array.UBound = cs_curves_array.UBound + 1
        ReDim selected_curves(cs_curves_array.UBound)
        feature = cs_curves_array.UBound
        cs_curves_array(feature).name = comment
        ' Both CAD angles become bearings; the PC is placed at the end angle and the PT at the
        ' start angle.
        end_angle = convert_cad_angle_to_cs(end_curve)
        start_angle = convert_cad_angle_to_cs(start_curve)
        'CAD Curves go anti-clockwise - need to find distance clockwise
        If end_angle > start_angle Then
            degrees = start_angle + 360 - end_angle
        Else
            degrees = start_angle - end_angle
        End If
        ' The two loops leave the sweep between 0 and 360: 270 first drops to -90 and is then
        ' raised back to 270.
        Do While degrees > 180
            degrees = degrees - 360
        Loop
        Do While degrees < 0
            degrees = degrees + 360
        Loop
        cs_curves_array(feature).degree = degrees

        cs_curves_array(feature).center.north = north
        cs_curves_array(feature).center.east = east
        cs_curves_array(feature).center.elevation = elev

        ' Bearings run clockwise from north, so cosine gives the north offset and sine the east
        ' offset. Centre N 0 E 0, radius 10 and CAD 0 to 90 give a PC at N 10 E 0 and a PT at N 0
        ' E 10.
        Dim end_angle_radians As Double = end_angle * Math.PI / 180
        cs_curves_array(feature).pc.north = north + radius * Math.Cos(end_angle_radians)
        cs_curves_array(feature).pc.east = east + radius * Math.Sin(end_angle_radians)
        cs_curves_array(feature).pc.elevation = elev
        cs_curves_array(feature).pc.origion = origion_type.cadd

        Dim start_angle_radians As Double = start_angle * Math.PI / 180
        cs_curves_array(feature).pt.north = north + radius * Math.Cos(start_angle_radians)
        cs_curves_array(feature).pt.east = east + radius * Math.Sin(start_angle_radians)
        cs_curves_array(feature).pt.elevation = elev
        cs_curves_array(feature).pt.origion = origion_type.cadd

        Dim distance_between_pc_and_pt As Double
        If degrees > 360.00001 And degrees < 0.00001 Then Exit Sub
        ' A sweep within 0.00001 of 180 would need an unbounded tangent length, so the PI is left
        ' unset.
        If degrees > 179.99999 And degrees < 180.00001 Then Exit Sub

        ' Tangent length is radius times tan of half the sweep, and degrees * π / 360 is that half
        ' angle in radians; radius 10 with a 90 degree sweep gives 10.
        distance_between_pc_and_pt = radius * Math.Tan(degrees * Math.PI / 360)
        Dim pi_angle As Double
        ' The PI lies along the tangent at the PC, at bearing end + 90, because the curve turns
        ' clockwise from the PC. In the example above the PI falls at N 10 E 10.
        pi_angle = ((end_angle + 90) * Math.PI) / 180
        cs_curves_array(feature).pi.north = cs_curves_array(feature).pc.north + distance_between_pc_and_pt * Math.Cos(pi_angle)
        cs_curves_array(feature).pi.east = cs_curves_array(feature).pc.east + distance_between_pc_and_pt * Math.Sin(pi_angle)
        cs_curves_array(feature).pi.elevation = elev
        cs_curves_array(feature).pi.origion = origion_type.cadd

    End Sub
    ''' <summary>
    ''' Converts a CAD angle, measured anticlockwise from east, to a bearing measured clockwise from
    ''' north. After normalising to 0..360, angles up to 90 become 90 minus the angle and larger
    ''' ones become 450 minus it. So 30 gives 60, 180 gives 270, 270 gives 180, and 0 and 360 both
    ''' give 90.
    ''' </summary>
    Public Function convert_cad_angle_to_cs(ByVal c_a As Double) As Double
        Do While c_a < 0
            c_a += 360
        Loop
        Do While c_a > 360
            c_a -= 360
        Loop
        If c_a = 0 Then
            Return 90
        ElseIf c_a <= 90 Then
            Return 90 - c_a
        Else
            Return 360 - (c_a - 90)
        End If

    End Function
    ''' <summary>
    ''' Builds the Keep name lists from the picked rows of ListView_Selected, so it must run while
    ''' the list still holds them. Each list restarts with one unset element.
    ''' </summary>
    Sub setup_selected_points()
        Dim count As Integer
        ReDim line(0)
        ReDim p_line(0)
        ReDim threed_line(0)
        ReDim circle(0)
        For count = 0 To ListView_Selected.Items.Count - 1
            If ListView_Selected.Items(count).Selected = True Then
                add_item(ListView_Selected.Items(count).Text)
            End If
        Next
    End Sub
    Sub add_item(ByVal item As String)
        Dim count As Integer
        ' The kind tests run in the same order as in keep_this_point, so a name is stored in the
        ' list where it will later be looked up.
        If item.Contains(" L") Then
            count = line.Length
            ReDim Preserve line(count)
            line(count) = item
        ElseIf item.Contains(" PL") Then
            count = p_line.Length
            ReDim Preserve p_line(count)
            p_line(count) = item
        ElseIf item.Contains(" 3dPL") Then
            count = threed_line.Length
            ReDim Preserve threed_line(count)
            threed_line(count) = item
        ElseIf item.Contains(" Circle") Or item.Contains(" Curve") Then
            count = circle.Length
            ReDim Preserve circle(count)
            circle(count) = item
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the name is in the list for its kind. A name that fits no kind falls
    ''' through to the default False.
    ''' </summary>
    Function keep_this_point(ByVal comment As String) As Boolean
        Dim count As Integer
        Dim length As Integer
        If comment.Contains(" L") Then
            length = line.Length
            For count = 0 To length - 1
                If line(count) = comment Then
                    Return True
                End If
            Next
            Return False
        ElseIf comment.Contains(" PL") Then
            length = p_line.Length
            For count = 0 To length - 1
                If p_line(count) = comment Then
                    Return True
                End If
            Next
            Return False
        ElseIf comment.Contains(" 3dPL") Then
            length = threed_line.Length
            For count = 0 To length - 1
                If threed_line(count) = comment Then
                    Return True
                End If
            Next
            Return False
        ElseIf comment.Contains(" Circle") Or comment.Contains(" Curve") Then
            length = circle.Length
            For count = 0 To length - 1
                If circle(count) = comment Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function
    Private Sub ListView_Layer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_Layer.SelectedIndexChanged
        set_explore_enable()
    End Sub
    Private Sub ListView_Selected_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView_Selected.KeyDown
        ' Ctrl+A and Ctrl+C act as the Select All and Clear All buttons.
        If e.Control = True And e.KeyCode = Keys.A Then
            Button_Select_All.PerformClick()
        ElseIf e.Control = True And e.KeyCode = Keys.C Then
            Button_Clear_All.PerformClick()
        End If
    End Sub

    Private Sub ListView_Selected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_Selected.SelectedIndexChanged
        '       only call if not in select all/clear all routines
        '       call this routine at the end of select all & clear all routines
        '       These boundries are displayed in the display boundries array.
        If loading = True Then
            Exit Sub
        End If
        select_boundarys()
    End Sub
    Private Sub Button_Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_All.Click
        Dim count As Integer
        ' Rows are selected with the per-item handler suppressed, then the display is rebuilt
        ' once.
        loading = True
        For count = 0 To ListView_Selected.Items.Count - 1
            ListView_Selected.Items(count).Selected = True
        Next
        loading = False
        select_boundarys()
    End Sub
    Private Sub Button_Clear_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear_All.Click
        Dim count As Integer
        ' Rows are deselected with the per-item handler suppressed, then the display is rebuilt
        ' once, which leaves it empty.
        loading = True
        For count = 0 To ListView_Selected.Items.Count - 1
            ListView_Selected.Items(count).Selected = False
        Next
        loading = False

        select_boundarys()
    End Sub

    ''' <summary>
    ''' Rebuilds the display for the picked names. Boundaries are added to aerial_boundry_array and
    ''' curves are flagged in selected_curves. The walk relies on ListView_Selected listing
    ''' boundaries first and curves after, each in stored order, as Explore builds it.
    ''' </summary>
    Sub select_boundarys()
        Dim dxf_feature As Integer = -1
        Dim flag As Boolean
        Dim feature_count As Integer
        Dim curve_count As Integer
        Dim boundarys As Integer
        Dim selected_name As String
        Dim bv_boundry_feature As Boolean
        '       Loop to find & check dxf feature
        Dim boundary_feature_start As Integer
        Dim boundary_curve_start As Integer = original_curve_ub + 1
        '   First remove the original values
        aerial_boundry_array.UBound = original_aerial_boundry_ub
        For boundarys = original_curve_ub + 1 To cs_curves_array.UBound
            selected_curves(boundarys) = False
        Next
        '   Find the right feature
        For boundarys = 0 To feature_array.UBound
            If feature_array(boundarys).name = "DXF import" Then
                dxf_feature = boundarys
            End If
        Next

        For boundarys = 0 To ListView_Selected.Items.Count - 1
            If ListView_Selected.Items(boundarys).Selected = True Then
                selected_name = ListView_Selected.Items(boundarys).Text
                flag = False
                ' Once a curve has matched, later names skip the boundary search, since curves are
                ' listed after all boundaries.
                If dxf_feature = -1 Or feature_array.UBound = -1 Or bv_boundry_feature = True Then
                Else
                    ' The search starts at the last matched boundary because the rows follow
                    ' stored order, which avoids rescanning from zero.
                    For feature_count = boundary_feature_start To feature_array(dxf_feature).UBound_boundrys
                        If feature_array(dxf_feature).get_boundry_name(feature_count) = selected_name Then
                            'Save the position to skip next time round
                            boundary_feature_start = feature_count
                            'Add the selected Boundary to the display boundaries array
                            aerial_boundry_array.UBound += 1
                            aerial_boundry_array(aerial_boundry_array.UBound).feature = dxf_feature
                            aerial_boundry_array(aerial_boundry_array.UBound).section = 0
                            aerial_boundry_array(aerial_boundry_array.UBound).boundry = feature_count
                            flag = True
                            Exit For
                        End If
                    Next
                End If

                If flag = False Then
                    For curve_count = boundary_curve_start To cs_curves_array.UBound
                        If cs_curves_array(curve_count).name = selected_name Then
                            'Save the position to skip next time round
                            bv_boundry_feature = True
                            boundary_curve_start = curve_count
                            selected_curves(curve_count) = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        ' Sets the shared feature_clicked flag, as the Clear handler does.
        feature_clicked = True
    End Sub

    Private Sub CB_Line_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Line.CheckedChanged
        ' Each entity type check box re-evaluates whether Explore can run.
        set_explore_enable()
    End Sub

    Private Sub Cb_PolyLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PolyLine.CheckedChanged
        set_explore_enable()
    End Sub

    Private Sub CB_3D_Line_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_3D_Line.CheckedChanged
        set_explore_enable()
    End Sub

    Private Sub CB_Circle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Circle.CheckedChanged
        set_explore_enable()
    End Sub

    Private Sub CB_Arc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Arc.CheckedChanged
        set_explore_enable()
    End Sub
    ''' <summary>
    ''' True marks a pending Explore result. It locks the file, layer and type inputs so the
    ''' generated names can't change before Keep, and it enables Keep and Clear. False reverses this
    ''' and empties the name list.
    ''' </summary>
    Public Property explore_points_valid() As Boolean
        Get
            Return epv
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Button_Explore.Enabled = False
                Button_Open.Enabled = False
                ListView_Layer.Enabled = False
                CB_Line.Enabled = False
                CB_PolyLine.Enabled = False
                CB_3D_Line.Enabled = False
                CB_Circle.Enabled = False
                CB_Arc.Enabled = False
                Button_Keep.Enabled = True
                Button_Clear.Enabled = True
            Else
                Button_Explore.Enabled = True
                Button_Open.Enabled = True
                ListView_Layer.Enabled = True
                CB_Line.Enabled = True
                CB_PolyLine.Enabled = True
                CB_3D_Line.Enabled = True
                CB_Circle.Enabled = True
                CB_Arc.Enabled = True
                Button_Keep.Enabled = False
                Button_Clear.Enabled = False
                ListView_Selected.Items.Clear()
            End If
            epv = value
        End Set
    End Property
End Class
