''' <summary>
''' The job's shared state: the point, feature, terrain, TIN, curve and dimension arrays, the
''' selection and display state of the views, and the open child forms.
''' </summary>
Module globals

#Region "enumerations"
    Public Enum e_IO_task
        ask
        use_passed
    End Enum

    Public Enum e_os_name
        win_98
        win_me
        win_2000
        win_xp
        server_2003
        vista
        win7
    End Enum
#End Region

#Region "job and its arrays"
    Public job As New c_job

    Public cs_array As New c_array_point
    Public dc_array As New c_array_point
    Public aerial_temp_array As New c_array_point
    Public profile_temp_array As New c_array_point
    ''' <summary>
    ''' The profile being shown: east is the distance along the profile, elevation the height.
    ''' </summary>
    Public profile_array As New c_array_point
    ''' <summary>
    ''' cs_array index to profile_array index; -1 when the point is not in the profile.
    ''' </summary>
    Public profile_map_array() As Integer

    Public cs_curves_array As New c_array_curve
    Public temp_curves_array As New c_array_curve
    Public dim_array As New Dimension.c_array_dimensions
    Public feature_array As New c_array_features
    Public TIN_array As New c_array_TINs
    Public TIN_info_array As New c_TIN_array_info
    Public terrain_array As New c_array_terrains

    Public aerial_boundry_array As New c_array_display_boundrys
    Public profile_boundry_array As New c_array_display_boundrys
    Public TIN_aerial_boundry_array As New c_array_display_boundrys

    Public sel_line_array As New c_array_line
    Public sel_line_dir_array As New c_array_line_at_dir
    Public sel_line_from_coordinates As New c_array_line_from_coordinates
    Public profile_sel_line_from_coordinates As New c_array_line_from_coordinates

    Public selected_points() As Boolean
    Public high_light_points() As Boolean
    ''' <summary>
    ''' Nothing when there is no navigate box.
    ''' </summary>
    Public points_in_box() As Boolean
    Public terrain_points() As Boolean
    Public selected_TINs() As Boolean
    Public selected_terrains() As Boolean
    Public selected_curves() As Boolean

    Public comments() As String
    ''' <summary>
    ''' Goes with comments: -1 means no comments. clear_job_variables resets both together.
    ''' </summary>
    Public comment_upperbound As Integer = -1
    Public layer_name() As String
#End Region

