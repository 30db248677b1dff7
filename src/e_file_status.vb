''' <summary>
''' Declares two enumerations numbered from zero; here loaded, not none, is 0.
''' </summary>
Public Enum e_file_status
    loaded
    none
    open_clean
    open_dirty
End Enum

Public Enum e_new_job
    zero_points
    one_point
    four_points
End Enum
