' Drives the terrain and TIN tabs of the feature editor form. Each tab lists items from a shared
' array, and selecting one sets s_ter or s_tin, which the later handlers use as the index of the
' item being edited. For terrain, candidate cs_array points (all, highlighted or boxed) fill a
' source list, and the terrain's own point indices fill a destination list. The add, delete and
' rule buttons rebuild the destination in point-index order and copy its indices back into
' terrain_array(s_ter). Every list row carries its array index as the text of sub-item 1, so lists
' and arrays must stay in step, and the loading flag is raised while handlers set controls so
' text-change handlers ignore those updates.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

#Region "Terrain tab events"
    ''' <summary>
    ''' Reconfigures the terrain tab for the newly selected terrain and rebuilds both point lists
    ''' for it.
    ''' </summary>
    Private Sub ListView_terrain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_terrain.SelectedIndexChanged
        Dim lv_end As Integer
        Dim lv_index As Integer

        'Identify selected item

        For lv_index = 0 To ListView_terrain.Items.Count - 1
            If ListView_terrain.Items(lv_index).Selected Then Exit For
        Next

        ' When no row is selected the scan ends with lv_index equal to Items.Count, so it becomes
        ' -1, as it also does whenever terrain_array is empty.
        If lv_index > ListView_terrain.Items.Count - 1 Or terrain_array.UBound = -1 Then
            lv_index = -1

        End If

        ' loading stays True through both list loads, so load_ter_destination rebuilds the
        ' destination list even when terrain_point_changed is False.
        loading = True
        GroupBox11.Visible = False 'No Filtering Rules yet
        ' Resets the rule controls so rules chosen for the previous terrain are not carried over
        ' to this one.
        Button_ter_clear_rules.PerformClick()
        If lv_index = -1 Then
            'No terrain currently exists
            RB_ter_all.Enabled = False
            RB_ter_selected.Enabled = False
            RB_ter_box.Enabled = False
            Button_terrain_delete.Enabled = False

            Button_terrain_add_all.Visible = False
            Button_terrain_del_all.Visible = False
            Button_terrain_add.Visible = False
            Button_terrain_del.Visible = False
            Button_ter_filter.Enabled = False

            ' s_ter = -1 makes both list loaders show only an empty header.
            s_ter = -1
            TextBox14.Clear()
            TextBox14.Enabled = False

        Else
            RB_ter_all.Enabled = True
            RB_ter_selected.Enabled = True
            RB_ter_box.Enabled = True
            Button_terrain_delete.Enabled = True

            Button_terrain_add_all.Visible = True
            Button_terrain_del_all.Visible = True
            Button_terrain_add.Visible = True
            Button_terrain_del.Visible = True
            Button_ter_filter.Enabled = True

            ' Sub-item 1 holds Str(index) text with a leading space; with Option Strict Off it
            ' converts to the integer index into terrain_array.
            s_ter = ListView_terrain.Items(lv_index).SubItems.Item(1).Text

            TextBox14.Enabled = True
            TextBox14.Text = terrain_array(s_ter).name
        End If

        load_ter_source()
        load_ter_destination()
        loading = False
    End Sub
    ''' <summary>
    ''' Fills the source list with candidate cs_array points for the checked radio button, each row
    ''' showing the point and its index in sub-item 1; last_source_terrain records which mode was
    ''' last loaded.
    ''' </summary>
    Public Sub load_ter_source()
        Dim lv_start, lv_end, lv_group As Integer

        'Make sure that there really is something to do

        If RB_ter_all.Checked And terrain_changed Then Exit Sub
        If last_source_terrain = e_feature_source.all And RB_ter_all.Checked And Not point_changed Then Exit Sub
        If last_source_terrain = e_feature_source.box And RB_ter_box.Checked And Not box_changed And Not terrain_changed Then Exit Sub

        ListView_terrain_source.BeginUpdate()
        ListView_terrain_source.Clear()
        ListView_terrain_source.View = System.Windows.Forms.View.Details
        ListView_terrain_source.Columns.Add("Source Points", 100, System.Windows.Forms.HorizontalAlignment.Left)

        ' With no terrain selected or no points, the jump to Cleanup still runs EndUpdate to
        ' balance BeginUpdate and leaves just the header.
        If s_ter = -1 Or cs_array.UBound = -1 Then
            GoTo Cleanup
        End If

        ' The bar runs over point indices, so its value is set to the index of the point just
        ' examined.
        ProgressBar3.Maximum = cs_array.UBound
        ProgressBar3.Visible = True
        If RB_ter_all.Checked Then

            'Get ALL POINTS shading points

            If terrain_changed Or feature_clicked Then GoTo Cleanup
            For lv_start = 0 To cs_array.UBound
                lv_item = ListView_terrain_source.Items.Add(cs_array(lv_start).ToString)
                lv_item.SubItems.Add(Str(lv_start))
                ProgressBar3.Value = lv_start
            Next
            last_source_terrain = e_feature_source.all

        ElseIf RB_ter_selected.Checked Then

            'Get SELECTED point terrains

            If terrain_changed Or feature_clicked Then GoTo Cleanup
            ' high_light_points holds one flag per cs_array point and may be Nothing, in which
            ' case the selected mode lists nothing.
            If Not high_light_points Is Nothing Then

                For lv_start = 0 To cs_array.UBound
                    If high_light_points(lv_start) Then
                        lv_item = ListView_terrain_source.Items.Add(cs_array(lv_start).ToString)
                        lv_item.SubItems.Add(Str(lv_start))
                    End If
                    ProgressBar3.Value = lv_start
                Next
            End If

            last_source_terrain = e_feature_source.selected

        ElseIf RB_ter_box.Checked Then

            'Get point terrain in BOXED point terrains

            lv_end = -1
            ' lv_end counts boxed points minus one, so it stays -1 when the box holds none and the
            ' listing pass is skipped.
            If Not points_in_box Is Nothing Then

                For lv_start = 0 To cs_array.UBound
                    If points_in_box(lv_start) Then lv_end = lv_end + 1
                Next
                If lv_end <> -1 Then

                    For lv_start = 0 To cs_array.UBound
                        ' Only points that are both inside the box and flagged in terrain_points
                        ' are listed.
                        If points_in_box(lv_start) And terrain_points(lv_start) Then
                            If points_in_box(lv_start) Then
                                lv_item = ListView_terrain_source.Items.Add(cs_array(lv_start).ToString)
                                lv_item.SubItems.Add(Str(lv_start))
                            End If
                            ProgressBar3.Value = lv_start
                        End If
                    Next
                End If
            End If
            last_source_terrain = e_feature_source.box

        End If
Cleanup:
        ListView_terrain_source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView_terrain_source.EndUpdate()
        ProgressBar3.Visible = False

    End Sub
    ''' <summary>
    ''' Rebuilds the destination list from the stored point indices only when terrain_changed is
    ''' clear and either loading or terrain_point_changed is set; otherwise the list is left as is,
    ''' apart from being emptied when no terrain is selected.
    ''' </summary>
    Public Sub load_ter_destination()
        Dim lv_start, lv_end As Integer
        Dim i_processed() As Boolean

        'Make sure that there is something to do

        If terrain_changed Then
        ElseIf loading Or terrain_point_changed Then
            ' Clears the request flag so later calls do not rebuild again until another change
            ' sets it.
            terrain_point_changed = False

            ListView_terrain_destination.BeginUpdate()
            ListView_terrain_destination.Clear()
            ListView_terrain_destination.View = System.Windows.Forms.View.Details
            ListView_terrain_destination.Columns.Add("Destination Points", 100, System.Windows.Forms.HorizontalAlignment.Left)

            If s_ter = -1 Or cs_array.UBound = -1 Then
                GoTo Cleanup
            End If

            ' One flag per cs_array point; marking the stored indices and then scanning in index
            ' order lists each point once in ascending order, so stored indices 7, 2, 7 show as
            ' rows for 2 then 7.
            ReDim i_processed(cs_array.UBound)

            'Mark points currently in this terrain

            For lv_start = 0 To terrain_array(s_ter).UBound_points
                ' Each stored value must be a valid cs_array index, or this assignment goes out of
                ' range.
                i_processed(terrain_array(s_ter)(lv_start)) = True
            Next

            ProgressBar4.Maximum = cs_array.UBound
            ProgressBar4.Visible = True
            'Add Destination points to list
            For lv_start = 0 To cs_array.UBound
                If i_processed(lv_start) Then
                    lv_item = ListView_terrain_destination.Items.Add(cs_array(lv_start).ToString)
                    lv_item.SubItems.Add(Str(lv_start))
                    ProgressBar4.Value = lv_start
                End If
            Next
        ElseIf s_ter = -1 Then
            ListView_terrain_destination.BeginUpdate()
            ListView_terrain_destination.Clear()
            ListView_terrain_destination.View = System.Windows.Forms.View.Details
            ListView_terrain_destination.Columns.Add("Destination Points", 100, System.Windows.Forms.HorizontalAlignment.Left)
        End If

