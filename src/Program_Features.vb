''' <summary>
''' What the current activation level gives, in the words of the Activate dialog.
''' </summary>
Public Class Program_Features

    ''' <summary>
    ''' Runs only on load, so the dialog shows the activation level and contour_ver as they stand
    ''' when the form opens.
    ''' </summary>
    Private Sub Program_Features_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim saving As String = "Yes"
        Dim contours As String = "No"
        ' Only the demo level turns saving off. Homeowner, full and contour all show "Yes" for the
        ' two saving lines.
        If job.Activation_Level = e_activation.demo Then saving = "No"
        ' contour_ver is true only at the contour level, so the full level shows "No" here, in
        ' line with its label.
        If contour_ver Then contours = "Yes"
        Select Case job.Activation_Level
            Case e_activation.full
                Label1.Text = "Activation level = Full features no Contours"
            Case e_activation.homeowner
                Label1.Text = "Activation level = Homeowner Version"
            Case e_activation.contour
                Label1.Text = "Activation level = Full features plus Contours"
            Case Else
                Label1.Text = "Activation level = Demo"
        End Select
        ' Clearing first leaves the list holding just these four lines.
        ListBox1.Items.Clear()
        ListBox1.Items.Add("Open, view, COGO and print unchanged jobs: Yes")
        ListBox1.Items.Add("Save and Save As: " & saving)
        ListBox1.Items.Add("Export, print and preview of changed jobs: " & saving)
        ListBox1.Items.Add("TINs, contours and volumes: " & contours)
    End Sub

End Class
