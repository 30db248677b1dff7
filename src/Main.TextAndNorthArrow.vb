' Edits the annotations kept in the shared dim_array: angle dimensions, free text boxes and the
' north arrow. It also routes the Enter/Save button and Timer3 for every COGO mode, and holds the
' intersection and parallel-aerial helper classes. A selection combo is filled row by row while
' d_index_array records which dim_array position each row stands for. Choosing a row copies that
' entry into the controls under the loading flag, and each control event then calls a reconcile
' routine that writes the controls back into the entry, marks the file dirty and sets
' highlight_changed. New annotations are appended at dim_array.UBound and edited there until
' saved, and mouse clicks from the views reach COGO_text to place or move text.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entering edit mode for angle dimensions locks out the new option and enables only the
    ''' selection group. The property group (GroupBox52) stays disabled until a row is chosen in
    ''' CBa_dimension. The three picked points are reset to -1, the marker reconcile_dima_propertys
    ''' uses for a point not yet picked.
    ''' </summary>
    Private Sub RBa_dim_edit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBa_dim_edit.CheckedChanged
        If RBa_dim_edit.Checked Then
            RBa_dim_new.Enabled = False
            GroupBox51.Enabled = True
            GroupBox52.Enabled = False
            lock_mouse = False
            Clear_Button.Visible = True
            Button_dima_delete.Visible = True
            d_point1 = -1
            d_point2 = -1
            d_point3 = -1
        End If
    End Sub

    ''' <summary>
    ''' Adds one row to CBa_dimension for dim_array(index) and appends index to d_index_array at the
    ''' same position, so row n edits dim_array(d_index_array(n)). point1..point3 are cs_array
    ''' positions, and the label shows their point numbers. Example: points numbered 10, 11 and 12,
    ''' aerial form, offset 2, outside gives "10 to 11  &amp; 10 to 12  Aerial 3 Outside".
    ''' </summary>
    Public Sub load_cba_combo(ByVal point1 As Integer, ByVal point2 As Integer, ByVal point3 As Integer, ByVal index As Integer)
        Dim str As String
        str = ""

        ' A form other than aerial or profile leaves str empty, so the label part then begins with
        ' the space added below.
        Select Case dim_array(index).form
            Case Dimension.e_dim_form.aerial
                str = "Aerial"
            Case Dimension.e_dim_form.profile
                str = "Profile"
        End Select

        ' Offsets are stored zero-based and shown one-based, matching CB_dima_offset where item
        ' "1" is index 0.
        str = str & " " & CStr(dim_array(index).offset + 1)

        Select Case dim_array(index).offset_dir
            Case Dimension.e_dim_offset_dir.inside
                str = str & " Inside"
            Case Dimension.e_dim_offset_dir.outside
                str = str & " Outside"
        End Select
        CBa_dimension.Items.Add(CStr(cs_array(point1).number) & " to " & CStr(cs_array(point2).number) & _
                                                      "  & " & CStr(cs_array(point1).number) & " to " & CStr(cs_array(point3).number) & _
                                                      "  " & str)

        ' ReDim Preserve to an upper bound equal to the current Length grows the array by exactly
        ' one slot, which the next line fills.
        ReDim Preserve d_index_array(d_index_array.Length)
        d_index_array(d_index_array.Length - 1) = index
    End Sub

    ''' <summary>
    ''' The property group is enabled first, then the chosen row's values are loaded into it.
    ''' </summary>
    Private Sub CBa_dimension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBa_dimension.SelectedIndexChanged
        GroupBox52.Enabled = True
        sync_a_combobox(CBa_dimension.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Makes the entry behind combo row index the only selected dimension and copies its settings
    ''' into the controls. The loading flag stays set throughout so the CheckedChanged and Text
    ''' events raised by these assignments return at once from reconcile_dima_propertys. Without it
    ''' they would write partly loaded values back into the entry.
    ''' </summary>
    Public Sub sync_a_combobox(ByVal index As Integer)

        loading = True
        Dim i As Integer
        Dim a_index As Integer

        ' Every entry is deselected first so exactly one dimension ends up highlighted.
        For i = 0 To dim_array.UBound
            dim_array(i).selected = False
        Next i

        a_index = d_index_array(index)
        dim_array(a_index).selected = True

        Select Case dim_array(a_index).offset_dir
            Case Dimension.e_dim_offset_dir.inside
                RB_dim_inside.Checked = True
            Case Dimension.e_dim_offset_dir.outside
                RB_dim_outside.Checked = True
        End Select

        ' Maps the zero-based offset 0..6 to the displayed text "1".."7". Any other value leaves
        ' the combo text as it was.
        Select Case dim_array(a_index).offset
            Case 0
                CB_dima_offset.Text = "1"
            Case 1
                CB_dima_offset.Text = "2"
            Case 2
                CB_dima_offset.Text = "3"
            Case 3
                CB_dima_offset.Text = "4"
            Case 4
                CB_dima_offset.Text = "5"
            Case 5
                CB_dima_offset.Text = "6"
            Case 6
                CB_dima_offset.Text = "7"
        End Select

        CB_dima_visible.Checked = dim_array(a_index).visible

        save_old_dimension(a_index)

        loading = False
        highlight_changed = True
    End Sub

    ''' <summary>
    ''' Choosing one radio button also unchecks its partner, so this routine can run more than once
    ''' for a single choice. Each run writes the same values taken from the controls, so the entry
    ''' ends up matching them.
    ''' </summary>
    Private Sub RB_dim_inside_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_dim_inside.CheckedChanged
        reconcile_dima_propertys()
    End Sub

    Private Sub RB_dim_outside_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_dim_outside.CheckedChanged
        reconcile_dima_propertys()
    End Sub

    Private Sub CB_dima_offset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_dima_offset.SelectedIndexChanged
        reconcile_dima_propertys()
    End Sub

    ''' <summary>
    ''' In new mode the font edited is the entry at dim_array.UBound, the one being created.
    ''' Otherwise it is the entry mapped from the selected combo row.
    ''' </summary>
    Private Sub Button_dima_font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_dima_font.Click
        If RBa_dim_new.Checked Then
            FontDialog1.Font = dim_array(dim_array.UBound).font
        Else
            FontDialog1.Font = dim_array(d_index_array(CBa_dimension.SelectedIndex)).font
        End If

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If RBa_dim_new.Checked Then
                dim_array(dim_array.UBound).font = FontDialog1.Font
            Else
                dim_array(d_index_array(CBa_dimension.SelectedIndex)).font = FontDialog1.Font
            End If
        End If

        ' Runs whether or not the dialog was accepted, so the other control values are written
        ' back too.
        reconcile_dima_propertys()
    End Sub

    Private Sub Button_dima_color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_dima_color.Click
        If RBa_dim_new.Checked Then
            ColorDialog1.Color = dim_array(dim_array.UBound).color
        Else
            ColorDialog1.Color = dim_array(d_index_array(CBa_dimension.SelectedIndex)).color
        End If

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If RBa_dim_new.Checked Then
                dim_array(dim_array.UBound).color = ColorDialog1.Color
            Else
                dim_array(d_index_array(CBa_dimension.SelectedIndex)).color = ColorDialog1.Color
            End If
        End If

        reconcile_dima_propertys()
    End Sub

    Private Sub CB_dima_visible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_dima_visible.CheckedChanged
        reconcile_dima_propertys()
    End Sub

    ''' <summary>
    ''' Nothing happens without a selected row. delete_annotation receives the dim_array position,
    ''' not the combo row.
    ''' </summary>
    Private Sub Button_dima_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_dima_delete.Click
        If CBa_dimension.SelectedIndex = -1 Then Exit Sub
        delete_annotation(d_index_array(CBa_dimension.SelectedIndex()))
    End Sub

    ''' <summary>
    ''' Writes the current control values into the dimension being created (UBound) or edited
    ''' (mapped row). Order matters here: visibility is taken from the checkbox first, then forced
    ''' off in new mode until all three points have been picked. If neither direction button is
    ''' checked, the routine stops before offset_dir, type and the dirty flag are set.
    ''' </summary>
    Public Sub reconcile_dima_propertys()

        ' Skips the writes while sync_a_combobox or another loader is filling the controls.
        If loading Then
            Exit Sub
        End If

        Dim index As Integer

        If RBa_dim_new.Checked Then
            index = dim_array.UBound
        Else
            index = d_index_array(CBa_dimension.SelectedIndex)
        End If

        ' In new mode index is -1 when dim_array.UBound is -1, i.e. there is no entry to write
        ' into.
        If index = -1 Then
            Exit Sub
        End If


        ' For profile dimensions the profile view's current feature is recorded as well. Station
        ' profiles also keep the station index; inverse and plane profiles need nothing extra.
        dim_array(index).form = d_form
        If d_form = Dimension.e_dim_form.profile Then
            dim_array(index).current_feature = profile_view_form.current_feature

            Select Case profile_view_form.current_profile_type
                Case e_feature_type.profile_inverse

                Case e_feature_type.profile_plane

                Case e_feature_type.profile_stations
                    dim_array(index).station = profile_view_form.station_index
            End Select
        End If

        dim_array(index).visible = CB_dima_visible.Checked

        If RBa_dim_new.Checked Then
            ' Example: with d_point3 still -1 the entry is kept hidden, and its points are not
            ' overwritten until the third point is picked.
            If d_point1 = -1 Or d_point2 = -1 Or d_point3 = -1 Then
                dim_array(index).visible = False
            Else
                dim_array(index).point_1 = d_point1
                dim_array(index).point_2 = d_point2
                dim_array(index).point_3 = d_point3
            End If
        End If
        ' With no offset item chosen the stored offset is 1, which the combo shows as "2".
        If CB_dima_offset.SelectedIndex = -1 Then
            dim_array(index).offset = 1
        Else
            dim_array(index).offset = CB_dima_offset.SelectedIndex
        End If

        If RB_dim_inside.Checked = False And RB_dim_outside.Checked = False Then
            Exit Sub
        End If

        If RB_dim_inside.Checked Then
            dim_array(index).offset_dir = Dimension.e_dim_offset_dir.inside
        Else
            dim_array(index).offset_dir = Dimension.e_dim_offset_dir.outside
        End If
        ' The type is set to angle on every pass that gets this far, so a newly appended entry
        ' becomes an angle dimension only once a direction is checked.
        dim_array(index).type = Dimension.e_dim_type.angle
        file_status = e_file_status.open_dirty
        highlight_changed = True
    End Sub




    '---------------------------------------------------
    Public Sub COGO_text(ByVal button As Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As Main.e_last_input)

        Dim index As Integer

        If COGO_cleared = True Then
            COGO_cleared = False
        End If

        ' Called for every click, right clicks included, before any early exit.
        COGO_sound(pt, button)

        If button = Windows.Forms.MouseButtons.Right Then
            COGO_clear()
            Exit Sub
        End If

        If lock_mouse = True Then
            Exit Sub
        End If

        Select Case last

            ' A redraw input only refreshes the view and must not move the annotation.
            Case e_last_input.redraw
                'do nothing

            Case Else
                If frm Is text_view_form Or frm Is aerial_view_form Then
                    ' In new mode the location goes into the entry appended at UBound, and the
                    ' mouse is locked so a later click cannot move it before saving.
                    If RB_text_new.Checked = True Then
                        index = aerial_temp_array.UBound
                        dim_array(dim_array.UBound).form = Dimension.e_dim_form.aerial
                        dim_array(dim_array.UBound).north = Globals.aerial_temp_array(index).north
                        dim_array(dim_array.UBound).east = Globals.aerial_temp_array(index).east
                        lock_mouse = True
                    Else
                        ' In edit mode with no text entries listed nothing moves, but the Save
                        ' button is still shown.
                        If d_index_array.Length <> 0 Then
                            index = d_index_array(CB_Text.SelectedIndex)
                            dim_array(index).north = Globals.aerial_temp_array(aerial_temp_array.UBound).north
                            dim_array(index).east = Globals.aerial_temp_array(aerial_temp_array.UBound).east
                        End If
                        ' Moving Save_Button away from Left 600 matters because Save_Button_Click
                        ' treats Left 600 as nothing to save in several modes.
                        Save_Button.Top = Clear_Button.Top
                        Save_Button.Left = 110
                        highlight_changed = True
                    End If
                Else
                    ' Any form other than the text or aerial view is treated as the profile view.
                    If RB_text_new.Checked = True Then
                        dim_array(dim_array.UBound).current_feature = profile_view_form.current_feature

                        Select Case profile_view_form.current_profile_type
                            Case e_feature_type.profile_inverse

                            Case e_feature_type.profile_plane

                            Case e_feature_type.profile_stations
                                dim_array(dim_array.UBound).station = profile_view_form.station_index
                        End Select

                        index = profile_temp_array.UBound
                        dim_array(dim_array.UBound).form = Dimension.e_dim_form.profile
                        dim_array(dim_array.UBound).north = profile_view_form.new_north
                        dim_array(dim_array.UBound).east = profile_view_form.new_east
                        dim_array(dim_array.UBound).elev = Globals.profile_temp_array(index).elevation
                        lock_mouse = True
                    Else
                        If d_index_array.Length <> 0 Then
                            index = d_index_array(CB_Text.SelectedIndex)
                            dim_array(index).north = profile_view_form.new_north
                            dim_array(index).east = profile_view_form.new_east
                            dim_array(index).elev = profile_temp_array(profile_temp_array.UBound).elevation
                        End If
                        Save_Button.Top = Clear_Button.Top
                        Save_Button.Left = 110
                        highlight_changed = True
                    End If

                End If
        End Select
        ' Focus returns to the text box so the user can type the annotation right after clicking.
        TextBox25.Focus()
    End Sub

    ''' <summary>
    ''' Starts a new text annotation by appending an entry at the end of dim_array. Font, type and
    ''' selection are set on it, and later handlers reach it through dim_array.UBound. loading keeps
    ''' the control resets here from writing into the entry through reconcile_text_properties.
    ''' Disabling RB_text_edit keeps the user in new mode.
    ''' </summary>
    Private Sub RB_text_new_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_text_new.CheckedChanged
        If RB_text_new.Checked = True Then
            loading = True
            RB_text_edit.Enabled = False
            Label209.Text = "Click mouse at text location"
            TextBox25.Enabled = True
            GroupBox54.Enabled = True
            Clear_Button.Visible = True
            Button_text_delete.Visible = False
            CB_text_visible.Checked = True
            TrackBar1.Value = 0
            allow_temp_mouse_points = True
            ' Raising UBound by one is how an entry is appended; the lines below fill the new last
            ' slot.
            dim_array.UBound += 1
            dim_array(dim_array.UBound).font = New Font("Takoma", 8, FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
            dim_array(dim_array.UBound).type = Dimension.e_dim_type.text_box
            dim_array(dim_array.UBound).selected = True
            ' Marks that the appended entry has not been saved yet.
            unsaved_dimension = True
            lock_mouse = False
            loading = False

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds CB_Text and d_index_array to list only text_box entries, keeping row n mapped to
    ''' its dim_array position. Example: entries 0 angle, 1 text "A", 2 north arrow, 3 text "B" give
    ''' rows "A","B" and d_index_array {1,3}.
    ''' </summary>
    Private Sub RB_text_edit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_text_edit.CheckedChanged

        Dim i As Integer
        ' ReDim to an upper bound of -1 leaves an empty array. This runs on every toggle, checked
        ' or not, so the row map is cleared whenever the button changes.
        ReDim d_index_array(-1)
        If RB_text_edit.Checked = True Then
            loading = True
            RB_text_new.Enabled = False
            CB_Text.Enabled = True
            Button_text_delete.Visible = True
            Clear_Button.Visible = True
            Label207.Text = "Chose Annotation"
            Label209.Text = "Click mouse to reposition"
            allow_temp_mouse_points = True
            lock_mouse = False
            CB_Text.Items.Clear()
            CB_Text.Text = ""
            For i = 0 To dim_array.UBound
                If dim_array(i).type = Dimension.e_dim_type.text_box Then
                    CB_Text.Items.Add(dim_array(i).text)
                    ReDim Preserve d_index_array(d_index_array.Length)
                    d_index_array(d_index_array.Length - 1) = i
                    ' Re-run on every match, but always sets the text of the first listed item.
                    CB_Text.Text = CB_Text.Items(0).ToString
                End If
            Next i
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen text entry into the controls under loading, deselecting every other entry
    ''' so only this one is highlighted.
    ''' </summary>
    Private Sub CB_Text_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Text.SelectedIndexChanged
        Dim index As Integer

        loading = True
        GroupBox54.Enabled = True

        For i = 0 To dim_array.UBound
            dim_array(i).selected = False
        Next i

        index = d_index_array(CB_Text.SelectedIndex)
        save_old_dimension(index)
        dim_array(index).selected = True


        TextBox25.Enabled = True
        TextBox25.Text = dim_array(index).text
        ' CInt rounds half to even, so a stored angle of 44.5 shows as 44 and 45.5 as 46. The
        ' value must fall within the trackbar's range.
        TrackBar1.Value = CInt(dim_array(index).text_angle)
        CB_text_visible.Checked = dim_array(index).visible
        loading = False
        highlight_changed = True

    End Sub

    ''' <summary>
    ''' Fires on every keystroke, so the entry's text follows the box character by character.
    ''' </summary>
    Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged
        reconcile_text_properties()
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        reconcile_text_properties()
    End Sub

    Private Sub CB_text_visible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_text_visible.CheckedChanged
        reconcile_text_properties()
    End Sub

    Private Sub Button_text_font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_text_font.Click
        If RB_text_new.Checked Then
            FontDialog1.Font = dim_array(dim_array.UBound).font
        Else
            FontDialog1.Font = dim_array(d_index_array(CB_Text.SelectedIndex)).font
        End If

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If RB_text_new.Checked Then
                dim_array(dim_array.UBound).font = FontDialog1.Font
            Else
                dim_array(d_index_array(CB_Text.SelectedIndex)).font = FontDialog1.Font
            End If
        End If

        reconcile_text_properties()
    End Sub

    Private Sub Button_text_color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_text_color.Click
        If RB_text_new.Checked Then
            ColorDialog1.Color = dim_array(dim_array.UBound).color
        Else
            ColorDialog1.Color = dim_array(d_index_array(CB_Text.SelectedIndex)).color
        End If

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If RB_text_new.Checked Then
                dim_array(dim_array.UBound).color = ColorDialog1.Color
            Else
                dim_array(d_index_array(CB_Text.SelectedIndex)).color = ColorDialog1.Color
            End If
        End If

        reconcile_text_properties()
    End Sub

    Private Sub Button_text_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_text_delete.Click
        If CB_Text.SelectedIndex = -1 Then Exit Sub
        delete_annotation(d_index_array(CB_Text.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Writes the text, angle and visibility controls into the text entry being created (UBound) or
    ''' edited (mapped row), and marks the file dirty. The Save button is moved off Left 600 so
    ''' Save_Button_Click will act on it.
    ''' </summary>
    Public Sub reconcile_text_properties()

        If loading Then
            Exit Sub
        End If

        Dim index As Integer

        If RB_text_new.Checked Then
            index = dim_array.UBound
        Else
            ' In edit mode with no text entries listed there is nothing to write into.
            If d_index_array Is Nothing Or d_index_array.Length = 0 Then
                Exit Sub
            End If
            index = d_index_array(CB_Text.SelectedIndex)
        End If

        If index = -1 Then
            Exit Sub
        End If

        dim_array(index).text = TextBox25.Text

        ' The trackbar's whole-number value is stored as the text angle.
        dim_array(index).text_angle = TrackBar1.Value
        dim_array(index).visible = CB_text_visible.Checked
        Save_Button.Top = Clear_Button.Top
        Save_Button.Left = 110
        file_status = e_file_status.open_dirty
        highlight_changed = True
    End Sub


    ''' <summary>
    ''' Applies the checkbox to every north-arrow entry, so several north arrows would all share one
    ''' visibility. While loading nothing is written, but highlight_changed is still set.
    ''' </summary>
    Private Sub CB_NA_Visible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_NA_Visible.CheckedChanged
        Dim i As Integer
        If loading Then
        Else
            If CB_NA_Visible.Checked = False Then
                For i = 0 To dim_array.UBound
                    If dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                        dim_array(i).visible = False
                    End If
                Next i
                file_status = e_file_status.open_dirty
            Else
                For i = 0 To dim_array.UBound
                    If dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                        dim_array(i).visible = True
                    End If
                Next i
                file_status = e_file_status.open_dirty

            End If
        End If
        highlight_changed = True

    End Sub
    Private Sub Button_NA_font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_NA_font.Click

        Dim i As Integer
        Dim index As Integer
        ' index ends at the last north-arrow entry in the array. set_North_Arrow_properties
        ' creates one when none exists.
        For i = 0 To dim_array.UBound
            If dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                index = i
            End If
        Next i

        FontDialog1.Font = dim_array(index).font

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            dim_array(index).font = FontDialog1.Font
        End If
        ' The file is marked dirty even when the font dialog is cancelled.
        file_status = e_file_status.open_dirty
        highlight_changed = True
    End Sub

    Private Sub Button_NA_Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_NA_Color.Click

        Dim i As Integer
        Dim index As Integer
        ' As in Button_NA_font_Click, the last north-arrow entry found is the one edited.
        For i = 0 To dim_array.UBound
            If dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                index = i
            End If
        Next i

        ColorDialog1.Color = dim_array(index).color

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            dim_array(index).color = ColorDialog1.Color
        End If
        file_status = e_file_status.open_dirty
        highlight_changed = True
    End Sub

    ''' <summary>
    ''' Loads CB_NA_Visible from the north-arrow entries (the last one wins if there are several),
    ''' or appends a visible aerial north arrow when there is none. loading keeps the checkbox
    ''' assignment from running the loop in CB_NA_Visible_CheckedChanged.
    ''' </summary>
    Private Sub set_North_Arrow_properties()

        Dim i As Integer
        Dim found_one As Boolean
        loading = True
        For i = 0 To dim_array.UBound
            If dim_array(i).type = Dimension.e_dim_type.north_arrow Then
                CB_NA_Visible.Checked = dim_array(i).visible
                found_one = True
            End If
        Next i
        If found_one = False Then
            dim_array.UBound += 1
            dim_array(dim_array.UBound).form = Dimension.e_dim_form.aerial
            dim_array(dim_array.UBound).type = Dimension.e_dim_type.north_arrow
            dim_array(dim_array.UBound).visible = True
            dim_array(dim_array.UBound).font = New Font("Arial Narrow", 16, FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
            CB_NA_Visible.Checked = True
            file_status = e_file_status.open_dirty
            highlight_changed = True
        End If
        loading = False
    End Sub

    ''' <summary>
    ''' Acts on Enter/Save according to the current COGO mode. Left 600 on Save_Button means nothing
    ''' is ready, and several modes return at once in that case. Cases that end in Exit Sub skip the
    ''' shared tail. The intersection, parallel, point, elevation, interval and saved-curve cases
    ''' fall through to set point_changed, mark the file dirty and call COGO_window.
    ''' </summary>
    Private Sub Save_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Button.Click


        Select Case COGO
            Case e_cogo.intersection
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If
                intersect.save_point()

            Case e_cogo.parallel
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If
                ' An offset typed just before Enter is taken now, not when Timer3 would have read it.
                If Timer3.Enabled Then Timer3_Tick(Timer3, EventArgs.Empty)

                Select Case calc_source
                    Case e_calc_source.aerial
                        par_aer.save_point()
                    Case e_calc_source.profile
                        par_pro.save_point()
                End Select

            ' In these modes Enter only moves focus to the next field through a Tab keystroke.
            Case e_cogo.d_2_points
                SendKeys.Send("{tab}")
                Exit Sub

            Case e_cogo.point
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If

                ' Enter on the mode radio buttons moves focus into the point fields instead of
                ' saving.
                If RB_Edit.Focused Or RB_New.Focused Then
                    TextBox4.Focus()
                    Exit Sub
                End If

                If RB_Delete.Focused Then
                    Clear_Button.Focus()
                    Exit Sub
                End If
                point_save_delete_new()

            Case e_cogo.point_at_elevation
                save_point_at_elev()

            Case e_cogo.point_at_interval
                save_point_at_interval()

            Case e_cogo.transverse
                SendKeys.Send("{tab}")
                Exit Sub

            Case e_cogo.curve
                ' Enter in TextBox18 moves focus to Save. Only Enter with Save itself focused
                ' saves the curve; anywhere else it tabs on.
                If TextBox18.Focused Then
                    Save_Button.Focus()
                    Exit Sub
                End If

                If Save_Button.Focused Then
                    If Save_Button.Left = 600 Then
                        Exit Sub
                    End If
                    curve_save()
                Else
                    SendKeys.Send("{tab}")
                    Exit Sub
                End If

            Case e_cogo.rotate
                ' Focus decides the action. From Save or the angle box the rotation is applied.
                ' From TextBox24 with CB_Rotate checked, the prompt changes and Timer3 starts for
                ' 3000 ms; Timer3_Tick restores the group text.
                If Save_Button.Focused Or Angletextbox_Rotate.Focused Then
                    translate_rotate()
                    point_changed = True
                    If contour_view_form Is Nothing Then
                        'do nothing
                    Else
                        contour_view_form.old_width = 0
                    End If
                    TIN_selected_changed = True
                ElseIf TextBox24.Focused Then
                    If CB_Rotate.Checked Then
                        GroupBox29.Text = "Click a point with the mouse"
                        Timer3.Interval = 3000
                        Timer3.Start()
                    Else
                        Save_Button.Focus()
                    End If
                Else
                    SendKeys.Send("{tab}")
                    Exit Sub
                End If
                ' Rotation always leaves here, so the shared tail below never runs for it.
                Exit Sub

            Case e_cogo.comments
                listbox_to_textbox()
                point_changed = True
                file_status = e_file_status.open_dirty
                Exit Sub

            Case e_cogo.multiple_comments
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If
                save_multiple_comments()
                point_changed = True
                file_status = e_file_status.open_dirty
                Exit Sub

            Case e_cogo.tin_vol
                Exit Sub

            ' The three dimension modes save the same way through save_dimension.
            Case e_cogo.dimension
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If
                save_dimension()
                file_status = e_file_status.open_dirty
                Exit Sub

            Case e_cogo.angle_dimension
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If
                save_dimension()
                file_status = e_file_status.open_dirty
                Exit Sub

            Case e_cogo.text_dimension
                If Save_Button.Left = 600 Then
                    Exit Sub
                End If
                save_dimension()
                file_status = e_file_status.open_dirty
                Exit Sub

        End Select

        ' Shared tail for cases that saved a point or curve and did not exit above.
        point_changed = True
        file_status = e_file_status.open_dirty
        Me.COGO_window()

    End Sub
    ''' <summary>
    ''' Timer3 acts as a one-shot. It stops itself first so each start yields one action, and the
    ''' action depends on the COGO mode. In parallel mode it reads the offset with Val, so "12.5ft"
    ''' gives 12.5 and "abc" gives 0. Setting off_set recomputes the line through cal_line.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Stop()
        Select Case COGO
            Case e_cogo.none
                Button_to_Focus.Focus()
                ' With no COGO mode active, the tick checks the activation level: no EULA opens
                ' the EULA menu, and demo shows the activation notice.
                Select Case job.Activation_Level
                    Case e_activation.no_eula
                        menu_EULA.PerformClick()
                    Case e_activation.demo
                        MsgBox("This program has not been activated." & Chr(13) &
                               "It will Print existing files" & Chr(13) &
                               "It will not Print or Save files if any changes have been made to the points." & Chr(13) & Chr(13) &
                               "To Activate - Select 'Help' then 'Activate' then enter your install code",
                               MsgBoxStyle.Information)
                        job.Activation_Level = e_activation.demo
                    Case e_activation.eula
                    Case Else
                End Select

            Case e_cogo.parallel
                Select Case calc_source
                    Case e_calc_source.aerial
                        par_aer.off_set = Val(TextBox1.Text)
                    Case e_calc_source.profile
                        par_pro.off_set = Val(TextBox1.Text)
                End Select
            Case e_cogo.d_2_points
                Select Case calc_source
                    Case e_calc_source.aerial
                        If d2p_aer.valid = True Then
                            ' Valid results stack Keep, Clear and Clear_Button 5 px apart below
                            ' GroupBox12. Example: GroupBox12 Top 100 and Height 200 put Keep at
                            ' 305 and Clear at 305 + Keep's height + 5.
                            Button_D2P_Keep.Top = GroupBox12.Top + GroupBox12.Height + 5
                            Button_D2P_Keep.Left = GroupBox12.Left
                            Button_D2P_Clear.Top = Button_D2P_Keep.Top + Button_D2P_Keep.Height + 5
                            Button_D2P_Clear.Left = GroupBox12.Left
                            Clear_Button.Top = Button_D2P_Clear.Top + Button_D2P_Clear.Height + 5
                            Button_D2P_Keep.Visible = True
                            Button_D2P_Clear.Visible = True
                        Else
                            Clear_Button.Top = GroupBox12.Top + GroupBox12.Height + 5
                            Button_D2P_Keep.Visible = False
                            Button_D2P_Clear.Visible = False
                        End If
                    Case e_calc_source.profile
                End Select

            Case e_cogo.curve

            Case e_cogo.comments
                point_changed = True
                file_status = e_file_status.open_dirty

            Case e_cogo.rotate
                GroupBox29.Text = "Around this point"

            Case e_cogo.tin_vol
                ' In TIN volume mode the tick runs the two-TIN calculation.
                two_TIN_calc()

        End Select

    End Sub


    '--------------------------------------------------------------------------------
    '---- Intersection
    '--------------------------------------------------------------------------------
    Class intersection
        Private i_x As Double  'X value (east) of intersection calculated point
        Private i_y As Double  'Y value (north) of intersection calculated point
        Private el As Double   'Elevation of interesection calculated point (2D = "NaN")
        Private com As String  'comment for intersection calculated point (user entered comment)

        Public Property intersection_x() As Double
            'defines property of the X value (east) of the new calculated point
            Get
                Return i_x
            End Get
            Set(ByVal value As Double)
                i_x = value
            End Set
        End Property

        Public Property intersection_y() As Double
            'defines property of the Y value (north) of the new calculated point
            Get
                Return i_y
            End Get
            Set(ByVal value As Double)
                i_y = value
            End Set
        End Property

        Public Property elevation() As Double
            'defines property of the elevation of a new calculated point 3D (2D value = "NaN")
            Get
                Return el
            End Get
            Set(ByVal value As Double)
                el = value
            End Set
        End Property

        Public Property comment() As String
            'defines the property of a comment to be used for the new calculated point
            Get
                Return com
            End Get
            Set(ByVal value As String)
                com = value
            End Set
        End Property

        ''' <summary>
        ''' Stores the computed point according to ok_to_save_point for job.next_number. Fail clicks
        ''' Clear. Save appends a new point. Overwrite reuses the existing point carrying that
        ''' number. Either saving path uses next_number and then increments it.
        ''' </summary>
        Public Sub save_point()
            '--- saves calculated intersection point 
            Dim index As Integer

            Select Case My.Forms.Main.ok_to_save_point(job.next_number)
                Case e_save_action.fail
                    My.Forms.Main.Clear_Button.PerformClick()
                Case e_save_action.save
                    cs_array.UBound += 1
                    ' The new point takes the next number, the stored coordinates, elevation and
                    ' comment, and intersection as its origin.
                    Dim pt As Integer = cs_array.UBound

                    cs_array(pt).number = job.next_number
                    job.next_number += 1
                    cs_array(pt).north = i_y
                    cs_array(pt).east = i_x
                    cs_array(pt).elevation = el
                    cs_array(pt).comment = com
                    cs_array(pt).origion = origion_type.intersection

                    ' selected_points, high_light_points and points_in_box are grown to cs_array's
                    ' upper bound so every point position has a matching slot.
                    ReDim Preserve selected_points(pt)
                    ReDim Preserve high_light_points(pt)
                    ReDim Preserve points_in_box(pt)

                    main_form.sync_pointnumbers()

                Case e_save_action.overwrite
                    ' Finds the first point whose number equals job.next_number; the loop variable
                    ' then marks it.
                    For index = 0 To cs_array.UBound
                        If cs_array(index).number = job.next_number Then
                            Exit For
                        End If
                    Next
                    cs_array(index).number = job.next_number
                    job.next_number += 1
                    cs_array(index).north = i_y
                    cs_array(index).east = i_x
                    cs_array(index).elevation = el
                    cs_array(index).comment = com
                    cs_array(index).origion = origion_type.intersection
                    ReDim Preserve selected_points(cs_array.UBound)
                    ReDim Preserve high_light_points(cs_array.UBound)
                    ReDim Preserve points_in_box(cs_array.UBound)
            End Select

        End Sub
    End Class




    '--------------------------------------------------------------------------------
    Partial Class parallel_aerial
        ''' <summary>
        ''' p1 and p2 are cs_array positions; clear sets both to -1.
        ''' </summary>
        Protected p1 As Integer  'array position of first point selectingparallel aerial line
        Protected p2 As Integer  'array position of second point selectingparallel aerial line
        Protected s As e_side    ' side to draw parrallel line
        ''' <summary>
        ''' d backs the off_set property, which Timer3_Tick fills from TextBox1.
        ''' </summary>
        Protected d As Double    ' angle of PA line in radians

        ''' <summary>
        ''' Resets p1, p2 and d; the side s is left as it was.
        ''' </summary>
        Public Sub clear()
            ' clears property values

            p1 = -1
            p2 = -1
            d = 0

        End Sub

        ''' <summary>
        ''' Setting the points, side or offset each calls cal_line at once, so the line is always
        ''' recomputed from the latest values.
        ''' </summary>
        Public Sub points(ByVal point1 As Integer, ByVal point2 As Integer)
            'set p1 & p2 to point the draw subroutine
            p1 = point1
            p2 = point2
            cal_line()
        End Sub

        Public Property side() As e_side
            Get
                Return s
            End Get
            Set(ByVal value As e_side)
                s = value
                cal_line()
            End Set
        End Property
        Public Property off_set() As Double
            Get
                Return d
            End Get
            Set(ByVal value As Double)
                d = value
                cal_line()
            End Set
        End Property
    End Class


End Class
