' Provides the form's point tools: interval points along a line, single-point edit, delete and
' copy, single and multiple comment edits, and a reusable comment list. calc_interval_points fills
' aerial_temp_array with preview points, and save_point_at_interval copies them into cs_array
' under numbers drawn from job.next_number. The COGO_*_edit handlers take map clicks, track the
' chosen cs_array index in Point_edit_point, Comment_edit_point or m_comment_start/m_comment_end,
' and set up group boxes that point_save_delete_new and save_multiple_comments later apply.
' Whenever cs_array grows, the parallel arrays selected_points, high_light_points and
' points_in_box are resized to match, and point_changed, highlight_changed and file_status are set
' to signal redraw or unsaved work.
Option Explicit On
Imports Microsoft.VisualBasic.ControlChars
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Modular Variables "


#End Region

    ''' <summary>
    ''' Rebuilds the preview of interval points from pi_anchor toward pi_point, which
    ''' save_point_at_interval later commits. The preview is emptied first, so a new spacing never
    ''' leaves points from the last one.
    ''' </summary>
    Public Sub calc_interval_points()
        Dim station_interval, remaining_distance, angle_radians As Double
        Dim comment As String

        'update terrain turn off selection
        aerial_temp_array.UBound = -1

        ' Index -1 means no spacing is chosen: the Save button is pushed off to Left 600 and the
        ' routine stops after flagging a redraw. Indexes 0 to 8 give spacings of 1, 2, 3, 4, 5,
        ' 10, 20, 50 and 100.
        Select Case CB_interval.SelectedIndex
            Case -1
                Save_Button.Left = 600
                GroupBox39.Visible = False
                highlight_changed = True
                Exit Sub
            Case 0
                station_interval = 1.0
            Case 1
                station_interval = 2.0
            Case 2
                station_interval = 3.0
            Case 3
                station_interval = 4.0
            Case 4
                station_interval = 5.0
            Case 5
                station_interval = 10.0
            Case 6
                station_interval = 20.0
            Case 7
                station_interval = 50.0
            Case 8
                station_interval = 100.0
        End Select

        interval_index = CB_interval.SelectedIndex
        Save_Button.Top = Clear_Button.Top
        Save_Button.Left = 110
        ' inverse.pair must run before slope, direction and h_dist are read below, since those
        ' members hold the result for this anchor-to-point pair.
        cs_array.inverse.pair(pi_anchor, pi_point)
        Dim slope As Double = cs_array.inverse.slope
        Dim angle_degrees As Double = cs_array.inverse.direction
        ' North uses the cosine and east the sine, so the direction is taken as an azimuth from
        ' north: at 90 degrees the points step due east and north stays fixed.
        angle_radians = angle_degrees * Math.PI / 180 'convert degrees to radians
        ' The first point sits one spacing out, not at the anchor. Points continue while the
        ' distance is at most h_dist, so with h_dist 25 a spacing of 10 yields +10 and +20, and a
        ' spacing of 5 yields +5 through +25, the last landing on pi_point.
        remaining_distance = station_interval
        While remaining_distance <= cs_array.inverse.h_dist
            aerial_temp_array.UBound += 1
            aerial_temp_array(aerial_temp_array.UBound).north = cs_array(pi_anchor).north + remaining_distance * Math.Cos(angle_radians)
            aerial_temp_array(aerial_temp_array.UBound).east = cs_array(pi_anchor).east + remaining_distance * Math.Sin(angle_radians)
            ' Elevation rises linearly with the slope; a slope of 0.02 at +10 adds 0.2 to the
            ' anchor elevation.
            aerial_temp_array(aerial_temp_array.UBound).elevation = cs_array(pi_anchor).elevation + remaining_distance * slope
            ' The comment records both point numbers and the offset, as in "12 to 15 +10".
            comment = cs_array(pi_anchor).number & " to " & cs_array(pi_point).number & " +" & remaining_distance
            aerial_temp_array(aerial_temp_array.UBound).comment = comment
            remaining_distance += (station_interval)
        End While

        ' The terrain choice group appears only when at least one terrain exists to add the points
        ' to.
        If terrain_array.UBound > -1 Then GroupBox39.Visible = True
        highlight_changed = True
    End Sub

    ''' <summary>
    ''' Commits every preview point to cs_array, asking ok_to_save_point about the current
    ''' job.next_number for each one. A fail skips the point without using up the number, so the
    ''' next preview point is asked about that same number. A save appends a new entry, and an
    ''' overwrite reuses the entry that already holds the number.
    ''' </summary>
    Public Sub save_point_at_interval()
        Dim i, total_vertices, selected_vertex, new_index As Integer
        Dim isTerrainSelected As Boolean

        'exit if no points in aerial_temp_array
        If aerial_temp_array.UBound = -1 Then Exit Sub

        'get terrain selection
        If CB_terrain.SelectedIndex > 0 Then
            ' Terrain combo index 0 stands for no terrain, so index n selects terrain_array entry
            ' n - 1.
            selected_vertex = CB_terrain.SelectedIndex - 1
            isTerrainSelected = True
        End If

        'Load interval points to cs_array
        total_vertices = aerial_temp_array.UBound
        For i = 0 To total_vertices
            Select Case ok_to_save_point(job.next_number)
                Case e_save_action.fail
                    Continue For
                Case e_save_action.save
                    ' A new entry goes at the new upper bound and takes job.next_number, which
                    ' then advances so that each saved point gets a distinct number.
                    cs_array.UBound += 1
                    new_index = cs_array.UBound
                    cs_array(new_index).number = job.next_number
                    job.next_number += 1
                    cs_array(new_index).north = aerial_temp_array(i).north
                    cs_array(new_index).east = aerial_temp_array(i).east
                    cs_array(new_index).elevation = aerial_temp_array(i).elevation
                    cs_array(new_index).comment = aerial_temp_array(i).comment
                    cs_array(new_index).origion = origion_type.point_at_interval
                    'If terrain selected add point to terrain and f_code temp
                    If isTerrainSelected Then
                        terrain_array(selected_vertex).UBound_points += 1
                        ' The terrain stores the cs_array index of the point, not its point
                        ' number.
                        terrain_array(selected_vertex).point(terrain_array(selected_vertex).UBound_points) = cs_array.UBound
                    End If
                    ' The parallel selection arrays grow with each append, so any code that
                    ' indexes them by cs_array.UBound stays within range. sync_pointnumbers is
                    ' then called for the new entry.
                    ReDim Preserve selected_points(cs_array.UBound)
                    ReDim Preserve high_light_points(cs_array.UBound)
                    ReDim Preserve points_in_box(cs_array.UBound)
                    sync_pointnumbers()
                Case e_save_action.overwrite
                    ' find point position
                    For new_index = 0 To cs_array.UBound
                        If cs_array(new_index).number = job.next_number Then Exit For
                    Next
                    cs_array(new_index).number = job.next_number
                    job.next_number += 1
                    cs_array(new_index).north = aerial_temp_array(i).north
                    cs_array(new_index).east = aerial_temp_array(i).east
                    cs_array(new_index).elevation = aerial_temp_array(i).elevation
                    cs_array(new_index).comment = aerial_temp_array(i).comment
                    cs_array(new_index).origion = origion_type.point_at_interval
                    'If terrain selected add point to terrain and f_code temp
                    If isTerrainSelected Then
                        terrain_array(selected_vertex).UBound_points += 1
                        ' Overwritten points also join the chosen terrain, this time by the reused
                        ' index new_index.
                        terrain_array(selected_vertex).point(terrain_array(selected_vertex).UBound_points) = new_index
                    End If
            End Select
        Next

        ' Remembers the terrain choice so that the next interval run can restore it.
        terrain_index = CB_terrain.SelectedIndex
        ' A final resize covers the case where only overwrites happened, or where no point was
        ' appended at all.
        ReDim Preserve selected_points(cs_array.UBound)
        ReDim Preserve high_light_points(cs_array.UBound)
        ReDim Preserve points_in_box(cs_array.UBound)
        point_changed = True
    End Sub


    ''' <summary>
    ''' Handles a map click in point-edit mode. A right-click, or having no current point, starts a
    ''' new selection. A left click with a point already chosen moves the selection to the point
    ''' clicked, and any missed click is ignored. A redraw skips the click logic and only refreshes
    ''' the controls. While lock_mouse is set by choosing an action, left clicks are refused with a
    ''' sound.
    ''' </summary>
    Public Sub COGO_point_edit(ByVal button As Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)

        ' COGO_cleared means the tool was reset elsewhere, so the stored point is dropped before
        ' this click is read.
        If COGO_cleared Then
            Point_edit_point = -1
            COGO_cleared = False
        End If

        If lock_mouse And button = Windows.Forms.MouseButtons.Left Then
            play_sound(e_sound_type.missed_click)
            Exit Sub
        End If

        COGO_sound(pt, button)

        Select Case last
            Case e_last_input.redraw
                'proceed to put text in controls
            Case Else
                If button = Windows.Forms.MouseButtons.Right Or Point_edit_point = -1 Then
                    ' A missed click when nothing is held closes the tool window and leaves no
                    ' point selected.
                    If pt = -1 Then
                        'pt_index = -1, indicates a right or left missed click and also initial condition of Name_edit_point.
                        COGO_window()
                        Point_edit_point = -1
                        Exit Sub
                    Else
                        'These are entry and reentry conditions.
                        COGO_clear()
                        Point_edit_point = pt
                        Clear_Button.Visible = True
                        ' ReDim without Preserve resets every flag to False, so only the new point
                        ' stays selected.
                        ReDim selected_points(cs_array.UBound)
                        selected_points(Point_edit_point) = True
                    End If
                Else
                    If pt = -1 Then Exit Sub
                End If
        End Select

        If pt <> -1 Then
            GroupBox15.Left = 13
            GroupBox15.Top = 37
            GroupBox15.Text = "Current Point " & cs_array(pt).number
            ' The New option names the number the copy will get, taken from job.next_number at the
            ' time of the click.
            RB_New.Text = "&New Point " & job.next_number & " at same coordinates as Point " & cs_array(pt).number
            RB_New.Visible = True
            RB_Edit.Visible = True
            RB_Delete.Visible = True
            Save_Button.Height = Clear_Button.Height

            ' On re-entry pt equals Point_edit_point, so the flag is cleared and then set again on
            ' the same index.
            selected_points(Point_edit_point) = False   'unselects the previously selected point
            Point_edit_point = pt
            selected_points(Point_edit_point) = True    'selects the newly selected point 
            ' The group opens in the read-only delete layout until an action button is chosen.
            groupbox_delete()
            GroupBox15.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Applies whichever of Edit, Delete or New is checked to Point_edit_point, then marks the file
    ''' dirty and returns to the tool window.
    ''' </summary>
    Public Sub point_save_delete_new()
        ' This local coords_changed records whether an edit touched the coordinates; the
        ' point_changed after the branches is the shared flag.
        Dim coords_changed As Boolean = False

        Dim j As Integer
        If RB_Edit.Checked Then
            ' The boxes were filled with this same "#.00000" format, so an untouched field matches
            ' and counts as unchanged. Any text in an offset box counts as a change.
            If TextBox4.Text <> Format(cs_array(Point_edit_point).north, "#.00000") Then coords_changed = True
            If TextBox6.Text <> Format(cs_array(Point_edit_point).east, "#.00000") Then coords_changed = True
            If TextBox8.Text <> Format(cs_array(Point_edit_point).elevation, "#.00000") Then coords_changed = True
            If TextBox5.Text <> "" Or TextBox7.Text <> "" Or TextBox9.Text <> "" Then coords_changed = True

            If coords_changed Then
                'Addresses changes to coordinates.
                cs_array(Point_edit_point).north = Val(TextBox4.Text) + Val(TextBox5.Text)
                cs_array(Point_edit_point).east = Val(TextBox6.Text) + Val(TextBox7.Text)
                cs_array(Point_edit_point).elevation = Val(TextBox8.Text) + Val(TextBox9.Text)
                ' After a coordinate change the point's origin becomes crossSection_point,
                ' whatever it was before.
                cs_array(Point_edit_point).origion = origion_type.crossSection_point
                'Is point used in feature?
                ' Yes:Then recalculate the perimeter and area and save point 
                ' No: Ok feature and data not used.
                measure_all_boundrys()
            End If
            ' The comment is stored even when no coordinate changed.
            cs_array(Point_edit_point).comment = TextBox10.Text 'Save any comment change
        ElseIf RB_Delete.Checked Then
            Edit_dialog.delete_point(Point_edit_point)

        ElseIf RB_New.Checked Then
            Dim inx As Integer
            ' New copies the boxes into a fresh point under job.next_number. A fail triggers the
            ' Clear button as if clicked, and overwrite reuses the entry that already holds the
            ' number.
            Select Case ok_to_save_point(job.next_number)
                Case e_save_action.fail
                    Clear_Button.PerformClick()
                Case e_save_action.save
                    cs_array.UBound += 1    'Allows size change of cs_array.
                    inx = cs_array.UBound   'Creates variable for new entry data
                    cs_array(inx).number = job.next_number 'Saves job number data here.
                    cs_array(inx).north = Val(TextBox4.Text) + Val(TextBox5.Text) 'Saves north here.
                    cs_array(inx).east = Val(TextBox6.Text) + Val(TextBox7.Text)    'Saves east.
                    cs_array(inx).elevation = Val(TextBox8.Text) + Val(TextBox9.Text)   'Saves elevation.
                    cs_array(inx).comment = TextBox10.Text
                    cs_array(inx).origion = origion_type.crossSection_point
                    job.next_number += 1    'Adds one to job.next_number
                    'increases the array size by one. Saves computer resources by only increasing array by one or when used not-empty positions
                    ReDim Preserve selected_points(cs_array.UBound)
                    ReDim Preserve high_light_points(cs_array.UBound)
                    ReDim Preserve points_in_box(cs_array.UBound)
                    sync_pointnumbers()
                Case e_save_action.overwrite
                    ' find point position
                    For j = 0 To cs_array.UBound
                        If cs_array(j).number = job.next_number Then Exit For
                    Next
                    cs_array(j).number = job.next_number 'Saves job number data here.
                    cs_array(j).north = Val(TextBox4.Text) + Val(TextBox5.Text) 'Saves north here.
                    cs_array(j).east = Val(TextBox6.Text) + Val(TextBox7.Text)    'Saves east.
                    cs_array(j).elevation = Val(TextBox8.Text) + Val(TextBox9.Text)   'Saves elevation.
                    cs_array(j).comment = TextBox10.Text
                    cs_array(j).origion = origion_type.crossSection_point
                    job.next_number += 1    'Adds one to job.next_number
            End Select

        End If

        'Clean up code 
        ReDim Preserve selected_points(cs_array.UBound)
        ' This runs after all three branches, so the selection arrays match whatever size cs_array
        ' has now.
        ReDim Preserve high_light_points(cs_array.UBound)
        point_changed = True
        file_status = e_file_status.open_dirty
        ' Returning to the tool window ends this edit.
        COGO_window()
    End Sub

    ''' <summary>
    ''' After points move or go, every feature boundary is measured again.
    ''' </summary>
    Shared Sub measure_all_boundrys()
        ' Loops over every feature, section and boundary. A boundary that fails
        ' ok_to_normalize_points has its perimeter and area set to 0, so no old value stays
        ' behind. Area is worked out only when ok_to_calculate_area also agrees.
        Dim k, i, j As Integer
        For k = 0 To feature_array.UBound
            For i = 0 To feature_array(k).UBound_sections
                For j = 0 To feature_array(k).UBound_boundrys
                    If CS2.Edit_dialog.ok_to_normalize_points(k, i, j) Then
                        CS2.Edit_dialog.calc_boundry_perimeter(k, i, j)
                        If CS2.Edit_dialog.ok_to_calculate_area(k, i, j) Then CS2.Edit_dialog.calc_boundry_area(k, i, j)
                    Else
                        feature_array(k)(i)(j).perimeter = 0.0
                        feature_array(k)(i)(j).area = 0.0
                    End If
                Next
            Next
        Next
    End Sub


    ''' <summary>
    ''' Sets up the compact read-only layout: height 190, offset labels hidden, and the value and
    ''' comment boxes disabled so nothing can be typed while deleting or before an action is chosen.
    ''' </summary>
    Public Sub groupbox_delete()
        Dim comment As String
        GroupBox15.Height = 190
        Label90.Text = "North"
        Label91.Text = "East"
        Label92.Text = "Elev"
        Label94.Visible = False
        Label95.Visible = False
        TextBox4.Text = Format(cs_array(Point_edit_point).north, "#.00000")
        TextBox5.Text = Format(cs_array(Point_edit_point).east, "#.00000")
        TextBox6.Text = Format(cs_array(Point_edit_point).elevation, "#.00000")
        TextBox10.Top = TextBox7.Top
        comment = cs_array(Point_edit_point).comment
        TextBox10.Text = comment
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        TextBox6.Enabled = False
        TextBox10.Enabled = False

        TextBox4.Visible = True
        TextBox5.Visible = True
        TextBox6.Visible = True
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox9.Visible = False
        TextBox10.Visible = True

        ' The Clear button sits 5 pixels below the group box, and Save is lined up on the same
        ' row.
        Clear_Button.Top = GroupBox15.Top + GroupBox15.Height + 5
        Clear_Button.Visible = True
        Save_Button.Top = Clear_Button.Top
    End Sub

    ''' <summary>
    ''' Sets up the editable layout at height 268 with value and offset pairs: TextBox4/5 for north,
    ''' 6/7 for east and 8/9 for elevation, and the comment box moved below them.
    ''' </summary>
    Public Sub groupbox_edit()
        GroupBox15.Height = 268
        TextBox10.Top = TextBox9.Top + 24
        Label90.Text = "North"
        Label91.Text = "North Offset"
        Label92.Text = "East"
        Label93.Text = "East Offset"
        Label94.Text = "Elev"
        Label95.Text = "Elev Offset"

        Label94.Visible = True
        Label95.Visible = True
        ' The values use the same "#.00000" format that point_save_delete_new compares against.
        ' The offsets start empty, so an untouched save counts as no coordinate change.
        TextBox4.Text = Format(cs_array(Point_edit_point).north, "#.00000")
        TextBox5.Clear()
        TextBox6.Text = Format(cs_array(Point_edit_point).east, "#.00000")
        TextBox7.Clear()
        TextBox8.Text = Format(cs_array(Point_edit_point).elevation, "#.00000")
        TextBox9.Clear()
        TextBox10.Text = cs_array(Point_edit_point).comment

        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True

        TextBox4.Visible = True
        TextBox5.Visible = True
        TextBox6.Visible = True
        TextBox7.Visible = True
        TextBox8.Visible = True
        TextBox9.Visible = True
        TextBox10.Visible = True

        Clear_Button.Top = GroupBox15.Top + GroupBox15.Height + 5

        Save_Button.Top = Clear_Button.Top
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well, so only the newly checked
    ''' button acts. Setting lock_mouse keeps left clicks from moving the point in the middle of an
    ''' edit.
    ''' </summary>
    Private Sub RB_Edit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Edit.CheckedChanged
        If RB_Edit.Checked Then
            lock_mouse = True
            groupbox_edit()
            Save_Button.Text = "Save"
            Save_Button.Left = 110
        End If
    End Sub

    Private Sub RB_Delete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Delete.CheckedChanged
        If RB_Delete.Checked Then
            lock_mouse = True
            groupbox_delete()
            Save_Button.Text = "Delete"
            Save_Button.Left = 110
        End If
    End Sub

    ''' <summary>
    ''' New uses the edit layout filled with the current point's values, so the copy defaults to the
    ''' same coordinates unless changed.
    ''' </summary>
    Private Sub RB_New_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_New.CheckedChanged
        If RB_New.Checked Then
            lock_mouse = True
            groupbox_edit()
            Save_Button.Text = "Save"
            Save_Button.Left = 110
        End If
    End Sub

    ''' <summary>
    ''' Selecting all the text on click lets typing replace the whole value instead of inserting
    ''' into it.
    ''' </summary>
    Private Sub TextBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Click
        TextBox4.SelectAll()
    End Sub
    Private Sub TextBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Click
        TextBox5.SelectAll()
    End Sub

    Private Sub TextBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Click
        TextBox6.SelectAll()
    End Sub

    Private Sub TextBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Click
        TextBox7.SelectAll()
    End Sub

    Private Sub TextBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Click
        TextBox8.SelectAll()
    End Sub

    Private Sub TextBox9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Click
        TextBox9.SelectAll()
    End Sub

    Private Sub TextBox10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Click
        TextBox10.SelectAll()
    End Sub

    ''' <summary>
    ''' Comment-mode version of the click logic in COGO_point_edit, without the lock_mouse check. It
    ''' loads the chosen point's comment into TextBox20 and then applies the current selection mode.
    ''' </summary>
    Public Sub COGO_comment_edit(ByVal button As Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)

        If COGO_cleared Then
            Comment_edit_point = -1
            COGO_cleared = False
        End If

        COGO_sound(pt, button)

        Select Case last
            Case e_last_input.redraw
                'proceed to put text in controls
            Case Else
                If button = Windows.Forms.MouseButtons.Right Or Comment_edit_point = -1 Then
                    If pt = -1 Then
                        'pt_index = -1, indicates a right or left missed click and also initial condition of Name_edit_point.
                        COGO_window()
                        Comment_edit_point = -1
                        Exit Sub
                    Else
                        'These are entry and reentry conditions.
                        COGO_clear()
                        Comment_edit_point = pt
                        Clear_Button.Visible = True
                        ReDim selected_points(cs_array.UBound)
                        selected_points(Comment_edit_point) = True
                    End If
                Else
                    If pt = -1 Then Exit Sub
                End If
        End Select

        If pt <> -1 Then
            GroupBox33.Left = 13
            GroupBox33.Top = 37
            GroupBox33.Text = "Current Point " & cs_array(pt).number
            TextBox20.Enabled = True
            ' loading stops TextBox20_TextChanged from writing the loaded text back or starting
            ' Timer3.
            loading = True
            ' Trailing spaces are trimmed for display, but the stored comment is not changed by
            ' loading.
            TextBox20.Text = cs_array(pt).comment.TrimEnd(" "c)
            loading = False

            selected_points(Comment_edit_point) = False   'unselects the previously selected point
            Comment_edit_point = pt
            selected_points(Comment_edit_point) = True    'selects the newly selected point 
            select_comment()
        End If
    End Sub

    ''' <summary>
    ''' Places the caret or selection in TextBox20 by mode. None puts the caret at the end and All
    ''' selects everything. Station selects the leading token before the first space when is_numeric
    ''' accepts it. Comment selects what follows that token. For "125 curb", Station selects "125"
    ''' and Comment starts the selection at index 4, on "curb".
    ''' </summary>
    Public Sub select_comment()
        Dim result As Integer
        Dim text As String
        text = TextBox20.Text
        TextBox20.Focus()
        TextBox20.SelectionLength = 0
        If RB_comment_none.Checked Then
            TextBox20.SelectionLength = 0
            TextBox20.SelectionStart = text.Length
            Exit Sub
        ElseIf RB_comment_all.Checked Then
            TextBox20.SelectAll()
        ElseIf RB_comment_station.Checked Then
            result = text.IndexOf(" ")
            If result = -1 Then 'There is no comment select the station
                If is_numeric(text.Substring(0, text.Length)) Then
                    TextBox20.SelectAll()
                End If

            ElseIf is_numeric(text.Substring(0, result)) Then
                TextBox20.SelectionStart = 0
                TextBox20.SelectionLength = result

            End If
        ElseIf RB_comment_comment.Checked Then
            result = text.IndexOf(" ")
            ' With no space, a numeric text is taken as only a station. A space is added and the
            ' caret put after it, ready for typing a comment; any other text is selected whole.
            If result = -1 Then 'There is no comment select all
                If is_numeric(text) Then 'The text is all numbers
                    loading = True
                    ' The added space is written under loading, so cs_array keeps the comment
                    ' without it until the user types.
                    TextBox20.Text = text & " " 'put a space back in
                    loading = False
                    TextBox20.SelectionStart = text.Length + 1
                Else
                    TextBox20.SelectAll()
                End If
            ElseIf is_numeric(text.Substring(0, result)) Then
                TextBox20.SelectionStart = result + 1
                TextBox20.SelectionLength = text.Length - result
            Else
                TextBox20.SelectAll()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each keystroke goes straight into the point's comment. Timer3 is stopped and restarted at
    ''' 500 ms, so it only fires once typing pauses for half a second.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If loading Then Exit Sub
        cs_array(Comment_edit_point).comment = TextBox20.Text
        Timer3.Stop()
        Timer3.Interval = 500
        Timer3.Start()
    End Sub

    ''' <summary>
    ''' As with the action buttons, only the newly checked mode reapplies the selection.
    ''' </summary>
    Private Sub RB_comment_none_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_comment_none.CheckedChanged
        If RB_comment_none.Checked Then
            select_comment()
        End If
    End Sub

    Private Sub RB_comment_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_comment_all.CheckedChanged
        If RB_comment_all.Checked Then
            select_comment()
        End If
    End Sub

    Private Sub RB_comment_station_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_comment_station.CheckedChanged
        If RB_comment_station.Checked Then
            select_comment()
        End If
    End Sub

    Private Sub RB_comment_comment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_comment_comment.CheckedChanged
        If RB_comment_comment.Checked Then
            select_comment()
        End If
    End Sub

    ''' <summary>
    ''' Adds the comment part of TextBox20 to the list. When the first token is numeric, it is
    ''' removed, so "125 curb" adds "curb" and "125 " adds an empty item. Any other text is added
    ''' whole. The list is then copied into comments.
    ''' </summary>
    Private Sub Button_Listbox_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Listbox_Add.Click
        Dim result As Integer
        Dim text As String
        text = TextBox20.Text
        result = text.IndexOf(" ")
        If result = -1 Then 'no spaces 
            Listbox_Comment.Items.Add(text)
        ElseIf is_numeric(text.Substring(0, result)) Then
            If result + 1 > text.Length Then
                result = result - 1
            End If
            Listbox_Comment.Items.Add(text.Substring(result + 1, text.Length - result - 1))
        Else
            Listbox_Comment.Items.Add(text)
        End If
        save_comment_listbox()
    End Sub

    Private Sub Listbox_Comment_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Listbox_Comment.MouseDoubleClick
        listbox_to_textbox()
    End Sub

    ''' <summary>
    ''' Inserts the selected list item into TextBox20 for the current comment point. With no text
    ''' selected, it appends with a single space, or sets the text if the box is empty. With text
    ''' selected, it replaces that text by pasting through the clipboard, which overwrites what the
    ''' clipboard held. Both paths fire TextBox20_TextChanged, which stores the comment.
    ''' </summary>
    Public Sub listbox_to_textbox()

        If Listbox_Comment.SelectedItem Is Nothing Then Exit Sub

        Dim text As String = Listbox_Comment.SelectedItem.ToString

        If Comment_edit_point <> -1 Then
            If TextBox20.SelectionLength = 0 Then
                If TextBox20.Text.Length = 0 Then
                    TextBox20.Text = text
                Else
                    TextBox20.Text = TextBox20.Text & " " & text
                End If

            Else
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(text)
                TextBox20.Paste()
            End If
        End If
        ' Clears the list selection so the next double-click starts fresh.
        Listbox_Comment.ClearSelected()
    End Sub

    Private Sub DeleteSelectedItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedItemToolStripMenuItem.Click
        If Listbox_Comment.SelectedIndex <> -1 Then
            Listbox_Comment.Items.RemoveAt(Listbox_Comment.SelectedIndex)
            file_status = e_file_status.open_dirty
        End If
        ' comments is rebuilt even when nothing was removed, which also sets point_changed.
        save_comment_listbox()
    End Sub

    Private Sub DeleteAllItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllItemsToolStripMenuItem.Click
        Listbox_Comment.Items.Clear()
        file_status = e_file_status.open_dirty
        save_comment_listbox()
    End Sub

    ''' <summary>
    ''' Fills the list from comments(0) to comments(comment_upperbound); a bound of -1 leaves it
    ''' empty.
    ''' </summary>
    Public Sub load_comment_listbox()
        Dim x As Integer
        Listbox_Comment.Items.Clear()
        For x = 0 To comment_upperbound
            Listbox_Comment.Items.Add(comments(x))
        Next
    End Sub

    ''' <summary>
    ''' Only the bound is reset to -1, and load_comment_listbox then reads nothing from comments.
    ''' </summary>
    Public Sub clear_comment_listbox()
        comment_upperbound = -1
        Listbox_Comment.Items.Clear()
        point_changed = True
    End Sub

    ''' <summary>
    ''' Copies the list into comments. An empty list gives a bound of -1 and ReDim comments(-1), an
    ''' array with no elements.
    ''' </summary>
    Public Sub save_comment_listbox()
        Dim inx As Integer
        comment_upperbound = main_form.Listbox_Comment.Items.Count - 1
        ReDim comments(comment_upperbound)

        For inx = 0 To comment_upperbound
            comments(inx) = Listbox_Comment.Items(inx).ToString
        Next inx
        point_changed = True
    End Sub

    ''' <summary>
    ''' Selects a range of points for a shared comment. A right-click, or having no start, sets the
    ''' start at the clicked point. The next hit sets the end. Every cs_array index between the two
    ''' is then selected, by index and not by point number. Setting an end shows GroupBox43 and
    ''' focuses TextBox21 for the text.
    ''' </summary>
    Public Sub COGO_multiple_edit(ByVal button As Windows.Forms.MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        Dim index, temp As Integer
        If COGO_cleared Then
            m_comment_start = -1
            m_comment_end = -1
            Comment_edit_point = -1
            COGO_cleared = False
        End If

        COGO_sound(pt, button)

        Select Case last
            Case e_last_input.redraw
            Case Else
                If button = Windows.Forms.MouseButtons.Right Or Comment_edit_point = -1 Then
                    If pt = -1 Then
                        'pt_index = -1, indicates a right or left missed click and also initial condition of Name_edit_point.
                        COGO_window()
                        m_comment_start = -1
                        m_comment_end = -1
                    ElseIf button = Windows.Forms.MouseButtons.Right Or m_comment_start = -1 Then
                        If pt = -1 Then
                            COGO_clear()
                            m_comment_start = -1
                            m_comment_end = -1
                        Else
                            'These are entry and reentry conditions.
                            COGO_clear()
                            m_comment_start = pt
                            m_comment_end = -1
                            ReDim selected_points(cs_array.UBound)
                            selected_points(m_comment_start) = True
                        End If
                    Else
                        If pt = -1 Then Exit Sub
                        m_comment_end = pt
                        ' The ends are swapped so the loop runs upward: clicking index 7 and then
                        ' 3 selects indexes 3 to 7, five points.
                        If m_comment_end < m_comment_start Then
                            temp = m_comment_end
                            m_comment_end = m_comment_start
                            m_comment_start = temp
                        End If
                        ' All flags are cleared first so that no point from an earlier range stays
                        ' selected.
                        For index = 0 To cs_array.UBound
                            selected_points(index) = False
                        Next
                        For index = m_comment_start To m_comment_end
                            selected_points(index) = True
                        Next
                    End If
                Else
                    If pt = -1 Then Exit Sub
                End If
                ' The labels show the start and end points as text, and are empty while an end is
                ' unset.
                If m_comment_start = -1 Then
                    Label189.Text = ""
                Else
                    Label189.Text = cs_array(m_comment_start).ToString
                End If
                If m_comment_end = -1 Then
                    Label190.Text = ""
                Else
                    Label188.Visible = True
                    Label190.Text = cs_array(m_comment_end).ToString
                    GroupBox43.Visible = True
                    TextBox21.Focus()
                End If
        End Select


    End Sub

    ''' <summary>
    ''' With no text, Save is pushed off to Left 600. Any text brings Save and Clear back into view.
    ''' </summary>
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        If TextBox21.Text = "" Then
            Save_Button.Left = 600

        Else
            Save_Button.Top = Clear_Button.Top
            Save_Button.Left = 110
            Clear_Button.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Switching between replace and append returns focus to the text box so typing can go on.
    ''' </summary>
    Private Sub RB_replace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_replace.CheckedChanged
        TextBox21.Focus()
    End Sub

    Private Sub RB_append_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_append.CheckedChanged
        TextBox21.Focus()
    End Sub

    ''' <summary>
    ''' Writes TextBox21 into every selected point's comment, either replacing it or appending it
    ''' after a space. Appending "curb" to "125" gives "125 curb", and appending to an empty comment
    ''' gives " curb".
    ''' </summary>
    Public Sub save_multiple_comments()
        Dim index As Integer
        If RB_replace.Checked Then
            For index = 0 To cs_array.UBound
                If selected_points(index) = True Then
                    cs_array(index).comment = TextBox21.Text
                End If
            Next
        Else
            For index = 0 To cs_array.UBound
                If selected_points(index) = True Then
                    cs_array(index).comment = cs_array(index).comment & " " & TextBox21.Text
                End If
            Next
        End If

    End Sub

End Class
