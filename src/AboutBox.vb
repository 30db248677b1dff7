Public Class AboutBox
    Inherits System.Windows.Forms.Form
End Class
