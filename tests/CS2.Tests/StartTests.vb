<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's start: the main form loads an empty job at the level read_registry gives.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Main_form_loads_an_empty_job_behind_the_activation_check()
        ' show_main starts the timer that answers modal dialogs and gives globals a fresh job
        ' before showing the form. The Finally block's close_main disposes that timer and clears
        ' globals.main_form, so the next test starts with no main form.
        Dim frm As Main = show_main()
        Try
            Assert.Same(frm, globals.main_form)
            ' An empty job has no points, so the point array's upper bound is -1.
            Assert.Equal(-1, globals.cs_array.UBound)
            ' No registry entry here, so the EULA is due; accepting it gives the demo level only.
            If level_at_eula.HasValue Then
                Assert.Equal(e_activation.no_eula, level_at_eula.Value)
                Assert.Equal(e_activation.demo, globals.job.Activation_Level)
            Else
                ' level_at_eula is set only when answer_dialog met the EULA dialog during Show.
                ' Without it, the job is expected to keep the no_eula level it starts with.
                Assert.Equal(e_activation.no_eula, globals.job.Activation_Level)
            End If
            Assert.False(globals.contour_ver)
            Assert.Equal(8, frm.TreeView1.Nodes.Count)
        Finally
            close_main(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Activation_refuses_every_code_and_keeps_OK_off()
        ' The test starts at demo so that it can check that refused codes leave the level where it
        ' was.
        globals.job.Activation_Level = e_activation.demo
        Dim act As New Activate()
        act.Show()
        Try
            Assert.False(act.OK_Button.Enabled)
            ' Each 16-character code is cut into four groups of four, one per text box. After
            ' every group is filled, OK must still be off while Cancel stays available.
            For Each code As String In New String() {"ABCDEFGHIJKLMNOP", "0000000000000000", "1234-5678-9ABC-D"}
                act.TextBox1.Text = code.Substring(0, 4)
                act.TextBox2.Text = code.Substring(4, 4)
                act.TextBox3.Text = code.Substring(8, 4)
                act.TextBox4.Text = code.Substring(12, 4)
                Assert.False(act.OK_Button.Enabled)
                Assert.True(act.Cancel_Button.Enabled)
            Next
            Assert.Equal(e_activation.demo, globals.job.Activation_Level)
            Assert.False(globals.contour_ver)
        Finally
            act.Close()
            act.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Help_shows_what_the_program_is_built_from()
        ' start_main clears seen, so the titles collected below come only from the three help
        ' dialogs.
        Dim frm As Main = start_main(e_activation.contour)
        Try
            Dim shown As New List(Of String)
            ' Three actions are queued, one per dialog, and answer_dialog consumes them in click
            ' order. Each action copies the items of any list box and the text of any label into
            ' shown, in control order. It then closes the dialog, so the matching PerformClick can
            ' return.
            For k As Integer = 1 To 3
                pending.Enqueue(Sub(f)
                                    For Each c As Windows.Forms.Control In f.Controls
                                        If TypeOf c Is Windows.Forms.ListBox Then
                                            shown.AddRange(CType(c, Windows.Forms.ListBox).Items.Cast(Of String))
                                        ElseIf TypeOf c Is Windows.Forms.Label Then
                                            shown.Add(c.Text)
                                        End If
                                    Next
                                    f.Close()
                                End Sub)
            Next
            ' Each click raises a modal dialog. The timer's answer_dialog records the dialog's
            ' title in seen before running the next queued action on it.
            frm.menu_About.PerformClick()
            frm.menu_Support.PerformClick()
            frm.menu_Program_Features.PerformClick()
            Dim asm As Reflection.Assembly = GetType(Main).Assembly
            Dim version As String = asm.GetName.Version.ToString
            Dim company As String = Reflection.CustomAttributeExtensions.GetCustomAttribute(Of Reflection.AssemblyCompanyAttribute)(asm).Company
            Dim copyright As String = Reflection.CustomAttributeExtensions.GetCustomAttribute(Of Reflection.AssemblyCopyrightAttribute)(asm).Copyright
            Assert.Equal({"About CS2", "Support", "Program Active Features"}, seen)
            Assert.Equal({"CS2", "Version " & version, copyright, company,
                          "CS2 " & version, "For support, please contact " & company & "." & vbCrLf & vbCrLf & copyright,
                          "Activation level = Full features plus Contours", "Open, view, COGO and print unchanged jobs: Yes",
                          "Save and Save As: Yes", "Export, print and preview of changed jobs: Yes", "TINs, contours and volumes: Yes"}, shown)
        Finally
            close_main(frm)
        End Try
    End Sub
End Class
