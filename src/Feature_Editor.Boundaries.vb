' Lets the user edit the selected feature's bounds, scales and boundaries, and build each
' boundary's list of points, curves, features or plane points by copying rows from a source list
' view into a destination list view. The shared index s_f picks the feature, s_b the boundary and
' s_s the section whose values are read for display. A shared loading flag is raised around
' programmatic control changes so that the change handlers do not write those values back into
' feature_array. Selecting a boundary sets current_load from the boundary's type and then
' refreshes the lists through set_source, load_destination and reconcile_destination, in that
' order. Edits either set feature_modified and call reconcile_destination, or restart Timer1 with
' a short or long interval depending on job.update_while_resizing.
Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the selected feature's bounds and scales into the text boxes, and does nothing when
    ''' no feature is selected.
    ''' </summary>
    Public Sub set_feature()
        If s_f = -1 Then Exit Sub

        ' Raised so the text-changed handlers that call reconcile_features skip writing these
        ' displayed values back while the boxes are being filled.
        loading = True
        ' In auto mode the bound boxes show 0 and are locked, which matches the zeros that
        ' reconcile_features stores for auto bounds.
        If feature_array(s_f).auto_bounds Then
            CheckBox1.Checked = True
            TextBox2.Text = "0"
            TextBox3.Text = "0"
            TextBox2.Enabled = False
            TextBox3.Enabled = False
        Else
            CheckBox1.Checked = False
            ' The "#.0" format gives one decimal place, so 12.345 shows as "12.3", and 0.5 shows
            ' as ".5" with no leading zero.
            TextBox2.Text = Format(feature_array(s_f).upper_bound, "#.0")
            TextBox3.Text = Format(feature_array(s_f).lower_bound, "#.0")
            TextBox2.Enabled = True
            TextBox3.Enabled = True
        End If
        TextBox4.Text = Format(feature_array(s_f).vertical_scale, "#.")
        TextBox5.Text = Format(feature_array(s_f).horizontal_scale, "#.")
        loading = False
    End Sub

    ''' <summary>
    ''' Writes the bounds and scale controls back into the selected feature, then defers the
    ''' follow-up work to Timer1.
    ''' </summary>
    Public Sub reconcile_features()
        'ON TEXT CHANGED SUB
        If loading Then Exit Sub

        If CheckBox1.Checked Then
            feature_array(s_f).auto_bounds = True
            feature_array(s_f).upper_bound = 0
            feature_array(s_f).lower_bound = 0
        Else
            feature_array(s_f).auto_bounds = False
            ' Val reads only the leading number, so "12.5ft" stores 12.5 and text that starts with
            ' no digits stores 0.
            feature_array(s_f).upper_bound = Val(TextBox2.Text)
            feature_array(s_f).lower_bound = Val(TextBox3.Text)
        End If

        ' A scale that reads as 0, such as an empty box while typing, keeps the previous scale
        ' instead of storing zero.
        If Val(TextBox4.Text) = 0 Then
        Else
            feature_array(s_f).vertical_scale = Val(TextBox4.Text)
        End If

        If Val(TextBox5.Text) = 0 Then
        Else
            feature_array(s_f).horizontal_scale = Val(TextBox5.Text)
        End If

        ' Timer1's work is delayed by 50 ms when job.update_while_resizing is set and by 500 ms
        ' otherwise.
        If job.update_while_resizing Then
            Timer1.Interval = 50
        Else
            Timer1.Interval = 500
        End If
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Rebuilds the boundary list view of the selected feature from scratch, with one row per
    ''' boundary showing its name and type.
    ''' </summary>
    Public Sub load_boundrys()
        'LOAD BOUNDRY NAMES INTO LIST VIEW
        Button_Delete_Boundary.Enabled = False 'secondary

        ' Raised so that clearing TextBox7 does not run the rename check in TextBox7_TextChanged.
        loading = True
        TextBox7.Text = ""

        ' Both early exits jump to done_with_load, so EndUpdate and the reset of loading still run
        ' when there is nothing to list.
        ListView_Boundrys.BeginUpdate()
        ' Clear removes the columns as well as the items, which is why both columns are added
        ' again on every load.
        ListView_Boundrys.Clear()

        ListView_Boundrys.View = View.Details

        ListView_Boundrys.Columns.Add("Boundary Name", 155, HorizontalAlignment.Left)
        ListView_Boundrys.Columns.Add("Type", 85, HorizontalAlignment.Left)


        If s_f = -1 Then GoTo done_with_load
        If feature_array(s_f).UBound_boundrys = -1 Then GoTo done_with_load

        Dim bnd As Integer

        ' Rows are added in boundary index order, so list row i is boundary i; other handlers rely
        ' on this when they use SelectedIndices(0) as a boundary index.
        For bnd = 0 To feature_array(s_f).UBound_boundrys
            lv_item = ListView_Boundrys.Items.Add(feature_array(s_f).get_boundry_name(bnd))
            ' A boundary whose type is neither of these two cases gets a row with no Type subitem.
            Select Case feature_array(s_f).get_boundry_type(bnd)
                Case e_boundry_type.feature
                    lv_item.SubItems.Add("Feature")
                Case e_boundry_type.line_curve
                    lv_item.SubItems.Add("Line - Curve")
            End Select
        Next

