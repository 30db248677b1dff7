' Turns clicks in a tree view into selection state for several kinds of data. Each top-level group
' is handled by its own index: group 1 holds points, 2 terrains, 3 aerial features, 4 to 6 the
' three profile kinds, 7 curves, and 8 TINs with their features. A node counts as selected when
' its BackColor is PowderBlue. The click handler records the clicked node's index path with
' parse_node, then update_tree toggles colors and rebuilds the arrays and flags
' (high_light_points, selected_terrains, selected_curves, selected_TINs, the boundary arrays and
' the *_changed and *_clicked flags) from those colors for other code to act on. The toolbar
' buttons clear groups the same way, and the Panel1 handlers track the mouse over the navigation
' panel.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Subs For The Tree View:"

    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        ' tree_clicked is set on every click, including clicks on the expand or collapse glyph,
        ' which the rest of this handler skips.
        tree_clicked = True
        ' A click on the plus or minus glyph raises plus_minus_clicked; that click must not toggle
        ' a selection, so parse_node and update_tree run only for an ordinary node click.
        If plus_minus_clicked = False Then
            parse_node(e.Node)
            update_tree()
            ' Moving focus off the tree keeps the control's own selection highlight from hiding
            ' the PowderBlue marking.
            Button_to_Focus.Focus()
        End If
        ' The flag is cleared after every click, so it suppresses handling for only one click.
        plus_minus_clicked = False
    End Sub

    ''' <summary>
    ''' Returns True when every character is a digit or one of + , - . such as "1,234.5" or "-12";
    ''' "12A" returns False at the A, and an empty string returns False.
    ''' </summary>
    Function is_numeric(ByVal item As String) As Boolean

        If item = "" Then Return False

        For x = 0 To item.Length - 1
            Select Case item.Substring(x, 1)
                ' Allowed characters fall through this empty case and the loop moves on; any other
                ' character ends the check at once.
                Case "0" To "9", "+", ",", "-", "."
                Case Else
                    Return False
            End Select
        Next

        Return True

    End Function

    ''' <summary>
    ''' Linear search by exact, case-sensitive name; True on the first curve whose name equals item.
    ''' </summary>
    Function is_curve(ByVal item As String) As Boolean

        ' An empty curve list (UBound of -1) means no name can match.
        If cs_curves_array.UBound = -1 Then Return False
        For x = 0 To cs_curves_array.UBound
            If cs_curves_array(x).name = item Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Stores the clicked node's index path in node_0 to node_3, from the top-level group down, and
    ''' fills the levels below the clicked node with -1. For example, a level-2 node that is child 4
    ''' of child 1 of group 3 gives 3, 1, 4, -1.
    ''' </summary>
    Sub parse_node(ByVal node As TreeNode)

        ' Only levels 0 to 3 are handled; a deeper node leaves node_0 to node_3 as they were.
        Select Case node.Level
            Case 0
                node_0 = node.Index
                node_1 = -1
                node_2 = -1
                node_3 = -1
            Case 1
                node_0 = node.Parent.Index
                node_1 = node.Index
                node_2 = -1
                node_3 = -1
            Case 2
                node_0 = node.Parent.Parent.Index
                node_1 = node.Parent.Index
                node_2 = node.Index
                node_3 = -1
            Case 3
                node_0 = node.Parent.Parent.Parent.Index
                node_1 = node.Parent.Parent.Index
                node_2 = node.Parent.Index
                node_3 = node.Index

        End Select

    End Sub

    ''' <summary>
    ''' Applies the click recorded by parse_node. node_0 chooses the group and node_1 to node_3
    ''' choose the node inside it (-1 means none). Selection lives only in node BackColor
    ''' (PowderBlue), and every branch rebuilds its derived arrays from those colors afterwards.
    ''' </summary>
    Sub update_tree()

        Dim sel_color As Color = Color.FromArgb(SystemColors.Highlight.ToArgb)

        Select Case node_0
            ' Group 0 takes no action.
            Case 0
            Case 1
                ' A click on the points group header clears every point highlight and leaves all
                ' points unmarked.
                If node_1 = -1 Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0)
                    Button_to_Focus.Focus()
                    reset_point_colors()
                    ' ReDim makes a fresh array sized to cs_array with every entry False, so
                    ' points from an earlier highlight do not carry over.
                    ReDim high_light_points((cs_array.UBound))
                    node_point_text = ""
                    high_light_name = ""
                    highlight_changed = True
                Else
                    ReDim high_light_points((cs_array.UBound))
                    ' A second click on the same point node clears it; at most one point node is
                    ' highlighted at a time, because reset_point_colors clears the others first.
                    If TreeView1.Nodes(1).Nodes.Item(node_1).BackColor = Color.PowderBlue Then
                        TreeView1.Nodes(1).Nodes.Item(node_1).BackColor = TreeView1.BackColor
                        node_point_text = ""
                        high_light_name = ""
                    Else
                        reset_point_colors()
                        TreeView1.Nodes(1).Nodes.Item(node_1).BackColor = Color.PowderBlue
                        ' Trailing blanks are trimmed so the node text can be compared with the
                        ' trimmed comment below.
                        Dim node_text As String = TreeView1.Nodes(1).Nodes.Item(node_1).Text.TrimEnd(" "c)
                        node_point_text = node_text
                        high_light_name = node_text
                        Dim pos As Integer, comm As String, tx1 As String
                        ' Each point's comment is split at its first space. For a comment "12
                        ' pole" tx1 is "12"; for "fence" with no space tx1 is the whole comment.
                        For indx = 0 To cs_array.UBound
                            comm = cs_array(indx).comment
                            pos = comm.IndexOf(" ")
                            If pos = -1 Then
                                tx1 = comm
                            Else
                                tx1 = comm.Substring(0, pos)
                            End If
                            ' When the first word is a number or a curve name, only that word must
                            ' equal the node text ("12 pole" matches node "12"). Otherwise the
                            ' whole comment, with trailing blanks trimmed, must match.
                            If is_numeric(tx1) Or is_curve(tx1) Then
                                If tx1 = node_text Then
                                    high_light_points(indx) = True
                                Else
                                    high_light_points(indx) = False
                                End If
                            Else
                                If comm.TrimEnd(" "c) = node_text Then
                                    high_light_points(indx) = True
                                Else
                                    high_light_points(indx) = False
                                End If
                            End If
                        Next
                    End If
                    ' Raised for both a set and a clear, so the highlight is redrawn either way.
                    highlight_changed = True
                End If
            Case 2
                If node_1 = -1 Then
                    ' The expand or collapse of the terrain header is consumed here: tree_action
                    ' is reset and no selection changes.
                    If tree_action = TreeViewAction.Collapse Or tree_action = TreeViewAction.Expand Then
                        tree_action = TreeViewAction.Unknown
                    Else
                        ' A click on the terrain header toggles all terrains together: if any
                        ' terrain is selected, all are cleared; if none is, all are selected.
                        Dim any_selected As Boolean
                        Dim nn As Integer = TreeView1.Nodes(2).GetNodeCount(False)
                        For x = 0 To nn - 1
                            If TreeView1.Nodes(2).Nodes(x).BackColor = Color.PowderBlue Then
                                any_selected = True
                                Exit For
                            End If
                        Next
                        If any_selected = True Then
                            For x = 0 To nn - 1
                                TreeView1.Nodes(2).Nodes(x).BackColor = TreeView1.BackColor
                            Next
                        Else
                            For x = 0 To nn - 1
                                TreeView1.Nodes(2).Nodes(x).BackColor = Color.PowderBlue
                            Next
                        End If
                    End If
                ElseIf TreeView1.Nodes(2).Nodes.Item(node_1).BackColor = Color.PowderBlue Then
                    TreeView1.Nodes(2).Nodes.Item(node_1).BackColor = TreeView1.BackColor
                Else
                    TreeView1.Nodes(2).Nodes.Item(node_1).BackColor = Color.PowderBlue
                End If
                ' selected_terrains is rebuilt from scratch with all entries False. A terrain is
                ' selected when some PowderBlue node under group 2 has text equal to its name;
                ' matching is by name, not by position.
                ReDim selected_terrains(terrain_array.UBound)
                Dim np As Integer = TreeView1.Nodes(2).GetNodeCount(False) - 1
                Dim name As String
                For indx = 0 To terrain_array.UBound
                    name = terrain_array(indx).name
                    For x = 0 To np
                        If TreeView1.Nodes(2).Nodes(x).BackColor = Color.PowderBlue And TreeView1.Nodes(2).Nodes(x).Text = name Then
                            selected_terrains(indx) = True
                            Exit For
                        End If
                    Next
                Next
                ' Raised after every click in this group, even when only the header expanded or
                ' collapsed.
                terrain_changed = True
            Case 3
                ' Clicks on the aerial features header itself are ignored.
                If node_1 <> -1 Then
                    If node_2 = -1 Then
                        ' Expanding or collapsing a feature node (level 1) only raises
                        ' feature_clicked and leaves the selection alone.
                        If tree_action = TreeViewAction.Collapse Or tree_action = TreeViewAction.Expand Then
                            feature_clicked = True
                            Exit Sub
                        End If
                    End If
                    ' The clicked subtree toggles as a unit: if any node in it is selected, the
                    ' whole subtree is cleared; otherwise the whole subtree is set.
                    If check_for_selected(3, node_1, node_2, node_3) = True Then
                        clear_on_down(3, node_1, node_2, node_3)
                    Else
                        set_on_down(3, node_1, node_2, node_3)
                    End If
                    ' The boundary list is emptied and then rebuilt from the colors of all group 3
                    ' features, so it always reflects the tree rather than only the last click.
                    aerial_boundry_array.UBound = -1
                    For indx = 0 To TreeView1.Nodes(3).GetNodeCount(False) - 1
                        scan_boundrys_for_selected(3, indx, -1, -1)
                    Next
                    feature_clicked = True
                End If
            Case 4
                If node_1 <> -1 Then
                    ' The three profile groups exclude one another: choosing a feature in group 4
                    ' clears groups 5 and 6 before group 4's own selection changes.
                    profile_type = e_profile_type.map_to_plane
                    clear_Profile_inverse()
                    clear_Profile_stations()
                    If check_for_selected(4, node_1, node_2, node_3) = True Then
                        clear_on_down(4, node_1, node_2, node_3)
                    Else
                        ' Within a profile group only one feature stays selected; selecting one
                        ' clears its siblings first.
                        clear_features_except(4, node_1, -1, -1)
                        set_on_down(4, node_1, node_2, node_3)
                    End If
                    ' profile_boundry_array is shared by groups 4 to 6, so it is rebuilt here from
                    ' the group that stays active.
                    profile_boundry_array.UBound = -1
                    For indx = 0 To TreeView1.Nodes(4).GetNodeCount(False) - 1
                        scan_boundrys_for_selected(4, indx, -1, -1)
                    Next
                    feature_clicked = True
                End If
            Case 5
                If node_1 <> -1 Then
                    profile_type = e_profile_type.inverse
                    clear_Profile_plane()
                    clear_Profile_stations()
                    If check_for_selected(5, node_1, node_2, node_3) = True Then
                        clear_on_down(5, node_1, node_2, node_3)
                    Else
                        clear_features_except(5, node_1, -1, -1)
                        set_on_down(5, node_1, node_2, node_3)
                    End If
                    profile_boundry_array.UBound = -1
                    For indx = 0 To TreeView1.Nodes(5).GetNodeCount(False) - 1
                        scan_boundrys_for_selected(5, indx, -1, -1)
                    Next
                    feature_clicked = True
                End If
            Case 6
                If node_1 <> -1 Then
                    profile_type = e_profile_type.stations
                    clear_Profile_plane()
                    clear_Profile_inverse()
                    If check_for_selected(6, node_1, node_2, node_3) = True Then
                        clear_on_down(6, node_1, node_2, node_3)
                    Else
                        clear_features_except(6, node_1, -1, -1)
                        set_on_down(6, node_1, node_2, node_3)
                    End If
                    profile_boundry_array.UBound = -1
                    For indx = 0 To TreeView1.Nodes(6).GetNodeCount(False) - 1
                        scan_boundrys_for_selected(6, indx, -1, -1)
                    Next
                    feature_clicked = True
                End If
            Case 7
                ' Curves follow the same rules as terrains: a header click toggles all curve
                ' nodes, and a child click toggles one.
                If node_1 = -1 Then
                    If tree_action = TreeViewAction.Collapse Or tree_action = TreeViewAction.Expand Then
                        tree_action = TreeViewAction.Unknown
                    Else
                        Dim any_selected As Boolean
                        Dim nn As Integer = TreeView1.Nodes(7).GetNodeCount(False)
                        For x = 0 To nn - 1
                            If TreeView1.Nodes(7).Nodes(x).BackColor = Color.PowderBlue Then
                                any_selected = True
                                Exit For
                            End If
                        Next
                        If any_selected = True Then
                            For x = 0 To nn - 1
                                TreeView1.Nodes(7).Nodes(x).BackColor = TreeView1.BackColor
                            Next
                        Else
                            For x = 0 To nn - 1
                                TreeView1.Nodes(7).Nodes(x).BackColor = Color.PowderBlue
                            Next
                        End If
                    End If
                Else
                    If TreeView1.Nodes(7).Nodes(node_1).BackColor = Color.PowderBlue Then
                        TreeView1.Nodes(7).Nodes(node_1).BackColor = TreeView1.BackColor
                    Else
                        TreeView1.Nodes(7).Nodes(node_1).BackColor = Color.PowderBlue
                    End If
                End If
                ' selected_curves is rebuilt by matching names against PowderBlue nodes in group
                ' 7, as for terrains.
                ReDim selected_curves(cs_curves_array.UBound)
                Dim np As Integer = TreeView1.Nodes(7).GetNodeCount(False) - 1
                Dim name As String
                For indx = 0 To cs_curves_array.UBound
                    name = cs_curves_array(indx).name
                    For x = 0 To np
                        If TreeView1.Nodes(7).Nodes(x).BackColor = Color.PowderBlue And TreeView1.Nodes(7).Nodes(x).Text = name Then
                            selected_curves(indx) = True
                            Exit For
                        End If
                    Next
                Next
                highlight_changed = True
            Case 8
                If node_1 <> -1 Then
                    ' Group 8 lists feature nodes first and TIN nodes last. With 5 children and 2
                    ' TINs, total_nodes - np is 3, so children 3 and 4 are TINs and 0 to 2 are
                    ' features.
                    Dim np As Integer = TIN_array.UBound + 1
                    Dim total_nodes As Integer = TreeView1.Nodes(8).GetNodeCount(False)
                    If node_1 >= total_nodes - np Then ' selected terrain model
                        If TreeView1.Nodes(8).Nodes(node_1).BackColor = Color.PowderBlue Then
                            TreeView1.Nodes(8).Nodes(node_1).BackColor = TreeView1.BackColor
                        Else
                            TreeView1.Nodes(8).Nodes(node_1).BackColor = Color.PowderBlue
                        End If
                        ' selected_TINs is rebuilt by name match against PowderBlue children of
                        ' group 8, as for terrains.
                        ReDim selected_TINs(TIN_array.UBound)
                        Dim npt As Integer = TreeView1.Nodes(8).GetNodeCount(False) - 1
                        Dim name As String
                        For indx = 0 To TIN_array.UBound
                            name = TIN_array(indx).name
                            For x = 0 To npt
                                If TreeView1.Nodes(8).Nodes(x).BackColor = Color.PowderBlue And TreeView1.Nodes(8).Nodes(x).Text = name Then
                                    selected_TINs(indx) = True
                                    Exit For
                                End If
                            Next
                        Next
                        TIN_selected_changed = True
                    Else
                        ' Feature nodes in group 8 follow the aerial rules of group 3 but fill
                        ' TIN_aerial_boundry_array and raise terrain_feature_clicked.
                        If node_2 = -1 Then
                            If tree_action = TreeViewAction.Collapse Or tree_action = TreeViewAction.Expand Then
                                feature_clicked = True
                                Exit Sub
                            End If
                        End If
                        If check_for_selected(8, node_1, node_2, node_3) = True Then
                            clear_on_down(8, node_1, node_2, node_3)
                        Else
                            set_on_down(8, node_1, node_2, node_3)
                        End If
                        TIN_aerial_boundry_array.UBound = -1
                        For indx = 0 To TreeView1.Nodes(8).GetNodeCount(False) - 1
                            scan_boundrys_for_selected(8, indx, -1, -1)
                        Next
                        terrain_feature_clicked = True
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Reports whether the addressed node or part of its subtree is PowderBlue. At levels 2 and 3
    ''' only the node's own color is read; at level 1 the feature's own color is not read, and the
    ''' answer is True if any level-2 child is highlighted.
    ''' </summary>
    Function check_for_selected(ByVal n_0 As Integer, ByVal n_1 As Integer, ByVal n_2 As Integer, ByVal n_3 As Integer) As Boolean

        If n_3 <> -1 Then
            If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).BackColor = Color.PowderBlue Then Return True
        ElseIf n_2 <> -1 Then
            If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).BackColor = Color.PowderBlue Then Return True
        ElseIf n_1 <> -1 Then
            ' Level-3 grandchildren are not visited from here, so a highlighted level-3 node under
            ' an unhighlighted level-2 node is not seen.
            Dim n As Integer = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
            For x = 0 To n - 1
                If check_for_selected(n_0, n_1, x, -1) = True Then Return True
            Next
        End If
        Return False

    End Function

    ''' <summary>
    ''' Recursively sets the addressed node and all nodes below it back to the tree's BackColor. The
    ''' lowest non -1 index decides the depth; with n_1 = -1 nothing changes.
    ''' </summary>
    Sub clear_on_down(ByVal n_0 As Integer, ByVal n_1 As Integer, ByVal n_2 As Integer, ByVal n_3 As Integer)

        'sets the backcolor to backgroud back from 0 to selected node:
        '---------------------------------------------------------------------

        Dim n As Integer
        ' Children are cleared before their parent, and the deepest level reached is 3.
        If n_3 <> -1 Then
            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).BackColor = TreeView1.BackColor
        ElseIf n_2 <> -1 Then
            n = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).GetNodeCount(False)
            For x = 0 To n - 1
                clear_on_down(n_0, n_1, n_2, x)
            Next
            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).BackColor = TreeView1.BackColor
        ElseIf n_1 <> -1 Then
            n = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
            For x = 0 To n - 1
                clear_on_down(n_0, n_1, x, -1)
            Next
            TreeView1.Nodes(n_0).Nodes(n_1).BackColor = TreeView1.BackColor
        End If

    End Sub

    ''' <summary>
    ''' Clears every feature in group n_0 except the one at index n_1; n_2 and n_3 are not read.
    ''' </summary>
    Sub clear_features_except(ByVal n_0 As Integer, ByVal n_1 As Integer, ByVal n_2 As Integer, ByVal n_3 As Integer)
        For x = 0 To TreeView1.Nodes(n_0).GetNodeCount(False) - 1
            If x <> n_1 Then
                clear_on_down(n_0, x, -1, -1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks the addressed subtree PowderBlue, the mirror of clear_on_down.
    ''' </summary>
    Sub set_on_down(ByVal n_0 As Integer, ByVal n_1 As Integer, ByVal n_2 As Integer, ByVal n_3 As Integer)

        'sets the backcolor to selected at number node:
        '---------------------------------------------------------------------

        Dim n As Integer
        If n_3 <> -1 Then
            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).BackColor = Color.PowderBlue
        ElseIf n_2 <> -1 Then
            n = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).GetNodeCount(False)
            For x = 0 To n - 1
                set_on_down(n_0, n_1, n_2, x)
            Next
            TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).BackColor = Color.PowderBlue
        ElseIf n_1 <> -1 Then
            n = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
            For x = 0 To n - 1
                set_on_down(n_0, n_1, x, -1)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears every group 4 feature. Emptying the shared profile_boundry_array and rescanning group
    ''' 4 then leaves no entries from it, because nothing in that group is highlighted any more.
    ''' </summary>
    Sub clear_Profile_plane()
        For indx = 0 To TreeView1.Nodes(4).GetNodeCount(False) - 1
            clear_on_down(4, indx, -1, -1)
        Next
        profile_boundry_array.UBound = -1
        For indx = 0 To TreeView1.Nodes(4).GetNodeCount(False) - 1
            scan_boundrys_for_selected(4, indx, -1, -1)
        Next
    End Sub

    Sub clear_Profile_inverse()
        For indx = 0 To TreeView1.Nodes(5).GetNodeCount(False) - 1
            clear_on_down(5, indx, -1, -1)
        Next
        profile_boundry_array.UBound = -1
        For indx = 0 To TreeView1.Nodes(5).GetNodeCount(False) - 1
            scan_boundrys_for_selected(5, indx, -1, -1)
        Next
    End Sub

    Sub clear_Profile_stations()
        For indx = 0 To TreeView1.Nodes(6).GetNodeCount(False) - 1
            clear_on_down(6, indx, -1, -1)
        Next
        profile_boundry_array.UBound = -1
        For indx = 0 To TreeView1.Nodes(6).GetNodeCount(False) - 1
            scan_boundrys_for_selected(6, indx, -1, -1)
        Next
    End Sub

    ''' <summary>
    ''' Walks the addressed subtree and appends an entry for each highlighted level-2 boundary whose
    ''' type is line_curve. Callers must set the target array's UBound to -1 first, or entries from
    ''' an earlier scan remain.
    ''' </summary>
    Sub scan_boundrys_for_selected(ByVal n_0 As Integer, ByVal n_1 As Integer, ByVal n_2 As Integer, ByVal n_3 As Integer)

        Dim node_count As Integer, feature_index As Integer, ubound As Integer
        Select Case n_0
            Case 3
                'BUILD ARRAY OF BOUNDRYS THAT HAVE BEEN SELECTED
                'TO SHOW THEM ON THE PROFILES
                '-----------------------------------------------------
                If n_3 <> -1 Then
                    If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).BackColor = Color.PowderBlue Then Exit Sub
                ElseIf n_2 <> -1 Then
                    ' sync_array maps the tree position to an index into feature_array; here the
                    ' row is always 3, the aerial group.
                    feature_index = sync_array(3, n_1)
                    node_count = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).GetNodeCount(False)
                    For x = 0 To node_count - 1
                        scan_boundrys_for_selected(n_0, n_1, n_2, x)
                    Next
                    ' The boundary's index within its feature is the node index n_2, and section
                    ' is always recorded as 0.
                    If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).BackColor = Color.PowderBlue Then
                        If feature_array(feature_index).get_boundry_type(n_2) = e_boundry_type.line_curve Then
                            aerial_boundry_array.UBound += 1
                            ubound = aerial_boundry_array.UBound
                            aerial_boundry_array(ubound).feature = feature_index
                            aerial_boundry_array(ubound).section = 0
                            aerial_boundry_array(ubound).boundry = n_2
                            '--------------------------------------------
                        End If
                    End If
                ElseIf n_1 <> -1 Then
                    node_count = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
                    For x = 0 To node_count - 1
                        scan_boundrys_for_selected(n_0, n_1, x, -1)
                    Next
                End If
            Case 8
                'BUILD ARRAY OF BOUNDRYS THAT HAVE BEEN SELECTED
                'TO SHOW THEM ON THE ORIGINAL FEATURE ARRAY
                'AND ALSO ON THE TINS
                '-----------------------------------------------------
                If n_3 <> -1 Then
                    If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).BackColor = Color.PowderBlue Then Exit Sub

                ElseIf n_2 <> -1 Then
                    ' Group 8 uses tin_sync_array, indexed only by the child position, to find the
                    ' feature; the entries go to TIN_aerial_boundry_array.
                    feature_index = tin_sync_array(n_1)
                    node_count = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).GetNodeCount(False)
                    For x = 0 To node_count - 1
                        scan_boundrys_for_selected(n_0, n_1, n_2, x)
                    Next
                    If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).BackColor = Color.PowderBlue Then
                        If feature_array(feature_index).get_boundry_type(n_2) = e_boundry_type.line_curve Then
                            TIN_aerial_boundry_array.UBound += 1
                            ubound = TIN_aerial_boundry_array.UBound
                            TIN_aerial_boundry_array(ubound).feature = feature_index
                            TIN_aerial_boundry_array(ubound).section = 0
                            TIN_aerial_boundry_array(ubound).boundry = n_2
                            '-------------------------------------------
                        End If
                    End If
                ElseIf n_1 <> -1 Then
                    node_count = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
                    For x = 0 To node_count - 1
                        scan_boundrys_for_selected(n_0, n_1, x, -1)
                    Next
                End If
            Case Else
                If n_3 <> -1 Then
                    If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).Nodes(n_3).BackColor = Color.PowderBlue Then Exit Sub
                ElseIf n_2 <> -1 Then
                    ' Groups other than 3 and 8 (the profile groups) use the sync_array row equal
                    ' to the group index and append to profile_boundry_array.
                    feature_index = sync_array(n_0, n_1)
                    node_count = TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).GetNodeCount(False)
                    For x = 0 To node_count - 1
                        scan_boundrys_for_selected(n_0, n_1, n_2, x)
                    Next
                    If TreeView1.Nodes(n_0).Nodes(n_1).Nodes(n_2).BackColor = Color.PowderBlue Then
                        If feature_array(feature_index).get_boundry_type(n_2) = e_boundry_type.line_curve Then
                            profile_boundry_array.UBound += 1
                            ubound = profile_boundry_array.UBound
                            profile_boundry_array(ubound).feature = feature_index
                            profile_boundry_array(ubound).section = 0
                            profile_boundry_array(ubound).boundry = n_2
                            '--------------------------------------------

                        End If
                    End If
                ElseIf n_1 <> -1 Then
                    node_count = TreeView1.Nodes(n_0).Nodes(n_1).GetNodeCount(False)
                    For x = 0 To node_count - 1
                        scan_boundrys_for_selected(n_0, n_1, x, -1)
                    Next
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Clears point highlights, all aerial features in group 3, curve colors and all group 8 nodes.
    ''' It changes only colors and node_point_text; no derived array is rebuilt and no change flag
    ''' is raised.
    ''' </summary>
    Sub clear_tree()

        reset_point_colors()

        node_point_text = ""
        Dim n As Integer = TreeView1.Nodes(3).GetNodeCount(False)
        For x = 0 To n - 1
            clear_on_down(3, x, -1, -1)
        Next
        reset_curve_colors()
        n = TreeView1.Nodes(8).GetNodeCount(False)
        For x = 0 To n - 1
            clear_on_down(8, x, -1, -1)
        Next

    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate bracket the loop so the tree repaints once, not once per node;
    ''' both the back and fore colors are restored to the tree's own.
    ''' </summary>
    Sub reset_point_colors()
        TreeView1.BeginUpdate()
        For x = 0 To TreeView1.Nodes(1).Nodes.Count - 1
            TreeView1.Nodes(1).Nodes(x).BackColor = TreeView1.BackColor
            TreeView1.Nodes(1).Nodes(x).ForeColor = TreeView1.ForeColor
        Next
        TreeView1.EndUpdate()
    End Sub

    Sub reset_curve_colors()
        TreeView1.BeginUpdate()
        For x = 0 To TreeView1.Nodes(7).Nodes.Count - 1
            TreeView1.Nodes(7).Nodes(x).BackColor = TreeView1.BackColor
            TreeView1.Nodes(7).Nodes(x).ForeColor = TreeView1.ForeColor
        Next
        TreeView1.EndUpdate()
    End Sub

    Private Sub TV_Collapse_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles TV_Collapse.Click

        TreeView1.CollapseAll()
    End Sub

    Private Sub TV_Expand_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles TV_Expand.Click

        TreeView1.ExpandAll()

    End Sub

    Private Sub TV_Clear_Points_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles TV_Clear_Points.Click

        ' Selecting the first top-level node and then moving focus away leaves no point node shown
        ' as the tree's current selection.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        Button_to_Focus.Focus()
        reset_point_colors()
        node_point_text = ""
        high_light_name = ""
        ' Unlike update_tree, which ReDims it, this sets the array to Nothing, so code reading
        ' high_light_points must allow for a null array.
        high_light_points = Nothing
        highlight_changed = True

    End Sub

    Private Sub TV_Clear_Aerial_Features_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles TV_Clear_Aerial_Features.Click

        ' Colors are cleared first so the rescan that follows rebuilds aerial_boundry_array as
        ' empty.
        For indx = 0 To TreeView1.Nodes(3).GetNodeCount(False) - 1
            clear_on_down(3, indx, -1, -1)
        Next
        aerial_boundry_array.UBound = -1
        For indx = 0 To TreeView1.Nodes(3).GetNodeCount(False) - 1
            scan_boundrys_for_selected(3, indx, -1, -1)
        Next
        feature_clicked = True

        Button_to_Focus.Focus()

    End Sub

    Private Sub TV_Clear_Profile_Features_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles TV_Clear_Profile_Features.Click

        ' All three profile groups are cleared, each one emptying and rescanning the shared
        ' profile_boundry_array.
        clear_Profile_plane()
        clear_Profile_inverse()
        clear_Profile_stations()
        feature_clicked = True

        Button_to_Focus.Focus()

    End Sub

    Private Sub TV_Clear_Curves_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles TV_Clear_Curves.Click

        Button_to_Focus.Focus()
        reset_curve_colors()
        ' Both selection arrays become Nothing rather than all-False arrays.
        selected_curves = Nothing
        high_light_points = Nothing
        highlight_changed = True

    End Sub

