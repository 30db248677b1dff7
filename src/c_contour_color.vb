''' <summary>
'''  Choice of contour colors, the difference is in the number of slices until the color will reapeat itself.
''' </summary>
''' <remarks></remarks>
Friend Enum c_contour_color
    ''' <summary>
    ''' TIN is 0, so an unassigned colour choice selects TIN.
    ''' </summary>
    TIN
    Four_colors
    Ten_colors
End Enum