done_with_load:
        ListView_Boundrys.EndUpdate()
        loading = False

    End Sub

    ''' <summary>
    ''' Turns the selected row into s_b, chooses current_load from that boundary's type, and
    ''' refreshes the source and destination lists.
    ''' </summary>
    Private Sub ListView_Boundrys_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView_Boundrys.SelectedIndexChanged
        ' Ignored while Button_SetPlane_Click deselects every row, so those deselections do not
        ' reset current_load.
        If setting_plane Then Exit Sub

        loading = True
        Dim indx As Integer
        ' The loop stops at the first selected row; with none selected indx ends at Items.Count.
        ' For example, with 3 rows and none selected, indx is 3, which is greater than 2, so the
        ' next test clears s_b.
        For indx = 0 To ListView_Boundrys.Items.Count - 1
            If ListView_Boundrys.Items(indx).Selected Then Exit For
        Next
        If indx > ListView_Boundrys.Items.Count - 1 Then
            s_b = -1
            TextBox7.Text = ""
            Button_Delete_Boundary.Enabled = False
            loading = False
            Exit Sub
        End If
        s_b = indx
        If s_b = -1 Then
            TextBox7.Text = ""
            Button_Delete_Boundary.Enabled = False
            current_load = e_current_load.none
        Else
            TextBox7.Text = feature_array(s_f).get_boundry_name(s_b)
            Button_Delete_Boundary.Enabled = True
            ' CheckBox2 is cleared and disabled each time a boundary is selected.
            CheckBox2.Checked = False
            CheckBox2.Enabled = False
            ' A feature boundary lists features as its source, and a line-curve boundary lists
            ' points.
            Select Case feature_array(s_f).get_boundry_type(s_b)
                Case e_boundry_type.feature
                    current_load = e_current_load.feature
                Case e_boundry_type.line_curve
                    current_load = e_current_load.points
            End Select
        End If
        'update lists
        set_source()
        load_destination()
        reconcile_destination()
        loading = False
    End Sub

    ''' <summary>
    ''' Selecting all the text on click and on focus lets typing replace the whole boundary name.
    ''' </summary>
    Private Sub TextBox7_Click(sender As Object, e As EventArgs) Handles TextBox7.Click
        TextBox7.SelectAll()
    End Sub
    Private Sub TextBox7_GotFocus(sender As Object, e As EventArgs) Handles TextBox7.GotFocus
        TextBox7.SelectAll()
    End Sub
    ''' <summary>
    ''' Unless loading is set, every keystroke attempts a rename through boundry_name_ok.
    ''' </summary>
    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged
        If loading Then Exit Sub

        feature_modified = True
        'IS THIS NAME ALLREADY IN USE
        'IF NOT THEN WE WILL CHANGE THE NAME NOW

        Call boundry_name_ok()
    End Sub
    ''' <summary>
    ''' Checks TextBox7 against the feature's other boundary names, and either renames the selected
    ''' boundary or marks its row as a duplicate.
    ''' </summary>
    Public Sub boundry_name_ok()
        Dim x As Integer
        ' When no row is selected, SelectedIndices(0) throws; the handler at name_ok_error then
        ' beeps and clears TextBox7.
        On Error GoTo name_ok_error
        If ListView_Boundrys.SelectedIndices(0) = -1 Then Exit Sub
        On Error GoTo 0

        'Avoid Dupe Names
        For x = 0 To feature_array(s_f).UBound_boundrys
            ' The selected boundary is skipped, so keeping its own current name does not count as
            ' a duplicate.
            If x = ListView_Boundrys.SelectedIndices(0) Then GoTo skip_1
            ' On a duplicate, only the list row text changes to "Duplicate Name"; the stored name
            ' keeps its last accepted value.
            If feature_array(s_f).get_boundry_name(x) = TextBox7.Text Then
                Beep()
                ListView_Boundrys.Items(ListView_Boundrys.SelectedIndices(0)).Text = "Duplicate Name"
                Exit Sub
            End If
