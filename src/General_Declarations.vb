' Holds the program's shared data model: features contain sections, sections contain boundaries,
' and boundaries contain point descriptors, with separate containers for TINs, TIN triangle data,
' terrains, display selections and rectangles. Each container wraps a private array and an
' upper-bound field, and its UBound-style setter is the only way the array is created or resized.
' Object-holding containers ReDim Preserve the array and fill every empty slot with a new object,
' so callers can index straight after setting the bound. Setting -1 nulls the slots instead of
' shrinking the array. c_feature keeps the boundary count of all its sections in step.
Imports System.Drawing
''' <summary>
''' One slot of a boundary's point list: a segment kind plus an integer index, both unset until
''' assigned.
''' </summary>
Public Class c_line_descripter
    Public Property segment() As e_feature_point_type
    Public Property index() As Integer
End Class

''' <summary>
''' A single boundary inside a section, holding its point slots together with style values (pen
''' width, color, hatch), a closed flag and stored measurements (area, perimeter, station offset),
''' all starting at the defaults shown.
''' </summary>
Public Class c_boundry
    Public Property closed_boundry() As Boolean = False
    Public Property area() As Double = 0
    Public Property perimeter() As Double = 0
    Public Property station_offset() As Double = 0
    Public Property pen_width() As Integer = 1
    Public Property color() As Color = Color.Black
    Public Property hatch() As Integer = -1
    ''' <summary>
    ''' Reads and writes the backing array with no check of its own, so UBound_points must have been
    ''' set to 0 or more first, or the array is still Nothing and any access throws.
    ''' </summary>
    Default Public Property point(ByVal index As Integer) As c_line_descripter
        Get
            Return c_point(index)
        End Get
        Set(ByVal value As c_line_descripter)
            c_point(index) = value
        End Set
    End Property
    Public Property UBound_points() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            ' Only the exact value -1 takes this clearing branch; it nulls every slot up to the
            ' old bound but keeps the array's length, so a later positive bound reuses it and
            ' refills the nulled slots.
            If value = -1 Then
                For i As Integer = 0 To upperbound
                    point(i) = Nothing
                Next
                upperbound = value
            Else
                ' The bound is stored before the resize because the fill loop below reads it;
                ' ReDim Preserve keeps existing entries, e.g. going from 2 to 4 keeps slots 0 to 2
                ' and creates 3 and 4, while going from 4 to 1 drops slots 2 to 4.
                upperbound = value
                ReDim Preserve c_point(value)
                ' Guarantees that every slot up to the bound holds an object after any
                ' non-negative set, so callers can assign point(i).index without creating the
                ' descriptor first.
                For i As Integer = 0 To upperbound
                    If point(i) Is Nothing Then
                        Dim pt As New c_line_descripter
                        point(i) = pt
                    End If
                Next
            End If
        End Set
    End Property
    Private c_point() As c_line_descripter
    Private upperbound As Integer = -1
    ''' <summary>
    ''' Read-only alias that goes through the default point property, with the same precondition on
    ''' UBound_points.
    ''' </summary>
    Public ReadOnly Property p(ByVal index As Integer) As c_line_descripter
        Get
            Return point(index)
        End Get
    End Property
End Class

''' <summary>
''' One section of a feature, identified by name and the plane_0, plane_1 and cl_point integers (all
''' -1 until set), owning a resizable list of boundaries built the same way as a boundary's point
''' list.
''' </summary>
Public Class c_section
    Public Property plane_0() As Integer = -1
    Public Property plane_1() As Integer = -1
    Public Property cl_point() As Integer = -1
    Public Property name() As String = "Default"
    Default Public Property boundry(ByVal index As Integer) As c_boundry
        Get
            Return c_boundry(index)
        End Get
        Set(ByVal value As c_boundry)
            c_boundry(index) = value
        End Set
    End Property
    Public Property UBound_boundrys() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            ' Exact -1 nulls the boundaries but leaves the array allocated; any other value
            ' resizes and fills empty slots with new default boundaries.
            If value = -1 Then
                For i As Integer = 0 To upperbound
                    c_boundry(i) = Nothing
                Next
                upperbound = value
            Else
                upperbound = value
                ReDim Preserve c_boundry(value)
                For i As Integer = 0 To upperbound
                    If c_boundry(i) Is Nothing Then
                        Dim new_boundry As New c_boundry
                        c_boundry(i) = new_boundry
                    End If
                Next
            End If
        End Set
    End Property
    Private c_boundry() As c_boundry
    Private upperbound As Integer = -1
