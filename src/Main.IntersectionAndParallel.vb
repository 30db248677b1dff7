' Runs the main form's click-driven COGO tools: intersecting two lines, building a parallel line,
' placing a point from two known points, placing a point at a chosen elevation, and setting up
' points at an interval. Each COGO_ routine is called on every click with the clicked point index
' (-1 for empty space), the view form and the kind of input. It keeps its picked indices in form
' fields or Static locals and resets them once when COGO_cleared is set. It then marks
' selected_points and sel_line_array for drawing and fills its group box labels. Text box and
' radio handlers pass sides, offsets and elevations to helper objects or temp arrays and restart
' Timer3, and save_point_at_elev commits the elevation point from aerial_temp_array(0) into
' cs_array.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.Win32
Partial Public Class Main
	Inherits System.Windows.Forms.Form
	
	Sub COGO_intersection(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input)
		' COGO_cleared is raised outside this routine; the indices are wiped and the flag dropped
		' so the reset happens only on the first call after a clear.
		If COGO_cleared Then
			int_line1_pt1 = -1
			int_line1_pt2 = -1
			int_line2_pt1 = -1
			int_line2_pt2 = -1
			COGO_cleared = False
		End If
		
		COGO_sound(pt, button)
		
		
		' Draw and redraw calls leave the picks alone and only a real click (Case Else) changes
		' them, but the panel refresh below runs for every kind of call.
		Select Case last
			Case e_last_input.draw
				
			Case e_last_input.redraw
				
			Case Else
				If button = Windows.Forms.MouseButtons.Right Or int_line1_pt1 = -1 Then
					If pt = -1 Then
						' Nothing was clicked so clear everything and set the first COGO point
						COGO_clear()
						int_line1_pt1 = -1
						int_line1_pt2 = -1
						int_line2_pt1 = -1
						int_line2_pt2 = -1
					Else
						' Point was clicked so clear everything and set the first COGO point
						COGO_clear()
						int_line1_pt1 = pt
						int_line1_pt2 = -1
						int_line2_pt1 = -1
						int_line2_pt2 = -1
						' selected_points is grown to match cs_array so any clicked index is in
						' range, and Preserve keeps the existing flags.
						ReDim Preserve selected_points(cs_array.UBound)
						selected_points(int_line1_pt1) = True
					End If
				Else
					' point was clicked so set next point as appropriate
					If pt = -1 Then
						' After the first pick, a left click on empty space is ignored and keeps
						' the current picks.
						Exit Sub
					End If
					If int_line1_pt2 = -1 Then
						int_line1_pt2 = pt
						selected_points(int_line1_pt2) = True
						sel_line_array.UBound = 0
						sel_line_array(0).line(int_line1_pt1, int_line1_pt2, job.color.backsight, line_type.Edge_to_Edge_with_arrow)
					ElseIf int_line2_pt1 = -1 Then
						int_line2_pt1 = pt
						selected_points(int_line2_pt1) = True
					Else
						If int_line2_pt2 = -1 Then
							int_line2_pt2 = pt
							selected_points(int_line2_pt2) = True
						Else
							' The old end point is unflagged, and the last entry of each temp
							' array is dropped so the recomputed profile intersection replaces the
							' previous one instead of piling up.
							selected_points(int_line2_pt2) = False
							int_line2_pt2 = pt
							profile_temp_array.UBound = profile_temp_array.UBound - 1
							aerial_temp_array.UBound = aerial_temp_array.UBound - 1
						End If
						selected_points(int_line1_pt1) = True
						selected_points(int_line1_pt2) = True
						selected_points(int_line2_pt1) = True
						selected_points(int_line2_pt2) = True
						sel_line_array.UBound = 1
						sel_line_array(1).line(int_line2_pt1, int_line2_pt2, job.color.foresight, line_type.Edge_to_Edge_with_arrow)
						
					End If
				End If
		End Select
		
		' Each picked index fills its own label, so the panel grows as the picks arrive.
		If int_line1_pt1 <> -1 Then
			GroupBox8.Left = 13
			GroupBox8.Top = 37
			GroupBox8.Text = "Intersection of 2 lines"
			GroupBox8.Height = 150
			GroupBox8.Visible = True
			Clear_Button.Top = GroupBox8.Top + GroupBox8.Height + 5
			Clear_Button.Visible = True
			Label69.Text = "Line #1"
			Label70.Text = cs_array(int_line1_pt1).ToString
		End If
		
		If int_line1_pt2 <> -1 Then
			Label71.Text = cs_array(int_line1_pt2).ToString
		End If
		
		If int_line2_pt1 <> -1 Then
			Label72.Text = "Line #2"
			Label73.Text = cs_array(int_line2_pt1).ToString
		End If
		
		If int_line2_pt2 <> -1 Then
			Label74.Text = cs_array(int_line2_pt2).ToString
			' Text and aerial views intersect in plan (east, north); any other form is handled as
			' a profile, using horizontal position and elevation.
			If frm Is text_view_form Or frm Is aerial_view_form Then
				GroupBox8.Height = 220
				Clear_Button.Top = GroupBox8.Top + GroupBox8.Height + 5
				Dim Ax1obs, Ay1obs, Ax1int, Ay1int As Double
				Dim Ax2obs, Ay2obs, Ax2int, Ay2int As Double
				Dim Ax, Ay, BX, BY, div, ulen, vlen As Double
				Ax1obs = cs_array(int_line1_pt1).east
				Ay1obs = cs_array(int_line1_pt1).north
				Ax1int = cs_array(int_line1_pt2).east
				Ay1int = cs_array(int_line1_pt2).north
				
				Ax2obs = cs_array(int_line2_pt1).east
				Ay2obs = cs_array(int_line2_pt1).north
				Ax2int = cs_array(int_line2_pt2).east
				Ay2int = cs_array(int_line2_pt2).north
				
				' A and B are the direction vectors of the two lines, each running from the line's
				' second point back to its first.
				Ax = Ax1obs - Ax1int
				Ay = Ay1obs - Ay1int
				BX = Ax2obs - Ax2int
				BY = Ay2obs - Ay2int
				
				' div is the 2D cross product of the two directions. It is exactly zero for
				' parallel or collinear lines, or when a line's two points coincide, so only exact
				' zero is reported as parallel.
				div = Ay * BX - Ax * BY
				
				
				If div = 0 Then
					Label76.Text = "The lines don't intersect"
					Label77.Text = "They are parallel"
					Label78.Visible = False
					Label79.Visible = False
					Exit Sub
				End If
				
				ulen = ((Ax1obs - Ax2obs) * BY + (Ay2obs - Ay1obs) * BX) / div
				vlen = ((Ax2obs - Ax1obs) * Ay + (Ay1obs - Ay2obs) * Ax) / div
				
				intersect.intersection_x = Ax1obs + Ax * ulen
				intersect.intersection_y = Ay1obs + Ay * ulen
				Label75.Text = "Intersect at"
				Label76.Text = "North"
				Label77.Text = "East"
				Label75.Visible = True
				Label76.Visible = True
				Label77.Visible = True
				Label78.Visible = True
				Label79.Visible = True
				
				' Label78 shows north (y) and Label79 east (x); with a leading "#", a value below
				' 1 is shown with no leading zero.
				Label78.Text = Format(intersect.intersection_y, "#." & job.dec_string)
				Label79.Text = Format(intersect.intersection_x, "#." & job.dec_string)
				
				' A plan intersection has no elevation of its own, so the job's default elevation
				' is stored with it.
				intersect.elevation = job.default_elev
				intersect.comment = "Intersection " & CStr(cs_array(int_line1_pt1).number) & " - " & CStr(cs_array(int_line1_pt2).number) & " to " & CStr(cs_array(int_line2_pt1).number) & " - " & CStr(cs_array(int_line2_pt2).number)
				
				Save_Button.Top = Clear_Button.Top
				Save_Button.Left = 110
			Else
				GroupBox8.Height = 300
				Clear_Button.Top = GroupBox8.Top + GroupBox8.Height + 5
				Dim J1x1obs, J1y1obs, J1x1int, J1y1int As Double
				Dim J1x2obs, J1y2obs, J1x2int, J1y2int As Double
				Dim Ax, Ay, BX, BY, div, ulen, vlen As Double
				Dim temp_index As Integer
				Dim X, Y As Double
				
				' profile_map_array converts a cs_array index into a profile_array index; profile
				' entries use their east field as the horizontal coordinate and elevation as the
				' vertical one.
				J1x1obs = profile_array(profile_map_array(int_line1_pt1)).east
				J1y1obs = profile_array(profile_map_array(int_line1_pt1)).elevation
				J1x1int = profile_array(profile_map_array(int_line1_pt2)).east
				J1y1int = profile_array(profile_map_array(int_line1_pt2)).elevation
				
				J1x2obs = profile_array(profile_map_array(int_line2_pt1)).east
				J1y2obs = profile_array(profile_map_array(int_line2_pt1)).elevation
				J1x2int = profile_array(profile_map_array(int_line2_pt2)).east
				J1y2int = profile_array(profile_map_array(int_line2_pt2)).elevation
				
				Ax = J1x1obs - J1x1int
				Ay = J1y1obs - J1y1int
				BX = J1x2obs - J1x2int
				BY = J1y2obs - J1y2int
				
				div = Ay * BX - Ax * BY
				
				
				If div = 0 Then
					Label76.Text = "The lines don't intersect"
					Label77.Text = "They are parallel"
					Label78.Visible = False
					Label79.Visible = False
					Exit Sub
				End If
				
				ulen = ((J1x1obs - J1x2obs) * BY + (J1y2obs - J1y1obs) * BX) / div
				vlen = ((J1x2obs - J1x1obs) * Ay + (J1y1obs - J1y2obs) * Ax) / div
				
				X = J1x1obs + Ax * ulen
				Y = J1y1obs + Ay * ulen
				
				' The profile intersection is appended as a numbered temporary point so the
				' profile view can draw it.
				profile_temp_array.UBound = profile_temp_array.UBound + 1
				temp_index = profile_temp_array.UBound
				profile_temp_array(temp_index).number = temp_index + 1
				profile_temp_array(temp_index).east = X
				profile_temp_array(temp_index).elevation = Y
				profile_temp_array(temp_index).comment = "Temporary point"
				
				' The profile form turns the horizontal distance into plan coordinates, so
				' distance_from_anchor must be set before new_point_valid, new_north and new_east
				' are read.
				profile_view_form.distance_from_anchor = X
				If profile_view_form.new_point_valid = True Then
					aerial_temp_array.UBound = aerial_temp_array.UBound + 1
					aerial_temp_array(temp_index).number = temp_index + 1
					aerial_temp_array(temp_index).north = profile_view_form.new_north
					aerial_temp_array(temp_index).east = profile_view_form.new_east
					aerial_temp_array(temp_index).elevation = Y
					aerial_temp_array(temp_index).comment = "Temporary point"
				End If
				
				Label75.Text = "Intersect at"
				Label76.Text = "North"
				Label77.Text = "East"
				Label75.Visible = True
				Label76.Visible = True
				Label77.Visible = True
				Label78.Visible = True
				Label79.Visible = True
				
				Label78.Text = Format(profile_view_form.new_north, "#." & job.dec_string)
				Label79.Text = Format(profile_view_form.new_east, "#." & job.dec_string)
				' The station is shown measured from the far end. Example: max_anchor_distance 100
				' and X 30 show 70.
				Label135.Text = Format(profile_view_form.max_anchor_distance - X, "#." & job.dec_string)
				Label136.Text = Format(Y, "#." & job.dec_string)
				
				' The saved result combines plan coordinates from the profile form with the
				' elevation from the profile intersection.
				intersect.intersection_x = profile_view_form.new_east
				intersect.intersection_y = profile_view_form.new_north
				intersect.elevation = Y
				intersect.comment = "Intersection " & CStr(profile_array(profile_map_array(int_line1_pt1)).number) & " - " & CStr(profile_array(profile_map_array(int_line1_pt2)).number) & " to " & CStr(profile_array(profile_map_array(int_line2_pt1)).number) & " - " & CStr(profile_array(profile_map_array(int_line2_pt2)).number) & " (Profile)"
				Save_Button.Top = Clear_Button.Top
				Save_Button.Left = 110
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Two clicks pick the base line for a parallel line, and a later left click replaces the
	''' second point. The calling form decides whether par_aer or par_pro does the work.
	''' </summary>
	Sub COGO_parallel(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input)
		
		If frm Is profile_view_form Then
			calc_source = e_calc_source.profile
		Else
			calc_source = e_calc_source.aerial
		End If
		
		If COGO_cleared Then
			parallel_pt1 = -1
			parallel_pt2 = -1
			COGO_cleared = False
		End If
		
		COGO_sound(pt, button)
		
		
		Select Case last
			Case e_last_input.draw
				
			Case e_last_input.redraw
				
			Case Else
				If button = Windows.Forms.MouseButtons.Right Or parallel_pt1 = -1 Then
					If pt = -1 Then
						' Nothing was clicked so clear everything and set the first COGO point
						COGO_clear()
						parallel_pt1 = -1
						parallel_pt2 = -1
					Else
						' Point was clicked so clear everything and set the first COGO point
						COGO_clear()
						parallel_pt1 = pt
						parallel_pt2 = -1
						ReDim Preserve selected_points(cs_array.UBound)
						selected_points(parallel_pt1) = True
					End If
				Else
					' point was clicked so set next point as appropriate
					If pt = -1 Then
						Exit Sub
					End If
					If parallel_pt2 = -1 Then
						parallel_pt2 = pt
						selected_points(parallel_pt2) = True
					Else
						selected_points(parallel_pt2) = False
						parallel_pt2 = pt
					End If
					selected_points(parallel_pt1) = True
					selected_points(parallel_pt2) = True
					sel_line_array.UBound = 0
					sel_line_array(0).line(parallel_pt1, parallel_pt2, job.color.highlight, line_type.Edge_to_Edge_with_arrow)
					
				End If
		End Select
		
		If parallel_pt1 <> -1 Then
			
			GroupBox9.Left = 13
			GroupBox9.Top = 37
			GroupBox9.Text = "Create parallel line"
			GroupBox9.Visible = True
			Clear_Button.Top = GroupBox9.Top + GroupBox9.Height + 5
			Clear_Button.Visible = True
			Label81.Text = cs_array(parallel_pt1).ToString
		End If
		
		If parallel_pt2 <> -1 Then
			
			Label82.Text = "to"
			Label83.Text = cs_array(parallel_pt2).ToString
			
			' The pair goes to the helper that matches the view, and the side choice in GroupBox10
			' then appears.
			Select Case calc_source
				Case e_calc_source.aerial
					par_aer.points(parallel_pt1, parallel_pt2)
				Case e_calc_source.profile
					par_pro.points(parallel_pt1, parallel_pt2)
			End Select
			
			GroupBox10.Visible = True
		End If
		
	End Sub
	
	''' <summary>
	''' CheckedChanged fires for both the button losing and the button gaining the check, so only
	''' the checked one sets the side on the active helper and reveals the offset box.
	''' </summary>
	Private Sub RB_Para_Right_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Para_Right.CheckedChanged

		If RB_Para_Right.Checked Then
			Select Case calc_source
				Case e_calc_source.aerial
					par_aer.side = parallel_aerial.e_side.right
				Case e_calc_source.profile
					par_pro.side = parallel_profile.e_side.right
			End Select
			GroupBox11.Visible = True
			TextBox1.Focus()
		End If
	End Sub
	
	Private Sub RB_Para_Left_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Para_Left.CheckedChanged

		If RB_Para_Left.Checked Then
			Select Case calc_source
				Case e_calc_source.aerial
					par_aer.side = parallel_aerial.e_side.left
				Case e_calc_source.profile
					par_pro.side = parallel_profile.e_side.left
			End Select
			GroupBox11.Visible = True
			TextBox1.Focus()
		End If
	End Sub
	
	''' <summary>
	''' Each edit starts Timer3, with a shorter interval when job.update_while_resizing is on.
	''' </summary>
	Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

		If job.update_while_resizing = True Then
			Timer3.Interval = 100
		Else
			Timer3.Interval = 500
		End If
		
		Timer3.Start()
		
		' Val gives 0 for empty or non-numeric text (for example "abc"; "12abc" gives 12), and a
		' zero offset moves Save_Button to Left 600 instead of beside Clear.
		If Val(TextBox1.Text) = 0 Then
			Save_Button.Left = 600
		Else
			Save_Button.Top = Clear_Button.Top
			Save_Button.Left = 110
		End If
		
	End Sub
	
	''' <summary>
	''' Always works in plan: two clicks pick the points, a later left click replaces the second,
	''' and d2p_aer receives the pair, the side and the two offsets.
	''' </summary>
	Sub COGO_d2points(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input)
		
		calc_source = e_calc_source.aerial
		If COGO_cleared Then
			d2_pt1 = -1
			d2_pt2 = -1
			
			COGO_cleared = False
		End If
		
		COGO_sound(pt, button)
		
		
		Select Case last
			Case e_last_input.draw
				
			Case e_last_input.redraw
				
			Case Else
				If button = Windows.Forms.MouseButtons.Right Or d2_pt1 = -1 Then
					If pt = -1 Then
						' Nothing was clicked so clear everything and set the first COGO point
						COGO_clear()
						d2_pt1 = -1
						d2_pt2 = -1
					Else
						' Point was clicked so clear everything and set the first COGO point
						COGO_clear()
						d2_pt1 = pt
						d2_pt2 = -1
						ReDim Preserve selected_points(cs_array.UBound)
						selected_points(d2_pt1) = True
					End If
				Else
					' point was clicked so set next point as appropriate
					If pt = -1 Then
						Exit Sub
					End If
					If d2_pt2 = -1 Then
						d2_pt2 = pt
						selected_points(d2_pt2) = True
					Else
						selected_points(d2_pt2) = False
						d2_pt2 = pt
					End If
					selected_points(d2_pt1) = True
					selected_points(d2_pt2) = True
					sel_line_array.UBound = 0
					sel_line_array(0).line(d2_pt1, d2_pt2, job.color.selected, line_type.P_to_P_with_arrow)
					
				End If
		End Select
		
		If d2_pt1 <> -1 Then
			GroupBox12.Left = 13
			GroupBox12.Top = 37
			GroupBox12.Text = "New Point - Knowing Two Points"
			GroupBox12.Visible = True
			Clear_Button.Top = GroupBox12.Top + GroupBox12.Height + 5
			Clear_Button.Visible = True
			Label85.Text = cs_array(d2_pt1).ToString
			Label86.Text = "and Point"
		End If
		
		' Until the second point exists, the panel stops after the first point's labels.
		If d2_pt2 = -1 Then
			Exit Sub
		End If
		
		Label87.Text = cs_array(d2_pt2).ToString
		d2p_aer.points(d2_pt1, d2_pt2)
		GroupBox13.Visible = True
		
	End Sub
	
	Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

		' Val turns empty text into offset 0, and the short timer interval triggers a quick
		' recompute.
		d2p_aer.off_set1 = Val(TextBox2.Text)
		
		Timer3.Interval = 100
		Timer3.Start()
	End Sub
	
	Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus

		' Leaving the second offset box moves focus straight to the Keep button.
		Button_D2P_Keep.Focus()
	End Sub
	
	Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

		d2p_aer.off_set2 = Val(TextBox3.Text)
		
		Timer3.Interval = 100
		Timer3.Start()
	End Sub
	
	Private Sub Button_D2P_Keep_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_D2P_Keep.Click

		' Only the aerial helper saves a point; the profile case does nothing here.
		Select Case calc_source
			Case e_calc_source.aerial
				d2p_aer.save_point()
			Case e_calc_source.profile
				
		End Select
		point_changed = True
		file_status = e_file_status.open_dirty
		' Clearing the boxes fires their TextChanged handlers, which set both offsets back to 0
		' ready for the next point.
		TextBox2.Text = ""
		TextBox3.Text = ""
		TextBox2.Focus()
	End Sub
	
	''' <summary>
	''' Saves like Keep does, then calls COGO_window instead of preparing another point.
	''' </summary>
	Private Sub Button_D2P_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_D2P_Clear.Click

		Select Case calc_source
			Case e_calc_source.aerial
				d2p_aer.save_point()
			Case e_calc_source.profile
				
		End Select
		point_changed = True
		file_status = e_file_status.open_dirty
		Call COGO_window()
		
	End Sub
	
	Private Sub RB_D2P_Right_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_D2P_Right.CheckedChanged

		' Sets the side on d2p_aer, then shows the offset inputs and focuses the first one.
		If RB_D2P_Right.Checked Then
			d2p_aer.side = d2points_aerial.e_side.right
			GroupBox14.Visible = True
			TextBox2.Focus()
		End If
	End Sub
	
	Private Sub RB_D2P_Left_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_D2P_Left.CheckedChanged

		If RB_D2P_Left.Checked Then
			d2p_aer.side = d2points_aerial.e_side.left
			GroupBox14.Visible = True
			TextBox2.Focus()
		End If
	End Sub
	
	''' <summary>
	''' Picks an anchor and a second point whose elevations define a grade, then TextBox19 takes the
	''' target elevation. The picks live in Static locals, so they persist between calls but are
	''' reachable only here; pe_form records the view of the first pick.
	''' </summary>
	Public Sub COGO_point_elevation(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input)
		
		Static pe_pt1 As Integer = -1
		Static pe_pt2 As Integer = -1
		
		
		If COGO_cleared Then
			pe_pt1 = -1
			pe_pt2 = -1
			pe_form = Nothing
			COGO_cleared = False
		End If
		
		' Once both points are picked, lock_mouse makes every left click a missed click. A right
		' click still passes and restarts selection.
		If lock_mouse And button = Windows.Forms.MouseButtons.Left Then
			play_sound(e_sound_type.missed_click)
			Exit Sub
		End If
		
		COGO_sound(pt, button)
		
		
		Select Case last
			Case e_last_input.draw
				
			Case e_last_input.redraw
				
			Case Else
				If button = Windows.Forms.MouseButtons.Right Or pe_pt1 = -1 Then
					If pt = -1 Then
						' Nothing was clicked so clear everything and set the first COGO point
						COGO_clear()
						pe_pt1 = -1
						pe_pt2 = -1
						pe_form = Nothing
					Else
						' Point was clicked so clear everything and set the first COGO point
						COGO_clear()
						pe_pt1 = pt
						pe_pt2 = -1
						pe_form = frm
						ReDim Preserve selected_points(cs_array.UBound)
						selected_points(pe_pt1) = True
					End If
				Else
					' point was clicked so set next point as appropriate
					If pt = -1 Then
						Exit Sub
					End If
					If pe_pt2 = -1 Then
						pe_pt2 = pt
						lock_mouse = True
					Else
						selected_points(pe_pt2) = False
						pe_pt2 = pt
					End If
					selected_points(pe_pt1) = True
					selected_points(pe_pt2) = True
					sel_line_array.UBound = 0
					sel_line_array(0).line(pe_pt1, pe_pt2, job.color.selected, line_type.Edge_to_Edge)
				End If
		End Select
		
		If pe_pt1 <> -1 Then
			Clear_Button.Visible = True
			Label140.Text = cs_array(pe_pt1).ToString
			Label141.Text = "Elevation  " & Format(cs_array(pe_pt1).elevation, "0." & job.dec_string)
		End If
		
		If pe_pt2 <> -1 Then
			Label142.Text = "Point #2"
			Label143.Text = cs_array(pe_pt2).ToString
			Label144.Text = "Elevation  " & Format(cs_array(pe_pt2).elevation, "0." & job.dec_string)
			' Equal elevations mean zero slope, and TextBox19_TextChanged divides by the slope, so
			' the input box is hidden in that case.
			If cs_array(pe_pt1).elevation = cs_array(pe_pt2).elevation Then
				Label145.Text = "Point 1 and Point 2 must "
				Label146.Text = "be at differnet elevations"
				TextBox19.Visible = False
			Else
				
				' pe_anchor and pe_point are the fields TextBox19_TextChanged reads.
				pe_anchor = pe_pt1
				pe_point = pe_pt2
				Label145.Text = ""
				Label146.Text = "Elevation of New Point"
				TextBox19.Visible = True
				TextBox19.Focus()
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' An empty box removes the temporary points; otherwise the point on the anchor-to-second-point
	''' line where the grade reaches the typed elevation is placed in aerial_temp_array(0).
	''' </summary>
	Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
		If TextBox19.Text = "" Then
			aerial_temp_array.UBound = -1
			profile_temp_array.UBound = -1
			Save_Button.Left = 600
		Else
			
			Dim temp_string As String
			Dim elev, direction, distance As Double
			Dim azimuth, slope, dif_x As Double
			
			elev = Val(TextBox19.Text)
			cs_array.inverse.pair(pe_anchor, pe_point)
			slope = cs_array.inverse.slope
			' Horizontal distance is the rise needed divided by the slope from the inverse.
			' Example: anchor elevation 100, slope 0.02 and target 101 give distance 50.
			distance = (elev - cs_array(pe_anchor).elevation) / slope
			direction = cs_array.inverse.direction
			
			' The direction is in degrees and is converted to radians; north uses cosine and east
			' uses sine, so 90 degrees moves the point due east.
			azimuth = direction * Math.PI / 180
			
			aerial_temp_array.UBound = 0
			
			aerial_temp_array(0).north = cs_array(pe_anchor).north + (distance * Math.Cos(azimuth))
			aerial_temp_array(0).east = cs_array(pe_anchor).east + (distance * Math.Sin(azimuth))
			temp_string = "Point at elev " & elev & " from " & cs_array(pe_anchor).number & " to " & cs_array(pe_point).number
			aerial_temp_array(0).comment = temp_string
			
			' Only when the anchor was picked in the profile view is a profile temp point also
			' placed, shifted along the profile by the same distance.
			If pe_form Is profile_view_form Then
				If slope < 0 Then
					dif_x = profile_array(profile_map_array(pe_anchor)).east - distance
				Else
					dif_x = profile_array(profile_map_array(pe_anchor)).east + distance
				End If
				
				profile_temp_array.UBound = 0
				
				profile_temp_array(0).east = dif_x
				profile_temp_array(0).elevation = elev
				profile_temp_array(0).comment = "Temporary Point"
			End If
			
			Save_Button.Top = Clear_Button.Top
			Save_Button.Left = 110
			
			
		End If
		
		' Forces a full redraw so the temporary point appears or disappears straight away.
		highlight_changed = True
		Call Redraw_all()
		
	End Sub
	
	''' <summary>
	''' Commits the elevation point using aerial_temp_array(0), so TextBox19_TextChanged must have
	''' filled it first; the elevation is read again from TextBox19. ok_to_save_point decides for
	''' job.next_number whether to fail, append or overwrite.
	''' </summary>
	Sub save_point_at_elev()
		Dim temp_index As Integer
		Select Case ok_to_save_point(job.next_number)
			Case e_save_action.fail
				' A refused save clears the whole COGO tool through the Clear button.
				Clear_Button.PerformClick()
			Case e_save_action.save
				
				cs_array.UBound = cs_array.UBound + 1
				temp_index = cs_array.UBound
				
				cs_array(temp_index).number = job.next_number
				job.next_number += 1
				cs_array(temp_index).north = aerial_temp_array(0).north
				cs_array(temp_index).east = aerial_temp_array(0).east
				cs_array(temp_index).elevation = Val(TextBox19.Text)
				cs_array(temp_index).comment = aerial_temp_array(0).comment
				cs_array(temp_index).origion = origion_type.crossSection_point
				
				' The flag arrays are grown to cover the new index so later lookups stay in range.
				ReDim Preserve selected_points(temp_index)
				ReDim Preserve high_light_points(temp_index)
				ReDim Preserve points_in_box(temp_index)
				
				' sync_pointnumbers runs only after an append, not after an overwrite.
				Call sync_pointnumbers()
			
			Case e_save_action.overwrite
				
				' Finds the existing point that carries the next number and reuses its slot.
				For temp_index = 0 To cs_array.UBound
					If cs_array(temp_index).number = job.next_number Then
						Exit For
					End If
				Next 
				cs_array(temp_index).number = job.next_number
				job.next_number += 1
				cs_array(temp_index).north = aerial_temp_array(0).north
				cs_array(temp_index).east = aerial_temp_array(0).east
				cs_array(temp_index).elevation = Val(TextBox19.Text)
				cs_array(temp_index).comment = aerial_temp_array(0).comment
				cs_array(temp_index).origion = origion_type.crossSection_point
				
				ReDim Preserve selected_points(cs_array.UBound)
				ReDim Preserve high_light_points(cs_array.UBound)
				ReDim Preserve points_in_box(cs_array.UBound)
				
			Case Else
				
		End Select
	End Sub
	
	''' <summary>
	''' Picks two points for the interval tool in the same way as the elevation tool, then hands
	''' them to calc_interval_points.
	''' </summary>
	Public Sub COGO_point_at_interval(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input)
		
		Static pi_pt1 As Integer = -1
		Static pi_pt2 As Integer = -1
		
		Dim i As Integer
		
		If COGO_cleared Then
			pi_pt1 = -1
			pi_pt2 = -1
			If terrain_array.UBound > -1 Then
				' Index 0 of the terrain list is "Don't add points", so terrain i sits at list
				' index i+1; the stored terrain and interval choices are then restored.
				CB_terrain.Items.Clear()
				CB_terrain.Items.Add("Don't add points")
				For i = 0 To terrain_array.UBound
					CB_terrain.Items.Add(terrain_array(i).name)
				Next 
				
				CB_terrain.SelectedIndex = terrain_index
			End If
			CB_interval.SelectedIndex = interval_index
			COGO_cleared = False
		End If
		
		If lock_mouse And button = Windows.Forms.MouseButtons.Left Then
			play_sound(e_sound_type.missed_click)
			Exit Sub
		End If
		
		COGO_sound(pt, button)
		
		
		Select Case last
			Case e_last_input.draw
				
			Case e_last_input.redraw
				
			Case Else
				If button = Windows.Forms.MouseButtons.Right Or pi_pt1 = -1 Then
					If pt = -1 Then
						' Nothing was clicked so clear everything and set the first COGO point
						COGO_clear()
						pi_pt1 = -1
						pi_pt2 = -1
						pe_form = Nothing
					Else
						' Point was clicked so clear everything and set the first COGO point
						COGO_clear()
						pi_pt1 = pt
						pi_pt2 = -1
						pe_form = frm
						ReDim Preserve selected_points(cs_array.UBound)
						selected_points(pi_pt1) = True
					End If
				Else
					' point was clicked so set next point as appropriate
					If pt = -1 Then
						Exit Sub
					End If
					If pi_pt2 = -1 Then
						pi_pt2 = pt
						lock_mouse = True
					Else
						selected_points(pi_pt2) = False
						pi_pt2 = pt
					End If
					selected_points(pi_pt1) = True
					selected_points(pi_pt2) = True
					sel_line_array.UBound = 0
					sel_line_array(0).line(pi_pt1, pi_pt2, job.color.selected, line_type.Edge_to_Edge)
				End If
		End Select
		
		If pi_pt1 <> -1 Then
			Clear_Button.Visible = True
			Label173.Text = cs_array(pi_pt1).ToString
			Label174.Text = "Elevation  " & Format(cs_array(pi_pt1).elevation, "0." & job.dec_string)
		End If
		
		If pi_pt2 <> -1 Then
			Label175.Text = "Point #2"
			Label176.Text = cs_array(pi_pt2).ToString
			Label177.Text = "Elevation  " & Format(cs_array(pi_pt2).elevation, "0." & job.dec_string)
			CB_interval.Visible = True
			
			' pi_anchor and pi_point are the fields calc_interval_points reads.
			pi_anchor = pi_pt1
			pi_point = pi_pt2
			Call calc_interval_points()
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' Choosing another interval recomputes the points using the current pair.
	''' </summary>
	Private Sub CB_interval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_interval.SelectedIndexChanged
		calc_interval_points()
	End Sub
	
End Class
