''' <summary>
''' Describes which points are included in a feature.
''' </summary>
''' <remarks></remarks>
Friend Enum e_feature_source
    ''' <summary>
    ''' none is 0, the value a fresh variable holds.
    ''' </summary>
    none
    all
    selected
    box
    curves
End Enum
