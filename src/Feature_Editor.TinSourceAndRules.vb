' Drives the TIN panel of the feature editor. It fills a source list from the cs_array points (all
' points, highlighted points, or points in the box) and lets the user move point indices into a
' destination list by button, double-click, or elevation/comment rules. It then writes the
' destination back into TIN_array(s_tin).tin_index and calls setup_and_triangulate. Every list row
' keeps its cs_array index as text in SubItems(1), and each handler rebuilds TIN state from that
' column. While GroupBox9 is visible, the same destination list and buttons edit an ordered
' boundary instead: Add appends, Add All/Del All move one row, and Trim stores the order as edge
' points and flags triangles. The shared flags loading, TIN_point_changed and terrain_changed
' decide when the lists are rebuilt.
Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    Private Sub Button_TIN_color_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_TIN_color.Click
        ' Seeding the dialog with the current colour means that pressing OK without a change still
        ' writes back the same value and marks the TIN modified.
        ColorDialog1.Color = TIN_array(s_tin).color

        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TIN_modified = True
            TIN_array(s_tin).color = ColorDialog1.Color

            ' Follow-up work is deferred to Timer1's Tick: 50 ms when the job updates while
            ' resizing, otherwise 500 ms, so quick successive changes restart one timer rather
            ' than queueing several.
            If job.update_while_resizing Then
                Timer1.Interval = 50
            Else
                Timer1.Interval = 500
            End If

            Timer1.Start()
        End If
    End Sub

    ''' <summary>
    ''' The loading guard keeps load_line_width, which sets SelectedIndex while loading, from
    ''' writing the value straight back into TIN_array and marking it modified.
    ''' </summary>
    Private Sub CB_TIN_linewidth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_TIN_linewidth.SelectedIndexChanged
        ' A tin line width has been changed
        If loading Then Exit Sub

        ' The combo text (for example "3") is implicitly converted to the numeric line_width;
        ' load_line_width reverses this with SelectedIndex = width - 1.
        TIN_array(s_tin).line_width = CB_TIN_linewidth.Text
        TIN_modified = True

        If job.update_while_resizing Then
            Timer1.Interval = 50
        Else
            Timer1.Interval = 500
        End If

        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Each of the three source radio buttons hides the rules group and reloads the source list;
    ''' TIN_loaded stops this during form setup. The event fires for both the button being unchecked
    ''' and the one being checked, and load_tin_source's up-to-date tests absorb the repeat.
    ''' </summary>
    Private Sub RB_TIN_all_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_TIN_all.CheckedChanged
        ' TIN soure has been changed from default all.
        If TIN_loaded = False Then Exit Sub
        GroupBox5.Visible = False
        load_tin_source()
    End Sub

    Private Sub RB_TIN_selected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_TIN_selected.CheckedChanged
        ' TIN soure has been changed from default all.
        If TIN_loaded = False Then Exit Sub
        GroupBox5.Visible = False
        load_tin_source()
    End Sub

    Private Sub RB_TIN_box_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_TIN_box.CheckedChanged
        ' TIN soure has been changed from default all.
        If TIN_loaded = False Then Exit Sub
        GroupBox5.Visible = False
        load_tin_source()
    End Sub

    ''' <summary>
    ''' Rebuilds ListView_TIN_source from whichever source radio is checked, recording the choice in
    ''' last_source_TIN so a later call can skip an unchanged rebuild. Each row shows
    ''' cs_array(i).ToString with Str(i) as SubItems(1); Str puts a leading space on non-negative
    ''' numbers, and the implicit Integer conversion used by the other handlers parses it back.
    ''' </summary>
    Public Sub load_tin_source()

        ' The skip tests differ by state. When TIN points changed, only "all" with terrain changed
        ' skips. Otherwise "all" skips if no point changed, and "box" skips if neither box nor
        ' terrain changed. The "selected" source is never skipped.
        If TIN_point_changed Then
            ' are we up to date
            If RB_TIN_all.Checked = True And terrain_changed Then
                Exit Sub
            End If
        Else
            ' are we up to date
            If last_source_TIN = e_feature_source.all And RB_TIN_all.Checked = True And Not point_changed Then
                Exit Sub
            ElseIf last_source_TIN = e_feature_source.box And RB_TIN_box.Checked = True And Not box_changed And Not terrain_changed Then
                Exit Sub
            End If
        End If

        Dim i As Integer

        ListView_TIN_source.BeginUpdate()
        ListView_TIN_source.Clear()
        ListView_TIN_source.View = View.Details
        ListView_TIN_source.Columns.Add("Source Points", 100, HorizontalAlignment.Left)

        ' With no TIN selected or no points, the list is left with just its header, and the label
        ' path still resizes and ends the update.
        If s_tin = -1 Or cs_array.UBound = -1 Then
            GoTo update_display
        End If

        ' The bar's Maximum is the last point index, so setting Value = i stays in range for every
        ' branch.
        ProgressBar5.Maximum = cs_array.UBound
        ProgressBar5.Visible = True
        If RB_TIN_all.Checked Then
            ' While terrain is changing or a feature was just clicked, the all and selected
            ' sources leave the list empty instead of listing points.
            If terrain_changed Or feature_clicked Then
                GoTo update_display
            End If
            For i = 0 To cs_array.UBound
                lv_item = ListView_TIN_source.Items.Add(cs_array(i).ToString)
                lv_item.SubItems.Add(Str(i))
                ProgressBar5.Value = i
            Next i
            last_source_TIN = e_feature_source.all
        ElseIf RB_TIN_selected.Checked Then
            If terrain_changed Or feature_clicked Then
                GoTo update_display
            End If
            ' high_light_points is indexed by point, so it must have at least cs_array.UBound + 1
            ' entries when it is not Nothing.
            If high_light_points IsNot Nothing Then
                For i = 0 To cs_array.UBound
                    If high_light_points(i) Then
                        lv_item = ListView_TIN_source.Items.Add(cs_array(i).ToString)
                        lv_item.SubItems.Add(Str(i))
                        ProgressBar5.Value = i
                    End If
                Next i
            End If
            last_source_TIN = e_feature_source.selected
        ElseIf RB_TIN_box.Checked Then
            ' max_j counts box points from -1, so -1 after the loop means none are in the box and
            ' the listing pass is skipped.
            Dim max_j As Integer = -1
            If points_in_box IsNot Nothing Then
                For i = 0 To cs_array.UBound
                    If points_in_box(i) Then max_j += 1
                Next i
                If max_j <> -1 Then
                    For i = 0 To cs_array.UBound
                        ' A point is listed only if it is both inside the box and flagged in
                        ' terrain_points.
                        If points_in_box(i) And terrain_points(i) Then
                            If points_in_box(i) Then
                                lv_item = ListView_TIN_source.Items.Add(cs_array(i).ToString)
                                lv_item.SubItems.Add(Str(i))
                                ProgressBar5.Value = i
                            End If
                        End If
                    Next i
                End If
            End If
            last_source_TIN = e_feature_source.box
        End If
update_display:
        ListView_TIN_source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView_TIN_source.EndUpdate()
        ProgressBar5.Visible = False

    End Sub

    ''' <summary>
    ''' Rebuilds ListView_TIN_destination from TIN_array(s_tin).tin_index. A real rebuild only
    ''' happens while loading is set or TIN_point_changed is true, which is why the cancel, reset
    ''' and trim handlers wrap the call in loading = True/False.
    ''' </summary>
    Public Sub load_tin_destination()
        If terrain_changed Then GoTo update_display
        ' Outside loading and without a point change, the list is kept as is; it is only cleared
        ' to a bare header when no TIN is selected.
        If loading = False And TIN_point_changed = False Then
            If s_tin = -1 Then
                ListView_TIN_destination.BeginUpdate()
                ListView_TIN_destination.Clear()
                ListView_TIN_destination.View = View.Details
                ListView_TIN_destination.Columns.Add("Destination Points", 100, HorizontalAlignment.Left)
            End If
            GoTo update_display
        End If
        ' The flag is consumed here, so the next call without loading keeps the list until points
        ' change again.
        TIN_point_changed = False
        Dim i As Integer
        ListView_TIN_destination.BeginUpdate()
        ListView_TIN_destination.Clear()
        ListView_TIN_destination.View = View.Details
        ListView_TIN_destination.Columns.Add("Destination Points", 100, HorizontalAlignment.Left)
        If s_tin = -1 Or cs_array.UBound = -1 Then GoTo update_display

        ' Indices pass through a flag array, so duplicates collapse and rows come out in ascending
        ' index order whatever the tin_index order. For example, tin_index {7, 2, 7} lists point 2
        ' then point 7.
        Dim TIN_point_array(cs_array.UBound) As Boolean
        For i = 0 To TIN_array(s_tin).U_bound_points
            TIN_point_array(TIN_array(s_tin).tin_index(i)) = True
        Next i

        ProgressBar6.Maximum = cs_array.UBound
        ProgressBar6.Visible = True
        For i = 0 To cs_array.UBound
            If TIN_point_array(i) Then
                lv_item = ListView_TIN_destination.Items.Add(cs_array(i).ToString)
                lv_item.SubItems.Add(Str(i))
                ProgressBar6.Value = i
            End If
        Next i
