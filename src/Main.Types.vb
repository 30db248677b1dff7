Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Public Enum e_cogo
        none
        inverse
        distance_to_line
        distance_to_plane
        angle
        multiple_distance
        area
        intersection
        parallel
        d_2_points
        point_at_elevation
        point_at_interval
        point
        comments
        multiple_comments
        transverse
        curve
        rotate
        tin_vol
        tin_cut_fill
        dimension
        angle_dimension
        text_dimension
        north_dimension
    End Enum

    ''' <summary>
    ''' The navigate box's edge or corner under the mouse, or the zoom of TB_Plus / TB_Minus.
    ''' </summary>
    Public Enum e_move
        no
        north
        south
        east
        west
        ne
        nw
        se
        sw
        enlarge
        shrink
    End Enum

    Public Enum e_ba
        no_box
        new_box_mouse_pt
        new_box_coordinate_pt
        old_box_coordinate_pt
        redraw_box
        zoom_plus
        zoom_minus
        slide_north
        slide_south
        slide_east
        slide_west
        slide_ne
        slide_nw
        slide_se
        slide_sw
    End Enum

    Public Enum e_calc_source
        aerial
        profile
    End Enum

    Public Enum e_sound_type
        click
        missed_click
        temp_click
    End Enum

    Public Enum e_last_input
        point
        coordinate
        draw
        redraw
    End Enum

    Public Enum e_save_action
        save
        overwrite
        fail
    End Enum

    Public Enum e_slide
        start
        quit
    End Enum

    Structure dVertex
        Dim x As Double              ' Easting
        Dim y As Double              ' Northing
        Dim z As Double              ' Elevation
    End Structure

    ''' <summary>
    ''' save when no point carries the number; otherwise the user chooses to overwrite it or not.
    ''' </summary>
    Public Function ok_to_save_point(ByVal number As Integer) As e_save_action
        For i As Integer = 0 To cs_array.UBound
            If cs_array(i).number = number Then
                If MsgBox("Point " & CStr(number) & " exists. Overwrite it?", MsgBoxStyle.YesNo, "Save point") = MsgBoxResult.Yes Then
                    Return e_save_action.overwrite
                End If
                Return e_save_action.fail
            End If
        Next
        Return e_save_action.save
    End Function

    ''' <summary>
    ''' After a point is appended: refresh_views brings the bounds, the tree's point count and list
    ''' and the views up to the array, once for all the points a command saves.
    ''' </summary>
    Public Sub sync_pointnumbers()
        point_changed = True
    End Sub

    '--------------------------------------------------------------------------------
    '---- Parallel line
    '--------------------------------------------------------------------------------
    Partial Class parallel_aerial
        Public Enum e_side
            left
            right
        End Enum

        ''' <summary>
        ''' The azimuth of p1 to p2 turned 90 degrees to the side gives the offset of both ends.
        ''' </summary>
        Protected Overridable Sub cal_line()
            If p1 = -1 Or p2 = -1 Or d = 0 Then Exit Sub
            cs_array.inverse.pair(p1, p2)
            Dim turn As Double = -90
            If s = e_side.right Then turn = 90
            Dim perp As Double = degrees_to_radians(cs_array.inverse.direction + turn)
            aerial_temp_array.UBound = 1
            For i As Integer = 0 To 1
                Dim src As c_point = cs_array(p1)
                If i = 1 Then src = cs_array(p2)
                aerial_temp_array(i).number = i + 1
                aerial_temp_array(i).north = src.north + d * Math.Cos(perp)
                aerial_temp_array(i).east = src.east + d * Math.Sin(perp)
                aerial_temp_array(i).elevation = src.elevation
                aerial_temp_array(i).comment = "Parallel " & CStr(cs_array(p1).number) & " - " & CStr(cs_array(p2).number)
            Next
            sel_line_from_coordinates.UBound = 0
            sel_line_from_coordinates(0).line(aerial_temp_array(0).east, aerial_temp_array(0).north, aerial_temp_array(1).east, aerial_temp_array(1).north, job.color.temp)
            highlight_changed = True
        End Sub

        ''' <summary>
        ''' Stores the two points of the parallel line under the next numbers.
        ''' </summary>
        Public Overridable Sub save_point()
            If p1 = -1 Or p2 = -1 Or d = 0 Or aerial_temp_array.UBound < 1 Then Exit Sub
            For i As Integer = 0 To 1
                If Not save_one(aerial_temp_array(i), origion_type.parallel) Then Exit Sub
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The parallel line drawn on the profile, in distance along the profile and elevation.
    ''' </summary>
    Class parallel_profile
        Inherits parallel_aerial

        Protected Overrides Sub cal_line()
            If p1 = -1 Or p2 = -1 Or d = 0 Then Exit Sub
            If profile_map_array Is Nothing Then Exit Sub
            Dim a As Integer = profile_map_array(p1)
            Dim b As Integer = profile_map_array(p2)
            If a = -1 Or b = -1 Then Exit Sub
            Dim ang As Double = Math.Atan2(profile_array(b).elevation - profile_array(a).elevation, profile_array(b).east - profile_array(a).east)
            ' Right of the line is clockwise from its direction.
            If s = e_side.right Then ang -= Math.PI / 2 Else ang += Math.PI / 2
            profile_temp_array.UBound = 1
            aerial_temp_array.UBound = -1
            For i As Integer = 0 To 1
                Dim src As c_point = profile_array(a)
                If i = 1 Then src = profile_array(b)
                profile_temp_array(i).number = i + 1
                profile_temp_array(i).east = src.east + d * Math.Cos(ang)
                profile_temp_array(i).elevation = src.elevation + d * Math.Sin(ang)
                profile_temp_array(i).comment = "Parallel " & CStr(cs_array(p1).number) & " - " & CStr(cs_array(p2).number) & " (Profile)"
                profile_view_form.distance_from_anchor = profile_temp_array(i).east
                If profile_view_form.new_point_valid Then
                    aerial_temp_array.UBound += 1
                    With aerial_temp_array(aerial_temp_array.UBound)
                        .number = i + 1
                        .north = profile_view_form.new_north
                        .east = profile_view_form.new_east
                        .elevation = profile_temp_array(i).elevation
                        .comment = profile_temp_array(i).comment
                    End With
                End If
            Next
            profile_sel_line_from_coordinates.UBound = 0
            profile_sel_line_from_coordinates(0).line(profile_temp_array(0).east, profile_temp_array(0).elevation, profile_temp_array(1).east, profile_temp_array(1).elevation, job.color.temp)
            highlight_changed = True
        End Sub

        ''' <summary>
        ''' Only the ends that lie on the profile's plan line can be stored.
        ''' </summary>
        Public Overrides Sub save_point()
            For i As Integer = 0 To aerial_temp_array.UBound
                If Not save_one(aerial_temp_array(i), origion_type.parallel) Then Exit Sub
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Stores a computed point under job.next_number as ok_to_save_point decides; False when the
    ''' user refused.
    ''' </summary>
    Friend Shared Function save_one(ByVal src As c_point, ByVal origion As origion_type) As Boolean
        Dim index As Integer
        Select Case main_form.ok_to_save_point(job.next_number)
            Case e_save_action.fail
                Return False
            Case e_save_action.save
                cs_array.UBound += 1
                index = cs_array.UBound
            Case Else
                For index = 0 To cs_array.UBound
                    If cs_array(index).number = job.next_number Then Exit For
                Next
        End Select
        cs_array(index).number = job.next_number
        job.next_number += 1
        cs_array(index).north = src.north
        cs_array(index).east = src.east
        cs_array(index).elevation = src.elevation
        cs_array(index).comment = src.comment
        cs_array(index).origion = origion
        ReDim Preserve selected_points(cs_array.UBound)
        ReDim Preserve high_light_points(cs_array.UBound)
        If points_in_box IsNot Nothing Then ReDim Preserve points_in_box(cs_array.UBound)
        main_form.sync_pointnumbers()
        Return True
    End Function

    '--------------------------------------------------------------------------------
    '---- New point from its distances to two points
    '--------------------------------------------------------------------------------
    Class d2points_aerial
        Public Enum e_side
            left
            right
        End Enum

        Private p1 As Integer = -1
        Private p2 As Integer = -1
        Private s As e_side
        Private side_set As Boolean
        Private r1 As Double
        Private r2 As Double
        Private c_valid As Boolean

        Public Sub clear()
            p1 = -1
            p2 = -1
            r1 = 0
            r2 = 0
            side_set = False
            c_valid = False
        End Sub

        Public Sub points(ByVal point1 As Integer, ByVal point2 As Integer)
            p1 = point1
            p2 = point2
            cal_point()
        End Sub

        Public Property side() As e_side
            Get
                Return s
            End Get
            Set(ByVal value As e_side)
                s = value
                side_set = True
                cal_point()
            End Set
        End Property

        ''' <summary>
        ''' Distance from the first point.
        ''' </summary>
        Public Property off_set1() As Double
            Get
                Return r1
            End Get
            Set(ByVal value As Double)
                r1 = value
                cal_point()
            End Set
        End Property

        ''' <summary>
        ''' Distance from the second point.
        ''' </summary>
        Public Property off_set2() As Double
            Get
                Return r2
            End Get
            Set(ByVal value As Double)
                r2 = value
                cal_point()
            End Set
        End Property

        ''' <summary>
        ''' True when both points and the side are chosen and the two circles meet.
        ''' </summary>
        Public ReadOnly Property valid() As Boolean
            Get
                Return c_valid
            End Get
        End Property

        ''' <summary>
        ''' The circles of radius r1 about p1 and r2 about p2 cross a along the line from p1 and
        ''' h to its left or right.
        ''' </summary>
        Private Sub cal_point()
            c_valid = False
            aerial_temp_array.UBound = -1
            If p1 = -1 Or p2 = -1 Or Not side_set Or r1 <= 0 Or r2 <= 0 Then Exit Sub
            Dim dn As Double = cs_array(p2).north - cs_array(p1).north
            Dim de As Double = cs_array(p2).east - cs_array(p1).east
            Dim dist As Double = Math.Sqrt(dn ^ 2 + de ^ 2)
            If dist = 0 Or dist > r1 + r2 Or dist < Math.Abs(r1 - r2) Then
                highlight_changed = True
                Exit Sub
            End If
            Dim a As Double = (r1 ^ 2 - r2 ^ 2 + dist ^ 2) / (2 * dist)
            Dim h As Double = Math.Sqrt(Math.Max(r1 ^ 2 - a ^ 2, 0))
            ' Right of the line p1 to p2 is (dn, -de) in (east, north).
            Dim sign As Integer = -1
            If s = e_side.right Then sign = 1
            aerial_temp_array.UBound = 0
            aerial_temp_array(0).number = 1
            aerial_temp_array(0).east = cs_array(p1).east + (a * de + sign * h * dn) / dist
            aerial_temp_array(0).north = cs_array(p1).north + (a * dn - sign * h * de) / dist
            aerial_temp_array(0).elevation = job.default_elev
            aerial_temp_array(0).comment = "Distance from " & CStr(cs_array(p1).number) & " and " & CStr(cs_array(p2).number)
            c_valid = True
            highlight_changed = True
        End Sub

        Public Sub save_point()
            If Not c_valid Then Exit Sub
            save_one(aerial_temp_array(0), origion_type.distance_from_2points)
        End Sub
    End Class

End Class