End Class

''' <summary>
''' A named feature holding sections, each with the same number of boundaries, plus per-feature
''' boundary names and types indexed by boundary number, so boundary b has one name and type across
''' every section. Scale values default to 10 and auto_bounds to True.
''' </summary>
Public Class c_feature
    Public Property name() As String
    Public Property type() As e_feature_type
    Public Property used_as_boundry() As Boolean = False
    Public Property auto_bounds() As Boolean = True
    Public Property upper_bound() As Double
    Public Property lower_bound() As Double
    Public Property horizontal_scale() As Double = 10
    Public Property vertical_scale() As Double = 10
    Default Public Property section(ByVal index As Integer) As c_section
        Get
            Return c_section(index)
        End Get
        Set(ByVal value As c_section)
            c_section(index) = value
        End Set
    End Property
    ''' <summary>
    ''' Either order of setting UBound_boundrys and UBound_sections leaves all sections with the
    ''' same boundary count: new sections take the current count here, and existing ones are updated
    ''' by the UBound_boundrys setter.
    ''' </summary>
    Public Property UBound_sections() As Integer
        Get
            Return upperbound_sections
        End Get
        Set(ByVal value As Integer)
            If value = -1 Then
                For i As Integer = 0 To upperbound_sections
                    c_section(i) = Nothing
                Next
                upperbound_sections = value
            Else
                upperbound_sections = value
                ReDim Preserve c_section(value)
                For i As Integer = 0 To upperbound_sections
                    If c_section(i) Is Nothing Then
                        Dim sect As New c_section
                        c_section(i) = sect
                        ' Skipped while no boundary count has been set, so new sections then start
                        ' with no boundaries.
                        If upperbound_boundrys <> -1 Then
                            c_section(i).UBound_boundrys = upperbound_boundrys
                        End If
                        ' Section 0 is the style template: each later new section copies closed
                        ' flag, color, hatch and pen width per boundary from it. Section 0 always
                        ' has the same boundary count because both setters apply one count to
                        ' every section. Example: with 3 sections and 2 boundaries, extending to 5
                        ' sections copies section 0's current styles into sections 3 and 4 only,
                        ' leaving sections 1 and 2 untouched.
                        If i > 0 Then
                            'load global defaules
                            For bndry As Integer = 0 To c_section(i).UBound_boundrys
                                c_section(i).boundry(bndry).closed_boundry = c_section(0).boundry(bndry).closed_boundry
                                c_section(i).boundry(bndry).color = c_section(0).boundry(bndry).color
                                c_section(i).boundry(bndry).hatch = c_section(0).boundry(bndry).hatch
                                c_section(i).boundry(bndry).pen_width = c_section(0).boundry(bndry).pen_width
                            Next
                        End If
                    End If
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Name and type accessors index arrays that exist only after UBound_boundrys has been set to 0
    ''' or more.
    ''' </summary>
    Public Function get_boundry_name(ByVal index As Integer) As String
        Return c_boundry_name(index)
    End Function
    Public Sub set_boundry_name(ByVal index As Integer, ByVal value As String)
        c_boundry_name(index) = value
    End Sub
    Public Function get_boundry_type(ByVal index As Integer) As e_boundry_type
        Return c_boundry_type(index)
    End Function
    Public Sub set_boundry_type(ByVal index As Integer, ByVal value As e_boundry_type)
        c_boundry_type(index) = value
    End Sub
    Public Property UBound_boundrys() As Integer
        Get
            Return upperbound_boundrys
        End Get
        Set(ByVal value As Integer)
            upperbound_boundrys = value
            ' On -1 the name array is dropped and every section's boundaries are cleared. The type
            ' array stays as it is.
            If value = -1 Then
                c_boundry_name = Nothing
                For i As Integer = 0 To upperbound_sections
                    c_section(i).UBound_boundrys = value
                Next
            Else
                ' Names and types are resized together and keep existing entries; new name slots
                ' are Nothing and new type slots hold the enum's zero value. Each existing section
                ' is then resized and gets new boundaries in any empty slot.
                ReDim Preserve c_boundry_name(value)
                ReDim Preserve c_boundry_type(value)
                If upperbound_sections <> -1 Then
                    For i As Integer = 0 To upperbound_sections
                        c_section(i).UBound_boundrys = value
                    Next
                End If
            End If
        End Set
    End Property
    Private c_section() As c_section
    Private upperbound_sections As Integer = -1

    Private c_boundry_name() As String
    Private c_boundry_type() As e_boundry_type
    Private upperbound_boundrys As Integer = -1
