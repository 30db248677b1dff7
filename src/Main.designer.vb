Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_North = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_East = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_Error = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_Elev_label = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_Elev = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_Offset_label = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_Offset = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS_Tri_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBar_Triangulate = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.menu_File = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_New = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_SaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_Import_DXF = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Import = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Export = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_PageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Preview = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_luf1 = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_luf2 = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_luf3 = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_luf4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_NextNumber = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Renumber = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Move = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Edit_Comments = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_MultipleComments = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Sound = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_FastComputer = New System.Windows.Forms.ToolStripMenuItem
        Me.MousetoPointinpixelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Mouse_to_Point = New System.Windows.Forms.ToolStripComboBox
        Me.menu_AsciiIONorthEast = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_AsciiIOEastNorth = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_ClearFileList = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_COGO = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Inverse = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Point_Line = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Point_Plane = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_M_Distance = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Area = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Angle = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Intersection = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Parallel = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Point_2_Points = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Point_at_Elevation = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Point_at_interval = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Point = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Curve = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Transverse = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Rotate = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_TIN_Volume = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Cut_Fill = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Annotate = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Dimension = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_AngleDimension = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Dim_Text = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_North_Arrow = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Solver = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Curve_Solver = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Triangle_Solver = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Plane_Solver = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Angle_Solver = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_View = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_TextView = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_AerialView = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_ProfileView = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_ContourView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_Navigate = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_TreeView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_JobEditor = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_FeatureEditor = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Contents = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Index = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_Program_Features = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_Activate = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_EULA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.menu_Support = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_About = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip_Main = New System.Windows.Forms.ToolStrip
        Me.TB_New = New System.Windows.Forms.ToolStripButton
        Me.TB_Open = New System.Windows.Forms.ToolStripButton
        Me.TB_Save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_PrintPreview = New System.Windows.Forms.ToolStripButton
        Me.TB_Print = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_Import_DXF = New System.Windows.Forms.ToolStripButton
        Me.TB_Import = New System.Windows.Forms.ToolStripButton
        Me.TB_Export = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_TreeView = New System.Windows.Forms.ToolStripButton
        Me.TB_Navigate = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_TextView = New System.Windows.Forms.ToolStripButton
        Me.TB_AerialView = New System.Windows.Forms.ToolStripButton
        Me.TB_ProfileView = New System.Windows.Forms.ToolStripButton
        Me.TB_ContourView = New System.Windows.Forms.ToolStripButton
        Me.TB_JobEditor = New System.Windows.Forms.ToolStripButton
        Me.TB_FeatureEditor = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_Dimension = New System.Windows.Forms.ToolStripButton
        Me.TB_Dim_Angle = New System.Windows.Forms.ToolStripButton
        Me.TB_Dim_Text = New System.Windows.Forms.ToolStripButton
        Me.TB_Dim_North = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip_COGO = New System.Windows.Forms.ToolStrip
        Me.TB_Inverse = New System.Windows.Forms.ToolStripButton
        Me.TB_Point_Line = New System.Windows.Forms.ToolStripButton
        Me.TB_Point_Plane = New System.Windows.Forms.ToolStripButton
        Me.TB_M_Distance = New System.Windows.Forms.ToolStripButton
        Me.TB_Area = New System.Windows.Forms.ToolStripButton
        Me.TB_Angle = New System.Windows.Forms.ToolStripButton
        Me.TB_Intersection = New System.Windows.Forms.ToolStripButton
        Me.TB_Parallel = New System.Windows.Forms.ToolStripButton
        Me.TB_Point_2_Points = New System.Windows.Forms.ToolStripButton
        Me.TB_Point_at_Elevation = New System.Windows.Forms.ToolStripButton
        Me.TB_Point_at_Interval = New System.Windows.Forms.ToolStripButton
        Me.TB_Point = New System.Windows.Forms.ToolStripButton
        Me.TB_Comment = New System.Windows.Forms.ToolStripButton
        Me.TB_Transverse = New System.Windows.Forms.ToolStripButton
        Me.TB_Curve = New System.Windows.Forms.ToolStripButton
        Me.TB_Rotate = New System.Windows.Forms.ToolStripButton
        Me.TB_TIN_volume = New System.Windows.Forms.ToolStripButton
        Me.TB_Cut_Fill = New System.Windows.Forms.ToolStripButton
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox55 = New System.Windows.Forms.GroupBox
        Me.CB_NA_Visible = New System.Windows.Forms.CheckBox
        Me.Button_NA_Color = New System.Windows.Forms.Button
        Me.Button_NA_font = New System.Windows.Forms.Button
        Me.GroupBox53 = New System.Windows.Forms.GroupBox
        Me.Label209 = New System.Windows.Forms.Label
        Me.Label207 = New System.Windows.Forms.Label
        Me.GroupBox54 = New System.Windows.Forms.GroupBox
        Me.Label208 = New System.Windows.Forms.Label
        Me.CB_text_visible = New System.Windows.Forms.CheckBox
        Me.Button_text_delete = New System.Windows.Forms.Button
        Me.Button_text_color = New System.Windows.Forms.Button
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Button_text_font = New System.Windows.Forms.Button
        Me.CB_Text = New System.Windows.Forms.ComboBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.RB_text_edit = New System.Windows.Forms.RadioButton
        Me.RB_text_new = New System.Windows.Forms.RadioButton
        Me.GroupBox50 = New System.Windows.Forms.GroupBox
        Me.GroupBox52 = New System.Windows.Forms.GroupBox
        Me.Button_dima_delete = New System.Windows.Forms.Button
        Me.CB_dima_visible = New System.Windows.Forms.CheckBox
        Me.CB_dima_offset = New System.Windows.Forms.ComboBox
        Me.Label206 = New System.Windows.Forms.Label
        Me.Button_dima_color = New System.Windows.Forms.Button
        Me.Button_dima_font = New System.Windows.Forms.Button
        Me.RB_dim_outside = New System.Windows.Forms.RadioButton
        Me.RB_dim_inside = New System.Windows.Forms.RadioButton
        Me.CBa_dimension = New System.Windows.Forms.ComboBox
        Me.GroupBox51 = New System.Windows.Forms.GroupBox
        Me.Label205 = New System.Windows.Forms.Label
        Me.Label204 = New System.Windows.Forms.Label
        Me.Label203 = New System.Windows.Forms.Label
        Me.Label202 = New System.Windows.Forms.Label
        Me.Label201 = New System.Windows.Forms.Label
        Me.Label200 = New System.Windows.Forms.Label
        Me.RBa_dim_edit = New System.Windows.Forms.RadioButton
        Me.RBa_dim_new = New System.Windows.Forms.RadioButton
        Me.GroupBox46 = New System.Windows.Forms.GroupBox
        Me.GroupBox49 = New System.Windows.Forms.GroupBox
        Me.CB_dim_decimal_places = New System.Windows.Forms.ComboBox
        Me.Label199 = New System.Windows.Forms.Label
        Me.Label198 = New System.Windows.Forms.Label
        Me.Button_dim_delete = New System.Windows.Forms.Button
        Me.CB_dim_visible = New System.Windows.Forms.CheckBox
        Me.Button_dim_color = New System.Windows.Forms.Button
        Me.Button_dim_font = New System.Windows.Forms.Button
        Me.CB_dim_offset_distance = New System.Windows.Forms.ComboBox
        Me.RB_dim_rightoffset = New System.Windows.Forms.RadioButton
        Me.RB_dim_leftoffset = New System.Windows.Forms.RadioButton
        Me.GroupBox48 = New System.Windows.Forms.GroupBox
        Me.RB_dim_type_line = New System.Windows.Forms.RadioButton
        Me.RB_dim_type_line_direction = New System.Windows.Forms.RadioButton
        Me.GroupBox47 = New System.Windows.Forms.GroupBox
        Me.Label197 = New System.Windows.Forms.Label
        Me.Label196 = New System.Windows.Forms.Label
        Me.Label195 = New System.Windows.Forms.Label
        Me.Label131 = New System.Windows.Forms.Label
        Me.CB_Dimension = New System.Windows.Forms.ComboBox
        Me.RB_dim_edit = New System.Windows.Forms.RadioButton
        Me.RB_dim_new = New System.Windows.Forms.RadioButton
        Me.GroupBox28 = New System.Windows.Forms.GroupBox
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.GroupBox29 = New System.Windows.Forms.GroupBox
        Me.Label130 = New System.Windows.Forms.Label
        Me.Angletextbox_Rotate = New CS2.Angletextbox
        Me.GroupBox45 = New System.Windows.Forms.GroupBox
        Me.RB_enter_line = New System.Windows.Forms.RadioButton
        Me.RB_enter_degrees = New System.Windows.Forms.RadioButton
        Me.Label129 = New System.Windows.Forms.Label
        Me.CB_Translate = New System.Windows.Forms.CheckBox
        Me.GroupBox44 = New System.Windows.Forms.GroupBox
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.Label194 = New System.Windows.Forms.Label
        Me.Label193 = New System.Windows.Forms.Label
        Me.Label192 = New System.Windows.Forms.Label
        Me.Label191 = New System.Windows.Forms.Label
        Me.CB_Rotate = New System.Windows.Forms.CheckBox
        Me.CB__Rotate = New System.Windows.Forms.ComboBox
        Me.GroupBox42 = New System.Windows.Forms.GroupBox
        Me.GroupBox43 = New System.Windows.Forms.GroupBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.RB_append = New System.Windows.Forms.RadioButton
        Me.RB_replace = New System.Windows.Forms.RadioButton
        Me.Label190 = New System.Windows.Forms.Label
        Me.Label189 = New System.Windows.Forms.Label
        Me.Label188 = New System.Windows.Forms.Label
        Me.Label187 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label186 = New System.Windows.Forms.Label
        Me.Label185 = New System.Windows.Forms.Label
        Me.Label147 = New System.Windows.Forms.Label
        Me.Label128 = New System.Windows.Forms.Label
        Me.Label127 = New System.Windows.Forms.Label
        Me.Label126 = New System.Windows.Forms.Label
        Me.Label125 = New System.Windows.Forms.Label
        Me.Label124 = New System.Windows.Forms.Label
        Me.Label123 = New System.Windows.Forms.Label
        Me.Label122 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox34 = New System.Windows.Forms.GroupBox
        Me.GroupBox37 = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label171 = New System.Windows.Forms.Label
        Me.Label170 = New System.Windows.Forms.Label
        Me.Label169 = New System.Windows.Forms.Label
        Me.Label168 = New System.Windows.Forms.Label
        Me.Label167 = New System.Windows.Forms.Label
        Me.Label166 = New System.Windows.Forms.Label
        Me.Label165 = New System.Windows.Forms.Label
        Me.Label164 = New System.Windows.Forms.Label
        Me.Label163 = New System.Windows.Forms.Label
        Me.Label162 = New System.Windows.Forms.Label
        Me.CB_diff_TIN = New System.Windows.Forms.ComboBox
        Me.Label161 = New System.Windows.Forms.Label
        Me.CB_Base_TIN = New System.Windows.Forms.ComboBox
        Me.GroupBox35 = New System.Windows.Forms.GroupBox
        Me.RB_two_TIN = New System.Windows.Forms.RadioButton
        Me.RB_single_TIN = New System.Windows.Forms.RadioButton
        Me.GroupBox36 = New System.Windows.Forms.GroupBox
        Me.Label184 = New System.Windows.Forms.Label
        Me.Label183 = New System.Windows.Forms.Label
        Me.Label160 = New System.Windows.Forms.Label
        Me.Label159 = New System.Windows.Forms.Label
        Me.Label158 = New System.Windows.Forms.Label
        Me.Label157 = New System.Windows.Forms.Label
        Me.Label156 = New System.Windows.Forms.Label
        Me.Label155 = New System.Windows.Forms.Label
        Me.Label154 = New System.Windows.Forms.Label
        Me.Label153 = New System.Windows.Forms.Label
        Me.Label152 = New System.Windows.Forms.Label
        Me.Label151 = New System.Windows.Forms.Label
        Me.Label150 = New System.Windows.Forms.Label
        Me.Label149 = New System.Windows.Forms.Label
        Me.TextBox_TIN_elev = New System.Windows.Forms.TextBox
        Me.Label148 = New System.Windows.Forms.Label
        Me.CB_single_TIN = New System.Windows.Forms.ComboBox
        Me.GroupBox40 = New System.Windows.Forms.GroupBox
        Me.Label180 = New System.Windows.Forms.Label
        Me.Label179 = New System.Windows.Forms.Label
        Me.GroupBox41 = New System.Windows.Forms.GroupBox
        Me.CB_CF_diff = New System.Windows.Forms.ComboBox
        Me.Label178 = New System.Windows.Forms.Label
        Me.CB_CF_origion = New System.Windows.Forms.ComboBox
        Me.GroupBox38 = New System.Windows.Forms.GroupBox
        Me.GroupBox39 = New System.Windows.Forms.GroupBox
        Me.CB_terrain = New System.Windows.Forms.ComboBox
        Me.CB_interval = New System.Windows.Forms.ComboBox
        Me.Label177 = New System.Windows.Forms.Label
        Me.Label176 = New System.Windows.Forms.Label
        Me.Label175 = New System.Windows.Forms.Label
        Me.Label174 = New System.Windows.Forms.Label
        Me.Label173 = New System.Windows.Forms.Label
        Me.Label172 = New System.Windows.Forms.Label
        Me.GroupBox33 = New System.Windows.Forms.GroupBox
        Me.RB_comment_none = New System.Windows.Forms.RadioButton
        Me.Listbox_Comment = New System.Windows.Forms.ListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteSelectedItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button_Listbox_Add = New System.Windows.Forms.Button
        Me.RB_comment_comment = New System.Windows.Forms.RadioButton
        Me.RB_comment_station = New System.Windows.Forms.RadioButton
        Me.RB_comment_all = New System.Windows.Forms.RadioButton
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.GroupBox32 = New System.Windows.Forms.GroupBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Label146 = New System.Windows.Forms.Label
        Me.Label145 = New System.Windows.Forms.Label
        Me.Label144 = New System.Windows.Forms.Label
        Me.Label143 = New System.Windows.Forms.Label
        Me.Label142 = New System.Windows.Forms.Label
        Me.Label141 = New System.Windows.Forms.Label
        Me.Label140 = New System.Windows.Forms.Label
        Me.Label139 = New System.Windows.Forms.Label
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.GroupBox27 = New System.Windows.Forms.GroupBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.GroupBox26 = New System.Windows.Forms.GroupBox
        Me.CB_PI = New System.Windows.Forms.CheckBox
        Me.CB_Center = New System.Windows.Forms.CheckBox
        Me.CB_Degrees = New System.Windows.Forms.ComboBox
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.Label121 = New System.Windows.Forms.Label
        Me.Label120 = New System.Windows.Forms.Label
        Me.Label119 = New System.Windows.Forms.Label
        Me.Label118 = New System.Windows.Forms.Label
        Me.Label117 = New System.Windows.Forms.Label
        Me.Label116 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label111 = New System.Windows.Forms.Label
        Me.Label110 = New System.Windows.Forms.Label
        Me.Label109 = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.GroupBox24 = New System.Windows.Forms.GroupBox
        Me.Angletextbox_DA = New CS2.Angletextbox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label106 = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label103 = New System.Windows.Forms.Label
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.Angletextbox_Start = New CS2.Angletextbox
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.Curve_Center = New System.Windows.Forms.RadioButton
        Me.Curve_PI_outside = New System.Windows.Forms.RadioButton
        Me.Curve_PI = New System.Windows.Forms.RadioButton
        Me.Curve_Left = New System.Windows.Forms.RadioButton
        Me.Curve_Right = New System.Windows.Forms.RadioButton
        Me.GroupBox30 = New System.Windows.Forms.GroupBox
        Me.Label182 = New System.Windows.Forms.Label
        Me.Label181 = New System.Windows.Forms.Label
        Me.Label138 = New System.Windows.Forms.Label
        Me.Label137 = New System.Windows.Forms.Label
        Me.GroupBox31 = New System.Windows.Forms.GroupBox
        Me.RB_Mouse_M = New System.Windows.Forms.RadioButton
        Me.RB_Points_M = New System.Windows.Forms.RadioButton
        Me.t_Save_Advance = New System.Windows.Forms.Button
        Me.t_Save_Stay = New System.Windows.Forms.Button
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.t_Button_for_focus = New System.Windows.Forms.Button
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.Angletextbox_fs = New CS2.Angletextbox
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.CB_Foresight = New System.Windows.Forms.ComboBox
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.CB_Distance = New System.Windows.Forms.ComboBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.Angletextbox_bs = New CS2.Angletextbox
        Me.CB_Backsight = New System.Windows.Forms.ComboBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.RB_New = New System.Windows.Forms.RadioButton
        Me.RB_Delete = New System.Windows.Forms.RadioButton
        Me.RB_Edit = New System.Windows.Forms.RadioButton
        Me.Button_D2P_Keep = New System.Windows.Forms.Button
        Me.Button_D2P_Clear = New System.Windows.Forms.Button
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.RB_D2P_Left = New System.Windows.Forms.RadioButton
        Me.RB_D2P_Right = New System.Windows.Forms.RadioButton
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.RB_Para_Left = New System.Windows.Forms.RadioButton
        Me.RB_Para_Right = New System.Windows.Forms.RadioButton
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Save_Button = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label136 = New System.Windows.Forms.Label
        Me.Label135 = New System.Windows.Forms.Label
        Me.Label134 = New System.Windows.Forms.Label
        Me.Label133 = New System.Windows.Forms.Label
        Me.Label132 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RB_Mouse = New System.Windows.Forms.RadioButton
        Me.RB_Points = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Clear_Button = New System.Windows.Forms.Button
        Me.ToolStrip_Navigate = New System.Windows.Forms.ToolStrip
        Me.TB_Plus = New System.Windows.Forms.ToolStripButton
        Me.TB_Minus = New System.Windows.Forms.ToolStripButton
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TV_Clear_Points = New System.Windows.Forms.ToolStripMenuItem
        Me.TV_Clear_Aerial_Features = New System.Windows.Forms.ToolStripMenuItem
        Me.TV_Clear_Profile_Features = New System.Windows.Forms.ToolStripMenuItem
        Me.TV_Clear_Curves = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.TV_Collapse = New System.Windows.Forms.ToolStripMenuItem
        Me.TV_Expand = New System.Windows.Forms.ToolStripMenuItem
        Me.Button_to_Focus = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip_Main.SuspendLayout()
        Me.ToolStrip_COGO.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox55.SuspendLayout()
        Me.GroupBox53.SuspendLayout()
        Me.GroupBox54.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox50.SuspendLayout()
        Me.GroupBox52.SuspendLayout()
        Me.GroupBox51.SuspendLayout()
        Me.GroupBox46.SuspendLayout()
        Me.GroupBox49.SuspendLayout()
        Me.GroupBox48.SuspendLayout()
        Me.GroupBox47.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox45.SuspendLayout()
        Me.GroupBox44.SuspendLayout()
        Me.GroupBox42.SuspendLayout()
        Me.GroupBox43.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.GroupBox37.SuspendLayout()
        Me.GroupBox35.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        Me.GroupBox40.SuspendLayout()
        Me.GroupBox41.SuspendLayout()
        Me.GroupBox38.SuspendLayout()
        Me.GroupBox39.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip_Navigate.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.SS_North, Me.ToolStripStatusLabel3, Me.SS_East, Me.SS_Error, Me.SS_Elev_label, Me.SS_Elev, Me.SS_Offset_label, Me.SS_Offset, Me.SS_Tri_Status, Me.ProgressBar_Triangulate})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 619)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(992, 23)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(34, 18)
        Me.ToolStripStatusLabel1.Text = "North"
        '
        'SS_North
        '
        Me.SS_North.AutoSize = False
        Me.SS_North.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SS_North.Name = "SS_North"
        Me.SS_North.Size = New System.Drawing.Size(80, 18)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(28, 18)
        Me.ToolStripStatusLabel3.Text = "East"
        '
        'SS_East
        '
        Me.SS_East.AutoSize = False
        Me.SS_East.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SS_East.Name = "SS_East"
        Me.SS_East.Size = New System.Drawing.Size(80, 18)
        '
        'SS_Error
        '
        Me.SS_Error.Name = "SS_Error"
        Me.SS_Error.Size = New System.Drawing.Size(0, 18)
        '
        'SS_Elev_label
        '
        Me.SS_Elev_label.Name = "SS_Elev_label"
        Me.SS_Elev_label.Size = New System.Drawing.Size(27, 18)
        Me.SS_Elev_label.Text = "Elev"
        '
        'SS_Elev
        '
        Me.SS_Elev.AutoSize = False
        Me.SS_Elev.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SS_Elev.Name = "SS_Elev"
        Me.SS_Elev.Size = New System.Drawing.Size(80, 18)
        '
        'SS_Offset_label
        '
        Me.SS_Offset_label.Name = "SS_Offset_label"
        Me.SS_Offset_label.Size = New System.Drawing.Size(38, 18)
        Me.SS_Offset_label.Text = "Offset"
        '
        'SS_Offset
        '
        Me.SS_Offset.AutoSize = False
        Me.SS_Offset.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SS_Offset.Name = "SS_Offset"
        Me.SS_Offset.Size = New System.Drawing.Size(80, 18)
        Me.SS_Offset.Visible = False
        '
        'SS_Tri_Status
        '
        Me.SS_Tri_Status.Name = "SS_Tri_Status"
        Me.SS_Tri_Status.Size = New System.Drawing.Size(0, 18)
        '
        'ProgressBar_Triangulate
        '
        Me.ProgressBar_Triangulate.Name = "ProgressBar_Triangulate"
        Me.ProgressBar_Triangulate.Size = New System.Drawing.Size(100, 17)
        Me.ProgressBar_Triangulate.Visible = False
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(992, 3)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(992, 52)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip_Main)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip_COGO)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.HelpProvider1.SetHelpKeyword(Me.MenuStrip1, "")
        Me.HelpProvider1.SetHelpNavigator(Me.MenuStrip1, System.Windows.Forms.HelpNavigator.Find)
        Me.HelpProvider1.SetHelpString(Me.MenuStrip1, "")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_File, Me.menu_Edit, Me.menu_COGO, Me.menu_Annotate, Me.menu_Solver, Me.menu_View, Me.menu_Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.MenuStrip1, True)
        Me.MenuStrip1.Size = New System.Drawing.Size(992, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menu_File
        '
        Me.menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_New, Me.menu_Open, Me.menu_Save, Me.menu_SaveAs, Me.ToolStripSeparator1, Me.menu_Import_DXF, Me.menu_Import, Me.menu_Export, Me.ToolStripSeparator2, Me.menu_PageSetup, Me.menu_Preview, Me.menu_Print, Me.ToolStripSeparator3, Me.menu_luf1, Me.menu_luf2, Me.menu_luf3, Me.menu_luf4, Me.ToolStripSeparator11, Me.menu_Exit})
        Me.menu_File.Name = "menu_File"
        Me.menu_File.Size = New System.Drawing.Size(38, 20)
        Me.menu_File.Text = " &File"
        '
        'menu_New
        '
        Me.menu_New.Name = "menu_New"
        Me.menu_New.Size = New System.Drawing.Size(148, 22)
        Me.menu_New.Text = "New"
        '
        'menu_Open
        '
        Me.menu_Open.Name = "menu_Open"
        Me.menu_Open.Size = New System.Drawing.Size(148, 22)
        Me.menu_Open.Text = "Open"
        '
        'menu_Save
        '
        Me.menu_Save.Name = "menu_Save"
        Me.menu_Save.Size = New System.Drawing.Size(148, 22)
        Me.menu_Save.Text = "Save"
        '
        'menu_SaveAs
        '
        Me.menu_SaveAs.Name = "menu_SaveAs"
        Me.menu_SaveAs.Size = New System.Drawing.Size(148, 22)
        Me.menu_SaveAs.Text = "Save as"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'menu_Import_DXF
        '
        Me.menu_Import_DXF.Name = "menu_Import_DXF"
        Me.menu_Import_DXF.Size = New System.Drawing.Size(148, 22)
        Me.menu_Import_DXF.Text = "Import DXF"
        '
        'menu_Import
        '
        Me.menu_Import.Name = "menu_Import"
        Me.menu_Import.Size = New System.Drawing.Size(148, 22)
        Me.menu_Import.Text = "Import"
        '
        'menu_Export
        '
        Me.menu_Export.Name = "menu_Export"
        Me.menu_Export.Size = New System.Drawing.Size(148, 22)
        Me.menu_Export.Text = "Export"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(145, 6)
        '
        'menu_PageSetup
        '
        Me.menu_PageSetup.Name = "menu_PageSetup"
        Me.menu_PageSetup.Size = New System.Drawing.Size(148, 22)
        Me.menu_PageSetup.Text = "Page Setup"
        '
        'menu_Preview
        '
        Me.menu_Preview.Name = "menu_Preview"
        Me.menu_Preview.Size = New System.Drawing.Size(148, 22)
        Me.menu_Preview.Text = "Print Preview"
        '
        'menu_Print
        '
        Me.menu_Print.Name = "menu_Print"
        Me.menu_Print.Size = New System.Drawing.Size(148, 22)
        Me.menu_Print.Text = "Print"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(145, 6)
        '
        'menu_luf1
        '
        Me.menu_luf1.Name = "menu_luf1"
        Me.menu_luf1.Size = New System.Drawing.Size(148, 22)
        Me.menu_luf1.Text = "1"
        '
        'menu_luf2
        '
        Me.menu_luf2.Name = "menu_luf2"
        Me.menu_luf2.Size = New System.Drawing.Size(148, 22)
        Me.menu_luf2.Text = "2"
        '
        'menu_luf3
        '
        Me.menu_luf3.Name = "menu_luf3"
        Me.menu_luf3.Size = New System.Drawing.Size(148, 22)
        Me.menu_luf3.Text = "3"
        '
        'menu_luf4
        '
        Me.menu_luf4.Name = "menu_luf4"
        Me.menu_luf4.Size = New System.Drawing.Size(148, 22)
        Me.menu_luf4.Text = "4"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(145, 6)
        '
        'menu_Exit
        '
        Me.menu_Exit.Name = "menu_Exit"
        Me.menu_Exit.Size = New System.Drawing.Size(148, 22)
        Me.menu_Exit.Text = "Exit"
        '
        'menu_Edit
        '
        Me.menu_Edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_NextNumber, Me.menu_Renumber, Me.menu_Move, Me.menu_Delete, Me.menu_Edit_Comments, Me.menu_MultipleComments, Me.SettingsToolStripMenuItem, Me.menu_ClearFileList})
        Me.menu_Edit.Name = "menu_Edit"
        Me.menu_Edit.Size = New System.Drawing.Size(37, 20)
        Me.menu_Edit.Text = "&Edit"
        '
        'menu_NextNumber
        '
        Me.menu_NextNumber.Name = "menu_NextNumber"
        Me.menu_NextNumber.Size = New System.Drawing.Size(174, 22)
        Me.menu_NextNumber.Text = "Next Number"
        '
        'menu_Renumber
        '
        Me.menu_Renumber.Name = "menu_Renumber"
        Me.menu_Renumber.Size = New System.Drawing.Size(174, 22)
        Me.menu_Renumber.Text = "Renumber"
        '
        'menu_Move
        '
        Me.menu_Move.Name = "menu_Move"
        Me.menu_Move.Size = New System.Drawing.Size(174, 22)
        Me.menu_Move.Text = "Move"
        '
        'menu_Delete
        '
        Me.menu_Delete.Name = "menu_Delete"
        Me.menu_Delete.Size = New System.Drawing.Size(174, 22)
        Me.menu_Delete.Text = "Delete"
        '
        'menu_Edit_Comments
        '
        Me.menu_Edit_Comments.Name = "menu_Edit_Comments"
        Me.menu_Edit_Comments.Size = New System.Drawing.Size(174, 22)
        Me.menu_Edit_Comments.Text = "Comments"
        '
        'menu_MultipleComments
        '
        Me.menu_MultipleComments.Name = "menu_MultipleComments"
        Me.menu_MultipleComments.Size = New System.Drawing.Size(174, 22)
        Me.menu_MultipleComments.Text = "Multiple Comments"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Sound, Me.menu_FastComputer, Me.MousetoPointinpixelsToolStripMenuItem, Me.menu_AsciiIONorthEast, Me.menu_AsciiIOEastNorth})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'menu_Sound
        '
        Me.menu_Sound.Name = "menu_Sound"
        Me.menu_Sound.Size = New System.Drawing.Size(221, 22)
        Me.menu_Sound.Text = "Sound"
        '
        'menu_FastComputer
        '
        Me.menu_FastComputer.Name = "menu_FastComputer"
        Me.menu_FastComputer.Size = New System.Drawing.Size(221, 22)
        Me.menu_FastComputer.Text = "Fast Computer"
        '
        'MousetoPointinpixelsToolStripMenuItem
        '
        Me.MousetoPointinpixelsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Mouse_to_Point})
        Me.MousetoPointinpixelsToolStripMenuItem.Name = "MousetoPointinpixelsToolStripMenuItem"
        Me.MousetoPointinpixelsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.MousetoPointinpixelsToolStripMenuItem.Text = "Mouse to Point in pixels"
        '
        'menu_Mouse_to_Point
        '
        Me.menu_Mouse_to_Point.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.menu_Mouse_to_Point.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
        Me.menu_Mouse_to_Point.Name = "menu_Mouse_to_Point"
        Me.menu_Mouse_to_Point.Size = New System.Drawing.Size(121, 21)
        '
        'menu_AsciiIONorthEast
        '
        Me.menu_AsciiIONorthEast.Name = "menu_AsciiIONorthEast"
        Me.menu_AsciiIONorthEast.Size = New System.Drawing.Size(221, 22)
        Me.menu_AsciiIONorthEast.Text = "Ascii IO #, North, East, Elev"
        '
        'menu_AsciiIOEastNorth
        '
        Me.menu_AsciiIOEastNorth.Name = "menu_AsciiIOEastNorth"
        Me.menu_AsciiIOEastNorth.Size = New System.Drawing.Size(221, 22)
        Me.menu_AsciiIOEastNorth.Text = "Ascii IO #, East, North, Elev"
        '
        'menu_ClearFileList
        '
        Me.menu_ClearFileList.Name = "menu_ClearFileList"
        Me.menu_ClearFileList.Size = New System.Drawing.Size(174, 22)
        Me.menu_ClearFileList.Text = "Clear file list"
        '
        'menu_COGO
        '
        Me.menu_COGO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Inverse, Me.menu_Point_Line, Me.menu_Point_Plane, Me.menu_M_Distance, Me.menu_Area, Me.menu_Angle, Me.menu_Intersection, Me.menu_Parallel, Me.menu_Point_2_Points, Me.menu_Point_at_Elevation, Me.menu_Point_at_interval, Me.menu_Point, Me.menu_Curve, Me.menu_Transverse, Me.menu_Rotate, Me.menu_TIN_Volume, Me.menu_Cut_Fill})
        Me.menu_COGO.Name = "menu_COGO"
        Me.menu_COGO.Size = New System.Drawing.Size(49, 20)
        Me.menu_COGO.Text = "&COGO"
        '
        'menu_Inverse
        '
        Me.menu_Inverse.Name = "menu_Inverse"
        Me.menu_Inverse.Size = New System.Drawing.Size(278, 22)
        Me.menu_Inverse.Text = "Inverse -  Point to Point"
        '
        'menu_Point_Line
        '
        Me.menu_Point_Line.Name = "menu_Point_Line"
        Me.menu_Point_Line.Size = New System.Drawing.Size(278, 22)
        Me.menu_Point_Line.Text = "Distance of Point to Line"
        '
        'menu_Point_Plane
        '
        Me.menu_Point_Plane.Name = "menu_Point_Plane"
        Me.menu_Point_Plane.Size = New System.Drawing.Size(278, 22)
        Me.menu_Point_Plane.Text = "Distance of Point to Plane"
        '
        'menu_M_Distance
        '
        Me.menu_M_Distance.Name = "menu_M_Distance"
        Me.menu_M_Distance.Size = New System.Drawing.Size(278, 22)
        Me.menu_M_Distance.Text = "Distance with mulitiple points"
        '
        'menu_Area
        '
        Me.menu_Area.Name = "menu_Area"
        Me.menu_Area.Size = New System.Drawing.Size(278, 22)
        Me.menu_Area.Text = "Area"
        '
        'menu_Angle
        '
        Me.menu_Angle.Name = "menu_Angle"
        Me.menu_Angle.Size = New System.Drawing.Size(278, 22)
        Me.menu_Angle.Text = "Angle - Vertex, Point, Point"
        '
        'menu_Intersection
        '
        Me.menu_Intersection.Name = "menu_Intersection"
        Me.menu_Intersection.Size = New System.Drawing.Size(278, 22)
        Me.menu_Intersection.Text = "Intersection"
        '
        'menu_Parallel
        '
        Me.menu_Parallel.Name = "menu_Parallel"
        Me.menu_Parallel.Size = New System.Drawing.Size(278, 22)
        Me.menu_Parallel.Text = "Parallel Line"
        '
        'menu_Point_2_Points
        '
        Me.menu_Point_2_Points.Name = "menu_Point_2_Points"
        Me.menu_Point_2_Points.Size = New System.Drawing.Size(278, 22)
        Me.menu_Point_2_Points.Text = "New Point - given distance from 2 points"
        '
        'menu_Point_at_Elevation
        '
        Me.menu_Point_at_Elevation.Name = "menu_Point_at_Elevation"
        Me.menu_Point_at_Elevation.Size = New System.Drawing.Size(278, 22)
        Me.menu_Point_at_Elevation.Text = "New Point on line - given elevation"
        '
        'menu_Point_at_interval
        '
        Me.menu_Point_at_interval.Name = "menu_Point_at_interval"
        Me.menu_Point_at_interval.Size = New System.Drawing.Size(278, 22)
        Me.menu_Point_at_interval.Text = "New Points on line - given an interval"
        '
        'menu_Point
        '
        Me.menu_Point.Name = "menu_Point"
        Me.menu_Point.Size = New System.Drawing.Size(278, 22)
        Me.menu_Point.Text = "Edit existing Point"
        '
        'menu_Curve
        '
        Me.menu_Curve.Name = "menu_Curve"
        Me.menu_Curve.Size = New System.Drawing.Size(278, 22)
        Me.menu_Curve.Text = "Curve"
        '
        'menu_Transverse
        '
        Me.menu_Transverse.Name = "menu_Transverse"
        Me.menu_Transverse.Size = New System.Drawing.Size(278, 22)
        Me.menu_Transverse.Text = "Transverse"
        '
        'menu_Rotate
        '
        Me.menu_Rotate.Name = "menu_Rotate"
        Me.menu_Rotate.Size = New System.Drawing.Size(278, 22)
        Me.menu_Rotate.Text = "Rotate / Translate"
        '
        'menu_TIN_Volume
        '
        Me.menu_TIN_Volume.Name = "menu_TIN_Volume"
        Me.menu_TIN_Volume.Size = New System.Drawing.Size(278, 22)
        Me.menu_TIN_Volume.Text = "TIN volume"
        '
        'menu_Cut_Fill
        '
        Me.menu_Cut_Fill.Name = "menu_Cut_Fill"
        Me.menu_Cut_Fill.Size = New System.Drawing.Size(278, 22)
        Me.menu_Cut_Fill.Text = "TIN Cut & Fill"
        '
        'menu_Annotate
        '
        Me.menu_Annotate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Dimension, Me.menu_AngleDimension, Me.menu_Dim_Text, Me.menu_North_Arrow})
        Me.menu_Annotate.Name = "menu_Annotate"
        Me.menu_Annotate.Size = New System.Drawing.Size(64, 20)
        Me.menu_Annotate.Text = "Annotate"
        '
        'menu_Dimension
        '
        Me.menu_Dimension.Name = "menu_Dimension"
        Me.menu_Dimension.Size = New System.Drawing.Size(163, 22)
        Me.menu_Dimension.Text = "Dimension"
        '
        'menu_AngleDimension
        '
        Me.menu_AngleDimension.Name = "menu_AngleDimension"
        Me.menu_AngleDimension.Size = New System.Drawing.Size(163, 22)
        Me.menu_AngleDimension.Text = "Angle Dimension"
        '
        'menu_Dim_Text
        '
        Me.menu_Dim_Text.Name = "menu_Dim_Text"
        Me.menu_Dim_Text.Size = New System.Drawing.Size(163, 22)
        Me.menu_Dim_Text.Text = "Text"
        '
        'menu_North_Arrow
        '
        Me.menu_North_Arrow.Name = "menu_North_Arrow"
        Me.menu_North_Arrow.Size = New System.Drawing.Size(163, 22)
        Me.menu_North_Arrow.Text = "North Arrow"
        '
        'menu_Solver
        '
        Me.menu_Solver.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Curve_Solver, Me.menu_Triangle_Solver, Me.menu_Plane_Solver, Me.menu_Angle_Solver})
        Me.menu_Solver.Name = "menu_Solver"
        Me.menu_Solver.Size = New System.Drawing.Size(49, 20)
        Me.menu_Solver.Text = "&Solver"
        '
        'menu_Curve_Solver
        '
        Me.menu_Curve_Solver.Name = "menu_Curve_Solver"
        Me.menu_Curve_Solver.Size = New System.Drawing.Size(174, 22)
        Me.menu_Curve_Solver.Text = "Curve"
        Me.menu_Curve_Solver.Visible = False
        '
        'menu_Triangle_Solver
        '
        Me.menu_Triangle_Solver.Name = "menu_Triangle_Solver"
        Me.menu_Triangle_Solver.Size = New System.Drawing.Size(174, 22)
        Me.menu_Triangle_Solver.Text = "Triangle"
        Me.menu_Triangle_Solver.Visible = False
        '
        'menu_Plane_Solver
        '
        Me.menu_Plane_Solver.Name = "menu_Plane_Solver"
        Me.menu_Plane_Solver.Size = New System.Drawing.Size(174, 22)
        Me.menu_Plane_Solver.Text = "Plane"
        Me.menu_Plane_Solver.Visible = False
        '
        'menu_Angle_Solver
        '
        Me.menu_Angle_Solver.Name = "menu_Angle_Solver"
        Me.menu_Angle_Solver.Size = New System.Drawing.Size(174, 22)
        Me.menu_Angle_Solver.Text = "Angle Conversions"
        '
        'menu_View
        '
        Me.menu_View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_TextView, Me.menu_AerialView, Me.menu_ProfileView, Me.menu_ContourView, Me.ToolStripSeparator4, Me.menu_Navigate, Me.menu_TreeView, Me.ToolStripSeparator5, Me.menu_JobEditor, Me.menu_FeatureEditor})
        Me.menu_View.Name = "menu_View"
        Me.menu_View.Size = New System.Drawing.Size(41, 20)
        Me.menu_View.Text = "&View"
        '
        'menu_TextView
        '
        Me.menu_TextView.Name = "menu_TextView"
        Me.menu_TextView.Size = New System.Drawing.Size(154, 22)
        Me.menu_TextView.Text = "Text"
        '
        'menu_AerialView
        '
        Me.menu_AerialView.Name = "menu_AerialView"
        Me.menu_AerialView.Size = New System.Drawing.Size(154, 22)
        Me.menu_AerialView.Text = "Aerial"
        '
        'menu_ProfileView
        '
        Me.menu_ProfileView.Name = "menu_ProfileView"
        Me.menu_ProfileView.Size = New System.Drawing.Size(154, 22)
        Me.menu_ProfileView.Text = "Profile"
        '
        'menu_ContourView
        '
        Me.menu_ContourView.Name = "menu_ContourView"
        Me.menu_ContourView.Size = New System.Drawing.Size(154, 22)
        Me.menu_ContourView.Text = "Contour"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(151, 6)
        '
        'menu_Navigate
        '
        Me.menu_Navigate.Checked = True
        Me.menu_Navigate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menu_Navigate.Name = "menu_Navigate"
        Me.menu_Navigate.Size = New System.Drawing.Size(154, 22)
        Me.menu_Navigate.Text = "Navigate"
        '
        'menu_TreeView
        '
        Me.menu_TreeView.Checked = True
        Me.menu_TreeView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menu_TreeView.Name = "menu_TreeView"
        Me.menu_TreeView.Size = New System.Drawing.Size(154, 22)
        Me.menu_TreeView.Text = "TreeView"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
