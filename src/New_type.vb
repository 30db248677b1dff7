''' <summary>
''' Asks what a new job starts with: no points, one point at the job's default origin, or four
''' points on a rectangle of the height (north) and width (east) given. OK sets new_job_type,
''' new_height and new_width; Cancel leaves them as they were.
''' </summary>
Public Class New_type

    Private Sub New_type_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The last kind chosen is offered again.
        Select Case new_job_type
            Case e_new_job.one_point
                RB_one_point.Checked = True
            Case e_new_job.four_points
                RB_four_points.Checked = True
            Case Else
                RB_zero_points.Checked = True
        End Select
    End Sub

    Private Sub RB_four_points_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_four_points.CheckedChanged
        TextBox_height.Enabled = RB_four_points.Checked
        TextBox_width.Enabled = RB_four_points.Checked
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If RB_one_point.Checked Then
            new_job_type = e_new_job.one_point
        ElseIf RB_four_points.Checked Then
            new_job_type = e_new_job.four_points
        Else
            new_job_type = e_new_job.zero_points
        End If
        new_height = Val(TextBox_height.Text)
        new_width = Val(TextBox_width.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
