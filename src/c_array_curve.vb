''' <summary>
''' Keeps a resizable array of c_curve objects, sized through UBound: setting it to a non-negative
''' bound allocates empty slots, and setting -1 clears the slots. The default indexed property then
''' reads or replaces single entries by position.
''' </summary>
Public Class c_array_curve
    Private curve_array() As c_curve
    Private upperbound As Integer = -1

    Public Property UBound() As Integer
        Get
            Return Me.upperbound
        End Get

        Set(ByVal Value As Integer)
            Dim index As Integer
            Dim l_new_curve As CS2.c_curve

            ' Clearing sets each slot from 0 to the old bound to Nothing but leaves the array
            ' length as it was. On a never-sized instance, the loop 0 To -1 runs zero times.
            If Value = -1 Then  'Deallocate the contents.
                For index = 0 To Me.upperbound
                    Me.curve_array(index) = Nothing
                Next index
                Me.upperbound = Value
            Else  'Allocate the contents.

                Me.upperbound = Value
                ' Preserve keeps the curves already stored. For example, going from 1 to 3 keeps
                ' slots 0 and 1 and fills slots 2 and 3 with new curves.
                ReDim Preserve Me.curve_array(Value)

                For index = 0 To Me.upperbound
                    l_new_curve = New CS2.c_curve
                    If Me.curve_array(index) Is Nothing Then
                        Me.curve(index) = l_new_curve
                    End If
                Next index
            End If
        End Set

    End Property

    Default Public Property curve(ByVal index As Integer) As c_curve
        Get
            Return Me.curve_array(index)
        End Get
        Set(ByVal Value As c_curve)
            Me.curve_array(index) = Value
        End Set
    End Property

End Class
