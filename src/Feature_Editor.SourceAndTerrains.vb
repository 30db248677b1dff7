' Fills and keeps in step the source and destination list views of the feature editor, and manages
' the list of terrains. load_source lists candidate items: features of the same type, points
' picked by the All/Selected/Box buttons, or curves in both directions. load_destination lists the
' entries of the selected boundary or plane in the same row format and sets the boundary controls.
' reconcile_destination reads those rows back into the boundary or plane, sets the button states
' and starts a background thread that recomputes perimeter and area, whose results reach the
' labels through Invoke. The shared loading flag suppresses event-driven re-entry while lists and
' controls are rebuilt, and the terrain methods rebuild, name, rename-check and delete terrains.
Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ListView_Source from current_load and the source radio buttons, unless a repeat of
    ''' the previous load can be skipped. Every row carries its display text, a kind code in subitem
    ''' 1 ("F", "P", "CW" or "CCW") and an array index in subitem 2 written with Str.
    ''' reconcile_destination later parses these subitems with CInt once rows have been moved into
    ''' the destination list.
    ''' </summary>
    Public Sub load_source()
        'possible loads
        ' (feature) load the other features of the selected feature's type
        ' (points) source all, source selected or source box
        ' (curves) source curves

        Dim load_needed As Boolean = True

        ' A repeat of the same load type may skip the rebuild. All rebuilds only when an edit
        ' point changed, Curves never rebuilds, Selected always rebuilds. Box has no case here, so
        ' this check never skips a Box load.
        If current_load = last_load_feature Then 'same load as last time
            ' last_source_feature holds the radio button recorded at the previous rebuild; if a
            ' different button is now checked, no case sets load_needed to False and the list is
            ' rebuilt.
            Select Case last_source_feature
                Case e_feature_source.all
                    If RB_All.Checked Then
                        If edit_point_changed Then
                            load_needed = True
                        Else
                            load_needed = False
                        End If
                    End If

                Case e_feature_source.curves
                    If RB_Curves.Checked Then load_needed = False
                Case e_feature_source.selected
                    If RB_Selected.Checked Then load_needed = True
            End Select
            If Not load_needed Then Exit Sub

        Else
            ' A change of load type records the new type and never skips, whichever radio button
            ' is checked.
            last_load_feature = current_load
        End If

        ' Records which button drove this rebuild so the next call can compare against it; if none
        ' is checked, the previous value is kept.
        If RB_All.Checked Then last_source_feature = e_feature_source.all
        If RB_Curves.Checked Then last_source_feature = e_feature_source.curves
        If RB_Selected.Checked Then last_source_feature = e_feature_source.selected
        If RB_Box.Checked Then last_source_feature = e_feature_source.box

        ProgressBar1.Visible = True
        ' BeginUpdate suspends repainting during the adds and is matched by EndUpdate at skipload,
        ' so every early exit after this point must jump to skipload rather than use Exit Sub.
        ListView_Source.BeginUpdate()
        ' Clear removes the columns as well as the items, so a single header column is added again
        ' on every rebuild.
        ListView_Source.Clear()
        ListView_Source.View = View.Details


        If current_load = e_current_load.feature Then
            ListView_Source.Columns.Add("Source Features", 100, HorizontalAlignment.Left)
            'load all features of the same type as the selected feature
            For i = 0 To feature_array.UBound
                If i = s_f Then Continue For 'exclude the selected feauture from the load
                If feature_array(i).used_as_boundry Then Continue For 'exclude features used for boundrys
                ' Only features sharing the selected feature's type are offered; with three
                ' features of types A, B, A and s_f = 0, only index 2 is listed.
                If feature_array(i).type = feature_array(s_f).type Then
                    lv_item = ListView_Source.Items.Add(feature_array(i).name)
                    lv_item.SubItems.Add("F")  'e_feature_source
                    ' Str puts a leading space before a non-negative number, so 5 is stored as "
                    ' 5"; CInt accepts this when the row is read back.
                    lv_item.SubItems.Add(Str(i))  'array index
                End If
            Next
        Else
            ' The header follows the checked radio button, with a generic title when none is
            ' checked.
            If RB_All.Checked Or RB_Selected.Checked Or RB_Box.Checked Then
                ListView_Source.Columns.Add("Source Points", 100, HorizontalAlignment.Left)
            ElseIf RB_Curves.Checked Then ' curves
                ListView_Source.Columns.Add("Source Curves", 100, HorizontalAlignment.Left)
            Else
                ListView_Source.Columns.Add("Source", 100, HorizontalAlignment.Left)
            End If

            ' Skips all loading but still runs the shared cleanup at skipload, leaving an empty
            ' list with only its header.
            If s_f = -1 Then GoTo skipload 'the feature to load from is not selected

            'Load the points in the source listview
            If RB_All.Checked Then

                ' Maximum is the last index, so the final assignment Value = UBound fills the bar.
                ProgressBar1.Maximum = cs_array.UBound
                For i = 0 To cs_array.UBound
                    ProgressBar1.Value = i
                    lv_item = ListView_Source.Items.Add(cs_array(i).ToString)
                    lv_item.SubItems.Add("P")  'e_feature_source
                    lv_item.SubItems.Add(Str(i))  'array index
                Next

            ElseIf RB_Selected.Checked Then

                ' high_light_points is a Boolean array parallel to cs_array; when it is Nothing
                ' there is no selection and the list stays empty.
                If high_light_points Is Nothing Then GoTo skipload

                ProgressBar1.Maximum = cs_array.UBound
                For i = 0 To cs_array.UBound
                    If high_light_points(i) Then
                        lv_item = ListView_Source.Items.Add(cs_array(i).ToString)
                        lv_item.SubItems.Add("P")  'e_feature_source
                        lv_item.SubItems.Add(Str(i))  'array index
                        ' The bar only advances at highlighted points, so it jumps to the index of
                        ' each one.
                        ProgressBar1.Value = i
                    End If
                Next

            ElseIf RB_Box.Checked Then
                ' The count starts at -1 so it ends as a last index: three points in the box give
                ' 2, and -1 means no point lies inside it.
                Dim pts_in_box As Integer = -1
                If points_in_box Is Nothing Then GoTo skipload
                For i = 0 To cs_array.UBound
                    If points_in_box(i) Then pts_in_box += 1
                Next
                If pts_in_box = -1 Then GoTo skipload

                ProgressBar1.Maximum = cs_array.UBound
                For i = 0 To cs_array.UBound
                    ' A point is listed only when it is inside the box and also flagged in
                    ' terrain_points, which is indexed like cs_array.
                    If points_in_box(i) = True And terrain_points(i) Then
                        If points_in_box(i) Then
                            lv_item = ListView_Source.Items.Add(cs_array(i).ToString)
                            lv_item.SubItems.Add("P")  'e_feature_source
                            lv_item.SubItems.Add(Str(i))  'array index
                        End If
                        ProgressBar1.Value = i
                    End If
                Next

            ElseIf RB_Curves.Checked Then
                'Load the curves in the source listview
                If cs_curves_array.UBound = -1 Then GoTo skipload
                ProgressBar1.Maximum = cs_curves_array.UBound
                ' Each curve gives two rows with the same index, one for each direction; curve 0
                ' named C1 yields "C1    CW" and "C1    CCW", both with index " 0". The kind code
                ' in subitem 1 decides which segment type reconcile_destination stores.
                For i = 0 To cs_curves_array.UBound
                    lv_item = ListView_Source.Items.Add(cs_curves_array(i).name & "    CW")
                    lv_item.SubItems.Add("CW")
                    lv_item.SubItems.Add(Str(i))  'array index
                    lv_item = ListView_Source.Items.Add(cs_curves_array(i).name & "    CCW")
                    lv_item.SubItems.Add("CCW")
                    lv_item.SubItems.Add(Str(i))  'array index
                    ProgressBar1.Value = i
                Next

            End If
        End If
' Shared exit for both the normal path and every skip: sizes column 0 to its content, resumes
' painting and hides the bar.
skipload:
        ListView_Source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView_Source.EndUpdate()
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Sets the boundary controls for the current selection, then rebuilds ListView_Destination
    ''' from the selected boundary's entries or from the section's plane points. It uses the same
    ''' three-column row format as the source list, so rows can move between the two lists and be
    ''' read back with CInt.
    ''' </summary>
    Public Sub load_destination()
        ' While terrain_changed is set, the destination list is not rebuilt at all.
        If terrain_changed Then Exit Sub
        'the destination is loaded for the selected feature

        If s_f <> -1 Then 'if feature has been selcted

            ' A changed edit point forces a load and clears the flag. Otherwise a profile_stations
            ' feature skips the load while feature_clicked is set, and other feature types also
            ' skip it while highlight_changed is set.
            If edit_point_changed Then  ' Has the destination point been changed?
                edit_point_changed = False 'so that the next call will not be rejected
            ElseIf feature_array(s_f).type = e_feature_type.profile_stations Then
                If feature_clicked Then Exit Sub  ' reject load_destination calls while a feature is clicked
            Else
                If feature_clicked Or highlight_changed Then Exit Sub
            End If

        End If


        ProgressBar2.Visible = True
        ' Set while combo boxes and check boxes are changed in code, so change handlers that test
        ' loading, like the radio-button handlers here, ignore these programmatic changes.
        loading = True
        Select Case current_load
            Case e_current_load.none

                CB_Closed_Boundry.Enabled = False
                ' With CheckBox2 checked, the color and line width controls are left as they are.
                If CheckBox2.Checked Then
                Else
                    Button_Color.Enabled = False
                    CB_LineWidth.Enabled = False
                    CB_LineWidth.SelectedIndex = 0
                End If

                Button_Hatch.Enabled = False
                TextBox7.Enabled = False
                Label11.Visible = False
                TextBox9.Visible = False
                Label12.Visible = False 'closed boundry label
                Label13.Visible = False
                Label14.Visible = False
                Label15.Visible = False

            Case e_current_load.points

                CB_Closed_Boundry.Enabled = True
                TextBox7.Enabled = True
                Button_Color.Enabled = True

                If s_s = -1 Then
                    CB_Closed_Boundry.Checked = False
                    Button_Hatch.Enabled = False
                    Label12.Visible = False 'closed boundry label
                    Label13.Visible = False
                    Label14.Visible = False
                    Label15.Visible = False

                ElseIf s_b <> -1 Then

                    'set the line width
                    CB_LineWidth.SelectedIndex = feature_array(s_f).section(s_s).boundry(s_b).pen_width - 1
                    CB_LineWidth.Enabled = True

                    If feature_array(s_f).section(s_s).boundry(s_b).closed_boundry Then
                        CB_Closed_Boundry.Checked = True
                        Button_Hatch.Enabled = True
                        Label12.Visible = True 'closed boundry label

                        Label13.Visible = True
                        ' Values are formatted with "#0." followed by job.dec_string; if that
                        ' string were "00", a perimeter of 12.345 would show as 12.35 with at
                        ' least one digit before the point.
                        Label14.Text = Format(feature_array(s_f).section(s_s).boundry(s_b).perimeter, "#0." & job.dec_string)
                        Label14.Visible = True
                        Label15.Visible = True
                        Label15.Text = Format(feature_array(s_f).section(s_s).boundry(s_b).area, "#0." & job.dec_string)
                    Else
                        CB_Closed_Boundry.Checked = False
                        Button_Hatch.Enabled = False
                        Label12.Visible = False 'closed boundry label
                        Label13.Visible = False
                        Label14.Visible = False
                        Label15.Visible = False

                    End If
                End If

                ' The offset belongs to a boundary, so it is shown only while one is selected.
                If feature_array(s_f).type = e_feature_type.profile_inverse And s_s <> -1 And s_b <> -1 Then
                    Label11.Visible = True
                    ' While setting_offset is True the text box keeps its current text instead of
                    ' being reloaded from the boundary.
                    If setting_offset = False Then
                        TextBox9.Text = Format(feature_array(s_f).section(s_s).boundry(s_b).station_offset, "#0." & job.dec_string)
                    End If
                    TextBox9.Visible = True
                Else
                    Label11.Visible = False
                    TextBox9.Visible = False
                End If

            ' A feature load changes none of these controls.
            Case e_current_load.feature

        End Select
        loading = False

        ListView_Destination.BeginUpdate()
        ListView_Destination.Clear()
        ListView_Destination.View = View.Details

        ' set up destination ListView
        Select Case current_load
            Case e_current_load.none
                ListView_Destination.Columns.Add("Destination", 100, HorizontalAlignment.Left)
            Case e_current_load.points
                ' For profile_stations, once a section is selected the header names the station
                ' through high_light_name.
                If feature_array(s_f).type = e_feature_type.profile_stations Then
                    If s_s = -1 Then
                        ListView_Destination.Columns.Add("Destination Points", 100, HorizontalAlignment.Left)
                    Else
                        ListView_Destination.Columns.Add("Station " & high_light_name & " Points", 100, HorizontalAlignment.Left)
                    End If
                Else
                    ListView_Destination.Columns.Add("Destination Points", 100, HorizontalAlignment.Left)
                End If
            Case e_current_load.feature
                ListView_Destination.Columns.Add("Destination Feature", 100, HorizontalAlignment.Left)
            Case e_current_load.plane
                ListView_Destination.Columns.Add("Plane Points", 100, HorizontalAlignment.Left)
        End Select

        'load the destination info in the ListView_destination
        If current_load = e_current_load.plane Then
            Dim plane0, plane1 As Integer
            ' -1 marks an unset plane point, and with no section selected both are treated as
            ' unset, so the list gets zero, one or two rows in plane_0, plane_1 order.
            If s_s = -1 Then plane0 = -1 : plane1 = -1 Else plane0 = feature_array(s_f).section(s_s).plane_0 : plane1 = feature_array(s_f).section(s_s).plane_1
            If plane0 <> -1 Then
                lv_item = ListView_Destination.Items.Add(cs_array(plane0).ToString)
                lv_item.SubItems.Add("P")  'e_feature_source
                lv_item.SubItems.Add(Str(plane0))  'array index
            End If

            If plane1 <> -1 Then
                lv_item = ListView_Destination.Items.Add(cs_array(plane1).ToString)
                lv_item.SubItems.Add("P")  'e_feature_source
                lv_item.SubItems.Add(Str(plane1))  'array index
            End If
        ElseIf s_b <> -1 Then   'load the points or features for a boundry line
            Select Case current_load
                Case e_current_load.none
                    'do nothing
                Case e_current_load.points, e_current_load.feature
                    ' AndAlso stops before section(-1) is indexed when no section is selected; a
                    ' boundary whose UBound_points is -1 leaves the list empty.
                    If s_s <> -1 AndAlso feature_array(s_f).section(s_s).boundry(s_b).UBound_points <> -1 Then
                        ProgressBar2.Maximum = feature_array(s_f).section(s_s).boundry(s_b).UBound_points
                        Dim test As e_feature_point_type
                        For i = 0 To feature_array(s_f).section(s_s).boundry(s_b).UBound_points
                            ' segment decides what index refers to: a point in cs_array, a curve
                            ' in cs_curves_array or a feature in feature_array, while a break has
                            ' no target and is written with index -1.
                            test = feature_array(s_f).section(s_s).boundry(s_b).p(i).segment
                            If test = e_feature_point_type.point Then
                                lv_item = ListView_Destination.Items.Add(cs_array(feature_array(s_f).section(s_s).boundry(s_b).p(i).index).ToString)
                                lv_item.SubItems.Add("P")  'e_feature_source 
                                lv_item.SubItems.Add(Str(feature_array(s_f).section(s_s).boundry(s_b).p(i).index))  'array index
                            ElseIf test = e_feature_point_type.curve_CW Then
                                ' Curve rows here use two spaces before the direction and source
                                ' rows use four; only subitems 1 and 2 are read back, so the
                                ' display text does not affect what is stored.
                                lv_item = ListView_Destination.Items.Add(cs_curves_array(feature_array(s_f).section(s_s).boundry(s_b).p(i).index).name & "  CW")
                                lv_item.SubItems.Add("CW")  'e_curve_direction
                                lv_item.SubItems.Add(Str(feature_array(s_f).section(s_s).boundry(s_b).p(i).index))  'array index

                            ElseIf test = e_feature_point_type.curve_CCW Then
                                lv_item = ListView_Destination.Items.Add(cs_curves_array(feature_array(s_f).section(s_s).boundry(s_b).p(i).index).name & "  CCW")
                                lv_item.SubItems.Add("CCW")  'e_curve_direction
                                lv_item.SubItems.Add(Str(feature_array(s_f).section(s_s).boundry(s_b).p(i).index))  'array index

                            ElseIf test = e_feature_point_type.line_break Then
                                lv_item = ListView_Destination.Items.Add("Break")
                                lv_item.SubItems.Add("B")  'e_feature_source
                                lv_item.SubItems.Add(Str(-1))  'array index
                            ElseIf test = e_feature_point_type.feature Then
                                lv_item = ListView_Destination.Items.Add(feature_array(feature_array(s_f).section(s_s).boundry(s_b).p(i).index).name)
                                lv_item.SubItems.Add("F")  'e_feature_source
                                lv_item.SubItems.Add(Str(feature_array(s_f).section(s_s).boundry(s_b).p(i).index))  'array index
                            End If
                            ProgressBar2.Value = i
                        Next
                    End If
            End Select
        End If
        ListView_Destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

        'update the status of destination buttons 
        loading = True 'reconcile_destination is skipped while loading
        reconcile_destination()
        loading = False
        ListView_Destination.EndUpdate()
        ProgressBar2.Visible = False

    End Sub

    ''' <summary>
    ''' Called after changes to the destination list and on each selection change; it returns at
    ''' once while loading or feature_index_changed is set. Otherwise it finds whether any row is
    ''' selected, sets button visibility and enablement, and writes the rows back into the section's
    ''' plane indices or the boundary's p entries. For a closed boundary it then starts a thread to
    ''' recompute perimeter and area, and it restarts Timer1.
    ''' </summary>
    Public Sub reconcile_destination()
        'this sub insures that the program structure matches the destination listview AND that the buttons are enabled
        ' it is called after any change that modifies the destination listview

        If loading Or feature_index_changed Then Exit Sub
        Dim des_item_selected As Boolean

        ' des_item_selected keeps its default False when the list is empty or no row is selected.
        If ListView_Destination.Items.Count = 0 Then
            des_item_selected = False
        Else
            For i = 0 To ListView_Destination.Items.Count - 1
                If ListView_Destination.Items(i).Selected Then
                    des_item_selected = True
                    Exit For
                End If
            Next
        End If

        Select Case current_load
            Case e_current_load.none
                Button_Point_Up.Visible = False
                Button_Point_Down.Visible = False
                Button_Point_Add.Visible = False
                Button_Point_Remove.Visible = False
            ' Every load type other than none shows all four buttons.
            Case Else
                Button_Point_Up.Visible = True
                Button_Point_Down.Visible = True
                Button_Point_Add.Visible = True
                Button_Point_Remove.Visible = True
        End Select

        ' With fewer than two rows there is nothing to reorder, so Up and Down are disabled and
        ' adding stays possible.
        If ListView_Destination.Items.Count < 2 Then
            Button_Point_Add.Enabled = True
            Button_Point_Up.Enabled = False
            Button_Point_Down.Enabled = False

        End If
        If ListView_Destination.Items.Count > 0 Then Button_Point_Remove.Enabled = True

        ' Data is written back only when a section is selected and, except for a plane, a boundary.
        If s_s <> -1 And (s_b <> -1 Or current_load = e_current_load.plane) Then
            Select Case current_load
                Case e_current_load.plane
                    If ListView_Destination.Items.Count = 0 Then
                        Button_Point_Remove.Enabled = False
                        feature_array(s_f).section(s_s).plane_0 = -1
                        feature_array(s_f).section(s_s).plane_1 = -1
                        set_station_text()
                    ElseIf ListView_Destination.Items.Count = 1 Then
                        ' Row 0 becomes plane_0 and row 1 becomes plane_1, so moving a row swaps
                        ' which point is which; subitem 2 such as " 17" parses to 17.
                        feature_array(s_f).section(s_s).plane_0 = CInt(ListView_Destination.Items(0).SubItems(2).Text)
                        feature_array(s_f).section(s_s).plane_1 = -1
                        set_station_text()
                    ElseIf ListView_Destination.Items.Count = 2 Then
                        ' A plane holds two points, so Add is disabled once both are present.
                        Button_Point_Add.Enabled = False
                        feature_array(s_f).section(s_s).plane_0 = CInt(ListView_Destination.Items(0).SubItems(2).Text)
                        feature_array(s_f).section(s_s).plane_1 = CInt(ListView_Destination.Items(1).SubItems(2).Text)
                        set_station_text()
                        If des_item_selected Then
                            ' With two rows, the first selected row can only move toward the
                            ' other: row 1 can go up and row 0 can go down.
                            If ListView_Destination.SelectedIndices(0) = 1 Then
                                Button_Point_Up.Enabled = True
                                Button_Point_Down.Enabled = False
                            Else
                                Button_Point_Up.Enabled = False
                                Button_Point_Down.Enabled = True
                            End If
                        End If
                    End If

                Case e_current_load.points
                    If feature_array(s_f).type = e_feature_type.profile_stations AndAlso s_s = -1 Then Exit Sub

                    ' UBound_points is set from the row count before p is written in list order:
                    ' three rows give UBound_points = 2 and fill p(0) to p(2).
                    feature_array(s_f).section(s_s).boundry(s_b).UBound_points = ListView_Destination.Items.Count - 1
                    For i = 0 To ListView_Destination.Items.Count - 1
                        ' The kind code in subitem 1 selects the segment type; a code other than
                        ' the five listed leaves p(i) unchanged.
                        Select Case ListView_Destination.Items(i).SubItems(1).Text
                            Case "P"
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).segment = e_feature_point_type.point
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).index = CInt(ListView_Destination.Items(i).SubItems(2).Text)
                            Case "CW"
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).segment = e_feature_point_type.curve_CW
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).index = CInt(ListView_Destination.Items(i).SubItems(2).Text)
                            Case "CCW"
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).segment = e_feature_point_type.curve_CCW
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).index = CInt(ListView_Destination.Items(i).SubItems(2).Text)

                            Case "B" 'Line break
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).segment = e_feature_point_type.line_break
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).index = -1

                            Case "F"
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).segment = e_feature_point_type.feature
                                feature_array(s_f).section(s_s).boundry(s_b).p(i).index = CInt(ListView_Destination.Items(i).SubItems(2).Text)
                        End Select
                    Next
                    If ListView_Destination.Items.Count = 0 Then
                        Button_Point_Remove.Enabled = False
                    ElseIf ListView_Destination.Items.Count >= 2 Then
                        ' Up is disabled when the first row is selected and Down when the last row
                        ' is, because they cannot move further; each is checked separately when
                        ' several rows are selected.
                        If ListView_Destination.Items(0).Selected Then
                            Button_Point_Up.Enabled = False
                        Else
                            Button_Point_Up.Enabled = True
                        End If
                        If ListView_Destination.Items(ListView_Destination.Items.Count - 1).Selected Then
                            Button_Point_Down.Enabled = False
                        Else
                            Button_Point_Down.Enabled = True
                        End If
                    End If

                Case e_current_load.feature 'DEST=FEATURES
                    ' A feature boundary takes its count from the list, but only a single row is
                    ' written back into p(0); with zero rows UBound_points becomes -1. Add is
                    ' disabled as soon as one row is present.
                    feature_array(s_f).section(s_s).boundry(s_b).UBound_points = ListView_Destination.Items.Count - 1
                    If ListView_Destination.Items.Count = 1 Then
                        feature_array(s_f).section(s_s).boundry(s_b).p(0).segment = e_feature_point_type.feature
                        feature_array(s_f).section(s_s).boundry(s_b).p(0).index = CInt(ListView_Destination.Items(0).SubItems(2).Text)
                    End If
                    Button_Point_Up.Enabled = False
                    Button_Point_Down.Enabled = False

                    If ListView_Destination.Items.Count = 0 Then
                        Button_Point_Add.Enabled = True
                        Button_Point_Remove.Enabled = False
                    Else
                        Button_Point_Add.Enabled = False
                        Button_Point_Remove.Enabled = True
                    End If
            End Select

            '''''''''''''''check if area can be calculated ''''''''''''''''''''''''
            'exit if index is not good

            If s_f = -1 Then Exit Sub
            If feature_array(s_f).type = e_feature_type.profile_stations AndAlso s_s = -1 Then Exit Sub

            'calculate only for a properly set closed boundry
            If s_b <> -1 AndAlso feature_array(s_f).UBound_sections <> -1 AndAlso feature_array(s_f).section(s_s).UBound_boundrys <> -1 AndAlso feature_array(s_f).section(s_s).boundry(s_b).closed_boundry Then

                'abort a calculation that is still running before starting another thread
                If thread1 Is Nothing Then
                Else
                    thread1.Abort()
                End If

                ' try_to_calculate_area sets thread1 back to Nothing when it finishes, so a
                ' non-Nothing value means a calculation may still be running.
                thread1 = New System.Threading.Thread(AddressOf try_to_calculate_area)
                thread1.Start()
            End If
        End If

        ' Timer1 restarts after each reconcile, at 10 ms when update_while_resizing is set and at
        ' 100 ms otherwise.
        If job.update_while_resizing Then
            Timer1.Interval = 10
        Else
            Timer1.Interval = 100
        End If
        ' The timer is not started while tab_clicked is True.
        If tab_clicked = False Then Timer1.Start()

    End Sub

    ''' <summary>
    ''' Runs on thread1. It validates the snapshot of the selection, then asks Edit_dialog to
    ''' normalize the points and compute the perimeter, and the area only if ok_to_calculate_area
    ''' also passes. If normalizing is refused, both values are zeroed. The stored values are
    ''' formatted and posted to Label14 and Label15 through setters that marshal the call to the UI
    ''' thread.
    ''' </summary>
    Public Sub try_to_calculate_area()
        ' Exits before any label update is posted to a form that is closing.
        If form_closing Then Exit Sub
        Dim f, s, b As Integer
        Dim perimeter As Double
        Dim area As Double
        ' f, s and b snapshot the selection for the calculation; the labels show the same boundary.
        f = s_f
        s = s_s
        b = s_b
        ' The selection may have moved to a feature without this boundary since the thread started.
        If f < 0 OrElse f > feature_array.UBound OrElse s < 0 OrElse s > feature_array(f).UBound_sections Then Exit Sub
        If b < 0 OrElse b > feature_array(f)(s).UBound_boundrys Then Exit Sub
        If Edit_dialog.ok_to_normalize_points(f, s, b) Then
            Edit_dialog.calc_boundry_perimeter(f, s, b)
            ' When the area check fails, the stored area keeps whatever value it had, and that
            ' value is what gets displayed.
            If Edit_dialog.ok_to_calculate_area(f, s, b) Then
                Edit_dialog.calc_boundry_area(f, s, b)
            End If
        Else
            feature_array(f)(s)(b).perimeter = 0
            feature_array(f)(s)(b).area = 0
        End If
        perimeter = feature_array(f)(s)(b).perimeter
        label14_set_text(Format(perimeter, "#0." & job.dec_string))
        area = feature_array(f)(s)(b).area
        label15_set_text(Format(area, "#0." & job.dec_string))
        ' Marks that no calculation is pending for the next reconcile_destination.
        thread1 = Nothing
    End Sub

    ''' <summary>
    ''' Label14 belongs to the UI thread. Called from thread1, InvokeRequired is True and the method
    ''' re-invokes itself on the UI thread through a label_settextcallback delegate; Invoke waits
    ''' for that call, which finds InvokeRequired False and sets the text.
    ''' </summary>
    Public Sub label14_set_text(ByVal [text] As String)
        If Me.Label14.InvokeRequired Then
            Dim d As New label_settextcallback(AddressOf label14_set_text)
            Me.Invoke(d, New Object() {[text]})
        Else
            Me.Label14.Text = [text]
        End If
    End Sub

    ''' <summary>
    ''' Same marshaling as label14_set_text, used for the area label.
    ''' </summary>
    Public Sub label15_set_text(ByVal [text] As String)
        If Me.Label15.InvokeRequired Then
            Dim d As New label_settextcallback(AddressOf label15_set_text)
            Me.Invoke(d, New Object() {[text]})
        Else
            Me.Label15.Text = [text]
        End If
    End Sub

    Private Sub ListView_Destination_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_Destination.SelectedIndexChanged
        reconcile_destination()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being unchecked and for the one being checked; only
    ''' the checked one reloads, so one click causes a single load_source.
    ''' </summary>
    Private Sub RB_All_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_All.CheckedChanged
        If loading Then Exit Sub 'set to true durring program load
        If RB_All.Checked Then load_source()
    End Sub
    Private Sub RB_Selected_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_Selected.CheckedChanged
        If loading Then Exit Sub 'set to true durring program load
        If RB_Selected.Checked Then load_source()
    End Sub
    Private Sub RB_Box_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_Box.CheckedChanged
        If loading Then Exit Sub 'set to true durring program load
        If RB_Box.Checked Then load_source()
    End Sub
    Private Sub RB_Curves_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_Curves.CheckedChanged
        If loading Then Exit Sub 'set to true durring program load
        If RB_Curves.Checked Then load_source()
    End Sub

    ''' <summary>
    ''' Builds the terrain tab once; terrain_loaded makes later calls return at once. It disables
    ''' the terrain controls first, then loads the terrain list, the terrain source list and the
    ''' terrain destination list in that order.
    ''' </summary>
    Public Sub set_up_Terrain()
        If terrain_loaded Then Exit Sub

        TextBox14.Enabled = False
        RB_ter_all.Enabled = False
        RB_ter_selected.Enabled = False
        RB_ter_box.Enabled = False
        Button_terrain_delete.Enabled = False
        Button_terrain_add_all.Visible = False
        Button_terrain_del_all.Visible = False
        Button_terrain_add.Visible = False
        Button_terrain_del.Visible = False
        Button_ter_filter.Enabled = False
        GroupBox11.Visible = False

        ' load features must be called before terrains
        terrain_load()
        load_ter_source()
        load_ter_destination()

        terrain_loaded = True

    End Sub

    ''' <summary>
    ''' Rebuilds ListView_terrain in terrain_array order, keeping the array index in subitem 1, so
    ''' row i is terrain i. Clear drops any selection, so s_ter is reset to match.
    ''' </summary>
    Public Sub terrain_load()

        ListView_terrain.BeginUpdate()
        ListView_terrain.Clear()
        ListView_terrain.View = View.Details
        ListView_terrain.Columns.Add("Terrain Name", 240, HorizontalAlignment.Left)

        For i = 0 To terrain_array.UBound
            lv_item = ListView_terrain.Items.Add(terrain_array(i).name)
            lv_item.SubItems.Add(Str(i))
        Next
        s_ter = -1 ' no terrain is selected
        ListView_terrain.EndUpdate()

    End Sub

    Private Sub Button_terrain_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_terrain_new.Click
        ' The name is computed before the array grows, so the new empty entry is not part of the
        ' scan.
        Dim s As String = default_terrain_name()
        terrain_array.UBound += 1
        terrain_array(terrain_array.UBound).name = s
        terrain_load()

        ' The new terrain is last in the array, so its row is the last row.
        ListView_terrain.Items(ListView_terrain.Items.Count - 1).Selected = True
        ' The name is set under loading so TextBox14_TextChanged neither marks the terrain
        ' modified nor runs the name check for this programmatic change.
        loading = True
        TextBox14.Text = s
        loading = False
        TextBox14.Focus()
        main_form.load_terrain()

    End Sub

    ''' <summary>
    ''' Returns "Terrain" followed by one more than the largest number found after "Terrain" in
    ''' existing names. Names Terrain1, Terrain4 and Ridge give 4, so the result is "Terrain5"; an
    ''' empty array gives "Terrain1".
    ''' </summary>
    Public Function default_terrain_name() As String

        Dim i As Integer
        Dim last_terrain As Integer = terrain_array.UBound
        If last_terrain = -1 Then Return "Terrain1"

        Dim s As String
        Dim max_val As Integer
        For i = 0 To last_terrain
            If terrain_array(i).name.StartsWith("Terrain") Then
                ' Substring(7) drops the seven letters of "Terrain"; Val reads leading digits, so
                ' "Terrain2b" counts as 2 and a suffix with no leading digits counts as 0.
                s = terrain_array(i).name.Substring(7)
                If Val(s) > max_val Then max_val = CInt(Val(s))
            End If
        Next

        ' max_val starts at 0, so with no numbered names this yields 1.
        max_val = max_val + 1

        ' Str gives " 5" for 5; TrimStart removes the leading space so the name has none.
        Return "Terrain" & Str(max_val).TrimStart(" "c)
    End Function

    Private Sub TextBox14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Click
        ' Selecting all the text on click or focus lets typing replace the whole name.
        TextBox14.SelectAll()
    End Sub

    Private Sub TextBox14_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.GotFocus
        TextBox14.SelectAll()
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        If loading Then Exit Sub

        ' Each keystroke marks the terrains as modified and re-runs the name check.
        terrain_modified = True
        terrain_name_ok()

    End Sub

    ''' <summary>
    ''' Writes TextBox14's text as the name of the selected terrain unless another terrain already
    ''' has that name. A duplicate only changes the row text to "Duplicate Name" and leaves the
    ''' stored name unchanged. A successful rename restarts Timer1 at 50 ms or 500 ms depending on
    ''' update_while_resizing.
    ''' </summary>
    Public Sub terrain_name_ok()

        Dim i As Integer

        ' SelectedIndices(0) throws when no row is selected; the Catch handles that case by
        ' beeping and clearing the text box.
        Try
            If ListView_terrain.SelectedIndices(0) = -1 Then Exit Sub
        Catch ex As Exception
            Beep()
            TextBox14.Clear()
            Exit Sub
        End Try

        For i = 0 To terrain_array.UBound
            ' The selected terrain's own entry is skipped, so keeping its current name is not a
            ' duplicate.
            If i <> ListView_terrain.SelectedIndices(0) AndAlso terrain_array(i).name = TextBox14.Text Then
                Beep()
                ListView_terrain.Items(ListView_terrain.SelectedIndices(0)).Text = "Duplicate Name"
                Exit Sub
            End If
        Next

        ' The row index serves as the array index, which holds because terrain_load adds rows in
        ' array order.
        terrain_array(ListView_terrain.SelectedIndices(0)).name = TextBox14.Text
        ListView_terrain.Items(ListView_terrain.SelectedIndices(0)).Text = TextBox14.Text

        If job.update_while_resizing Then
            Timer1.Interval = 50
        Else
            Timer1.Interval = 500
        End If
        Timer1.Start()

    End Sub

    Private Sub Button_terrain_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_terrain_delete.Click

        ' loading stays True for the whole sequence so clearing TextBox14 and changing controls do
        ' not trigger their handlers.
        loading = True
        terrain_delete()
        main_form.load_terrain()
        terrain_load()
        If terrain_array.UBound = -1 Then
            Button_terrain_delete.Enabled = False
            TextBox14.Clear()
            TextBox14.Enabled = False
            RB_ter_all.Enabled = False
            RB_ter_selected.Enabled = False
            RB_ter_box.Enabled = False
            Button_terrain_add_all.Visible = False
            Button_terrain_del_all.Visible = False
            Button_terrain_add.Visible = False
            Button_terrain_del.Visible = False
            last_source_terrain = e_feature_source.none
            ' clear the terrain source ListView using the old radio button setting
            load_ter_source()
            ' clear the terrain destination ListView
            load_ter_destination()
        Else
            ' terrain_load reset s_ter and the selection, so the last row is selected again,
            ' whichever terrain was deleted.
            ListView_terrain.Items(ListView_terrain.Items.Count - 1).Selected = True
        End If

        ' While terrain_changed is set, load_destination returns at once.
        terrain_changed = True
        file_status = e_file_status.open_dirty
        loading = False
    End Sub

    ''' <summary>
    ''' Removes the terrain at s_ter. If it is the last one, only UBound shrinks and s_ter becomes
    ''' -1. Otherwise each later entry's name, point count and points are copied one slot down
    ''' before UBound shrinks: with four terrains, deleting index 1 copies 2 to 1 and 3 to 2, and
    ''' UBound goes from 3 to 2.
    ''' </summary>
    Public Sub terrain_delete()

        Dim j As Integer

        If s_ter = terrain_array.UBound Then
            terrain_array.UBound -= 1
            s_ter = -1
        Else
            For i = s_ter To terrain_array.UBound - 1
                terrain_array(i).name = terrain_array(i + 1).name
                terrain_array(i).UBound_points = terrain_array(i + 1).UBound_points
                For j = 0 To terrain_array(i).UBound_points
                    terrain_array(i)(j) = terrain_array(i + 1)(j)
                Next
            Next
            terrain_array.UBound -= 1
        End If
        ' ReDim Preserve keeps the leading flags and trims selected_terrains to the new count;
        ' with UBound -1 it becomes an empty array.
        ReDim Preserve selected_terrains(terrain_array.UBound)
    End Sub


End Class
