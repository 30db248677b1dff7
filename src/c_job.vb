''' <summary>
''' The open job's settings and file names, with the activation state read from the registry.
''' </summary>
Public Class c_job
    Public Property name() As String = "Unnamed Job"
    Public Property project_name() As String = ""
    Public Property project_owner() As String = ""
    Public Property notes() As String = ""
    Public Property data_collector_file() As String = ""
    Public Property CS_full_fn() As String = ""
    Public Property ASCII_full_fn() As String = ""
    Public Property Ascii_io_type() As e_asciitype = e_asciitype.north_east
    Public Property units() As e_unittype = e_unittype.Feet
    Public Property dec_place() As Integer = 2
    Public Property angle_type() As e_directiontype = e_directiontype.Decmial
    Public Property next_number() As Integer = 1
    Public Property default_north() As Double = 1000
    Public Property default_east() As Double = 5000
    Public Property default_elev() As Double = 100
    Public Property contour_interval() As Double = 1
    ''' <summary>
    ''' Printer dots per inch are divided by this: a pen of width 2 prints 2 * 600 / 100 dots wide.
    ''' </summary>
    Public Property pen_width() As Integer = 100
    ''' <summary>
    ''' Pick radius in pixels, 1 to 6.
    ''' </summary>
    Public Property mouse_sensitivity() As Integer = 3
    Public Property sound() As Boolean = False
    Public Property update_while_resizing() As Boolean = False
    Public Property color() As New c_color

    Public Property Activation_Level() As e_activation = e_activation.no_eula
    Public Property Install_String() As String
    Public Property Last_activation_version() As String

    ''' <summary>
    ''' File name part of CS_full_fn.
    ''' </summary>
    Public ReadOnly Property CS_short_fn() As String
        Get
            Return short_name(CS_full_fn)
        End Get
    End Property

    Public ReadOnly Property ASCII_short_fn() As String
        Get
            Return short_name(ASCII_full_fn)
        End Get
    End Property

    ''' <summary>
    ''' As many zeros as decimal places, for formats such as "#0." &amp; dec_string.
    ''' </summary>
    Public ReadOnly Property dec_string() As String
        Get
            Return New String("0"c, Math.Max(dec_place, 0))
        End Get
    End Property

    ''' <summary>
    ''' No activation key scheme is known to this program, so every code is refused and the
    ''' level stays where it is.
    ''' </summary>
    Public Function validate_activation() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Resets what belongs to one job file; the activation and the user's settings stay.
    ''' </summary>
    Public Sub clear()
        name = "Unnamed Job"
        project_name = ""
        project_owner = ""
        notes = ""
        data_collector_file = ""
        CS_full_fn = ""
        ASCII_full_fn = ""
        next_number = 1
    End Sub

    Private Shared Function short_name(ByVal full_fn As String) As String
        If full_fn Is Nothing Then Return ""
        Return full_fn.Substring(full_fn.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function
End Class
