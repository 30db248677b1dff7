Option Strict Off
Option Explicit On

Imports System.Math


Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles each pick while traversing. A right click, or having no occupied point yet, sets the
    ''' occupied point, and pt -1 there ends the command. Later clicks fill the backsight or the
    ''' Same as Line points.
    ''' </summary>
    Public Sub COGO_Transverse(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input) ' this is called by double click
        ' this handles the transverse command! selected_points holds the high lighted points
        If COGO_cleared = True Then 'this runs once when the window is first opened after an esc
            clear_occupied_down() ' clears from point down
            t_occupied_valid = False
            COGO_cleared = False
        End If

        COGO_sound(pt, button)

        Select Case last ' this executes on every mouse gandle
            Case e_last_input.redraw
                ' just exit do not process occupied

            Case Else

                If button = MouseButtons.Right Or occupied = -1 Then ' occupied has not been set yet
                    If pt = -1 Then
                        clear_occupied_down()
                        t_occupied_valid = False
                        COGO_window() ' end the operation and run basic mouse
                    Else
                        COGO_clear() ' clear right mouse procedure
                        clear_occupied_down() ' we must clear all selection here
                        ' Forcing the state to False first lets the True assignment below find t_o
                        ' False and run the full layout. occupied must already hold pt by then,
                        ' because the setter reads cs_array(occupied).
                        t_occupied_valid = False ' clear changes ramped on thes proc we are clearing on 
                        occupied = pt
                        lock_mouse = True
                        t_occupied_valid = True
                    End If
                Else ' this processes backsight or foresight  can not wait for t_1_x_valid

                    If pt = -1 Then
                        Exit Sub
                    End If

                    ' Only an unset backsight takes the click; after that, clicks fall through to
                    ' the line picks. This test comes first, so while a Point backsight is unset
                    ' no click reaches the line branches.
                    If CB_Backsight.Text = "Point" And backsight = -1 Then
                        GroupBox17.Text = "Backsight to " & cs_array(pt).number ' change 0 to selected array element if we have more than one try to link this with cs2array changes
                        ' adding to t_backsite point but is does not go back to sync
                        backsight = pt
                        lock_mouse = True
                        t_backsight_valid = True

                    ElseIf CB_Foresight.Text = "Same as Line" And line1 = -1 Then

                        line1 = pt
                        selected_points(line1) = True

                    ElseIf CB_Foresight.Text = "Same as Line" And line2 = -1 Then
                        ' The foresight is validated only once both ends exist, because the Same
                        ' as Line inverse needs line1 and line2.
                        line2 = pt
                        selected_points(line2) = True

                        t_foresight_valid = True
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' When a point is ready, focus passes to the save button, or back to the backsight combo box
    ''' if that button is hidden.
    ''' </summary>
    Private Sub t_Button_for_focus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles t_Button_for_focus.GotFocus
        If t_point_valid Then
            If t_Save_Stay.Visible = True Then
                t_Save_Stay.Focus()
            Else
                CB_Backsight.Focus()
            End If
        End If
    End Sub
    Private Property t_occupied_valid() As Boolean
        'assume this is called to change the state of the point from invalid to vald if trying to chnge from vliad to not valid without clearing it. fituer we may need to blok this
        ' think about getting ride of t_occupied_valid
        Get
            Return t_o
        End Get
        Set(ByVal Value As Boolean)
            Const c_valid As Boolean = True ' is the new occupied point valid
            ' Invalidating cascades down through the backsight, foresight and distance setters.
            If Value = False Then 'initialize defaults

                t_o = False 'initalize vars
                Clear_Button.Visible = False
                GroupBox17.Visible = False ' Backsight
                t_backsight_valid = False ' should it be valid now

            ElseIf Value = c_valid Then 'Change to validate
                ' Only a change from False lays out the panel; a repeated True leaves it as it is.
                Select Case t_o
                    Case False  ' Change from Not Valid to Valid
                        t_o = True
                        GroupBox16.Text = "Transverse to " & CStr(job.next_number) 'by the time you get here next number will have the correct number
                        GroupBox16.Left = 13
                        GroupBox16.Top = 37
                        GroupBox16.Height = 365
                        GroupBox16.Visible = True 'layout for occepied does not need ramping description is all
                        Clear_Button.Top = GroupBox16.Top + GroupBox16.Height + 5
                        Clear_Button.Visible = True
                        Label97.Text = cs_array(occupied).ToString
                        draw_to_here()
                        GroupBox17.Visible = True 'layout for backsight
                        CB_Backsight.Items.Clear()
                        ' UBound -1 means no points and leaves the list empty. UBound 0 means one
                        ' point, so Point is offered only when there is another point to sight on.
                        Select Case cs_array.UBound 'syncs all items on this combo box cascades to backsight as many entries as point counts
                            Case Is = -1 'zero points so backsight must be none
                            Case Is = 0 ' one point so backsight shold be none but maybe articulate other options
                                CB_Backsight.Items.Add("None")
                                CB_Backsight.Items.Add("Direction")
                                CB_Backsight.Text = "None"
                            Case Else 'more than one point so all options are available
                                CB_Backsight.Items.Add("Direction")
                                CB_Backsight.Items.Add("None")
                                CB_Backsight.Items.Add("Point")
                                CB_Backsight.Text = "Point"
                        End Select
                    Case True   ' Refresh layout grid- redraw layout

                End Select
            End If
        End Set
    End Property
    Private Property t_backsight_valid() As Boolean

        Get
            Return t_b

        End Get
        Set(ByVal value As Boolean)
            Const c_valid As Boolean = True
            If value = False Then
                t_b = False
                GroupBox18.Visible = False

                ' backsight is -1 when nothing is picked, and indexing with -1 would fail.
                If backsight <> -1 Then ' Not already clear
                    selected_points(backsight) = False
                End If
                backsight = -1 'leave this here will break the code if left out, but is not any mor right

                Angletextbox_bs.clear()
                Label98.Text = ""
                t_foresight_valid = False
            ElseIf value = c_valid Then
                Select Case t_b
                    Case False 'changing from invalid to valid
                        t_b = True

                        Select Case CB_Backsight.Text ' textbox.text
                            Case "None"


                            Case "Direction"
                                t_back_az = Angletextbox_bs.degree 'object that holds individul angle box, incule its state

                            Case "Point"
                                ' Needs occupied and backsight both set. COGO_Transverse stores
                                ' backsight before it validates.
                                cs_array.inverse.pair(occupied, backsight)
                                t_back_az = cs_array.inverse.direction ' convert  to az 
                                Label98.Text = "Direction " & convert_to_text(t_back_az, job.angle_type) ' set label
                        End Select
                        draw_to_here()
                        GroupBox18.Top = GroupBox17.Top + GroupBox17.Height
                        GroupBox18.Left = GroupBox17.Left

                        GroupBox18.Visible = True

                        'make the foresigt combo box options be active. none means foresight options are none and direction if none is selected nothing is known about the backsight. so foresight allowed options are different than THE QUESTION... if 0 OR 1 then allow FORSITE of NONE or direction only
                        'put combo box change in select case for obvious reasons can not make a forsight until your baCK sight is know!  no big dag yt
                        CB_Foresight.Items.Clear()
                        '  the question is are we in ramp cs0
                        Select Case CB_Backsight.Text ' None, Direction, Point

                            ' Without a backsight there is no back azimuth to add an angle to, so
                            ' Angle Right is not offered. Same as Line needs at least two points.
                            Case "None"
                                Select Case cs_array.UBound
                                    Case Is = 0 'only one point 0 pt based
                                        CB_Foresight.Items.Add("Direction")
                                        CB_Foresight.Text = "Direction"
                                    Case Else ' more than one point
                                        CB_Foresight.Items.Add("Direction")
                                        CB_Foresight.Items.Add("Same as Line")
                                        CB_Foresight.Text = "Direction"
                                End Select

                            Case "Direction"
                                CB_Foresight.Items.Add("Angle Right")
                                CB_Foresight.Items.Add("Direction")
                                CB_Foresight.Items.Add("Same as Line")
                                CB_Foresight.Text = "Angle Right"

                            Case "Point"
                                CB_Foresight.Items.Add("Angle Right")
                                CB_Foresight.Items.Add("Direction")
                                CB_Foresight.Items.Add("Same as Line")
                                CB_Foresight.Text = "Angle Right"

                        End Select

                    Case True

                End Select
            End If
        End Set
    End Property

    Private Property t_foresight_valid() As Boolean

        Get
            Return t_f

        End Get
        Set(ByVal value As Boolean)
            Const c_valid As Boolean = True
            If value = False Then
                t_f = False
                GroupBox19.Visible = False

                Angletextbox_fs.clear()

                Label100.Text = ""
                t_distance_valid = False
                clear_foresight_down()
            ElseIf value = c_valid Then

                Select Case t_f
                    Case False

                        t_f = True

                        Select Case CB_Foresight.Text '  Angle Right, Direction, Same as Line

                            Case "Angle Right"
                                ' Angle right is added to the back azimuth: back 45 with angle 90
                                ' gives 135. The sum is not reduced below 360; draw_to_here goes
                                ' through Cos and Sin, so 300 + 90 = 390 lands on the same point
                                ' as 30.
                                t_fore_az = Angletextbox_fs.degree + t_back_az

                                Label100.Text = "Direction " & convert_to_text(t_fore_az, job.angle_type) ' May need to rethink this
                                Label100.Visible = True

                            Case "Direction"
                                t_fore_az = Angletextbox_fs.degree

                            Case "Same as Line" 'closing froces us off here during lay out when points get clicked a lot

                                Label99.Text = "Line " & cs_array(line1).number & " to " & cs_array(line2).number

                                cs_array.inverse.pair(line1, line2)
                                t_fore_az = cs_array.inverse.direction

                                Label100.Text = "Direction " & convert_to_text(t_fore_az, job.angle_type)
                                Label100.Visible = True

                        End Select
                        draw_to_here()
                        ' move the distance bar
                        GroupBox19.Top = GroupBox18.Top + GroupBox18.Height
                        GroupBox19.Left = GroupBox18.Left

                        GroupBox19.Visible = True


                        ' Ramp in the next process
                        CB_Distance.Items.Clear() ' obvious but could be a problem
                        CB_Distance.Items.Add("Horizontal")
                        CB_Distance.Items.Add("Slope")
                        CB_Distance.Text = "Horizontal"
                        ' add something we may need events  but no facility to capture those events

                        TextBox11.Text = "" 'to repaint correctly
                        TextBox11.Focus()

                    Case True

                End Select
            End If
        End Set
    End Property

    Private Property t_distance_valid() As Boolean

        Get
            Return t_d

        End Get
        Set(ByVal value As Boolean)
            Const c_valid As Boolean = True
            If value = False Then
                t_d = False
                GroupBox20.Visible = False
                GroupBox21.Visible = False

                t_elevation_valid = False 'assume hroieontal distance is forced into the elevation by focus change
                clear_distance_down()
            ElseIf value = c_valid Then

                ' t_d is set before calculate_distance because that routine only works out the
                ' horizontal distance when t_distance_valid already reads True.
                t_d = True

                calculate_distance() 'we can not jump to this without an elevation

                GroupBox20.Top = GroupBox19.Top + GroupBox19.Height
                GroupBox20.Left = GroupBox19.Left
                GroupBox20.Visible = True

                TextBox12.Text = "" 'to repaint correctly
                TextBox12.Focus()


            End If
        End Set
    End Property

    Private Property t_elevation_valid() As Boolean

        Get
            Return t_e

        End Get
        Set(ByVal value As Boolean)
            Const c_valid As Boolean = True
            If value = c_valid Then
                t_e = True
            Else
                t_e = False
            End If
            calculate_distance()
        End Set
    End Property
    Private Property t_point_valid() As Boolean

        Get
            Return t_p

        End Get
        Set(ByVal value As Boolean)
            Const c_valid As Boolean = True
            If value = False Then
                t_p = False
                GroupBox21.Visible = False
                t_Save_Advance.Visible = False
                t_Save_Stay.Visible = False

                Clear_Button.Top = GroupBox16.Top + GroupBox16.Height + 5
            ElseIf value = c_valid Then
                Select Case t_p
                    Case False

                        t_p = True
                        GroupBox20.Top = GroupBox19.Top + GroupBox19.Height
                        GroupBox20.Visible = True
                        ' call some event that we are ready to do the detals  like change focus?
                        TextBox13.Text = "" ' to repaint correctly

                        GroupBox21.Top = GroupBox20.Top + GroupBox20.Height

                        GroupBox21.Visible = True
                        t_Save_Stay.Top = GroupBox16.Top + GroupBox16.Height + 3
                        t_Save_Stay.Left = 13

                        t_Save_Advance.Top = t_Save_Stay.Top + 21
                        t_Save_Advance.Left = 13
                        t_Save_Advance.Visible = True
                        t_Save_Stay.Visible = True

                        ' The Clear button sits below the save buttons while they show; the False
                        ' branch moves it back under GroupBox16.
                        Clear_Button.Top = t_Save_Advance.Top + 21

                    Case True

                End Select

            End If
            draw_to_here()
            ' removed to the distance call so we can use this as easy points in perspective view.
        End Set
    End Property

    ''' <summary>
    ''' Each clear_*_down clears its own step and every step after it, so resetting a step never
    ''' leaves later values built on the old one.
    ''' </summary>
    Public Sub clear_occupied_down() ' just defines what is cleared if occupied is reset
        clear_backsight_down()
        occupied = -1
    End Sub
    Public Sub clear_backsight_down() ' just defines what is cleared if backsight is reset
        clear_foresight_down()
        backsight = -1
    End Sub
    Public Sub clear_foresight_down() ' just defines what is cleared if foresight is reset

        clear_distance_down()

        line1 = -1
        line2 = -1
    End Sub
    Public Sub clear_distance_down() ' just defines what is cleared if distance is reset
        clear_elevation_down()


        t_distance = 0
        t_h_distance = 0

    End Sub
    Public Sub clear_elevation_down() ' just defines what is cleared on clear elevation

        t_elevation = 0

    End Sub
#Region " Draw to here SS"

    ''' <summary>
    ''' Rebuilds every highlight, line and the preview point from the current valid flags.
    ''' </summary>
    Public Sub draw_to_here() 'this is what runs at the end of each ramp up process
        'draw to here must only define what is selected at current state it does not derigester the previous selections

        If occupied = -1 Then Exit Sub 'beter way to do that will seem backwards no transverse

        ' A fresh array wipes every earlier highlight, so each call must re-mark everything that
        ' should stay selected. Its length is cs_array.UBound + 1.
        selected_points = Array.CreateInstance(GetType(Boolean), cs_array.UBound + 1)
        ' can not do the same thing with line arrays yet, so  cs2 for now

        sel_line_array.UBound = -1
        sel_line_dir_array.UBound = -1
        sel_line_from_coordinates.UBound = -1
        aerial_temp_array.UBound = -1


        If t_occupied_valid Then
            selected_points(occupied) = True
        End If

        If t_backsight_valid Then
            Select Case CB_Backsight.Text '  None, Direction, Point
                Case "None"
                    ' no line do nothing
                Case "Direction"
                    sel_line_dir_array.UBound += 1
                    ' Direction lines are drawn 10000 long from the occupied point.
                    sel_line_dir_array(sel_line_dir_array.UBound).line(occupied, t_back_az, 10000, job.color.backsight)
                Case "Point"
                    selected_points(backsight) = True ' we are changing the color here
                    sel_line_array.UBound += 1
                    sel_line_array(sel_line_array.UBound).line(occupied, backsight, job.color.backsight, line_type.P_to_P_with_arrow)
            End Select
        End If

        If t_foresight_valid Then

            ' The picked line is drawn only when both ends are set. The foresight direction below
            ' is drawn in every case.
            If line1 <> -1 And line2 <> -1 Then '<--- this might be the only time it can be valid 
                sel_line_array.UBound += 1
                sel_line_array(sel_line_array.UBound).line(line1, line2, job.color.foresight, line_type.P_to_P_with_arrow)
            End If

            sel_line_dir_array.UBound += 1
            sel_line_dir_array(sel_line_dir_array.UBound).line(occupied, t_fore_az, 10000, job.color.foresight)
        End If


        If t_point_valid Then
            Dim radians As Double = degrees_to_radians(t_fore_az)

            'the temporary point
            aerial_temp_array.UBound = 0
            ' Azimuth runs clockwise from north: north gains d*cos and east gains d*sin. With az
            ' 90 and a horizontal distance of 100, east grows by 100 and north is unchanged.
            aerial_temp_array(0).north = cs_array(occupied).north + t_h_distance * Cos(radians)
            aerial_temp_array(0).east = cs_array(occupied).east + t_h_distance * Sin(radians)

        End If
        highlight_changed = True

    End Sub

