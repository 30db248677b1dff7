''' <summary>
''' The reason for a state machine is because they hide complexity.  This is a simple state machine that will prevent the programmer, you and I, from executing code when they really don't want to.  There is a property in the app object, but it is very convoluted and meaning is often lost.  
''' </summary>
''' <remarks></remarks>
Friend Enum e_current_load
    ''' <summary>
    ''' none is 0, so an unassigned load state starts at none, not plane.
    ''' </summary>
    none
    plane
    points
    feature
End Enum
