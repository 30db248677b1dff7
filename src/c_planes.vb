' Works out the plane through three stored points and keeps containers for points and colored
' lines. c_array_point owns a resizable array of c_point objects and hands that same array to one
' shared c_plane and one shared c_inverse, so both work on the current points by index. c_plane
' turns three indexes into Ax + By + Cz + D = 0, orients the normal toward rising elevation and
' derives slope, slope angle and slope direction. Setting its point then yields a signed distance
' built from those values, so plane_points must run first. The line classes and their arrays only
' store indexes, directions, lengths, coordinates and colors.
Option Explicit On
Option Strict On

Imports System.Windows.Forms


Public Class c_plane


#Region "variables"

    ''' <summary>
    ''' Array handed in through source_array; plane_points checks its indexes against this array's
    ''' upper bound.
    ''' </summary>
    Private pt() As c_point
    Private p1 As Integer 'three points that define this plane
    Private p2 As Integer
    Private p3 As Integer

    Private c_A As Double 'Calculated values
    Private c_B As Double
    Private c_C As Double
    Private c_D As Double
    ''' <summary>
    ''' Either -1 or 1, chosen so that flip times the plane normal points toward higher elevation;
    ''' it also sets the sign of distance.
    ''' </summary>
    Private flip As Double 'used to indicate the direction of the plane

    Private c_slope_direction As Double
    Private c_slope_angle As Double
    Private c_slope As Double

    ''' <summary>
    ''' Index last given to the point property; c_distance is that point's signed distance from the
    ''' plane.
    ''' </summary>
    Private c_point As Integer
    Private c_distance As Double

