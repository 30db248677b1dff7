''' <summary>
''' Chooses the hatch of a closed boundary: -1 for none, else a HatchStyle.
''' </summary>
Public Class HatchDialog
    Inherits System.Windows.Forms.Form
    Public Property back_color() As Color
    Public Property fore_color() As Color
    Public Property hatch() As Integer = -1
End Class
