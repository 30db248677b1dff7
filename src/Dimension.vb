''' <summary>
''' Holds dimension annotations and the container that stores them. Each c_dimension is a plain
''' record with no validation: drawing style (font, colour, text, text angle, offset and offset
''' direction), the kind of annotation, which view it belongs to, up to three integer point
''' references, and north, east and elevation coordinates. c_array_dimensions keeps these records in
''' an array whose size is set only through its UBound property. Raising UBound fills every empty
''' slot with a fresh c_dimension, so callers must set UBound before using the indexer on a new
''' container.
''' </summary>
Module Dimension
    Public Enum e_dim_form
        aerial = 0
        profile = 1
    End Enum
    Public Enum e_dim_type
        line = 0
        line_direction = 1
        angle = 2
        text_box = 3
        north_arrow = 4
    End Enum

    Public Enum e_dim_offset_dir
        left = 0
        right = 1
        inside = 2
        outside = 3
    End Enum
    ''' <summary>
    ''' Every setter stores its value unchanged, so ranges and consistency between fields are left
    ''' to the callers.
    ''' </summary>
    Public Class c_dimension
        Private c_font As System.Drawing.Font
        Private c_color As System.Drawing.Color = Drawing.Color.Black
        Private c_text As String = ""
        Private c_text_angle As Double
        Private c_offset As Integer
        Private c_offset_dir As e_dim_offset_dir
        Private c_type As e_dim_type
        Private c_selected As Boolean
        Private c_visible As Boolean
        Private c_parent As e_dim_form
        ''' <summary>
        ''' The three point references start at -1, which is outside any zero-based index, so a
        ''' reference that was never assigned cannot be mistaken for the first entry.
        ''' </summary>
        Private c_point1 As Integer = -1
        Private c_point2 As Integer = -1
        Private c_point3 As Integer = -1
        ''' <summary>
        ''' The decimal places are read from job.dec_place once, when each instance is constructed.
        ''' A later change to that job value leaves existing dimensions with their old setting
        ''' unless decimal_places is assigned.
        ''' </summary>
        Private c_dp As Integer = job.dec_place
        Private c_north As Double
        Private c_east As Double
        Private c_elev As Double
        Private c_f As Integer
        Private c_station As Integer
        Public Property font() As System.Drawing.Font
            Get
                Return c_font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                c_font = Value
            End Set
        End Property

        Public Property color() As System.Drawing.Color
            Get
                Return c_color
            End Get
            Set(ByVal Value As System.Drawing.Color)
                c_color = Value
            End Set
        End Property

        Public Property decimal_places() As Integer
            Get
                Return c_dp
            End Get
            Set(ByVal Value As Integer)
                c_dp = Value
            End Set
        End Property

       
        Public Property offset() As Integer
            Get
                Return c_offset
            End Get
            Set(ByVal Value As Integer)
                c_offset = Value
            End Set
        End Property

        Public Property offset_dir() As e_dim_offset_dir
            Get
                Return c_offset_dir
            End Get
            Set(ByVal Value As e_dim_offset_dir)
                c_offset_dir = Value
            End Set
        End Property

        Public Property type() As e_dim_type
            Get
                Return c_type
            End Get
            Set(ByVal Value As e_dim_type)
                c_type = Value
            End Set
        End Property

        Public Property visible() As Boolean
            Get
                Return c_visible
            End Get
            Set(ByVal Value As Boolean)
                c_visible = Value
            End Set
        End Property

        Public Property selected() As Boolean
            Get
                Return c_selected
            End Get
            Set(ByVal Value As Boolean)
                c_selected = Value
            End Set
        End Property

        ''' <summary>
        ''' The view setting is stored in c_parent, so the field name and the property name differ.
        ''' </summary>
        Public Property form() As e_dim_form
            Get
                Return c_parent
            End Get
            Set(ByVal Value As e_dim_form)
                c_parent = Value
            End Set
        End Property

        Public Property point_1() As Integer
            Get
                Return c_point1
            End Get
            Set(ByVal Value As Integer)
                c_point1 = Value
            End Set
        End Property

        Public Property point_2() As Integer
            Get
                Return c_point2
            End Get
            Set(ByVal Value As Integer)
                c_point2 = Value
            End Set
        End Property

        Public Property point_3() As Integer
            Get
                Return c_point3
            End Get
            Set(ByVal Value As Integer)
                c_point3 = Value
            End Set
        End Property

        Public Property north() As Double
            Get
                Return c_north
            End Get
            Set(ByVal Value As Double)
                c_north = Value
            End Set
        End Property

        Public Property east() As Double
            Get
                Return c_east
            End Get
            Set(ByVal Value As Double)
                c_east = Value
            End Set
        End Property

        Public Property elev() As Double
            Get
                Return c_elev
            End Get
            Set(ByVal Value As Double)
                c_elev = Value
            End Set
        End Property

        Public Property text() As String
            Get
                Return c_text
            End Get
            Set(ByVal Value As String)
                c_text = Value
            End Set
        End Property

        Public Property text_angle() As Double
            Get
                Return c_text_angle
            End Get
            Set(ByVal Value As Double)
                c_text_angle = Value
            End Set
        End Property

        ''' <summary>
        ''' This property is backed by c_f.
        ''' </summary>
        Public Property current_feature() As Integer
            Get
                Return c_f
            End Get
            Set(ByVal Value As Integer)
                c_f = Value
            End Set
        End Property

        Public Property station() As Integer
            Get
                Return c_station
            End Get
            Set(ByVal Value As Integer)
                c_station = Value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' The array is created only by the first UBound assignment of 0 or more, so until then the
    ''' indexer throws NullReferenceException.
    ''' </summary>
    Public Class c_array_dimensions
        Private c_dimensions() As c_dimension
        Private upperbound As Integer = -1
        ''' <summary>
        ''' Index checks come only from the array itself, so an index past its length throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Default Public Property dimension(ByVal index As Integer) As c_dimension
            Get
                Return c_dimensions(index)
            End Get
            Set(ByVal Value As c_dimension)
                c_dimensions(index) = Value
            End Set
        End Property
        Public Property UBound() As Integer
            Get
                Return upperbound
            End Get
            Set(ByVal Value As Integer)
                ' Setting UBound to 2 on a new container creates three dimensions at 0 to 2.
                ' Setting it to 4 keeps those three and adds two more. Setting it to 1 then drops
                ' entries 2 to 4.
                Dim num As Integer, iC As c_dimension

                ' Clearing empties each slot but keeps the array at its old length. Indexing
                ' within that old length therefore returns Nothing instead of throwing. On a
                ' container that is already empty, the loop runs zero times.
                If Value <= -1 Then
                    For num = 0 To upperbound
                        c_dimensions(num) = Nothing
                    Next
                    upperbound = -1
                Else
                    upperbound = Value
                    ' ReDim Preserve keeps existing entries when the array grows and discards
                    ' those above Value when it shrinks.
                    ReDim Preserve c_dimensions(Value)

                    ' The loop only fills slots that are Nothing. Surviving dimensions keep their
                    ' settings, and slots emptied by an earlier clear get new instances.
                    For num = 0 To upperbound
                        If c_dimensions(num) Is Nothing Then
                            iC = New c_dimension
                            c_dimensions(num) = iC
                        End If
                    Next
                End If
            End Set
        End Property
    End Class
End Module
