' Declares the controls of a Windows Forms dialog that has tab pages, list views, radio buttons,
' check boxes, a timer, a color dialog and a progress bar, and the private fields its methods
' share. Every control field is declared WithEvents, so any method of this class can attach to
' that control's events with a Handles clause. The fields below hold flags, saved list items, enum
' selections, counters, vertex and triangle arrays, and one background thread with a completion
' delegate. All of them start at their language defaults: False, 0 or Nothing.
Imports CS2.CS2_Classes
Imports CS2.CS2_Drawing_Classes
Imports System.Threading

Partial Public Class Feature_Editor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. Assigning a new
    ''' object to a WithEvents field moves its Handles-bound handlers from the old object to the new
    ''' one.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_New As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Terrain As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Edit As System.Windows.Forms.TabPage
    Friend WithEvents RB_Profile_Plane As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Profile_Inverse As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Profile_Station As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Aerial As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Tab_Curve As System.Windows.Forms.TabPage
    ''' <summary>
    ''' SelectedItems on a ListView can be empty, so code must check its Count before reading
    ''' SelectedItems(0), or it throws.
    ''' </summary>
    Friend WithEvents ListView_Features As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button_Delete_Boundary As System.Windows.Forms.Button
    Friend WithEvents Button_New_from_Points As System.Windows.Forms.Button
    Friend WithEvents Button_Color As System.Windows.Forms.Button
    Friend WithEvents Button_SetPlane As System.Windows.Forms.Button
    Friend WithEvents RB_Selected As System.Windows.Forms.RadioButton
    Friend WithEvents RB_All As System.Windows.Forms.RadioButton
    Friend WithEvents Button_Point_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Point_Remove As System.Windows.Forms.Button
    Friend WithEvents Button_Point_Up As System.Windows.Forms.Button
    Friend WithEvents Button_Point_Down As System.Windows.Forms.Button
    Friend WithEvents ListView_Source As System.Windows.Forms.ListView
    Friend WithEvents ListView_Destination As System.Windows.Forms.ListView
    Friend WithEvents RB_Curves As System.Windows.Forms.RadioButton
    Friend WithEvents ListView_Boundrys As System.Windows.Forms.ListView
    Friend WithEvents Button_New_from_Features As System.Windows.Forms.Button
    Friend WithEvents Button_Break As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can change
    ''' controls directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and the Color property holds the chosen color only when
    ''' that result is OK.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Button_Hatch As System.Windows.Forms.Button
    Friend WithEvents Button_ter_Perform_rules As System.Windows.Forms.Button
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents ListView_Curve As System.Windows.Forms.ListView
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents CB_PI As System.Windows.Forms.CheckBox
    Friend WithEvents CB_PT As System.Windows.Forms.CheckBox
    Friend WithEvents CB_PC As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Center As System.Windows.Forms.CheckBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Button_Remove_Curve_points As System.Windows.Forms.Button
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' SelectedIndex is -1 while no entry is chosen, so code must check it before indexing Items.
    ''' </summary>
    Friend WithEvents CB_Curve_points As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Setting Value outside Minimum to Maximum throws ArgumentOutOfRangeException, and the Double
    ''' progress field must be converted to Integer before it is assigned here.
    ''' </summary>
    Friend WithEvents ProgressBar7 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button_Save_Curve_points As System.Windows.Forms.Button
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Reset As System.Windows.Forms.Button

#Region "Class Level Variables"

    ''' <summary>
    ''' A class-level Dim is Private to this class, and a Boolean field starts as False until it is
    ''' set.
    ''' </summary>
    Dim loading As Boolean

    Dim tab_clicked As Boolean
    ''' <summary>
    ''' Each name in this Dim takes the type given right after it, and all three flags start as
    ''' False.
    ''' </summary>
    Dim feature_modified As Boolean, TIN_modified As Boolean, terrain_modified As Boolean
    Dim feature_index_changed As Boolean
    ''' <summary>
    ''' Both ListViewItem fields start as Nothing, so code that reads them before assigning them
    ''' must handle Nothing.
    ''' </summary>
    Dim lv_item As ListViewItem
    Dim d_lv_item As ListViewItem
    ''' <summary>
    ''' An enum field starts at the underlying value 0, which may not match any named member of the
    ''' enum.
    ''' </summary>
    Dim feature_type As e_feature_type
    Dim current_load As e_current_load
    ''' <summary>
    ''' Three separate fields share one enum type here, and each of them starts at the underlying
    ''' value 0.
    ''' </summary>
    Dim last_source_feature As e_feature_source, last_source_terrain As e_feature_source, last_source_TIN As e_feature_source
    ''' <summary>
    ''' These Integer fields start at 0, so 0 can't tell an unset field from one that was set to 0.
    ''' </summary>
    Dim s_ter As Integer, s_tin As Integer, s_cur As Integer, my_tin As Integer
    Dim curve_changed As Boolean
    Dim edit_point_changed As Boolean, terrain_point_changed As Boolean, TIN_point_changed As Boolean
    ''' <summary>
    ''' A String field starts as Nothing, not as an empty string, so calling a method on it before
    ''' assignment throws NullReferenceException.
    ''' </summary>
    Dim phase As String
    ''' <summary>
    ''' Double is kept here, while a ProgressBar Value takes an Integer, so this value must be
    ''' converted before display.
    ''' </summary>
    Dim progress As Double
#End Region
#Region "other progress bar code"

    ''' <summary>
    ''' An array declared without bounds is Nothing until it is assigned or ReDim'd, so reading
    ''' Length or an element first throws.
    ''' </summary>
    Dim area_point_array() As Integer
    Dim p0 As Integer, p1 As Integer
    Dim a_x As Double
    Dim a_y As Double
#End Region


#Region "TIN Editor Variables"
    ''' <summary>
    ''' Public exposes these arrays to any caller. Arrays are reference types, so a caller that
    ''' changes an element changes the array this form holds. Both arrays are Nothing until
    ''' allocated.
    ''' </summary>
    Public Vertex() As dVertex
    Public Triangle() As dTriangle
    ''' <summary>
    ''' All three Doubles start at 0.
    ''' </summary>
    Dim elev_max As Double, elev_min As Double, elev_range As Double
    ''' <summary>
    ''' Both counts start at 0 and are not tied to the array lengths by anything shown here.
    ''' </summary>
    Dim total_points As Integer, total_triangles As Integer
#End Region
    ''' <summary>
    ''' A Thread object can be started only once, and calling Start again throws
    ''' ThreadStateException. Code running on that thread must reach controls through Invoke or
    ''' BeginInvoke. The EventHandler field is Nothing until a delegate is assigned, so invoking it
    ''' earlier throws.
    ''' </summary>
    Dim thread1 As Threading.Thread, thread_done As EventHandler
End Class
