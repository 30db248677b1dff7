' Rotates and translates survey points and curves, then refreshes derived geometry, and computes
' cut and fill volumes of TIN surfaces against a level plane. For a rotation, COGO_rotate records
' a pivot point (r_anchor) and optionally a second point (r_point) from mouse picks, and marks
' them in selected_points. translate_rotate applies the offsets and the angle to every point and
' curve, or to those of one chosen area feature, then recalculates feature perimeters and areas
' and retriangulates every TIN. The lock_mouse flag, set and cleared by the checkbox and
' radio-button handlers, decides when clicks may pick points. The volume panel uses the loading
' flag to mute its handlers while lists are refilled. It also keeps origional_* snapshots of the
' point and TIN counts so that two-TIN mode can be rolled back.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mouse handler for the rotate tool. The first pick, or any right click, sets the pivot. A
    ''' later left click sets the second point, which defines the line whose new azimuth the user
    ''' types. When last is redraw, only the labels and controls below are refreshed.
    ''' </summary>
    Public Sub COGO_rotate(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As Form, ByVal last As e_last_input)
        ' COGO_cleared is raised elsewhere after a clear, so the next event starts with no pivot
        ' and no second point.
        If COGO_cleared Then
            r_anchor = -1
            r_point = -1
            COGO_cleared = False
        End If
        ' The sound is played before the lock test, so clicks ignored while locked are still
        ' heard.
        COGO_sound(pt, button)
        ' After a pivot is picked, lock_mouse stays True until RB_enter_line or reconcile_rotate
        ' clears it, so further clicks are dropped.
        If lock_mouse Then Exit Sub

        Select Case last
            Case e_last_input.redraw
            Case Else

                ' A right click always restarts the pick. So does a click made while no pivot is
                ' set.
                If button = Windows.Forms.MouseButtons.Right Or r_anchor = -1 Then
                    ' pt = -1 means the click hit no point, so the tool is reset rather than given
                    ' a pivot.
                    If pt = -1 Then
                        COGO_clear()
                        r_anchor = -1
                        r_point = -1
                        Exit Select
                    Else
                        COGO_clear()
                        r_anchor = pt
                        r_point = -1
                        ' ReDim without Preserve gives a new all-False array sized to the point
                        ' list, which drops every earlier highlight before the pivot is marked.
                        ReDim selected_points(cs_array.UBound)
                        selected_points(r_anchor) = True
                        lock_mouse = True
                    End If
                Else
                    If pt = -1 Or lock_mouse Then Exit Sub
                    If r_point = -1 Then
                        r_point = pt
                    Else
                        ' The previous second point is unmarked so that only the current pair
                        ' stays highlighted.
                        selected_points(r_point) = False
                        r_point = pt
                    End If
                    selected_points(r_anchor) = True
                    selected_points(r_point) = True
                    ' Setting UBound to 0 keeps exactly one selected line, which is redrawn as an
                    ' arrow from the pivot to the picked point.
                    sel_line_array.UBound = 0
                    sel_line_array(0).line(r_anchor, r_point, job.color.selected, line_type.P_to_P_with_arrow)
                End If
        End Select
        If r_anchor <> -1 Then
            label129.Text = cs_array(r_anchor).ToString
            GroupBox45.Visible = True
            Clear_Button.Visible = True
        End If
        ' In line mode, the value typed here is the azimuth the pivot-to-point line should end up
        ' with. translate_rotate subtracts the line's current azimuth from it to get the turn.
        If r_point <> -1 Then
            Label130.Text = "New line Azimuth"
            Angletextbox_Rotate.clear()
            Angletextbox_Rotate.Visible = True
            Angletextbox_Rotate.Focus()
            Save_Button.Text = "Rotate"
            Save_Button.Top = Clear_Button.Top
            Save_Button.Left = 110

        End If

    End Sub

    ''' <summary>
    ''' Resets the rotate panel: fills the feature list, locks the mouse, unchecks both operations
    ''' and lets reconcile_rotate disable their groups.
    ''' </summary>
    Private Sub setup_rotate()
        Dim i As Integer
        Dim ubound As Integer = 0


        ' cb_rotate_array maps a list position to a feature index. Position 0 is "All Points", and
        ' its entry is never read.
        ReDim cb_rotate_array(0)
        CB__Rotate.Items.Clear()
        CB__Rotate.Items.Add("All Points")
        ubound += 1

        ' Only aerial features are offered. For example, if features 2 and 5 are aerial, list
        ' positions 1 and 2 map to cb_rotate_array(1) = 2 and cb_rotate_array(2) = 5.
        For i = 0 To feature_array.UBound
            If feature_array(i).type = e_feature_type.aerial Then
                CB__Rotate.Items.Add(feature_array(i).name)
                ReDim Preserve cb_rotate_array(ubound)
                cb_rotate_array(ubound) = i
                ubound += 1
            End If
        Next

        CB__Rotate.Text = ""
        CB__Rotate.SelectedText = "All Points"
        lock_mouse = True
        CB_Rotate.Checked = False
        CB_Translate.Checked = False
        reconcile_rotate()
    End Sub

    ''' <summary>
    ''' Positions 0 and -1 leave feature_to_rotate unchanged. translate_rotate tests SelectedIndex
    ''' itself, so a stale value is not used for "All Points".
    ''' </summary>
    Private Sub CB__Rotate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB__Rotate.SelectedIndexChanged
        If CB__Rotate.SelectedIndex <= 0 Then
        Else
            feature_to_rotate = cb_rotate_array(CB__Rotate.SelectedIndex)
        End If

    End Sub

    Private Sub CB_Rotate_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Rotate.CheckedChanged
        reconcile_rotate()
    End Sub

    Private Sub CB_Translate_CheckedChanged(sender As Object, e As EventArgs) Handles CB_Translate.CheckedChanged
        reconcile_rotate()
    End Sub

    ''' <summary>
    ''' Enables or disables the translate and rotate groups to match the two checkboxes, and clears
    ''' the inputs of whichever operation is off.
    ''' </summary>
    Public Sub reconcile_rotate()
        If CB_Translate.Checked = True Then
            GroupBox44.Enabled = True
            Clear_Button.Visible = True
            Save_Button.Text = "Translate"
            Save_Button.Top = Clear_Button.Top
            Save_Button.Left = 110


        Else
            ' Clearing the offsets makes Val return 0 if translation is switched on again without
            ' new entries.
            TextBox22.Clear()
            TextBox23.Clear()
            TextBox24.Clear()
            GroupBox44.Enabled = False
        End If

        If CB_Rotate.Checked = True Then
            GroupBox29.Enabled = True
            ' Unlocking the mouse lets COGO_rotate accept a pivot pick.
            lock_mouse = False

        Else
            GroupBox29.Enabled = False
            ' Unchecking both radio buttons means neither angle mode is active the next time
            ' rotation is enabled.
            RB_enter_degrees.Checked = False
            RB_enter_line.Checked = False
            Angletextbox_Rotate.clear()
        End If
    End Sub

    ''' <summary>
    ''' Switches to entering a plain angle. Only the pivot is kept, so the second point, its
    ''' highlight and the arrow line are discarded.
    ''' </summary>
    Private Sub RB_enter_degrees_CheckedChanged(sender As Object, e As EventArgs) Handles RB_enter_degrees.CheckedChanged
        If RB_enter_degrees.Checked = True Then
            lock_mouse = True
            If r_point <> -1 Then selected_points(r_point) = False
            r_point = -1
            ' UBound -1 empties the selected-line list, and highlight_changed requests a redraw
            ' without the arrow.
            sel_line_array.UBound = -1


            Label130.Text = "Degrees to Rotate"
            Angletextbox_Rotate.clear()
            Angletextbox_Rotate.Visible = True
            Angletextbox_Rotate.Focus()
            Save_Button.Text = "Rotate"
            Save_Button.Top = Clear_Button.Top
            Save_Button.Left = 110
            highlight_changed = True


        End If
    End Sub

    ''' <summary>
    ''' Line mode needs a second pick, so the mouse is unlocked. The angle box stays hidden until
    ''' COGO_rotate has that point.
    ''' </summary>
    Private Sub RB_enter_line_CheckedChanged(sender As Object, e As EventArgs) Handles RB_enter_line.CheckedChanged
        If RB_enter_line.Checked = True Then
            lock_mouse = False
            Label130.Text = ""
            Angletextbox_Rotate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the Save button after the angle is entered, unless the user is switching
    ''' angle modes.
    ''' </summary>
    Private Sub Angletextbox_Rotate_Lost_Focus() Handles Angletextbox_Rotate.Lost_Focus
        If RB_enter_degrees.Focused Or RB_enter_line.Focused Then Exit Sub
        Save_Button.Focus()
    End Sub
    ''' <summary>
    ''' Runs the translation first and then the rotation, so the rotation pivots on the pivot
    ''' point's already-shifted coordinates. After that, features and TINs are refreshed. Both steps
    ''' use the same selection: every point and curve, or those of one feature.
    ''' </summary>
    Public Sub translate_rotate()
        Dim center_east, center_north, pc, pn, radius, delta_angle, current_angle, new_angle As Double
        Dim n_trans, e_trans, elev_trans As Double
        ' Val returns 0 for empty or non-numeric text, so a blank box adds nothing. For example,
        ' "10" in TextBox22 moves every selected point 10 units north.
        n_trans = Val(TextBox22.Text)
        e_trans = Val(TextBox23.Text)
        elev_trans = Val(TextBox24.Text)
        Dim i, b, bb As Integer
        Dim search_pnts() As Boolean
        Dim c_array() As Boolean
        Dim V_type As e_feature_point_type

        If CB_Translate.Checked Then

            ' The fresh arrays start all False, and only entries set below are moved.
            ReDim search_pnts(cs_array.UBound)
            ReDim c_array(cs_curves_array.UBound)

            If CB__Rotate.SelectedIndex = -1 Or CB__Rotate.SelectedIndex = 0 Then

                For i = 0 To cs_array.UBound
                    search_pnts(i) = True
                Next
                For i = 0 To cs_curves_array.UBound
                    c_array(i) = True
                Next


            Else
                ' Only section 0 of the chosen feature is walked. Point vertices mark a cs_array
                ' index, and clockwise or counter-clockwise curve vertices mark a cs_curves_array
                ' index.
                For i = 0 To feature_array(feature_to_rotate).UBound_boundrys
                    For b = 0 To feature_array(feature_to_rotate)(0)(i).UBound_points
                        V_type = feature_array(feature_to_rotate)(0)(i)(b).segment
                        If V_type = e_feature_point_type.point Then
                            search_pnts(feature_array(feature_to_rotate)(0)(i)(b).index) = True
                        ElseIf V_type = e_feature_point_type.curve_CCW Then
                            c_array(feature_array(feature_to_rotate)(0)(i)(b).index) = True
                        ElseIf V_type = e_feature_point_type.curve_CW Then
                            c_array(feature_array(feature_to_rotate)(0)(i)(b).index) = True
                        End If

                    Next
                Next

            End If
            ProgressBar2.Maximum = cs_array.UBound
            For i = 0 To cs_array.UBound
                If search_pnts(i) Then
                    ' Example: a point at north 100 with n_trans 10 ends at north 110. East and
                    ' elevation change the same way.
                    cs_array(i).north = cs_array(i).north + n_trans
                    cs_array(i).east = cs_array(i).east + e_trans
                    cs_array(i).elevation = cs_array(i).elevation + elev_trans
                End If

                ProgressBar2.Value = i
            Next

            ' The guard keeps Maximum from being set to -1 when there are no curves.
            If cs_curves_array.UBound >= 0 Then ProgressBar2.Maximum = cs_curves_array.UBound
            For i = 0 To cs_curves_array.UBound
                If c_array(i) Then
                    ' Center, PI, PC and PT all get the same offsets, so the curve's radius and
                    ' shape are unchanged.
                    cs_curves_array(i).center.north = cs_curves_array(i).center.north + n_trans
                    cs_curves_array(i).center.east = cs_curves_array(i).center.east + e_trans
                    cs_curves_array(i).center.elevation = cs_curves_array(i).center.elevation + elev_trans
                    cs_curves_array(i).pi.north = cs_curves_array(i).pi.north + n_trans
                    cs_curves_array(i).pi.east = cs_curves_array(i).pi.east + e_trans
                    cs_curves_array(i).pi.elevation = cs_curves_array(i).pi.elevation + elev_trans
                    cs_curves_array(i).pc.north = cs_curves_array(i).pc.north + n_trans
                    cs_curves_array(i).pc.east = cs_curves_array(i).pc.east + e_trans
                    cs_curves_array(i).pc.elevation = cs_curves_array(i).pc.elevation + elev_trans
                    cs_curves_array(i).pt.north = cs_curves_array(i).pt.north + n_trans
                    cs_curves_array(i).pt.east = cs_curves_array(i).pt.east + e_trans
                    cs_curves_array(i).pt.elevation = cs_curves_array(i).pt.elevation + elev_trans
                End If
                ProgressBar2.Value = i
            Next

        End If
        ProgressBar2.Value = 0
        If CB_Rotate.Checked Then

            ' The selection is rebuilt here so rotation does not depend on whether translation
            ' ran.
            ReDim search_pnts(cs_array.UBound)
            ReDim c_array(cs_curves_array.UBound)
            If CB__Rotate.SelectedIndex = -1 Or CB__Rotate.SelectedIndex = 0 Then

                For i = 0 To cs_array.UBound
                    search_pnts(i) = True
                Next
                For i = 0 To cs_curves_array.UBound
                    c_array(i) = True
                Next


            Else
                For i = 0 To feature_array(feature_to_rotate).UBound_boundrys
                    For b = 0 To feature_array(feature_to_rotate)(0)(i).UBound_points
                        V_type = feature_array(feature_to_rotate)(0)(i)(b).segment
                        If V_type = e_feature_point_type.point Then
                            search_pnts(feature_array(feature_to_rotate)(0)(i)(b).index) = True
                        ElseIf V_type = e_feature_point_type.curve_CCW Then
                            c_array(feature_array(feature_to_rotate)(0)(i)(b).index) = True
                        ElseIf V_type = e_feature_point_type.curve_CW Then
                            c_array(feature_array(feature_to_rotate)(0)(i)(b).index) = True
                        End If

                    Next
                Next

            End If
            ' In degrees mode, the typed value is the turn itself. In line mode, the turn is the
            ' typed azimuth minus the current azimuth from pivot to second point. For example, 45
            ' typed against 30 measured rotates by 15.
            If RB_enter_degrees.Checked Then
                delta_angle = Angletextbox_Rotate.degree
            Else
                cs_array.inverse.pair(r_anchor, r_point)
                delta_angle = Angletextbox_Rotate.degree - cs_array.inverse.direction
            End If
            ' A zero angle skips only the rotation itself, so the refresh below still runs after a
            ' translation.
            If delta_angle <> 0 Then

            ' Both modes need r_anchor set by COGO_rotate, because it is the pivot for every point
            ' and curve.
            center_east = cs_array(r_anchor).east
            center_north = cs_array(r_anchor).north

            For i = 0 To cs_array.UBound
                ' The pivot is skipped. It lies at zero distance and stays where it is.
                If search_pnts(i) AndAlso i <> r_anchor Then
                    cs_array.inverse.pair(r_anchor, i)
                    current_angle = cs_array.inverse.direction
                    new_angle = current_angle + delta_angle
                    ' Either shift is a whole turn, so the Sin and Cos below give the same
                    ' position.
                    Select Case new_angle

                        Case Is > 360
                            new_angle = new_angle - 360
                        Case Is < 360
                            new_angle = new_angle + 360
                    End Select


                    ' Positions use azimuth convention: east from Sin and north from Cos. For
                    ' example, a point 10 away at azimuth 0, turned by 90, lands 10 east of the
                    ' pivot. Elevations are not touched.
                    radius = cs_array.inverse.h_dist
                    cs_array(i).east = center_east + radius * Math.Sin(new_angle * Math.PI / 180)
                    cs_array(i).north = center_north + radius * Math.Cos(new_angle * Math.PI / 180)
                End If
            Next

            ' Curve points are not entries of cs_array, so their azimuth and distance from the
            ' pivot are computed from raw coordinates. Each of the four points is turned by the
            ' same delta.
            For i = 0 To cs_curves_array.UBound
                If c_array(i) Then
                    pc = cs_curves_array(i).center.east
                    pn = cs_curves_array(i).center.north
                    current_angle = xy_xy_to_angle(center_east, center_north, pc, pn)
                    new_angle = current_angle + delta_angle

                    Select Case new_angle
                        Case Is > 360
                            new_angle = new_angle - 360
                        Case Is < 360
                            new_angle = new_angle + 360
                    End Select


                    radius = Math.Sqrt(((center_east - pc) ^ 2) + ((center_north - pn) ^ 2))

                    cs_curves_array(i).center.east = center_east + radius * Math.Sin(new_angle * Math.PI / 180)
                    cs_curves_array(i).center.north = center_north + radius * Math.Cos(new_angle * Math.PI / 180)


                    pc = cs_curves_array(i).pc.east
                    pn = cs_curves_array(i).pc.north
                    current_angle = xy_xy_to_angle(center_east, center_north, pc, pn)
                    new_angle = current_angle + delta_angle

                    Select Case new_angle
                        Case Is > 360
                            new_angle = new_angle - 360
                        Case Is < 360
                            new_angle = new_angle + 360
                    End Select

                    radius = Math.Sqrt(((center_east - pc) ^ 2) + ((center_north - pn) ^ 2))

                    cs_curves_array(i).pc.east = center_east + radius * Math.Sin(new_angle * Math.PI / 180)
                    cs_curves_array(i).pc.north = center_north + radius * Math.Cos(new_angle * Math.PI / 180)

                    pc = cs_curves_array(i).pt.east
                    pn = cs_curves_array(i).pt.north
                    current_angle = xy_xy_to_angle(center_east, center_north, pc, pn)
                    new_angle = current_angle + delta_angle

                    Select Case new_angle
                        Case Is > 360
                            new_angle = new_angle - 360
                        Case Is < 360
                            new_angle = new_angle + 360
                    End Select

                    radius = Math.Sqrt(((center_east - pc) ^ 2) + ((center_north - pn) ^ 2))

                    cs_curves_array(i).pt.east = center_east + radius * Math.Sin(new_angle * Math.PI / 180)
                    cs_curves_array(i).pt.north = center_north + radius * Math.Cos(new_angle * Math.PI / 180)

                    pc = cs_curves_array(i).pi.east
                    pn = cs_curves_array(i).pi.north
                    current_angle = xy_xy_to_angle(center_east, center_north, pc, pn)
                    new_angle = current_angle + delta_angle

                    Select Case new_angle
                        Case Is > 360
                            new_angle = new_angle - 360
                        Case Is < 360
                            new_angle = new_angle + 360
                    End Select

                    radius = Math.Sqrt(((center_east - pc) ^ 2) + ((center_north - pn) ^ 2))

                    cs_curves_array(i).pi.east = center_east + radius * Math.Sin(new_angle * Math.PI / 180)
                    cs_curves_array(i).pi.north = center_north + radius * Math.Cos(new_angle * Math.PI / 180)

                End If
            Next

            End If
        End If

        ' Feature and TIN refresh runs only when a single feature was chosen. Even then, it loops
        ' over every feature and every TIN.
        If CB__Rotate.SelectedIndex = -1 Or CB__Rotate.SelectedIndex = 0 Then Exit Sub
        If feature_array.UBound >= 0 Then ProgressBar2.Maximum = feature_array.UBound
        For i = 0 To feature_array.UBound
            For bb = 0 To feature_array(i).UBound_sections
                For b = 0 To feature_array(i).UBound_boundrys
                    ' Boundaries that cannot be normalized get perimeter and area set to 0 instead
                    ' of keeping values from before the move.
                    If Edit_dialog.ok_to_normalize_points(i, bb, b) Then
                        Edit_dialog.calc_boundry_perimeter(i, bb, b)
                        If Edit_dialog.ok_to_calculate_area(i, bb, b) Then
                            Edit_dialog.calc_boundry_area(i, bb, b)
                        End If
                    Else
                        feature_array(i)(bb)(b).perimeter = 0
                        feature_array(i)(bb)(b).area = 0
                    End If
                Next
            Next
            ProgressBar2.Value = i
        Next
        If TIN_array.UBound >= 0 Then ProgressBar2.Maximum = TIN_array.UBound
        ' If no editor is open, a temporary one does the retriangulation. It is then disposed and
        ' set back to Nothing so later code still sees no editor.
        If feature_editor_form Is Nothing Then
            feature_editor_form = New Feature_Editor
            For i = 0 To TIN_array.UBound
                feature_editor_form.setup_and_retriangulate(i)
                ProgressBar2.Value = i
            Next

            feature_editor_form.Dispose()
            feature_editor_form = Nothing
        Else
            For i = 0 To TIN_array.UBound
                feature_editor_form.setup_and_retriangulate(i)
                ProgressBar2.Value = i
            Next
        End If
        ProgressBar2.Value = 0


    End Sub

    ''' <summary>
    ''' Refills the TIN lists for the volume panel. The loading flag keeps the combo and radio
    ''' handlers from reacting while items change.
    ''' </summary>
    Public Sub init_calc_TIN()
        Dim i As Integer
        loading = True
        If TIN_in_use = False Then
            RB_single_TIN.Enabled = True
            GroupBox36.Visible = False
            GroupBox37.Visible = False
            CB_single_TIN.Items.Clear()
            CB_single_TIN.Text = ""
            ' Items are added in TIN_array order, so a list position equals a TIN index.
            ' TIN_calc_plane relies on this.
            For i = 0 To TIN_array.UBound
                CB_single_TIN.Items.Add(TIN_array(i).name)
            Next

        End If
        ' A difference needs two surfaces, so two-TIN mode is offered only when TIN_array holds at
        ' least two entries (UBound of 1 or more).
        If TIN_array.UBound < 1 Then
            RB_two_TIN.Checked = False
            RB_two_TIN.Enabled = False
            GroupBox37.Visible = False
        Else
            RB_two_TIN.Enabled = True
            CB_diff_TIN.Items.Clear()
            CB_diff_TIN.Text = ""
            CB_Base_TIN.Items.Clear()
            CB_Base_TIN.Text = ""
            For i = 0 To TIN_array.UBound
                CB_Base_TIN.Items.Add(TIN_array(i).name)
            Next

        End If
        loading = False
    End Sub

    Private Sub RB_single_TIN_CheckedChanged(sender As Object, e As EventArgs) Handles RB_single_TIN.CheckedChanged
        If loading Then Exit Sub

        ' Only feet get unit labels. Meters leave them as they were.
        If RB_single_TIN.Checked Then
            Select Case job.units
                Case e_unittype.Feet
                    Label151.Text = "cu feet"
                    Label152.Text = "cu yds"
                    Label153.Text = "cu feet"
                    Label154.Text = "cu yds"
                Case e_unittype.Meters
            End Select
            ' Leaving two-TIN mode restores file status, point count, next number and TIN count
            ' saved by RB_two_TIN. This drops any points and TINs added since, then reloads the
            ' TINs.
            If double_TIN_in_use Then
                file_status = origional_file_status
                double_TIN_in_use = False
                CB_Base_TIN.Text = ""
                CB_diff_TIN.Text = ""
                cs_array.UBound = origional_point_ub
                job.next_number = origional_NN
                If high_light_points Is Nothing Then
                Else
                    ' The highlight array is rebuilt at the restored size only if it exists, which
                    ' clears its flags.
                    ReDim high_light_points(origional_point_ub)
                End If
                TIN_array.UBound = origional_TIN_ub
                TIN_info_array.UBound = origional_TIN_ub
                load_TINs()
                ' Preserve keeps selections for TINs that survive the rollback.
                ReDim Preserve selected_TINs(origional_TIN_ub)
                TIN_selected_changed = True
                point_changed = True


            End If
            TextBox_TIN_elev.Clear()


            Label155.Text = ""
            Label156.Text = ""
            Label157.Text = ""
            Label158.Text = ""
            Label160.Text = ""
            Label184.Text = ""
            GroupBox36.Visible = True
            GroupBox37.Visible = False
        End If
    End Sub

    Private Sub RB_two_TIN_CheckedChanged(sender As Object, e As EventArgs) Handles RB_two_TIN.CheckedChanged
        If loading Then Exit Sub
        If RB_two_TIN.Checked Then
            ' Snapshots the counts and status that RB_single_TIN and CB_diff_TIN roll back to,
            ' before any two-TIN work adds points or TINs.
            double_TIN_in_use = True
            origional_point_ub = cs_array.UBound
            origional_TIN_ub = TIN_array.UBound
            origional_NN = job.next_number
            origional_file_status = file_status
            Select Case job.units
                Case e_unittype.Feet
                    Label163.Text = "cu feet"
                    Label164.Text = "cu yds"
                    Label166.Text = "cu feet"
                    Label167.Text = "cu yds"
                Case e_unittype.Meters

            End Select
            GroupBox36.Visible = False
            ' The two-TIN group takes the single-TIN group's place on the panel.
            GroupBox37.Top = GroupBox36.Top
            GroupBox37.Left = GroupBox36.Left
            Label168.Text = ""
            Label169.Text = ""
            Label170.Text = ""
            Label171.Text = ""


            GroupBox37.Visible = True
        End If
    End Sub

    Private Sub CB_single_TIN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_single_TIN.SelectedIndexChanged
        If loading Then Exit Sub

        ' Shows the selected TIN's projected and surface areas, then recomputes volumes for the
        ' elevation already typed.
        Label160.Text = Format(tin_projected_area(), "#." & job.dec_string)
        Label184.Text = Format(tin_area(), "#." & job.dec_string)
        TextBox_TIN_elev.Focus()
        TIN_calc_plane()


    End Sub

    ''' <summary>
    ''' The difference list holds every TIN except the base. This shifts positions: with 3 TINs and
    ''' base 1, the list holds TIN 0 and TIN 2 at positions 0 and 1.
    ''' </summary>
    Private Sub CB_Base_TIN_TextChanged(sender As Object, e As EventArgs) Handles CB_Base_TIN.TextChanged
        If loading Then Exit Sub
        CB_diff_TIN.Items.Clear()
        CB_diff_TIN.Text = ""
        For i = 0 To TIN_array.UBound
            If i <> CB_Base_TIN.SelectedIndex Then CB_diff_TIN.Items.Add(TIN_array(i).name)
        Next
        Label168.Text = ""
        Label169.Text = ""
        Label170.Text = ""
        Label171.Text = ""

    End Sub

    Private Sub CB_diff_TIN_TextChanged(sender As Object, e As EventArgs) Handles CB_diff_TIN.TextChanged
        If loading Then Exit Sub
        ' Each new pick first rolls back to the snapshot, so repeated choices do not pile up added
        ' points or TINs.
        If double_TIN_in_use Then
            cs_array.UBound = origional_point_ub

            If high_light_points Is Nothing Then
            Else
                ReDim high_light_points(origional_point_ub)
            End If
            TIN_array.UBound = origional_TIN_ub
            TIN_info_array.UBound = origional_TIN_ub
            load_TINs()
            ReDim Preserve selected_TINs(origional_TIN_ub)
            TIN_selected_changed = True
        End If
        Label168.Text = ""
        Label169.Text = ""
        Label170.Text = ""
        Label171.Text = ""

        ' The rest of the work happens in Timer3's Tick, after this event has returned.
        Timer3.Interval = 2

        Timer3.Start()

    End Sub

    Private Sub TextBox_TIN_elev_TextChanged(sender As Object, e As EventArgs) Handles TextBox_TIN_elev.TextChanged
        If loading Then Exit Sub
        TIN_calc_plane()
    End Sub

    ''' <summary>
    ''' Sums cut (surface above the plane) and fill (surface below it) over the selected TIN's
    ''' triangles, using each triangle's plan area and vertex elevations. Results are shown only for
    ''' feet.
    ''' </summary>
    Sub TIN_calc_plane()
        Dim k, i, p1, p2, p3 As Integer
        Dim area, poly_area As Double
        Dim base, cut_vol, fill_vol As Double
        Dim cut, fill As Double
        Dim elev As Double
        Dim j0, j1, j2 As Double
        Dim selected_TIN_number As Integer = -1
        elev = Val(TextBox_TIN_elev.Text)
        ' With an empty box, both volumes stay 0 and the labels show zero.
        If TextBox_TIN_elev.Text.Length = 0 Then
            cut_vol = 0
            fill_vol = 0
        Else
            ' The TIN is found by matching the combo text. The last match wins, and its position
            ' is the TIN index.
            For i = 0 To CB_single_TIN.Items.Count - 1
                If CB_single_TIN.Text = CB_single_TIN.Items(i).ToString Then selected_TIN_number = i
            Next
            ' With no matching name, the method returns before the labels are touched.
            If selected_TIN_number = -1 Then Exit Sub

            For k = 0 To TIN_info_array(selected_TIN_number).Ubound_triangle

                ' Triangles not flagged as needed add nothing.
                If TIN_info_array(selected_TIN_number).get_triangle(k).needed Then

                    p1 = TIN_array(selected_TIN_number)(TIN_info_array(selected_TIN_number).get_triangle(k).vertex_0)
                    p2 = TIN_array(selected_TIN_number)(TIN_info_array(selected_TIN_number).get_triangle(k).vertex_1)
                    p3 = TIN_array(selected_TIN_number)(TIN_info_array(selected_TIN_number).get_triangle(k).vertex_2)

                    j0 = cs_array(p1).elevation
                    j1 = cs_array(p2).elevation
                    j2 = cs_array(p3).elevation
                    ' Whole triangle on or below the plane. The volume is plan area times the
                    ' plane height over the mean vertex elevation. Example: area 100, vertices 10,
                    ' 11 and 12, plane 15 gives mean 11 and fill 400.
                    If elev >= j0 And elev >= j1 And elev >= j2 Then
                        area = triangle_area_points(cs_array(p1).east, cs_array(p1).north, cs_array(p2).east, cs_array(p2).north, cs_array(p3).east, cs_array(p3).north)
                        fill = Math.Abs(area * (elev - (j0 + j1 + j2) / 3))
                        fill_vol += fill

                    ElseIf elev <= j0 And elev <= j1 And elev <= j2 Then
                        area = triangle_area_points(cs_array(p1).east, cs_array(p1).north, cs_array(p2).east, cs_array(p2).north, cs_array(p3).east, cs_array(p3).north)
                        fill = Math.Abs(area * (elev - (j0 + j1 + j2) / 3))
                        cut_vol += fill


                    Else
                        'Now there is a pyramidal prism sticking up from the triangle.  We have two sides, now we need the angle at the apex
                        'If one of the vertexes is at the same elevation as the plane,  the area is in the form of a triangle, not a pyramid
                        poly_area = triangle_area_points(cs_array(p1).east, cs_array(p1).north, cs_array(p2).east, cs_array(p2).north, cs_array(p3).east, cs_array(p3).north)
                        cut = 0
                        fill = 0

                        ' Split triangle with one vertex above the plane. sub_area is given that
                        ' vertex first so it can cut edges 0-1 and 0-2. cut is the pyramid over
                        ' the small triangle that rises above the plane. "area" holds the net
                        ' volume below the plane here, and fill is that plus cut.
                        If j0 > elev And j1 <= elev And j2 <= elev Then

                            base = sub_area(selected_TIN_number, k, 0, 1, 2, elev)
                            cut = Math.Abs(base * ((j0 - elev) / 3))
                            area = Math.Abs(poly_area) * (elev - (j0 + j1 + j2) / 3)
                            fill = area + cut

                        ElseIf j1 > elev And (j0 <= elev And j2 <= elev) Then
                            ' Same as the first split case, with vertex 1 above the plane and
                            ' passed first to sub_area.
                            base = sub_area(selected_TIN_number, k, 1, 0, 2, elev)
                            cut = Math.Abs(base * ((j1 - elev) / 3))
                            area = Math.Abs(poly_area) * (elev - (j0 + j1 + j2) / 3)
                            fill = area + cut

                        ElseIf j2 > elev And (j0 <= elev And j1 <= elev) Then
                            ' Same as the first split case, with vertex 2 above the plane.
                            base = sub_area(selected_TIN_number, k, 2, 0, 1, elev)
                            cut = Math.Abs(base * ((j2 - elev) / 3))
                            area = Math.Abs(poly_area) * (elev - (j0 + j1 + j2) / 3)
                            fill = area + cut

                        ElseIf j0 < elev And j1 >= elev And j2 >= elev Then

                            ' One vertex below the plane. base is the small triangle under it. The
                            ' first fill value estimates the part of the prism above the low
                            ' vertex that lies under the plane. Cut is the whole prism above the
                            ' low vertex minus that part. Fill is then replaced by the pyramid
                            ' under the plane, base times depth over 3.
                            base = sub_area(selected_TIN_number, k, 0, 1, 2, elev)
                            fill = Math.Abs(base * ((elev - j0) * 2 / 3))
                            fill = fill + (poly_area - base) * (elev - j0)
                            area = Math.Abs(poly_area * (((j1 - j0) + (j2 - j0)) / 3))
                            cut = area - fill
                            fill = Math.Abs(base * ((elev - j0) / 3))

                        ElseIf j1 < elev And (j0 >= elev And j2 >= elev) Then
                            ' As above, with vertex 1 as the low vertex.
                            base = sub_area(selected_TIN_number, k, 1, 0, 2, elev)
                            fill = Math.Abs(base * ((elev - j1) * 2 / 3))
                            fill = fill + (poly_area - base) * (elev - j1)
                            area = Math.Abs(poly_area * (((j0 - j1) + (j2 - j1)) / 3))
                            cut = area - fill
                            fill = Math.Abs(base * ((elev - j1) / 3))

                        ElseIf j2 < elev And (j0 >= elev And j1 >= elev) Then
                            ' As above, with vertex 2 as the low vertex.
                            base = sub_area(selected_TIN_number, k, 2, 0, 1, elev)
                            fill = Math.Abs(base * ((elev - j2) * 2 / 3))
                            fill = fill + (poly_area - base) * (elev - j2)
                            area = Math.Abs(poly_area * (((j0 - j2) + (j1 - j2)) / 3))
                            cut = area - fill
                            fill = Math.Abs(base * ((elev - j2) / 3))

                        End If
                        ' A vertex exactly at the plane falls on the side of the <= or >= test it
                        ' meets. Triangles that match none of the six cases add the zeros set
                        ' above.
                        cut_vol += cut
                        fill_vol += fill

                    End If


                End If
            Next
        End If

        Select Case job.units
            Case e_unittype.Feet
                Label151.Text = "cu feet"
                Label152.Text = "cu yds"
                Label153.Text = "cu feet"
                Label154.Text = "cu yds"
                Label155.Text = Format(cut_vol, "#,###." & job.dec_string)
                ' There are 27 cubic feet in a cubic yard. For example, 270 cu ft shows as 10 cu
                ' yds.
                Label156.Text = Format(cut_vol / 27, "#,###." & job.dec_string)
                Label157.Text = Format(fill_vol, "#,###." & job.dec_string)
                Label158.Text = Format(fill_vol / 27, "#,###." & job.dec_string)


            ' No labels are set for meters, so earlier values stay on screen.
            Case e_unittype.Meters
        End Select

    End Sub

    ''' <summary>
    ''' Returns the plan area of the small triangle formed by vertex0 and the two points where edges
    ''' vertex0-vertex1 and vertex0-vertex2 cross elevation elev. vertex0, vertex1 and vertex2 are
    ''' positions 0 to 2 in the triangle, not point numbers. vertex0 must differ in elevation from
    ''' the other two, which the strict tests in TIN_calc_plane ensure.
    ''' </summary>
    Function sub_area(ByVal s_tin As Integer, ByVal index As Integer, ByVal vertex0 As Integer, ByVal vertex1 As Integer, ByVal vertex2 As Integer, ByVal elev As Double) As Double
        Dim vert(2) As Main.dVertex
        Dim d01 As Double
        Dim d02 As Double
        Dim d01a As Double
        Dim d02a As Double
        Dim p0 As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim x2 As Double
        Dim y2 As Double
        Dim x3 As Double
        Dim y3 As Double
        p0 = TIN_array(s_tin)(TIN_info_array(s_tin).get_triangle(index).vertex_0)
        p1 = TIN_array(s_tin)(TIN_info_array(s_tin).get_triangle(index).vertex_1)
        p2 = TIN_array(s_tin)(TIN_info_array(s_tin).get_triangle(index).vertex_2)

        vert(0).x = cs_array(p0).east
        vert(0).y = cs_array(p0).north
        vert(0).z = cs_array(p0).elevation

        vert(1).x = cs_array(p1).east
        vert(1).y = cs_array(p1).north
        vert(1).z = cs_array(p1).elevation

        vert(2).x = cs_array(p2).east
        vert(2).y = cs_array(p2).north
        vert(2).z = cs_array(p2).elevation

        ' Fraction of the edge from vertex0 at which the plane is met. Example: z0 = 12, z1 = 8,
        ' elev = 10 gives 0.5. On an edge 20 long in plan, that puts the crossing 10 from vertex0.
        d01 = (vert(vertex0).z - elev) / (vert(vertex0).z - vert(vertex1).z)
        ' d_percent holds the fraction for edge 0-1 only. The fraction for edge 0-2 is not stored.
        d_percent = d01
        d01 = d01 * Math.Sqrt((vert(vertex0).x - vert(vertex1).x) ^ 2 + (vert(vertex0).y - vert(vertex1).y) ^ 2)
        ' The azimuth is turned to radians, then east is taken from Sin and north from Cos,
        ' matching the rotation code.
        d01a = xy_xy_to_angle(vert(vertex0).x, vert(vertex0).y, vert(vertex1).x, vert(vertex1).y)

        d01a = d01a * Math.PI / 180
        x2 = vert(vertex0).x + Math.Sin(d01a) * d01
        y2 = vert(vertex0).y + Math.Cos(d01a) * d01
        ' The two crossing points are also left in prism1_* and prism2_* for other code.
        prism1_x = x2
        prism1_y = y2
        ' The same interpolation as for edge 0-1, applied to edge vertex0-vertex2.
        d02 = (vert(vertex0).z - elev) / (vert(vertex0).z - vert(vertex2).z)
        d02 = d02 * Math.Sqrt((vert(vertex0).x - vert(vertex2).x) ^ 2 + (vert(vertex0).y - vert(vertex2).y) ^ 2)
        d02a = xy_xy_to_angle(vert(vertex0).x, vert(vertex0).y, vert(vertex2).x, vert(vertex2).y)

        d02a = d02a * Math.PI / 180
        x3 = vert(vertex0).x + Math.Sin(d02a) * d02
        y3 = vert(vertex0).y + Math.Cos(d02a) * d02
        prism2_x = x3
        prism2_y = y3
        Return triangle_area_points(vert(vertex0).x, vert(vertex0).y, x2, y2, x3, y3)
    End Function

End Class
