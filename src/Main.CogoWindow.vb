' Switches the form between its COGO tools, keeping one shared set of flags consistent with which
' tool is active. COGO_window first wipes the previous tool's results through COGO_clear. It then
' places and shows the group box for the mode held in COGO, sets the help keyword, and hides and
' unchecks the panel, menu item and toolbar button of every other mode. The Clear button re-runs
' that same path. COGO_refresh replays the last point click into the current tool so its results
' redraw. Shared flags include TIN_in_use, double_TIN_in_use, cut_fill_in_use, lock_mouse and
' COGO_cleared.
Imports System.Math
Imports System.Drawing.Bitmap
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the COGO panel for the current value of COGO. The order matters: clearing runs
    ''' before any panel is shown, and the trailing hide-everything-else block runs after the
    ''' Select. Only the panel chosen in the Select survives that block.
    ''' </summary>
    Sub COGO_window()
        ' While COGO_cleared stays True, COGO_refresh skips its replay for every form except the
        ' job editor, so stale results are not redrawn into the freshly cleared panel.
        COGO_cleared = True
        ' COGO_clear reads the new COGO value and the current TIN flags. For example, it sets
        ' lock_mouse True for curve and dimension, and it keeps the Clear button and TIN radio
        ' buttons when TIN_in_use is still True.
        COGO_clear()
        ' COGO_profile_changed reads this flag to choose which clicked_point call it makes for the
        ' profile view.
        allow_temp_mouse_points = False
        Select Case COGO
            ' The none case unchecks the paired menu items and toolbar buttons directly. The
            ' multiple comments tool has only a menu item, and the TIN volume and cut/fill items
            ' are left to the trailing block.
            Case e_cogo.none
                menu_Inverse.Checked = False
                TB_Inverse.Checked = False
                menu_Point_Line.Checked = False
                TB_Point_Line.Checked = False
                menu_Point_Plane.Checked = False
                TB_Point_Plane.Checked = False
                menu_Angle.Checked = False
                TB_Angle.Checked = False
                menu_M_Distance.Checked = False
                TB_M_Distance.Checked = False
                menu_Area.Checked = False
                TB_Area.Checked = False
                menu_Intersection.Checked = False
                TB_Intersection.Checked = False
                menu_Parallel.Checked = False
                TB_Parallel.Checked = False
                menu_Point_2_Points.Checked = False
                TB_Point_2_Points.Checked = False
                menu_Point_at_Elevation.Checked = False
                TB_Point_at_Elevation.Checked = False
                menu_Point_at_interval.Checked = False
                TB_Point_at_Interval.Checked = False
                menu_Point.Checked = False
                TB_Point.Checked = False
                menu_Edit_Comments.Checked = False
                TB_Comment.Checked = False
                menu_MultipleComments.Checked = False
                menu_Transverse.Checked = False
                TB_Transverse.Checked = False
                menu_Curve.Checked = False
                TB_Curve.Checked = False
                menu_Rotate.Checked = False
                TB_Rotate.Checked = False
                menu_Dimension.Checked = False
                TB_Dimension.Checked = False
                menu_AngleDimension.Checked = False
                TB_Dim_Angle.Checked = False
                menu_Dim_Text.Checked = False
                TB_Dim_Text.Checked = False
                menu_North_Arrow.Checked = False
                TB_Dim_North.Checked = False
                ' COGO_view_needed is False only for the none mode; every other case sets it True.
                COGO_view_needed = False
            Case e_cogo.inverse
                ' Ordinary tools clear TIN_in_use so that the trailing block hides the TIN volume
                ' panel and resets double_TIN_in_use.
                TIN_in_use = False
                COGO_view_needed = True
                ' Every panel is anchored at (13, 37), and Clear_Button sits 5 pixels below the
                ' panel's bottom edge. Example: Inverse with Top 37 and Height 240 puts
                ' Clear_Button.Top at 282.
                GroupBox2.Left = 13
                GroupBox2.Top = 37
                ' The height is set back to 240 before the Clear button is placed. COGO_clear also
                ' resets GroupBox2 to 240, so a panel that grew during a previous use starts from
                ' its default size.
                GroupBox2.Height = 240
                GroupBox2.Text = "Inverse"
                GroupBox2.Visible = True
                Clear_Button.Top = GroupBox2.Top + GroupBox2.Height + 5
            Case e_cogo.distance_to_line
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox3.Left = 13
                GroupBox3.Top = 37
                GroupBox3.Text = "Distance of Point to Line"
                GroupBox3.Visible = True
                Clear_Button.Top = GroupBox3.Top + GroupBox3.Height + 5
            Case e_cogo.distance_to_plane
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox4.Left = 13
                GroupBox4.Top = 37
                GroupBox4.Text = "Distance from Point to Plane"
                GroupBox4.Visible = True
                Clear_Button.Top = GroupBox4.Top + GroupBox4.Height + 5
            Case e_cogo.angle
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox5.Left = 13
                GroupBox5.Top = 37
                GroupBox5.Text = "Angle between Points"
                GroupBox5.Visible = True
                Clear_Button.Top = GroupBox5.Top + GroupBox5.Height + 5
            Case e_cogo.multiple_distance
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox30.Left = 13
                GroupBox30.Top = 37
                GroupBox30.Text = "Cumulative distance"
                GroupBox30.Visible = True
                Clear_Button.Top = GroupBox30.Top + GroupBox30.Height + 5
                ' The point-selection option is preselected, as the area tool does with RB_Points.
                RB_Points_M.Checked = True
            Case e_cogo.area
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox6.Left = 13
                GroupBox6.Top = 37
                GroupBox6.Text = "Area inside the boundry"
                GroupBox6.Visible = True
                Clear_Button.Top = GroupBox6.Top + GroupBox6.Height + 5
                RB_Points.Checked = True
            Case e_cogo.intersection
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox8.Left = 13
                GroupBox8.Top = 37
                GroupBox8.Text = "Intersection of 2 lines"
                GroupBox8.Visible = True
                Clear_Button.Top = GroupBox8.Top + GroupBox8.Height + 5
            Case e_cogo.parallel
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox9.Left = 13
                GroupBox9.Top = 37
                GroupBox9.Text = "Create parallel line"
                GroupBox9.Visible = True
                Clear_Button.Top = GroupBox9.Top + GroupBox9.Height + 5
            Case e_cogo.d_2_points
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox12.Left = 13
                GroupBox12.Top = 37
                GroupBox12.Text = "New Point - Knowing Two Points"
                GroupBox12.Visible = True
                Clear_Button.Top = GroupBox12.Top + GroupBox12.Height + 5
            Case e_cogo.point_at_elevation
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox32.Left = 13
                GroupBox32.Top = 37
                GroupBox32.Text = "New Point on line at elevation"
                GroupBox32.Visible = True
                Clear_Button.Top = GroupBox32.Top + GroupBox32.Height + 5
            Case e_cogo.point_at_interval
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox38.Left = 13
                GroupBox38.Top = 37
                GroupBox38.Text = "New Points at an Interval"
                GroupBox38.Visible = True
                Clear_Button.Top = GroupBox38.Top + GroupBox38.Height + 5
            Case e_cogo.point
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox15.Left = 13
                GroupBox15.Top = 37
                GroupBox15.Text = "Edit a Point"
                GroupBox15.Visible = True
                Clear_Button.Top = GroupBox15.Top + GroupBox15.Height + 5
            Case e_cogo.comments
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox33.Left = 13
                GroupBox33.Top = 37
                GroupBox33.Text = "Edit Comments"
                GroupBox33.Visible = True
                Clear_Button.Top = GroupBox33.Top + GroupBox33.Height + 5
            Case e_cogo.multiple_comments
                TIN_in_use = False
                COGO_view_needed = True
                ' This panel keeps its designer text.
                GroupBox42.Left = 13
                GroupBox42.Top = 37
                GroupBox42.Visible = True
                Clear_Button.Top = GroupBox42.Top + GroupBox42.Height + 5
            Case e_cogo.transverse
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox16.Left = 13
                GroupBox16.Top = 37
                GroupBox16.Text = "Transverse"
                ' The height is fixed at 365 before the Clear button position is computed from it,
                ' so the button lands just below the enlarged panel.
                GroupBox16.Height = 365
                GroupBox16.Visible = True
                Clear_Button.Top = GroupBox16.Top + GroupBox16.Height + 5
            Case e_cogo.curve
                TIN_in_use = False
                COGO_view_needed = True
                curve_clear()
                GroupBox22.Left = 13
                GroupBox22.Top = 37
                GroupBox22.Text = "Curve"
                ' The panel ends 6 pixels below GroupBox27. Example: with GroupBox27.Top 300 and
                ' Height 40, the panel is 346 high and Clear_Button.Top becomes 37 + 346 + 5 =
                ' 388.
                GroupBox22.Height = GroupBox27.Top + GroupBox27.Height + 6 ' the Name box is the last
                GroupBox22.Visible = True
                Clear_Button.Top = GroupBox22.Top + GroupBox22.Height + 5
            Case e_cogo.rotate
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox28.Left = 13
                GroupBox28.Top = 37
                GroupBox28.Text = "Rotate / Translate Points"
                ' setup_rotate runs before the panel is made visible and before the Clear button
                ' is placed from the panel's height.
                setup_rotate()
                GroupBox28.Visible = True
                Clear_Button.Top = GroupBox28.Top + GroupBox28.Height + 5
            Case e_cogo.tin_vol
                COGO_view_needed = True
                ' Guarded by TIN_in_use, so re-selecting TIN volume while a calculation is active
                ' neither re-runs init_calc_TIN nor moves the panel. Clear_Button is forced
                ' visible here because COGO_clear hides it whenever TIN_in_use is False and no
                ' double TIN is in use.
                If TIN_in_use = False Then
                    init_calc_TIN()
                    GroupBox34.Left = 13
                    GroupBox34.Top = 37
                    GroupBox34.Text = "TIN volume"
                    GroupBox34.Visible = True
                    Clear_Button.Top = GroupBox34.Top + GroupBox34.Height + 5
                    Clear_Button.Visible = True
                    TIN_in_use = True
                End If
            Case e_cogo.tin_cut_fill
                COGO_view_needed = True
                ' Same guard as TIN volume, using cut_fill_in_use. The trailing block resets that
                ' flag whenever another mode is chosen, so coming back later runs init_cut_fill
                ' again.
                If cut_fill_in_use = False Then
                    init_cut_fill()
                    GroupBox40.Left = 13
                    GroupBox40.Top = 37
                    GroupBox40.Text = "TIN Cut and Fill"
                    GroupBox40.Visible = True
                    Clear_Button.Top = GroupBox40.Top + GroupBox40.Height + 5
                    Clear_Button.Visible = True
                    cut_fill_in_use = True
                End If
            Case e_cogo.dimension
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox46.Left = 13
                GroupBox46.Top = 37
                GroupBox46.Text = "Dimension"
                GroupBox46.Visible = True
                Clear_Button.Top = GroupBox46.Top + GroupBox46.Height + 5
                ' lock_mouse is set True here. COGO_clear sets it only for curve and dimension, so
                ' angular and text dimensions rely on their own assignments. COGO_sound plays the
                ' missed-click sound for non-right clicks while it is True.
                lock_mouse = True
            Case e_cogo.angle_dimension
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox50.Left = 13
                GroupBox50.Top = 37
                GroupBox50.Text = "Angular Dimension"
                GroupBox50.Visible = True
                Clear_Button.Top = GroupBox50.Top + GroupBox50.Height + 5
                lock_mouse = True

            Case e_cogo.text_dimension
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox53.Left = 13
                GroupBox53.Top = 37
                GroupBox53.Text = "Text Annotation"
                GroupBox53.Visible = True
                Clear_Button.Top = GroupBox53.Top + GroupBox53.Height + 5
                lock_mouse = True

            Case e_cogo.north_dimension
                TIN_in_use = False
                COGO_view_needed = True
                GroupBox55.Left = 13
                GroupBox55.Top = 37
                GroupBox55.Text = "North Arrow"
                GroupBox55.Visible = True
                Clear_Button.Top = GroupBox55.Top + GroupBox55.Height + 5
                ' The North Arrow case leaves lock_mouse as COGO_clear left it, which is False for
                ' this mode.
                set_North_Arrow_properties()
        End Select
        ' The help keyword is set before set_COGO_and_navigate runs.
        COGO_set_help()
        set_COGO_and_navigate()

        'restore cogo box and text boxes
        If COGO <> e_cogo.inverse Then
            menu_Inverse.Checked = False
            TB_Inverse.Checked = False
            GroupBox2.Visible = False
        End If
        If COGO <> e_cogo.distance_to_line Then
            menu_Point_Line.Checked = False
            TB_Point_Line.Checked = False
            GroupBox3.Visible = False
        End If
        If COGO <> e_cogo.distance_to_plane Then
            menu_Point_Plane.Checked = False
            TB_Point_Plane.Checked = False
            GroupBox4.Visible = False
        End If
        If COGO <> e_cogo.angle Then
            menu_Angle.Checked = False
            TB_Angle.Checked = False
            GroupBox5.Visible = False
        End If
        If COGO <> e_cogo.multiple_distance Then
            menu_M_Distance.Checked = False
            TB_M_Distance.Checked = False
            GroupBox30.Visible = False
        End If
        If COGO <> e_cogo.area Then
            menu_Area.Checked = False
            TB_Area.Checked = False
            GroupBox6.Visible = False
        End If
        If COGO <> e_cogo.intersection Then
            menu_Intersection.Checked = False
            TB_Intersection.Checked = False
            GroupBox8.Visible = False
            ' Save_Button is parked at Left 600 in the intersection, parallel and multiple
            ' comments branches, as in COGO_clear. At least two of these three conditions hold for
            ' any mode, so it ends at 600 every time.
            Save_Button.Left = 600
        End If
        If COGO <> e_cogo.parallel Then
            menu_Parallel.Checked = False
            TB_Parallel.Checked = False
            GroupBox9.Visible = False
            Save_Button.Left = 600
        End If
        If COGO <> e_cogo.d_2_points Then
            menu_Point_2_Points.Checked = False
            TB_Point_2_Points.Checked = False
            GroupBox12.Visible = False
        End If
        If COGO <> e_cogo.point_at_elevation Then
            menu_Point_at_Elevation.Checked = False
            TB_Point_at_Elevation.Checked = False
            GroupBox32.Visible = False
        End If
        If COGO <> e_cogo.point_at_interval Then
            menu_Point_at_interval.Checked = False
            TB_Point_at_Interval.Checked = False
            GroupBox38.Visible = False
        End If
        If COGO <> e_cogo.point Then
            menu_Point.Checked = False
            TB_Point.Checked = False
            GroupBox15.Visible = False
        End If
        If COGO <> e_cogo.comments Then
            menu_Edit_Comments.Checked = False
            TB_Comment.Checked = False
            GroupBox33.Visible = False
        End If
        If COGO <> e_cogo.multiple_comments Then
            menu_MultipleComments.Checked = False
            GroupBox42.Visible = False
            Save_Button.Left = 600
        End If
        If COGO <> e_cogo.transverse Then
            menu_Transverse.Checked = False
            TB_Transverse.Checked = False
            GroupBox16.Visible = False
        End If
        ' Curve is handled the other way round: when it is current, lock_mouse is set True, and
        ' only for other modes are its controls reset.
        If COGO = e_cogo.curve Then
            lock_mouse = True
        Else
            menu_Curve.Checked = False
            TB_Curve.Checked = False
            GroupBox22.Visible = False
        End If
        If COGO <> e_cogo.rotate Then
            menu_Rotate.Checked = False
            TB_Rotate.Checked = False
            GroupBox28.Visible = False
        End If
        ' For TIN volume with two TINs, terrain_changed is raised. For any other mode, the TIN
        ' panel and its check marks are cleared only when TIN_in_use is False. The none and
        ' cut/fill cases do not touch TIN_in_use, so switching to them keeps an active TIN volume
        ' panel on screen.
        If COGO = e_cogo.tin_vol Then
            If double_TIN_in_use = True Then
                terrain_changed = True
            End If
        Else
            If TIN_in_use = False Then
                double_TIN_in_use = False
                menu_TIN_Volume.Checked = False
                TB_TIN_volume.Checked = False
                GroupBox34.Visible = False
            End If
        End If
        If COGO <> e_cogo.tin_cut_fill Then
            ' Resetting cut_fill_in_use here is what lets the cut/fill case re-initialise on its
            ' next selection.
            cut_fill_in_use = False
            menu_Cut_Fill.Checked = False
            TB_Cut_Fill.Checked = False
            GroupBox40.Visible = False
        End If
        If COGO <> e_cogo.dimension Then
            GroupBox46.Visible = False
            menu_Dimension.Checked = False
            TB_Dimension.Checked = False
        End If
        If COGO <> e_cogo.angle_dimension Then
            GroupBox50.Visible = False
            menu_AngleDimension.Checked = False
            TB_Dim_Angle.Checked = False
        End If
        If COGO <> e_cogo.text_dimension Then
            GroupBox53.Visible = False
            menu_Dim_Text.Checked = False
            TB_Dim_Text.Checked = False
        End If
        If COGO <> e_cogo.north_dimension Then
            GroupBox55.Visible = False
            menu_North_Arrow.Checked = False
            TB_Dim_North.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Sets the form's help keyword for the current mode and always switches the navigator to the
    ''' keyword index. Modes with no case here (point at interval, multiple comments, TIN volume,
    ''' cut/fill) keep whatever keyword was set last.
    ''' </summary>
    Sub COGO_set_help()
        Select Case COGO
            Case e_cogo.none
                HelpProvider1.SetHelpKeyword(Me, "")
            Case e_cogo.inverse
                HelpProvider1.SetHelpKeyword(Me, "Inverse")
            Case e_cogo.distance_to_line
                HelpProvider1.SetHelpKeyword(Me, "Distance of Point to Line")
            Case e_cogo.distance_to_plane
                HelpProvider1.SetHelpKeyword(Me, "Distance of Point to Plane")
            Case e_cogo.multiple_distance
                HelpProvider1.SetHelpKeyword(Me, "Multiple Point Distance")
            Case e_cogo.area
                HelpProvider1.SetHelpKeyword(Me, "Area")
            Case e_cogo.angle
                HelpProvider1.SetHelpKeyword(Me, "Angle between three points")
            Case e_cogo.intersection
                HelpProvider1.SetHelpKeyword(Me, "Intersection")
            Case e_cogo.parallel
                HelpProvider1.SetHelpKeyword(Me, "Parallel")
            Case e_cogo.d_2_points
                HelpProvider1.SetHelpKeyword(Me, "Point knowing two points")
            Case e_cogo.point_at_elevation
                HelpProvider1.SetHelpKeyword(Me, "Point at Elevation")
            Case e_cogo.point
                HelpProvider1.SetHelpKeyword(Me, "Edit Point")
            Case e_cogo.comments
                HelpProvider1.SetHelpKeyword(Me, "Edit Comments")
            Case e_cogo.transverse
                HelpProvider1.SetHelpKeyword(Me, "Transverse")
            Case e_cogo.curve
                HelpProvider1.SetHelpKeyword(Me, "Curve")
            Case e_cogo.rotate
                HelpProvider1.SetHelpKeyword(Me, "Rotate")
            Case e_cogo.dimension
                HelpProvider1.SetHelpKeyword(Me, "Dimension")
            Case e_cogo.angle_dimension
                HelpProvider1.SetHelpKeyword(Me, "Angular Dimension")
            Case e_cogo.text_dimension
                HelpProvider1.SetHelpKeyword(Me, "Text")
            Case e_cogo.north_dimension
                HelpProvider1.SetHelpKeyword(Me, "North")
        End Select
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)

    End Sub
    ''' <summary>
    ''' TIN_in_use is cleared before COGO_window. This lets COGO_clear hide the Clear button (unless
    ''' two TINs are in use) and makes the TIN volume case run init_calc_TIN again.
    ''' double_TIN_in_use is reset only afterwards, because COGO_clear needs it still True to roll
    ''' the TIN and point arrays back to their saved bounds.
    ''' </summary>
    Sub Clear_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_Button.Click
        TIN_in_use = False
        COGO_window()
        double_TIN_in_use = False
        ' Clearing the curve tool marks the file as changed.
        If COGO = e_cogo.curve Then
            file_status = c_old_file_dirty
        End If
        ' For the line, angular and text dimension tools, restore_old_dimension runs after the
        ' panel is rebuilt, and highlight_changed is raised so the highlights are redrawn.
        If COGO = e_cogo.dimension Or COGO = e_cogo.angle_dimension Or COGO = e_cogo.text_dimension Then
            restore_old_dimension()
            highlight_changed = True
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the current tool's results by replaying the last point click with
    ''' e_last_input.redraw. It exits on a null form, and for the job editor when the change came
    ''' from its text box. For any other form it exits while COGO_cleared is True; the job editor
    ''' bypasses that check.
    ''' </summary>
    Sub COGO_refresh(ByVal frm As Form)
        If frm Is Nothing Then
            Exit Sub
        End If
        If frm Is job_editor_form Then
            If job_editor_form.change_from_textbox = True Then
                Exit Sub
            End If

        ElseIf COGO_cleared = True Then
            Exit Sub
        End If
        Select Case last_input
            ' Only point input is replayed; a last coordinate input does nothing. Modes without a
            ' case here, such as intersection or transverse, are not refreshed.
            Case e_last_input.coordinate
            Case e_last_input.point
                Select Case COGO
                    Case e_cogo.none
                        ' With no tool active, the last point is still replayed through
                        ' COGO_point, so a plain point display is refreshed too.
                        COGO_point(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.inverse
                        COGO_inverse(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.distance_to_line
                        COGO_Point_Line(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.distance_to_plane
                        COGO_Point_Plane(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.angle
                        COGO_angle(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.area
                        COGO_Area(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.parallel
                        COGO_parallel(last_button, last_point, last_form, e_last_input.redraw)
                    Case e_cogo.curve
                        COGO_curve(last_button, last_point, last_form, e_last_input.redraw)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Acts only when the last input came from the profile view. It sends a right-button click
    ''' there, using the overload that takes four zero values when temporary mouse points are
    ''' allowed, and point index -1 otherwise.
    ''' </summary>
    Sub COGO_profile_changed()
        If last_form Is profile_view_form Then
            If allow_temp_mouse_points Then
                clicked_point(MouseButtons.Right, 0, 0, 0, 0, last_form)
            Else
                clicked_point(MouseButtons.Right, -1, last_form)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets all COGO results, selections and temporary geometry. When two TINs are in use, it
    ''' first rolls the TIN array, TIN info array, point array, next point number and file status
    ''' back to the values saved in the origional_* fields, then reloads the TINs.
    ''' </summary>
    Sub COGO_clear()
        Dim i As Integer
        If double_TIN_in_use = True Then
            TIN_array.UBound = origional_TIN_ub
            TIN_info_array.UBound = origional_TIN_ub
            cs_array.UBound = origional_point_ub
            job.next_number = origional_NN
            file_status = origional_file_status
            ' ReDim Preserve keeps the selection flags of the TINs that remain after the rollback.
            ' high_light_points is redimensioned without Preserve, so its flags are discarded and
            ' it is resized to the saved point bound; this step is skipped when it is Nothing.
            ReDim Preserve selected_TINs(TIN_array.UBound)
            If high_light_points Is Nothing Then
            Else
                ReDim high_light_points(origional_point_ub)
            End If
            load_TINs()
            TIN_selected_changed = True
        ElseIf TIN_in_use = False Then
            Clear_Button.Visible = False
        End If
        ' Temporary and selection arrays are emptied by setting their upper bound to -1, and
        ' points_UB follows the same convention.
        selected_points = Nothing
        sel_line_array.UBound = -1
        sel_line_dir_array.UBound = -1
        sel_line_from_coordinates.UBound = -1
        profile_sel_line_from_coordinates.UBound = -1
        temp_curves_array.UBound = -1
        aerial_temp_array.UBound = -1
        profile_temp_array.UBound = -1
        points_UB = -1
        highlight_changed = True
        ' An unsaved dimension is taken to be the last entry of dim_array, so it is dropped by
        ' lowering the bound. Example: UBound 4 becomes 3.
        If unsaved_dimension Then
            dim_array.UBound -= 1
            unsaved_dimension = False
        End If

        Save_Button.Left = 600
        Save_Button.Text = "Save"

        curve_clear()
        ' curve_clear runs first. A curve that was in use then marks the file as changed before
        ' curve_in_use is reset.
        If curve_in_use Then
            file_status = c_old_file_dirty
        End If
        curve_in_use = False
        boundry_closed = False
        ' Only curve and dimension keep the mouse locked after clearing; COGO_window sets it again
        ' for the other dimension tools.
        If COGO = e_cogo.curve Or COGO = e_cogo.dimension Then
            lock_mouse = True
        Else
            lock_mouse = False
        End If
        par_aer.clear()
        par_pro.clear()
        d2p_aer.clear()

        ' The result labels are either emptied or hidden, matching how each tool shows them.
        GroupBox1.Visible = False
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Visible = False
        Label15.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        Label185.Visible = False
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label147.Text = ""
        Label186.Text = ""
        Label25.Text = ""
        Label26.Text = ""
        Label27.Text = ""
        Label28.Text = ""
        Label29.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        Label34.Text = ""
        Label35.Text = ""
        Label36.Text = ""
        Label37.Text = ""
        Label38.Text = ""
        Label39.Text = ""
        Label40.Text = ""
        Label41.Text = ""
        Label42.Visible = False
        Label43.Text = ""
        Label44.Text = ""
        Label46.Text = ""
        Label47.Visible = False
        Label48.Text = ""
        Label49.Visible = False
        Label50.Text = ""
        Label51.Visible = False
        Label52.Visible = False
        Label53.Visible = False
        Label54.Visible = False
        Label55.Visible = False
        Label56.Visible = False
        Label57.Text = ""
        Label58.Text = ""
        Label59.Text = ""
        Label60.Text = ""
        Label61.Text = ""
        Label62.Text = ""
        Label63.Visible = False
        Label64.Visible = False
        Label65.Visible = False
        Label66.Text = ""
        Label67.Text = ""
        Label68.Text = ""
        Label70.Text = ""
        Label71.Text = ""
        Label72.Text = ""
        Label73.Text = ""
        Label74.Text = ""
        Label75.Text = ""
        Label76.Text = ""
        Label77.Text = ""
        Label78.Text = ""
        Label79.Text = ""
        ' Panels whose height grows while a tool is in use are reset to fixed sizes here:
        ' GroupBox8 to 150, GroupBox15 to 190 and GroupBox2 to 240.
        GroupBox8.Height = 150
        Label81.Text = ""
        Label82.Text = ""
        Label83.Text = ""
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        RB_Para_Right.Checked = False
        RB_Para_Left.Checked = False
        TextBox1.Text = ""
        Label85.Text = ""
        Label86.Text = ""
        Label87.Text = ""
        GroupBox13.Visible = False
        GroupBox14.Visible = False
        RB_D2P_Right.Checked = False
        RB_D2P_Left.Checked = False
        Button_D2P_Keep.Visible = False
        Button_D2P_Clear.Visible = False
        TextBox2.Clear()
        TextBox3.Clear()
        Label140.Text = ""
        Label141.Text = ""
        Label142.Text = ""
        Label143.Text = ""
        Label144.Text = ""
        Label145.Text = ""
        Label146.Text = ""
        TextBox19.Clear()
        TextBox19.Visible = False
        Label173.Text = ""
        Label174.Text = ""
        Label175.Text = ""
        Label176.Text = ""
        Label177.Text = ""
        CB_interval.Visible = False
        GroupBox39.Visible = False
        GroupBox15.Height = 190
        RB_New.Checked = False
        RB_Edit.Checked = False
        RB_Delete.Checked = False
        RB_New.Visible = False
        RB_Edit.Visible = False
        RB_Delete.Visible = False
        Label90.Text = ""
        Label91.Text = ""
        Label92.Text = ""
        Label93.Text = ""
        Label94.Text = ""
        Label95.Text = ""
        TextBox4.Visible = False
        TextBox5.Visible = False
        TextBox6.Visible = False
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox9.Visible = False
        TextBox10.Visible = False
        ' loading is held True only while the comment box is cleared, then dropped before the box
        ' is disabled.
        loading = True
        TextBox20.Clear()
        loading = False
        TextBox20.Enabled = False
        Listbox_Comment.ClearSelected()
        Label188.Visible = False
        Label189.Text = ""
        Label190.Text = ""
        GroupBox43.Visible = False
        TextBox21.Clear()
        Label97.Text = ""
        GroupBox17.Visible = False
        Label98.Text = ""
        GroupBox18.Visible = False
        GroupBox19.Visible = False
        GroupBox20.Visible = False
        GroupBox21.Visible = False
        t_Save_Advance.Visible = False
        t_Save_Stay.Visible = False
        GroupBox2.Height = 240
        Label129.Text = ""
        GroupBox45.Visible = False
        RB_enter_degrees.Checked = False
        RB_enter_line.Checked = False
        Label130.Text = ""
        Angletextbox_Rotate.Visible = False
        Label137.Visible = False
        Label138.Text = ""
        Label181.Visible = False
        Label182.Text = ""
        ' The TIN mode radio buttons and their group stay as they are while a TIN calculation is
        ' active, so a Clear inside that mode does not lose the single/two-TIN choice.
        If TIN_in_use = False Then
            loading = True
            RB_single_TIN.Checked = False
            RB_two_TIN.Checked = False
            loading = False
            GroupBox36.Visible = False
        End If

        ' Edit is offered only if dim_array holds at least one line or line-direction dimension.
        ' The scan stops at the first match and is skipped entirely when the bound is -1.
        CB_Dimension.Enabled = False
        RB_dim_new.Enabled = True
        RB_dim_edit.Enabled = False
        If dim_array.UBound <> -1 Then
            For i = 0 To dim_array.UBound
                If dim_array(i).type = e_dim_type.line Or dim_array(i).type = e_dim_type.line_direction Then
                    RB_dim_edit.Enabled = True
                    Exit For
                End If
            Next
        End If
        RB_dim_new.Checked = False
        RB_dim_edit.Checked = False

        GroupBox48.Enabled = False
        RB_dim_type_line.Checked = False
        RB_dim_type_line_direction.Checked = False
        Label195.Text = ""
        Label196.Text = ""
        Label197.Text = ""
        CB_Dimension.Text = ""
        CB_Dimension.Items.Clear()
        GroupBox47.Enabled = False
        GroupBox48.Enabled = False
        GroupBox49.Enabled = False
        ' Every dimension is deselected; with an empty array (bound -1) the loop runs zero times.
        For i = 0 To dim_array.UBound
            dim_array(i).selected = False
        Next
        Button_dim_delete.Visible = False

        'Angular Dimension sub panel
        CBa_dimension.Enabled = False
        ' Angular edit is enabled only when some dimension has the angle type, using the same
        ' early-exit scan as the line dimensions.
        RBa_dim_new.Enabled = True
        RBa_dim_edit.Enabled = False
        If dim_array.UBound <> -1 Then
            For i = 0 To dim_array.UBound
                If dim_array(i).type = e_dim_type.angle Then
                    RBa_dim_edit.Enabled = True
                    Exit For
                End If
            Next
        End If
        RBa_dim_new.Checked = False
        RBa_dim_edit.Checked = False
        CBa_dimension.Text = ""
        CBa_dimension.Items.Clear()
        GroupBox51.Enabled = False
        GroupBox52.Enabled = False
        Label201.Text = ""
        Label202.Text = ""
        Label203.Text = ""
        Label204.Text = ""
        Label205.Text = ""
        Button_dima_delete.Visible = False

        ' Text edit is enabled only when at least one text-box dimension exists.
        RB_text_new.Enabled = True
        RB_text_edit.Enabled = False
        If dim_array.UBound <> -1 Then
            For i = 0 To dim_array.UBound
                If dim_array(i).type = e_dim_type.text_box Then
                    RB_text_edit.Enabled = True
                    Exit For
                End If
            Next
        End If
        RB_text_new.Checked = False
        RB_text_edit.Checked = False
        ' loading stays True from here through the track bar reset and is released at the end of
        ' the method.
        loading = True
        TextBox25.Text = ""
        TextBox25.Clear()
        TextBox25.Enabled = False

        Label207.Text = ""
        Label209.Text = ""

        CB_Text.Items.Clear()
        CB_Text.Enabled = False
        ' The track bar returns to 0, and its group is disabled until a text annotation is chosen
        ' again.
        TrackBar1.Value = 0
        GroupBox54.Enabled = False
        allow_temp_mouse_points = False
        loading = False
    End Sub
    ''' <summary>
    ''' Plays feedback for a click on point index pt, where -1 means no point was hit. A right click
    ''' sounds only when a point was hit and is otherwise silent. Any other button plays the
    ''' missed-click sound on a miss or while lock_mouse is True. Example: a left click on point 5
    ''' with lock_mouse True gives a missed click.
    ''' </summary>
    Sub COGO_sound(ByVal pt As Integer, ByVal button As MouseButtons)
        If button = Windows.Forms.MouseButtons.Right Then
            If pt <> -1 Then
                play_sound(e_sound_type.click)
            End If
        Else
            If pt = -1 Or lock_mouse Then
                play_sound(e_sound_type.missed_click)
            Else
                play_sound(e_sound_type.click)
            End If
        End If

    End Sub
End Class