Cleanup:
        ListView_terrain_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        ListView_terrain_destination.EndUpdate()
        ProgressBar4.Visible = False

    End Sub

    'User chooses to add ALL db points

    Private Sub Button_terrain_add_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_terrain_add_all.Click
        ' Builds the union of the current destination rows and every source row, rebuilds the
        ' destination in index order and writes it back to terrain_array(s_ter).
        Dim lv_index As Integer
        Dim lv_processed(cs_array.UBound) As Boolean

        'Load omitted list

        For lv_index = 0 To ListView_terrain_destination.Items.Count - 1
            ' Sub-item 1 text is the point index, so these flags mark points by index and a point
            ' present in both lists collapses onto one flag.
            lv_processed(ListView_terrain_destination.Items.Item(lv_index).SubItems.Item(1).Text) = True
        Next
        For lv_index = 0 To ListView_terrain_source.Items.Count - 1
            lv_processed(ListView_terrain_source.Items.Item(lv_index).SubItems.Item(1).Text) = True
        Next

        ListView_terrain_destination.BeginUpdate()
        ListView_terrain_destination.Items.Clear()
        ListView_terrain_destination.View = System.Windows.Forms.View.Details

        'Show all the db points

        terrain_array(s_ter).UBound_points = -1
        For lv_index = 0 To cs_array.UBound
            If lv_processed(lv_index) Then
                lv_item = ListView_terrain_destination.Items.Add(cs_array(lv_index).ToString)
                lv_item.SubItems.Add(Str(lv_index))
            End If
        Next

        ' The count is taken from the rebuilt list before the indices are copied, so the terrain
        ' ends up holding exactly the listed points in ascending index order.
        terrain_array(s_ter).UBound_points = ListView_terrain_destination.Items.Count - 1

        For lv_index = 0 To ListView_terrain_destination.Items.Count - 1
            terrain_array(s_ter)(lv_index) = ListView_terrain_destination.Items.Item(lv_index).SubItems.Item(1).Text

        Next

        ListView_terrain_destination.EndUpdate()
        ' terrain_changed is set so later source and destination loads treat the terrain as
        ' edited, and the file is marked as having unsaved changes.
        loading = True
        terrain_changed = True
        loading = False
        file_status = e_file_status.open_dirty
    End Sub
    Private Sub Button_terrain_del_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_terrain_del_all.Click

        ' Removes every point from the selected terrain; s_ter must be valid, and this button is
        ' only visible while a terrain is selected.
        ListView_terrain_destination.Items.Clear()
        terrain_array(s_ter).UBound_points = -1
        loading = True
        terrain_changed = True
        loading = False
        file_status = e_file_status.open_dirty
    End Sub
    Private Sub Button_terrain_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_terrain_add.Click
        Dim lv_index As Integer
        ' Works like adding all, except only rows selected in the source list join the current
        ' destination points.
        Dim lv_processed(cs_array.UBound) As Boolean

        'Identify currently selected points

        For lv_index = 0 To ListView_terrain_destination.Items.Count - 1
            lv_processed(ListView_terrain_destination.Items.Item(lv_index).SubItems.Item(1).Text) = True
        Next

        For lv_index = 0 To ListView_terrain_source.Items.Count - 1
            If ListView_terrain_source.Items.Item(lv_index).Selected Then
                lv_processed(ListView_terrain_source.Items.Item(lv_index).SubItems.Item(1).Text) = True
            End If
        Next

        ListView_terrain_destination.BeginUpdate()
        ListView_terrain_destination.Items.Clear()
        ListView_terrain_destination.View = System.Windows.Forms.View.Details

        terrain_array(s_ter).UBound_points = -1

        For lv_index = 0 To cs_array.UBound
            If lv_processed(lv_index) Then
                lv_item = ListView_terrain_destination.Items.Add(cs_array(lv_index).ToString)
                lv_item.SubItems.Add(Str(lv_index))
            End If
        Next

        terrain_array(s_ter).UBound_points = ListView_terrain_destination.Items.Count - 1

        For lv_index = 0 To ListView_terrain_destination.Items.Count - 1
            terrain_array(s_ter)(lv_index) = ListView_terrain_destination.Items.Item(lv_index).SubItems.Item(1).Text

        Next

        ListView_terrain_destination.EndUpdate()
        loading = True
        terrain_changed = True
        loading = False
        file_status = e_file_status.open_dirty
    End Sub
    Private Sub Button_terrain_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_terrain_del.Click
        Dim lv_move, lv_index As Integer

        ' Selected rows are removed from the highest index down so each removal does not shift
        ' rows still to be removed; with rows 1 and 3 selected, row 3 goes first and row 1 is
        ' still row 1.
        For lv_index = ListView_terrain_destination.SelectedIndices.Count - 1 To 0 Step -1
            lv_move = ListView_terrain_destination.SelectedIndices(lv_index)
            ListView_terrain_destination.Items.RemoveAt(lv_move)
        Next
        terrain_array(s_ter).UBound_points = -1
        ' The remaining rows are already in index order, so copying them back keeps the terrain's
        ' points sorted.
        terrain_array(s_ter).UBound_points = ListView_terrain_destination.Items.Count - 1

        For lv_index = 0 To ListView_terrain_destination.Items.Count - 1
            terrain_array(s_ter)(lv_index) = ListView_terrain_destination.Items.Item(lv_index).SubItems.Item(1).Text
        Next

        loading = True
        terrain_changed = True
        loading = False
        file_status = e_file_status.open_dirty
    End Sub
    Private Sub ListView_terrain_source_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView_terrain_source.MouseDoubleClick
        ' Double-clicking a source row adds every selected source row, as the Add button does.
        Button_terrain_add.PerformClick()
    End Sub
    Private Sub ListView_terrain_destination_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView_terrain_destination.MouseDoubleClick
        ' Double-clicking a destination row removes every selected destination row.
        Button_terrain_del.PerformClick()
    End Sub

