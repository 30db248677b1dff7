''' <summary>
''' Declares a set of public enumerations with no explicit values, so each member takes an Integer
''' value counting up from zero in declaration order. The types share no state and call nothing.
''' Inserting or reordering members shifts the numbers of later members, which matters wherever a
''' value is converted to or from Integer.
''' </summary>
Public Enum line_type
    P_to_P
    P_to_P_with_arrow
    Edge_to_Edge
    Edge_to_Edge_with_arrow
End Enum

Public Enum line_origion
    aerial
    profile
End Enum

Public Enum e_directiontype
    Decmial
    HMS
    Bearing
End Enum

Public Enum e_unittype
    Feet
    Meters
End Enum

''' <summary>
''' Ten members, so values run from datacollector_file as 0 to parallel as 9.
''' </summary>
Public Enum origion_type
    datacollector_file
    crossSection_point
    transverse_file
    intersection
    distance_from_2points
    curve
    cadd
    point_at_interval
    contour_mouse
    parallel
End Enum

Public Enum e_temp_point_status
    no_point
    in_progress
    checking
End Enum

Public Enum e_edit_action
    next_number
    renumber
    move
    delete
End Enum

Public Enum toString_type
    comment
    comment_and_line
End Enum

Public Enum e_drawtype
    Job
    StationOnJob
    StationOnlyJobScale
    StationOnlyStationScale
End Enum

Public Enum e_asciitype
    north_east
    east_north
End Enum

Public Enum e_boundry_type
    line_curve
    feature
End Enum

Public Enum e_import_action
    no_old_file
    overwite_old
    leave_old
    renumber_append
    close_old_start_new
End Enum

Public Enum e_profile_type
    none
    map_to_plane
    inverse
    stations
End Enum

Public Enum e_view
    no_points
    all_points
    box_points
End Enum

Public Enum e_feature_type
    profile_inverse
    profile_plane
    profile_stations
    aerial
End Enum

Public Enum e_feature_point_type
    point
    curve_CW
    curve_CCW
    line_break
    feature
End Enum
