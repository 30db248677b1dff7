''' <summary>
''' Faults found running the views, the profile view and the curve panel from the program's start.
''' </summary>
Public Class QaTests2
    ''' <summary>
    ''' A refresh reaches the open feature editor, which starts its Timer1; the tick with nothing
    ''' edited must not refresh again, or the views redraw ten times a second and the editor's
    ''' source list drops every selection before Add.
    ''' </summary>
    <Fact>
    Public Sub Feature_editor_tick_with_nothing_edited_starts_no_new_refresh()
        Dim frm As Main = start_main(e_activation.demo)
        clear_job_variables()
        Dim fe As New Feature_Editor
        Try
            feature_array.UBound = 0
            feature_array(0).name = "Feature1"
            feature_array(0).type = e_feature_type.aerial
            feature_array(0).UBound_sections = 0
            frm.load_features()
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.Button_Edit_Default.PerformClick()
            frm.refresh_views()
            Assert.True(fe.Timer1.Enabled)
            fe.Button_Edit_Default.PerformClick()
            Assert.False(fe.Timer1.Enabled)
        Finally
            fe.Close()
            close_main(frm)
        End Try
    End Sub
End Class