End Class

''' <summary>
''' Top-level list of features, resized through UBound.
''' </summary>
Public Class c_array_features
    Default Public Property feature(ByVal index As Integer) As c_feature
        Get
            Return c_features(index)
        End Get
        Set(ByVal value As c_feature)
            c_features(index) = value
        End Set
    End Property
    Public Property UBound() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            ' Any value at or below -1 clears the slots and stores exactly -1, unlike the boundary
            ' and section setters, which treat only -1 this way.
            If value <= -1 Then
                For i As Integer = 0 To upperbound
                    c_features(i) = Nothing
                Next
                upperbound = -1
            Else
                upperbound = value
                ReDim Preserve c_features(value)
                For i As Integer = 0 To upperbound
                    If c_features(i) Is Nothing Then
                        Dim feat_new As New c_feature
                        c_features(i) = feat_new
                    End If
                Next
            End If
        End Set
    End Property
    Private c_features() As c_feature
    Private upperbound As Integer = -1
End Class

''' <summary>
''' Three plain integers named after the feature, section and boundary levels, all 0 on creation.
''' </summary>
Public Class c_display_boundrys
    Public Property feature() As Integer
    Public Property section() As Integer
    Public Property boundry() As Integer
End Class

Public Class c_array_display_boundrys
    Default Public Property display(ByVal index As Integer) As c_display_boundrys
        Get
            Return c_display_boundrys(index)
        End Get
        Set(ByVal value As c_display_boundrys)
            c_display_boundrys(index) = value
        End Set
    End Property
    Public Property UBound() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To upperbound
                    c_display_boundrys(i) = Nothing
                Next
                upperbound = -1
            Else
                upperbound = value
                ReDim Preserve c_display_boundrys(value)
                For i As Integer = 0 To upperbound
                    If c_display_boundrys(i) Is Nothing Then
                        Dim disp_boundry As New c_display_boundrys
                        c_display_boundrys(i) = disp_boundry
                    End If
                Next
            End If
        End Set
    End Property
    Private c_display_boundrys() As c_display_boundrys
    Private upperbound As Integer = -1
End Class

''' <summary>
''' A named TIN with drawing style and a resizable list of integer point entries.
''' </summary>
Public Class c_TIN
    Public Property name() As String
    Public Property color() As Color = Color.Black
    Public Property line_width() As Integer = 1
    Public Property shade() As Integer
    ''' <summary>
    ''' The bound is stored as given, even below -1, and for those values the array is not touched
    ''' because only the local parameter is changed. Values of 0 or more resize with Preserve, and
    ''' new slots start at 0.
    ''' </summary>
    Public Property U_bound_points() As Integer
        Set(ByVal value As Integer)
            c_ub = value
            If value <= -1 Then
                value = -1
            Else
                ReDim Preserve c_point(value)
            End If
        End Set
        Get
            Return c_ub
        End Get
    End Property
    Default Public Property point(ByVal index As Integer) As Integer
        Get
            Return c_point(index)
        End Get
        Set(ByVal value As Integer)
            c_point(index) = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the same array as the default point property.
    ''' </summary>
    Public Property tin_index(ByVal index As Integer) As Integer
        Get
            Return c_point(index)
        End Get
        Set(ByVal value As Integer)
            c_point(index) = value
        End Set
    End Property
    Private c_point() As Integer
    Private c_ub As Integer = -1
End Class

Public Class c_array_TINs
    Default Public Property TIN(ByVal index As Integer) As c_TIN
        Get
            Return c_TIN(index)
        End Get
        Set(ByVal value As c_TIN)
            c_TIN(index) = value
        End Set
    End Property
    Public Property UBound() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To upperbound
                    c_TIN(i) = Nothing
                Next
                upperbound = -1
            Else
                upperbound = value
                ReDim Preserve c_TIN(value)
                For i As Integer = 0 To upperbound
                    If c_TIN(i) Is Nothing Then
                        Dim new_tin As New c_TIN
                        c_TIN(i) = new_tin
                    End If
                Next
            End If
        End Set
    End Property
    Private c_TIN() As c_TIN
    Private upperbound As Integer = -1
End Class

''' <summary>
''' Three double coordinates.
''' </summary>
Public Class c_vertex
    Public Property x() As Double
    Public Property y() As Double
    Public Property z() As Double