#End Region

    ''' <summary>
    ''' the array of points from which the plane is calculated
    ''' </summary>
    ''' <value>array of points</value>
    Public Property source_array() As System.Array
        Get
            Return pt
        End Get
        Set(ByVal Value As System.Array)
            ' CType throws if the array passed in is not a c_point array.
            pt = CType(Value, c_point())
        End Set
    End Property

    ''' <summary>
    ''' given three points, calculate the Ax + By + Cz + D = 0 equation of the plane.
    ''' </summary>
    Public Sub plane_points(ByVal point1 As Integer, ByVal point2 As Integer, ByVal point3 As Integer)
        ' Any index below zero or past the array's upper bound becomes -1, which marks the whole
        ' call as invalid.
        If point1 < 0 Then point1 = -1
        If point2 < 0 Then point2 = -1
        If point3 < 0 Then point3 = -1

        If point1 > pt.GetUpperBound(0) Then point1 = -1
        If point2 > pt.GetUpperBound(0) Then point2 = -1
        If point3 > pt.GetUpperBound(0) Then point3 = -1


        p1 = point1
        p2 = point2
        p3 = point3

        ' With an invalid index the constants and distance become zero, while flip and the three
        ' slope values keep whatever the previous call left.
        If p1 = -1 Or p2 = -1 Or p3 = -1 Then
            c_A = 0.0
            c_B = 0.0
            c_C = 0.0
            c_D = 0.0
            c_distance = 0.0
            Exit Sub
        End If

        ' East is used as x, north as y and elevation as z, read from cs_array at the three
        ' indexes.
        Dim x1 As Double = cs_array(point1).east
        Dim x2 As Double
        Dim x3 As Double
        Dim y1 As Double = cs_array(point1).north
        Dim y2 As Double
        Dim y3 As Double
        Dim z1 As Double = cs_array(point1).elevation
        Dim z2 As Double
        Dim z3 As Double

        x2 = cs_array(point2).east
        y2 = cs_array(point2).north
        z2 = cs_array(point2).elevation

        x3 = cs_array(point3).east
        y3 = cs_array(point3).north
        z3 = cs_array(point3).elevation

        ' A, B and C expand the cross product of (P2 - P1) and (P3 - P1), so (A, B, C) is normal
        ' to the plane; D is then negated so that point1 gives A*x1 + B*y1 + C*z1 + D = 0.
        c_A = y1 * (z2 - z3) + y2 * (z3 - z1) + y3 * (z1 - z2)
        c_B = z1 * (x2 - x3) + z2 * (x3 - x1) + z3 * (x1 - x2)
        c_C = x1 * (y2 - y3) + x2 * (y3 - y1) + x3 * (y1 - y2)
        c_D = x1 * (y2 * z3 - y3 * z2) + x2 * (y3 * z1 - y1 * z3) + x3 * (y1 * z2 - y2 * z1)
        c_D = c_D * -1

        ' now that the constants are calculated, calculate the direction of the unit normal
        Const test_point_B As Double = 100.0
        ' Tests a point 10 above point1: its signed distance is 10*C/|n|, so flip takes the sign
        ' that makes the flipped normal point upward.
        If (A * x1 + B * y1 + C * (z1 + 10) + D) / Math.Sqrt(A ^ 2 + B ^ 2 + C ^ 2) < 0 Then
            flip = -1
        Else
            flip = 1
        End If

        Dim x As Double
        Dim y As Double
        Dim z As Double

        ' Because point1 lies on the plane, shifting it 100 east or north leaves only
        ' 100*flip*A/|n| and 100*flip*B/|n|, the horizontal part of the upward unit normal scaled
        ' by 100; that part points the way the plane falls.
        x = flip * (A * (x1 + test_point_B) + B * y1 + C * z1 + D) / Math.Sqrt(A ^ 2 + B ^ 2 + C ^ 2)
        y = flip * (A * x1 + B * (y1 + test_point_B) + C * z1 + D) / Math.Sqrt(A ^ 2 + B ^ 2 + C ^ 2)

        ' Direction from point1 toward the horizontal part of the normal, which is the direction
        ' in which the plane goes down.
        c_slope_direction = xy_xy_to_angle(x1, y1, x1 + x, y1 + y)

        ' Points (0,0,0), (1,0,-1), (0,1,0) give A=1, B=0, C=1, D=0 (the plane z = -x) and flip=1;
        ' x = 70.71, y = 0, z = 70.71, asin(0.7071) is 45 degrees and slope = tan = 1.
        z = Math.Sqrt(x ^ 2 + y ^ 2)
        c_slope_angle = Math.Asin(z / test_point_B) ' in radians
        ' A level plane has no horizontal normal part, so there is no direction and it is set to
        ' 0.
        If c_slope_angle = 0 Then
            c_slope_direction = 0
        End If
        c_slope = Math.Tan(c_slope_angle)
        c_slope_angle = radians_to_degrees(c_slope_angle)


    End Sub

    Public ReadOnly Property A() As Double
        Get
            Return c_A
        End Get
    End Property
    Public ReadOnly Property B() As Double
        Get
            Return c_B
        End Get
    End Property
    Public ReadOnly Property C() As Double
        Get
            Return c_C
        End Get
    End Property
    Public ReadOnly Property D() As Double
        Get
            Return c_D
        End Get
    End Property
    Public ReadOnly Property slope_direction() As Double
        Get
            Return c_slope_direction
        End Get
    End Property
    Public ReadOnly Property slope() As Double
        Get
            Return c_slope
        End Get
    End Property
    Public ReadOnly Property slope_angle() As Double
        Get
            Return c_slope_angle
        End Get
    End Property

    Public Property point() As Integer
        Get
            Return c_point
        End Get
        Set(ByVal Value As Integer)
            ' Uses the constants and flip from the most recent plane_points call; change the plane
            ' first, then set point.
            c_point = Value
            ' get the distance from the plane to the point

            Dim x As Double
            Dim y As Double
            Dim z As Double

            x = cs_array(c_point).east
            y = cs_array(c_point).north
            z = cs_array(c_point).elevation


            ' Signed distance (Ax + By + Cz + D) / |n|, times flip so a point above the plane is
            ' positive and one below is negative.
            c_distance = CDbl(flip * (c_A * x + c_B * y + c_C * z + c_D) / Math.Sqrt(c_A * c_A + c_B * c_B + c_C * c_C))


        End Set
    End Property


    ''' <summary>
    ''' return the distance from the point to the plane represented by the last set of 3 points.
    ''' </summary>
    ''' <remarks>negative if the point is below the plane</remarks>
    Public ReadOnly Property distance() As Double
        Get
            Return c_distance
        End Get
    End Property





End Class


Public Class c_array_point

#Region "variables"

    Private pt() As c_point
    ''' <summary>
    ''' -1 means empty; otherwise it is the last usable index of pt.
    ''' </summary>
    Private upperbound As Integer = -1
    Private tostring_kind As toString_type

    ''' <summary>
    ''' Single instances reused for every query, so every caller gets the same object and the latest
    ''' results overwrite earlier ones.
    ''' </summary>
    Private my_inverse As c_inverse = New c_inverse
    Private my_plane As c_plane = New c_plane

