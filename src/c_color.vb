''' <summary>
''' Holds seven color settings for the rest of the program, each stored in a private field, given a
''' default by the constructor and read or replaced through a matching property that stores its
''' value without checks.
''' </summary>
Public Class c_color
    ''' <summary>
    ''' At class level Dim makes these fields private, and the shared As Color clause gives every
    ''' name in the list the Color type.
    ''' </summary>
    Dim c_job, c_high, c_sel, c_fs, c_bs, c_temp As Color, c_aerial As Color


    ''' <summary>
    ''' The defaults overlap: selected and foresight both start Red, and job and backsight both
    ''' start Blue, so a new instance cannot tell those pairs apart by color until a setter changes
    ''' one.
    ''' </summary>
    Sub New()

        c_job = Color.Blue
        c_high = Color.Black
        c_sel = Color.Red
        c_fs = Color.Red
        c_bs = Color.Blue

        c_temp = Color.Gray
        c_aerial = Color.White

    End Sub

    ''' <summary>
    ''' Like every property here, the getter returns the last value set, or the constructor default
    ''' if none.
    ''' </summary>
    Property job As Color

        Get
            Return Me.c_job

        End Get
        Set(value As Color)

            Me.c_job = value

        End Set
    End Property

    Property highlight As Color

        Get
            Return Me.c_high

        End Get
        Set(value As Color)

            Me.c_high = value

        End Set
    End Property
    Property selected As Color

        Get
            Return Me.c_sel

        End Get
        Set(value As Color)

            Me.c_sel = value

        End Set
    End Property
    Property foresight As Color

        Get
            Return Me.c_fs

        End Get
        Set(value As Color)

            Me.c_fs = value

        End Set
    End Property
    Property backsight As Color

        Get
            Return Me.c_bs

        End Get
        Set(value As Color)

            Me.c_bs = value

        End Set
    End Property

    Property temp As Color

        Get
            Return Me.c_temp

        End Get
        Set(value As Color)

            Me.c_temp = value

        End Set
    End Property

    Property aerial_back As Color

        Get
            Return Me.c_aerial

        End Get
        Set(value As Color)

            Me.c_aerial = value

        End Set
    End Property


End Class
