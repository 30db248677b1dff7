' Connects the main form's toolbar, its licence and help menus, and the tree view that lists the
' current job. Each toolbar button forwards to a menu item, so the work happens in the menu
' handlers. init_treeview builds a fixed set of top-level nodes. The load_ routines then bring
' each branch into line with the job's arrays, reusing, adding or removing child rows in place,
' and load_features and load_TINs also record which feature each row shows. Tree events pass the
' chosen node to parse_node and update_tree, and use the shared flags tree_clicked,
' plus_minus_clicked and tree_action to tell expanding or collapsing apart from selecting.
Partial Public Class Main
    Inherits System.Windows.Forms.Form


#Region "File Specific Variables, Forms, Routines"

    ''' <summary>
    ''' Shows the agreement in an OK/Cancel box. OK moves a job at the no_eula or demo level to demo
    ''' and starts Timer3 with a 50 ms interval. Cancel ends the program, but only while the level
    ''' is still no_eula. Any other activation level is left unchanged whichever button is pressed.
    ''' </summary>
    Private Sub menu_EULA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_EULA.Click
        Dim return_message As MsgBoxResult
        ' nl is a line feed followed by a carriage return. Every piece ends with it, so the
        ' message shows one clause per line, and a doubled nl leaves a blank line before the
        ' warranty and before the star banner.
        Dim nl As String = Chr(10) & Chr(13)
        Dim title As String = "IMPORTANT-READ CAREFULLY: This is an End-User License Agreement (EULA)" & nl
        Dim terms As String
        Dim terms_line1 As String = "By installing, copying, downloading, accessing or otherwise " & nl
        Dim terms_line2 As String = "using the SOFTWARE, you agree to be bound by the terms of this EULA." & nl
        Dim terms_line3 As String = "You are licensed to install this SOFTWARE on two (2) computers at the same time" & nl
        Dim terms_line4 As String = "You agree that you won't disclose your install key" & nl
        Dim terms_line5 As String = "You agree that you won't reverse engineer or decompile this SOFTWARE" & nl & nl
        Dim warranty As String = "Warranty: Every effort has been made to ensure that all calculations  " & nl
        Dim warranty_line As String = "are correct but every calculation is not guaranteed be correct  " & nl & nl
        Dim stars As String = "**********************************************************" & nl
        Dim copywrite As String = "*      COPYRIGHT " & Chr(169) & " 2007 Northwind Geomatics. ALL RIGHTS RESERVED.     *" & nl

        terms = stars & copywrite & stars
        return_message = MsgBox(title & terms_line1 & terms_line2 & terms_line3 & terms_line4 & terms_line5 & warranty & warranty_line & terms, MsgBoxStyle.OkCancel, "EULA")
        If return_message = vbOK Then
            If job.Activation_Level = e_activation.no_eula Or job.Activation_Level = e_activation.demo Then
                job.Activation_Level = e_activation.demo
                Timer3.Interval = 50
                Timer3.Start()
            End If
        Else
            ' End stops the process at once, so declining before the agreement has ever been
            ' accepted closes the program rather than just the dialog.
            If job.Activation_Level = e_activation.no_eula Then
                End
            End If
        End If
    End Sub

    Private Sub menu_Activate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Activate.Click
        ' A new Activate form is built and shown modally on each click, so this handler waits
        ' until the user closes it.
        Dim act As New Activate
        Dim test As DialogResult
        act.ShowDialog()
        test = act.DialogResult
    End Sub

    Private Sub menu_Support_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_Support.Click
        ' Contacts and AboutBox are used through their default form instances and shown modally.
        Contacts.ShowDialog()
    End Sub

    Private Sub menu_About_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menu_About.Click
        AboutBox.ShowDialog()
    End Sub

    ' toolbar new job button
    Private Sub TB_New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_New.Click
        ' PerformClick raises the menu item's own Click event, so the logic lives only in the menu
        ' handler and this button behaves exactly like the menu. Every TB_ click handler below
        ' follows the same pattern, so a change to a menu handler also changes its button.
        menu_New.PerformClick()
    End Sub

    ' toolbar open job button
    Private Sub TB_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Open.Click
        menu_Open.PerformClick()
    End Sub

    ' toolbar save job button
    Private Sub TB_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Save.Click
        menu_Save.PerformClick()
    End Sub

    ' toolbar import dxf button
    Private Sub TB_Import_DXF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Import_DXF.Click
        menu_Import_DXF.PerformClick()
    End Sub

    ' toolbar import job button
    Private Sub TB_Import_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Import.Click
        menu_Import.PerformClick()
    End Sub

    ' toolbar export job button
    Private Sub TB_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Export.Click
        menu_Export.PerformClick()
    End Sub

    ' toolbar print preview button
    Private Sub TB_PrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_PrintPreview.Click
        menu_Preview.PerformClick()
    End Sub

    ' toolbar print button
    Private Sub TB_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Print.Click
        menu_Print.PerformClick()
    End Sub

    ' toolbar treeview button
    Private Sub TB_Treeview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_TreeView.Click
        menu_TreeView.PerformClick()
    End Sub

    ' toolbar navigate button
    Private Sub TB_Navigate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Navigate.Click
        menu_Navigate.PerformClick()
    End Sub

    ' toolbar textview button
    Private Sub TB_TextView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_TextView.Click
        menu_TextView.PerformClick()
    End Sub

    ' toolbar aerialview button
    Private Sub TB_AerialView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_AerialView.Click
        menu_AerialView.PerformClick()
    End Sub

    ' toolbar profileview button
    Private Sub TB_ProfileView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_ProfileView.Click
        menu_ProfileView.PerformClick()
    End Sub

    ' toolbar contour button
    Private Sub TB_ContourView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_ContourView.Click
        menu_ContourView.PerformClick()
    End Sub

    ' toolbar job editor button
    Private Sub TB_JobEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_JobEditor.Click
        menu_JobEditor.PerformClick()
    End Sub

    ' toolbar feature editor button
    Private Sub TB_FeatureEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_FeatureEditor.Click
        menu_FeatureEditor.PerformClick()
    End Sub

    ' toolbar dimension button
    Private Sub TB_Dimension_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Dimension.Click
        menu_Dimension.PerformClick()
    End Sub

    ' toolbar dimension angle button
    Private Sub TB_Dim_Angle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Dim_Angle.Click
        ' The menu item's name differs from the button's, so renaming either one needs care.
        menu_AngleDimension.PerformClick()
    End Sub

    ' toolbar dimension text button
    Private Sub TB_Dim_Text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Dim_Text.Click
        menu_Dim_Text.PerformClick()
    End Sub

    ' toolbar dimension north arrow button
    Private Sub TB_Dim_North_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Dim_North.Click
        ' This button maps to menu_North_Arrow, not to a menu item named after the button.
        menu_North_Arrow.PerformClick()
    End Sub

    ' toolbar inverse button
    Private Sub TB_Inverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Inverse.Click
        menu_Inverse.PerformClick()
    End Sub

    ' toolbar point on line button
    Private Sub TB_Point_Line_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Point_Line.Click
        menu_Point_Line.PerformClick()
    End Sub

    ' toolbar point on plane button
    Private Sub TB_Point_Plane_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Point_Plane.Click
        menu_Point_Plane.PerformClick()
    End Sub

    ' toolbar missing distance button
    Private Sub TB_M_Distance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M_Distance.Click
        menu_M_Distance.PerformClick()
    End Sub

    ' toolbar area button
    Private Sub TB_Area_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Area.Click
        menu_Area.PerformClick()
    End Sub

    ' toolbar lines and angles button
    Private Sub TB_Angle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Angle.Click
        menu_Angle.PerformClick()
    End Sub

    ' toolbar intersection button
    Private Sub TB_Intersection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Intersection.Click
        menu_Intersection.PerformClick()
    End Sub

    ' toolbar parallel button
    Private Sub TB_Parallel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Parallel.Click
        menu_Parallel.PerformClick()
    End Sub

    ' taskbar 2 points button
    Private Sub TB_Point_2_Points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Point_2_Points.Click
        menu_Point_2_Points.PerformClick()
    End Sub

    ' toolbar point at elevation button
    Private Sub TB_Point_at_Elevation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Point_at_Elevation.Click
        menu_Point_at_Elevation.PerformClick()
    End Sub

    ' toolbar point at interval button
    Private Sub TB_Point_at_Interval_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Point_at_Interval.Click
        menu_Point_at_interval.PerformClick()
    End Sub

    ' toolbar point at button
    Private Sub TB_Point_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Point.Click
        menu_Point.PerformClick()
    End Sub

    ' toolbar comment button
    Private Sub TB_Comment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Comment.Click
        ' The comment button opens menu_Edit_Comments.
        menu_Edit_Comments.PerformClick()
    End Sub

    ' toolbar entities transverse button
    Private Sub TB_Transverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Transverse.Click
        menu_Transverse.PerformClick()
    End Sub

    ' taskbar curve button
    Private Sub TB_Curve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Curve.Click
        menu_Curve.PerformClick()
    End Sub

    ' toolbar rotate button
    Private Sub TB_Rotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Rotate.Click
        menu_Rotate.PerformClick()
    End Sub

    ' toolbar tin volume button
    Private Sub TB_TIN_volume_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_TIN_volume.Click
        menu_TIN_Volume.PerformClick()
    End Sub

    ' toolbar cut/fill button
    Private Sub TB_Cut_Fill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Cut_Fill.Click
        menu_Cut_Fill.PerformClick()
    End Sub

    ' toolbar + mouse down
    Private Sub TB_Plus_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_Plus.MouseDown
        ' npm records the direction, enlarge here and shrink for the minus button, and both
        ' buttons share Timer1. The interval is 50 ms when update_while_resizing is set and 250 ms
        ' otherwise, so without live updating the ticks come five times less often.
        npm = e_move.enlarge
        If job.update_while_resizing Then
            Timer1.Interval = 50
        Else
            Timer1.Interval = 250
        End If
        Timer1.Start()
    End Sub

    ' toolbar + mouse up
    Private Sub TB_Plus_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_Plus.MouseUp
        ' Releasing the button stops Timer1, so the repeated step runs only while the button is
        ' held down.
        Timer1.Stop()
    End Sub

    ' toolbar - mouse down
    Private Sub TB_Minus_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_Minus.MouseDown
        ' Same as the plus button, but in the shrink direction and on the same shared Timer1.
        npm = e_move.shrink
        If job.update_while_resizing Then
            Timer1.Interval = 50
        Else
            Timer1.Interval = 250
        End If
        Timer1.Start()
    End Sub

    ' toolbar - mouse up
    Private Sub TB_Minus_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_Minus.MouseUp
        Timer1.Stop()
    End Sub

    ' initialize treeview
    Public Sub init_treeview()

        ' The loaders below find top-level nodes by position: 0 Job, 1 Points / Stations, 2
        ' Terrain, 3 Aerial, 4 Profile-Map to Plane, 5 Profile-Stations from Inverse, 6
        ' Profile-Stations, 7 Curves and 8 TINs. Adding or reordering nodes here moves those
        ' positions and breaks every loader.
        TreeView1.Nodes.Clear()
        TreeView1.Nodes.Add("Job")
        ' load_job addresses the Job children by index: 0 name, 1 owner, 2 notes and 3 the point
        ' count.
        TreeView1.Nodes(0).Nodes.Add("Name")
        TreeView1.Nodes(0).Nodes.Add("Owner")
        TreeView1.Nodes(0).Nodes.Add("Notes")
        TreeView1.Nodes(0).Nodes.Add("# of points")
        TreeView1.Nodes.Add("Points / Stations")
        TreeView1.Nodes.Add("Terrain Point Visibility")
        TreeView1.Nodes.Add("Aerial")
        TreeView1.Nodes.Add("Profile-Map to Plane")
        TreeView1.Nodes.Add("Profile-Stations from Inverse")
        TreeView1.Nodes.Add("Profile-Stations")
        TreeView1.Nodes.Add("Curves")
        ' The TIN branch exists only when contour_ver is set. load_TINs returns early in the other
        ' case, so it never touches a missing node 8.
        If contour_ver = True Then
            TreeView1.Nodes.Add("TINs / Contours")
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the Job branch in place. The name and owner rows each get at most one child. The
    ''' notes row gets one child per non-empty line. The count row's own text shows how many points
    ''' there are.
    ''' </summary>
    Public Sub load_job()
        Dim c_ll As Integer
        Dim line_count As Integer = 0
        Dim count_lines As Integer = 0
        Dim n_l_0 As Integer
        Dim this_line As String
        Dim return_char As String
        Dim c_pos As Integer
        Dim rt_char() As Char

        count_lines = 0
        ' rt_char holds the line feed and the carriage return, so IndexOfAny stops at whichever of
        ' the two it meets first.
        return_char = Chr(10) & Chr(13)
        rt_char = return_char.ToCharArray
        ' BeginUpdate stops repainting during the many node edits. The paired EndUpdate call at
        ' the end restores drawing, and this method has no early exit that would skip it.
        TreeView1.BeginUpdate()
        ' fill in project name
        c_ll = TreeView1.Nodes(0).Nodes(0).GetNodeCount(False)
        ' An empty name removes the single child if there is one. Otherwise the child is added
        ' when missing or renamed when present.
        If job.project_name = "" Then
            count_lines = 0
        Else
            count_lines = 1
        End If
        Select Case count_lines
            Case 0
                If c_ll = 1 Then
                    TreeView1.Nodes(0).Nodes(0).Nodes(0).Remove()
                End If
            Case 1
                If c_ll = 0 Then
                    TreeView1.Nodes(0).Nodes(0).Nodes.Add(job.project_name)
                Else
                    TreeView1.Nodes(0).Nodes(0).Nodes(0).Text = job.project_name
                End If
        End Select

        ' fill in project owner
        c_ll = TreeView1.Nodes(0).Nodes(1).GetNodeCount(False)
        ' The owner row follows the same rule as the name row.
        If job.project_owner = "" Then
            count_lines = 0
        Else
            count_lines = 1
        End If
        Select Case count_lines
            Case 0
                If c_ll = 1 Then
                    TreeView1.Nodes(0).Nodes(1).Nodes(0).Remove()
                End If
            Case 1
                If c_ll = 0 Then
                    TreeView1.Nodes(0).Nodes(1).Nodes.Add(job.project_owner)
                Else
                    TreeView1.Nodes(0).Nodes(1).Nodes(0).Text = job.project_owner
                End If
        End Select
        ' fill in the notes
        count_lines = 0
        ' First pass: this counts the non-empty lines. After each break, line_count moves two
        ' characters past it, which skips a break pair. For example, "ab" & Chr(10) & Chr(13) &
        ' "cd" finds the break at 2, counts "ab", moves to 4, finds no further break, counts "cd"
        ' and stops with count_lines = 2.
        Do
            c_pos = job.notes.IndexOfAny(rt_char, line_count)
            If c_pos = -1 Then
                this_line = job.notes.Substring(line_count, job.notes.Length - line_count)
                If this_line = "" Then
                    Exit Do
                Else
                    count_lines = count_lines + 1
                End If
                Exit Do
            Else
                this_line = job.notes.Substring(line_count, c_pos - line_count)
                ' A line that is empty between two breaks is not counted, so blank note lines get
                ' no child row.
                If this_line = "" Then

                Else
                    count_lines = count_lines + 1
                End If
                line_count = c_pos + 2
            End If
        Loop
        c_ll = TreeView1.Nodes(0).Nodes(2).GetNodeCount(False)
        ' The resize pattern used by every loader works as follows. With 5 existing rows and 2
        ' wanted, rows 4, 3 and 2 are removed, starting from the last so the lower indices stay
        ' valid. With 1 existing and 3 wanted, 2 empty rows are appended. Equal counts change
        ' nothing. The text is written afterwards.
        Select Case count_lines
            Case Is < c_ll
                For n_l_0 = c_ll To (count_lines + 1) Step -1
                    TreeView1.Nodes(0).Nodes(2).Nodes(n_l_0 - 1).Remove()
                Next
            Case c_ll
            Case Is > c_ll
                For n_l_0 = c_ll To (count_lines - 1)
                    TreeView1.Nodes(0).Nodes(2).Nodes.Add("")
                Next
        End Select
        ' Second pass: this repeats the same scan and writes each non-empty line into rows 0
        ' upward. It skips exactly the lines the first pass skipped, so n_l_0 ends equal to
        ' count_lines and never goes past the last row.
        n_l_0 = 0
        line_count = 0
        Do
            c_pos = job.notes.IndexOfAny(rt_char, line_count)
            If c_pos = -1 Then
                this_line = job.notes.Substring(line_count, job.notes.Length - line_count)
                If this_line = "" Then
                    Exit Do
                Else
                    TreeView1.Nodes(0).Nodes(2).Nodes(n_l_0).Text = this_line
                    n_l_0 = n_l_0 + 1
                End If
                Exit Do
            Else
                this_line = job.notes.Substring(line_count, c_pos - line_count)
                If this_line = "" Then
                Else
                    TreeView1.Nodes(0).Nodes(2).Nodes(n_l_0).Text = this_line
                    n_l_0 = n_l_0 + 1
                End If
                line_count = c_pos + 2
            End If
        Loop
        ' fill in number of points / stations
        If cs_array.UBound = -1 Then
            ' An upper bound of -1 means cs_array is empty, so the row falls back to its plain
            ' label.
            TreeView1.Nodes(0).Nodes(3).Text = "# of Points"
        ElseIf cs_array.UBound = 0 Then
            TreeView1.Nodes(0).Nodes(3).Text = "1 Point"
        Else
            ' Str puts a leading space before a positive number, so an upper bound of 4 produces
            ' the text " 5 Points".
            TreeView1.Nodes(0).Nodes(3).Text = Str(cs_array.UBound + 1) & " Points"
        End If

        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Builds the Points / Stations branch with one row per distinct key taken from the point
    ''' comments. Non-numeric keys come first, sorted as text, and numeric keys follow, sorted by
    ''' value. The row matching node_point_text is then highlighted.
    ''' </summary>
    Public Sub load_points()
        Dim children As Integer
        Dim n_c_index As Integer = -1
        ' Each array starts with one element while its counter starts at -1. The first ReDim
        ' Preserve resizes the array to exactly counter + 1 elements, so the placeholder is
        ' overwritten. When a kind of key never occurs, its fill loop runs from 0 to -1 and does
        ' nothing.
        Dim a_names As String() = New String(0) {}
        Dim duplicated_name As Boolean
        Dim n_0, r_c As Integer
        Dim a_nums As Double() = New Double(0) {}
        Dim n_c_number As Integer = -1
        Dim a_names_num As String() = New String(0) {}
        Dim n_c_names_num As Integer = -1
        Dim new_name As String
        Dim pos As Integer
        Dim sname As String

        duplicated_name = False

        TreeView1.BeginUpdate()
        ' load points
        For n_0 = 0 To cs_array.UBound
            new_name = cs_array(n_0).comment
            ' The key is the comment's first word when is_numeric or is_curve accepts it, and
            ' otherwise the whole comment with trailing spaces removed. So "12 fence" and "12
            ' post" share the key 12, while "CP A" stays "CP A".
            pos = new_name.IndexOf(" ")
            If pos = -1 Then
                sname = new_name
            Else
                sname = new_name.Substring(0, pos)
            End If
            If is_numeric(sname) Or is_curve(sname) Then
            Else
                sname = new_name.TrimEnd(" "c)
            End If
            ' The first key is always new. Each later key is compared with every key kept so far,
            ' and only a key not seen before is added.
            If n_c_index = -1 Then
                n_c_index = n_c_index + 1
                ReDim Preserve a_names(n_c_index)
                a_names(n_c_index) = sname
                ' Numeric keys are stored as values through Val, so they sort as numbers and 3
                ' comes before 12. Other keys are kept as strings.
                If is_numeric(sname) Then
                    n_c_number = n_c_number + 1
                    ReDim Preserve a_nums(n_c_number)
                    a_nums(n_c_number) = Val(sname)
                Else
                    n_c_names_num = n_c_names_num + 1
                    ReDim Preserve a_names_num(n_c_names_num)
                    a_names_num(n_c_names_num) = sname
                End If
            Else
                duplicated_name = False
                For pos = 0 To n_c_index
                    If sname = a_names(pos) Then
                        duplicated_name = True
                        Exit For
                    End If
                Next
                If duplicated_name Then
                Else
                    n_c_index = n_c_index + 1
                    ReDim Preserve a_names(n_c_index)
                    a_names(n_c_index) = sname
                    If is_numeric(sname) Then
                        n_c_number = n_c_number + 1
                        ReDim Preserve a_nums(n_c_number)
                        a_nums(n_c_number) = Val(sname)
                    Else
                        n_c_names_num = n_c_names_num + 1
                        ReDim Preserve a_names_num(n_c_names_num)
                        a_names_num(n_c_names_num) = sname
                    End If
                End If
            End If
        Next
        ' For example, the keys 12, 3 and CP1 give a_names_num = {CP1} and a_nums = {3, 12}, so
        ' the rows read CP1, 3, 12.
        Array.Sort(a_nums)
        Array.Sort(a_names_num)
        r_c = n_c_index + 1
        children = TreeView1.Nodes(1).GetNodeCount(False)

        '   remove or add nodes to treeview

        Select Case r_c
            Case Is < children
                For n_0 = children To (r_c + 1) Step -1
                    TreeView1.Nodes(1).Nodes(n_0 - 1).Remove()
                Next
            Case children
            Case Is > children
                For n_0 = children To (r_c - 1)
                    TreeView1.Nodes(1).Nodes.Add("")
                Next
        End Select
        ' Names fill rows 0 to n_c_names_num, and the numbers start at row n_c_names_num + 1.
        ' Assigning a Double to Text converts it to a string, so 3 is shown as "3".
        For n_0 = 0 To n_c_names_num
            TreeView1.Nodes(1).Nodes(n_0).Text = a_names_num(n_0)
        Next
        For n_0 = 0 To n_c_number
            TreeView1.Nodes(1).Nodes(n_0 + n_c_names_num + 1).Text = a_nums(n_0)
        Next
        ' reset_point_colors runs first, then only the first row whose trimmed text equals
        ' node_point_text is given PowderBlue. An empty node_point_text skips the search.
        reset_point_colors()
        If node_point_text = "" Then
        Else
            For n_0 = 0 To TreeView1.Nodes(1).Nodes.Count - 1
                If TreeView1.Nodes(1).Nodes(n_0).Text.TrimEnd(" "c) = node_point_text Then
                    TreeView1.Nodes(1).Nodes(n_0).BackColor = Color.PowderBlue
                    Exit For
                End If
            Next
        End If
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Gives the Terrain Point Visibility branch one row per terrain_array entry, titled with its
    ''' name. An upper bound of -1 removes every row.
    ''' </summary>
    Public Sub load_terrain()
        Dim children As Integer
        Dim count1 As Integer = 0
        Dim number As Integer = 0
        Dim n_0 As Integer
        Dim n0, n1 As Integer

        TreeView1.BeginUpdate()
        number = terrain_array.UBound + 1
        children = TreeView1.Nodes(2).GetNodeCount(False)
        Select Case number
            Case Is < children
                For n_0 = children To (number + 1) Step -1
                    TreeView1.Nodes(2).Nodes(n_0 - 1).Remove()
                Next
            Case children
            Case Is > children
                For n_0 = children To (number - 1)
                    TreeView1.Nodes(2).Nodes.Add("")
                Next
        End Select

        For n_0 = 0 To number - 1
            TreeView1.Nodes(2).Nodes(n_0).Text = terrain_array(n_0).name
        Next
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Fills the Aerial, Profile-Map to Plane, Profile-Stations from Inverse and Profile-Stations
    ''' branches from feature_array. It also records in sync_array which feature each row shows and
    ''' sets profile_view_available.
    ''' </summary>
    Public Sub load_features()
        Dim count_0 As Integer
        Dim count_1 As Integer
        Dim count_2 As Integer
        Dim count_3 As Integer
        Dim count_4 As Integer
        Dim count_5 As Integer
        Dim count_6 As Integer
        Dim n_0 As Integer
        Dim n1 As Integer
        Dim n_2 As Integer
        Dim n_3 As Integer
        Dim profile_check As Boolean
        Dim n4 As Integer

        count_1 = 0
        count_2 = 0
        count_3 = 0
        count_4 = 0
        count_5 = 0
        ' With no features, the four branches are cleared and profile view is marked unavailable.
        ' The method returns before BeginUpdate, so no EndUpdate is owed, and sync_array keeps its
        ' old contents.
        If feature_array.UBound = -1 Then
            TreeView1.Nodes(3).Nodes.Clear()
            TreeView1.Nodes(5).Nodes.Clear()
            TreeView1.Nodes(4).Nodes.Clear()
            TreeView1.Nodes(6).Nodes.Clear()
            profile_view_available = False
            Exit Sub
        End If
        TreeView1.BeginUpdate()
        ' sync_array(branch, row) holds the feature_array index shown by that row, where branch is
        ' the top-level node index 3 to 6. ReDim without Preserve discards the previous mapping.
        ' Sizing the second dimension to feature_array.UBound is enough, because no branch can
        ' hold more rows than there are features.
        ReDim sync_array(6, feature_array.UBound)

        For count_6 = 0 To feature_array.UBound
            With feature_array(count_6)
                ' Features used as boundaries, and types other than these four, are skipped here
                ' and again in the fill pass, so the counts match exactly the rows written later.
                If Not .used_as_boundry Then
                    Select Case .type
                        Case e_feature_type.aerial
                            count_1 = count_1 + 1
                        Case e_feature_type.profile_inverse
                            count_4 = count_4 + 1
                        Case e_feature_type.profile_plane
                            count_3 = count_3 + 1
                        Case e_feature_type.profile_stations
                            count_5 = count_5 + 1
                    End Select
                End If
            End With
        Next count_6

        '   remove or add nodes to treeview

        count_0 = TreeView1.Nodes(3).GetNodeCount(False)
        Select Case count_1
            Case Is < count_0
                For count_6 = count_0 To (count_1 + 1) Step -1
                    TreeView1.Nodes(3).Nodes(count_6 - 1).Remove()
                Next
            Case count_0
            Case Is > count_0
                For count_6 = count_0 To (count_1 - 1)
                    TreeView1.Nodes(3).Nodes.Add("")
                Next
        End Select
        count_0 = TreeView1.Nodes(5).GetNodeCount(False)
        Select Case count_4
            Case Is < count_0
                For count_6 = count_0 To (count_4 + 1) Step -1
                    TreeView1.Nodes(5).Nodes(count_6 - 1).Remove()
                Next
            Case count_0
            Case Is > count_0
                For count_6 = count_0 To (count_4 - 1)
                    TreeView1.Nodes(5).Nodes.Add("")
                Next
        End Select
        count_0 = TreeView1.Nodes(4).GetNodeCount(False)
        Select Case count_3
            Case Is < count_0
                For count_6 = count_0 To (count_3 + 1) Step -1
                    TreeView1.Nodes(4).Nodes(count_6 - 1).Remove()
                Next
            Case count_0
            Case Is > count_0
                For count_6 = count_0 To (count_3 - 1)
                    TreeView1.Nodes(4).Nodes.Add("")
                Next
        End Select
        count_0 = TreeView1.Nodes(6).GetNodeCount(False)
        Select Case count_5
            Case Is < count_0
                For count_6 = count_0 To (count_5 + 1) Step -1
                    TreeView1.Nodes(6).Nodes(count_6 - 1).Remove()
                Next
            Case count_0
            Case Is > count_0
                For count_6 = count_0 To (count_5 - 1)
                    TreeView1.Nodes(6).Nodes.Add("")
                Next
        End Select

        '   populate treeview

        profile_check = False
        ' n1, n_2, n_0 and n_3 are row cursors that start at 0 by Integer default. Aerial features
        ' go to node 3 through n1, inverse profiles to node 5 through n_2, plane profiles to node
        ' 4 through n_0, and station profiles to node 6 through n_3.
        For count_6 = 0 To feature_array.UBound
            With feature_array(count_6)
                If Not .used_as_boundry Then
                    Select Case .type
                        Case e_feature_type.aerial
                            TreeView1.Nodes(3).Nodes(n1).Text = .name
                            ' Passing -1, -1 selects load_boundry's two-level form, which gives
                            ' this feature's row one named child per boundary.
                            load_boundry(count_6, 3, n1, -1, -1)
                            sync_array(3, n1) = count_6
                            n1 = n1 + 1
                        Case e_feature_type.profile_inverse
                            TreeView1.Nodes(5).Nodes(n_2).Text = .name
                            load_boundry(count_6, 5, n_2, -1, -1)
                            sync_array(5, n_2) = count_6
                            n_2 = n_2 + 1
                            profile_check = True
                        Case e_feature_type.profile_plane
                            TreeView1.Nodes(4).Nodes(n_0).Text = .name
                            load_boundry(count_6, 4, n_0, -1, -1)
                            sync_array(4, n_0) = count_6
                            n_0 = n_0 + 1
                            profile_check = True
                        Case e_feature_type.profile_stations
                            TreeView1.Nodes(6).Nodes(n_3).Text = .name
                            load_boundry(count_6, 6, n_3, -1, -1)
                            sync_array(6, n_3) = count_6
                            n_3 = n_3 + 1
                            profile_check = True
                    End Select
                End If
            End With
        Next count_6
        ' Profile view is available when at least one non-boundary feature has one of the three
        ' profile types.
        If profile_check Then
            profile_view_available = True
        Else
            profile_view_available = False
        End If
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Sizes the boundary child rows under a feature's row. index selects the feature_array entry,
    ''' n_0 the top-level node and n_1 the row, while n_2 and n_3 reach deeper rows.
    ''' </summary>
    Public Sub load_boundry(ByVal index As Integer, ByVal n_0 As Integer, ByVal n_1 As Integer, ByVal n_2 As Integer, ByVal n_3 As Integer)
        Dim n1 As Integer
        Dim n_4 As Integer
        Dim number As Integer = 0

        number = feature_array(index).UBound_boundrys + 1
        ' -1 in n_2 or n_3 selects how deep the parent row sits. Only the two-level form writes
        ' the boundary names; the deeper forms only set the number of child rows. With no
        ' boundaries every child row is removed.
        If n_3 = -1 Then
            If n_2 = -1 Then
                ' For example, a feature whose UBound_boundrys is 1 gives number 2. A row that
                ' currently has 4 children loses children 3 and 2, and then receives the first two
                ' boundary names.
                n1 = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
                Select Case number
                    Case Is < n1
                        For n_4 = n1 To (number + 1) Step -1
                            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_4 - 1).Remove()
                        Next
                    Case n1
                    Case Is > n1
                        For n_4 = n1 To (number - 1)
                            TreeView1.Nodes(n_0).Nodes(n_1).Nodes.Add("")
                        Next
                End Select
                For n_4 = 0 To number - 1
                    TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_4).Text = feature_array(index).get_boundry_name(n_4)
                Next
            Else
                n1 = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).GetNodeCount(False)
                Select Case number
                    Case Is < n1
                        For n_4 = n1 To (number + 1) Step -1
                            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_4 - 1).Remove()
                        Next
                    Case n1
                    Case Is > n1
                        For n_4 = n1 To (number - 1)
                            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes.Add("")
                        Next
                End Select
            End If
        Else
            n1 = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).GetNodeCount(False)
            Select Case number
                Case Is < n1
                    For n_4 = n1 To (number + 1) Step -1
                        TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).Nodes(n_4 - 1).Remove()
                    Next
                Case n1
                Case Is > n1
                    For n_4 = n1 To (number - 1)
                        TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).Nodes.Add("")
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Gives the Curves branch, node 7, one row per cs_curves_array entry, titled with its name.
    ''' </summary>
    Public Sub load_curves()
        Dim count_0 As Integer
        Dim count_1 As Integer
        Dim number As Integer = 0
        Dim n1 As Integer

        TreeView1.BeginUpdate()
        number = cs_curves_array.UBound + 1
        count_1 = TreeView1.Nodes(7).GetNodeCount(False)
        Select Case number
            Case Is < count_1
                For count_0 = count_1 To (number + 1) Step -1
                    TreeView1.Nodes(7).Nodes(count_0 - 1).Remove()
                Next
            Case count_1
            Case Is > count_1
                For count_0 = count_1 To (number - 1)
                    TreeView1.Nodes(7).Nodes.Add("")
                Next
        End Select

        For count_0 = 0 To number - 1
            TreeView1.Nodes(7).Nodes(count_0).Text = cs_curves_array(count_0).name
        Next
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Fills the TINs / Contours branch, node 8. Non-boundary aerial features come first, each with
    ''' its boundary children, and the TIN_array entries follow. The method does nothing when
    ''' contour_ver is False.
    ''' </summary>
    Public Sub load_TINs()
        Dim count0 As Integer = 0
        Dim count1 As Integer
        Dim count2 As Integer
        Dim count3 As Integer
        Dim count4 As Integer
        Dim count5 As Integer

        count3 = 0
        count4 = 0
        count5 = 0

        If contour_ver = False Then
            Exit Sub
        End If

        TreeView1.BeginUpdate()
        ' tin_sync_array(row) holds the feature_array index for each aerial row. The TIN rows
        ' after them have no entry.
        ReDim tin_sync_array(feature_array.UBound)

        For count2 = 0 To feature_array.UBound
            With feature_array(count2)
                If Not .used_as_boundry Then
                    Select Case .type
                        Case e_feature_type.aerial
                            count4 = count4 + 1
                    End Select
                End If
            End With
        Next count2
        ' For example, 2 aerial features and a TIN_array whose upper bound is 0 need 3 rows. An
        ' empty TIN_array adds nothing.
        count5 = count4 + TIN_array.UBound + 1
        count1 = TreeView1.Nodes(8).GetNodeCount(False)

        Select Case count5
            Case Is < count1
                For count2 = count1 To (count5 + 1) Step -1
                    TreeView1.Nodes(8).Nodes(count2 - 1).Remove()
                Next
            Case count1
            Case Is > count1
                For count2 = count1 To (count5 - 1)
                    TreeView1.Nodes(8).Nodes.Add("")
                Next
        End Select
        For count2 = 0 To feature_array.UBound
            With feature_array(count2)
                If Not .used_as_boundry Then
                    Select Case .type
                        Case e_feature_type.aerial
                            TreeView1.Nodes(8).Nodes(count0).Text = .name
                            load_boundry(count2, 8, count0, -1, -1)
                            tin_sync_array(count0) = count2
                            count0 = count0 + 1
                    End Select
                End If
            End With
        Next count2
        ' TIN rows carry on from the row after the last aerial row. Their children are removed
        ' from the last one backwards, so a row that earlier held an aerial feature's boundaries
        ' is left without children.
        For count2 = 0 To TIN_array.UBound
            TreeView1.Nodes(8).Nodes(count0).Text = TIN_array(count2).name
            count1 = TreeView1.Nodes(8).Nodes(count0).GetNodeCount(False)
            For count3 = count1 - 1 To 0 Step -1
                TreeView1.Nodes(8).Nodes(count0).Nodes(count3).Remove()
            Next
            count0 = count0 + 1
        Next
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' tree_clicked is set by the expand and collapse handlers. The next AfterSelect clears it and
    ''' returns without parsing, so that action is not handled a second time. An ordinary selection
    ''' is parsed, the tree is refreshed, and focus moves to Button_to_Focus.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If tree_clicked Then
            tree_clicked = False
            Exit Sub
        End If
        parse_node(e.Node)
        update_tree()
        Button_to_Focus.Focus()
    End Sub

    Private Sub TreeView1_BeforeCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        ' The flags are set before parse_node so that it and update_tree can tell the call comes
        ' from a collapse. tree_action goes back to Unknown afterwards, while tree_clicked stays
        ' set until AfterSelect clears it.
        tree_action = TreeViewAction.Collapse
        tree_clicked = True
        plus_minus_clicked = True
        parse_node(e.Node)
        update_tree()
        tree_action = TreeViewAction.Unknown
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        ' This mirrors the collapse handler, with tree_action set to Expand.
        tree_action = TreeViewAction.Expand
        tree_clicked = True
        plus_minus_clicked = True
        parse_node(e.Node)
        update_tree()
        tree_action = TreeViewAction.Unknown
    End Sub

    Private Sub TreeView1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.MouseEnter
        ' While the pointer is over the tree, F1 help opens the keyword index at "Tree View".
        HelpProvider1.SetHelpKeyword(Me, "Tree View")
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
    End Sub

    Private Sub TreeView1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.MouseLeave
        ' COGO_set_help resets the help target, and focus returns to Button_to_Focus once the
        ' pointer leaves the tree.
        COGO_set_help()
        Button_to_Focus.Focus()
    End Sub

    Private Sub TreeView1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseWheel
        Dim change As Integer
        ' The wheel zooms only when mouse_over_panel is set. A positive Delta zooms in, a negative
        ' Delta zooms out, and zero does nothing.
        If mouse_over_panel Then
            change = e.Delta
            If change > 0 Then
                draw_navigate_panel_box(e_ba.zoom_plus)
            ElseIf change < 0 Then
                draw_navigate_panel_box(e_ba.zoom_minus)
            End If
        End If
    End Sub

#End Region

End Class
