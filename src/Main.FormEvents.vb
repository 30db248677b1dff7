' Top-level window logic for the CS2 main form, covering startup, shutdown, keyboard and mouse
' navigation, and the New and Open job menu commands. At load, activation is read from the
' registry, then user settings, the window look and the help file are set up, and a job named on
' the command line is opened. New and Open both follow the same order: offer to save a dirty job,
' close every child editor and view, clear the model variables, then build or read the points and
' refresh bounds, tree and job display. Closing the form offers to save and then writes the
' activation values back to the registry.
Imports Microsoft.Win32


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting the current COGO mode also reopens the COGO window unless both TIN_in_use and
    ''' cut_fill_in_use are True.
    ''' </summary>
    Public Property COGO() As e_cogo
        Get
            Return co
        End Get
        Set(ByVal value As e_cogo)
            co = value
            If TIN_in_use = False Or cut_fill_in_use = False Then
                COGO_window()
            End If
        End Set
    End Property

    Public Property Last_point1() As Integer
        Get
            Return last_point
        End Get
        Set(ByVal value As Integer)
            last_point = value
        End Set
    End Property

    Public Property tree_action() As TreeViewAction
        Get
            Return c_tree_action
        End Get
        Set(ByVal value As TreeViewAction)
            c_tree_action = value
        End Set
    End Property

    ''' <summary>
    ''' Arrow keys are caught here, before child controls see them, and become navigate panel
    ''' slides. The key is read from the message's WParam rather than keyData, so a modified arrow
    ''' such as Shift+Left still matches.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        Select Case msg.WParam.ToInt32

            Case Keys.Left
                ' npx of -1 means there is no navigate panel box to move. False is returned
                ' without passing the key on to the base handler.
                If npx = -1 Then
                    Return False
                End If
                draw_navigate_panel_box(e_ba.slide_west)
                Return True

            Case Keys.Right
                If npx = -1 Then
                    Return False
                End If
                draw_navigate_panel_box(e_ba.slide_east)
                Return True

            Case Keys.Up
                If npx = -1 Then
                    Return False
                End If
                draw_navigate_panel_box(e_ba.slide_north)
                Return True

            Case Keys.Down
                If npx = -1 Then
                    Return False
                End If
                draw_navigate_panel_box(e_ba.slide_south)
                Return True

        End Select
        ' Any other key gets the normal form handling.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        write_registry()
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' There is no Cancel choice here. Answering No closes the form and discards unsaved
        ' changes.
        If file_status = e_file_status.open_dirty Then
            Dim answer As MsgBoxResult = MsgBox("Do you want to save " & job.name, MsgBoxStyle.YesNo, "Current work is not Saved")
            If answer = MsgBoxResult.Yes Then
                menu_Save.PerformClick()
            End If
        End If

    End Sub

    Private Sub Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.PageUp
                ' PageUp and PageDown zoom the navigate panel box. The key is marked handled only
                ' when a box exists, so otherwise it still reaches the focused control.
                If npx = -1 Then Exit Sub
                e.Handled = True
                draw_navigate_panel_box(e_ba.zoom_plus)
            Case Keys.PageDown
                If npx = -1 Then Exit Sub
                e.Handled = True
                draw_navigate_panel_box(e_ba.zoom_minus)

        End Select
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        main_form = Me

        My.Application.SaveMySettingsOnExit = True

        ' The registry read must come first, because it decides Activation_Level. That level
        ' controls whether the activation check and the settings read below happen at all.
        read_registry()    'Read registry for eusert installation

        ' With no EULA record, activation is not validated and saved settings are not loaded. A
        ' failed validation drops the job to demo level, which also turns off the save prompts in
        ' New and Open.
        If job.Activation_Level <> e_activation.no_eula Then
            If job.validate_activation() = False Then
                job.Activation_Level = e_activation.demo
            End If
            read_my_settings()
        End If


        Timer3.Interval = 100
        Timer3.Start()          'Timer for repetiinve events required by Navigate Panel

        get_os_type()           'Read users Operating System

        ' Only the Vista and Win7 values recolour the tool strips. On any other system, including
        ' one that get_os_type did not recognise, the default colours stay.
        If os = e_os_name.vista Or os = e_os_name.win7 Then
            'Glass effect will be on so color these areas blue
            ToolStripContainer1.TopToolStripPanel.BackColor = Color.SkyBlue
            MenuStrip1.BackColor = Color.LightBlue
            ToolStrip_Main.BackColor = Color.LightBlue
            ToolStrip_COGO.BackColor = Color.LightBlue
            ToolStrip_Navigate.BackColor = Color.LightBlue
        End If

        clear_job_variables()   'clear job variables that depend on model

        COGO_menu()
        set_menu_and_buttons()  ' TINs and contours only at the contour level

        COGO_clear()

        init_treeview()      'init the treeviews by setting up the root nodes

        set_last_used_files() 'Set up file name for last used files

        help_file = "Y:\Pat's Docs\CS2 help\CS2.chm"
        ' When the first help path is missing, cs2.chm in the current directory is used without
        ' checking whether that file exists.
        If My.Computer.FileSystem.FileExists(help_file) Then
            HelpProvider1.HelpNamespace = help_file
        Else
            help_file = My.Computer.FileSystem.CurrentDirectory & "\cs2.chm"
            HelpProvider1.HelpNamespace = help_file
        End If

        Dim command_line As String = Command()
        If command_line = "" Then
            'No file- do not auto open
            file_status = e_file_status.none
        Else
            ' One pair of enclosing quotes is dropped; "C:\jobs\a.cs" in quotes becomes
            ' C:\jobs\a.cs, and an argument without them is used as it is.
            If command_line.Length >= 2 AndAlso command_line.StartsWith("""") AndAlso command_line.EndsWith("""") Then
                command_line = command_line.Substring(1, command_line.Length - 2)
            End If

            ' A failed read leaves no job open. A successful read loads the job, features,
            ' terrain, curves and TINs in that order and marks the file open and clean.
            Dim ac As Boolean = cs_read(e_IO_task.use_passed, command_line)
            If ac = False Then
                'reset file
                job.name = ""
                cs_array.UBound = -1
                file_status = e_file_status.none
            ElseIf ac = True Then
                job.name = job.CS_short_fn
                calc_CS_bounds()
                load_job()
                load_features()
                load_terrain()
                load_curves()
                load_TINs()
                TreeView1.CollapseAll()
                main_form.load_comment_listbox()
                point_changed = True
                file_status = e_file_status.open_clean

            End If
        End If


    End Sub

    Private Sub Main_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        highlight_changed = True 'When change child window- must reset highlight
    End Sub

    ''' <summary>
    ''' Only wheel turns over the navigate panel zoom. A positive delta zooms in, a negative one
    ''' zooms out, and a zero delta does nothing.
    ''' </summary>
    Private Sub Main_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If mouse_over_panel = True Then
            Dim wheel As Integer = e.Delta
            If wheel > 0 Then
                draw_navigate_panel_box(e_ba.zoom_plus)
            ElseIf wheel < 0 Then
                draw_navigate_panel_box(e_ba.zoom_minus)
            End If
        End If
    End Sub

    Private Sub Main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub


    'form specific utility functions

    Public Sub get_os_type()
        'read the os version and translate to 

        Dim os_str As String
        ' Only the first three characters of the version string are compared. For example,
        ' "6.1.7601" gives "6.1", which maps to win7. A prefix not in the list leaves os
        ' unchanged.
        os_str = My.Computer.Info.OSVersion

        Dim mb_header As String
        mb_header = os_str.Substring(0, 3)
        If mb_header = "4.1" Then
            os = e_os_name.win_98
        ElseIf mb_header = "4.9" Then
            os = e_os_name.win_me
        ElseIf mb_header = "5.0" Then
            os = e_os_name.win_2000
        ElseIf mb_header = "5.1" Then
            os = e_os_name.win_xp
        ElseIf mb_header = "5.2" Then
            os = e_os_name.server_2003
        ElseIf mb_header = "6.0" Then
            os = e_os_name.vista
        ElseIf mb_header = "6.1" Then
            os = e_os_name.win7

        End If
    End Sub


    Public Sub read_registry()
        Try
            ' CStr of a missing value gives Nothing, and VB treats Nothing and "" as equal in a
            ' string comparison. So a missing or empty value for either name means no EULA.
            job.Last_activation_version = CStr(My.Computer.Registry.GetValue("HKEY_Local_Machine\Software\ZalvaTra\CS2", "Last Activated Version", Nothing))
            job.Install_String = CStr(My.Computer.Registry.GetValue("HKEY_Local_Machine\Software\ZalvaTra\CS2", "Install", Nothing))
            If job.Last_activation_version = Nothing Or job.Install_String = Nothing Then
                job.Activation_Level = e_activation.no_eula
            Else
                job.Activation_Level = e_activation.eula
            End If
        Catch ex As Exception
            job.Activation_Level = e_activation.no_eula
        End Try
    End Sub

    Public Sub write_registry()
        Try
            ' SN is always written as DWord 0. Errors are ignored so that closing the form is
            ' never stopped by a registry write that fails.
            My.Computer.Registry.SetValue("HKEY_Local_Machine\Software\ZalvaTra\CS2", "Last Activated Version", job.Last_activation_version, RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_Local_Machine\Software\ZalvaTra\CS2", "SN", "0", RegistryValueKind.DWord)
            My.Computer.Registry.SetValue("HKEY_Local_Machine\Software\ZalvaTra\CS2", "Install", job.Install_String, RegistryValueKind.String)
        Catch ex As Exception
        End Try

    End Sub

    Public Sub read_my_settings()
        ' A stored value other than the two names leaves Ascii_io_type as it was.
        Select Case My.Settings.ascii_import
            Case "NorthEast"
                job.Ascii_io_type = e_asciitype.north_east
            Case "EastNorth"
                job.Ascii_io_type = e_asciitype.east_north

        End Select
        Select Case My.Settings.sound
            Case False
                job.sound = False
            Case True
                job.sound = True
        End Select

        Select Case My.Settings.fast_computer
            Case False
                job.update_while_resizing = False
            Case True
                job.update_while_resizing = True
        End Select

    End Sub

    Private Sub menu_New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_New.Click


        ' Demo level skips the save prompt, so unsaved demo work is dropped without asking.
        If job.Activation_Level <> e_activation.demo Then
            If file_status = e_file_status.open_dirty Then
                Dim answer As MsgBoxResult = MsgBox("Do you want to save " & job.name, MsgBoxStyle.YesNo, "Current work is not Saved")
                If answer = MsgBoxResult.Yes Then
                    'Save changes to original file
                    menu_Save.PerformClick()

                End If
            End If
        End If


        Dim new_form As New New_type 'new popup form
        new_form.ShowDialog()   'bring up new popup form and open file
        Dim dr As DialogResult = new_form.DialogResult
        ' Cancel returns before any window is closed or any variable is cleared, so the current
        ' job stays as it was.
        If dr = DialogResult.Cancel Then Exit Sub     'exit if new popup is cancelled


        'Clear job_editor form
        close_mdi_child(job_editor_form)

        close_mdi_child(feature_editor_form)

        close_mdi_child(aerial_view_form)

        close_mdi_child(profile_view_form)

        close_mdi_child(contour_view_form)

        close_mdi_child(text_view_form)

        close_mdi_child(dxf_form)

        TIN_in_use = False
        clear_job_variables()       'clear job variables that depend on model

        '   Initialize file variables
        job.ASCII_full_fn = ""
        job.name = "Unnamed Job"
        job.data_collector_file = ""
        job.project_name = "Unnamed Project"

        dc_array.UBound = -1
        cs_curves_array.UBound = -1

        ' new_job_type, new_height and new_width are read after the dialog closes. next_number is
        ' always one more than the number of points created.
        If new_job_type = e_new_job.one_point Then
            cs_array.UBound = 0

            job.next_number = 2
            cs_array(0).number = 1
            cs_array(0).north = job.default_north
            cs_array(0).east = job.default_east
            cs_array(0).elevation = job.default_elev
            cs_array(0).comment = "Origin"
            cs_array(0).origion = origion_type.crossSection_point
            point_changed = True

        ElseIf new_job_type = e_new_job.four_points Then
            cs_array.UBound = 3

            job.next_number = 5
            cs_array(0).number = 1
            cs_array(0).north = job.default_north
            cs_array(0).east = job.default_east
            cs_array(0).elevation = job.default_elev
            cs_array(0).comment = "Origin"
            cs_array(0).origion = origion_type.crossSection_point

            cs_array(1).number = 2
            cs_array(1).north = job.default_north + new_height
            cs_array(1).east = job.default_east
            cs_array(1).elevation = job.default_elev
            cs_array(1).comment = "Corner"
            cs_array(1).origion = origion_type.crossSection_point

            cs_array(2).number = 3
            cs_array(2).north = job.default_north
            cs_array(2).east = job.default_east + new_width
            cs_array(2).elevation = job.default_elev
            cs_array(2).comment = "Corner"
            cs_array(2).origion = origion_type.crossSection_point

            cs_array(3).number = 4
            cs_array(3).north = job.default_north + new_height
            cs_array(3).east = job.default_east + new_width
            cs_array(3).elevation = job.default_elev
            cs_array(3).comment = "Corner"
            cs_array(3).origion = origion_type.crossSection_point

            point_changed = True

        Else

            ' Any other job type starts with no points, and the file status is set to none.
            cs_array.UBound = -1
            job.next_number = 1
            point_changed = True
            file_status = e_file_status.none

        End If

        ' The navigate panel may repaint before the next refresh, so the bounds follow the new points now.
        calc_CS_bounds()
        init_treeview()
        main_form.load_job()

        ' The status in force after New is recorded in origional_file_status, as Open does below.
        origional_file_status = file_status

    End Sub

    Private Sub menu_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Open.Click


        ' Open follows the same save prompt and window teardown as New, but asks for the file name
        ' through cs_read.
        If job.Activation_Level <> e_activation.demo Then
            If file_status = e_file_status.open_dirty Then
                Dim answer As MsgBoxResult = MsgBox("Do you want to save " & job.name, MsgBoxStyle.YesNo, "Current work is not Saved")
                If answer = MsgBoxResult.Yes Then
                    'Save changes to original file
                    menu_Save.PerformClick()

                End If
            End If
        End If


        'Clear job_editor form
        close_mdi_child(job_editor_form)

        close_mdi_child(feature_editor_form)

        close_mdi_child(aerial_view_form)

        close_mdi_child(profile_view_form)

        close_mdi_child(contour_view_form)

        close_mdi_child(text_view_form)

        close_mdi_child(dxf_form)

        TIN_in_use = False
        clear_job_variables()       'clear job variables that depend on model


        Dim ac As Boolean = cs_read(e_IO_task.ask, "")
        If ac = False Then
            job.name = ""
            cs_array.UBound = -1
            file_status = e_file_status.none
            ' On a failed or cancelled read the tree is rebuilt empty. The success branch below
            ' instead reloads terrain before features.
            init_treeview()

        ElseIf ac = True Then
            job.name = job.CS_short_fn
            calc_CS_bounds()
            load_job()
            load_terrain()
            load_features()
            load_curves()
            load_TINs()
            TreeView1.CollapseAll()
            main_form.load_comment_listbox()
            point_changed = True
            file_status = e_file_status.open_clean

        End If
        origional_file_status = file_status


    End Sub

End Class
