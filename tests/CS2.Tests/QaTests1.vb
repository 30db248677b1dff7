''' <summary>
''' Faults found running the program from its start: job files, import, points and settings.
''' </summary>
Public Class QaTests1

    ''' <summary>
    ''' Under Mono the menu's combo box never loses focus, so the pick radius follows the choice
    ''' itself; opening the Edit menu again shows the radius chosen.
    ''' </summary>
    <Fact>
    Public Sub Mouse_to_Point_takes_the_pixels_chosen_at_once()
        Dim frm As Main = show_main()
        Try
            frm.menu_Edit.PerformClick()
            Assert.Equal(2, frm.menu_Mouse_to_Point.SelectedIndex)
            frm.menu_Mouse_to_Point.SelectedIndex = 4
            Assert.Equal(5, globals.job.mouse_sensitivity)
            frm.menu_Edit.PerformClick()
            Assert.Equal(4, frm.menu_Mouse_to_Point.SelectedIndex)
            Assert.Equal(5, globals.job.mouse_sensitivity)
        Finally
            close_main(frm)
        End Try
    End Sub
End Class
