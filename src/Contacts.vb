Public Class Contacts
    Inherits System.Windows.Forms.Form
End Class
