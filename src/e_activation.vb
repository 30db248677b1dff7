''' <summary>
''' Names six activation levels, valued 0 for no_eula through 5 for homeowner.
''' </summary>
Public Enum e_activation
    no_eula
    eula
    demo
    full
    contour
    homeowner
End Enum