#End Region

#Region "Radio buttons"

    Private Sub RB_ter_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_all.CheckedChanged
        ' CheckedChanged fires for the button being cleared as well as the one being checked, so a
        ' switch can call load_ter_source twice; its early-exit checks limit the repeated work.
        ' Nothing loads before terrain_loaded is set.
        If Not terrain_loaded Then Exit Sub
        load_ter_source()
    End Sub
    Private Sub RB_ter_selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_selected.CheckedChanged
        If Not terrain_loaded Then Exit Sub
        load_ter_source()
    End Sub
    Private Sub RB_ter_box_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_box.CheckedChanged
        If Not terrain_loaded Then Exit Sub
        load_ter_source()
    End Sub

#End Region

#Region "Rules"

    Private Sub Button_ter_filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ter_filter.Click
        ' Shows the rule panel with every choice cleared, so Perform stays disabled until a scope
        ' and an action are picked.
        GroupBox11.Visible = True
        Button_ter_clear_rules.PerformClick()
        RB_ter_rule_all.Focus()
    End Sub
    Private Sub Button_ter_clear_rules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ter_clear_rules.Click
        RB_ter_rule_all.Checked = False
        RB_ter_rule_dest.Checked = False
        TextBox15.Clear()
        TextBox16.Clear()
        RB_ter_rule_add.Checked = False
        RB_ter_rule_remove.Checked = False
        RB_ter_rule_append.Checked = False
        ' The check is called directly because the rule radio handlers react only to a button
        ' becoming checked, not to one being cleared.
        check_terrain_Perform_rules_enabled()
    End Sub
    Private Sub Button_ter_Perform_rules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ter_Perform_rules.Click
        ' Filters points by the rule panel: the scope picks which points may survive, the
        ' elevation box and comment text then decide each one, and the survivors replace the
        ' destination list and terrain_array(s_ter).
        Dim lv_dest_points(), lv_index, lv_start, lv_end As Integer
        Dim lv_applicable_points(), lv_new_marked_points(), lv_current() As Boolean

        ' Per point, applicable is the scope, new_marked is membership in the current destination
        ' and current is the result; a point never made applicable stays False and is dropped.
        ReDim lv_applicable_points(cs_array.UBound)
        ReDim lv_new_marked_points(cs_array.UBound)
        ReDim lv_current(cs_array.UBound)
        'First some set up

        'set up ALL if that is set

        If RB_ter_rule_all.Checked Then

            ' All scope makes every point a candidate while remembering which ones are already in
            ' the destination.
            For lv_start = 0 To cs_array.UBound
                lv_applicable_points(lv_start) = True
            Next
            For lv_start = 0 To ListView_terrain_destination.Items.Count - 1
                lv_new_marked_points(ListView_terrain_destination.Items.Item(lv_start).SubItems.Item(1).Text) = True
            Next

            'Or, if ALL not set but destination points are set, 

        ElseIf RB_ter_rule_dest.Checked Then
            ' Destination scope limits candidates to the current destination points, so no new
            ' point can be added.
            For lv_start = 0 To ListView_terrain_destination.Items.Count - 1

                lv_applicable_points(ListView_terrain_destination.Items.Item(lv_start).SubItems.Item(1).Text) = True
                lv_new_marked_points(ListView_terrain_destination.Items.Item(lv_start).SubItems.Item(1).Text) = True

            Next

        End If

        'Now we have the basic application stuff

        For lv_start = 0 To cs_array.UBound
            If lv_applicable_points(lv_start) Then

                'We first assume that the point is to be kept
                lv_current(lv_start) = True

                'Retain/set elevation
                If TextBox15.Text.Length Then
                    ' The elevation must equal Val of the text exactly; with 100 entered, a point
                    ' at 100.5 is dropped even if it was in the destination. Text with no leading
                    ' number gives 0.
                    If cs_array(lv_start).elevation <> Val(TextBox15.Text) Then lv_current(lv_start) = False
                End If

                'At this point, lv_current(x) is false if it is to be discarded, true it survives
                'Check against text strings

                If lv_current(lv_start) Then

                    ' Append keeps a point whose comment contains the text, ignoring case, or that
                    ' was already in the destination; with text road, a point commented Main Road
                    ' is kept and an unlisted point without it is dropped.
                    If RB_ter_rule_append.Checked Then
                        If cs_array(lv_start).comment.ToLower().Contains(TextBox16.Text.ToLower()) Then
                            'OK, no problem
                        Else
                            lv_current(lv_start) = lv_new_marked_points(lv_start)
                        End If
                    ElseIf RB_ter_rule_add.Checked Then
                        ' Add keeps only points whose comment contains the text, so destination
                        ' points without a match are dropped too.
                        If cs_array(lv_start).comment.ToLower().Contains(TextBox16.Text.ToLower()) Then
                            'OK, no problem
                        Else
                            lv_current(lv_start) = False
                        End If
                    ElseIf RB_ter_rule_remove.Checked Then
                        ' Remove drops matching points and keeps the rest. Empty text is contained
                        ' in every comment, so with an empty box append and add keep every
                        ' candidate and remove drops them all.
                        If cs_array(lv_start).comment.ToLower().Contains(TextBox16.Text.ToLower()) Then
                            lv_current(lv_start) = False
                        End If
                    End If
                End If
            End If
        Next
        'Right, all points noted as we wish :-) Now update the 'New Destination ' box
        ListView_terrain_destination.BeginUpdate()
        ListView_terrain_destination.Items.Clear()
        ListView_terrain_destination.View = System.Windows.Forms.View.Details

        terrain_array(s_ter).UBound_points = -1

        For lv_start = 0 To cs_array.UBound
            If lv_current(lv_start) Then
                lv_item = ListView_terrain_destination.Items.Add(cs_array(lv_start).ToString)
                lv_item.SubItems.Add(Str(lv_start))
            End If
        Next

        ' The terrain is rewritten from the rebuilt list, which is in ascending index order.
        terrain_array(s_ter).UBound_points = ListView_terrain_destination.Items.Count - 1

        For lv_start = 0 To ListView_terrain_destination.Items.Count - 1
            terrain_array(s_ter)(lv_start) = ListView_terrain_destination.Items.Item(lv_start).SubItems.Item(1).Text
        Next
        ListView_terrain_destination.EndUpdate()
        terrain_changed = True
        file_status = e_file_status.open_dirty
    End Sub
    Private Sub RB_ter_rule_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_rule_all.CheckedChanged
        ' Each rule radio handler acts only when its button becomes checked, re-evaluating whether
        ' Perform can run.
        If Not RB_ter_rule_all.Checked Then Exit Sub
        check_terrain_Perform_rules_enabled()
    End Sub
    Private Sub RB_ter_rule_dest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_rule_dest.CheckedChanged
        If Not RB_ter_rule_dest.Checked Then Exit Sub
        check_terrain_Perform_rules_enabled()
    End Sub

    Private Sub RB_ter_rule_append_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_rule_append.CheckedChanged
        If Not RB_ter_rule_append.Checked Then Exit Sub
        check_terrain_Perform_rules_enabled()
    End Sub
    Private Sub RB_ter_rule_add_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_rule_add.CheckedChanged
        If Not RB_ter_rule_add.Checked Then Exit Sub
        check_terrain_Perform_rules_enabled()

    End Sub
    Private Sub RB_ter_rule_remove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ter_rule_remove.CheckedChanged
        If Not RB_ter_rule_remove.Checked Then Exit Sub
        check_terrain_Perform_rules_enabled()
    End Sub
    ''' <summary>
    ''' Perform is enabled only when both a scope (all or destination) and an action (append, add or
    ''' remove) are chosen.
    ''' </summary>
    Public Sub check_terrain_Perform_rules_enabled()
        'Decide whether to enable or not
        If RB_ter_rule_all.Checked Or RB_ter_rule_dest.Checked Then
            If RB_ter_rule_append.Checked Or RB_ter_rule_add.Checked Or RB_ter_rule_remove.Checked Then
                Button_ter_Perform_rules.Enabled = True
            Else
                Button_ter_Perform_rules.Enabled = False
            End If
        Else
            Button_ter_Perform_rules.Enabled = False
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
        Dim lv_index As Integer

        ' Val gives 0 for empty text, a literal zero or text with no leading number; only then are
        ' characters checked, beeping once for each character outside the ordinal range + to 9,
        ' which covers digits, plus, comma, minus, dot and slash. Text abc beeps three times; 12a
        ' gives 12 and is not checked.
        If Val(TextBox15.Text) = 0 Then
            For lv_index = 0 To TextBox15.Text.Length - 1
                If TextBox15.Text.Chars(lv_index) > "9" Or TextBox15.Text.Chars(lv_index) < "+" Then
                    Beep()
                End If
            Next
        Else

            'IN A "VALID NUMBER"
        End If
    End Sub
#End Region
#Region "TIN (terrain Irregular Networks)"
    Sub set_up_TIN()

        ' With contour_ver False, the tab shows only GroupBox19 stretched over it as a notice that
        ' TINs are off; otherwise the setup below runs once, guarded by TIN_loaded.
        If contour_ver = False Then
            GroupBox19.Text = "TIN's are not turned on"
            GroupBox19.Top = Label16.Top
            GroupBox19.Left = Label16.Left
            GroupBox19.Height = Tab_TIN.Height - 20
            GroupBox19.Width = Tab_TIN.Width - 15
            GroupBox19.Visible = True
            Exit Sub
        Else
            If TIN_loaded Then Exit Sub
        End If

        ' Page first read in... most stuff cannot be used

        GroupBox19.Visible = False
        ' Every control that acts on a selected TIN starts disabled, since TIN_load leaves s_tin
        ' at -1 with nothing selected.
        Button_delete_TIN.Enabled = False
        Button_Filter.Enabled = False
        Button_TIN_color.Enabled = False
        CB_TIN_linewidth.SelectedIndex = -1
        CB_TIN_linewidth.Enabled = False

        Button_TIN_add_all.Visible = False
        Button_TIN_del_all.Visible = False
        Button_TIN_add.Visible = False
        Button_TIN_del.Visible = False
        RB_TIN_all.Checked = True
        s_tin = -1
        TextBox8.Enabled = False
        RB_TIN_all.Enabled = False
        RB_TIN_selected.Enabled = False
        RB_TIN_box.Enabled = False
        Button_Boundary_Points.Enabled = False
        GroupBox9.Visible = False
        ' TIN_load runs first so s_tin is already -1 when the list loaders run.
        TIN_load()
        load_tin_source()
        load_tin_destination()
        TIN_loaded = True

    End Sub
    Sub TIN_load()

        'Load in the TIN's

        Dim lv_index As Integer

        ' Rebuilds the TIN list from TIN_array in array order, each row holding its array index in
        ' sub-item 1, which lets list positions double as TIN_array indices.
        ListView_TIN.BeginUpdate()
        ListView_TIN.Clear()
        ListView_TIN.View = System.Windows.Forms.View.Details
        ListView_TIN.Columns.Add("TIN Name", 240, System.Windows.Forms.HorizontalAlignment.Left)
        For lv_index = 0 To TIN_array.UBound
            lv_item = ListView_TIN.Items.Add(TIN_array(lv_index).name)
            lv_item.SubItems.Add(Str(lv_index))
        Next

        ' Selection is not restored, so callers must select a row again to make s_tin valid.
        s_tin = -1
        ListView_TIN.EndUpdate()
    End Sub
    Private Sub Button_new_TIN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_new_TIN.Click
        Dim lv_name As String

        ' Appends a TIN under the next default name, reloads the list and selects the new last
        ' row, which runs ListView_TIN_SelectedIndexChanged and points s_tin at it.
        lv_name = default_TIN_name()

        TIN_array.UBound = TIN_array.UBound + 1
        TIN_array(TIN_array.UBound).name = lv_name

        TIN_load()
        ListView_TIN.Items.Item(ListView_TIN.Items.Count - 1).Selected = True
        ' TIN_info_array grows to keep one info entry per TIN, matching TIN_delete, which shrinks
        ' both arrays together.
        TIN_info_array.UBound = TIN_info_array.UBound + 1
        ' The name is set with loading raised so TextBox8_TextChanged does not run the rename
        ' check on it.
        loading = True
        TextBox8.Text = lv_name
        loading = False

        TextBox8.Focus()
        main_form.load_TINs()
        TIN_changed = True
        main_form.set_menu_and_buttons()
    End Sub
    Function default_TIN_name() As String
        Dim lv_index, lv_count As Integer
        Dim lv_str As String

        ' Takes the highest number after a TIN prefix and adds one: with names TIN1, TIN4 and TINx
        ' (Val gives 0) the result is TIN5. Str puts a leading space before a positive number,
        ' which TrimStart removes.
        lv_count = 0

        If TIN_array.UBound = -1 Then Return "TIN1"

        For lv_index = 0 To TIN_array.UBound
            If TIN_array(lv_index).name.StartsWith("TIN") Then
                lv_str = TIN_array(lv_index).name.Substring(3)
                If Val(lv_str) > lv_count Then
                    lv_count = Val(lv_str)
                End If
            End If
        Next

        lv_count = lv_count + 1

        default_TIN_name = "TIN" & Str(lv_count).TrimStart(" "c)

    End Function
    Private Sub TextBox8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Click
        ' Selecting all the text lets a typed name replace the current one in one go.
        TextBox8.SelectAll()
    End Sub
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox8.GotFocus
        TextBox8.SelectAll()
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles TextBox8.TextChanged
        ' Renames only on user edits, since programmatic sets happen with loading raised;
        ' TIN_modified records the edit.
        If loading Then Exit Sub
        TIN_modified = True
        TIN_name_ok()
    End Sub
    Sub TIN_name_ok()
        'called by TextBox8_TextChanged. When we are happy with a name, it is used,
        'this avoids a fleeting duplicate name from causing confusion

        Dim lv_index As Integer

        ' SelectedIndices(0) throws when no row is selected, so the catch beeps and clears the box
        ' instead of renaming.
        Try
            If ListView_TIN.SelectedIndices(0) = -1 Then Exit Sub
        Catch ex As Exception
            Beep()
            TextBox8.Clear()
            Exit Sub
        End Try

        ' The selected list position is used as the TIN_array index, valid because TIN_load lists
        ' TINs in array order. A name matching another TIN is not stored; the row shows Duplicate
        ' Name and TIN_array keeps the old name until a unique one is typed.
        For lv_index = 0 To TIN_array.UBound
            If lv_index <> ListView_TIN.SelectedIndices(0) Then
                If TIN_array(lv_index).name = TextBox8.Text Then
                    Beep()
                    ListView_TIN.Items.Item(ListView_TIN.SelectedIndices(0)).Text = "Duplicate Name"
                    Exit Sub
                End If
            End If
        Next

        TIN_array(ListView_TIN.SelectedIndices(0)).name = TextBox8.Text
        ListView_TIN.Items.Item(ListView_TIN.SelectedIndices(0)).Text = TextBox8.Text

        'Just getting a name, no need to click away

        If Not job.update_while_resizing Then
            ' Timer1 is started with a 500 ms interval, or 50 ms when job.update_while_resizing is
            ' set.
            Timer1.Interval = 500
        Else
            Timer1.Interval = 50
        End If
        Timer1.Start()

    End Sub

    Private Sub Button_delete_TIN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_delete_TIN.Click

        ' loading stays raised for the whole delete so list reloads and TextBox8 changes are not
        ' treated as user edits.
        loading = True
        TIN_delete()

        ' The main form reloads its TINs after the arrays shrink; TIN_load then resets s_tin to
        ' -1.
        main_form.load_TINs()
        TIN_load()

        ' With no TIN left, every TIN control is disabled and the source mode is reset to none
        ' before the empty lists load; otherwise the last row is selected, which runs the
        ' selection handler for it.
        If TIN_array.UBound = -1 Then
            Button_delete_TIN.Enabled = False
            Button_Filter.Enabled = False
            Button_Boundary_Points.Enabled = False
            Button_TIN_color.Enabled = False
            CB_TIN_linewidth.Enabled = False
            Button_TIN_add_all.Visible = False
            Button_TIN_del_all.Visible = False
            Button_TIN_add.Visible = False
            Button_TIN_del.Visible = False
            GroupBox5.Visible = False
            TextBox8.Clear()
            TextBox8.Enabled = False
            RB_TIN_all.Enabled = False
            RB_TIN_selected.Enabled = False
            RB_TIN_box.Enabled = False
            last_source_TIN = e_feature_source.none
            load_tin_source()
            load_tin_destination()
        Else
            ListView_TIN.Items.Item(ListView_TIN.Items.Count - 1).Selected = True
        End If

        TIN_changed = True
        TIN_selected_changed = True
        TIN_modified = False
        loading = False
    End Sub
    Sub TIN_delete()
        Dim lv_index, lv_index2 As Integer

        'Delete s_tin
        If s_tin = TIN_array.UBound Then
            'This is the last one, which makes it easy
            TIN_array.UBound = TIN_array.UBound - 1
            ' Both arrays shrink together so each TIN keeps its info entry at the same index.
            TIN_info_array.UBound = TIN_info_array.UBound - 1
            s_tin = -1
        Else
            'Move all the ones above s_tin down one place

            For lv_index = s_tin To TIN_array.UBound - 1
                ' Each later TIN is copied one slot down field by field, points included; deleting
                ' slot 1 of four TINs copies 2 to 1 and 3 to 2, then the upper bound drops from 3
                ' to 2. The point bound is copied before the points so the loop covers the
                ' incoming TIN's points.
                TIN_array(lv_index).color = TIN_array(lv_index + 1).color
                TIN_array(lv_index).line_width = TIN_array(lv_index + 1).line_width
                TIN_array(lv_index).name = TIN_array(lv_index + 1).name
                TIN_array(lv_index).shade = TIN_array(lv_index + 1).shade
                TIN_array(lv_index).U_bound_points = TIN_array(lv_index + 1).U_bound_points

                For lv_index2 = 0 To TIN_array(lv_index).U_bound_points
                    TIN_array(lv_index)(lv_index2) = TIN_array(lv_index + 1)(lv_index2)
                Next
            Next

            TIN_array.UBound = TIN_array.UBound - 1

            For lv_index = s_tin To TIN_info_array.UBound - 1


                ' Info entries shift the same way, copying elevation limits, edge points and each
                ' triangle's three vertices.
                TIN_info_array(lv_index).elev_max = TIN_info_array(lv_index + 1).elev_max
                TIN_info_array(lv_index).elev_min = TIN_info_array(lv_index + 1).elev_min
                TIN_info_array(lv_index).Ubound_edge_points = TIN_info_array(lv_index + 1).Ubound_edge_points
                For lv_index2 = 0 To TIN_info_array(lv_index).Ubound_edge_points
                    TIN_info_array(lv_index)(lv_index2) = TIN_info_array(lv_index + 1)(lv_index2)
                Next
                TIN_info_array(lv_index).Ubound_triangle = TIN_info_array(lv_index + 1).Ubound_triangle

                For lv_index2 = 0 To TIN_info_array(lv_index).Ubound_triangle
                    TIN_info_array(lv_index).get_triangle(lv_index2).vertex_0 = TIN_info_array(lv_index + 1).get_triangle(lv_index2).vertex_0
                    TIN_info_array(lv_index).get_triangle(lv_index2).vertex_1 = TIN_info_array(lv_index + 1).get_triangle(lv_index2).vertex_1
                    TIN_info_array(lv_index).get_triangle(lv_index2).vertex_2 = TIN_info_array(lv_index + 1).get_triangle(lv_index2).vertex_2
                Next
            Next

            TIN_info_array.UBound = TIN_info_array.UBound - 1
        End If
        main_form.set_menu_and_buttons()
    End Sub
    Private Sub ListView_TIN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_TIN.SelectedIndexChanged
        Dim lv_end As Integer
        Dim lv_index As Integer

        'Identify selected item
        For lv_index = 0 To ListView_TIN.Items.Count - 1
            If ListView_TIN.Items.Item(lv_index).Selected Then Exit For
        Next
        ' When no row is selected the scan ends with lv_index equal to Items.Count, so it becomes
        ' -1 and the TIN controls are disabled.
        If lv_index > ListView_TIN.Items.Count - 1 Or TIN_array.UBound = -1 Then
            lv_index = -1
        End If

        loading = True
        If lv_index = -1 Then
            'No TIN currently exists
            Button_delete_TIN.Enabled = False
            Button_Filter.Enabled = False
            Button_TIN_color.Enabled = False
            CB_TIN_linewidth.Enabled = False

            Button_TIN_add_all.Visible = False
            Button_TIN_del_all.Visible = False
            Button_TIN_add.Visible = False
            Button_TIN_del.Visible = False
            GroupBox5.Visible = False

            s_tin = -1
            TextBox8.Clear()
            TextBox8.Enabled = False
            Button_Boundary_Points.Enabled = False
            GroupBox9.Visible = False

            RB_TIN_all.Enabled = False
            RB_TIN_selected.Enabled = False
            RB_TIN_box.Enabled = False


        Else
            Button_delete_TIN.Enabled = True
            Button_Filter.Enabled = True
            Button_TIN_color.Enabled = True
            CB_TIN_linewidth.Enabled = True

            Button_TIN_add_all.Visible = True
            Button_TIN_del_all.Visible = True
            Button_TIN_add.Visible = True
            Button_TIN_del.Visible = True


            ' s_tin comes from sub-item 1, the TIN_array index stored as text.
            s_tin = ListView_TIN.Items.Item(lv_index).SubItems.Item(1).Text

            ' TextBox8 stuff done in Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

            TextBox8.Enabled = True
            TextBox8.Text = TIN_array(s_tin).name

            ' Extras for shape/trim

            Button_Boundary_Points.Enabled = True

            'Cancel the "trim tool"

            Button_trim_cancel.PerformClick()

            GroupBox9.Visible = False


            RB_TIN_all.Enabled = True
            RB_TIN_selected.Enabled = True
            RB_TIN_box.Enabled = True

        End If


        ' The lists and line width are refreshed for the new s_tin while loading is still raised.
        load_tin_source()
        load_tin_destination()
        load_line_width()

        loading = False
    End Sub
#End Region
End Class
