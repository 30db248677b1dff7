''' <summary>
''' Stores one curve's name, its points of curvature, tangency and intersection, its centre, a
''' degree value and a drawing colour, each behind a plain read/write property.
''' </summary>
Public Class c_curve
    'Argument list
    Private c_name As String
    ''' <summary>
    ''' Each point field starts as its own c_point, so a newly created curve has no Nothing points
    ''' until a setter assigns one.
    ''' </summary>
    Private c_pc As New c_point  'Point of curvature
    Private c_pt As New c_point  'Point of tangency
    Private c_pi As New c_point  'Point of intersection
    Private c_center As New c_point
    Private c_degree As Double
    ''' <summary>
    ''' This field keeps the default Color, which is empty, until the color property is set.
    ''' </summary>
    Private c_color As System.Drawing.Color

#Region "Public Properties"

    ''' <summary>
    ''' The name is Nothing until it is assigned.
    ''' </summary>
    Public Property name() As String
        Get
            Return Me.c_name
        End Get
        Set(ByVal Value As String)
            Me.c_name = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands back the stored c_point itself, not a newly built one, and the setter
    ''' stores whatever value it is given.
    ''' </summary>
    Public Property pc() As c_point
        Get
            Return Me.c_pc
        End Get
        Set(ByVal Value As c_point)
            Me.c_pc = Value
        End Set
    End Property

    Public Property pt() As c_point
        Get
            Return Me.c_pt
        End Get
        Set(ByVal Value As c_point)
            Me.c_pt = Value
        End Set
    End Property

    Public Property pi() As c_point
        Get
            Return Me.c_pi
        End Get
        Set(ByVal Value As c_point)
            Me.c_pi = Value
        End Set
    End Property

    Public Property center() As c_point
        Get
            Return Me.c_center
        End Get
        Set(ByVal Value As c_point)
            Me.c_center = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given: no range check or conversion happens here.
    ''' </summary>
    Public Property degree() As Double
        Get
            Return Me.c_degree
        End Get
        Set(ByVal Value As Double)
            Me.c_degree = Value
        End Set
    End Property

    Public Property color() As System.Drawing.Color
        Get
            Return Me.c_color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.c_color = Value
        End Set
    End Property

#End Region

End Class