#End Region


#Region " Transverse Backsight"
#Region " Transverse BACKSIGHT combobox"
    Private Sub CB_Backsight_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Backsight.SelectedValueChanged
        set_backsight_combobox(CB_Backsight.Text)
    End Sub
    Public Sub set_backsight_combobox(ByVal text As String)
        Angletextbox_bs.Left = Label98.Left
        CB_Backsight.SelectedItem = text
        GroupBox17.Text = "Backsight"  ' .combobox.txt<-- did not work because text box had not recieved thje normal event yet

        Select Case text

            Case "None"
                ' False then True forces the setter through its False-to-True branch. Only that
                ' branch recomputes the back azimuth and rebuilds the foresight list; a lone True
                ' is ignored when t_b is already True.
                t_backsight_valid = False
                Label98.Visible = False
                Angletextbox_bs.Visible = False
                GroupBox17.Height = 50
                t_backsight_valid = True

            Case "Direction"
                Label98.Visible = False
                Angletextbox_bs.locked = False
                Angletextbox_bs.Visible = True

                GroupBox17.Height = 70
                t_backsight_valid = False
                Angletextbox_bs.Focus()


            Case "Point"
                Label98.Visible = True
                Angletextbox_bs.Visible = False

                GroupBox17.Height = 70
                lock_mouse = False

                ' Invalidating sets backsight to -1. COGO_Transverse needs that value before it
                ' takes the next clicked point as the backsight.
                t_backsight_valid = False 'the purroos eof this is to run the change process.  because this change is required in this case. under what Analysis do we aloow T_backsight combo box to fire?
        End Select
    End Sub
    Private Sub Angletextbox_bs_Lost_Focus() Handles Angletextbox_bs.Lost_Focus
        ' When focus moves to a mode combo box the angle is left unvalidated; that combo box's
        ' handler resets the step instead.
        If CB_Backsight.Focused Or CB_Foresight.Focused Or CB_Distance.Focused Or COGO <> e_cogo.transverse Then
            Exit Sub
        End If
        ' An empty angle is taken as 0.
        If Angletextbox_bs.Text = "" Then
            Angletextbox_bs.Text = "0"
        End If
        t_backsight_valid = True
        Angletextbox_bs.locked = True
        lock_mouse = True
    End Sub
