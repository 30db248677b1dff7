''' <summary>
''' A position: north, east and elevation.
''' </summary>
Public Class Point_Cross_Section
    Public Property north() As Double
    Public Property east() As Double
    Public Property elevation() As Double
End Class

''' <summary>
''' A point of the job: its position with number, comment and where it came from.
''' </summary>
Public Class c_point
    Inherits Point_Cross_Section
    Public Property number() As Integer
    Public Property comment() As String = ""
    Public Property origion() As origion_type
    Public Property ToString_type() As toString_type

    ''' <summary>
    ''' The number and comment, as the point lists show it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return CStr(number) & " " & comment
    End Function
End Class

''' <summary>
''' Inverse between two points of the source array: azimuth in degrees (0 = north, clockwise),
''' horizontal and slope distances, height difference and grade.
''' </summary>
Public Class c_inverse
    Private pt() As c_point
    Private c_direction As Double
    Private c_h_dist As Double
    Private c_s_dist As Double
    Private c_delta_elev As Double
    Private c_slope As Double

    Public Property source_array() As System.Array
        Get
            Return pt
        End Get
        Set(ByVal Value As System.Array)
            pt = CType(Value, c_point())
        End Set
    End Property

    ''' <summary>
    ''' Computes the inverse from point a to point b. An index outside the array, or to an empty
    ''' slot, gives zeros.
    ''' </summary>
    Public Sub pair(ByVal a As Integer, ByVal b As Integer)
        c_direction = 0 : c_h_dist = 0 : c_s_dist = 0 : c_delta_elev = 0 : c_slope = 0
        If pt Is Nothing OrElse a < 0 OrElse b < 0 OrElse a > pt.GetUpperBound(0) OrElse b > pt.GetUpperBound(0) Then Exit Sub
        If pt(a) Is Nothing OrElse pt(b) Is Nothing Then Exit Sub

        Dim d_east As Double = pt(b).east - pt(a).east
        Dim d_north As Double = pt(b).north - pt(a).north
        c_direction = xy_xy_to_angle(pt(a).east, pt(a).north, pt(b).east, pt(b).north)
        c_h_dist = Math.Sqrt(d_east ^ 2 + d_north ^ 2)
        c_delta_elev = pt(b).elevation - pt(a).elevation
        c_s_dist = Math.Sqrt(c_h_dist ^ 2 + c_delta_elev ^ 2)
        If c_h_dist <> 0 Then c_slope = c_delta_elev / c_h_dist
    End Sub

    Public ReadOnly Property direction() As Double
        Get
            Return c_direction
        End Get
    End Property
    Public ReadOnly Property h_dist() As Double
        Get
            Return c_h_dist
        End Get
    End Property
    Public ReadOnly Property s_dist() As Double
        Get
            Return c_s_dist
        End Get
    End Property
    Public ReadOnly Property delta_elev() As Double
        Get
            Return c_delta_elev
        End Get
    End Property
    ''' <summary>
    ''' Rise over run as a fraction: 0.025 is a 2.5% grade.
    ''' </summary>
    Public ReadOnly Property slope() As Double
        Get
            Return c_slope
        End Get
    End Property
End Class

''' <summary>
''' Declared for the navigate panel's drawing code, which holds no alignment yet.
''' </summary>
Public Class c_alignment
End Class
