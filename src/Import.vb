Public Class Import
    Inherits System.Windows.Forms.Form
End Class
