' Handles creating and editing line and angular dimensions from point picks in the aerial and
' profile views. Mouse picks go to COGO_dimension or COGO_angular_dimension, which collect point
' indices in d_point1 to d_point3 and draw guide lines through sel_line_array. In edit mode they
' fill a combo box with matching dim_array entries and record each entry's array index in
' d_index_array at the same position. Choosing an entry runs sync_combobox, which pushes the entry
' into the controls while loading is set and snapshots it so restore_old_dimension can undo edits.
' New mode appends an empty entry to dim_array before any pick, so new-mode code always addresses
' dim_array.UBound as the entry being built.
Option Strict Off
Option Explicit On

Partial Public Class Main
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Finds the first TIN whose name equals the selected item's text and stores its array index in
	''' cut_fill_diff. If no name matches, cut_fill_valid stays False and the label stays empty.
	''' </summary>
	Private Sub CB_CF_diff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_CF_diff.SelectedIndexChanged
		Dim pp_num As String
		Dim ptr As Integer
		
		Label179.Text = ""
		
		cut_fill_valid = False
		For ptr = 0 To TIN_array.UBound
			pp_num = CB_CF_diff.Items.Item(CB_CF_diff.SelectedIndex).ToString
			If TIN_array(ptr).name = pp_num Then
				cut_fill_diff = ptr
				cut_fill_valid = True
				Label179.Text = "Use mouse in Contour View"
				Exit For
			End If
		Next ptr
		
		Button_to_Focus.Focus()
		
	End Sub
	''' <summary>
	''' Takes one pick: pt is an index into cs_array, or -1 when no point was hit. The first left
	''' pick sets d_point1 and each later pick sets or replaces d_point2. A right click clears
	''' everything. In new mode the second pick locks the mouse, so further picks are ignored until
	''' reconcile_dim_type or a mode radio clears lock_mouse.
	''' </summary>
	Public Sub COGO_dimension(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
		Dim line_found As Boolean
		Dim ptr As Integer
		
		
		' delete_annotation sets COGO_cleared, so the first pick after a deletion starts from no
		' points rather than reusing indices from the removed entry.
		If COGO_cleared Then
			d_point1 = -1
			d_point2 = -1
			d_form = Dimension.e_dim_form.aerial
			COGO_cleared = False
		End If
		
		COGO_sound(pt, button)
		' This runs before the lock check below, so a right click still clears the selection while
		' the mouse is locked.
		If button = System.Windows.Forms.MouseButtons.Right Then
			COGO_clear()
			d_point1 = -1
			d_point2 = -1
			d_form = Dimension.e_dim_form.aerial
			Exit Sub
		End If
		
		
		If lock_mouse = True Then
			Exit Sub
		End If
		
		
		' d_form is not aerial here, so the first half of the test is always False and only a pick
		' from profile_view_form may continue. Example: both points were picked in the profile
		' view and the next click comes from the aerial view; the selection is cleared and the
		' click is dropped.
		If d_form <> Dimension.e_dim_form.aerial Then
			If d_form = Dimension.e_dim_form.aerial And frm Is aerial_view_form Or d_form = Dimension.e_dim_form.profile And frm Is profile_view_form Then
				' OK to continue
			Else
				COGO_clear()
				d_point1 = -1
				d_point2 = -1
				Exit Sub
			End If
		End If
		
		Select Case last
			Case Is = e_last_input.redraw '0 probably can ignore
				
			Case Else
				' With no first point yet, this pick starts a new selection, or clears everything
				' if it hit nothing.
				If button = System.Windows.Forms.MouseButtons.Right Or d_point1 = -1 Then
					If pt = -1 Then
						COGO_clear()
						d_point1 = -1
						d_point2 = -1
					Else
						d_point1 = pt
						d_point2 = -1
						' Re-dimensioning sizes the flags to cs_array and resets every flag to
						' False, so only the new first point is highlighted.
						ReDim selected_points(cs_array.UBound)
						selected_points(d_point1) = True
						CB_Dimension.Text = ""
						CB_Dimension.Items.Clear()
						For ptr = 0 To dim_array.UBound
							dim_array(ptr).selected = False
						Next ptr
					End If
				Else '--------------------------------------------------------------------------
					' do a line
					If pt = -1 Then
						Exit Sub
					End If
					If d_point2 = -1 Then
						d_point2 = pt
						selected_points(d_point2) = True
						sel_line_array.UBound = 1
						' In new mode the guide line is drawn plain; in edit mode it is drawn with
						' an arrow.
						If RB_dim_new.Checked = True Then
							sel_line_array(0).line(d_point1, d_point2, job.color.backsight, line_type.P_to_P)
						Else
							sel_line_array(0).line(d_point1, d_point2, job.color.backsight, line_type.P_to_P_with_arrow)
						End If
						' dimension points   create new dimension line
						If RB_dim_new.Checked = True Then
							lock_mouse = True
						End If
					Else '2nd point is already selected so change it
						' Clears the flag on the replaced second point so that only the current
						' pair stays highlighted.
						selected_points(d_point2) = False
						d_point2 = pt
						selected_points(d_point2) = True
						If RB_dim_new.Checked = True Then
							sel_line_array(0).line(d_point1, d_point2, job.color.backsight, line_type.P_to_P)
						Else
							sel_line_array(0).line(d_point1, d_point2, job.color.backsight, line_type.P_to_P_with_arrow)
						End If
					End If
				End If
				line_found = False
				If d_point1 = -1 Then
					Exit Sub
				Else
					' The view that sent this pick is kept in d_form. The view check above uses it
					' on the next pick, and reconcile_dim_propertys writes it into the entry.
					If frm Is aerial_view_form Then
						d_form = Dimension.e_dim_form.aerial
					Else
						d_form = Dimension.e_dim_form.profile
					End If
					Label195.Text = cs_array(d_point1).ToString
					If d_point2 = -1 Then
						' With only one point picked in edit mode, every line or line_direction
						' entry that has this point at either end is listed. Both calls pass the
						' entry's stored point order. Example: point_1 = 7, point_2 = 3 and the
						' pick is 3; the item reads from 7 to 3.
						If RB_dim_edit.Checked = True Then
							' Emptying the index list keeps each combo position in step with its
							' d_index_array slot, because load_cb_combo appends to both together.
							ReDim d_index_array(-1)
							For ptr = 0 To dim_array.UBound
								If dim_array(ptr).type = Dimension.e_dim_type.line Or dim_array(ptr).type = Dimension.e_dim_type.line_direction Then
									If d_point1 = dim_array(ptr).point_1 Then
										line_found = True
										load_cb_combo(d_point1, dim_array(ptr).point_2, ptr)
									ElseIf d_point1 = dim_array(ptr).point_2 Then
										line_found = True
										load_cb_combo(dim_array(ptr).point_1, d_point1, ptr)
									End If
								End If
							Next ptr
						End If
					Else
						CB_Dimension.Text = ""
						CB_Dimension.Items.Clear()
						
						For ptr = 0 To dim_array.UBound
							dim_array(ptr).selected = False
						Next ptr
						
						Label196.Text = "To Point"
						Label197.Text = cs_array(d_point2).ToString
						' In new mode the trailing entry is the one being built, so it is marked
						' selected and filled from the controls once a type is chosen. Exit Sub
						' skips the combo and save-button handling below.
						If RB_dim_new.Checked = True Then
							GroupBox48.Enabled = True
							dim_array(dim_array.UBound).selected = True
							If RB_dim_type_line.Checked Or RB_dim_type_line_direction.Checked Then
								reconcile_dim_propertys()
							End If
							Exit Sub
						Else
							' Matches entries whose two ends equal the picked pair in either
							' order, passing the entry's stored order so the combo text reads the
							' same whichever end was picked first.
							ReDim d_index_array(-1)
							For ptr = 0 To dim_array.UBound
								If dim_array(ptr).type = Dimension.e_dim_type.line Or dim_array(ptr).type = Dimension.e_dim_type.line_direction Then
									If d_point1 = dim_array(ptr).point_1 And d_point2 = dim_array(ptr).point_2 Then
										line_found = True
										load_cb_combo(d_point1, d_point2, ptr)
									ElseIf d_point2 = dim_array(ptr).point_1 And d_point1 = dim_array(ptr).point_2 Then
										line_found = True
										load_cb_combo(d_point2, d_point1, ptr)
									End If
								End If
							Next ptr
						End If
					End If
				End If
				' When nothing matched, the property groups are disabled and Save_Button is moved
				' to Left 600 instead of the Left 110 position beside Clear_Button used when there
				' is something to save.
				If line_found = False Then
					CB_Dimension.Text = "No existing dimension"
					GroupBox48.Enabled = False
					GroupBox49.Enabled = False
					Save_Button.Left = 600
					
				Else
					' With a single match, setting SelectedIndex from -1 to 0 raises
					' SelectedIndexChanged, which runs sync_combobox. The explicit call below then
					' runs it again with the same index.
					CB_Dimension.Text = CB_Dimension.Items(0).ToString
					If CB_Dimension.Items.Count = 1 Then
						CB_Dimension.Enabled = False
						CB_Dimension.SelectedIndex = 0 'will trigger sync combo and set all controls
						GroupBox48.Enabled = True
						sync_combobox(0)
					Else
						' open combo
						CB_Dimension.Enabled = True
					End If
					Save_Button.Top = Clear_Button.Top
					Save_Button.Left = 110
				End If
		End Select
	End Sub
	''' <summary>
	''' Appends one combo item, such as "12 to 15  Profile 3 Left" for a profile entry with offset 3
	''' to the left between points numbered 12 and 15. It also appends the entry's index to
	''' d_index_array, so combo position k maps to dim_array(d_index_array(k)).
	''' </summary>
	Public Sub load_cb_combo(ByVal point1 As Integer, ByVal point2 As Integer, ByVal index As Integer)
		Dim s As String
		
		
		s = ""
		Select Case dim_array(index).form
			Case Is = Dimension.e_dim_form.aerial
				s = "Aerial"
			Case Is = Dimension.e_dim_form.profile
				s = "Profile"
		End Select
		s = s & " " & dim_array(index).offset
		Select Case dim_array(index).offset_dir
			Case Is = Dimension.e_dim_offset_dir.left
				s = s & " " & "Left"
			Case Is = Dimension.e_dim_offset_dir.right
				s = s & " " & "Right"
		End Select
		CB_Dimension.Items.Add(cs_array(point1).number & " to " & cs_array(point2).number & "  " & s)
		' ReDim Preserve grows the array by one slot. A length of n becomes upper bound n, and the
		' new last slot is filled next. From an empty array of length 0, this gives a single slot
		' at 0.
		ReDim Preserve d_index_array(d_index_array.Length)
		d_index_array(d_index_array.Length - 1) = index
	End Sub
	
	Private Sub CB_Dimension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Dimension.SelectedIndexChanged
		GroupBox48.Enabled = True
		sync_combobox(CB_Dimension.SelectedIndex)
	End Sub
	''' <summary>
	''' index arrives as a combo position and is turned into a dim_array index through
	''' d_index_array. The loading flag stops reconcile_dim_propertys, which the radio and combo
	''' handlers call, from writing half-updated controls back into the entry while they are being
	''' set.
	''' </summary>
	Public Sub sync_combobox(ByVal index As Integer)
		Dim ptr As Integer
		loading = True
		For ptr = 0 To dim_array.UBound
			dim_array(ptr).selected = False
		Next ptr


		index = d_index_array(index)

		dim_array(index).selected = True
		
		' Types other than line and line_direction leave the type radios as they were.
		Select Case dim_array(index).type ' form type
			Case Is = Dimension.e_dim_type.line
				RB_dim_type_line.Checked = True
			Case Is = Dimension.e_dim_type.line_direction
				RB_dim_type_line_direction.Checked = True
		End Select
		
		Select Case dim_array(index).offset_dir ' offset type
			Case Is = Dimension.e_dim_offset_dir.left
				RB_dim_leftoffset.Checked = True
			Case Is = Dimension.e_dim_offset_dir.right
				RB_dim_rightoffset.Checked = True
		End Select
		
		' Offsets from 0 to 10 set the combo text. Any other value leaves the previous text in
		' place. The same applies to decimal places outside 0 to 6 below.
		Select Case dim_array(index).offset 'offset distance
			Case Is = 0
				CB_dim_offset_distance.Text = "0"
			Case Is = 1
				CB_dim_offset_distance.Text = "1"
			Case Is = 2
				CB_dim_offset_distance.Text = "2"
			Case Is = 3
				CB_dim_offset_distance.Text = "3"
			Case Is = 4
				CB_dim_offset_distance.Text = "4"
			Case Is = 5
				CB_dim_offset_distance.Text = "5"
			Case Is = 6
				CB_dim_offset_distance.Text = "6"
			Case Is = 7
				CB_dim_offset_distance.Text = "7"
			Case Is = 8
				CB_dim_offset_distance.Text = "8"
			Case Is = 9
				CB_dim_offset_distance.Text = "9"
			Case Is = 10
				CB_dim_offset_distance.Text = "10"
		End Select
		
		Select Case dim_array(index).decimal_places
			Case Is = 0
				CB_dim_decimal_places.Text = "0"
			Case Is = 1
				CB_dim_decimal_places.Text = "1"
			Case Is = 2
				CB_dim_decimal_places.Text = "2"
			Case Is = 3
				CB_dim_decimal_places.Text = "3"
			Case Is = 4
				CB_dim_decimal_places.Text = "4"
			Case Is = 5
				CB_dim_decimal_places.Text = "5"
			Case Is = 6
				CB_dim_decimal_places.Text = "6"
		End Select
		
		CB_dim_visible.Checked = dim_array(index).visible
		' The snapshot is taken after the controls match the entry and before any user edit, so
		' restore_old_dimension returns it to this state.
		save_old_dimension(index)
		loading = False
		highlight_changed = True
	End Sub


	''' <summary>
	''' Enters new mode: it applies default control values while loading blocks
	''' reconcile_dim_propertys, then appends the empty entry that every new-mode path addresses as
	''' dim_array.UBound.
	''' </summary>
	Private Sub RB_dim_new_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RB_dim_new.CheckedChanged
		If RB_dim_new.Checked = True Then
			loading = True
			CB_Dimension.Enabled = False
			RB_dim_edit.Enabled = False
			GroupBox47.Enabled = True
			lock_mouse = False
			CB_dim_offset_distance.Text = ""
			CB_dim_offset_distance.SelectedText = "2"
			' The index is what the new dimension stores; it keeps the last one's unless set.
			CB_dim_offset_distance.SelectedIndex = 2
			CB_dim_visible.Checked = True
			CB_dim_decimal_places.Text = ""
			CB_dim_decimal_places.SelectedText = "2"
			CB_dim_decimal_places.SelectedIndex = 2
			RB_dim_rightoffset.Checked = True
			Clear_Button.Visible = True
			Button_dim_delete.Visible = False
			d_point1 = -1
			d_point2 = -1
			' populate new dimension structure with defults
			dim_array.UBound = dim_array.UBound + 1
			dim_array(dim_array.UBound).font = New System.Drawing.Font("Takoma", 8, FontStyle.Regular, GraphicsUnit.Point, 1)
			unsaved_dimension = True
			loading = False
		End If
	End Sub
	''' <summary>
	''' Enters edit mode. The property group stays disabled until a pick finds an existing dimension
	''' and enables it.
	''' </summary>
	Private Sub RB_dim_edit_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RB_dim_edit.CheckedChanged
		
		If RB_dim_edit.Checked = True Then
			RB_dim_new.Enabled = False
			GroupBox47.Enabled = True
			GroupBox48.Enabled = False 'disable until after point selection
			lock_mouse = False
			Clear_Button.Visible = True
			Button_dim_delete.Visible = True
			d_point1 = -1
			d_point2 = -1
		End If
	End Sub
	Private Sub RB_dim_type_line_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RB_dim_type_line.CheckedChanged
		If RB_dim_type_line.Checked Then
			reconcile_dim_type()
		End If
	End Sub
	Private Sub RB_dim_type_line_direction_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RB_dim_type_line_direction.CheckedChanged
		If RB_dim_type_line_direction.Checked Then
			reconcile_dim_type()
		End If
	End Sub
	''' <summary>
	''' Choosing a type releases the mouse lock set after the second pick, so the second point can
	''' be picked again. It also enables GroupBox49 and writes the controls into the entry.
	''' </summary>
	Public Sub reconcile_dim_type()
		lock_mouse = False
		GroupBox49.Enabled = True
		reconcile_dim_propertys()
	End Sub
	
	Private Sub RB_dim_leftoffset_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RB_dim_leftoffset.CheckedChanged
		reconcile_dim_propertys()
	End Sub
	Private Sub RB_dim_rightoffset_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RB_dim_rightoffset.CheckedChanged
		reconcile_dim_propertys()
	End Sub
	
	Private Sub CB_dim_offset_distance_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_dim_offset_distance.SelectedIndexChanged
		reconcile_dim_propertys()
	End Sub
	Private Sub CB_dim_decimal_places_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_dim_decimal_places.SelectedIndexChanged
		reconcile_dim_propertys()
	End Sub
	
	Private Sub CB_dim_visible_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_dim_visible.CheckedChanged
		reconcile_dim_propertys()
	End Sub

	''' <summary>
	''' The target entry is the trailing one in new mode; otherwise it is the one mapped from the
	''' combo selection. The colour is written straight into the entry and is not held in a control,
	''' and reconcile_dim_propertys then runs even when the dialog is cancelled.
	''' </summary>
	Private Sub Button_dim_color_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_dim_color.Click

		If RB_dim_new.Checked Then
			ColorDialog1.Color = dim_array(dim_array.UBound).color
		Else
			ColorDialog1.Color = dim_array(d_index_array(CB_Dimension.SelectedIndex)).color
		End If
		If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			If RB_dim_new.Checked Then
				dim_array(dim_array.UBound).color = ColorDialog1.Color
			Else
				dim_array(d_index_array(CB_Dimension.SelectedIndex)).color = ColorDialog1.Color
			End If
		End If
		reconcile_dim_propertys()
	End Sub
	''' <summary>
	''' Uses the same choice of target entry as the colour button. The font is written straight into
	''' the entry.
	''' </summary>
	Private Sub Button_dim_font_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_dim_font.Click
		If RB_dim_new.Checked Then
			FontDialog1.Font = dim_array(dim_array.UBound).font
		Else
			FontDialog1.Font = dim_array(d_index_array(CB_Dimension.SelectedIndex)).font
		End If
		If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			If RB_dim_new.Checked Then
				dim_array(dim_array.UBound).font = FontDialog1.Font
			Else
				dim_array(d_index_array(CB_Dimension.SelectedIndex)).font = FontDialog1.Font
			End If
		End If
		reconcile_dim_propertys()
	End Sub
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private Sub Button_dim_delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button_dim_delete.Click

		' A SelectedIndex of -1 means no combo entry is chosen, so there is nothing to map through
		' d_index_array.
		If CB_Dimension.SelectedIndex = -1 Then Exit Sub
		Call delete_annotation(d_index_array(CB_Dimension.SelectedIndex))
	End Sub

	''' <summary>
	''' Copies the current control state into the entry being built or edited. It is reached from
	''' every property control and from the pick handler. Offset direction, type, the save-button
	''' position and the dirty flag are written only once an offset radio and a type radio are both
	''' checked.
	''' </summary>
	Public Sub reconcile_dim_propertys()
		Dim index As Integer
		
		' This is set while sync_combobox and the mode handlers load controls; their change events
		' would otherwise call back in here.
		If loading = True Then Exit Sub
		If RB_dim_new.Checked = True Then 'saving new record 
			index = dim_array.UBound
		Else ' editing an existing record
			index = d_index_array(CB_Dimension.SelectedIndex)
		End If
		If index = -1 Then Exit Sub
		
		dim_array(index).form = d_form
		' A profile dimension records the profile view's current feature. A station index is
		' stored only for profile_stations; the inverse and plane cases store none.
		If d_form = Dimension.e_dim_form.profile Then
			dim_array(index).current_feature = profile_view_form.current_feature
			Select Case profile_view_form.current_profile_type
				Case Is = e_feature_type.profile_inverse
				Case Is = e_feature_type.profile_plane
				Case Is = e_feature_type.profile_stations
					dim_array(index).station = profile_view_form.station_index
			End Select
		End If
		
		dim_array(index).visible = CB_dim_visible.Checked
		
		' do checks for new and prior to saving the particulars
		If RB_dim_new.Checked = True Then
			'point checks
			If d_point1 = -1 Or d_point2 = -1 Then
				dim_array(index).visible = False
			Else
				dim_array(index).point_1 = d_point1
				dim_array(index).point_2 = d_point2
			End If
		Else
			' existing point set as selected
			dim_array(index).selected = True
		End If
		
		' offset checks
		If CB_dim_offset_distance.SelectedIndex = -1 Then
			dim_array(index).offset = 1
		Else
			dim_array(index).offset = CB_dim_offset_distance.SelectedIndex
		End If
		
		' decimal place checks
		If CB_dim_decimal_places.SelectedIndex = -1 Then
			dim_array(index).decimal_places = job.dec_place
		Else
			dim_array(index).decimal_places = CB_dim_decimal_places.SelectedIndex
		End If
		
		
		' has features to change
		If RB_dim_leftoffset.Checked = False And RB_dim_rightoffset.Checked = False Then
			Exit Sub
		End If
		If RB_dim_leftoffset.Checked = True Then
			dim_array(index).offset_dir = Dimension.e_dim_offset_dir.left
		Else
			dim_array(index).offset_dir = Dimension.e_dim_offset_dir.right
		End If
		If RB_dim_type_line.Checked = False And RB_dim_type_line_direction.Checked = False Then
			Exit Sub
		End If
		If RB_dim_type_line.Checked = True Then
			dim_array(index).type = Dimension.e_dim_type.line
		Else
			dim_array(index).type = Dimension.e_dim_type.line_direction
		End If
		
		' have a mimimum workable dimension
		' enable the save button
		If RB_dim_new.Checked = True Then
			
			If RB_dim_type_line.Checked = True Or RB_dim_type_line_direction.Checked = True Then
				Save_Button.Top = Clear_Button.Top
				Save_Button.Left = 110
			Else
				Save_Button.Left = 600
			End If
		Else
			Save_Button.Top = Clear_Button.Top
			Save_Button.Left = 110
		End If
		' Reaching this point means a complete dimension was written, so the file is marked as
		' changed.
		file_status = e_file_status.open_dirty
		highlight_changed = True
	End Sub
	''' <summary>
	''' Commits the current edit: it clears the unsaved flag and drops the snapshot, so a later
	''' restore_old_dimension does nothing.
	''' </summary>
	Public Sub save_dimension()
		unsaved_dimension = False
		COGO_clear()
		old_dimension = Nothing
		highlight_changed = True
	End Sub
	''' <summary>
	''' Records the entry index and the current file status, then copies the entry field by field
	''' into a new c_dimension. The selected flag is not part of the copy.
	''' </summary>
	Public Sub save_old_dimension(ByVal d As Integer)
		old_file_status = file_status
		dimension_index = d
		
		old_dimension = New Dimension.c_dimension
		old_dimension.point_1 = dim_array(d).point_1
		old_dimension.point_2 = dim_array(d).point_2
		old_dimension.point_3 = dim_array(d).point_3
		old_dimension.north = dim_array(d).north
		old_dimension.east = dim_array(d).east
		old_dimension.elev = dim_array(d).elev
		old_dimension.current_feature = dim_array(d).current_feature
		old_dimension.station = dim_array(d).station
		old_dimension.color = dim_array(d).color
		old_dimension.decimal_places = dim_array(d).decimal_places
		old_dimension.font = dim_array(d).font
		old_dimension.form = dim_array(d).form
		old_dimension.offset = dim_array(d).offset
		old_dimension.offset_dir = dim_array(d).offset_dir
		old_dimension.text = dim_array(d).text
		old_dimension.text_angle = dim_array(d).text_angle
		old_dimension.type = dim_array(d).type
		old_dimension.visible = dim_array(d).visible
		
	End Sub
	''' <summary>
	''' Writes the snapshot back into the entry at dimension_index and restores the file status as
	''' it was when the snapshot was taken. Clearing old_dimension afterwards makes a second call do
	''' nothing.
	''' </summary>
	Public Sub restore_old_dimension()
		Dim index As Integer
		
		index = dimension_index
		
		
		If old_dimension Is Nothing Then
			Exit Sub
		End If
		file_status = old_file_status
		dim_array(index).point_1 = old_dimension.point_1
		dim_array(index).point_2 = old_dimension.point_2
		dim_array(index).point_3 = old_dimension.point_3
		dim_array(index).north = old_dimension.north
		dim_array(index).east = old_dimension.east
		dim_array(index).elev = old_dimension.elev
		dim_array(index).current_feature = old_dimension.current_feature
		dim_array(index).station = old_dimension.station
		dim_array(index).color = old_dimension.color
		dim_array(index).decimal_places = old_dimension.decimal_places
		dim_array(index).font = old_dimension.font
		dim_array(index).form = old_dimension.form
		dim_array(index).offset = old_dimension.offset
		dim_array(index).offset_dir = old_dimension.offset_dir
		dim_array(index).text = old_dimension.text
		dim_array(index).text_angle = old_dimension.text_angle
		dim_array(index).type = old_dimension.type
		dim_array(index).visible = old_dimension.visible
		
		old_dimension = Nothing
		
	End Sub
	''' <summary>
	''' Removes an entry by copying each later entry's fields one slot down and then shrinking
	''' UBound. Example: UBound 4 and index 1; entries 2 to 4 move to 1 to 3 and UBound becomes 3.
	''' Removing the last entry only shrinks UBound.
	''' </summary>
	Public Sub delete_annotation(ByVal index As Integer)
		Dim ptr As Integer
		If index = dim_array.UBound Then
			dim_array.UBound = dim_array.UBound - 1
		Else
			For ptr = index To dim_array.UBound - 1
				dim_array(ptr).color = dim_array(ptr + 1).color
				dim_array(ptr).font = dim_array(ptr + 1).font
				dim_array(ptr).decimal_places = dim_array(ptr + 1).decimal_places
				dim_array(ptr).form = dim_array(ptr + 1).form
				dim_array(ptr).offset = dim_array(ptr + 1).offset
				dim_array(ptr).offset_dir = dim_array(ptr + 1).offset_dir
				dim_array(ptr).point_1 = dim_array(ptr + 1).point_1
				dim_array(ptr).point_2 = dim_array(ptr + 1).point_2
				dim_array(ptr).point_3 = dim_array(ptr + 1).point_3
				dim_array(ptr).type = dim_array(ptr + 1).type
				dim_array(ptr).current_feature = dim_array(ptr + 1).current_feature
				dim_array(ptr).station = dim_array(ptr + 1).station
				' observation portion
				dim_array(ptr).north = dim_array(ptr + 1).north
				dim_array(ptr).east = dim_array(ptr + 1).east
				dim_array(ptr).elev = dim_array(ptr + 1).elev
				dim_array(ptr).text = dim_array(ptr + 1).text
				dim_array(ptr).text_angle = dim_array(ptr + 1).text_angle
				dim_array(ptr).visible = dim_array(ptr + 1).visible
			Next ptr
			dim_array.UBound = dim_array.UBound - 1
		End If
		' The snapshot of the deleted entry is dropped, so a later restore_old_dimension does nothing.
		old_dimension = Nothing
		' Indices in d_index_array and the picked points may now refer to shifted entries. Setting
		' COGO_cleared makes the next pick reset the points.
		COGO_clear()
		COGO_cleared = True
		file_status = e_file_status.open_dirty
		highlight_changed = True
	End Sub
	''' <summary>
	''' Angular version of the pick handler. The first pick is shared by both arms; the second pick
	''' draws arm 0 to it in the backsight colour, and the third draws arm 1 in the foresight
	''' colour. Later picks replace only the third point. In new mode the third pick locks the
	''' mouse.
	''' </summary>
	Public Sub COGO_angular_dimension(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
		Dim line_found As Boolean
		Dim ptr As Integer
		
		
		If COGO_cleared Then
			d_point1 = -1
			d_point2 = -1
			d_point3 = -1
			COGO_cleared = False
		End If
		
		COGO_sound(pt, button)
		
		' d_point3 is not reset here, but the next pick finds d_point1 at -1 and resets all three
		' points.
		If button = System.Windows.Forms.MouseButtons.Right Then
			COGO_clear()
			d_point1 = -1
			d_point2 = -1
			Exit Sub
		End If
		If lock_mouse = True Then
			If button <> System.Windows.Forms.MouseButtons.Right Then
				Exit Sub
			End If
		End If
		
		Select Case last
			Case Is = e_last_input.redraw '0 probably can ignore
				
			Case Else
				If button = System.Windows.Forms.MouseButtons.Right Or d_point1 = -1 Then
					If pt = -1 Then
						COGO_clear()
						d_point1 = -1
						d_point2 = -1
						d_point3 = -1
					Else
						d_point1 = pt
						d_point2 = -1
						d_point3 = -1
						ReDim selected_points(cs_array.UBound)
						selected_points(d_point1) = True
						CBa_dimension.Text = ""
						CBa_dimension.Items.Clear()
						For ptr = 0 To dim_array.UBound
							dim_array(ptr).selected = False
						Next ptr
					End If
				Else '--------------------------------------------------------------------------
					' do a line
					If pt = -1 Then
						Exit Sub
					End If
					If d_point2 = -1 Then
						d_point2 = pt
						selected_points(d_point2) = True
						sel_line_array.UBound = 0
						' Unlike the line handler, edit mode draws the plain line here and new
						' mode draws the arrow.
						If RBa_dim_edit.Checked = True Then
							sel_line_array(0).line(d_point1, d_point2, job.color.backsight, line_type.P_to_P)
						Else
							sel_line_array(0).line(d_point1, d_point2, job.color.backsight, line_type.P_to_P_with_arrow)
						End If
					ElseIf d_point3 = -1 Then
						d_point3 = pt
						selected_points(d_point3) = True
						sel_line_array.UBound = 1
						If RBa_dim_edit.Checked = True Then
							sel_line_array(1).line(d_point1, d_point3, job.color.foresight, line_type.P_to_P)
						Else
							sel_line_array(1).line(d_point1, d_point3, job.color.foresight, line_type.P_to_P_with_arrow)
						End If
						If RBa_dim_new.Checked = True Then
							lock_mouse = True
						End If
					Else '2nd point is already selected so change it
						selected_points(d_point3) = False
						d_point3 = pt
						selected_points(d_point3) = True
						If RBa_dim_edit.Checked = True Then
							sel_line_array(1).line(d_point1, d_point3, job.color.foresight, line_type.P_to_P)
						Else
							sel_line_array(1).line(d_point1, d_point3, job.color.foresight, line_type.P_to_P_with_arrow)
						End If
					End If
				End If
				If d_point1 = -1 Then
					Exit Sub
				Else
					If frm Is aerial_view_form Then
						d_form = Dimension.e_dim_form.aerial
					Else
						d_form = Dimension.e_dim_form.profile
					End If
					Label201.Text = cs_array(d_point1).ToString
					' With one point picked in edit mode, every angle entry whose first point
					' equals the pick is listed.
					If d_point2 = -1 And RBa_dim_edit.Checked = True Then
						CBa_dimension.Text = ""
						CBa_dimension.Items.Clear()
						For ptr = 0 To dim_array.UBound
							dim_array(ptr).selected = False
						Next ptr
						line_found = False
						ReDim d_index_array(-1)
						For ptr = 0 To dim_array.UBound
							If dim_array(ptr).type = Dimension.e_dim_type.angle AndAlso d_point1 = dim_array(ptr).point_1 Then
								line_found = True
								load_cba_combo(d_point1, dim_array(ptr).point_2, dim_array(ptr).point_3, ptr)
							End If
						Next ptr
					Else
						If d_point2 <> -1 Then
							Label202.Text = "To Point"
							Label203.Text = cs_array(d_point2).ToString
						End If
						' With two points picked in edit mode, an angle entry is listed when its
						' first point matches and the second pick equals either of its other two
						' points.
						If d_point3 = -1 Then
							If RBa_dim_edit.Checked = True Then
								CBa_dimension.Text = ""
								CBa_dimension.Items.Clear()
								For ptr = 0 To dim_array.UBound
									dim_array(ptr).selected = False
								Next ptr
								line_found = False
								ReDim d_index_array(-1)
								For ptr = 0 To dim_array.UBound
									If dim_array(ptr).type = Dimension.e_dim_type.angle Then
										If d_point1 = dim_array(ptr).point_1 Then
											If d_point2 = dim_array(ptr).point_2 Or d_point2 = dim_array(ptr).point_3 Then
												line_found = True
												load_cba_combo(d_point1, dim_array(ptr).point_2, dim_array(ptr).point_3, ptr)
											End If
										End If
									End If
								Next ptr
							End If
						Else
							Label204.Text = "To Point"
							Label205.Text = cs_array(d_point3).ToString
							' In new mode the third point completes the angle. The save button is
							' moved beside Clear_Button and the trailing entry is filled from the
							' controls.
							If RBa_dim_new.Checked = True Then
								GroupBox52.Enabled = True
								Save_Button.Top = Clear_Button.Top
								Save_Button.Left = 110
								dim_array(dim_array.UBound).selected = True
								reconcile_dima_propertys()
							Else
								CBa_dimension.Text = ""
								CBa_dimension.Items.Clear()
								For ptr = 0 To dim_array.UBound
									dim_array(ptr).selected = False
								Next ptr
								line_found = False
								ReDim d_index_array(-1)
								' Both arms must match in either order. Each call passes the
								' entry's stored arm order, so the combo text is the same
								' whichever arm was picked first.
								For ptr = 0 To dim_array.UBound
									If dim_array(ptr).type = Dimension.e_dim_type.angle Then
										If d_point1 = dim_array(ptr).point_1 Then
											If d_point2 = dim_array(ptr).point_2 And d_point3 = dim_array(ptr).point_3 Then
												line_found = True
												load_cba_combo(d_point1, d_point2, d_point3, ptr)
											ElseIf d_point3 = dim_array(ptr).point_2 And d_point2 = dim_array(ptr).point_3 Then
												line_found = True
												load_cba_combo(d_point1, d_point3, d_point2, ptr)
											End If
										End If
									End If
								Next ptr
							End If
						End If
					End If
					' As in the line handler, a single match is selected automatically, and
					' sync_a_combobox runs through the event and then directly.
					If line_found = False Then
						CBa_dimension.Text = "No existing dimension"
					Else
						CBa_dimension.Text = CBa_dimension.Items(0).ToString
						If CBa_dimension.Items.Count = 1 Then
							CBa_dimension.Enabled = False
							CBa_dimension.SelectedIndex = 0 'will trigger sync combo and set all controls
							GroupBox52.Enabled = True
							sync_a_combobox(0)
						Else
							' open combo
							CBa_dimension.Enabled = True
						End If
						Save_Button.Top = Clear_Button.Top
						Save_Button.Left = 110
					End If
				End If
		End Select
	End Sub
	''' <summary>
	''' Angular counterpart of the new-mode handler. Its offset combo is set to position 1 while its
	''' text is set to "2".
	''' </summary>
	Private Sub RBa_dim_new_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBa_dim_new.CheckedChanged
		If RBa_dim_new.Checked = True Then
			loading = True
			CBa_dimension.Enabled = False
			RBa_dim_edit.Enabled = False
			GroupBox51.Enabled = True
			lock_mouse = False
			CB_dima_offset.Text = ""
			CB_dima_offset.SelectedText = "2"
			CB_dima_offset.SelectedIndex = 1
			CB_dima_visible.Checked = True
			RB_dim_inside.Checked = True
			Clear_Button.Visible = True
			Button_dima_delete.Visible = False
			d_point1 = -1
			d_point2 = -1
			d_point3 = -1
			' The angular entry is appended to the same dim_array as line dimensions, so new-mode
			' code again treats dim_array.UBound as the entry being built.
			dim_array.UBound = dim_array.UBound + 1
			dim_array(dim_array.UBound).font = New System.Drawing.Font("Takoma", 8, FontStyle.Regular, GraphicsUnit.Point, 1)
			unsaved_dimension = True
			loading = False
		End If
	End Sub
End Class