#End Region
    Property UBound() As Integer
        Get
            UBound = upperbound
        End Get
        Set(ByVal Value As Integer)
            Dim idx As Integer
            Dim a_pt As c_point

            ' Values below -1 are clamped to -1, which empties the collection.
            If Value < -1 Then Value = -1

            ' Emptying only drops the references; the array keeps its size until the next resize.
            If Value = -1 Then
                For idx = 0 To upperbound
                    pt(idx) = Nothing
                Next
                upperbound = Value
            Else
                ' ReDim Preserve keeps existing points up to the new bound and fills only empty
                ' slots, e.g. growing from 2 to 4 keeps indexes 0 to 2 and adds new points at 3
                ' and 4.
                upperbound = Value
                ReDim Preserve pt(Value)
                For idx = 0 To upperbound
                    If pt(idx) Is Nothing Then
                        a_pt = New c_point
                        pt(idx) = a_pt
                    End If
                Next
            End If
        End Set
    End Property
    Default Public Property point(ByVal index As Integer) As c_point
        Get
            Return pt(index)
        End Get
        Set(ByVal Value As c_point)
            pt(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Given the 2 points return the reference to the container holding the inverse solution
    ''' </summary>
    ''' <value>two points that define the rhumb line</value>
    ''' <remarks>used to query the result of calculation</remarks>
    Public ReadOnly Property inverse() As c_inverse
        Get
            ' The current array is passed in on every access, so results follow points that were
            ' resized or replaced since the last query.
            my_inverse.source_array = pt
            Return my_inverse
        End Get
    End Property

    ''' <summary>
    ''' given three points, return the plane containing the points
    ''' </summary>
    ''' <value>array of points</value>
    ''' <remarks>used to query the result of calculation</remarks>
    Public ReadOnly Property plane() As c_plane
        Get
            my_plane.source_array = pt
            Return my_plane
        End Get
    End Property

    ''' <summary>
    ''' change a property value for all points in the collection
    ''' </summary>
    ''' <value>constant indicating text, grid, state-plane, etc.</value>
    ''' <remarks>included to permit change for whole array</remarks>
    Public Property ToString_type() As toString_type
        Get
            ToString_type = tostring_kind
        End Get
        Set(ByVal Value As toString_type)
            Dim idx As Integer
            tostring_kind = Value
            ' The new kind is stored first, so an empty collection still remembers it; points
            ' created by a later UBound increase are not given it here.
            If upperbound = -1 Then Exit Property

            For idx = 0 To upperbound
                pt(idx).ToString_type = Value
            Next
        End Set
    End Property
End Class

Public Class c_line

#Region "variables"
    Private c_start As Integer
    Private c_end As Integer
    Private c_color As Color
    Private c_type As line_type
#End Region

    ''' <summary>
    ''' Sets all four fields at once; the indexes name points held elsewhere.
    ''' </summary>
    Public Sub line(ByVal start_pt As Integer, ByVal end_pt As Integer, ByVal color As Color, ByVal type As line_type)
        c_start = start_pt
        c_end = end_pt
        c_color = color
        c_type = type
    End Sub


    Public Property start_point() As Integer
        Get
            Return c_start
        End Get
        Set(ByVal Value As Integer)
            c_start = Value
        End Set
    End Property

    Public Property end_point() As Integer
        Get
            Return c_end
        End Get
        Set(ByVal Value As Integer)
            c_end = Value
        End Set
    End Property

    Public Property color() As Color
        Get
            Return c_color
        End Get
        Set(ByVal Value As Color)
            c_color = Value
        End Set
    End Property

    Public Property type() As line_type
        Get
            Return c_type
        End Get
        Set(ByVal Value As line_type)
            c_type = Value
        End Set
    End Property


End Class

Public Class c_array_line

#Region "variables"

    Private line_array() As c_line
    Private upperbound As Integer = -1

#End Region
    Property UBound() As Integer
        Get
            UBound = upperbound
        End Get
        Set(ByVal Value As Integer)
            Dim idx As Integer
            Dim a_pt As c_line

            ' Unlike c_array_point, values below -1 are not clamped here.
            If Value = -1 Then
                For idx = 0 To upperbound
                    line_array(idx) = Nothing
                Next
                upperbound = Value
            Else
                ' A new c_line is built each pass but stored only where the slot is empty, so
                ' existing lines survive a resize.
                upperbound = Value
                ReDim Preserve line_array(Value)
                For idx = 0 To upperbound
                    a_pt = New c_line
                    If line_array(idx) Is Nothing Then Me.line(idx) = a_pt
                Next
            End If
        End Set
    End Property
    Default Public Property line(ByVal index As Integer) As c_line
        Get
            Return line_array(index)
        End Get
        Set(ByVal Value As c_line)
            line_array(index) = Value
        End Set
    End Property


End Class


Public Class c_line_dir

#Region "variables"
    ''' <summary>
    ''' Defaults to the enum's zero value until set.
    ''' </summary>
    Private c_origion As line_origion
    Private c_start As Integer
    Private c_dir As Double = 0.0
    Private c_length As Double = 0.0
    Private c_color As Color = Color.Black
#End Region

    ''' <summary>
    ''' Writes the fields directly, so the wrap of direction and the length clamp done by the
    ''' properties do not apply here.
    ''' </summary>
    Public Sub line(ByVal start_point As Integer, ByVal direction As Double, ByVal length As Double, ByVal color As Color)
        c_start = start_point
        c_dir = direction
        c_length = length
        c_color = color
    End Sub

    ''' <summary>
    ''' indicate whether the line starts from the azimuth direction or the bearing direction
    ''' </summary>
    ''' <remarks>default = azimuth type</remarks>
    Public Property origion() As line_origion
        Get
            Return c_origion
        End Get
        Set(ByVal Value As line_origion)
            c_origion = Value
        End Set
    End Property

    Public Property start_point() As Integer
        Get
            Return c_start
        End Get
        Set(ByVal Value As Integer)
            c_start = Value
        End Set
    End Property

    ''' <summary>
    ''' the direction of the line as a value in the range of [0,360)
    ''' </summary>
    ''' <value>the direction as an azimuth or bearing value</value>
    ''' <remarks>this setting considers the value presented starts from north</remarks>
    Public Property direction() As Double
        Get
            Return c_dir
        End Get
        Set(ByVal Value As Double)
            ' One 360 shift is applied, so -30 becomes 330 and 370 becomes 10; inputs from -360 up
            ' to 720 end in [0,360).
            If Value < 0.0 Then
                Value = Value + 360.0
            ElseIf Value >= 360.0 Then
                Value = Value - 360.0
            End If
            c_dir = Value
        End Set
    End Property

    Property length() As Double
        Get
            Return c_length
        End Get
        Set(ByVal Value As Double)
            ' Negative lengths are stored as 0.
            If Value < 0.0 Then
                c_length = 0.0
            Else
                c_length = Value
            End If
        End Set
    End Property

    Public Property color() As Color
        Get
            Return c_color
        End Get
        Set(ByVal Value As Color)
            c_color = Value
        End Set
    End Property


End Class

Public Class c_array_line_at_dir

#Region "variables"

    Private line_array() As c_line_dir
    Private upperbound As Integer = -1

#End Region
    Property UBound() As Integer
        Get
            UBound = upperbound
        End Get
        Set(ByVal Value As Integer)
            Dim idx As Integer
            Dim a_pt As c_line_dir

            ' Values below -1 are not clamped; -1 drops the references but keeps the array size.
            If Value = -1 Then
                For idx = 0 To upperbound
                    line_array(idx) = Nothing
                Next
                upperbound = Value
            Else
                ' Slots that already hold a line are kept; only empty ones get a new c_line_dir.
                upperbound = Value
                ReDim Preserve line_array(Value)
                For idx = 0 To upperbound
                    a_pt = New c_line_dir
                    If line_array(idx) Is Nothing Then Me.line(idx) = a_pt
                Next
            End If
        End Set
    End Property
    Default Public Property line(ByVal index As Integer) As c_line_dir
        Get
            Return line_array(index)
        End Get
        Set(ByVal Value As c_line_dir)
            line_array(index) = Value
        End Set
    End Property


End Class


Public Class c_line_from_coordinates

#Region "variables"

    Private c_x0 As Double
    Private c_y0 As Double
    Private c_x1 As Double
    Private c_y1 As Double
    Private c_color As Color

#End Region

    ''' <summary>
    ''' Stores two end points by raw coordinates rather than point indexes, plus a color.
    ''' </summary>
    Public Sub line(ByVal X0 As Double, ByVal Y0 As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal color As Color)
        c_x0 = X0
        c_y0 = Y0
        c_x1 = X1
        c_y1 = Y1
        c_color = color
    End Sub

    Public Property X0() As Double
        Get
            Return c_x0
        End Get
        Set(ByVal Value As Double)
            c_x0 = Value
        End Set
    End Property
    Public Property Y0() As Double
        Get
            Return c_y0
        End Get
        Set(ByVal Value As Double)
            c_y0 = Value
        End Set
    End Property
    Public Property X1() As Double
        Get
            Return c_x1
        End Get
        Set(ByVal Value As Double)
            c_x1 = Value
        End Set
    End Property
    Public Property Y1() As Double
        Get
            Return c_y1
        End Get
        Set(ByVal Value As Double)
            c_y1 = Value
        End Set
    End Property

    Public Property color() As Color
        Get
            Return c_color
        End Get
        Set(ByVal Value As Color)
            c_color = Value
        End Set
    End Property


End Class


#Region "Wrappers"

#End Region
