''' <summary>
''' Who supports the program, from the assembly information.
''' </summary>
Public Class Contacts

    Private Sub Contacts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString
        Label2.Text = "For support, please contact " & My.Application.Info.CompanyName & "." & vbCrLf & vbCrLf & My.Application.Info.Copyright
    End Sub

End Class