#End Region

    ''' <summary>
    ''' While the mouse is over the panel, help opens on the "Navigate View" keyword in the index;
    ''' COGO_set_help is called when the mouse leaves.
    ''' </summary>
    Private Sub Panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseEnter
        HelpProvider1.SetHelpKeyword(Me, "Navigate View")
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
        mouse_over_panel = True
    End Sub

    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        ' The resize only starts Timer2 at a 1 ms interval; nothing is drawn inside this event.
        Timer2.Interval = 1
        Timer2.Start()
    End Sub

    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ' With npm at e_move.no a click draws or removes the navigation box; in any other move
        ' mode the press starts a slide of the box instead.
        Select Case npm
            Case e_move.no
                Select Case e.Button
                Case MouseButtons.Right
                    ' A right click removes the box and hides the navigation toolbar.
                    draw_navigate_panel_box(e_ba.no_box)
                    ToolStrip_Navigate.Visible = False
                Case MouseButtons.Left
                        ' A box is started only when cs_array has at least two points (UBound
                        ' above 0); npx and npy keep the press position as the box's anchor.
                        If cs_array.UBound > 0 Then
                            npx = e.X
                            npy = e.Y
                            draw_navigate_panel_box(e_ba.new_box_mouse_pt)
                            ToolStrip_Navigate.Visible = True
                        End If
                End Select
            Case Else
                slide_move_box(e_slide.start)
        End Select
    End Sub

    ''' <summary>
    ''' The east and north readouts are blanked because the pointer no longer maps to a position on
    ''' the panel.
    ''' </summary>
    Private Sub Panel1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseLeave
        SS_East.Text = ""
        SS_North.Text = ""
        mouse_over_panel = False
        Cursor = Cursors.Default
        ' Any slide of the box still in progress is ended when the mouse leaves the panel.
        slide_move_box(e_slide.quit)
        COGO_set_help()
    End Sub

End Class
