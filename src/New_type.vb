Public Class New_type
    Inherits System.Windows.Forms.Form
End Class
