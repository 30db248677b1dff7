Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    Delegate Sub label_settextcallback(ByVal [text] As String)

    Public Sub setup_and_triangulate()
        setup_and_retriangulate(s_tin)
    End Sub

    Public Sub setup_and_retriangulate(ByVal tin As Integer)
    End Sub

    Function point_in_TIN(ByVal i As Integer) As Boolean
        Return False
    End Function

    Function triangle_inside_boundary(ByVal i As Integer) As Boolean
        Return True
    End Function

    Sub load_TIN_boundary()
    End Sub

    Sub check_for_closure()
    End Sub

    Sub set_up_curves()
    End Sub

    Sub curves_load()
    End Sub

    Sub load_curve_data()
    End Sub
End Class
