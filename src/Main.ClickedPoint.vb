' Routes mouse clicks from the program's view forms into the COGO tools and keeps the main form's
' menus and toolbar in step with which views are open. The first clicked_point handles clicks on
' an existing point index, and the second handles clicks on a raw coordinate. Both record the last
' input in shared fields (last_input, last_form and others) and pass the click to the COGO_*
' handler chosen by the current COGO mode. The coordinate overload also builds up
' aerial_temp_array and profile_temp_array with "Temporary point" entries, snapping to an earlier
' temporary point when the click falls close to one. COGO_menu enables and disables commands for
' the open views, and it can reset COGO when the views it needs are gone.
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports System.Resources
Imports Microsoft.Win32

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Point Clicked "

    ''' <summary>
    ''' Handles a click on an existing point, where pt is a point index. The click is recorded in
    ''' the shared last_* fields, and then the handler for the current COGO mode receives it. When
    ''' the click comes from a different form than the previous COGO click, the method calls itself
    ''' twice so the active tool sees the form switch first.
    ''' </summary>
    Public Sub clicked_point(ByVal button As MouseButtons, _
                             ByVal pt As Integer, _
                             ByVal frm As System.Windows.Forms.Form _
                              )

        ' Static, so it keeps its value between calls. It holds the form of the previous COGO
        ' click and is only updated on the COGO path, never when COGO is none.
        Static last_point_form As System.Windows.Forms.Form

        ' These are written before the allow_temp_mouse_points check, so a click that is ignored
        ' below still replaces the recorded last input.
        last_input = e_last_input.point
        last_button = button
        last_point = pt
        last_form = frm

        ' Returning here also skips setting highlight_changed, so an ignored click does not mark
        ' the highlight as changed.
        If allow_temp_mouse_points Then Exit Sub

        ' With no COGO tool active, every click goes to COGO_point, whichever form it came from.
        If COGO = e_cogo.none Then
            COGO_point(button, pt, frm, e_last_input.point)
        Else

            ' On the first COGO click the static is empty, so it is seeded with the current form
            ' and that click counts as coming from the same form.
            If last_point_form Is Nothing Then last_point_form = frm

            ' Forms are compared by their Name property, not by reference. Two distinct forms with
            ' the same Name are treated as the same form here.
            If last_point_form.Name = frm.Name Then

                ' Each listed mode passes the click straight to its handler with
                ' e_last_input.point. A COGO value not listed here, such as text_dimension, and
                ' the tin_vol/tin_cut_fill case do nothing on a point click.
                Select Case COGO
                    Case e_cogo.none : Exit Select
                    Case e_cogo.inverse : COGO_inverse(button, pt, frm, e_last_input.point)
                    Case e_cogo.distance_to_line : COGO_Point_Line(button, pt, frm, e_last_input.point)
                    Case e_cogo.distance_to_plane : COGO_Point_Plane(button, pt, frm, e_last_input.point)
                    Case e_cogo.angle : COGO_angle(button, pt, frm, e_last_input.point)
                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(button, pt, frm, e_last_input.point)
                    Case e_cogo.area : COGO_Area(button, pt, frm, e_last_input.point)
                    Case e_cogo.intersection : COGO_intersection(button, pt, frm, e_last_input.point)
                    Case e_cogo.parallel : COGO_parallel(button, pt, frm, e_last_input.point)
                    Case e_cogo.d_2_points : COGO_d2points(button, pt, frm, e_last_input.point)
                    Case e_cogo.point_at_elevation : COGO_point_elevation(button, pt, frm, e_last_input.point)
                    Case e_cogo.point_at_interval : COGO_point_at_interval(button, pt, frm, e_last_input.point)
                    Case e_cogo.point : COGO_point_edit(button, pt, frm, e_last_input.point)
                    Case e_cogo.comments : COGO_comment_edit(button, pt, frm, e_last_input.point)
                    Case e_cogo.multiple_comments : COGO_multiple_edit(button, pt, frm, e_last_input.point)
                    Case e_cogo.transverse : COGO_Transverse(button, pt, frm, e_last_input.point)
                    Case e_cogo.curve : COGO_curve(button, pt, frm, e_last_input.point)
                    Case e_cogo.rotate : COGO_rotate(button, pt, frm, e_last_input.point)
                    Case e_cogo.dimension : COGO_dimension(button, pt, frm, e_last_input.point)
                    Case e_cogo.angle_dimension : COGO_angular_dimension(button, pt, frm, e_last_input.point)
                    Case e_cogo.tin_vol, e_cogo.tin_cut_fill : Exit Select
                End Select

            Else
                ' The new form becomes the current one before recursing. Both recursive calls then
                ' pass the Name check and reach the Select Case.
                last_point_form = frm
                ' First, a right-button click with point -1 is sent on the new form. The second
                ' call then replays the real click, so last_button and last_point end up holding
                ' the real click's values, not these placeholders.
                clicked_point(MouseButtons.Right, -1, last_point_form)
                clicked_point(button, pt, last_form)
            End If

        End If

        ' This is reached on every path except the allow_temp_mouse_points exit, including after
        ' the two recursive calls, each of which also sets it.
        highlight_changed = True


    End Sub

    'Called When a coordinate has been clicked
    Public Sub clicked_point(ByVal button As MouseButtons, _
                             ByVal north As Double, _
                             ByVal east As Double, _
                             ByVal elev As Double, _
                             ByVal s_f As Integer, _
                             ByVal frm As System.Windows.Forms.Form _
                              )

        ' Static form of the previous coordinate click, compared by reference with Is. This
        ' differs from the Name comparison in the point overload. The method snaps a click to an
        ' existing temporary point or appends a new one, then passes the resulting index to the
        ' multiple-distance, area or text handler.
        Static last_coordinate_form As System.Windows.Forms.Form

        ' Only last_input and last_form are updated. last_button and last_point keep the values
        ' from the last point click.
        last_input = e_last_input.coordinate
        last_form = frm

        ' While the mouse is locked, the click only plays COGO_sound and returns, without setting
        ' highlight_changed.
        If lock_mouse Then COGO_sound(-1, MouseButtons.Left) : Exit Sub

        If last_coordinate_form Is Nothing Then last_coordinate_form = frm

        ' The first coordinate click seeds the static above, so it always takes this same-form
        ' branch.
        If last_coordinate_form Is frm Then

            If frm Is aerial_view_form Then

                Dim ms As Double

                ' The snap tolerance is the job's mouse sensitivity divided by the scale of the
                ' current view. For example, with sensitivity 5 and scale_factor_all 2, ms is 2.5.
                ' For any other view ms stays 0, no window can match, and every click appends a
                ' new point.
                Select Case aerial_view_form.view
                    Case e_view.all_points : ms = job.mouse_sensitivity / aerial_view_form.scale_factor_all
                    Case e_view.box_points : ms = job.mouse_sensitivity / aerial_view_form.scale_factor_box
                End Select


                ' With no temporary points yet, the first one is added at index 0 with number 1,
                ' and it is dispatched by the Select Case further down.
                If aerial_temp_array.UBound = -1 Then
                    aerial_temp_array.UBound += 1
                    Dim v As Integer = aerial_temp_array.UBound
                    aerial_temp_array(v).number = v + 1
                    aerial_temp_array(v).north = north : aerial_temp_array(v).east = east : aerial_temp_array(v).elevation = elev : aerial_temp_array(v).comment = "Temporary point"

                Else

                    ' Scans existing temporary points for the first one whose north and east both
                    ' lie strictly within ms of the click. The window is a square, not a circle.
                    ' With ms 2.5, a click at north 100 matches a point whose north is between
                    ' 97.5 and 102.5, exclusive.
                    For x As Integer = 0 To aerial_temp_array.UBound
                        Dim n As Double = aerial_temp_array(x).north
                        If north > n - ms And north < n + ms Then
                            Dim e As Double = aerial_temp_array(x).east
                            If east > e - ms And east < e + ms Then
                                Select Case COGO
                                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(button, x, frm, e_last_input.point)
                                    Case e_cogo.area : COGO_Area(button, x, frm, e_last_input.point)
                                    ' In text_dimension mode the handler gets the last index, not
                                    ' the matched index x.
                                    Case e_cogo.text_dimension : COGO_text(button, aerial_temp_array.UBound, frm, e_last_input.point)
                                End Select
                                highlight_changed = True
                                Exit Sub
                            End If
                        End If
                    Next

                    ' In text_dimension mode UBound is not raised, so an unmatched click
                    ' overwrites the last temporary point instead of appending one.
                    If COGO <> e_cogo.text_dimension Then aerial_temp_array.UBound += 1
                    Dim v As Integer = aerial_temp_array.UBound
                    aerial_temp_array(v).number = v + 1
                    aerial_temp_array(v).north = north : aerial_temp_array(v).east = east : aerial_temp_array(v).elevation = elev : aerial_temp_array(v).comment = "Temporary point"

                End If

                ' The index passed here is the newly added or overwritten point, which is the last
                ' entry.
                Select Case COGO
                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(button, aerial_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.area : COGO_Area(button, aerial_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.text_dimension : COGO_text(button, aerial_temp_array.UBound, frm, e_last_input.point)
                End Select
                highlight_changed = True

            ElseIf (frm Is profile_view_form) Then

                ' The profile tolerances scale the mouse sensitivity by the feature's vertical and
                ' horizontal scales divided by 96, and s_f selects the feature. For example,
                ' sensitivity 5 with vertical_scale 192 gives vr_ms 10.
                Dim vr_ms As Double = job.mouse_sensitivity * (feature_array(s_f).vertical_scale / 96)
                Dim hr_ms As Double = job.mouse_sensitivity * (feature_array(s_f).horizontal_scale / 96)

                ' Profile points are matched on elevation and east, with east holding the distance
                ' along the profile.
                If profile_temp_array.UBound = -1 Then

                    profile_temp_array.UBound += 1
                    Dim v As Integer = profile_temp_array.UBound
                    profile_temp_array(v).number = v + 1
                    profile_temp_array(v).north = north : profile_temp_array(v).east = east : profile_temp_array(v).elevation = elev : profile_temp_array(v).comment = "Temporary point"

                    ' distance_from_anchor is set from the click before new_point_valid, new_north
                    ' and new_east are read. When the flag is set, a plan copy of the point is
                    ' appended to aerial_temp_array with the clicked elevation.
                    profile_view_form.distance_from_anchor = east
                    If profile_view_form.new_point_valid Then
                        ' The plan copy is written at the new plan UBound, whatever count the
                        ' plan array already holds.
                        aerial_temp_array.UBound += 1
                        aerial_temp_array(aerial_temp_array.UBound).number = aerial_temp_array.UBound + 1
                        aerial_temp_array(aerial_temp_array.UBound).north = profile_view_form.new_north : aerial_temp_array(aerial_temp_array.UBound).east = profile_view_form.new_east : aerial_temp_array(aerial_temp_array.UBound).elevation = elev : aerial_temp_array(aerial_temp_array.UBound).comment = "Temporary point"
                    End If

                Else

                    ' This is the same first-match scan as in the aerial branch, using the
                    ' separate vertical and horizontal tolerances.
                    For x As Integer = 0 To profile_temp_array.UBound
                        Dim z As Double = profile_temp_array(x).elevation
                        If elev > z - vr_ms And elev < z + vr_ms Then
                            Dim e As Double = profile_temp_array(x).east
                            If east > e - hr_ms And east < e + hr_ms Then
                                Select Case COGO
                                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(button, x, frm, e_last_input.point)
                                    Case e_cogo.area : COGO_Area(button, x, frm, e_last_input.point)
                                    ' Even on the profile form, text_dimension is given the last
                                    ' plan index, not x.
                                    Case e_cogo.text_dimension : COGO_text(button, aerial_temp_array.UBound, frm, e_last_input.point)
                                End Select
                                highlight_changed = True
                                Exit Sub
                            End If
                        End If
                    Next

                    ' Unlike the aerial branch, an unmatched profile click always appends,
                    ' including in text_dimension mode.
                    profile_temp_array.UBound += 1
                    Dim v As Integer = profile_temp_array.UBound
                    profile_temp_array(v).number = v + 1
                    profile_temp_array(v).north = north : profile_temp_array(v).east = east : profile_temp_array(v).elevation = elev : profile_temp_array(v).comment = "Temporary point"

                    profile_view_form.distance_from_anchor = east
                    ' Each appended profile point may add one plan copy, so the two arrays can
                    ' grow by different amounts and their indices need not line up.
                    If profile_view_form.new_point_valid Then
                        aerial_temp_array.UBound += 1
                        aerial_temp_array(aerial_temp_array.UBound).number = aerial_temp_array.UBound + 1
                        aerial_temp_array(aerial_temp_array.UBound).north = profile_view_form.new_north : aerial_temp_array(aerial_temp_array.UBound).east = profile_view_form.new_east : aerial_temp_array(aerial_temp_array.UBound).elevation = elev : aerial_temp_array(aerial_temp_array.UBound).comment = "Temporary point"
                    End If

                End If

                ' Multiple-distance and area receive the new profile index, while text receives
                ' the last plan index.
                Select Case COGO
                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(button, profile_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.area : COGO_Area(button, profile_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.text_dimension : COGO_text(button, aerial_temp_array.UBound, frm, e_last_input.point)
                End Select

            End If

        Else

            ' On a switch to another form, no snapping is tried. The click always appends a new
            ' temporary point.
            last_coordinate_form = frm

            ' Before the new point is added, the multiple-distance or area tool receives a
            ' right-button click with index -1 on the new form.
            Select Case COGO
                Case e_cogo.multiple_distance : COGO_Multiple_Distance(MouseButtons.Right, -1, frm, e_last_input.point)
                Case e_cogo.area : COGO_Area(MouseButtons.Right, -1, frm, e_last_input.point)
            End Select

            ' The profile point and its optional plan copy are built the same way as in the
            ' same-form branch above.
            If frm Is profile_view_form Then

                profile_temp_array.UBound += 1
                Dim v As Integer = profile_temp_array.UBound
                profile_temp_array(v).number = v + 1
                profile_temp_array(v).north = north : profile_temp_array(v).east = east : profile_temp_array(v).elevation = elev : profile_temp_array(v).comment = "Temporary point"

                profile_view_form.distance_from_anchor = east
                If profile_view_form.new_point_valid Then
                    aerial_temp_array.UBound += 1
                    aerial_temp_array(aerial_temp_array.UBound).number = aerial_temp_array.UBound + 1
                    aerial_temp_array(aerial_temp_array.UBound).north = profile_view_form.new_north : aerial_temp_array(aerial_temp_array.UBound).east = profile_view_form.new_east : aerial_temp_array(aerial_temp_array.UBound).elevation = elev : aerial_temp_array(aerial_temp_array.UBound).comment = "Temporary point"
                End If

                ' Multiple-distance and area are always passed the left button here, whatever
                ' button was pressed. Text gets the real button.
                Select Case COGO
                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(MouseButtons.Left, profile_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.area : COGO_Area(MouseButtons.Left, profile_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.text_dimension : COGO_text(button, aerial_temp_array.UBound, frm, e_last_input.point)
                End Select

            Else

                ' Any form other than the profile view adds its point to the plan array.
                aerial_temp_array.UBound += 1
                Dim v As Integer = aerial_temp_array.UBound
                aerial_temp_array(v).number = v + 1
                aerial_temp_array(v).north = north : aerial_temp_array(v).east = east : aerial_temp_array(v).elevation = elev : aerial_temp_array(v).comment = "Temporary point"


                Select Case COGO
                    Case e_cogo.multiple_distance : COGO_Multiple_Distance(MouseButtons.Left, aerial_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.area : COGO_Area(MouseButtons.Left, aerial_temp_array.UBound, frm, e_last_input.point)
                    Case e_cogo.text_dimension : COGO_text(button, aerial_temp_array.UBound, frm, e_last_input.point)
                End Select

            End If

        End If

        ' highlight_changed is set on every path except the lock_mouse exit and the early exits
        ' after a snapped match, which set it themselves.
        highlight_changed = True

    End Sub

#End Region

#Region " COGO Menu "

    ''' <summary>
    ''' Sets which print, annotation, COGO and cut/fill commands are usable from which view forms
    ''' are open, and may reset COGO. The branches are tested in order, so when both a profile and a
    ''' contour view are open, only the profile rules apply.
    ''' </summary>
    Public Sub COGO_menu()
        ' This branch runs when no view form is open. menu_COGO and ToolStrip_COGO are left as
        ' they were, while the individual commands under them are disabled.
        If text_view_form Is Nothing And aerial_view_form Is Nothing And profile_view_form Is Nothing And contour_view_form Is Nothing Then

            ' When a TIN is in use, the mode becomes tin_vol, and COGO_window and the Clear button
            ' are left untouched.
            If TIN_in_use Then
                COGO = e_cogo.tin_vol
            Else
                COGO = e_cogo.none
                COGO_window()
                Clear_Button.Visible = False
            End If

            menu_PageSetup.Enabled = False
            menu_Preview.Enabled = False
            menu_Print.Enabled = False
            TB_PrintPreview.Enabled = False
            TB_Print.Enabled = False
            menu_Annotate.Enabled = False
            TB_Dimension.Enabled = False
            TB_Dim_Angle.Enabled = False
            TB_Dim_Text.Enabled = False
            TB_Dim_North.Enabled = False
            menu_Edit_Comments.Enabled = False
            menu_MultipleComments.Enabled = False
            menu_Inverse.Enabled = False
            menu_Point_Line.Enabled = False
            menu_Point_Plane.Enabled = False
            menu_Angle.Enabled = False
            menu_M_Distance.Enabled = False
            menu_Area.Enabled = False
            menu_Intersection.Enabled = False
            menu_Parallel.Enabled = False
            menu_Point_2_Points.Enabled = False
            menu_Point_at_Elevation.Enabled = False
            menu_Point_at_interval.Enabled = False
            menu_Point.Enabled = False
            menu_Edit_Comments.Enabled = False
            menu_Transverse.Enabled = False
            menu_Curve.Enabled = False
            menu_Rotate.Enabled = False
            TB_Inverse.Enabled = False
            TB_Point_Line.Enabled = False
            TB_Point_Plane.Enabled = False
            TB_Angle.Enabled = False
            TB_M_Distance.Enabled = False
            TB_Area.Enabled = False
            TB_Intersection.Enabled = False
            TB_Parallel.Enabled = False
            TB_Point_2_Points.Enabled = False
            TB_Point_at_Elevation.Enabled = False
            TB_Point_at_Interval.Enabled = False
            TB_Point.Enabled = False
            TB_Comment.Enabled = False
            TB_Transverse.Enabled = False
            TB_Curve.Enabled = False
            TB_Rotate.Enabled = False
        ElseIf (text_view_form IsNot Nothing) Or (aerial_view_form IsNot Nothing) Then
            menu_PageSetup.Enabled = True
            menu_Preview.Enabled = True
            menu_Print.Enabled = True
            menu_COGO.Enabled = True
            TB_PrintPreview.Enabled = True
            TB_Print.Enabled = True
            ToolStrip_COGO.Enabled = True
            menu_Annotate.Enabled = True
            TB_Dimension.Enabled = True
            TB_Dim_Angle.Enabled = True
            TB_Dim_Text.Enabled = True
            TB_Dim_North.Enabled = True
            menu_Edit_Comments.Enabled = True
            menu_MultipleComments.Enabled = True
            menu_Inverse.Enabled = True
            menu_Point_Line.Enabled = True
            menu_Point_Plane.Enabled = True
            menu_Angle.Enabled = True
            menu_M_Distance.Enabled = True
            menu_Area.Enabled = True
            menu_Intersection.Enabled = True
            menu_Parallel.Enabled = True
            menu_Point_2_Points.Enabled = True
            menu_Point_at_Elevation.Enabled = True
            menu_Point_at_interval.Enabled = True
            menu_Point.Enabled = True
            menu_Edit_Comments.Enabled = True
            menu_Transverse.Enabled = True
            menu_Curve.Enabled = True
            menu_Rotate.Enabled = True
            TB_Inverse.Enabled = True
            TB_Point_Line.Enabled = True
            TB_Point_Plane.Enabled = True
            TB_Angle.Enabled = True
            TB_M_Distance.Enabled = True
            TB_Area.Enabled = True
            TB_Intersection.Enabled = True
            TB_Parallel.Enabled = True
            TB_Point_2_Points.Enabled = True
            TB_Point_at_Elevation.Enabled = True
            TB_Point_at_Interval.Enabled = True
            TB_Point.Enabled = True
            TB_Comment.Enabled = True
            TB_Transverse.Enabled = True
            TB_Curve.Enabled = True
            TB_Rotate.Enabled = True
        ElseIf text_view_form Is Nothing And aerial_view_form Is Nothing And (profile_view_form IsNot Nothing) Then
            menu_PageSetup.Enabled = True
            menu_Preview.Enabled = True
            menu_Print.Enabled = True
            menu_COGO.Enabled = True
            TB_PrintPreview.Enabled = True
            TB_Print.Enabled = True
            ToolStrip_COGO.Enabled = True
            menu_Annotate.Enabled = True
            TB_Dimension.Enabled = True
            TB_Dim_Angle.Enabled = True
            TB_Dim_Text.Enabled = True
            TB_Dim_North.Enabled = False
            menu_Edit_Comments.Enabled = True
            menu_MultipleComments.Enabled = True
            menu_Inverse.Enabled = True
            menu_Point_Line.Enabled = True
            menu_Point_Plane.Enabled = True
            menu_Angle.Enabled = True
            menu_M_Distance.Enabled = True
            menu_Area.Enabled = True
            menu_Intersection.Enabled = True
            menu_Parallel.Enabled = True
            menu_Point_2_Points.Enabled = True
            menu_Point_at_Elevation.Enabled = True
            menu_Point_at_interval.Enabled = True
            menu_Point.Enabled = True
            menu_Edit_Comments.Enabled = True
            menu_Transverse.Enabled = False
            menu_Curve.Enabled = False
            menu_Rotate.Enabled = False
            ToolStrip_COGO.Enabled = True
            TB_Inverse.Enabled = True
            TB_Point_Line.Enabled = True
            TB_Point_Plane.Enabled = False
            TB_Angle.Enabled = True
            TB_M_Distance.Enabled = True
            TB_Area.Enabled = True
            TB_Intersection.Enabled = True
            TB_Parallel.Enabled = True
            TB_Point_2_Points.Enabled = False
            TB_Point_at_Elevation.Enabled = True
            TB_Point_at_Interval.Enabled = True
            TB_Point.Enabled = True
            TB_Comment.Enabled = True
            TB_Transverse.Enabled = False
            TB_Curve.Enabled = False
            TB_Rotate.Enabled = False
        ElseIf text_view_form Is Nothing And aerial_view_form Is Nothing And (contour_view_form IsNot Nothing) Then
            COGO = e_cogo.none
            menu_PageSetup.Enabled = True
            menu_Preview.Enabled = True
            menu_Print.Enabled = True
            menu_COGO.Enabled = True
            TB_PrintPreview.Enabled = True
            TB_Print.Enabled = True
            ToolStrip_COGO.Enabled = True
            menu_Annotate.Enabled = False
            TB_Dimension.Enabled = False
            TB_Dim_Angle.Enabled = False
            TB_Dim_Text.Enabled = False
            TB_Dim_North.Enabled = False
            menu_Edit_Comments.Enabled = False
            menu_MultipleComments.Enabled = False
            menu_Inverse.Enabled = False
            menu_Point_Line.Enabled = False
            menu_Point_Plane.Enabled = False
            menu_Angle.Enabled = False
            menu_M_Distance.Enabled = False
            menu_Area.Enabled = False
            menu_Intersection.Enabled = False
            menu_Parallel.Enabled = False
            menu_Point_2_Points.Enabled = False
            menu_Point_at_Elevation.Enabled = False
            menu_Point_at_interval.Enabled = False
            menu_Point.Enabled = False
            menu_Edit_Comments.Enabled = False
            menu_Transverse.Enabled = False
            menu_Curve.Enabled = False
            menu_Rotate.Enabled = False
            TB_Inverse.Enabled = False
            TB_Point_Line.Enabled = False
            TB_Point_Plane.Enabled = False
            TB_Angle.Enabled = False
            TB_M_Distance.Enabled = False
            TB_Area.Enabled = False
            TB_Intersection.Enabled = False
            TB_Parallel.Enabled = False
            TB_Point_2_Points.Enabled = False
            TB_Point_at_Elevation.Enabled = False
            TB_Point_at_Interval.Enabled = False
            TB_Point.Enabled = False
            TB_Comment.Enabled = False
            TB_Transverse.Enabled = False
            TB_Curve.Enabled = False
            TB_Rotate.Enabled = False
        End If
        ' Cut/fill is handled apart from the branches above. Closing the contour view disables it
        ' and, if it was the active mode, resets COGO to none.
        If contour_view_form Is Nothing Then
            If COGO = e_cogo.tin_cut_fill Then COGO = e_cogo.none
            menu_Cut_Fill.Enabled = False
            TB_Cut_Fill.Enabled = False
        ElseIf TIN_array.UBound > 0 Then
            menu_Cut_Fill.Enabled = True
            TB_Cut_Fill.Enabled = True
        Else
            menu_Cut_Fill.Enabled = False
            TB_Cut_Fill.Enabled = False
        End If
    End Sub


#End Region


End Class
