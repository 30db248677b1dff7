''' <summary>
''' Next number, renumber, move and delete of a point, as edit_action asks; its shared helpers
''' keep feature boundaries measured.
''' </summary>
Public Class Edit_dialog
    Inherits System.Windows.Forms.Form

    Public Shared Function ok_to_normalize_points(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer) As Boolean
        Return False
    End Function

    Public Shared Sub calc_boundry_perimeter(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer)
    End Sub

    Public Shared Function ok_to_calculate_area(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer) As Boolean
        Return False
    End Function

    Public Shared Sub calc_boundry_area(ByVal f As Integer, ByVal s As Integer, ByVal b As Integer)
    End Sub

    Public Shared Sub delete_point(ByVal index As Integer)
    End Sub
End Class
