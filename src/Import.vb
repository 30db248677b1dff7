''' <summary>
''' Asked when points are imported into an open job: start a new job, or add the points and say
''' what happens to a point whose number the job already uses. OK sets import_action.
''' </summary>
Public Class Import

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If RB_New.Checked Then
            import_action = e_import_action.close_old_start_new
        ElseIf RB_Overwrite.Checked Then
            import_action = e_import_action.overwite_old
        ElseIf RB_Leave.Checked Then
            import_action = e_import_action.leave_old
        Else
            import_action = e_import_action.renumber_append
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