End Class

Public Class c_triangle
    Public vertex_0 As Integer
    Public vertex_1 As Integer
    Public vertex_2 As Integer
    Public needed As Boolean
End Class

''' <summary>
''' Per-TIN working data: a triangle list whose slots are always filled with objects, plus two
''' integer lists of edge points (current and default) and the elevation range. Each list has its
''' own bound and setter, and none of the setters touches the others.
''' </summary>
Public Class c_TIN_info
    Private triangle__ub As Integer = -1
    Private edgepoint__ub As Integer = -1
    Private def_edgepoint__ub As Integer = -1
    Public Property Ubound_edge_points() As Integer
        Get
            Return edgepoint__ub
        End Get
        Set(ByVal value As Integer)
            ' At or below -1 the entries are zeroed in place and the bound stored as -1; the array
            ' keeps its length.
            If value <= -1 Then
                For i As Integer = 0 To edgepoint__ub
                    edge_array(i) = Nothing
                Next
                edgepoint__ub = -1
            Else
                edgepoint__ub = value
                ' Only resizes; new integer slots start at 0 because no objects need creating.
                ReDim Preserve edge_array(value)
            End If
        End Set
    End Property
    Public Property Ubound_default_edge_points() As Integer
        Get
            Return def_edgepoint__ub
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To def_edgepoint__ub
                    def_edge_array(i) = Nothing
                Next
                def_edgepoint__ub = -1
            Else
                def_edgepoint__ub = value
                ReDim Preserve def_edge_array(value)
            End If
        End Set
    End Property
    Public Property Ubound_triangle() As Integer
        Get
            Return triangle__ub
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To triangle__ub
                    triangle_array(i) = Nothing
                Next
                triangle__ub = -1
            Else
                triangle__ub = value
                ReDim Preserve triangle_array(value)
                ' Fills new slots with triangles whose vertex fields are 0 and needed flag is
                ' False.
                For i As Integer = 0 To value
                    If triangle_array(i) Is Nothing Then
                        Dim new_triangle As New c_triangle
                        triangle_array(i) = new_triangle
                    End If
                Next
            End If
        End Set
    End Property
    Default Public Property edge_points(ByVal index As Integer) As Integer
        Get
            Return edge_array(index)
        End Get
        Set(ByVal value As Integer)
            edge_array(index) = value
        End Set
    End Property
    Public Function get_default_edge_points(ByVal index As Integer) As Integer
        Return def_edge_array(index)
    End Function
    Public Sub set_default_edge_points(ByVal index As Integer, ByVal value As Integer)
        def_edge_array(index) = value
    End Sub
    ''' <summary>
    ''' triangle and get_triangle return the same stored object, so changes made through either are
    ''' seen by both.
    ''' </summary>
    Public Function triangle(ByVal index As Integer) As c_triangle
        Return triangle_array(index)
    End Function
    Public Function get_triangle(ByVal index As Integer) As c_triangle
        Return triangle_array(index)
    End Function
    Private triangle_array() As c_triangle
    Private edge_array() As Integer
    Private def_edge_array() As Integer
    Public Property elev_max() As Double
    Public Property elev_min() As Double
End Class

''' <summary>
''' List of TIN information objects, resized and filled like the other object containers.
''' </summary>
Public Class c_TIN_array_info
    Default Public Property TIN(ByVal index As Integer) As c_TIN_info
        Get
            Return c_info(index)
        End Get
        Set(ByVal value As c_TIN_info)
            c_info(index) = value
        End Set
    End Property
    Public Property UBound() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To upperbound
                    c_info(i) = Nothing
                Next
                upperbound = -1
            Else
                upperbound = value
                ReDim Preserve c_info(value)
                For i As Integer = 0 To value
                    If c_info(i) Is Nothing Then
                        Dim info As New c_TIN_info
                        c_info(i) = info
                    End If
                Next
            End If
        End Set
    End Property
    Private c_info() As c_TIN_info
    Private upperbound As Integer = -1