skip_1:
        Next

        ' The stored name and the row text are updated together, so the list stays in step with
        ' feature_array.
        feature_array(s_f).set_boundry_name(ListView_Boundrys.SelectedIndices(0), TextBox7.Text)
        ListView_Boundrys.Items(ListView_Boundrys.SelectedIndices(0)).Text = TextBox7.Text
        If job.update_while_resizing Then
            Timer1.Interval = 50
        Else
            Timer1.Interval = 500
        End If
        Timer1.Start()
        Exit Sub

name_ok_error:
        Beep()
        On Error GoTo 0
        TextBox7.Clear()
        Exit Sub
    End Sub

    Private Sub Button_New_from_Points_Click(sender As Object, e As EventArgs) Handles Button_New_from_Points.Click
        new_boundry(e_boundry_type.line_curve)
    End Sub

    ''' <summary>
    ''' A boundary of points and curves, or of other features, added to the selected feature.
    ''' </summary>
    Private Sub new_boundry(ByVal type As e_boundry_type)

        Dim boundry_name As String 'proposed name
        boundry_name = default_boundry_name()

        ' Raising UBound_boundrys first and then writing the name and type at the new top index
        ' appends the boundary as the last one.
        feature_array(s_f).UBound_boundrys += 1
        feature_array(s_f).set_boundry_name(feature_array(s_f).UBound_boundrys, boundry_name)
        feature_array(s_f).set_boundry_type(feature_array(s_f).UBound_boundrys, type)

        ' For profile_inverse features, the section count is reset to a single section (UBound 0).
        If feature_array(s_f).type = e_feature_type.profile_inverse Then
            feature_array(s_f).UBound_sections = 0
        End If

        ' After the reload, selecting the last row fires SelectedIndexChanged, which points s_b at
        ' the new boundary.
        load_boundrys()
        ListView_Boundrys.Items(ListView_Boundrys.Items.Count - 1).Selected = True
        ' Raised so that writing the proposed name does not run the duplicate check.
        loading = True
        TextBox7.Text = boundry_name
        loading = False
        TextBox7.Focus()
        ' The main form's feature and TIN lists are reloaded so they show the new boundary.
        main_form.load_features()
        main_form.load_TINs()
    End Sub

    Private Sub Button_New_from_Features_Click(sender As Object, e As EventArgs) Handles Button_New_from_Features.Click
        new_boundry(e_boundry_type.feature)
    End Sub
    ''' <summary>
    ''' Scans every boundary of every feature for names of the form "Boundry&lt;number&gt;" and
    ''' returns one past the highest number found. For example, existing Boundry1 and Boundry4 give
    ''' Boundry5.
    ''' </summary>
    Private Function default_boundry_name() As String
        'FIND LOWEST NUMBER NOT ALREADY USED IN BOUNDRY
        Dim f as integer
        Dim start As Integer
        Dim bpart As String

        Dim lowest As Integer

        Dim b as integer

        start = feature_array.UBound
        ' When there are no features, the first name is Boundry1.
        If start = -1 Then Return ("Boundry1")

        For f = 0 To start
            For b = 0 To feature_array(f).UBound_boundrys
                If feature_array(f).get_boundry_name(b).StartsWith("Boundry") Then
                    ' Substring(7) is the text after "Boundry". Val turns non-numeric text such as
                    ' "BoundryA" into 0, so such names do not raise the count.
                    bpart = feature_array(f).get_boundry_name(b).Substring(7)
                    ' lowest starts at the Integer default of 0, so the result is at least
                    ' Boundry1.
                    If Val(bpart) > lowest Then lowest = CInt(Val(bpart))
                End If
            Next
        Next
        lowest += 1
        ' Str puts a leading space before non-negative numbers, which is trimmed off here.
        Return ("Boundry" & Str(lowest).TrimStart(" "c))
    End Function

    ''' <summary>
    ''' Deletes the selected boundary by shifting every later boundary's name, type and per-section
    ''' data down one index, then lowering UBound_boundrys.
    ''' </summary>
    Private Sub Button_Delete_Boundary_Click(sender As Object, e As EventArgs) Handles Button_Delete_Boundary.Click
        Dim del_indx As Integer
        Dim bndy As integer
        Dim sect As integer
        Dim el As Integer

        ' Reads the first selected row; the delete button is only enabled after a row has been
        ' selected.
        del_indx = ListView_Boundrys.SelectedIndices(0)

        'MOVE ALL LATER BOUNDRYS DOWN ONE VALUE
        If del_indx = feature_array(s_f).UBound_boundrys Then GoTo skip_move_down


        ' For example, with boundaries 0 to 3 and boundary 1 deleted, 2 moves to 1 and 3 moves to
        ' 2, and then UBound becomes 2.
        For bndy = del_indx To feature_array(s_f).UBound_boundrys - 1
            feature_array(s_f).set_boundry_name(bndy, feature_array(s_f).get_boundry_name(bndy + 1))
            feature_array(s_f).set_boundry_type(bndy, feature_array(s_f).get_boundry_type(bndy + 1))
            ' Each section holds its own data for every boundary, so the shift is repeated for
            ' every section.
            For sect = 0 To feature_array(s_f).UBound_sections
                feature_array(s_f)(sect)(bndy).area = feature_array(s_f)(sect)(bndy + 1).area
                feature_array(s_f)(sect)(bndy).station_offset = feature_array(s_f)(sect)(bndy + 1).station_offset
                feature_array(s_f)(sect)(bndy).closed_boundry = feature_array(s_f)(sect)(bndy + 1).closed_boundry
                feature_array(s_f)(sect)(bndy).color = feature_array(s_f)(sect)(bndy + 1).color
                feature_array(s_f)(sect)(bndy).hatch = feature_array(s_f)(sect)(bndy + 1).hatch
                feature_array(s_f)(sect)(bndy).pen_width = feature_array(s_f)(sect)(bndy + 1).pen_width
                feature_array(s_f)(sect)(bndy).perimeter = feature_array(s_f)(sect)(bndy + 1).perimeter
                ' The point count is copied before the point loop, so the loop runs over the
                ' source boundary's points.
                feature_array(s_f)(sect)(bndy).UBound_points = feature_array(s_f)(sect)(bndy + 1).UBound_points
                For el = 0 To feature_array(s_f)(sect)(bndy).UBound_points
                    feature_array(s_f)(sect)(bndy)(el).segment = feature_array(s_f)(sect)(bndy + 1)(el).segment
                    feature_array(s_f)(sect)(bndy)(el).index = feature_array(s_f)(sect)(bndy + 1)(el).index
                Next
            Next
        Next

