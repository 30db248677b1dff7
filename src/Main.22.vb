Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private c_task_valid_ As Boolean
    Private c_task_points_valid_ As Boolean

    ''' <summary>
    ''' A curve type is chosen, so picks are taken.
    ''' </summary>
    Private Property c_task_valid() As Boolean
        Get
            Return c_task_valid_
        End Get
        Set(ByVal value As Boolean)
            c_task_valid_ = value
        End Set
    End Property

    ''' <summary>
    ''' The picks are complete; setting it shows the inputs and calculates.
    ''' </summary>
    Private Property c_task_points_valid() As Boolean
        Get
            Return c_task_points_valid_
        End Get
        Set(ByVal value As Boolean)
            c_task_points_valid_ = value
        End Set
    End Property

    Private Sub try_to_calculate_curve()
    End Sub

    Private Sub draw_curve()
    End Sub

    Sub curve_save()
    End Sub

    ''' <summary>
    ''' The first of Curve1, Curve2 ... that no curve of the job carries.
    ''' </summary>
    Sub default_curve_name()
        Dim n As Integer = 0
        Dim taken As Boolean = True
        While taken
            n += 1
            curve_name = "Curve" & CStr(n)
            taken = False
            For i As Integer = 0 To cs_curves_array.UBound
                If cs_curves_array(i).name = curve_name Then taken = True
            Next
        End While
    End Sub
End Class