update_display:
        ListView_TIN_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView_TIN_destination.EndUpdate()
        ProgressBar6.Visible = False

    End Sub

    Public Sub load_line_width()
        If s_tin = -1 Or cs_array.UBound = -1 Then Exit Sub
        ' Width 1 selects item 0, so the combo entries must be the widths in order starting from
        ' 1.
        CB_TIN_linewidth.SelectedIndex = TIN_array(s_tin).line_width - 1
    End Sub

    ''' <summary>
    ''' Does two jobs. In boundary mode (GroupBox9 visible) it moves the single selected row up one
    ''' place. Otherwise it merges every source row into the TIN and retriangulates.
    ''' </summary>
    Private Sub Button_TIN_add_all_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_TIN_add_all.Click

        Dim i As Integer
        Dim m As Integer
        Dim moved_item As ListViewItem

        ' Add or move up all values
        If GroupBox9.Visible Then
            ' Move item up by one
            If ListView_TIN_destination.SelectedIndices.Count > 1 Then
                Beep()
                Dim first_choice As Boolean = False
                For i = 0 To ListView_TIN_destination.Items.Count - 1
                    If ListView_TIN_destination.Items(i).Selected Then
                        If first_choice Then
                            ListView_TIN_destination.Items(i).Selected = False
                        Else : first_choice = True
                        End If
                    End If
                Next i
            End If
            ' When nothing is selected, SelectedIndices.Item(0) throws and the empty Catch turns
            ' the click into a no-op, apart from the closure check.
            Try
                If ListView_TIN_destination.SelectedIndices.Item(0) = 0 Then
                    ' if its at the top
                    Beep()
                    Exit Sub
                Else
                    moved_item = ListView_TIN_destination.SelectedItems.Item(0)
                    m = ListView_TIN_destination.SelectedIndices.Item(0)
                    ' loading is raised during the removal so handlers that test it ignore the
                    ' transient change. The item is reinserted one place higher and reselected so
                    ' repeated clicks keep moving it.
                    loading = True
                    ListView_TIN_destination.Items.RemoveAt(m)
                    loading = False
                    ListView_TIN_destination.Items.Insert(m - 1, moved_item)
                    ListView_TIN_destination.Items.Item(m - 1).Selected = True
                End If
            Catch ex As Exception
            End Try
            ' check_for_closure runs after every boundary edit, whichever path was taken above.
            check_for_closure()
            Exit Sub
        End If

        ' Make bolean array of what is currently entered
        Dim point_in_TIN(cs_array.UBound) As Boolean
        For i = 0 To ListView_TIN_destination.Items.Count - 1
            point_in_TIN(ListView_TIN_destination.Items(i).SubItems(1).Text) = True
        Next i
        ' Add items from the source box to the destination box
        For i = 0 To ListView_TIN_source.Items.Count - 1
            point_in_TIN(ListView_TIN_source.Items(i).SubItems(1).Text) = True
        Next i
        ' update the destination
        ListView_TIN_destination.BeginUpdate()
        ListView_TIN_destination.Items.Clear()
        ListView_TIN_destination.View = View.Details
        ' The count is reset before rebuilding and then set from the rebuilt list, and tin_index
        ' is overwritten in list order. It holds ascending indices, so tin_index must have room
        ' for every listed point.
        TIN_array(s_tin).U_bound_points = -1
        For i = 0 To cs_array.UBound
            If point_in_TIN(i) Then
                lv_item = ListView_TIN_destination.Items.Add(cs_array(i).ToString)
                lv_item.SubItems.Add(Str(i))
            End If
        Next i
        TIN_array(s_tin).U_bound_points = ListView_TIN_destination.Items.Count - 1
        For i = 0 To ListView_TIN_destination.Items.Count - 1
            TIN_array(s_tin).tin_index(i) = ListView_TIN_destination.Items(i).SubItems(1).Text
        Next i
        ListView_TIN_destination.EndUpdate()
        ' Retriangulation runs only after tin_index and U_bound_points agree with the list.
        setup_and_triangulate()
    End Sub

    ''' <summary>
    ''' In boundary mode this is the mirror of the Up handler: it moves the one selected row down,
    ''' and the bottom row beeps instead. Otherwise it empties the TIN entirely.
    ''' </summary>
    Private Sub Button_TIN_del_all_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_TIN_del_all.Click
        Dim i As Integer
        Dim m As Integer
        Dim moved_item As ListViewItem
        ' move items down one 
        If GroupBox9.Visible Then
            ' Move item down by one
            If ListView_TIN_destination.SelectedIndices.Count > 1 Then
                Beep()
                Dim first_choice As Boolean = False
                For i = 0 To ListView_TIN_destination.Items.Count - 1
                    If ListView_TIN_destination.Items(i).Selected Then
                        If first_choice Then
                            ListView_TIN_destination.Items(i).Selected = False
                        Else : first_choice = True
                        End If
                    End If
                Next i
            End If
            Try
                If ListView_TIN_destination.SelectedIndices.Item(0) = ListView_TIN_destination.Items.Count - 1 Then
                    ' if its at the bottom
                    Beep()
                    Exit Sub
                Else
                    moved_item = ListView_TIN_destination.SelectedItems.Item(0)
                    m = ListView_TIN_destination.SelectedIndices.Item(0)
                    loading = True
                    ListView_TIN_destination.Items.RemoveAt(m)
                    loading = False
                    ListView_TIN_destination.Items.Insert(m + 1, moved_item)
                    ListView_TIN_destination.Items.Item(m + 1).Selected = True
                End If
            Catch ex As Exception
            End Try
            check_for_closure()
            Exit Sub

        End If
        ListView_TIN_destination.Items.Clear()
        ' U_bound_points = -1 means the TIN has no points; tin_index is left as is because the
        ' bound limits what is read.
        TIN_array(s_tin).U_bound_points = -1
        setup_and_triangulate()
    End Sub

    ''' <summary>
    ''' Outside boundary mode it merges the selected source rows into the TIN the same way Add All
    ''' merges all of them. In boundary mode it appends the selected rows to the end of the ordered
    ''' boundary in selection order.
    ''' </summary>
    Private Sub Button_TIN_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_TIN_add.Click

        Dim i As Integer

        ' Add Or move up selected values
        If GroupBox9.Visible = False Then

            ' Make bolean array of what is currently entered
            Dim point_in_TIN(cs_array.UBound) As Boolean
            For i = 0 To ListView_TIN_destination.Items.Count - 1
                point_in_TIN(ListView_TIN_destination.Items(i).SubItems(1).Text) = True
            Next i
            ' Add items from the source box to the destination box
            For i = 0 To ListView_TIN_source.Items.Count - 1
                If ListView_TIN_source.Items(i).Selected Then
                    point_in_TIN(ListView_TIN_source.Items(i).SubItems(1).Text) = True
                End If
            Next i
            ' update the destination
            ListView_TIN_destination.BeginUpdate()
            ListView_TIN_destination.Items.Clear()
            ListView_TIN_destination.View = View.Details
            TIN_array(s_tin).U_bound_points = -1
            For i = 0 To cs_array.UBound
                If point_in_TIN(i) Then
                    lv_item = ListView_TIN_destination.Items.Add(cs_array(i).ToString)
                    lv_item.SubItems.Add(Str(i))
                End If
            Next i
            TIN_array(s_tin).U_bound_points = ListView_TIN_destination.Items.Count - 1
            For i = 0 To ListView_TIN_destination.Items.Count - 1
                TIN_array(s_tin).tin_index(i) = ListView_TIN_destination.Items(i).SubItems(1).Text
            Next i
            ListView_TIN_destination.EndUpdate()
            setup_and_triangulate()
        Else
            ' Boundary order is the list order, so rows are appended rather than sorted, and the
            ' source row's index subitem is carried over with them.
            For i = 0 To ListView_TIN_source.SelectedItems.Count - 1
                lv_item = ListView_TIN_destination.Items.Add(ListView_TIN_source.SelectedItems.Item(i).Text)
                lv_item.SubItems.Add(ListView_TIN_source.SelectedItems.Item(i).SubItems(1))
            Next i
            check_for_closure()
        End If

    End Sub

    Private Sub Button_TIN_del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_TIN_del.Click
        Dim i As Integer
        ' del Or move down selected values
        For i = ListView_TIN_destination.SelectedIndices.Count - 1 To 0 Step -1
            Dim j As Integer = ListView_TIN_destination.SelectedIndices.Item(i)
            ListView_TIN_destination.Items.RemoveAt(j)
        Next i
        ' In TIN mode the remaining rows, still in their list order, become tin_index before
        ' retriangulating. In boundary mode only the closure check runs, and an empty list also
        ' clears the edge point count.
        If GroupBox9.Visible = False Then
            TIN_array(s_tin).U_bound_points = -1
            TIN_array(s_tin).U_bound_points = ListView_TIN_destination.Items.Count - 1
            For i = 0 To ListView_TIN_destination.Items.Count - 1
                TIN_array(s_tin).tin_index(i) = ListView_TIN_destination.Items(i).SubItems(1).Text
            Next i
            setup_and_triangulate()
        Else
            check_for_closure()
            If ListView_TIN_destination.Items.Count = 0 Then
                TIN_info_array(s_tin).Ubound_edge_points = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click on either list acts as the matching single-item button, so it also follows
    ''' boundary mode when GroupBox9 is visible.
    ''' </summary>
    Private Sub ListView_TIN_source_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView_TIN_source.MouseDoubleClick
        Button_TIN_add.PerformClick()
    End Sub

    Private Sub ListView_TIN_destination_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView_TIN_destination.MouseDoubleClick
        Button_TIN_del.PerformClick()
    End Sub

    Private Sub CB_remove_outside_triangles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        setup_and_triangulate()
    End Sub

#Region "Filter Boxes"

    ''' <summary>
    ''' Opens the rules group. It starts from all points when the TIN is empty, otherwise from the
    ''' current destination. The trim cancel click leaves boundary mode and reloads the destination
    ''' first. Button_Rules stays disabled until an action radio is checked.
    ''' </summary>
    Private Sub Button_Filter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Filter.Click

        If ListView_TIN_destination.Items.Count = 0 Then
            RB_start_all.Checked = True
        Else
            RB_start_destination.Checked = True
        End If

        Button_trim_cancel.PerformClick()

        GroupBox9.Visible = False
        GroupBox5.Text = "Rules"
        GroupBox5.Visible = True
        Button_Rules.Enabled = False
        TextBox10.Focus()

    End Sub

    ''' <summary>
    ''' Only the start choice and the four rule boxes are cleared; the action radios and
    ''' Button_Rules' enabled state are left alone.
    ''' </summary>
    Private Sub Button_clear_Rules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_clear_Rules.Click
        RB_start_all.Checked = False
        RB_start_destination.Checked = False
        TextBox10.Clear()
        TextBox11.Clear()
        TextBox12.Clear()
        TextBox13.Clear()
    End Sub

    ''' <summary>
    ''' Applies the rules to every start point and replaces the TIN with the survivors. The steps
    ''' are: drop points equal to TextBox11, test the minimum in TextBox10, test the maximum in
    ''' TextBox12, then test for TextBox13 in the comment, case-insensitive. append_points records
    ''' what was already in the destination, so under append a failing point keeps its previous
    ''' membership.
    ''' </summary>
    Private Sub Button_Rules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Rules.Click
        Dim i As Integer
        Dim start_point(cs_array.UBound) As Boolean
        Dim keeper_points(cs_array.UBound) As Boolean
        Dim append_points(cs_array.UBound) As Boolean

        If RB_start_all.Checked Then
            ' use all points to start
            For i = 0 To cs_array.UBound
                start_point(i) = True
            Next i
            ' add  existing destination points to keepier points
            For i = 0 To ListView_TIN_destination.Items.Count - 1
                append_points(ListView_TIN_destination.Items(i).SubItems(1).Text) = True
            Next i
        ElseIf RB_start_destination.Checked Then
            ' use destination points to start
            For i = 0 To ListView_TIN_destination.Items.Count - 1
                start_point(ListView_TIN_destination.Items(i).SubItems(1).Text) = True
                append_points(ListView_TIN_destination.Items(i).SubItems(1).Text) = True
            Next i
        ElseIf RB_start_bounded.Checked Then
            ' use bounded points to start
            For i = 0 To cs_array.UBound
                ' The bounded start reads the point_in_TIN flags that this method does not
                ' declare, not the local arrays of the add handlers.
                If point_in_TIN(i) Then
                    start_point(i) = True
                End If
            Next i
            ' add  existing destination points to keepier points
            For i = 0 To ListView_TIN_destination.Items.Count - 1
                append_points(ListView_TIN_destination.Items(i).SubItems(1).Text) = True
            Next i
        End If

        For i = 0 To cs_array.UBound
            If start_point(i) Then
                keeper_points(i) = True

                ' Dont include points be the same ass this one
                If TextBox11.Text.Length Then
                    If cs_array(i).elevation = Val(TextBox11.Text) Then
                        keeper_points(i) = False
                    End If
                End If

                ' test minimum
                If TextBox10.Text.Length Then
                    If keeper_points(i) Then
                        ' With minimum 10: under clear-append, a point at 5 is dropped. Under
                        ' append, it survives only if it was already in the destination. Under
                        ' remove, points at 10 or above are dropped and those below are kept.
                        If RB_append.Checked Then
                            If cs_array(i).elevation >= Val(TextBox10.Text) Then
                                ' within the minimum
                            Else : keeper_points(i) = append_points(i)
                            End If
                        ElseIf RB_clear_append.Checked Then
                            If cs_array(i).elevation >= Val(TextBox10.Text) Then
                                ' within the minimum
                            Else : keeper_points(i) = False
                            End If
                        ElseIf RB_remove.Checked Then
                            If cs_array(i).elevation >= Val(TextBox10.Text) Then keeper_points(i) = False
                        End If
                    End If
                End If

                ' test maximum
                If TextBox12.Text.Length Then
                    If keeper_points(i) Then
                        If RB_append.Checked Then
                            If cs_array(i).elevation <= Val(TextBox12.Text) Then
                                ' within the maximum
                            Else : keeper_points(i) = append_points(i)
                            End If
                        ElseIf RB_clear_append.Checked Then
                            If cs_array(i).elevation <= Val(TextBox12.Text) Then
                                ' within the maximum
                            Else : keeper_points(i) = False
                            End If
                        ElseIf RB_remove.Checked Then
                            ' Under remove, a point also survives the maximum only when it is
                            ' above it. With both minimum 10 and maximum 4 set, a point at 2
                            ' passes the minimum test and is then dropped here.
                            If cs_array(i).elevation <= Val(TextBox12.Text) Then keeper_points(i) = False

                        End If
                    End If
                End If

                If keeper_points(i) Then
                    If RB_append.Checked Then
                        ' An empty TextBox13 matches every comment, because Contains("") is True,
                        ' so with no text this test keeps everything that reached it.
                        If cs_array(i).comment.ToLower.Contains(TextBox13.Text.ToLower) Then
                            Continue For
                        Else : keeper_points(i) = append_points(i)
                        End If
                    ElseIf RB_clear_append.Checked Then
                        If cs_array(i).comment.ToLower.Contains(TextBox13.Text.ToLower) Then
                            Continue For
                        Else : keeper_points(i) = False
                        End If
                    ElseIf RB_ter_rule_add.Checked Then
                        If cs_array(i).comment.ToLower.Contains(TextBox13.Text.ToLower) Then
                            Continue For
                        Else : keeper_points(i) = False
                        End If
                    ElseIf RB_remove.Checked Then
                        If cs_array(i).comment.ToLower.Contains(TextBox13.Text.ToLower) Then keeper_points(i) = False

                    End If
                End If


            End If 'if start point
        Next i

        ' Add items from the keeper points to the destination box
        ListView_TIN_destination.BeginUpdate()
        ListView_TIN_destination.Items.Clear()
        ListView_TIN_destination.View = View.Details
        ' The rebuild lists keepers in ascending index order and mirrors them into tin_index, as
        ' the add handlers do. Only the equal-elevation box is cleared afterwards, so the minimum,
        ' maximum and comment stay for the next run.
        TIN_array(s_tin).U_bound_points = -1
        For i = 0 To cs_array.UBound
            If keeper_points(i) Then
                lv_item = ListView_TIN_destination.Items.Add(cs_array(i).ToString)
                lv_item.SubItems.Add(Str(i))
            End If
        Next i
        TIN_array(s_tin).U_bound_points = ListView_TIN_destination.Items.Count - 1
        For i = 0 To ListView_TIN_destination.Items.Count - 1
            TIN_array(s_tin).tin_index(i) = ListView_TIN_destination.Items(i).SubItems(1).Text
        Next i
        ListView_TIN_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView_TIN_destination.EndUpdate()
        TextBox11.Clear()
        GroupBox5.Visible = False
        setup_and_triangulate()
    End Sub

    ''' <summary>
    ''' The start radios constrain the actions: remove is only allowed when starting from the
    ''' destination, and append only when starting from all or bounded points. Unchecking an action
    ''' here can leave Button_Rules enabled until another action is picked.
    ''' </summary>
    Private Sub RB_start_all_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_start_all.CheckedChanged
        If RB_start_all.Checked = False Then Exit Sub
        RB_remove.Enabled = False
        RB_remove.Checked = False
        RB_append.Enabled = True
    End Sub

    Private Sub RB_start_destination_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_start_destination.CheckedChanged
        If RB_start_destination.Checked = False Then Exit Sub
        RB_append.Enabled = False
        RB_append.Checked = False
        RB_remove.Enabled = True
    End Sub

    Private Sub RB_start_bounded_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_start_bounded.CheckedChanged
        If RB_start_bounded.Checked = False Then Exit Sub
        RB_remove.Enabled = False
        RB_remove.Checked = False
        RB_append.Enabled = True
    End Sub

    Private Sub RB_append_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_append.CheckedChanged
        If RB_append.Checked Then check_TIN_Perform_rules_enabled()
    End Sub

    Private Sub RB_clear_append_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_clear_append.CheckedChanged
        If RB_clear_append.Checked Then check_TIN_Perform_rules_enabled()
    End Sub

    Private Sub RB_remove_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_remove.CheckedChanged
        If RB_remove.Checked Then check_TIN_Perform_rules_enabled()
    End Sub

    ''' <summary>
    ''' Button_Rules is enabled exactly when one of the three shown actions is checked.
    ''' </summary>
    Public Sub check_TIN_Perform_rules_enabled()
        If RB_append.Checked Or RB_clear_append.Checked Or RB_remove.Checked Then
            Button_Rules.Enabled = True
        Else : Button_Rules.Enabled = False
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' A non-zero Val means the text starts with a usable number, so it is accepted. Otherwise
        ' every character outside the range "+" to "9" beeps; that range covers + , - . / and the
        ' digits. For example, "abc" beeps three times, while "0" is silent.
        If Val(TextBox10.Text) Then Exit Sub
        For i As Integer = 0 To TextBox10.Text.Length - 1
            If TextBox10.Text(i) > "9" Or TextBox10.Text(i) < "+" Then
                Beep()
            End If
        Next i
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text) Then Exit Sub
        For i As Integer = 0 To TextBox11.Text.Length - 1
            If TextBox11.Text(i) > "9" Or TextBox11.Text(i) < "+" Then
                Beep()
            End If
        Next i
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        If Val(TextBox12.Text) Then Exit Sub
        For i As Integer = 0 To TextBox12.Text.Length - 1
            If TextBox12.Text(i) > "9" Or TextBox12.Text(i) < "+" Then
                Beep()
            End If
        Next i
    End Sub

#End Region

    ''' <summary>
    ''' Enters boundary mode by placing GroupBox9 where the rules group sits and relabelling Add
    ''' All/Del All as Up/Down. From then on the destination list holds the boundary loaded by
    ''' load_TIN_boundary.
    ''' </summary>
    Private Sub Button_Boundary_Points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Boundary_Points.Click
        GroupBox5.Visible = False
        GroupBox9.Top = GroupBox5.Top
        GroupBox9.Left = GroupBox5.Left
        GroupBox9.Text = "Trim triangles to Boundary"
        Button_TIN_add_all.Text = "Up"
        Button_TIN_del_all.Text = "Down"
        GroupBox9.Visible = True
        load_TIN_boundary()
    End Sub

    ''' <summary>
    ''' Leaves boundary mode by restoring the four button labels. The forced reload, with loading
    ''' set, puts the TIN's own points back in the destination list.
    ''' </summary>
    Private Sub Button_trim_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_trim_cancel.Click
        Button_TIN_add_all.Text = "Add All"
        Button_TIN_del_all.Text = "Del All"
        Button_TIN_add.Text = "Add"
        Button_TIN_del.Text = "Delete"
        GroupBox9.Visible = False
        loading = True
        load_tin_destination()
        loading = False
    End Sub

    ''' <summary>
    ''' Undoes trimming: every triangle is needed again and the edge points are copied back from the
    ''' defaults, count first so the copy loop covers them all.
    ''' </summary>
    Private Sub Button_Reset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Reset.Click
        For i As Integer = 0 To TIN_info_array(s_tin).Ubound_triangle
            TIN_info_array(s_tin).get_triangle(i).needed = True
        Next

        TIN_info_array(s_tin).Ubound_edge_points = TIN_info_array(s_tin).Ubound_default_edge_points
        For i As Integer = 0 To TIN_info_array(s_tin).Ubound_edge_points
            TIN_info_array(s_tin)(i) = TIN_info_array(s_tin).get_default_edge_points(i)
        Next

        Button_TIN_add_all.Text = "Add All"
        Button_TIN_del_all.Text = "Del All"
        Button_TIN_add.Text = "Add"
        Button_TIN_del.Text = "Delete"
        GroupBox9.Visible = False
        loading = True
        load_tin_destination()
        loading = False
        ' The change flags, plus the file status when double_TIN_in_use, are set after the reload
        ' so other code sees the TIN as changed.
        TIN_changed = True
        If double_TIN_in_use Then origional_file_status = e_file_status.open_dirty
        TIN_selected_changed = True

    End Sub

    ''' <summary>
    ''' Stores the list order as the boundary and marks each triangle needed or not by
    ''' triangle_inside_boundary(i). The edge points are written before the triangle loop.
    ''' </summary>
    Private Sub Button_trim_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_trim.Click
        TIN_info_array(s_tin).Ubound_edge_points = ListView_TIN_destination.Items.Count - 1
        For i As Integer = 0 To ListView_TIN_destination.Items.Count - 1
            TIN_info_array(s_tin)(i) = ListView_TIN_destination.Items(i).SubItems(1).Text
        Next
        For i As Integer = 0 To TIN_info_array(s_tin).Ubound_triangle

            If triangle_inside_boundary(i) Then
                TIN_info_array(s_tin).get_triangle(i).needed = True
            Else
                TIN_info_array(s_tin).get_triangle(i).needed = False
            End If
        Next

        ' Trim then leaves boundary mode and sets the same flags as Reset.
        Button_TIN_add_all.Text = "Add All"
        Button_TIN_del_all.Text = "Del All"
        Button_TIN_add.Text = "Add"
        Button_TIN_del.Text = "Delete"
        GroupBox9.Visible = False
        loading = True
        load_tin_destination()
        loading = False
        TIN_changed = True
        If double_TIN_in_use Then origional_file_status = e_file_status.open_dirty
        TIN_selected_changed = True
    End Sub

End Class