skip_move_down:
        'REDUCE NUMBER OF BOUNDRYS
        feature_array(s_f).UBound_boundrys -= 1
        ' s_b is cleared because the deleted index no longer names the same boundary;
        ' load_boundrys rebuilds the list with no row selected.
        s_b = -1
        load_boundrys()
        loading = True
        TextBox7.Text = ""
        loading = False
        feature_changed = True
    End Sub

    ''' <summary>
    ''' Switches to plane mode by deselecting every boundary row and then refreshing the source and
    ''' destination lists.
    ''' </summary>
    Private Sub Button_SetPlane_Click(sender As Object, e As EventArgs) Handles Button_SetPlane.Click
        Button_Break.Visible = False
        ' Raised so the selection handler ignores the deselections below and leaves current_load
        ' set to plane.
        setting_plane = True
        For x = 0 To ListView_Boundrys.Items.Count - 1
            ListView_Boundrys.Items(x).Selected = False
        Next
        setting_plane = False
        Button_Delete_Boundary.Enabled = False
        current_load = e_current_load.plane
        set_source()
        load_destination()
        reconcile_destination()
    End Sub

    ''' <summary>
    ''' Copies the selected source rows into the destination list, with limits that depend on
    ''' current_load.
    ''' </summary>
    Private Sub Button_Point_Add_Click(sender As Object, e As EventArgs) Handles Button_Point_Add.Click
        Dim lv_index As Integer
        Dim d_description As String
        Dim d_pt_num As String
        Dim d_priority As String
        Select Case current_load
            ' A plane takes at most three points; for example, 2 rows already present plus 2
            ' selected is 4, which is more than 2, so the click beeps and adds nothing.
            Case e_current_load.plane
                'CHECK FOR 3 POINTS FOR PLANE

                If ListView_Destination.Items.Count + ListView_Source.SelectedIndices.Count > 2 Then
                    Beep()
                    GoTo done_with_add
                End If
                ' The point number, the description and the third column are each copied into the
                ' new destination row.
                For lv_index = 0 To ListView_Source.SelectedIndices.Count - 1
                    d_pt_num = ListView_Source.SelectedItems(lv_index).Text
                    d_description = ListView_Source.SelectedItems(lv_index).SubItems(1).Text
                    d_priority = ListView_Source.SelectedItems(lv_index).SubItems(2).Text

                    d_lv_item = ListView_Destination.Items.Add(d_pt_num)
                    d_lv_item.SubItems.Add(d_description)
                    d_lv_item.SubItems.Add(d_priority)
                Next
            Case e_current_load.points
                ProgressBar2.Visible = True
                ProgressBar2.Maximum = cs_array.UBound
                ' points_ready is indexed by each added row's third-column value, so that value
                ' must parse as an integer from 0 to cs_array.UBound.
                Dim points_ready(cs_array.UBound) As Boolean
                ' In curves mode exactly one source row must be selected.
                If RB_Curves.Checked Then
                    'ONLY ALLOWED TO ADD ONE CURVE
                    If ListView_Source.SelectedItems.Count <> 1 Then
                        Beep()
                        ProgressBar2.Visible = False
                        GoTo done_with_add
                    End If
                    lv_index = ListView_Source.SelectedIndices(0)
                    d_pt_num = ListView_Source.Items(lv_index).Text
                    d_description = ListView_Source.Items(lv_index).SubItems(1).Text
                    d_priority = ListView_Source.Items(lv_index).SubItems(2).Text

                    d_lv_item = ListView_Destination.Items.Add(d_pt_num)
                    d_lv_item.SubItems.Add(d_description)
                    d_lv_item.SubItems.Add(d_priority)

                Else
                    ' Scanning every row in list order adds the points in source order rather than
                    ' in the order they were clicked.
                    For lv_index = 0 To ListView_Source.Items.Count - 1
                        If ListView_Source.Items(lv_index).Selected = True Then
                            d_pt_num = ListView_Source.Items(lv_index).Text
                            d_description = ListView_Source.Items(lv_index).SubItems(1).Text
                            d_priority = ListView_Source.Items(lv_index).SubItems(2).Text

                            d_lv_item = ListView_Destination.Items.Add(d_pt_num)
                            d_lv_item.SubItems.Add(d_description)
                            d_lv_item.SubItems.Add(d_priority)
                            ' The progress value is the source row index, measured against a
                            ' maximum of cs_array.UBound.
                            ProgressBar2.Value = lv_index
                            points_ready(CInt(ListView_Source.Items(lv_index).SubItems(2).Text)) = True
                        End If
                    Next
                End If
                ProgressBar2.Visible = False

            Case e_current_load.feature

                ' A feature boundary holds at most one feature in the destination list.
                If ListView_Destination.Items.Count + ListView_Source.SelectedIndices.Count > 1 Then
                    Beep()
                    GoTo done_with_add
                End If
                For lv_index = 0 To ListView_Source.SelectedIndices.Count - 1
                    d_pt_num = ListView_Source.SelectedItems(lv_index).Text
                    d_description = ListView_Source.SelectedItems(lv_index).SubItems(1).Text
                    d_priority = ListView_Source.SelectedItems(lv_index).SubItems(2).Text

                    d_lv_item = ListView_Destination.Items.Add(d_pt_num)
                    d_lv_item.SubItems.Add(d_description)
                    d_lv_item.SubItems.Add(d_priority)
                Next
        End Select