#Region "state"
    Public file_status As e_file_status = e_file_status.none
    Public origional_file_status As e_file_status
    Public edit_action As e_edit_action
    Public import_action As e_import_action
    Public new_job_type As e_new_job
    Public new_height As Double
    Public new_width As Double
    Public profile_type As e_profile_type
    Public os As e_os_name

    Public box_north_min As Double, box_north_max As Double
    Public box_east_min As Double, box_east_max As Double
    ''' <summary>
    ''' Filled by calc_CS_bounds from cs_array. For an empty job, or one with a single point, both
    ''' ranges come out 0.
    ''' </summary>
    Public north_min As Double, north_max As Double
    Public east_min As Double, east_max As Double
    Public north_range As Double, east_range As Double
    Public center_box_north As Double, center_box_east As Double

    ''' <summary>
    ''' These point indexes start at -1, which is outside any array. clear_job_variables does not
    ''' reset them.
    ''' </summary>
    Public station_0 As Integer = -1, station_1 As Integer = -1
    Public cut_fill_base As Integer = -1, cut_fill_diff As Integer = -1
    Public d2_pt1 As Integer = -1, d2_pt2 As Integer = -1
    Public int_line1_pt1 As Integer = -1, int_line1_pt2 As Integer = -1
    Public int_line2_pt1 As Integer = -1, int_line2_pt2 As Integer = -1
    Public parallel_pt1 As Integer = -1, parallel_pt2 As Integer = -1

    Public COGO_view_needed As Boolean
    Public station_valid As Boolean
    Public TIN_changed As Boolean
    Public TIN_selected_changed As Boolean
    Public allow_temp_mouse_points As Boolean
    Public box_changed As Boolean
    Public called_from_click As Boolean
    Public cut_fill_in_use As Boolean
    Public cut_fill_valid As Boolean
    Public derated_from_homeowner As Boolean
    Public derated_to_reader As Boolean
    Public double_TIN_in_use As Boolean
    Public feature_changed As Boolean
    Public feature_clicked As Boolean
    Public highlight_changed As Boolean
    Public inverse_valid As Boolean
    Public job_changed As Boolean
    Public mouse_down_reset As Boolean
    Public point_changed As Boolean
    Public profile_view_available As Boolean
    Public terrain_changed As Boolean
    Public terrain_feature_clicked As Boolean
    Public new_curve As Boolean

    Public dxf_file_name As String = ""
    Public help_file As String = ""
    Public high_light_name As String = ""
    Public proposed_export_name As String = ""
    Public proposed_export_dc_name As String = ""

    ''' <summary>
    ''' TINs and contours come with the contour activation level only.
    ''' </summary>
    Public ReadOnly Property contour_ver() As Boolean
        Get
            ' Derived from job.Activation_Level on every read, so it follows any change of level
            ' without being stored.
            Return job.Activation_Level = e_activation.contour
        End Get
    End Property
#End Region

#Region "forms"
    Public last_form As Form
    Public main_form As Main
    Public aerial_view_form As Aerial_View
    Public contour_view_form As Contour_View
    Public dxf_form As DXF
    Public feature_editor_form As Feature_Editor
    Public job_editor_form As Job_Editor
    Public profile_view_form As Profile_View
    Public text_view_form As Text_View
#End Region

    ''' <summary>
    ''' The message appears only when show is True. The test result is returned either way, so a
    ''' caller can check silently.
    ''' </summary>
    Public Function Is_Nothing(ByVal obj As Object, ByVal where As String, ByVal show As Boolean) As Boolean
        If obj Is Nothing And show Then MsgBox("Nothing in " & where)
        Return obj Is Nothing
    End Function

    ''' <summary>
    ''' Closes the form only when there is one. The caller's variable still refers to the closed
    ''' form, because frm is passed by value.
    ''' </summary>
    Public Sub close_mdi_child(ByVal frm As Form)
        If frm IsNot Nothing Then frm.Close()
    End Sub

    ''' <summary>
    ''' Bounds of the job's points, used by every view and the navigate panel.
    ''' </summary>
    Public Sub calc_CS_bounds()
        ' An empty cs_array gives all four bounds as 0, so north_range and east_range are 0 as
        ' well.
        If cs_array.UBound = -1 Then
            north_min = 0 : north_max = 0 : east_min = 0 : east_max = 0
        Else
            ' Seeding with the first point means no sentinel values are needed, and the loop
            ' starts at 1. Example: points (north 10, east 5) and (north 4, east 9) give north 4
            ' to 10 with range 6, and east 5 to 9 with range 4.
            north_min = cs_array(0).north : north_max = north_min
            east_min = cs_array(0).east : east_max = east_min
            For i As Integer = 1 To cs_array.UBound
                north_min = Math.Min(north_min, cs_array(i).north)
                north_max = Math.Max(north_max, cs_array(i).north)
                east_min = Math.Min(east_min, cs_array(i).east)
                east_max = Math.Max(east_max, cs_array(i).east)
            Next
        End If
        north_range = north_max - north_min
        east_range = east_max - east_min
    End Sub

    ''' <summary>
    ''' terrain_points is True for every point that no selected terrain hides.
    ''' </summary>
    Public Sub calc_terrain_array()
        ' Every point starts visible. With cs_array.UBound at -1, ReDim gives an empty array and
        ' both loops do nothing.
        ReDim terrain_points(cs_array.UBound)
        For i As Integer = 0 To cs_array.UBound
            terrain_points(i) = True
        Next
        ' Nothing means no terrain selection exists, so every point stays True.
        If selected_terrains Is Nothing Then Exit Sub
        ' The smaller of the two upper bounds is used, so a selection array shorter or longer than
        ' terrain_array is never indexed past either end.
        For t As Integer = 0 To Math.Min(terrain_array.UBound, selected_terrains.Length - 1)
            If selected_terrains(t) Then
                For k As Integer = 0 To terrain_array(t).UBound_points
                    ' Each terrain holds cs_array indexes, so its points are hidden directly by
                    ' index.
                    terrain_points(terrain_array(t)(k)) = False
                Next
            End If
        Next
        ' This pass must follow the hiding pass. A point that belongs to both a selected and an
        ' unselected terrain ends up True. Example: point 7 in selected terrain 0 and unselected
        ' terrain 1 is set False, then True. Swapping the passes would hide such shared points.
        For t As Integer = 0 To Math.Min(terrain_array.UBound, selected_terrains.Length - 1)
            If Not selected_terrains(t) Then
                For k As Integer = 0 To terrain_array(t).UBound_points
                    terrain_points(terrain_array(t)(k)) = True
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Empties the job's model for a new, opened or imported job. The activation and the user's
    ''' settings are kept, and so is dc_array: an import that starts a new job reads its file into
    ''' dc_array before this call.
    ''' </summary>
    Public Sub clear_job_variables()
        ' Setting UBound to -1 is the empty state that calc_CS_bounds tests for, so the bounds
        ' step at the end sees no points.
        cs_array.UBound = -1
        feature_array.UBound = -1
        terrain_array.UBound = -1
        TIN_array.UBound = -1
        TIN_info_array.UBound = -1
        cs_curves_array.UBound = -1
        temp_curves_array.UBound = -1
        dim_array.UBound = -1
        aerial_temp_array.UBound = -1
        profile_temp_array.UBound = -1
        profile_array.UBound = -1
        aerial_boundry_array.UBound = -1
        profile_boundry_array.UBound = -1
        TIN_aerial_boundry_array.UBound = -1
        sel_line_array.UBound = -1
        sel_line_dir_array.UBound = -1
        sel_line_from_coordinates.UBound = -1
        profile_sel_line_from_coordinates.UBound = -1
        ' Cleared together with comment_upperbound, so the count and the array agree.
        comments = Nothing
        comment_upperbound = -1
        ' main_form can be Nothing before the main form exists, so the list box is cleared only
        ' when it does.
        If main_form IsNot Nothing Then main_form.clear_comment_listbox()
        ' The per-point and per-item flag arrays are dropped rather than resized. Nothing in
        ' selected_terrains is read by calc_terrain_array as no selection, and Nothing in
        ' points_in_box means no navigate box.
        selected_points = Nothing
        high_light_points = Nothing
        points_in_box = Nothing
        selected_curves = Nothing
        selected_terrains = Nothing
        selected_TINs = Nothing
        terrain_points = Nothing
        profile_map_array = Nothing
        station_valid = False
        inverse_valid = False
        double_TIN_in_use = False
        cut_fill_in_use = False
        cut_fill_valid = False
        high_light_name = ""
        ' Resets the job's name, notes, file names and next_number. The activation level and the
        ' user's settings stay.
        job.clear()
        ' Runs after cs_array is emptied, so the bounds and ranges become 0 instead of keeping the
        ' previous job's extents.
        calc_CS_bounds()
        ' Set last, once every array above is cleared, so the flag refers to the emptied job.
        point_changed = True
    End Sub

End Module