#End Region
#End Region
#Region " Transverse FORESIGHT"

#Region " Transverse FORESIGHT COMBOBOX"
    ' this will be visible the same place for same as line, angleRight, and direction
    ' & "Same as line" L1 to L2
    Private Sub CB_Foresight_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Foresight.SelectedValueChanged
        set_foresight_combobox(CB_Foresight.Text)
    End Sub

    Public Sub set_foresight_combobox(ByVal text As String)
        Angletextbox_fs.Left = Label99.Left
        CB_Foresight.SelectedItem = text


        Select Case text

            Case "Angle Right"
                Label99.Visible = False
                Label100.Visible = False

                Angletextbox_fs.locked = False
                Angletextbox_fs.clear()
                Angletextbox_fs.Visible = True

                ' probably make special var to track this
                GroupBox18.Height = 90
                t_foresight_valid = False
                Angletextbox_fs.Focus()
            Case "Direction"
                Label99.Visible = False
                Angletextbox_fs.locked = False
                Angletextbox_fs.clear()
                Angletextbox_fs.Visible = True
                GroupBox18.Height = 70
                t_foresight_valid = False
                Angletextbox_fs.Focus()

            Case "Same as Line"
                Label99.Text = "Line "

                Label99.Visible = True
                Label100.Visible = False
                Angletextbox_fs.Visible = False
                ' make gb90 high
                GroupBox18.Height = 90
                lock_mouse = False

                ' This clears line1 and line2 to -1 through clear_foresight_down, so the next two
                ' clicks in COGO_Transverse define the line.
                t_foresight_valid = False
                'if you want to go to line it is called bye the combo box change I am not happy ith this yet
                ' it is brand new

        End Select
    End Sub
