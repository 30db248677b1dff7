' Declares the window class Main as a Windows Forms Form, along with its designer-declared
' controls and the private form-level fields that hold its working state. Option Strict On, set
' here, forbids implicit narrowing conversions and late binding for everything below, so assigning
' a Double to an Integer or calling members on an Object needs an explicit conversion. The fields
' fall into groups: drawing surfaces and their bitmaps, tree-view click tracking, arrays mapping
' point numbers to job entries and TINs, and scratch values for curves, rotation, two-point work
' and dimensions. They are instance fields, so each Main window has its own set. None is
' initialised here, which leaves numbers at zero, Booleans False, enums at their zero member, and
' arrays, strings and objects Nothing.
Option Strict On
Imports System.IO
Imports System.Math
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Component container of the designer pattern; it is Nothing until assigned, so any code that
    ''' disposes it must test for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this button; assigning a different object to the
    ''' field later moves those handlers to the new object and detaches them from the old one.
    ''' </summary>
    Friend WithEvents TB_Plus As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Minus As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The TV_ menu items below are plain ToolStripMenuItem fields, and declaring them next to this
    ''' strip does not by itself place them in it; the Items collection decides what the menu shows.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TV_Clear_Points As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TV_Clear_Aerial_Features As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TV_Clear_Curves As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TV_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TV_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Clear_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RadioButtons that share a parent container are kept mutually exclusive by Windows Forms
    ''' itself, so checking RB_Points clears RB_Mouse when both sit in the same group box.
    ''' </summary>
    Friend WithEvents RB_Mouse As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Points As System.Windows.Forms.RadioButton
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Save_Button As System.Windows.Forms.Button
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Para_Left As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Para_Right As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_D2P_Left As System.Windows.Forms.RadioButton
    Friend WithEvents RB_D2P_Right As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Button_D2P_Keep As System.Windows.Forms.Button
    Friend WithEvents Button_D2P_Clear As System.Windows.Forms.Button
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' New, Delete and Edit are separate RadioButton fields, and a handler watching CheckedChanged
    ''' fires twice per switch: once for the button being cleared and once for the one being set.
    ''' </summary>
    Friend WithEvents RB_New As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Delete As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Edit As System.Windows.Forms.RadioButton
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ComboBox reports SelectedIndex -1 and SelectedItem Nothing when no entry is chosen, so
    ''' code reading these boxes has to allow for an empty selection.
    ''' </summary>
    Friend WithEvents CB_Backsight As System.Windows.Forms.ComboBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Foresight As System.Windows.Forms.ComboBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Distance As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Ordinary Button field; its use as a focus target is not set by the declaration and depends
    ''' on where focus is moved to it.
    ''' </summary>
    Friend WithEvents t_Button_for_focus As System.Windows.Forms.Button
    Friend WithEvents t_Save_Advance As System.Windows.Forms.Button
    Friend WithEvents t_Save_Stay As System.Windows.Forms.Button
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Curve_Center As System.Windows.Forms.RadioButton
    Friend WithEvents Curve_PI_outside As System.Windows.Forms.RadioButton
    Friend WithEvents Curve_PI As System.Windows.Forms.RadioButton
    Friend WithEvents Curve_Left As System.Windows.Forms.RadioButton
    Friend WithEvents Curve_Right As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents GroupBox26 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Center As System.Windows.Forms.CheckBox
    Friend WithEvents Button_dima_color As System.Windows.Forms.Button
    Friend WithEvents Button_dima_font As System.Windows.Forms.Button
    Friend WithEvents TB_Dim_Text As System.Windows.Forms.ToolStripButton
    Friend WithEvents menu_Dim_Text As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox53 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_text_edit As System.Windows.Forms.RadioButton
    Friend WithEvents RB_text_new As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox54 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Text As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label207 As System.Windows.Forms.Label
    Friend WithEvents Button_text_font As System.Windows.Forms.Button
    ''' <summary>
    ''' A TrackBar's Value is always clamped between its Minimum and Maximum, so values read from it
    ''' need no range check against those limits.
    ''' </summary>
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Button_text_color As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckBox.Checked is a plain Boolean; CheckState holds a third Indeterminate value only when
    ''' ThreeState is enabled.
    ''' </summary>
    Friend WithEvents CB_text_visible As System.Windows.Forms.CheckBox
    Friend WithEvents Button_text_delete As System.Windows.Forms.Button
    Friend WithEvents Label208 As System.Windows.Forms.Label
    Friend WithEvents TB_Dim_North As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label209 As System.Windows.Forms.Label
    Friend WithEvents menu_North_Arrow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox55 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_NA_Visible As System.Windows.Forms.CheckBox
    Friend WithEvents Button_NA_Color As System.Windows.Forms.Button
    Friend WithEvents Button_NA_font As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Dim at class level makes a Private field, so these Graphics and Bitmap objects are reachable
    ''' only within Main and hold GDI resources until they are disposed.
    ''' </summary>
    Dim g As Graphics
    ''' <summary>
    ''' A Graphics made with Graphics.FromImage keeps drawing into the exact bitmap object it was
    ''' created from, so replacing nav_bm, nav_high_bm or nav_fea_bm (for example on resize) calls
    ''' for a new Graphics as well.
    ''' </summary>
    Dim nav As Graphics
    Dim nav_high As Graphics
    Dim nav_fea As Graphics
    Dim nav_bm As Bitmap
    Dim nav_high_bm As Bitmap
    Dim nav_fea_bm As Bitmap
    ''' <summary>
    ''' Doubles start at 0.0, and dividing a Double by 0.0 yields Infinity or NaN instead of
    ''' throwing, so using one as a divisor before it is set fails silently.
    ''' </summary>
    Dim npz As Double
    Dim nav_sf As Double
    ''' <summary>
    ''' Starts False, so until something sets it the pointer counts as outside the panel.
    ''' </summary>
    Dim mouse_over_panel As Boolean

    '*** Tree *** (global so that F90 and F99 can act as a right click)
    Dim node_point_text As String
    ''' <summary>
    ''' MouseButtons is a flags enum whose default is None (0); comparing it with MouseButtons.Right
    ''' matches only when exactly that button was stored.
    ''' </summary>
    Dim node_mouse_button As MouseButtons
    Dim tree_clicked As Boolean
    Dim plus_minus_clicked As Boolean
    ''' <summary>
    ''' TreeViewAction defaults to Unknown, the value Windows Forms also reports for changes made in
    ''' code rather than by mouse or keyboard.
    ''' </summary>
    Dim c_tree_action As TreeViewAction

    ' node_0 = file, point, list of TINs, Milling
    ' node_1 = index of current point feature area,TIN
    ' node_2 = index of point in current file
    '  node_3 = index of current list of TINs

    ' sync_array(0,x) equals point number
    ' sync_array(1,x) equals Job array number
    ' sync_array(2,x) equals TIN_Number
    Dim sync_array(,) As Integer
    ''' <summary>
    ''' Like sync_array, this array is Nothing until it is ReDim'd, and UBound on Nothing throws.
    ''' sync_array keeps its record index in the last dimension because ReDim Preserve can only
    ''' resize that dimension; to add a fourth record, ReDim Preserve sync_array(2, 3) keeps records
    ''' 0 to 2 intact.
    ''' </summary>
    Dim tin_sync_array() As Integer

    ''' <summary>
    ''' Enum fields start at whichever member has the value 0, not necessarily the first one named.
    ''' </summary>
    Dim last_input As e_last_input
    Dim last_button As MouseButtons
    Dim last_point As Integer

    ''' <summary>
    ''' Nothing until sized, so its Length or UBound can only be read after a ReDim; an empty but
    ''' allocated array has UBound -1.
    ''' </summary>
    Dim clicked() As Integer ' stores the points clicked

    Dim calc_source As e_calc_source

    ' focus to DA

    ' *** Point_plane
    Dim pe_anchor As Integer
    Dim pe_point As Integer
    ''' <summary>
    ''' Holding a Form reference keeps that object alive; once the form is closed and disposed,
    ''' touching its controls through this field throws ObjectDisposedException.
    ''' </summary>
    Dim pe_form As Form       'localy sets cogo ID for mouse

    'noded to prevent double click on name from zooming
    Dim pi_anchor As Integer
    Dim pi_point As Integer

    ' *** common Point_at_interval ****
    Dim terrain_index As Integer

    '*** comments ***
    Dim Point_edit_point As Integer
    ' since this value is changed during the triangulate process, it Must be used to return values in f_get_point_from_tree which is used during COGO.  It can not be given a different value anwhere else in the software.


    ' *** cut and fill ***
    Dim t_wait As Integer
    ''' <summary>
    ''' One Dim with several names gives each name the type As Boolean, so all six flags are
    ''' separate fields that start False.
    ''' </summary>
    Dim t_o, t_b, t_f, t_d, t_e, t_p As Boolean

    'for comments
    Dim c_task As Boolean   ' tracks if the comment task is new comment or edit comment
    Dim c_task_points As Boolean ' tracks if two of more points are chosen to comment to
    Dim c_managing As Boolean ' tracks if the move comment form is creating a new comment or moving

    ' *** COGO curve ***
    Dim c_curve_valid As Boolean
    ''' <summary>
    ''' These point-index fields start at 0, so they cannot tell "not chosen" apart from point 0
    ''' unless c_curve_valid or another flag is checked first.
    ''' </summary>
    Dim c_vertex As Integer
    Dim c_point1 As Integer
    Dim c_point2 As Integer
    Dim first_pram As Integer
    Dim last_pram As Integer
    ''' <summary>
    ''' The curve measures are independent Double fields; none is computed from another here, so
    ''' updating c_radius does not change c_tan, c_length or c_cord.
    ''' </summary>
    Dim c_acute As Double
    Dim c_da As Double
    Dim c_radius As Double
    Dim c_degree_curvature As Double
    Dim c_ext_dist As Double
    Dim c_tan As Double
    Dim c_length As Double
    Dim c_cord As Double
    Dim c_dir As Double
    ''' <summary>
    ''' VB names are case-insensitive, so inside Main this Integer field pi hides System.Math.PI
    ''' brought in by Imports System.Math; code needing the constant must write Math.PI.
    ''' </summary>
    Dim pc, pi, pt, center As Integer  ' these are the point numbers for av point controled faetures
    ''' <summary>
    ''' Starts as Nothing; VB's = operator treats Nothing as equal to "", but calling
    ''' curve_name.Length on Nothing throws NullReferenceException.
    ''' </summary>
    Dim curve_name As String
    Dim curve_in_use As Boolean ' tracks if points are being drawn or if the curve points are being edited
    ''' <summary>
    ''' An enum is a value type, so this saved status is a copy that later changes to the live file
    ''' status do not alter, and it can be assigned back to restore it.
    ''' </summary>
    Dim c_old_file_dirty As e_file_status ' stores copy for when previewing

    '*** Rotate ***

    ' ** Drawing **
    ' *** Rotating coordinates ***
    Dim cb_rotate_array() As Integer   ' stores point numbers from CB__Rotate
    Dim feature_to_rotate As Integer
    ' *** Point_2_Points (Data_2_points and Distance 2 Points) ***
    Dim d_percent As Double
    ''' <summary>
    ''' Prism coordinates are separate X and Y Doubles rather than a point structure, so each pair
    ''' has to be set together to stay consistent.
    ''' </summary>
    Dim prism1_x As Double
    Dim prism1_y As Double
    Dim prism2_x As Double
    Dim prism2_y As Double
    ''' <summary>
    ''' An Integer field stores a copy of a value, not a link to it, so these keep whatever was
    ''' assigned even after the arrays or counts they were read from change.
    ''' </summary>
    Dim origional_point_ub As Integer
    Dim origional_TIN_ub As Integer
    Dim origional_NN As Integer
    ''' <summary>
    ''' Starts False; it only becomes True where code sets it, so a freshly opened form reports no
    ''' unsaved dimension.
    ''' </summary>
    Dim unsaved_dimension As Boolean

    ' *** Dimension ***
    Dim d_point1 As Integer
    Dim d_point2 As Integer
    Dim d_point3 As Integer
    Dim d_form As Dimension.e_dim_form
    ''' <summary>
    ''' Nothing until sized, like the other dynamic arrays here, so reading its bounds needs a ReDim
    ''' first.
    ''' </summary>
    Dim d_index_array() As Integer
    Dim dimension_index As Integer
    Dim old_dimension As Dimension.c_dimension
    ''' <summary>
    ''' Enum value type, so assigning the current status here takes a snapshot that can later be
    ''' written back unchanged.
    ''' </summary>
    Dim old_file_status As e_file_status

End Class
