''' Angle Solver
''' This is a form to help with the conversion of anlge formats

Public Class Angle_Solver

    ''' <summary>
    ''' Angle read from the textbox on each Convert click and reused for all three output formats.
    ''' </summary>
    Dim ang As Double
    Dim old_decimal As Integer

    Private Sub Angle_Solver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Output labels start blank until Convert is first clicked.
        Label5.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Angletextbox1.clear()
    End Sub
    
    Private Sub Angle_Solver_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears the main form's menu check whenever this window closes, by any route.
        main_form.menu_Angle_Solver.Checked = False
    End Sub


    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Close()
    End Sub

    Private Sub Button_Convert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Convert.Click
        ang = Angletextbox1.degree
        Label5.Text = convert_to_text(ang, e_directiontype.HMS)

        ' The job-wide decimal setting is saved, forced to six places for the decimal label only,
        ' then restored, leaving the job's value unchanged.
        old_decimal = job.dec_place
        job.dec_place = 6
        Label6.Text = convert_to_text(ang, e_directiontype.Decmial)
        job.dec_place = old_decimal

        Label7.Text = convert_to_text(ang, e_directiontype.Bearing)
    End Sub

End Class
