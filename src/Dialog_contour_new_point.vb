Public Class Dialog_contour_new_point
    Inherits System.Windows.Forms.Form
End Class
