''' <summary>
''' Names five window choices numbered from zero, with none last as 4.
''' </summary>
Friend Enum e_window_type
    full
    selected
    box
    box_selected
    none
End Enum