End Class

''' <summary>
''' A named terrain holding a resizable list of integer point entries.
''' </summary>
Public Class c_terrain
    Public Property name() As String
    Public Property UBound_points() As Integer
        Get
            Return c_upper_bound
        End Get
        Set(ByVal value As Integer)
            ' Same bound handling as c_TIN: values below 0 are stored but leave the array
            ' unchanged; values of 0 or more resize it with Preserve and zero-filled new slots.
            c_upper_bound = value
            If value <= -1 Then
                value = -1
            Else
                ReDim Preserve c_point(value)
            End If
        End Set
    End Property
    Default Public Property point(ByVal index As Integer) As Integer
        Get
            Return c_point(index)
        End Get
        Set(ByVal value As Integer)
            c_point(index) = value
        End Set
    End Property
    Private c_point() As Integer
    Private c_upper_bound As Integer = -1
End Class

Public Class c_array_terrains
    Default Public Property terrain(ByVal index As Integer) As c_terrain
        Get
            Return c_ter(index)
        End Get
        Set(ByVal value As c_terrain)
            c_ter(index) = value
        End Set
    End Property
    Public Property UBound() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To upperbound
                    c_ter(i) = Nothing
                Next
                upperbound = -1
            Else
                upperbound = value
                ReDim Preserve c_ter(value)
                For i As Integer = 0 To upperbound
                    If c_ter(i) Is Nothing Then
                        Dim ter As New c_terrain
                        c_ter(i) = ter
                    End If
                Next
            End If
        End Set
    End Property
    Private c_ter() As c_terrain
    Private upperbound As Integer = -1
End Class

Public Class c_rect_vertex
    Public x As Integer
    Public y As Integer
End Class

''' <summary>
''' An axis-aligned box described by four corner vertices, its size, its extremes and an overlap
''' flag, all stored independently, so nothing here keeps them consistent with one another.
''' </summary>
Public Class c_rectangle
    ''' <summary>
    ''' The initializer runs per instance, so each rectangle owns four separate vertex objects and
    ''' setting x on one corner never changes another rectangle.
    ''' </summary>
    Public Property vertex_0() As c_rect_vertex = New c_rect_vertex
    Public Property vertex_1() As c_rect_vertex = New c_rect_vertex
    Public Property vertex_2() As c_rect_vertex = New c_rect_vertex
    Public Property vertex_3() As c_rect_vertex = New c_rect_vertex
    Public Property height() As Integer
    Public Property width() As Integer
    Public x_max As Integer
    Public x_min As Integer
    Public y_max As Integer
    Public y_min As Integer
    Public Property overlapping() As Boolean = False
End Class

''' <summary>
''' List of rectangles, resized and filled like the other object containers.
''' </summary>
Public Class c_array_rectangles
    Default Public Property rectangle(ByVal index As Integer) As c_rectangle
        Get
            Return c_rect(index)
        End Get
        Set(ByVal value As c_rectangle)
            c_rect(index) = value
        End Set
    End Property
    Public Property UBound() As Integer
        Get
            Return upperbound
        End Get
        Set(ByVal value As Integer)
            If value <= -1 Then
                For i As Integer = 0 To upperbound
                    c_rect(i) = Nothing
                Next
                upperbound = -1
            Else
                upperbound = value
                ReDim Preserve c_rect(value)
                For i As Integer = 0 To upperbound
                    If c_rect(i) Is Nothing Then
                        Dim rect As New c_rectangle
                        c_rect(i) = rect
                    End If
                Next
            End If
        End Set
    End Property
    Private c_rect() As c_rectangle
    Private upperbound As Integer = -1
End Class