#End Region
    Private Sub Angletextbox_fs_Lost_Focus() Handles Angletextbox_fs.Lost_Focus
        If CB_Backsight.Focused Or CB_Foresight.Focused Or CB_Distance.Focused Or COGO <> e_cogo.transverse Then
            Exit Sub
        End If
        If Angletextbox_fs.Text = "" Then
            Angletextbox_fs.Text = "0"
        End If
        t_foresight_valid = True
        Angletextbox_fs.locked = True
        lock_mouse = True
        highlight_changed = True
    End Sub

#End Region
#Region " Transverse Distance"
    ' the distance combux changes the entire layout having a combo box here could be awkward
    Private Sub CB_Distance_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Distance.SelectedValueChanged

        TextBox11.Text = "" 'to repaint correctly
        TextBox11.Focus()
        ' A new distance mode drops the typed distance and everything after it.
        t_distance_valid = False
        ' add something we may need events  but no facility to capture those events
    End Sub
    Private Sub TextBox11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.LostFocus
        'Intercept Lost Focus if command button and still in GOTO focus
        If check_focus_combo() Then Exit Sub
        ' Together with the combo check above, the distance is accepted only when focus moves to
        ' another traverse field, not to a mode combo box or elsewhere on the form.
        If check_focus_transverse() = False Then Exit Sub

        t_distance_valid = True

        TextBox12.Focus()
    End Sub
    Private Sub TextBox12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.GotFocus

        ' An empty distance sends focus back with a prompt already selected, so typing replaces
        ' it.
        If TextBox11.Text = "" Then
            Beep()
            TextBox11.Text = "Enter Distance"
            TextBox11.SelectAll()
            t_distance_valid = False
            TextBox11.Focus()
        End If
    End Sub
    'if coming back and invalid then default distance must be predifed by someting else ??

    Private Sub TextBox12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.LostFocus
        If check_focus_combo() Then Exit Sub
        If check_focus_transverse() = False Then Exit Sub

        If TextBox12.Text = "" Then
            ' An empty elevation takes the job default. Str puts a leading space before positive
            ' numbers, which Val ignores.
            TextBox12.Text = Str(job.default_elev)
        End If
        t_elevation_valid = True

        TextBox13.Focus()
    End Sub

    Private Sub TextBox13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.GotFocus
        If TextBox12.Text = "" Then
            TextBox12.Text = Str(job.default_elev)
        End If

        '   the question is are we in ramp
        t_elevation_valid = True 'validate all the values in disnace to get ready for geometry calculation Not only do we want to claclulate in the distnce valid section we need to tie it the calculation t_elevation=value to t_elevation_valid makes this a good place for a genral call to calaculate

        'its always valid the question is elevation invalid impossible triangle. But lets just stick to impossible triangle errors
    End Sub

    Private Sub TextBox13_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.LostFocus
        If check_focus_combo() Then Exit Sub
        If check_focus_transverse() = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' True when focus is on one of the mode combo boxes.
    ''' </summary>
    Private Function check_focus_combo() As Boolean
        If CB_Backsight.Focused Or CB_Foresight.Focused Or CB_Distance.Focused Then Return True
        Return False
    End Function
    ''' <summary>
    ''' True when focus is on any traverse input or button.
    ''' </summary>
    Private Function check_focus_transverse() As Boolean
        ' Mono raises LostFocus before the next control is Focused; its container already has it.
        If SplitContainer1.ActiveControl Is t_Button_for_focus Then Return True
        If Angletextbox_bs.Focused Then Return True
        If Angletextbox_fs.Focused Then Return True
        If TextBox11.Focused Then Return True
        If TextBox12.Focused Then Return True
        If TextBox13.Focused Then Return True
        If t_Button_for_focus.Focused Then Return True
        If Clear_Button.Focused Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Parses the distance and elevation boxes and sets t_point_valid. With Slope, the horizontal
    ''' distance comes from the height change between the occupied point and the typed elevation.
    ''' </summary>
    Public Sub calculate_distance() ' can no longer trigger a change of state or a change to other valid options. Use the menu to force a focus change.
        'if t_horizontal right away comes here from change of foresity, 11, 12
        ' we can not vallidate point if end of gb 11 has a typo in it.  even if later on we have tried to fix it 

        If TextBox11.Text = "" Then
            t_point_valid = False 'si that make it so we can not save the point  may also make it so drawing is delayed
        End If

        If Not t_foresight_valid Then
            t_point_valid = False 'si that make it so we can not save the point  may also make it so drawing is delayed
        End If

        ' Val reads the leading number and returns 0 for empty text or text that does not start
        ' with a number.
        t_distance = Val(TextBox11.Text)
        t_elevation = Val(TextBox12.Text) ' need an event here to picul up elevation change. elevation changloes a check of the triangle.

        If t_distance_valid Then
            If CB_Distance.Text = "Horizontal" Then

                ' A horizontal distance is used as typed, so no triangle check applies.
                t_h_distance = t_distance 'horizontal is  defaulted to elevation not imposible triangles.
                t_point_valid = True
            Else
                'slope or height

                If t_elevation_valid Then

                    Dim m_Opposite As Double 'Math
                    Dim m_Adjacent As Double 'Math
                    Dim m_Descent As Double 'Math
                    Dim m_Descent_Radicand As Double 'Math

                    'Descent = Opposite - Adjacent
                    m_Opposite = cs_array(occupied).elevation
                    m_Adjacent = t_elevation
                    ' The sign of the descent does not matter because it is squared next.
                    m_Descent = m_Opposite - m_Adjacent

                    'Descent Radicand = Length^2 - Descent^2
                    m_Descent_Radicand = t_distance ^ 2 - m_Descent ^ 2
                    ' The radicand is negative when the height change exceeds the slope length.
                    ' Slope 10 with descent 20 gives -300, which has no real root.
                    If m_Descent_Radicand < 0 Then
                        ' NO TRIANGLE SO THE DISTANCE IS OUT OF BOUNS
                        t_point_valid = False
                        Beep()
                        'highlight it so they can see it

                        TextBox12.Text = "Impossible Triangle"
                        TextBox12.SelectAll() 'to repaint correctly
                        TextBox12.Focus()

                    Else 'the distance work
                        ' Slope 100 from elevation 50 down to 30 gives descent 20, radicand 10000
                        ' - 400 = 9600, and a horizontal distance of about 97.98.
                        t_h_distance = m_Descent_Radicand ^ 0.5 'work horizontal work that matters to us elevation number is good as is
                        t_point_valid = True
                    End If
                Else 'not t e valid
                    t_point_valid = False
                End If
            End If
        End If
    End Sub
