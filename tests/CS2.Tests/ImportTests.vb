''' <summary>
''' Points in and out from the File menu: ASCII import into an empty or open job, ASCII export,
''' DXF import. A timer answers the dialogs the program shows, as a user would.
''' </summary>
Public Class ImportTests

    ''' <summary>
    ''' Answers each modal dialog: Mono's file dialog gets path in its name box, the Import dialog
    ''' choice, the export dialog Save, and a message box OK (counted in messages).
    ''' </summary>
    Private Class user
        ''' <summary>
        ''' Enabled at construction, so a new user starts answering dialogs 50 ms later and keeps on
        ''' until done stops it.
        ''' </summary>
        Private WithEvents t As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        ''' <summary>
        ''' The file path typed into the file dialog; click sets it before each menu item.
        ''' </summary>
        Public path As String = ""
        ''' <summary>
        ''' The name of the Import dialog's radio button to check, searched for through its whole
        ''' control tree.
        ''' </summary>
        Public choice As String = ""
        Public messages As Integer

        ''' <summary>
        ''' Each tick answers at most one modal form, the first found in OpenForms, and a later
        ''' dialog waits for the next tick.
        ''' </summary>
        Private Sub t_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles t.Tick
            For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                ' Forms that are not modal, such as Main, are left alone.
                If Not f.Modal Then Continue For
                If TypeOf f Is Import Then
                    CType(f.Controls.Find(choice, True)(0), Windows.Forms.RadioButton).Checked = True
                    CType(f, Import).OK_Button.PerformClick()
                ElseIf TypeOf f Is ASCII_Export_location Then
                    CType(f, ASCII_Export_location).Button_Save.PerformClick()
                ElseIf f.GetType().Name = "MessageBoxForm" Then
                    messages += 1
                    ' The first button is pressed, and each press counts as one message.
                    f.Controls.OfType(Of Windows.Forms.Button)().First().PerformClick()
                Else
                    ' Any other modal form is taken as the file dialog: its editable combo box
                    ' (DropDown style) takes the path and its Open button is pressed.
                    f.Controls.OfType(Of Windows.Forms.ComboBox)().First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown).Text = path
                    f.Controls.OfType(Of Windows.Forms.Button)().First(Function(b) b.Text = "Open").PerformClick()
                End If
                Exit For
            Next
        End Sub

        ''' <summary>
        ''' Stops the timer so that this instance answers no later test's dialogs.
        ''' </summary>
        Public Sub done()
            t.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' A fresh temporary folder for each test, named with a 32-digit GUID so that runs share no
    ''' files; close_main deletes it.
    ''' </summary>
    Private folder As String

    Private Function start_main() As Main
        folder = IO.Path.Combine(IO.Path.GetTempPath(), "cs2_import_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim frm As Main = show_main()
        stop_answering()
        Return frm
    End Function

    ''' <summary>
    ''' No save prompt on close: the tests leave the job changed.
    ''' </summary>
    Private Sub close_main(ByVal frm As Main, ByVal u As user)
        ' The timer stops before Main closes, and then the folder is removed with everything the
        ' test wrote.
        u.done()
        TestMain.close_main(frm)
        IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Runs a File menu item. The change flags go down first, so the refresh timers of the Main
    ''' forms that earlier tests closed find nothing to draw while a dialog runs.
    ''' </summary>
    Private Sub click(ByVal frm As Main, ByVal item As Windows.Forms.ToolStripMenuItem, ByVal u As user, ByVal file_name As String, ByVal ParamArray lines() As String)
        ' An empty file_name, as the export calls pass, leaves u.path as the folder itself.
        u.path = IO.Path.Combine(folder, file_name)
        ' With no lines nothing is written, for files put there beforehand or made by the program.
        If lines.Length > 0 Then IO.File.WriteAllLines(u.path, lines)
        frm.refresh_views()
        ' The asserts after each call rely on the click returning only once the timer has answered
        ' its dialogs.
        item.PerformClick()
    End Sub

    <Theory>
    <InlineData(e_asciitype.north_east)>
    <InlineData(e_asciitype.east_north)>
    Public Sub Import_with_no_job_open_makes_a_new_job_in_the_chosen_column_order(ByVal order As e_asciitype)
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' The job setting is shared, so it is changed here and restored in Finally, and later
            ' tests see north_east again.
            job.Ascii_io_type = order
            ' The header, the blank line and the trailer have too few fields and are skipped.
            If order = e_asciitype.north_east Then
                ' The same two points in either order, so the asserts below hold for both.
                click(frm, frm.menu_Import, u, "site.asc", "Site survey, north, east", "1,1000.5,5000.25,100,Origin", "", "7,1100,5200,101.5,Corner", "All points in file")
            Else
                click(frm, frm.menu_Import, u, "site.asc", "Site survey, east, north", "1,5000.25,1000.5,100,Origin", "", "7,5200,1100,101.5,Corner", "All points in file")
            End If

            ' Two points are kept, numbered 1 and 7 as in the file, so next_number is 7 + 1.
            Assert.Equal(1, cs_array.UBound)
            Assert.Equal(1000.5, cs_array(0).north)
            Assert.Equal(5000.25, cs_array(0).east)
            Assert.Equal(7, cs_array(1).number)
            Assert.Equal("Corner", cs_array(1).comment)
            Assert.Equal(origion_type.datacollector_file, cs_array(1).origion)
            Assert.Equal(8, job.next_number)
            ' The job takes the file's name, and north_max the largest north read, 1100.
            Assert.Equal("site.asc", job.name)
            Assert.Equal(1100.0, north_max)
            Assert.Equal(e_file_status.open_dirty, file_status)
            ' The tree node reports the count with a leading space.
            Assert.Equal(" 2 Points", frm.TreeView1.Nodes(0).Nodes(3).Text)
        Finally
            job.Ascii_io_type = e_asciitype.north_east
            close_main(frm, u)
        End Try
    End Sub

    ''' <summary>
    ''' The job holds points 1 to 3; the second file brings 2 (moved) and 9.
    ''' </summary>
    <Theory>
    <InlineData("RB_New", e_import_action.close_old_start_new, "2 9", 1200.0, 10)>
    <InlineData("RB_Overwrite", e_import_action.overwite_old, "1 2 3 9", 1200.0, 10)>
    <InlineData("RB_Leave", e_import_action.leave_old, "1 2 3 9", 1100.0, 10)>
    <InlineData("RB_Renumber", e_import_action.renumber_append, "1 2 3 10 9", 1100.0, 11)>
    Public Sub Import_into_an_open_job_follows_the_Import_dialog(ByVal choice As String, ByVal action As e_import_action, ByVal numbers As String, ByVal north_of_2 As Double, ByVal next_number As Integer)
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' Like the first test, this import goes into an empty job and needs no Import choice,
            ' so choice is set only for the second file.
            click(frm, frm.menu_Import, u, "site.asc", "1,1000,5000,100,A", "2,1100,5000,100,B", "3,1000,5200,100,C")
            u.choice = choice
            ' Before this file, next_number is 4 and point 2 sits at north 1100.
            click(frm, frm.menu_Import, u, "more.asc", "2,1200,5000,100,B moved", "9,1300,5300,100,D")

            ' The choice made in the dialog is recorded in import_action.
            Assert.Equal(action, import_action)
            Dim found As String = ""
            ' New drops 1 and 3 and takes 2 at 1200, and Overwrite replaces 2 in place. Leave
            ' keeps the old 2 at 1100, and Renumber appends the incoming 2 as 10 after 3 and then
            ' 9, leaving next_number at 11.
            For i = 0 To cs_array.UBound
                found = (found & " " & cs_array(i).number).Trim()
                If cs_array(i).number = 2 Then Assert.Equal(north_of_2, cs_array(i).north)
            Next
            Assert.Equal(numbers, found)
            ' The renumbered point is at index 3 and carries the moved north, 1200.
            If action = e_import_action.renumber_append Then Assert.Equal(1200.0, cs_array(3).north)
            Assert.Equal(next_number, job.next_number)
        Finally
            close_main(frm, u)
        End Try
    End Sub

    <Fact>
    Public Sub Text_where_a_number_belongs_is_reported_and_imports_nothing()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' The first line is valid but is not kept either: one bad field stops the whole file.
            click(frm, frm.menu_Import, u, "bad.asc", "1,1000,5000,100,A", "2,north,5000,100,B")
            Assert.Equal(1, u.messages)
            Assert.Equal(-1, cs_array.UBound)
            ' No job was opened, so the status is still none.
            Assert.Equal(e_file_status.none, file_status)
        Finally
            close_main(frm, u)
        End Try
    End Sub

    <Fact>
    Public Sub Export_reads_back_and_is_refused_at_demo_for_a_changed_job()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            click(frm, frm.menu_Import, u, "site.asc", "1,1000,5000,100.25,Origin", "2,1100.125,4999.5,-3,Fence post")

            ' At demo level with a changed job the export writes nothing, so only site.asc is in
            ' the folder.
            job.Activation_Level = e_activation.demo
            click(frm, frm.menu_Export, u, "")
            Assert.Equal(1, IO.Directory.GetFiles(folder).Length)

            job.Activation_Level = e_activation.full
            ' At full level the export writes site ver0.ASC and records it in ASCII_full_fn, and a
            ' site.ASC is also expected.
            click(frm, frm.menu_Export, u, "")
            Assert.Equal(IO.Path.Combine(folder, "site ver0.ASC"), job.ASCII_full_fn)
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "site.ASC")))

            ' A new job, without the save prompt that demo skips.
            job.Activation_Level = e_activation.demo
            u.choice = "RB_New"
            ' Reading the exported file back into a new job checks that it round-trips: decimals,
            ' a negative elevation and a comment with a space.
            click(frm, frm.menu_Import, u, "site ver0.ASC")
            Assert.Equal(1, cs_array.UBound)
            Assert.Equal(100.25, cs_array(0).elevation)
            Assert.Equal(2, cs_array(1).number)
            Assert.Equal(1100.125, cs_array(1).north)
            Assert.Equal(4999.5, cs_array(1).east)
            Assert.Equal(-3.0, cs_array(1).elevation)
            Assert.Equal("Fence post", cs_array(1).comment)
        Finally
            close_main(frm, u)
        End Try
    End Sub

    <Fact>
    Public Sub Export_of_a_one_point_job_writes_its_point()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            click(frm, frm.menu_Import, u, "one.asc", "1,1000,5000,100,Origin")
            job.Activation_Level = e_activation.full
            click(frm, frm.menu_Export, u, "")
            ' The file's first line starts with the point number right-aligned in six characters,
            ' followed by a comma.
            Assert.StartsWith("     1,", IO.File.ReadAllLines(IO.Path.Combine(folder, "one ver0.ASC"))(0))
        Finally
            close_main(frm, u)
        End Try
    End Sub

    ''' <summary>
    ''' Rename in the export dialog: a cancelled rename keeps the proposed name, and a name chosen
    ''' in a folder called rivers stays in that folder. Rename is clicked after the timer's tick,
    ''' for Mono's timer does not tick again inside its own tick. The folder is kept and emptied
    ''' first, for Mono's next file dialog opens in the folder used last.
    ''' </summary>
    <Fact>
    Public Sub Export_rename_keeps_the_name_on_cancel_and_the_chosen_folder()
        Dim frm As Main = show_main()
        ' A fixed path rather than a per-test GUID folder, and it is emptied rather than deleted.
        Dim rivers As String = IO.Path.Combine(IO.Path.GetTempPath(), "cs2_rivers")
        IO.Directory.CreateDirectory(rivers)
        For Each fn As String In IO.Directory.GetFiles(rivers)
            IO.File.Delete(fn)
        Next
        Try
            clear_job_variables()
            cs_array.UBound = 0
            cs_array(0).number = 1 : cs_array(0).north = 1000 : cs_array(0).east = 5000
            job.Activation_Level = e_activation.full
            ' The last export is version 3, so the next proposed name is site ver4.ASC.
            job.ASCII_full_fn = IO.Path.Combine(rivers, "site ver3.ASC")
            ' Three handlers answer in turn. The first takes the export dialog and clicks its
            ' Rename once the handler returns, the second answers the rename file dialog with
            ' Cancel, and the third saves in the export dialog.
            pending.Enqueue(Sub(f) f.BeginInvoke(New Action(AddressOf CType(f, ASCII_Export_location).Button_Rename.PerformClick)))
            pending.Enqueue(TestMain.click("Cancel"))
            pending.Enqueue(Sub(f) CType(f, ASCII_Export_location).Button_Save.PerformClick())
            frm.menu_Export.PerformClick()
            ' Cancel kept the proposed name, version 3 + 1.
            Assert.True(IO.File.Exists(IO.Path.Combine(rivers, "site ver4.ASC")))

            pending.Enqueue(Sub(f) f.BeginInvoke(New Action(AddressOf CType(f, ASCII_Export_location).Button_Rename.PerformClick)))
            pending.Enqueue(Sub(f)
                                ' The rename dialog's editable box gets plan.ASC in rivers before
                                ' Save is pressed.
                                f.Controls.OfType(Of Windows.Forms.ComboBox)().First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown).Text = IO.Path.Combine(rivers, "plan.ASC")
                                TestMain.click("Save")(f)
                            End Sub)
            pending.Enqueue(Sub(f) CType(f, ASCII_Export_location).Button_Save.PerformClick())
            frm.menu_Export.PerformClick()
            ' The new name starts again at version 0 in rivers, and plan.ASC is written beside it.
            Assert.True(IO.File.Exists(IO.Path.Combine(rivers, "plan ver0.ASC")))
            Assert.True(IO.File.Exists(IO.Path.Combine(rivers, "plan.ASC")))
        Finally
            TestMain.close_main(frm)
        End Try
    End Sub

    ''' <summary>
    ''' ImportSample.dxf: a polyline of 3 vertices on ROAD, a line and a point on FENCE. Each layer
    ''' is explored and kept in turn.
    ''' </summary>
    <Fact>
    Public Sub DXF_import_keeps_the_lines_of_each_layer_as_a_feature()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' Three directories up from the test output directory; copied as site.dxf so that
            ' close_main deletes it with the folder.
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "ImportSample.dxf"), IO.Path.Combine(folder, "site.dxf"))
            click(frm, frm.menu_Import_DXF, u, "site.dxf")
            Dim dxf As DXF = dxf_form
            ' Activating the child set highlight_changed.
            frm.refresh_views()
            dxf.Button_Open.PerformClick()
            ' Two layers are listed, ROAD and FENCE.
            Assert.Equal(2, dxf.ListView_Layer.Items.Count)

            For Each layer_and_type In {New Object() {"ROAD", dxf.CB_PolyLine}, New Object() {"FENCE", dxf.CB_Line}}
                For Each item As Windows.Forms.ListViewItem In dxf.ListView_Layer.Items
                    ' Selects only this pass's layer, and unselects the other.
                    item.Selected = (item.Text = CStr(layer_and_type(0)))
                Next
                ' The entity box stays checked into the next pass.
                CType(layer_and_type(1), Windows.Forms.CheckBox).Checked = True
                dxf.Button_Explore.PerformClick()
                dxf.Button_Select_All.PerformClick()
                dxf.Button_Keep.PerformClick()
            Next
            dxf.Close()

            ' Five points: the three polyline vertices from ROAD and the two ends of the FENCE
            ' line, so the FENCE point is not among them.
            Assert.Equal(4, cs_array.UBound)
            Assert.Equal("ROAD PL1", cs_array(0).comment)
            ' Index 2 is the third ROAD vertex, with east taken from DXF X and north from Y.
            Assert.Equal(5050.0, cs_array(2).east)
            Assert.Equal(1050.0, cs_array(2).north)
            Assert.Equal(100.0, cs_array(2).elevation)
            ' The fifth point kept is number 5.
            Assert.Equal(5, cs_array(4).number)
            Assert.Equal(1100.0, cs_array(4).north)
            Assert.Equal(101.0, cs_array(4).elevation)
            Assert.Equal(origion_type.cadd, cs_array(4).origion)
            ' One feature for each kept layer, named after it; ROAD's boundary has UBound_points
            ' 2, which is three vertices.
            Assert.Equal(1, feature_array.UBound)
            Assert.Equal("ROAD", feature_array(0).name)
            Assert.Equal("FENCE", feature_array(1).name)
            Assert.Equal("ROAD PL1", feature_array(0).get_boundry_name(0))
            Assert.Equal(2, feature_array(0)(0)(0).UBound_points)
            Assert.Equal(e_file_status.open_dirty, file_status)
        Finally
            close_main(frm, u)
        End Try
    End Sub

    ''' <summary>
    ''' Three flat lines, on ROAD, FENCE and FENCE; FENCE is explored and kept.
    ''' </summary>
    <Fact>
    Public Sub DXF_import_reads_the_line_after_a_flat_line_on_a_layer_not_chosen()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' Group 8 names the layer, and 10, 20 and 11, 21 give each end's X and Y, so the ROAD
            ' line lies at Y 0 and the FENCE lines at Y 10 and 20.
            click(frm, frm.menu_Import_DXF, u, "flat.dxf", "0", "SECTION", "2", "ENTITIES",
                  "0", "LINE", "8", "ROAD", "10", "0", "20", "0", "11", "10", "21", "0",
                  "0", "LINE", "8", "FENCE", "10", "0", "20", "10", "11", "10", "21", "10",
                  "0", "LINE", "8", "FENCE", "10", "0", "20", "20", "11", "10", "21", "20", "0", "ENDSEC", "0", "EOF")
            Dim dxf As DXF = dxf_form
            frm.refresh_views()
            dxf.Button_Open.PerformClick()
            dxf.ListView_Layer.FindItemWithText("FENCE").Selected = True
            dxf.CB_Line.Checked = True
            dxf.Button_Explore.PerformClick()
            dxf.Button_Select_All.PerformClick()
            dxf.Button_Keep.PerformClick()
            dxf.Close()
            ' Four points, two per FENCE line; index 3, the second line's far end, has north 20.
            Assert.Equal(3, cs_array.UBound)
            Assert.Equal(20.0, cs_array(3).north)
        Finally
            close_main(frm, u)
        End Try
    End Sub

    ''' <summary>
    ''' A polyline at elevation 50, a flat one, a circle at 7 and an arc at 8, all kept.
    ''' </summary>
    <Fact>
    Public Sub DXF_import_gives_each_entity_its_own_elevation()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' Group 38 gives the first polyline elevation 50 and group 90 its vertex count of 2,
            ' while the second polyline has no 38. The circle and arc carry centre Z in group 30,
            ' radius in 40, and the arc's angles of 0 to 90 in 50 and 51.
            click(frm, frm.menu_Import_DXF, u, "levels.dxf", "0", "SECTION", "2", "ENTITIES",
                  "0", "LWPOLYLINE", "8", "SITE", "90", "2", "38", "50", "10", "0", "20", "0", "10", "10", "20", "0",
                  "0", "LWPOLYLINE", "8", "SITE", "90", "2", "10", "0", "20", "10", "10", "10", "20", "10",
                  "0", "CIRCLE", "8", "SITE", "10", "50", "20", "50", "30", "7", "40", "5",
                  "0", "ARC", "8", "SITE", "10", "80", "20", "80", "30", "8", "40", "5", "50", "0", "51", "90", "0", "ENDSEC", "0", "EOF")
            Dim dxf As DXF = dxf_form
            frm.refresh_views()
            dxf.Button_Open.PerformClick()
            dxf.ListView_Layer.FindItemWithText("SITE").Selected = True
            dxf.CB_PolyLine.Checked = True
            dxf.CB_Circle.Checked = True
            dxf.CB_Arc.Checked = True
            dxf.Button_Explore.PerformClick()
            dxf.Button_Select_All.PerformClick()
            dxf.Button_Keep.PerformClick()
            dxf.Close()
            ' Four polyline vertices: index 1 is the first polyline's second vertex at 50, and
            ' indexes 2 and 3 are the second polyline's at the job default.
            Assert.Equal(3, cs_array.UBound)
            Assert.Equal(50.0, cs_array(1).elevation)
            Assert.Equal(job.default_elev, cs_array(2).elevation)
            Assert.Equal(job.default_elev, cs_array(3).elevation)
            ' The circle and the arc become curves 0 and 1, with their centres at Z 7 and 8.
            Assert.Equal(1, cs_curves_array.UBound)
            Assert.Equal(7.0, cs_curves_array(0).center.elevation)
            Assert.Equal(8.0, cs_curves_array(1).center.elevation)
        Finally
            close_main(frm, u)
        End Try
    End Sub

    ''' <summary>
    ''' A circle, then an arc whose centre east is not a number.
    ''' </summary>
    <Fact>
    Public Sub DXF_explore_that_fails_reports_it_and_takes_back_what_it_added()
        Dim frm As Main = start_main()
        Dim u As New user
        Try
            ' One point first, so next_number is 2 before the DXF is read.
            click(frm, frm.menu_Import, u, "site.asc", "1,1000,5000,100,A")
            ' The arc's group 10, its centre X, holds text instead of a number.
            click(frm, frm.menu_Import_DXF, u, "bad.dxf", "0", "SECTION", "2", "ENTITIES",
                  "0", "CIRCLE", "8", "SITE", "10", "50", "20", "50", "30", "7", "40", "5",
                  "0", "ARC", "8", "SITE", "10", "east", "20", "80", "30", "8", "40", "5", "50", "0", "51", "90", "0", "ENDSEC", "0", "EOF")
            Dim dxf As DXF = dxf_form
            frm.refresh_views()
            dxf.Button_Open.PerformClick()
            dxf.ListView_Layer.FindItemWithText("SITE").Selected = True
            dxf.CB_Circle.Checked = True
            dxf.CB_Arc.Checked = True
            dxf.Button_Explore.PerformClick()
            ' Explore shows one message and takes back the circle it had already added, leaving no
            ' curves and next_number still at 2.
            Assert.Equal(1, u.messages)
            Assert.Equal(-1, cs_curves_array.UBound)
            Assert.Equal(2, job.next_number)
            dxf.Close()
        Finally
            close_main(frm, u)
        End Try
    End Sub
End Class
