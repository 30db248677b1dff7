''' <summary>
''' Holds a resizable array of c_line_from_coordinates objects, sized through UBound, with a default
''' indexed property that reads or replaces entries by position.
''' </summary>
Public Class c_array_line_from_coordinates
    Private line_array() As c_line_from_coordinates
    Private upperbound As Integer = -1

    Public Property UBound() As Integer
        Get
            Return Me.upperbound
        End Get
        Set(ByVal Value As Integer)
            Dim index As Integer
            Dim l_new_line As CS2.c_line_from_coordinates

            ' -1 empties every slot up to the current bound, but the array keeps its length.
            If Value = -1 Then  'Deallocate the contents.
                For index = 0 To Me.upperbound
                    Me.line_array(index) = Nothing
                Next index
                Me.upperbound = Value
            Else  'Allocate the contents.

                Me.upperbound = Value
                ' A smaller bound drops the trailing lines. A larger one keeps the existing lines,
                ' and the loop below then fills only the slots that are still Nothing.
                ReDim Preserve Me.line_array(Value)

                For index = 0 To Me.upperbound
                    l_new_line = New CS2.c_line_from_coordinates
                    If Me.line_array(index) Is Nothing Then
                        Me.line(index) = l_new_line
                    End If
                Next index

            End If

        End Set
    End Property

    Default Public Property line(ByVal index As Integer) As c_line_from_coordinates
        Get
            ' An index past the array's length throws. After UBound is set to -1, the old indices
            ' can still return Nothing.
            Return Me.line_array(index)
        End Get
        Set(ByVal Value As c_line_from_coordinates)
            Me.line_array(index) = Value
        End Set
    End Property

End Class
