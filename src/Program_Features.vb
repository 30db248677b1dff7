Public Class Program_Features
    Inherits System.Windows.Forms.Form
End Class
