' Handles the main window's File, Edit, View, tool and Help menu clicks, turning each into changes
' on the shared job record, the file_status flag and the MDI child windows. Saving and the
' recent-file entries go through cs_write and cs_read, and importing goes through ASCII_File_IO.
' At the demo activation level nothing is saved, and while work is unsaved, export, preview and
' print are also blocked. View windows share one toggle: open the window if it is absent, close it
' if it is already the active child, otherwise bring it to the front, then refresh the tool menu.
' Each tool command flips its menu check and matching toolbar button, and sets the shared COGO
' mode, which falls back to none when unchecked.
Imports System.Windows
Imports System.io
Imports CS2.globals



Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves the job as a .CS2 file and picks the name from what the job already holds. An existing
    ''' CS name is reused; otherwise one is built from the imported ASCII name. Only when neither
    ''' exists does cs_write ask the user. On success the job takes the saved short name and the
    ''' file is marked clean.
    ''' </summary>
    Private Sub menu_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Save.Click
        Dim fn As String, ok As Boolean, retbool As Boolean

        ok = True
        ' At demo activation nothing is written and file_status stays as it was.
        If job.Activation_Level = e_activation.demo Then
            Exit Sub
        End If
        ' Open forms are notified before any write, so whatever they hand back is in place when
        ' cs_write runs.
        notify_forms_to_save()
        ' Both names empty means the job was never saved or imported, so the user is asked for a
        ' name.
        If job.CS_full_fn = "" Then
            If job.ASCII_full_fn = "" Then
                retbool = cs_write(e_IO_task.ask, "")
            Else
                fn = job.ASCII_full_fn
                ' Keeps all but the last three characters and appends CS2, so an import from
                ' C:\jobs\site.txt is saved as C:\jobs\site.CS2. It expects the ASCII name to end
                ' in a three-letter extension. The derived name is stored in CS_full_fn, so later
                ' saves reuse it directly.
                fn = fn.Substring(0, fn.Length - 3) & "CS2"
                job.CS_full_fn = fn
                retbool = cs_write(e_IO_task.use_passed, fn)
            End If
        Else
            retbool = cs_write(e_IO_task.use_passed, job.CS_full_fn)

        End If
        ' cs_write returns False when the user cancels. Since ok is always True here, the second
        ' test is simply the success case.
        If Not retbool Then                        'user canceled
        ElseIf retbool = ok Then
            job.name = job.CS_short_fn
            file_status = e_file_status.open_clean
        End If

    End Sub

    ''' <summary>
    ''' Always asks for a name through cs_write, even when the job already has one. On success it
    ''' adopts the new short name and marks the file clean; at demo level it exits before anything
    ''' is written.
    ''' </summary>
    Private Sub menu_SaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_SaveAs.Click
        Dim ok As Boolean
        ok = True
        If job.Activation_Level = e_activation.demo Then
            Exit Sub
        End If
        notify_forms_to_save()
        ok = cs_write(e_IO_task.ask, "")

        ' False from cs_write means the dialog was canceled, so the name and status stay
        ' unchanged.
        If Not ok Then                        'user canceled
        ElseIf ok = True Then

            job.name = job.CS_short_fn
            file_status = e_file_status.open_clean
        End If


    End Sub

    ''' <summary>
    ''' Three-way toggle shared by the view windows: create the DXF window when none is open, close
    ''' it when it is already the active child, otherwise raise it. COGO_menu runs afterwards in
    ''' every case.
    ''' </summary>
    Private Sub menu_Import_DXF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Import_DXF.Click
        If dxf_form Is Nothing Then
            menu_Import_DXF.Checked = True
            TB_Import_DXF.Checked = True
            Dim new_dxf_form As New DXF()
            new_dxf_form.MdiParent = Me
            new_dxf_form.Show()
            ' dxf_form, not the local new_dxf_form, is raised here, so it must refer to the new
            ' window by the time Show returns.
            dxf_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is dxf_form Then
            close_mdi_child(dxf_form)

        Else
            dxf_form.BringToFront()
        End If
        COGO_menu()
    End Sub

    ''' <summary>
    ''' Reads an ASCII point file. With no file open, the file becomes the job directly; otherwise
    ''' the Import dialog chooses between replacing the job and adding the points to it. Every path
    ''' that is not canceled ends by rebuilding the CS array and recording file_status in
    ''' origional_file_status.
    ''' </summary>
    Private Sub menu_Import_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Import.Click

        'import_action tells whether ok or cancel was pressed,
        'depending upon file_status and import_action

        Select Case file_status

            Case e_file_status.none                 'No old file
                ' A failed or canceled open leaves the program with no file. A successful one
                ' names the job after the ASCII file and marks it dirty, because nothing has been
                ' saved as .CS2 yet.
                If Not ASCII_File_IO.ASCII_Open Then Exit Sub
                job.name = job.ASCII_short_fn
                import_action = e_import_action.no_old_file    'defining import_action
                file_status = e_file_status.open_dirty
            Case Else       'Ask whether to start new or add points
                Dim dlg As New Import
                Dim result As DialogResult

                dlg.ShowDialog()
                result = dlg.DialogResult

                ' Cancel leaves the current job and its status untouched.
                If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
                Select Case import_action   'import_action set in Import
                    Case e_import_action.close_old_start_new
                        ' Only unsaved work outside demo level gets the save prompt; Yes runs the
                        ' normal Save handler first.
                        If file_status = e_file_status.open_dirty Then
                            If job.Activation_Level <> e_activation.demo Then
                                Dim result2 As MsgBoxResult = MsgBox("Do you want to save " & job.name, MsgBoxStyle.YesNo, "Current work is not Saved")
                                If result2 = MsgBoxResult.Yes Then menu_Save.PerformClick()
                            End If
                        End If

                        ' The new file is opened before the job is cleared, so a canceled open
                        ' keeps the current job intact.
                        If Not ASCII_File_IO.ASCII_Open Then Exit Sub
                        ' clear_job_variables runs between these lines, so the new ASCII name is
                        ' held in fn and written back after the reset.
                        Dim fn As String = job.ASCII_full_fn
                        TIN_in_use = False
                        clear_job_variables()
                        job.ASCII_full_fn = fn
                        job.name = job.ASCII_short_fn
                        ' Emptying CS_full_fn makes the next Save derive a .CS2 name from the
                        ' ASCII name instead of reusing the previous job's file name.
                        job.CS_full_fn = ""
                        job_changed = True
                        calc_CS_bounds()
                        load_features()
                        load_curves()
                        point_changed = True
                    Case Else   '(add_point)
                        ' Adding points keeps the current job and its names; forms are notified
                        ' after the points are read.
                        If Not ASCII_File_IO.ASCII_Open Then Exit Sub
                        notify_forms_to_save()
                End Select
        End Select
        ' Reached after every path that did not exit early, so a first import and both dialog
        ' choices all rebuild the CS array.
        load_CS_array()
        point_changed = True
        ' The TIN volume tool restores this saved status when it is unchecked while
        ' double_TIN_in_use is set.
        origional_file_status = file_status

    End Sub

    ''' <summary>
    ''' Writes the points as ASCII unless there are none (UBound -1) or a demo job has unsaved
    ''' changes; in those cases the click does nothing. Or evaluates both sides, so job is read even
    ''' when the array is empty.
    ''' </summary>
    Private Sub menu_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Export.Click
        If cs_array.UBound = -1 Or (job.Activation_Level = e_activation.demo And file_status = e_file_status.open_dirty) Then
        Else
            ASCII_File_IO.ASCII_Write()
        End If
    End Sub

    ''' <summary>
    ''' Previews whichever view window is the active MDI child. The four checks are independent, but
    ''' only one form can be the active child, so at most one preview runs. Demo jobs with unsaved
    ''' changes cannot be previewed.
    ''' </summary>
    Private Sub menu_Preview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Preview.Click
        If job.Activation_Level = e_activation.demo And file_status = e_file_status.open_dirty Then
            Exit Sub
        End If
        ' called_from_click is set before delegating, so it is True while the view's preview or
        ' print code runs.
        called_from_click = True
        If ActiveMdiChild Is profile_view_form Then profile_view_form.preview()
        If ActiveMdiChild Is aerial_view_form Then aerial_view_form.preview()
        If ActiveMdiChild Is text_view_form Then text_view_form.preview()
        If ActiveMdiChild Is contour_view_form Then contour_view_form.preview()
    End Sub

    Private Sub menu_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Print.Click
        If job.Activation_Level = e_activation.demo And file_status = e_file_status.open_dirty Then
            Exit Sub
        End If
        ' Printing with no printer installed would end the program; preview and page setup say so
        ' themselves.
        If Printing.PrinterSettings.InstalledPrinters.Count = 0 Then MsgBox("No printers are installed.") : Exit Sub
        called_from_click = True
        ' Same dispatch as preview: only the active view among the four prints.
        If ActiveMdiChild Is profile_view_form Then profile_view_form.print()
        If ActiveMdiChild Is aerial_view_form Then aerial_view_form.print()
        If ActiveMdiChild Is text_view_form Then text_view_form.print()
        If ActiveMdiChild Is contour_view_form Then contour_view_form.print()


    End Sub

    ''' <summary>
    ''' Only the profile, aerial and contour views respond, and only when active; the text view has
    ''' no page setup entry here.
    ''' </summary>
    Private Sub menu_PageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_PageSetup.Click
        If ActiveMdiChild Is profile_view_form Then profile_view_form.print_setup()
        If ActiveMdiChild Is aerial_view_form Then aerial_view_form.print_setup()
        If ActiveMdiChild Is contour_view_form Then contour_view_form.print_setup()
    End Sub

    ''' <summary>
    ''' Each of the four recent-file entries passes its stored full path to open_luf.
    ''' </summary>
    Private Sub menu_luf1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_luf1.Click
        open_luf(My.Settings.LUF1)
    End Sub

    Private Sub menu_luf2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_luf2.Click
        open_luf(My.Settings.LUF2)

    End Sub

    Private Sub menu_luf3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_luf3.Click
        open_luf(My.Settings.LUF3)

    End Sub

    Private Sub menu_luf4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_luf4.Click
        open_luf(My.Settings.LUF4)

    End Sub
    ''' <summary>
    ''' Shows the recent-file menu entries up to the highest non-empty setting slot and labels each
    ''' with the name after its last backslash. luf_count is that highest slot, not the number of
    ''' filled slots: if only LUF3 is set, it is 3, so entries 1 to 3 appear and the first two carry
    ''' empty text. With all four empty, the separator and every entry are hidden.
    ''' </summary>
    Public Sub set_last_used_files()
        Dim luf_count As Integer

        If My.Settings.LUF1.Length > 0 Then luf_count = 1
        If My.Settings.LUF2.Length > 0 Then luf_count = 2
        If My.Settings.LUF3.Length > 0 Then luf_count = 3
        If My.Settings.LUF4.Length > 0 Then luf_count = 4

        If luf_count = 0 Then
            ToolStripSeparator3.Visible = False
            menu_luf1.Visible = False
            menu_luf2.Visible = False
            menu_luf3.Visible = False
            menu_luf4.Visible = False
        ElseIf luf_count = 1 Then
            ToolStripSeparator3.Visible = True
            menu_luf1.Visible = True
            menu_luf1.Text = short_fn(My.Settings.LUF1)
            menu_luf2.Visible = False
            menu_luf3.Visible = False
            menu_luf4.Visible = False
        ElseIf luf_count = 2 Then
            ToolStripSeparator3.Visible = True
            menu_luf1.Visible = True
            menu_luf1.Text = short_fn(My.Settings.LUF1)
            menu_luf2.Visible = True
            menu_luf2.Text = short_fn(My.Settings.LUF2)
            menu_luf3.Visible = False
            menu_luf4.Visible = False
        ElseIf luf_count = 3 Then
            ToolStripSeparator3.Visible = True
            menu_luf1.Visible = True
            menu_luf1.Text = short_fn(My.Settings.LUF1)
            menu_luf2.Visible = True
            menu_luf2.Text = short_fn(My.Settings.LUF2)
            menu_luf3.Visible = True
            menu_luf3.Text = short_fn(My.Settings.LUF3)
            menu_luf4.Visible = False
        ElseIf luf_count = 4 Then
            ToolStripSeparator3.Visible = True
            menu_luf1.Visible = True
            menu_luf1.Text = short_fn(My.Settings.LUF1)
            menu_luf2.Visible = True
            menu_luf2.Text = short_fn(My.Settings.LUF2)
            menu_luf3.Visible = True
            menu_luf3.Text = short_fn(My.Settings.LUF3)
            menu_luf4.Visible = True
            menu_luf4.Text = short_fn(My.Settings.LUF4)
        End If
    End Sub

    ''' <summary>
    ''' Returns the part after the last backslash, so C:\jobs\site.CS2 gives site.CS2. With no
    ''' backslash, LastIndexOf returns -1 and Substring(0) returns the whole string. A name whose
    ''' only backslash is its first character is returned as given.
    ''' </summary>
    Public Function short_fn(ByVal fn As String) As String
        Dim i As Integer
        i = fn.LastIndexOf("\")
        If i = 0 Then Return fn
        Return fn.Substring(i + 1)
    End Function

    ''' <summary>
    ''' Replaces the current job with the .CS2 file at fn. It offers to save unsaved work, closes
    ''' every child window, clears the job and reads the file. On failure the job is left empty with
    ''' no file status; on success the job's parts are reloaded and the file is marked clean.
    ''' </summary>
    Public Sub open_luf(ByVal fn As String)
        Dim retval As Boolean

        'prompt to save current file
        If job.Activation_Level <> e_activation.demo Then
            If file_status = e_file_status.open_dirty Then
                Dim result As MsgBoxResult = MsgBox("Do you want to save " & job.name, MsgBoxStyle.YesNo, "Current work is not Saved")
                If result = MsgBoxResult.Yes Then menu_Save.PerformClick()
            End If
        End If

        ' All child windows are closed before clear_job_variables runs, so none stays open over
        ' the old job's data.
        close_mdi_child(job_editor_form)
        close_mdi_child(feature_editor_form)
        close_mdi_child(aerial_view_form)
        close_mdi_child(profile_view_form)
        close_mdi_child(contour_view_form)
        close_mdi_child(text_view_form)
        close_mdi_child(dxf_form)
        TIN_in_use = False
        clear_job_variables()
        ' cs_read is given the path directly, so the user is not asked for a file.
        retval = cs_read(e_IO_task.use_passed, fn)
        If Not retval Then
            job.name = ""
            ' After a failed read the point array is marked empty (UBound -1), which also makes
            ' Export do nothing.
            cs_array.UBound = -1
            file_status = e_file_status.none
            init_treeview()
        ElseIf retval = True Then
            job.name = job.CS_short_fn
            ' Bounds are computed before the load calls that follow them.
            calc_CS_bounds()
            load_job()
            load_terrain()
            load_features()
            load_curves()
            load_TINs()
            TreeView1.CollapseAll()

            main_form.load_comment_listbox()
            point_changed = True
            ' Nothing has been edited since the read, so the file starts clean.
            file_status = e_file_status.open_clean
        End If

    End Sub

    Private Sub menu_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Exit.Click
        Application.Exit()

    End Sub


    ''' <summary>
    ''' Each edit command stores its operation in the shared edit_action before opening the same
    ''' modal Edit_dialog, so the value is in place when the dialog runs.
    ''' </summary>
    Private Sub menu_NextNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_NextNumber.Click
        edit_action = e_edit_action.next_number
        Edit_dialog.ShowDialog()
    End Sub

    Private Sub menu_Renumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Renumber.Click
        edit_action = e_edit_action.renumber
        Edit_dialog.ShowDialog()

    End Sub

    Private Sub menu_Move_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Move.Click
        edit_action = e_edit_action.move
        Edit_dialog.ShowDialog()

    End Sub

    Private Sub menu_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Delete.Click
        edit_action = e_edit_action.delete
        Edit_dialog.ShowDialog()
    End Sub


    ''' <summary>
    ''' Toggles comment mode and keeps the toolbar button in step with the menu check. Unchecking
    ''' returns COGO to none, whatever mode is active.
    ''' </summary>
    Private Sub menu_Edit_Comments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Edit_Comments.Click
        menu_Edit_Comments.Checked = Not menu_Edit_Comments.Checked

        If menu_Edit_Comments.Checked Then
            TB_Comment.Checked = True
            COGO = e_cogo.comments
        Else
            TB_Comment.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    ''' <summary>
    ''' Unlike single comments, this toggle has no toolbar button to keep in step.
    ''' </summary>
    Private Sub menu_MultipleComments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_MultipleComments.Click
        menu_MultipleComments.Checked = Not menu_MultipleComments.Checked
        If menu_MultipleComments.Checked Then
            COGO = e_cogo.multiple_comments
        Else
            COGO = e_cogo.none
        End If
    End Sub

    ''' <summary>
    ''' The menu check is copied straight into job.update_while_resizing.
    ''' </summary>
    Private Sub menu_FastComputer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_FastComputer.Click
        menu_FastComputer.Checked = Not menu_FastComputer.Checked
        If menu_FastComputer.Checked Then
            job.update_while_resizing = True
        Else
            job.update_while_resizing = False
        End If
    End Sub

    Private Sub menu_Sound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Sound.Click
        menu_Sound.Checked = Not menu_Sound.Checked
        If menu_Sound.Checked Then
            job.sound = True
        Else
            job.sound = False
        End If
    End Sub


    ''' <summary>
    ''' Opening the Edit menu syncs the combo with the job. The combo's first item matches
    ''' sensitivity 1, so sensitivity 3 selects index 2.
    ''' </summary>
    Private Sub menu_Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Edit.Click
        menu_Mouse_to_Point.SelectedIndex = job.mouse_sensitivity - 1
    End Sub

    ''' <summary>
    ''' Runs on both focus loss and selection change, and reads the value back from the combo's text
    ''' with CInt.
    ''' </summary>
    Private Sub menu_Mouse_to_Point_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Mouse_to_Point.LostFocus, menu_Mouse_to_Point.SelectedIndexChanged

        job.mouse_sensitivity = CInt(menu_Mouse_to_Point.Text)
    End Sub

    ''' <summary>
    ''' Blanking all four slots makes set_last_used_files find no entries and hide the whole
    ''' recent-file section.
    ''' </summary>
    Private Sub menu_ClearFileList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_ClearFileList.Click
        My.Settings.LUF1 = ""
        My.Settings.LUF2 = ""
        My.Settings.LUF3 = ""
        My.Settings.LUF4 = ""
        set_last_used_files()
    End Sub


    ''' <summary>
    ''' Only the job setting changes; the menu check marks are not touched here.
    ''' </summary>
    Private Sub menu_AsciiIOEastNorth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_AsciiIOEastNorth.Click
        job.Ascii_io_type = e_asciitype.east_north
    End Sub

    Private Sub menu_AsciiIONorthEast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_AsciiIONorthEast.Click
        job.Ascii_io_type = e_asciitype.north_east
    End Sub

    ''' <summary>
    ''' The check mark decides whether the Angle_Solver window is shown or closed.
    ''' </summary>
    Private Sub menu_Angle_Solver_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Angle_Solver.Click
        menu_Angle_Solver.Checked = Not menu_Angle_Solver.Checked
        If menu_Angle_Solver.Checked Then
            Angle_Solver.Show()
        Else
            Angle_Solver.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as the other views. A new text view is also narrowed by size_text so it fits
    ''' beside the tree and the split panel.
    ''' </summary>
    Private Sub menu_TextView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_TextView.Click
        If text_view_form Is Nothing Then
            menu_TextView.Checked = True
            TB_TextView.Checked = True
            Dim dlg As New Text_View()
            dlg.MdiParent = Me
            dlg.Show()
            size_text()
            text_view_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is text_view_form Then
            close_mdi_child(text_view_form)
        Else
            text_view_form.BringToFront()
        End If
        COGO_menu()

    End Sub
    ''' <summary>
    ''' Places the text view at the left edge and shrinks it, never widens it, to the client width
    ''' minus the visible tree and split panel widths and a 10-pixel margin. With a 1000-wide
    ''' client, a 200-wide tree and a 300-wide split, a 600-wide form becomes 490. Hidden controls
    ''' count as zero width; with no text view it does nothing.
    ''' </summary>
    Public Sub size_text()
        If text_view_form Is Nothing Then Exit Sub
        Dim tree_width As Integer
        Dim split_width As Integer

        If TreeView1.Visible = False Then tree_width = 0 Else tree_width = TreeView1.Width
        If SplitContainer1.Visible = False Then split_width = 0 Else split_width = SplitContainer1.Width

        text_view_form.Left = 0
        If text_view_form.Width > Me.ClientSize.Width - tree_width - split_width - 10 _
           Then text_view_form.Width = Me.ClientSize.Width - tree_width - split_width - 10
    End Sub

    Private Sub menu_Aerialview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_AerialView.Click
        If aerial_view_form Is Nothing Then
            menu_AerialView.Checked = True
            TB_AerialView.Checked = True
            Dim dlg As New Aerial_View()
            dlg.MdiParent = Me
            dlg.Show()
            aerial_view_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is aerial_view_form Then
            close_mdi_child(aerial_view_form)

        Else
            aerial_view_form.BringToFront()
        End If
        COGO_menu()
    End Sub

    Private Sub menu_ProfileView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_ProfileView.Click
        If profile_view_form Is Nothing Then
            menu_ProfileView.Checked = True
            TB_ProfileView.Checked = True
            Dim dlg As New Profile_View()
            dlg.MdiParent = Me
            dlg.Show()

            profile_view_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is profile_view_form Then
            ' Closing the profile view also clears station_valid.
            close_mdi_child(profile_view_form)
            station_valid = False
        Else
            profile_view_form.BringToFront()

        End If
        COGO_menu()


    End Sub

    Private Sub menu_ContourView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_ContourView.Click
        If contour_view_form Is Nothing Then
            menu_ContourView.Checked = True
            TB_ContourView.Checked = True
            Dim dlg As New Contour_View()
            dlg.MdiParent = Me
            dlg.Show()
            contour_view_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is contour_view_form Then
            close_mdi_child(contour_view_form)
        Else
            contour_view_form.BringToFront()

        End If
        COGO_menu()
    End Sub



    Private Sub menu_TreeView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_TreeView.Click
        TreeView1.Visible = Not TreeView1.Visible
        If TreeView1.Visible = True Then
            menu_TreeView.Checked = True
            TB_TreeView.Checked = True
        Else
            menu_TreeView.Checked = False
            TB_TreeView.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The menu and toolbar checks are each inverted on their own, so they stay matched only if
    ''' they already were.
    ''' </summary>
    Private Sub menu_Navigate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Navigate.Click
        menu_Navigate.Checked = Not menu_Navigate.Checked
        TB_Navigate.Checked = Not TB_Navigate.Checked
        set_COGO_and_navigate()

        ' navigate_restored is True only for the duration of refresh_views and is reset right
        ' after.
        navigate_restored = True
        refresh_views()
        navigate_restored = False

    End Sub

    ''' <summary>
    ''' Same open/close/raise toggle as the views, but COGO_menu is not called for the editors.
    ''' </summary>
    Private Sub menu_JobEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_JobEditor.Click
        If job_editor_form Is Nothing Then
            menu_JobEditor.Checked = True
            TB_JobEditor.Checked = True
            Dim dlg As New Job_Editor()
            dlg.MdiParent = Me
            dlg.Show()

            job_editor_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is job_editor_form Then
            close_mdi_child(job_editor_form)
        Else
            job_editor_form.BringToFront()
        End If
    End Sub


    Private Sub menu_FeatureEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_FeatureEditor.Click
        If feature_editor_form Is Nothing Then
            menu_FeatureEditor.Checked = True
            TB_FeatureEditor.Checked = True
            Dim dlg As New Feature_Editor()
            dlg.MdiParent = Me
            ' Left is set before Show, so the editor opens at the parent's left edge.
            dlg.Left = 0
            dlg.Show()
            feature_editor_form.BringToFront()
        ElseIf main_form.ActiveMdiChild Is feature_editor_form Then
            close_mdi_child(feature_editor_form)
        Else
            feature_editor_form.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' Each drawing and computation tool below follows one pattern: flip the menu check, match the
    ''' toolbar button, clear TIN_in_use and cut_fill_in_use, and set its COGO mode. Unchecking sets
    ''' COGO back to none. Other tools' check marks are not cleared here.
    ''' </summary>
    Private Sub menu_Inverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Inverse.Click
        menu_Inverse.Checked = Not menu_Inverse.Checked
        If menu_Inverse.Checked = True Then
            TB_Inverse.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.inverse

        Else
            TB_Inverse.Checked = False
            COGO = e_cogo.none

        End If

    End Sub

    Private Sub menu_Point_Line_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Point_Line.Click
        menu_Point_Line.Checked = Not menu_Point_Line.Checked
        If menu_Point_Line.Checked = True Then
            TB_Point_Line.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.distance_to_line
        Else
            TB_Point_Line.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Point_Plane_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Point_Plane.Click
        menu_Point_Plane.Checked = Not menu_Point_Plane.Checked
        If menu_Point_Plane.Checked = True Then
            TB_Point_Plane.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False

            COGO = e_cogo.distance_to_plane
        Else
            TB_Point_Plane.Checked = False
            COGO = e_cogo.none

        End If
    End Sub

    Private Sub menu_M_Distance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_M_Distance.Click
        menu_M_Distance.Checked = Not menu_M_Distance.Checked
        If menu_M_Distance.Checked = True Then
            TB_M_Distance.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.multiple_distance

        Else
            TB_M_Distance.Checked = False
            COGO = e_cogo.none

        End If

    End Sub

    Private Sub menu_Angle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Angle.Click
        menu_Angle.Checked = Not menu_Angle.Checked
        If menu_Angle.Checked = True Then
            TB_Angle.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.angle
        Else
            TB_Angle.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Area_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Area.Click
        menu_Area.Checked = Not menu_Area.Checked
        If menu_Area.Checked = True Then
            TB_Area.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.area
        Else
            TB_Area.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Intersection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Intersection.Click
        menu_Intersection.Checked = Not menu_Intersection.Checked
        If menu_Intersection.Checked = True Then
            TB_Intersection.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.intersection
        Else
            TB_Intersection.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Parallel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Parallel.Click
        menu_Parallel.Checked = Not menu_Parallel.Checked
        If menu_Parallel.Checked = True Then
            TB_Parallel.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.parallel
        Else
            TB_Parallel.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Point_2_Points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Point_2_Points.Click
        menu_Point_2_Points.Checked = Not menu_Point_2_Points.Checked
        If menu_Point_2_Points.Checked = True Then
            TB_Point_2_Points.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.d_2_points
        Else
            TB_Point_2_Points.Checked = False
            COGO = e_cogo.none
        End If

    End Sub

    Private Sub menu_Point_at_Elevation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Point_at_Elevation.Click
        menu_Point_at_Elevation.Checked = Not menu_Point_at_Elevation.Checked
        If menu_Point_at_Elevation.Checked = True Then
            TB_Point_at_Elevation.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.point_at_elevation
        Else
            TB_Point_at_Elevation.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Point_at_interval_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Point_at_interval.Click
        menu_Point_at_interval.Checked = Not menu_Point_at_interval.Checked
        If menu_Point_at_interval.Checked = True Then
            TB_Point_at_Interval.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.point_at_interval
        Else
            TB_Point_at_Interval.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Point_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Point.Click
        menu_Point.Checked = Not menu_Point.Checked
        If menu_Point.Checked = True Then
            TB_Point.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.point
        Else
            TB_Point.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Transverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Transverse.Click
        menu_Transverse.Checked = Not menu_Transverse.Checked
        If menu_Transverse.Checked = True Then
            TB_Transverse.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.transverse
        Else
            TB_Transverse.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    ''' <summary>
    ''' Besides the common steps, the curve tool sets curve_in_use and keeps a copy of file_status
    ''' in c_old_file_dirty at the moment it is turned on.
    ''' </summary>
    Private Sub menu_Curve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Curve.Click
        menu_Curve.Checked = Not menu_Curve.Checked
        If menu_Curve.Checked = True Then
            TB_Curve.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            curve_in_use = True
            c_old_file_dirty = file_status
            COGO = e_cogo.curve

        Else
            TB_Curve.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Rotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Rotate.Click
        menu_Rotate.Checked = Not menu_Rotate.Checked
        If menu_Rotate.Checked = True Then
            TB_Rotate.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.rotate
        Else
            TB_Rotate.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other tools, checking TIN volume leaves TIN_in_use as it is. Unchecking clears it
    ''' and, when double_TIN_in_use is set, puts file_status back to the value saved at import in
    ''' origional_file_status.
    ''' </summary>
    Private Sub menu_TIN_Volume_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_TIN_Volume.Click
        menu_TIN_Volume.Checked = Not menu_TIN_Volume.Checked

        If menu_TIN_Volume.Checked = True Then
            TB_TIN_volume.Checked = True
            cut_fill_in_use = False
            COGO = e_cogo.tin_vol

        Else
            TB_TIN_volume.Checked = False
            If double_TIN_in_use = True Then file_status = origional_file_status

            TIN_in_use = False
            COGO = e_cogo.none
        End If
    End Sub

    ''' <summary>
    ''' Checking clears TIN_in_use and unchecking clears cut_fill_in_use; this handler never sets
    ''' cut_fill_in_use to True itself.
    ''' </summary>
    Private Sub menu_Cut_Fill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Cut_Fill.Click
        menu_Cut_Fill.Checked = Not menu_Cut_Fill.Checked
        If menu_Cut_Fill.Checked = True Then
            TB_Cut_Fill.Checked = True
            TIN_in_use = False
            COGO = e_cogo.tin_cut_fill
        Else
            TB_Cut_Fill.Checked = False
            cut_fill_in_use = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_Dimension_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Dimension.Click
        menu_Dimension.Checked = Not menu_Dimension.Checked
        If menu_Dimension.Checked = True Then
            TB_Dimension.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.dimension
        Else
            TB_Dimension.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_AngleDimension_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_AngleDimension.Click
        menu_AngleDimension.Checked = Not menu_AngleDimension.Checked
        If menu_AngleDimension.Checked = True Then
            TB_Dim_Angle.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.angle_dimension
        Else
            TB_Dim_Angle.Checked = False
            COGO = e_cogo.none
        End If

    End Sub

    Private Sub menu_Dim_Text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Dim_Text.Click
        menu_Dim_Text.Checked = Not menu_Dim_Text.Checked
        If menu_Dim_Text.Checked = True Then
            TB_Dim_Text.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.text_dimension
        Else
            TB_Dim_Text.Checked = False
            COGO = e_cogo.none
        End If
    End Sub

    Private Sub menu_North_Arrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_North_Arrow.Click
        menu_North_Arrow.Checked = Not menu_North_Arrow.Checked
        If menu_North_Arrow.Checked = True Then
            TB_Dim_North.Checked = True
            TIN_in_use = False
            cut_fill_in_use = False
            COGO = e_cogo.north_dimension
        Else
            TB_Dim_North.Checked = False
            COGO = e_cogo.none
        End If

    End Sub


    ''' <summary>
    ''' Opens the help file named by help_file with the main menu strip as parent control; the Index
    ''' entry does the same through ShowHelpIndex.
    ''' </summary>
    Private Sub menu_Contents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Contents.Click
        Help.ShowHelp(MainMenuStrip, help_file)

    End Sub

    Private Sub menu_Index_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Index.Click
        Help.ShowHelpIndex(MainMenuStrip, help_file)

    End Sub

    ''' <summary>
    ''' Shown modally, so the main window waits until it closes.
    ''' </summary>
    Private Sub menu_Program_Features_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Program_Features.Click
        Program_Features.ShowDialog()
    End Sub



End Class