' Rejected adds also reach this point, so the column resize, feature_modified and
' reconcile_destination run on every click.
done_with_add:
        ListView_Destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        feature_modified = True
        reconcile_destination()

    End Sub

    Private Sub ListView_Source_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView_Source.MouseDoubleClick
        ' Double-clicking a source row adds it, just like the Add button.
        Button_Point_Add.PerformClick()
    End Sub

    ''' <summary>
    ''' Removes every selected destination row, then selects the row that now sits where the last
    ''' removed row was.
    ''' </summary>
    Private Sub Button_Point_Remove_Click(sender As Object, e As EventArgs) Handles Button_Point_Remove.Click
        Dim x As Integer
        Dim next_sel As Integer
        Dim y As Integer

        ' After this loop, next_sel holds the index of the last selected row.
        For x = 0 To ListView_Destination.SelectedItems.Count - 1
            next_sel = ListView_Destination.SelectedIndices(x)
        Next
        ' Removing from the highest index down keeps the lower selected indices valid as rows are
        ' removed.
        For x = ListView_Destination.SelectedIndices.Count - 1 To 0 Step -1
            y = ListView_Destination.SelectedIndices(x)
            loading = True
            ListView_Destination.Items.RemoveAt(y)
            loading = False
        Next
        ' Clamps the selection to the shortened list. For example, with 5 rows and rows 3 and 4
        ' removed, 3 rows remain and next_sel goes from 4 to 2.
        If next_sel > ListView_Destination.Items.Count - 1 Then next_sel = ListView_Destination.Items.Count - 1
        ' An emptied list gives -1 here, which becomes 0; the Count check below then skips the
        ' selection.
        If next_sel < 1 Then next_sel = 0
        If ListView_Destination.Items.Count > 0 Then
            ListView_Destination.Items(next_sel).Selected = True
        End If

        ListView_Destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        feature_modified = True
        reconcile_destination()
    End Sub

    Private Sub ListView_Destination_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView_Destination.MouseDoubleClick
        Button_Point_Remove.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves the one selected destination row up one place.
    ''' </summary>
    Private Sub Button_Point_Up_Click(sender As Object, e As EventArgs) Handles Button_Point_Up.Click
        Dim li As ListViewItem
        Dim x As Integer
        ' With several rows selected, it beeps and keeps only the topmost one selected.
        If ListView_Destination.SelectedIndices.Count > 1 Then
            Beep()
            Dim got_1 As Boolean = False
            For a = 0 To ListView_Destination.Items.Count - 1
                If ListView_Destination.Items(a).Selected Then
                    If got_1 Then
                        ListView_Destination.Items(a).Selected = False
                    Else
                        got_1 = True
                    End If
                End If
            Next
        End If

        ' With no row selected, SelectedIndices(0) throws and the handler exits without any
        ' change.
        On Error GoTo button_point_up_error

        If ListView_Destination.SelectedIndices(0) = 0 Then
            Beep()
            Exit Sub
        Else
            ' The same ListViewItem is removed and inserted one index higher, then selected again.
            li = ListView_Destination.SelectedItems(0)
            x = ListView_Destination.SelectedIndices(0)
            loading = True
            ListView_Destination.Items.RemoveAt(x)
            loading = False
            ListView_Destination.Items.Insert(x - 1, li)
            ListView_Destination.Items(x - 1).Selected = True
            feature_modified = True
            reconcile_destination()
        End If

        Exit Sub

button_point_up_error:
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Moves the one selected destination row down one place, using the same single-selection rule
    ''' and error exit as the up button.
    ''' </summary>
    Private Sub Button_Point_Down_Click(sender As Object, e As EventArgs) Handles Button_Point_Down.Click
        Dim li As ListViewItem
        Dim x As Integer
        If ListView_Destination.SelectedIndices.Count > 1 Then
            Beep()
            Dim got_1 As Boolean = False
            For a = 0 To ListView_Destination.Items.Count - 1
                If ListView_Destination.Items(a).Selected Then
                    If got_1 Then
                        ListView_Destination.Items(a).Selected = False
                    Else
                        got_1 = True
                    End If
                End If
            Next
        End If

        On Error GoTo Button_Point_Down_Error
        ' The last row cannot move down, so the click just beeps.
        If ListView_Destination.SelectedIndices(0) = ListView_Destination.Items.Count - 1 Then
            Beep()
            Exit Sub
        Else
            li = ListView_Destination.SelectedItems(0)
            x = ListView_Destination.SelectedIndices(0)
            loading = True
            ListView_Destination.Items.RemoveAt(x)
            loading = False
            ListView_Destination.Items.Insert(x + 1, li)
            ListView_Destination.Items(x + 1).Selected = True
            feature_modified = True
            reconcile_destination()
        End If

        Exit Sub

Button_Point_Down_Error:
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Appends a break marker row with "B" as its description and "-1" in the third column.
    ''' </summary>
    Private Sub Button_Break_Click(sender As Object, e As EventArgs) Handles Button_Break.Click
        lv_item = ListView_Destination.Items.Add("Break")
        lv_item.SubItems.Add("B")
        lv_item.SubItems.Add(Str(-1))
        feature_modified = True
        reconcile_destination()
    End Sub

    ''' <summary>
    ''' When checked, the boundary list and the new-boundary buttons are locked, and the color and
    ''' width controls apply to every boundary of section 0.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        'IS DISABLED UNLESS STANDARD PROFILE OR STREAM SURFACE
        If CheckBox2.Checked Then
            ListView_Boundrys.Enabled = False
            Button_New_from_Points.Enabled = False
            Button_New_from_Features.Enabled = False
            Button_Color.Enabled = True
            CB_LineWidth.Enabled = True
            ' Pen widths start at 1 and list indices start at 0, so a width of 1 selects index 0.
            CB_LineWidth.SelectedIndex = feature_array(s_f)(0)(s_b).pen_width - 1
        Else
            ListView_Boundrys.Enabled = True
            Button_New_from_Points.Enabled = True
            Button_New_from_Features.Enabled = True
            Button_Color.Enabled = False
            CB_LineWidth.Enabled = False

        End If
    End Sub

    Private Sub Button_Color_Click(sender As Object, e As EventArgs) Handles Button_Color.Click
        ' The dialog starts at the color of boundary s_b in section s_s.
        ColorDialog1.Color = feature_array(s_f)(s_s)(s_b).color
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' With CheckBox2 shown and checked, every boundary in section 0 gets the color;
            ' otherwise boundary s_b gets it in every section.
            If CheckBox2.Visible And CheckBox2.Checked Then
                For sect = 0 To feature_array(s_f).UBound_boundrys
                    feature_array(s_f)(0)(sect).color = ColorDialog1.Color
                Next
            Else
                For sect = 0 To feature_array(s_f).UBound_sections
                    feature_array(s_f)(sect)(s_b).color = ColorDialog1.Color
                Next
            End If
            feature_modified = True
            reconcile_destination()
        End If
    End Sub

    ''' <summary>
    ''' Opens the hatch dialog preset with the job's aerial background and the boundary's color and
    ''' hatch; OK applies the hatch to boundary s_b in every section.
    ''' </summary>
    Private Sub Button_Hatch_Click(sender As Object, e As EventArgs) Handles Button_Hatch.Click
        Dim HD As New HatchDialog
        Dim sect As Integer
        HD.back_color = job.color.aerial_back
        HD.fore_color = feature_array(s_f)(s_s)(s_b).color
        HD.hatch = feature_array(s_f)(s_s)(s_b).hatch
        HD.ShowDialog()
        Select Case HD.DialogResult
            Case Windows.Forms.DialogResult.OK
                For sect = 0 To feature_array(s_f).UBound_sections
                    feature_array(s_f)(sect)(s_b).hatch = HD.hatch
                Next
                feature_modified = True
                reconcile_destination()
            Case Else

        End Select
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
        ' disposed here.
        HD.Dispose()
    End Sub
    Private Sub CB_Closed_Boundry_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Closed_Boundry.CheckedChanged
        If loading Then Exit Sub

        ' The closed flag is set on boundary s_b in every section, and the destination list is
        ' then reloaded.
        For sect = 0 To feature_array(s_f).UBound_sections
            feature_array(s_f)(sect)(s_b).closed_boundry = CB_Closed_Boundry.Checked
        Next
        load_destination()


        feature_modified = True
        reconcile_destination()
    End Sub

    Private Sub CB_LineWidth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_LineWidth.SelectedIndexChanged
        Dim sect As Integer
        If loading Then Exit Sub

        If CheckBox2.Visible And CheckBox2.Checked Then
            For sect = 0 To feature_array(s_f).UBound_boundrys
                ' The selected list index plus one is stored as the pen width, with the same
                ' section-0-or-all-sections rule as the color button.
                feature_array(s_f)(0)(sect).pen_width = CB_LineWidth.SelectedIndex + 1
            Next
        Else
            For sect = 0 To feature_array(s_f).UBound_sections
                feature_array(s_f)(sect)(s_b).pen_width = CB_LineWidth.SelectedIndex + 1
            Next
        End If

        load_destination()

        feature_modified = True
        reconcile_destination()
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged
        If loading Then Exit Sub

        ' The station offset is stored only for the current section s_s, unlike the style values,
        ' which are written to every section.
        feature_array(s_f)(s_s)(s_b).station_offset = Val(TextBox9.Text)
        ' setting_offset is held up only while load_destination runs.
        setting_offset = True
        load_destination()
        setting_offset = False
        feature_modified = True
        reconcile_destination()
    End Sub

    ''' <summary>
    ''' Stores the offset again when focus leaves and restarts Timer1 with a short delay of 10 or
    ''' 100 ms.
    ''' </summary>
    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        If loading Then Exit Sub

        feature_array(s_f)(s_s)(s_b).station_offset = Val(TextBox9.Text)
        load_destination()
        If job.update_while_resizing Then
            Timer1.Interval = 10
        Else
            Timer1.Interval = 100
        End If

        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Sets which list-editing buttons and source filter options are visible for the current mode,
    ''' then loads the source list.
    ''' </summary>
    Public Sub set_source()
        'CALLED BY
        'LOAD ALL
        'BOUNDRY CHANGED
        'DOES NOT LOAD LISTVIEW JUST THE CONTROLS BASED ON WHAT IS SELECTED
        Dim points_ready() As Boolean
        Dim number_of_points_ready As Integer
        Dim curves_ready As Boolean = False
        ' With no selected feature, no features or no points, the editing controls are hidden and
        ' the source list is not loaded.
        If s_f = -1 Or feature_array.UBound = -1 Or cs_array.UBound = -1 Then
            Button_Point_Add.Visible = False
            Button_Point_Remove.Visible = False
            Button_Point_Up.Visible = False
            Button_Point_Down.Visible = False
            Button_Break.Visible = False
            RB_All.Visible = False
            RB_Selected.Visible = False
            RB_Box.Visible = False
            RB_Curves.Visible = False

        Else
            Dim x As Integer
            If high_light_points Is Nothing Then

            Else

                ' Counts the highlighted points; high_light_points must have at least
                ' cs_array.UBound + 1 entries.
                For x = 0 To cs_array.UBound
                    If high_light_points(x) Then number_of_points_ready += 1
                Next
            End If

            ' curves_ready is true only when a boundary row is selected.
            If ListView_Boundrys.Items.Count = 0 Then
                curves_ready = False
            Else
                For x = 0 To ListView_Boundrys.Items.Count - 1
                    If ListView_Boundrys.Items(x).Selected = True Then
                        curves_ready = True
                        Exit For
                    End If
                Next
            End If


            ' Raised while the radio buttons' Checked values are set from code.
            loading = True
            If current_load = e_current_load.plane Then
                ' With no highlighted points, a plane shows no filter options and checks the
                ' hidden All option; otherwise it checks Selected.
                If number_of_points_ready = 0 Then
                    RB_All.Visible = False
                    RB_Selected.Visible = False
                    RB_Box.Visible = False
                    RB_Curves.Visible = False
                    RB_All.Checked = True
                Else
                    RB_All.Visible = True
                    RB_Selected.Visible = True
                    RB_Box.Visible = True
                    RB_Curves.Visible = False
                    RB_Selected.Checked = True
                End If
                Button_Break.Visible = False
            ElseIf current_load = e_current_load.feature Then
                RB_All.Visible = False
                RB_Selected.Visible = False
                RB_Box.Visible = False
                RB_Curves.Visible = False
                RB_All.Checked = False
                Button_Break.Visible = False
            Else
                ' Break markers are offered only when the feature is not used as a boundary.
                If feature_array(s_f).used_as_boundry Then
                    Button_Break.Visible = False
                Else
                    Button_Break.Visible = True
                End If
                If Not curves_ready Then
                    RB_All.Visible = False
                    RB_Selected.Visible = False
                    RB_Box.Visible = False
                    RB_Curves.Visible = False
                Else
                    RB_All.Visible = True
                    RB_Selected.Visible = True
                    RB_Box.Visible = True
                    ' The Curves option appears only when there are curves to list.
                    If cs_curves_array.UBound = -1 Then
                        RB_Curves.Visible = False
                    Else
                        RB_Curves.Visible = True
                    End If
                End If
            End If
            ' Without a selected boundary row, Break is hidden whatever the mode.
            If Not curves_ready Then
                Button_Break.Visible = False
            End If

            loading = False

            ' The source list is not reloaded when the All option is checked and terrain_changed
            ' is set.
            If RB_All.Checked And terrain_changed = True Then Exit Sub
            load_source()
        End If
    End Sub

End Class
