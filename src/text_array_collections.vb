' Keeps growable, index-addressed lists used to place text labels: points, labels with position
' and color, and elevations each paired with its own list of label points. Each list class tracks
' its highest valid index in ub, which starts at -1 for empty. The UBound setter resizes the
' backing array with ReDim Preserve, so callers set UBound before using an index. Setting UBound
' to -1 or below empties the list.
Imports System.Windows.Forms
Imports System.Drawing

Public Class c_array_text_spacing_points
    Private ub As Integer = -1
    Private ts() As System.Drawing.Point

    Property UBound() As Integer
        Get
            Return ub
        End Get
        Set(ByVal UB_value As Integer)
            Dim start_idx As Integer
            ' Any value below -1 counts as a reset. A reset overwrites slots 0 to ub with empty
            ' points but leaves the array at its old length.
            If UB_value <= -1 Then
                For start_idx = 0 To ub
                    ts(start_idx) = New Point
                Next
                ub = -1
            Else
                ub = UB_value
                ' Existing points up to the new bound are kept, while lowering UBound drops the
                ' rest. For example, going from 5 to 2 discards points 3 to 5.
                ReDim Preserve ts(ub)
                For start_idx = 0 To ub
                    If ts(start_idx) = Nothing Then
                        Dim elev_point As New System.Drawing.Point
                        ts(start_idx) = elev_point
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indexes the array directly, not checked against ub, so an index past the array's length
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property elev_points(ByVal index As Integer) As System.Drawing.Point
        Get
            Return ts(index)
        End Get
        Set(ByVal value As System.Drawing.Point)
            ts(index) = value
        End Set
    End Property

End Class

''' <summary>
''' Holds one label's text, x and y coordinates, and draw color, with no logic.
''' </summary>
Public Class c_text_at_position
    Public Property text() As String
        Get
            Return c_text
        End Get
        Set(ByVal value As String)
            c_text = value
        End Set
    End Property
    Private c_text As String
    Public Property x() As Integer
        Get
            Return c_x
        End Get
        Set(ByVal value As Integer)
            c_x = value
        End Set
    End Property
    Private c_x As Integer
    Public Property y() As Integer
        Get
            Return c_y
        End Get
        Set(ByVal value As Integer)
            c_y = value
        End Set
    End Property
    Private c_y As Integer

    Public Property color() As System.Drawing.Color
        Get
            Return Me.c_color
        End Get
        Set(ByVal value As Color)
            Me.c_color = value
        End Set
    End Property
    Private c_color As System.Drawing.Color
End Class

Public Class c_array_text_at_position
    Private ub As Integer = -1
    Private ts() As c_text_at_position

    Public Property UBound() As Integer
        Get
            Return ub
        End Get
        Set(ByVal UB_value As Integer)
            Dim start_idx As Integer
            If UB_value <= -1 Then
                For start_idx = 0 To ub
                    ts(start_idx) = Nothing
                Next
                ub = -1
            Else
                ub = UB_value
                ' Only empty slots get new labels, so existing labels keep their references and
                ' every index from 0 to ub holds an object whose fields callers can set in place.
                For start_idx = 0 To ub
                    ReDim Preserve ts(ub)
                    If ts(start_idx) Is Nothing Then
                        Dim elev_text As New c_text_at_position
                        ts(start_idx) = elev_text
                    End If
                Next
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns the stored object itself, so changing its text, position or color changes the list's
    ''' entry.
    ''' </summary>
    Default Public Property elev_text(ByVal index As Integer) As c_text_at_position
        Get
            Return ts(index)
        End Get
        Set(ByVal value As c_text_at_position)
            ts(index) = value
        End Set
    End Property
End Class

''' <summary>
''' Contour elevations that carry labels, each with the positions of its labels so far.
''' </summary>
Public Class c_array_text_spacing
    Private ub As Integer = -1
    Private elev() As Double
    Private text_points() As c_array_text_spacing_points

    Property UBound() As Integer
        Get
            Return ub
        End Get
        Set(ByVal UB_value As Integer)
            ' Unlike the other two list classes, a reset here releases both arrays entirely.
            If UB_value <= -1 Then
                elev = Nothing
                text_points = Nothing
                ub = -1
            Else
                ReDim Preserve elev(UB_value)
                ReDim Preserve text_points(UB_value)
                ' Only indices above the old ub get fresh point lists. Raising ub from 2 to 4
                ' creates slots 3 and 4 and leaves 0 to 2 with their points. When shrinking, this
                ' loop runs zero times.
                For idx As Integer = ub + 1 To UB_value
                    text_points(idx) = New c_array_text_spacing_points
                Next
                ub = UB_value
            End If
        End Set
    End Property

    Default Public Property item(ByVal index As Integer) As Double
        Get
            Return elev(index)
        End Get
        Set(ByVal value As Double)
            elev(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored list, so points added through it stay attached to the elevation at the
    ''' same index.
    ''' </summary>
    Public ReadOnly Property get_text_points(ByVal index As Integer) As c_array_text_spacing_points
        Get
            Return text_points(index)
        End Get
    End Property
End Class