#End Region
    '    this is the save code that generates a point that we can put on aerial or persepctive view.
    Private Sub t_Save_Stay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_Save_Stay.Click
        Dim save_occupied As Integer
        Dim save_backsight As Integer
        save_occupied = occupied
        save_backsight = backsight

        ' Reads the preview in aerial_temp_array(0) and the elevation and comment boxes as they
        ' stand. A failed save has cleared the traverse, which stays cleared.
        If t_save_new_point() = -1 Then Exit Sub

        ' Clearing the foresight also resets line1, line2 and the distance and elevation values
        ' for the next shot.
        t_foresight_valid = False

        point_changed = True

        ' Invalidating the occupied point cascades into t_backsight_valid, which sets backsight to
        ' -1. That is why occupied and backsight were copied first and are put back afterwards.
        t_occupied_valid = False
        occupied = save_occupied
        t_occupied_valid = True
        ' -1 means there was no point backsight, so only a real point is restored. Validating
        ' again recomputes the back azimuth from the restored pair.
        If save_backsight <> -1 Then
            backsight = save_backsight
            t_backsight_valid = True
        End If
    End Sub

    Private Sub t_Save_Advance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_Save_Advance.Click
        Dim save_occupied As Integer
        Dim saved As Integer
        save_occupied = occupied
        saved = t_save_new_point()
        ' A failed save has cleared the traverse, which stays cleared.
        If saved = -1 Then Exit Sub

        t_foresight_valid = False

        point_changed = True

        t_occupied_valid = False
        ' The saved point, appended or overwritten, becomes the occupied point and the old
        ' occupied point becomes the backsight.
        occupied = saved
        t_occupied_valid = True
        backsight = save_occupied
        t_backsight_valid = True
    End Sub

    ''' <summary>
    ''' Returns the index of the saved point, or -1 when the save failed.
    ''' </summary>
    Public Function t_save_new_point() As Integer
        Select Case ok_to_save_point(job.next_number)
            ' On fail the Clear button resets the whole traverse instead of keeping partial state.
            Case e_save_action.fail ' must clear beter to be clear then start over
                Clear_Button.PerformClick()
                Return -1

            Case e_save_action.save
                'adding a node to the array we have to expand the array
                cs_array.UBound += 1
                Dim i As Integer = cs_array.UBound
                'Put info in new node
                cs_array(i).number = job.next_number
                ' next_number advances only after it has been given to the new point.
                job.next_number = job.next_number + 1
                cs_array(i).north = aerial_temp_array(0).north ' need the yp data
                cs_array(i).east = aerial_temp_array(0).east
                cs_array(i).elevation = Val(TextBox12.Text)
                cs_array(i).comment = TextBox13.Text
                cs_array(i).origion = origion_type.transverse_file

                'then expand all the selty code that we have from plan view and all other views must be fixed in code at start up.
                ReDim Preserve selected_points(cs_array.UBound)  ' if not we have a crash
                ' These arrays are indexed like cs_array and must grow with it, or indexing the
                ' new point runs past their end.
                ReDim Preserve high_light_points(cs_array.UBound)
                ReDim Preserve points_in_box(cs_array.UBound)  ' if not we have a crash
                sync_pointnumbers()
                GroupBox16.Text = "Transverse to " & CStr(job.next_number)
                Return i
            Case e_save_action.overwrite
                Dim i As Integer
                ' Finds the existing point that carries next_number so its data is replaced in
                ' place.
                For i = 0 To cs_array.UBound
                    If cs_array(i).number = job.next_number Then Exit For
                Next
                'Put info in existing node
                cs_array(i).number = job.next_number
                job.next_number = job.next_number + 1
                cs_array(i).north = aerial_temp_array(0).north ' need the yp data
                cs_array(i).east = aerial_temp_array(0).east
                cs_array(i).elevation = Val(TextBox12.Text)
                cs_array(i).comment = TextBox13.Text
                cs_array(i).origion = origion_type.transverse_file

                'then expand all the selty code that we have from plan view and all other views must be fixed in code at start up.
                ReDim Preserve selected_points(cs_array.UBound)  ' if not we have a crash
                ReDim Preserve high_light_points(cs_array.UBound)
                ReDim Preserve points_in_box(cs_array.UBound)  ' if not we have a crash
                GroupBox16.Text = "Transverse to " & CStr(job.next_number)
                Return i
        End Select
    End Function



    Public Sub COGO_curve(ByVal button As MouseButtons, ByVal pt As Integer, ByVal frm As System.Windows.Forms.Form, ByVal last As e_last_input)
        ' Runs once after a clear and resets the three picks.
        If COGO_cleared = True Then 'this runs once when the window is first opened
            c_vertex = -1
            c_point1 = -1
            c_point2 = -1
            COGO_cleared = False
        End If
        COGO_sound(pt, button)

        Select Case last ' this executes on every mouse gandle
            ' A redraw recalculates the curve without taking a click.
            Case e_last_input.redraw
                ' just exit do not process occupied
                try_to_calculate_curve()
            Case Else

                If button = MouseButtons.Right Then
                    'reset everything
                    COGO_clear()
                    lock_mouse = True
                ElseIf pt = -1 Then
                    Exit Sub
                ElseIf c_task_valid Then ' checks valid of first gb?
                    If Curve_Right.Checked Or Curve_Left.Checked Then
                        ' Right and Left take two picks in order, point1 then point2. Further
                        ' clicks are ignored until a reset.
                        If c_point1 = -1 Then

                            c_point1 = pt
                            Label101.Text = "Point " & cs_array(pt).number
                            'so far so good
                        ElseIf c_point1 <> -1 And c_point2 = -1 Then
                            c_point2 = pt
                            Label101.Text = Label101.Text & " to " & cs_array(pt).number 'this is where the code goes change
                            c_task_points_valid = True
                        End If

                    ElseIf Curve_PI.Checked Or Curve_PI_outside.Checked Then
                        ' PI takes three picks in order: vertex, point1, point2.
                        If c_vertex = -1 Then

                            c_vertex = pt
                            Label101.Text = "Vertex " & cs_array(pt).number 'this is where the code goes change
                            'so far so good
                        ElseIf c_vertex <> -1 And c_point1 = -1 Then
                            c_point1 = pt
                            Label101.Text = Label101.Text & " to Point " & cs_array(pt).number 'this is where the code goes change
                        ElseIf c_vertex <> -1 And c_point1 <> -1 And c_point2 = -1 Then
                            ' this is where we need to run the direction to get a an acute
                            c_point2 = pt
                            Label102.Text = "Vertex " & cs_array(c_vertex).number & " to Point " & cs_array(pt).number 'this is where the code goes change
                            Dim x As e_directiontype ' save angle type
                            'find azamuth form these distances we need an inverse
                            Dim az1 As Double
                            Dim az2 As Double
                            cs_array.inverse.pair(c_vertex, c_point1)
                            az1 = cs_array.inverse.direction

                            cs_array.inverse.pair(c_vertex, c_point2)
                            az2 = cs_array.inverse.direction
                            Dim bigger As Double = Max(az1, az2)
                            Dim smaller As Double = Min(az1, az2)
                            Dim acute As Double
                            Dim start As Double
                            ' c_acute comes out as 180 minus the angle between the two directions.
                            ' For directions 0 and 120, start is 120 - 180 = -60 and c_acute is
                            ' 60. When the directions are more than 180 apart the result is 360
                            ' too large: 10 and 300 give 470.
                            If bigger - smaller > 180 Then
                                start = smaller
                                acute = bigger
                            Else
                                start = bigger
                                acute = smaller
                            End If

                            start = start - 180 ' might not be right variabile names do not say what they do
                            c_acute = Abs(start - acute)


                            ' Brings a case like 470 back to 110.
                            If c_acute > 360 Then c_acute = c_acute - 360
                            If Curve_PI.Checked Then
                                c_da = c_acute
                            Else
                                ' The outside case takes the other side, so 60 becomes 300.
                                c_da = 360 - c_acute
                            End If
                            ' now fix this by reduncancy
                            c_managing = True
                            ' angle_type is switched away from Bearing only for this one
                            ' assignment and is restored right after. c_managing stays True across
                            ' it.
                            x = job.angle_type
                            If job.angle_type = e_directiontype.Bearing Then
                                job.angle_type = e_directiontype.HMS ' change angle object so it is neutral
                            End If
                            Angletextbox_DA.degree = c_da
                            job.angle_type = x
                            c_managing = False
                            c_task_points_valid = True 'always pumps the event so we cont need a call to the calculator here 
                            first_pram = 1
                        End If
                    ElseIf Curve_Center.Checked Then
                        ' Center needs a single pick.
                        If c_vertex = -1 Then
                            c_vertex = pt
                            Label101.Text = "Center point " & cs_array(pt).number
                            c_task_points_valid = True 'always pumps the event so we cont need a call to the calculator here 
                        End If
                    End If
                End If
                draw_curve()
        End Select
    End Sub
    ''' <summary>
    ''' c_managing stays True while the controls are reset from code and goes back to False only at
    ''' the end.
    ''' </summary>
    Public Sub curve_clear()
        c_managing = True
        Curve_Right.Checked = False
        Curve_Right.Enabled = True

        Curve_Left.Checked = False
        Curve_Left.Enabled = True
        Curve_Center.Checked = False
        Curve_Center.Enabled = True
        Curve_PI.Checked = False
        Curve_PI.Enabled = True
        Curve_PI_outside.Checked = False
        Curve_PI_outside.Enabled = True

        c_vertex = -1
        c_point1 = -1
        c_point2 = -1

        pc = -1
        pi = -1
        pt = -1
        center = -1
        first_pram = 0
        last_pram = 0

        c_task_valid = False
        c_task_points_valid = False
        c_curve_valid = False
        Me.GroupBox23.Text = "" 'DA
        Me.Label101.Text = "" 'pont chain
        Me.Label102.Text = "" 'azamouvt text
        Me.Angletextbox_DA.clear() 'da
        Angletextbox_Start.clear()

        Me.Angletextbox_Start.Visible = False
        Me.TextBox14.Clear() 'radius
        Me.TextBox15.Clear() 'tangent
        Me.TextBox16.Clear() 'Length
        Me.TextBox17.Clear() 'chord
        Me.CB_Degrees.SelectedIndex = 0
        Me.CB_Center.Checked = False
        Me.CB_PI.Checked = False
        Me.GroupBox25.Visible = False
        Me.GroupBox26.Visible = False
        Me.GroupBox27.Visible = False
        default_curve_name()

        TextBox18.Text = curve_name 'not as easy as it looks because of the cs2 array is a sting
        Save_Button.Left = 600


        c_managing = False 'done with maouver so set this to false
    End Sub
End Class
