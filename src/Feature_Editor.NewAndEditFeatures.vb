' Partial form code for creating, listing, renaming and deleting features, and for showing the
' plane or station that the selected feature uses. All its handlers share module-level state:
' feature_array holds the features, s_f and s_s index the current feature and section, and flags
' such as loading, edit_loaded and the per-tab change flags control when lists are rebuilt. A new
' feature is appended to feature_array, edit_load rebuilds ListView_Features from the array, and
' selecting an item in that list drives the detail panels through ListView_Features_IndexChanged.
' While controls are filled from code, loading is set so that the TextChanged handlers do not mark
' the feature as modified. Deleting a feature compacts feature_array and then renumbers every
' stored reference to features after it.
Option Strict Off
Option Explicit On

Imports System.math
Imports System.Threading

Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the editor closes: it stops a running worker, clears the editor's marks from the
    ''' main form, and releases the shared form reference so other code sees the editor as closed.
    ''' </summary>
    Private Sub Feature_Editor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        form_closing = True

        ' Nothing is done to a thread that was never created; a thread that exists but is not in
        ' the Running state is also left alone.
        If thread1 Is Nothing Then

        ElseIf thread1.ThreadState = Threading.ThreadState.Running Then
            ' After aborting, the edge-point and triangle upper bounds of TIN_info_array(s_tin)
            ' are set to -1 so that entry reads as empty; any exception from that step is
            ' swallowed.
            thread1.Abort()
            Try
                TIN_info_array(s_tin).Ubound_edge_points = -1
                TIN_info_array(s_tin).Ubound_triangle = -1
            Catch ex As Exception

            End Try
            ' The main form's status item and progress bar are hidden only on this branch, after a
            ' running thread is stopped.
            main_form.SS_Tri_Status.Visible = False
            main_form.ProgressBar_Triangulate.Visible = False
        End If

        ' Both the menu entry and the toolbar button are unchecked, so the main form no longer
        ' shows the editor as open.
        main_form.menu_FeatureEditor.Checked = False
        main_form.TB_FeatureEditor.Checked = False


        ' The navigation panel is redrawn without a station only when no profile view form is
        ' open; the aerial view, if open, is refreshed as well.
        If profile_view_form Is Nothing Then
            station_valid = False
            main_form.draw_navigate_panel()
            main_form.draw_navigate_panel_box(Main.e_ba.redraw_box)
            If aerial_view_form Is Nothing Then
            Else
                aerial_view_form.update_points()
            End If
        End If

        ' Clearing the shared reference lets other code test feature_editor_form Is Nothing before
        ' calling into this form.
        feature_editor_form = Nothing


    End Sub

    ''' <summary>
    ''' Registers this instance in feature_editor_form, tints the option buttons, group boxes and a
    ''' label, points help at help_file, and fills the New tab.
    ''' </summary>
    Private Sub Feature_Editor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim back_color As Integer = 10

        ' The colour is built one byte at a time: 10, then 244, 243 and 238 shifted in, giving
        ' 183825390, which Color.FromArgb reads as alpha 10, red 244, green 243, blue 238.
        back_color = back_color << 8
        back_color = back_color + 244
        back_color = back_color << 8
        back_color = back_color + 243
        back_color = back_color << 8
        back_color = back_color + 238
        Dim gr_color As Color = color.FromArgb(back_color)

        feature_editor_form = Me
        RB_Profile_Plane.BackColor = gr_color
        RB_Profile_Inverse.BackColor = gr_color
        RB_Profile_Station.BackColor = gr_color
        RB_Aerial.BackColor = gr_color

        GroupBox1.BackColor = gr_color
        GroupBox2.BackColor = gr_color
        GroupBox3.BackColor = gr_color
        Label7.BackColor = gr_color

        HelpProvider1.HelpNamespace = help_file

        ' feature_load only calls new_load, so the form opens with a default name and no feature
        ' type chosen.
        feature_load()


    End Sub

    ''' <summary>
    ''' Keeps the source and destination lists of the edit, terrain and TIN tabs laid out side by
    ''' side as the form width changes.
    ''' </summary>
    Private Sub Feature_Editor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        GroupBox19.Height = Tab_TIN.Height - 20
        GroupBox19.Width = Tab_TIN.Width - 15

        ' At 625 pixels or narrower every control gets its fixed design position; above that, the
        ' extra width is shared between the two lists of each tab.
        If Me.Width <= 625 Then
            ListView_Destination.Width = 121
            Button_Point_Add.Left = 423
            Button_Point_Remove.Left = 423
            Button_Point_Up.Left = 423
            Button_Point_Down.Left = 423
            Button_Break.Left = 423
            ListView_Source.Left = 471
            ListView_Source.Width = 121

            ProgressBar1.Left = 471
            ProgressBar1.Width = 121
            ProgressBar2.Width = 121

            RB_All.Left = 484
            RB_Selected.Left = 484
            RB_Box.Left = 484
            RB_Curves.Left = 484

            ListView_terrain_destination.Width = 121

            Button_terrain_add_all.Left = 419
            Button_terrain_del_all.Left = 419
            Button_terrain_add.Left = 419
            Button_terrain_del.Left = 419
            ListView_terrain_source.Left = 471
            ListView_terrain_source.Width = 121
            GroupBox10.Left = 471

            ProgressBar3.Left = 471
            ProgressBar3.Width = 121
            ProgressBar4.Width = 121

            ListView_TIN_destination.Width = 121

            Button_TIN_add_all.Left = 419
            Button_TIN_del_all.Left = 419
            Button_TIN_add.Left = 419
            Button_TIN_del.Left = 419
            ListView_TIN_source.Left = 471
            ListView_TIN_source.Width = 121
            GroupBox8.Left = 471

            ProgressBar5.Left = 471
            ProgressBar5.Width = 121
            ProgressBar6.Width = 121
        Else
            ' Half the extra width goes to each list: the destination list grows by delta and the
            ' buttons, source list and option buttons move right by delta. With Option Strict Off
            ' the Double result is rounded to Integer, so a width of 826 gives 100.5, which rounds
            ' to 100.
            Dim delta As Integer = (Me.Width - 625) / 2

            ListView_Destination.Width = 121 + delta
            Button_Point_Add.Left = 423 + delta
            Button_Point_Remove.Left = 423 + delta
            Button_Point_Up.Left = 423 + delta
            Button_Point_Down.Left = 423 + delta
            Button_Break.Left = 423 + delta
            ListView_Source.Left = 471 + delta
            ListView_Source.Width = 121 + delta

            ProgressBar1.Left = 471 + delta
            ProgressBar1.Width = 121 + delta
            ProgressBar2.Width = 121 + delta

            RB_All.Left = 484 + delta
            RB_Selected.Left = 484 + delta
            RB_Box.Left = 484 + delta
            RB_Curves.Left = 484 + delta


            ListView_terrain_destination.Width = 121 + delta

            Button_terrain_add_all.Left = 419 + delta
            Button_terrain_del_all.Left = 419 + delta
            Button_terrain_add.Left = 419 + delta
            Button_terrain_del.Left = 419 + delta
            ListView_terrain_source.Left = 471 + delta
            ListView_terrain_source.Width = 121 + delta
            GroupBox10.Left = 471 + delta

            ProgressBar3.Left = 471 + delta
            ProgressBar3.Width = 121 + delta
            ProgressBar4.Width = 121 + delta

            ListView_TIN_destination.Width = 121 + delta

            Button_TIN_add_all.Left = 419 + delta
            Button_TIN_del_all.Left = 419 + delta
            Button_TIN_add.Left = 419 + delta
            Button_TIN_del.Left = 419 + delta
            ListView_TIN_source.Left = 471 + delta
            ListView_TIN_source.Width = 121 + delta
            GroupBox8.Left = 471 + delta

            ProgressBar5.Left = 471 + delta
            ProgressBar5.Width = 121 + delta
            ProgressBar6.Width = 121 + delta
        End If

        ' Column widths are refitted only for tabs whose lists have already been filled.
        If edit_loaded Then
            ListView_Source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
            ListView_Destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        End If

        If terrain_loaded Then
            ListView_terrain_source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
            ListView_terrain_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        End If

        If TIN_loaded Then
            ListView_TIN_source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
            ListView_TIN_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        End If
    End Sub

    ''' <summary>
    ''' Filling the New tab is done entirely by new_load.
    ''' </summary>
    Sub feature_load()

        new_load()

    End Sub

    ''' <summary>
    ''' Refreshes the current tab after points change, and marks the other tabs for a reload.
    ''' </summary>
    Public Sub update_points()

        ' Nothing is refreshed while there are no features or while controls are being filled from
        ' code.
        If feature_array.UBound = -1 Or loading Then
            Exit Sub
        End If

        ' A point change marks the edit, terrain and TIN tabs as stale; only the visible tab
        ' reloads below and clears its own flag, so the others stay marked until they are
        ' refreshed.
        If point_changed = True Then
            edit_point_changed = True
            terrain_point_changed = True
            TIN_point_changed = True
        End If

        ' Tab index 1 is the edit tab: the station label, feature, source list and destination
        ' list are rebuilt in that order, because the destination is reconciled against the
        ' freshly loaded source.
        If TabControl1.SelectedIndex = 1 Then
            set_station_text()
            set_feature()
            set_source()
            load_destination()
            reconcile_destination()
            edit_point_changed = False

        ElseIf TabControl1.SelectedIndex = 2 Then
            load_ter_source()
            load_ter_destination()
            terrain_point_changed = False

        ElseIf TabControl1.SelectedIndex = 3 AndAlso TIN_loaded Then
            ' Below the contour level the TIN lists have no columns to fill.
            load_tin_source()
            load_tin_destination()
            TIN_point_changed = False

        ElseIf TabControl1.SelectedIndex = 4 Then
            ' On the curves tab, the curve list is reloaded when new_curve is set and the curve
            ' data when job_changed is set; neither flag is cleared here.
            If new_curve Then
                curves_load()
            End If
            If job_changed Then
                load_curve_data()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Prepares the page that was just selected, then refreshes the main views.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged


        ' tab_clicked is True only while this handler runs, so code called from here can tell that
        ' a tab change triggered it.
        tab_clicked = True

        Select Case TabControl1.SelectedIndex
            Case 0
                new_load()
            Case 1
                Me.AcceptButton = Button_Edit_Default
                ' The edit tab cannot be used with no features; selecting Tab_New raises this
                ' event again, which runs new_load through case 0.
                If feature_array.UBound = -1 Then
                    TabControl1.SelectedTab = Tab_New
                Else
                    ' set_up_edit_page fills the page only the first time; later visits keep the
                    ' current selection and lists.
                    set_up_edit_page()
                    ListView_Source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                    ListView_Destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

                End If
            Case 2
                Me.AcceptButton = Button_terrain_default
                set_up_Terrain()
                ListView_terrain_source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                ListView_terrain_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

            Case 3
                Me.AcceptButton = Button_TIN_Default
                set_up_TIN()
                ' Below the contour level the TIN lists are never filled and have no columns.
                If TIN_loaded Then
                    ListView_TIN_source.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                    ListView_TIN_destination.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                End If
            Case 4
                set_up_curves()

        End Select

        ' The main views are refreshed without a station only when no profile view form is open,
        ' the same rule used when the form closes.
        If profile_view_form Is Nothing Then
            station_valid = False
            My.Forms.Main.refresh_views()
        End If
        tab_clicked = False


    End Sub


    ''' <summary>
    ''' Resets the New tab: it suggests the next free default name and unchecks every type option,
    ''' which hides Button1 until a type is chosen again.
    ''' </summary>
    Sub new_load()
        TextBox1.Text = default_feature_name()
        Button1.Visible = False
        RB_Profile_Plane.Checked = False
        RB_Profile_Inverse.Checked = False
        RB_Profile_Station.Checked = False
        RB_Aerial.Checked = False
    End Sub

    ''' <summary>
    ''' Each type option records its type in feature_type, checks the name again for Button1 and
    ''' moves focus to the name box; unchecking an option does nothing because only Checked is acted
    ''' on.
    ''' </summary>
    Private Sub RB_Profile_Plane_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Profile_Plane.CheckedChanged
        If RB_Profile_Plane.Checked Then
            feature_type = e_feature_type.profile_plane
            feature_name_ok_new()
            TextBox1.Focus()
        End If
    End Sub

    Private Sub RB_Profile_Inverse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Profile_Inverse.CheckedChanged
        If RB_Profile_Inverse.Checked Then
            feature_type = e_feature_type.profile_inverse
            feature_name_ok_new()
            TextBox1.Focus()
        End If
    End Sub

    Private Sub RB_Profile_Station_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Profile_Station.CheckedChanged
        If RB_Profile_Station.Checked Then
            feature_type = e_feature_type.profile_stations
            feature_name_ok_new()
            TextBox1.Focus()
        End If
    End Sub

    Private Sub RB_Aerial_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Aerial.CheckedChanged
        If RB_Aerial.Checked Then
            feature_type = e_feature_type.aerial
            feature_name_ok_new()
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A click selects the whole name only when nothing is selected yet, so a selection the user
    ''' dragged out is kept.
    ''' </summary>
    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        If TextBox1.SelectionLength = 0 Then TextBox1.SelectAll()
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.SelectAll()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        feature_name_ok_new()
    End Sub

    ''' <summary>
    ''' Builds a default name one higher than the largest number found after a "Feature" prefix;
    ''' with no features it returns "Feature1".
    ''' </summary>
    Private Function default_feature_name() As String
        Dim test_name As String
        Dim i As Integer
        Dim high_number As Integer
        Dim ubound_feature_array As Integer

        ubound_feature_array = feature_array.UBound
        If ubound_feature_array = -1 Then
            Return "Feature1"
        End If

        high_number = 0
        For i = 0 To ubound_feature_array
            ' Substring(7) takes everything after "Feature"; Val reads only the leading digits, so
            ' "Feature12b" counts as 12 and "FeatureX" or plain "Feature" counts as 0.
            If feature_array(i).name.StartsWith("Feature") Then
                test_name = feature_array(i).name.Substring(7)
                If Val(test_name) > high_number Then
                    high_number = Val(test_name)
                End If
            End If
        Next

        high_number = high_number + 1
        ' Str puts a leading space before a positive number, which TrimStart removes; with
        ' Feature1 and Feature3 present, high_number becomes 4 and the result is "Feature4".
        Return "Feature" & Str(high_number).TrimStart(" "c)

    End Function

    ''' <summary>
    ''' Button1 is shown only when a feature type is chosen and the typed name equals no existing
    ''' feature name of any type; it also becomes the form's Accept button.
    ''' </summary>
    Sub feature_name_ok_new()
        Dim i As Integer
        If RB_Profile_Plane.Checked Or RB_Profile_Inverse.Checked Or RB_Profile_Station.Checked Or RB_Aerial.Checked Then
            Me.AcceptButton = Button1
            If feature_array.UBound = -1 Then
                Button1.Visible = True
            Else
                Button1.Visible = True
                ' The loop does not stop at the first match, so any one equal name is enough to
                ' hide Button1.
                For i = 0 To feature_array.UBound
                    If feature_array(i).name = TextBox1.Text Then
                        Button1.Visible = False
                    End If
                Next i
            End If
        Else
            Button1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Creates the new feature at the end of feature_array and then opens it on the edit tab.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer


        ' The new feature takes the next slot, so its array index is the new UBound.
        feature_array.UBound = feature_array.UBound + 1

        feature_array(feature_array.UBound).name = TextBox1.Text
        feature_array(feature_array.UBound).type = feature_type
        ' Aerial and plane-profile features get a single section, index 0; other types keep the
        ' section count already held in the new slot.
        If feature_type = e_feature_type.aerial Or feature_type = e_feature_type.profile_plane Then
            feature_array(feature_array.UBound).UBound_sections = 0
        End If

        ' The feature list is rebuilt before switching tabs; set_up_edit_page skips its own
        ' rebuild once edit_loaded is True, so this call is what makes the new feature appear.
        edit_load()
        TabControl1.SelectedTab = Tab_Edit
        ' Selecting the item whose text equals the new name raises SelectedIndexChanged, which
        ' loads the new feature's details.
        For i = 0 To ListView_Features.Items.Count - 1
            If ListView_Features.Items(i).Text = TextBox1.Text Then
                ListView_Features.Items(i).Selected = True
                Exit For
            End If
        Next
        feature_changed = True
    End Sub

    ''' <summary>
    ''' Fills the edit page the first time it is shown: detail panels are hidden until a feature is
    ''' selected, then the feature list and the source and destination lists are loaded.
    ''' </summary>
    Sub set_up_edit_page()

        If edit_loaded Then
            Exit Sub
        End If

        Button_Delete_Feature.Enabled = False
        GroupBox1.Visible = False
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        GroupBox4.Visible = False
        TextBox6.Enabled = False

        edit_load()
        edit_loaded = True

        set_source()
        load_destination()
        reconcile_destination()

    End Sub

    ''' <summary>
    ''' Rebuilds ListView_Features in feature_array order with name and type columns.
    ''' </summary>
    Sub edit_load()

        ListView_Features.BeginUpdate()
        ' Clear removes the columns as well as the items, so both columns are added again on each
        ' rebuild.
        ListView_Features.Clear()
        ListView_Features.View = View.Details
        ListView_Features.Columns.Add("Feature Name", 173, HorizontalAlignment.Left)
        ListView_Features.Columns.Add("Type", 85, HorizontalAlignment.Left)

        Dim feature_index As Integer
        Dim high_feature_index As Integer
        high_feature_index = feature_array.UBound
        For feature_index = 0 To high_feature_index
            lv_item = ListView_Features.Items.Add(feature_array(feature_index).name)
            Select Case feature_array(feature_index).type
                Case e_feature_type.aerial
                    lv_item.SubItems.Add("Aerial")
                Case e_feature_type.profile_inverse
                    lv_item.SubItems.Add("Profile - Inverse")
                Case e_feature_type.profile_plane
                    lv_item.SubItems.Add("Profile - Plane")
                Case e_feature_type.profile_stations
                    lv_item.SubItems.Add("Profile - Station")
            End Select
            ' The array index is stored as a third subitem with no column header, so it is not
            ' displayed; the selection handler reads it back with CInt, which accepts the leading
            ' space that Str adds.
            lv_item.SubItems.Add(Str(feature_index))

        Next feature_index

        ListView_Features.EndUpdate()

    End Sub

    ''' <summary>
    ''' Loads the selected feature into the edit controls and shows the panels that fit its type;
    ''' with no selection it clears them and sets s_f to -1.
    ''' </summary>
    Private Sub ListView_Features_IndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView_Features.SelectedIndexChanged


        feature_index_changed = True
        If ListView_Features.SelectedItems.Count > 0 Then
            Dim sel_index As Integer
            ' The first selected item is taken; the guard below falls back to item 0 if the loop
            ' finds none.
            For sel_index = 0 To ListView_Features.Items.Count - 1
                If ListView_Features.Items(sel_index).Selected Then
                    Exit For
                End If
            Next sel_index
            If sel_index > ListView_Features.Items.Count - 1 Then
                sel_index = 0
            End If
            ' s_f is taken from the stored index subitem rather than from the list position.
            s_f = CInt(ListView_Features.Items(sel_index).SubItems(2).Text)
            ' loading stays True while the text boxes are filled, so their TextChanged handlers do
            ' not mark the feature as modified or rename it.
            loading = True


            TextBox6.Text = feature_array(s_f).name
            TextBox6.Enabled = True

            set_feature()

            TextBox2.Text = Str(feature_array(s_f).upper_bound)
            TextBox3.Text = Str(feature_array(s_f).lower_bound)
            TextBox4.Text = Str(feature_array(s_f).vertical_scale)
            TextBox5.Text = Str(feature_array(s_f).horizontal_scale)
            loading = False
            ' Aerial features show only GroupBox4, moved to GroupBox1's place, together with
            ' CheckBox2; inverse profiles add GroupBox1 and GroupBox2; other types add GroupBox3
            ' and the station text as well.
            Select Case feature_array(s_f).type
                Case e_feature_type.aerial
                    s_s = 0
                    station_valid = False
                    If profile_view_form Is Nothing Then
                        main_form.draw_navigate_panel()
                        main_form.draw_navigate_panel_box(Main.e_ba.redraw_box)
                        If aerial_view_form Is Nothing Then
                        Else
                            aerial_view_form.update_points()
                        End If
                    End If

                    Button_Delete_Feature.Enabled = True
                    GroupBox1.Visible = False
                    GroupBox2.Visible = False
                    GroupBox3.Visible = False
                    GroupBox4.Visible = True
                    GroupBox4.Top = GroupBox1.Top
                    CheckBox2.Enabled = True
                    CheckBox2.Checked = False
                    CheckBox2.Visible = True
                    Button_New_from_Points.Enabled = True
                Case e_feature_type.profile_inverse
                    s_s = 0
                    station_valid = False
                    If profile_view_form Is Nothing Then
                        main_form.draw_navigate_panel()
                        main_form.draw_navigate_panel_box(Main.e_ba.redraw_box)
                        If aerial_view_form Is Nothing Then
                        Else
                            aerial_view_form.update_points()
                        End If
                    End If

                    Button_Delete_Feature.Enabled = True
                    GroupBox1.Visible = True
                    GroupBox2.Visible = True
                    GroupBox3.Visible = False
                    GroupBox4.Top = GroupBox3.Top
                    GroupBox4.Visible = True
                    CheckBox2.Visible = False
                    Button_New_from_Points.Enabled = True
                Case Else
                    Button_Delete_Feature.Enabled = True
                    GroupBox1.Visible = True
                    GroupBox2.Visible = True
                    GroupBox3.Visible = True
                    set_station_text()

                    ' GroupBox4 is placed 5 pixels under GroupBox3 so both stay visible for
                    ' station and plane profiles.
                    GroupBox4.Top = GroupBox3.Top + GroupBox3.Height + 5
                    GroupBox4.Visible = True
                    CheckBox2.Visible = False
                    Button_New_from_Points.Enabled = True
            End Select
        Else
            ' With no selection s_f is -1, which makes set_station_text return at once.
            s_f = -1
            station_valid = False

            TextBox6.Clear()
            TextBox6.Enabled = False

            Button_Delete_Feature.Enabled = False
            GroupBox1.Visible = False
            GroupBox2.Visible = False
            GroupBox3.Visible = False
            GroupBox4.Visible = True
            GroupBox4.Top = GroupBox1.Top
            CheckBox2.Enabled = False
            CheckBox2.Checked = False
            CheckBox2.Visible = True

            Button_New_from_Points.Enabled = False
        End If
        ' Feature as Boundry is offered whenever New Boundary is.
        Button_New_from_Features.Enabled = Button_New_from_Points.Enabled

        ' current_load is reset, then the boundaries, source and destination lists are reloaded
        ' for the new selection; feature_modified is cleared before reconcile_destination.
        current_load = e_current_load.none

        load_boundrys()
        set_source()
        load_destination()
        feature_modified = False
        reconcile_destination()
        feature_index_changed = False
    End Sub

    Private Sub TextBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Click
        TextBox6.SelectAll()
    End Sub

    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        TextBox6.SelectAll()
    End Sub

    ''' <summary>
    ''' Edits made by the user, not by code filling the box, mark the feature as modified and go
    ''' through the rename check.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If loading Then
            Exit Sub
        End If
        feature_modified = True
        feature_name_ok_edit()
    End Sub

    ''' <summary>
    ''' Renames the selected feature to TextBox6's text unless another feature of the same type
    ''' already has that name.
    ''' </summary>
    Sub feature_name_ok_edit()

        Dim fe_index As Integer
        Dim lv_index As Integer
        Dim ok_to_name As Boolean
        Dim high_feature_index As Integer
        Dim feature_type As e_feature_type


        ok_to_name = False
        ' ok_to_name is True when at least one list item is selected; otherwise nothing is
        ' renamed.
        For lv_index = 0 To ListView_Features.Items.Count - 1
            If ListView_Features.Items(lv_index).Selected Then
                ok_to_name = True
            End If
        Next
        If ok_to_name Then
            high_feature_index = feature_array.UBound
            For fe_index = 0 To high_feature_index
                ' SelectedIndices(0) is used directly as a feature_array index, which holds
                ' because edit_load adds items in array order.
                feature_type = feature_array(ListView_Features.SelectedIndices(0)).type
                ' Only features of the same type are compared, so two features of different types
                ' may share a name.
                If Not (fe_index = ListView_Features.SelectedIndices(0)) AndAlso feature_array(fe_index).type = feature_type Then
                    If feature_array(fe_index).name = TextBox6.Text Then
                        Beep()
                        If ListView_Features.SelectedItems.Count = 0 Then
                        Else
                            ' On a duplicate the list item shows "Duplicate Name" and the method
                            ' returns, so the stored name in feature_array is left as it was.
                            ListView_Features.Items(ListView_Features.SelectedIndices(0)).Text = "Duplicate Name"
                            Exit Sub
                        End If

                    End If
                End If
            Next
            feature_array(ListView_Features.SelectedIndices(0)).name = TextBox6.Text
            ListView_Features.Items(ListView_Features.SelectedIndices(0)).Text = TextBox6.Text
            ' Timer1 is started with a 10 ms interval when job.update_while_resizing is set and
            ' 100 ms otherwise.
            If job.update_while_resizing Then
                Timer1.Interval = 10
            Else
                Timer1.Interval = 100
            End If
            Timer1.Start()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected feature, moves the later features down one slot, then renumbers every
    ''' stored reference to a feature.
    ''' </summary>
    Private Sub Button_Delete_Feature_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Delete_Feature.Click
        Dim i As Integer
        Dim si As Integer
        Dim sj As Integer
        Dim sk As Integer
        Dim deleted As Integer
        Dim n As Integer

        ' The list position is taken as the feature's array index, following the same order rule
        ' as the rename code.
        i = ListView_Features.SelectedIndices(0)
        deleted = i
        ' The last feature is removed just by lowering UBound; any other is overwritten by
        ' shifting each later feature down field by field.
        If i = feature_array.UBound Then
            feature_array.UBound = feature_array.UBound - 1
        Else
            For si = i To feature_array.UBound - 1
                feature_array(si).name = feature_array(si + 1).name
                feature_array(si).type = feature_array(si + 1).type
                feature_array(si).auto_bounds = feature_array(si + 1).auto_bounds
                feature_array(si).horizontal_scale = feature_array(si + 1).horizontal_scale
                feature_array(si).vertical_scale = feature_array(si + 1).vertical_scale
                feature_array(si).upper_bound = feature_array(si + 1).upper_bound
                feature_array(si).lower_bound = feature_array(si + 1).lower_bound
                feature_array(si).used_as_boundry = feature_array(si + 1).used_as_boundry
                ' The destination's boundary and section counts are set before the inner loops, so
                ' those loops copy exactly the source feature's boundaries, sections and points.
                feature_array(si).UBound_boundrys = feature_array(si + 1).UBound_boundrys
                For sj = 0 To feature_array(si).UBound_boundrys
                    feature_array(si).set_boundry_name(sj, feature_array(si + 1).get_boundry_name(sj))
                    feature_array(si).set_boundry_type(sj, feature_array(si + 1).get_boundry_type(sj))

                Next sj
                feature_array(si).UBound_sections = feature_array(si + 1).UBound_sections
                For sj = 0 To feature_array(si).UBound_sections
                    feature_array(si)(sj).name = feature_array(si + 1)(sj).name
                    feature_array(si)(sj).plane_0 = feature_array(si + 1)(sj).plane_0
                    feature_array(si)(sj).plane_1 = feature_array(si + 1)(sj).plane_1

                    For sk = 0 To feature_array(si).UBound_boundrys
                        feature_array(si)(sj)(sk).area = feature_array(si + 1)(sj)(sk).area
                        feature_array(si)(sj)(sk).closed_boundry = feature_array(si + 1)(sj)(sk).closed_boundry
                        feature_array(si)(sj)(sk).color = feature_array(si + 1)(sj)(sk).color
                        feature_array(si)(sj)(sk).hatch = feature_array(si + 1)(sj)(sk).hatch
                        feature_array(si)(sj)(sk).pen_width = feature_array(si + 1)(sj)(sk).pen_width
                        feature_array(si)(sj)(sk).perimeter = feature_array(si + 1)(sj)(sk).perimeter
                        feature_array(si)(sj)(sk).station_offset = feature_array(si + 1)(sj)(sk).station_offset
                        feature_array(si)(sj)(sk).UBound_points = feature_array(si + 1)(sj)(sk).UBound_points
                        ' i is reused as the point index; deleted keeps the feature's index.
                        For i = 0 To feature_array(si)(sj)(sk).UBound_points
                            feature_array(si)(sj)(sk)(i).index = feature_array(si + 1)(sj)(sk)(i).index
                            feature_array(si)(sj)(sk)(i).segment = feature_array(si + 1)(sj)(sk)(i).segment
                        Next i
                    Next sk
                Next sj

            Next si
            feature_array.UBound = feature_array.UBound - 1

        End If


        ' Every stored reference to a feature follows the shift: the deleted feature's entries go,
        ' and those of later features move down one.
        drop_deleted_feature(aerial_boundry_array, deleted)
        drop_deleted_feature(TIN_aerial_boundry_array, deleted)
        drop_deleted_feature(profile_boundry_array, deleted)
        ' Every boundary point of feature type that refers to a feature is filtered in place: n is
        ' the write position, points naming the deleted feature are dropped, and points naming a
        ' later feature are decremented. With deleted = 2, index 1 stays, index 2 is removed and
        ' index 4 becomes 3.
        For si = 0 To feature_array.UBound
            For sj = 0 To feature_array(si).UBound_sections
                For sk = 0 To feature_array(si).UBound_boundrys
                    n = -1
                    For i = 0 To feature_array(si)(sj)(sk).UBound_points
                        ' Points that are not of feature type are always kept whatever their
                        ' index.
                        If feature_array(si)(sj)(sk)(i).segment <> e_feature_point_type.feature Or feature_array(si)(sj)(sk)(i).index <> deleted Then
                            n = n + 1
                            feature_array(si)(sj)(sk)(n) = feature_array(si)(sj)(sk)(i)
                            If feature_array(si)(sj)(sk)(n).segment = e_feature_point_type.feature And feature_array(si)(sj)(sk)(n).index > deleted Then
                                feature_array(si)(sj)(sk)(n).index = feature_array(si)(sj)(sk)(n).index - 1
                            End If
                        End If
                    Next i
                    ' The point count shrinks to the number kept; if every point was dropped, n
                    ' stays -1 and the boundary is left with no points.
                    feature_array(si)(sj)(sk).UBound_points = n
                Next sk
            Next sj
        Next si


        ' Nothing is selected after a delete; clearing edit_loaded makes set_up_edit_page rebuild
        ' the list and hide the detail panels.
        s_f = -1
        current_load = e_current_load.none

        edit_loaded = False
        set_up_edit_page()
        feature_changed = True
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Drops a display list's entries of the deleted feature and moves those of later features
    ''' down one, keeping their order.
    ''' </summary>
    Private Sub drop_deleted_feature(ByVal list As c_array_display_boundrys, ByVal deleted As Integer)
        ' Entries are compacted in place with n as the write position; with deleted = 1, entries
        ' for features 0, 1, 3 become 0 and 2.
        Dim n As Integer = -1
        For i = 0 To list.UBound
            If list(i).feature <> deleted Then
                n = n + 1
                list(n) = list(i)
                If list(n).feature > deleted Then list(n).feature = list(n).feature - 1
            End If
        Next
        ' If every entry belonged to the deleted feature, n is still -1 and the list ends empty.
        list.UBound = n
    End Sub

    ''' <summary>
    ''' Disables both bound boxes while CheckBox1 is checked and enables them when it is cleared,
    ''' then records the change.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If loading Then
            Exit Sub
        End If
        If CheckBox1.Checked Then
            TextBox2.Enabled = False
            TextBox3.Enabled = False
        Else
            TextBox2.Enabled = True
            TextBox3.Enabled = True
        End If
        ' Each of these handlers, unless loading is set, marks the feature as modified and calls
        ' reconcile_features.
        feature_modified = True
        reconcile_features()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If loading Then
            Exit Sub
        End If
        feature_modified = True
        reconcile_features()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If loading Then
            Exit Sub
        End If
        feature_modified = True
        reconcile_features()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If loading Then
            Exit Sub
        End If
        feature_modified = True
        reconcile_features()
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If loading Then
            Exit Sub
        End If
        feature_modified = True
        reconcile_features()
    End Sub

    ''' <summary>
    ''' Shows which plane the current feature or station uses and, when no profile view is open,
    ''' redraws the navigation panel with or without that station.
    ''' </summary>
    Sub set_station_text()
        Dim s0, s1 As Integer

        If s_f = -1 Then
            Exit Sub
        End If
        Select Case feature_array(s_f).type

            ' Inverse profiles leave GroupBox3's caption, Label9 and the navigation panel as they
            ' were, because the method returns at once.
            Case e_feature_type.profile_inverse
                s_s = 0
                Exit Sub
            Case e_feature_type.profile_plane
                GroupBox3.Text = "The Plane of " & feature_array(s_f).name & " is defined by"
                s_s = 0
                Button_SetPlane.Enabled = True

            Case e_feature_type.profile_stations
                ' A station profile with no highlighted name has no section, so s_s is -1 and the
                ' plane button is disabled.
                If high_light_name = "" Then
                    GroupBox3.Text = "No Station - Select with TreeView - Points / Stations"
                    s_s = -1
                    Button_SetPlane.Enabled = False
                Else

                    GroupBox3.Text = "The Plane of Station " & high_light_name & " is defined by"
                    ' determine_station_index finds or creates the section named by
                    ' high_light_name and sets s_s to it.
                    determine_station_index()
                    Button_SetPlane.Enabled = True
                End If

            Case Else
                s_s = 0
        End Select

        If s_s = -1 Then
            s0 = -1
            s1 = -1
        Else
            s0 = feature_array(s_f)(s_s).plane_0
            s1 = feature_array(s_f)(s_s).plane_1
        End If

        ' A plane with only its first point set shows as a plane edge; with both set, both point
        ' numbers come from cs_array.
        If s0 = -1 And s1 = -1 Then
            Label9.Text = "No Plane Defined"
        ElseIf s1 = -1 Then
            Label9.Text = "Plane edge - Point " & cs_array(s0).number
        Else
            Label9.Text = "Point " & cs_array(s0).number & " and  Point " & cs_array(s1).number
        End If

        ' The station is marked valid and its two point indices are passed on only when both are
        ' set; otherwise the panel is redrawn without a station.
        If profile_view_form Is Nothing Then
            If Not (s0 = -1) And Not (s1 = -1) Then
                station_valid = True
                station_0 = s0
                station_1 = s1
                main_form.draw_navigate_panel()
                main_form.draw_navigate_panel_box(Main.e_ba.redraw_box)
                If aerial_view_form Is Nothing Then
                Else
                    aerial_view_form.update_points()
                End If

            Else
                station_valid = False
                main_form.draw_navigate_panel()
                main_form.draw_navigate_panel_box(Main.e_ba.redraw_box)
                If aerial_view_form Is Nothing Then
                Else
                    aerial_view_form.update_points()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets s_s to the current feature's section named high_light_name, appending a new section
    ''' with that name when none exists.
    ''' </summary>
    Sub determine_station_index()
        Dim si As Integer

        ' The guard tests only that some feature exists; s_f is expected to be a valid index by
        ' the time this runs.
        If feature_array.UBound = -1 Then
            s_s = -1
            Exit Sub
        End If

        For si = 0 To feature_array(s_f).UBound_sections
            If feature_array(s_f)(si).name = high_light_name Then
                s_s = si
                Exit Sub
            End If
        Next si

        ' Looking up a station that has no section yet creates one at the end of the feature's
        ' sections and selects it.
        feature_array(s_f).UBound_sections = feature_array(s_f).UBound_sections + 1
        s_s = feature_array(s_f).UBound_sections
        feature_array(s_f)(s_s).name = high_light_name
        Exit Sub

    End Sub

End Class
