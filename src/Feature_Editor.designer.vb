Partial Class Feature_Editor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab_New = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.RB_Aerial = New System.Windows.Forms.RadioButton
        Me.RB_Profile_Station = New System.Windows.Forms.RadioButton
        Me.RB_Profile_Inverse = New System.Windows.Forms.RadioButton
        Me.RB_Profile_Plane = New System.Windows.Forms.RadioButton
        Me.Tab_Edit = New System.Windows.Forms.TabPage
        Me.RB_Box = New System.Windows.Forms.RadioButton
        Me.Button_Delete_Feature = New System.Windows.Forms.Button
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button_Edit_Default = New System.Windows.Forms.Button
        Me.Button_Break = New System.Windows.Forms.Button
        Me.RB_Curves = New System.Windows.Forms.RadioButton
        Me.ListView_Destination = New System.Windows.Forms.ListView
        Me.ListView_Source = New System.Windows.Forms.ListView
        Me.Button_Point_Down = New System.Windows.Forms.Button
        Me.Button_Point_Up = New System.Windows.Forms.Button
        Me.Button_Point_Remove = New System.Windows.Forms.Button
        Me.Button_Point_Add = New System.Windows.Forms.Button
        Me.RB_Selected = New System.Windows.Forms.RadioButton
        Me.RB_All = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CB_LineWidth = New System.Windows.Forms.ComboBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.CB_Closed_Boundry = New System.Windows.Forms.CheckBox
        Me.Button_Hatch = New System.Windows.Forms.Button
        Me.Button_New_from_Features = New System.Windows.Forms.Button
        Me.ListView_Boundrys = New System.Windows.Forms.ListView
        Me.Button_Color = New System.Windows.Forms.Button
        Me.Button_Delete_Boundary = New System.Windows.Forms.Button
        Me.Button_New_from_Points = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button_SetPlane = New System.Windows.Forms.Button
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ListView_Features = New System.Windows.Forms.ListView
        Me.Tab_Terrain = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Button_ter_clear_rules = New System.Windows.Forms.Button
        Me.Button_ter_Perform_rules = New System.Windows.Forms.Button
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.RB_ter_rule_add = New System.Windows.Forms.RadioButton
        Me.RB_ter_rule_remove = New System.Windows.Forms.RadioButton
        Me.RB_ter_rule_append = New System.Windows.Forms.RadioButton
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.RB_ter_rule_dest = New System.Windows.Forms.RadioButton
        Me.RB_ter_rule_all = New System.Windows.Forms.RadioButton
        Me.Button_ter_filter = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.RB_ter_all = New System.Windows.Forms.RadioButton
        Me.RB_ter_selected = New System.Windows.Forms.RadioButton
        Me.RB_ter_box = New System.Windows.Forms.RadioButton
        Me.Button_terrain_default = New System.Windows.Forms.Button
        Me.Button_terrain_del = New System.Windows.Forms.Button
        Me.Button_terrain_add = New System.Windows.Forms.Button
        Me.Button_terrain_del_all = New System.Windows.Forms.Button
        Me.Button_terrain_add_all = New System.Windows.Forms.Button
        Me.ListView_terrain_source = New System.Windows.Forms.ListView
        Me.ListView_terrain_destination = New System.Windows.Forms.ListView
        Me.Button_terrain_delete = New System.Windows.Forms.Button
        Me.Button_terrain_new = New System.Windows.Forms.Button
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.ListView_terrain = New System.Windows.Forms.ListView
        Me.Label30 = New System.Windows.Forms.Label
        Me.Tab_TIN = New System.Windows.Forms.TabPage
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.ProgressBar6 = New System.Windows.Forms.ProgressBar
        Me.ProgressBar5 = New System.Windows.Forms.ProgressBar
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Button_trim = New System.Windows.Forms.Button
        Me.Button_trim_cancel = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Button_Boundary_Points = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.RB_TIN_all = New System.Windows.Forms.RadioButton
        Me.RB_TIN_selected = New System.Windows.Forms.RadioButton
        Me.RB_TIN_box = New System.Windows.Forms.RadioButton
        Me.Button_TIN_Default = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.CB_TIN_linewidth = New System.Windows.Forms.ComboBox
        Me.Button_TIN_color = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.Button_TIN_del = New System.Windows.Forms.Button
        Me.Button_TIN_add = New System.Windows.Forms.Button
        Me.Button_TIN_del_all = New System.Windows.Forms.Button
        Me.Button_TIN_add_all = New System.Windows.Forms.Button
        Me.Button_Filter = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RB_clear_append = New System.Windows.Forms.RadioButton
        Me.RB_remove = New System.Windows.Forms.RadioButton
        Me.RB_append = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.RB_start_bounded = New System.Windows.Forms.RadioButton
        Me.RB_start_destination = New System.Windows.Forms.RadioButton
        Me.RB_start_all = New System.Windows.Forms.RadioButton
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Button_clear_Rules = New System.Windows.Forms.Button
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Button_Rules = New System.Windows.Forms.Button
        Me.ListView_TIN_source = New System.Windows.Forms.ListView
        Me.ListView_TIN_destination = New System.Windows.Forms.ListView
        Me.Button_delete_TIN = New System.Windows.Forms.Button
        Me.Button_new_TIN = New System.Windows.Forms.Button
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.ListView_TIN = New System.Windows.Forms.ListView
        Me.Label16 = New System.Windows.Forms.Label
        Me.Tab_Curve = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.Button_Save_Curve_points = New System.Windows.Forms.Button
        Me.CB_Curve_points = New System.Windows.Forms.ComboBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar
        Me.Button_Remove_Curve_points = New System.Windows.Forms.Button
        Me.Label84 = New System.Windows.Forms.Label
        Me.CB_PI = New System.Windows.Forms.CheckBox
        Me.CB_PT = New System.Windows.Forms.CheckBox
        Me.CB_PC = New System.Windows.Forms.CheckBox
        Me.CB_Center = New System.Windows.Forms.CheckBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.ListView_Curve = New System.Windows.Forms.ListView
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.Button_Reset = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.Tab_New.SuspendLayout()
        Me.Tab_Edit.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Tab_Terrain.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Tab_TIN.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Tab_Curve.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_New)
        Me.TabControl1.Controls.Add(Me.Tab_Edit)
        Me.TabControl1.Controls.Add(Me.Tab_Terrain)
        Me.TabControl1.Controls.Add(Me.Tab_TIN)
        Me.TabControl1.Controls.Add(Me.Tab_Curve)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(611, 600)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_New
        '
        Me.Tab_New.Controls.Add(Me.Button1)
        Me.Tab_New.Controls.Add(Me.TextBox1)
        Me.Tab_New.Controls.Add(Me.RB_Aerial)
        Me.Tab_New.Controls.Add(Me.RB_Profile_Station)
        Me.Tab_New.Controls.Add(Me.RB_Profile_Inverse)
        Me.Tab_New.Controls.Add(Me.RB_Profile_Plane)
        Me.Tab_New.Location = New System.Drawing.Point(4, 22)
        Me.Tab_New.Name = "Tab_New"
        Me.Tab_New.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_New.Size = New System.Drawing.Size(603, 574)
        Me.Tab_New.TabIndex = 0
        Me.Tab_New.Text = "New Feature"
        Me.Tab_New.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(9, 170)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Continue"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(9, 126)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(171, 20)
        Me.TextBox1.TabIndex = 4
        '
        'RB_Aerial
        '
        Me.RB_Aerial.AutoSize = True
        Me.RB_Aerial.Location = New System.Drawing.Point(9, 79)
        Me.RB_Aerial.Name = "RB_Aerial"
        Me.RB_Aerial.Size = New System.Drawing.Size(51, 17)
        Me.RB_Aerial.TabIndex = 3
        Me.RB_Aerial.Text = "Aerial"
        Me.ToolTip1.SetToolTip(Me.RB_Aerial, "Lines or curves to be displayed in Aerial or Contour")
        '
        'RB_Profile_Station
        '
        Me.RB_Profile_Station.AutoSize = True
        Me.RB_Profile_Station.Location = New System.Drawing.Point(9, 55)
        Me.RB_Profile_Station.Name = "RB_Profile_Station"
        Me.RB_Profile_Station.Size = New System.Drawing.Size(116, 17)
        Me.RB_Profile_Station.TabIndex = 2
        Me.RB_Profile_Station.Text = "Profile - By Stations"
        Me.ToolTip1.SetToolTip(Me.RB_Profile_Station, "Multiple planes with each station defined by 2 points")
        '
        'RB_Profile_Inverse
        '
        Me.RB_Profile_Inverse.AutoSize = True
        Me.RB_Profile_Inverse.Location = New System.Drawing.Point(9, 31)
        Me.RB_Profile_Inverse.Name = "RB_Profile_Inverse"
        Me.RB_Profile_Inverse.Size = New System.Drawing.Size(162, 17)
        Me.RB_Profile_Inverse.TabIndex = 1
        Me.RB_Profile_Inverse.Text = "Profile - Stations from Inverse"
        Me.ToolTip1.SetToolTip(Me.RB_Profile_Inverse, "Multiple planes joined at their edges - defined by several points")
        '
        'RB_Profile_Plane
        '
        Me.RB_Profile_Plane.AutoSize = True
        Me.RB_Profile_Plane.Location = New System.Drawing.Point(9, 7)
        Me.RB_Profile_Plane.Name = "RB_Profile_Plane"
        Me.RB_Profile_Plane.Size = New System.Drawing.Size(175, 17)
        Me.RB_Profile_Plane.TabIndex = 0
        Me.RB_Profile_Plane.Text = "Profile - Points mapped to Plane"
        Me.ToolTip1.SetToolTip(Me.RB_Profile_Plane, "Single Plane defined by 2 points")
        '
        'Tab_Edit
        '
        Me.Tab_Edit.Controls.Add(Me.RB_Box)
        Me.Tab_Edit.Controls.Add(Me.Button_Delete_Feature)
        Me.Tab_Edit.Controls.Add(Me.ProgressBar2)
        Me.Tab_Edit.Controls.Add(Me.ProgressBar1)
        Me.Tab_Edit.Controls.Add(Me.Label15)
        Me.Tab_Edit.Controls.Add(Me.Label14)
        Me.Tab_Edit.Controls.Add(Me.Label13)
        Me.Tab_Edit.Controls.Add(Me.Label12)
        Me.Tab_Edit.Controls.Add(Me.Button_Edit_Default)
        Me.Tab_Edit.Controls.Add(Me.Button_Break)
        Me.Tab_Edit.Controls.Add(Me.RB_Curves)
        Me.Tab_Edit.Controls.Add(Me.ListView_Destination)
        Me.Tab_Edit.Controls.Add(Me.ListView_Source)
        Me.Tab_Edit.Controls.Add(Me.Button_Point_Down)
        Me.Tab_Edit.Controls.Add(Me.Button_Point_Up)
        Me.Tab_Edit.Controls.Add(Me.Button_Point_Remove)
        Me.Tab_Edit.Controls.Add(Me.Button_Point_Add)
        Me.Tab_Edit.Controls.Add(Me.RB_Selected)
        Me.Tab_Edit.Controls.Add(Me.RB_All)
        Me.Tab_Edit.Controls.Add(Me.GroupBox4)
        Me.Tab_Edit.Controls.Add(Me.GroupBox3)
        Me.Tab_Edit.Controls.Add(Me.TextBox6)
        Me.Tab_Edit.Controls.Add(Me.Label7)
        Me.Tab_Edit.Controls.Add(Me.GroupBox2)
        Me.Tab_Edit.Controls.Add(Me.GroupBox1)
        Me.Tab_Edit.Controls.Add(Me.ListView_Features)
        Me.Tab_Edit.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Edit.Name = "Tab_Edit"
        Me.Tab_Edit.Size = New System.Drawing.Size(603, 574)
        Me.Tab_Edit.TabIndex = 2
        Me.Tab_Edit.Text = "Edit Feature"
        Me.Tab_Edit.UseVisualStyleBackColor = True
        '
        'RB_Box
        '
        Me.RB_Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RB_Box.AutoSize = True
        Me.RB_Box.Location = New System.Drawing.Point(484, 525)
        Me.RB_Box.Name = "RB_Box"
        Me.RB_Box.Size = New System.Drawing.Size(75, 17)
        Me.RB_Box.TabIndex = 38
        Me.RB_Box.Text = "Box Points"
        '
        'Button_Delete_Feature
        '
        Me.Button_Delete_Feature.Location = New System.Drawing.Point(236, 126)
        Me.Button_Delete_Feature.Name = "Button_Delete_Feature"
        Me.Button_Delete_Feature.Size = New System.Drawing.Size(54, 20)
        Me.Button_Delete_Feature.TabIndex = 37
        Me.Button_Delete_Feature.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.Button_Delete_Feature, "Delete the selected Feature")
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(300, 6)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(121, 10)
        Me.ProgressBar2.TabIndex = 36
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(471, 6)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(121, 10)
        Me.ProgressBar1.TabIndex = 35
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(366, 520)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Label15"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(366, 493)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(299, 520)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Area"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(299, 494)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Perimeter"
        '
        'Button_Edit_Default
        '
        Me.Button_Edit_Default.Location = New System.Drawing.Point(-100, 518)
        Me.Button_Edit_Default.Name = "Button_Edit_Default"
        Me.Button_Edit_Default.Size = New System.Drawing.Size(75, 23)
        Me.Button_Edit_Default.TabIndex = 30
        Me.Button_Edit_Default.Text = "Default"
        '
        'Button_Break
        '
        Me.Button_Break.Location = New System.Drawing.Point(423, 247)
        Me.Button_Break.Name = "Button_Break"
        Me.Button_Break.Size = New System.Drawing.Size(46, 20)
        Me.Button_Break.TabIndex = 26
        Me.Button_Break.Text = "Break"
        Me.ToolTip1.SetToolTip(Me.Button_Break, "Insert a Line Break")
        '
        'RB_Curves
        '
        Me.RB_Curves.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RB_Curves.AutoSize = True
        Me.RB_Curves.Location = New System.Drawing.Point(484, 545)
        Me.RB_Curves.Name = "RB_Curves"
        Me.RB_Curves.Size = New System.Drawing.Size(58, 17)
        Me.RB_Curves.TabIndex = 29
        Me.RB_Curves.Text = "Curves"
        '
        'ListView_Destination
        '
        Me.ListView_Destination.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_Destination.HideSelection = False
        Me.ListView_Destination.Location = New System.Drawing.Point(300, 22)
        Me.ListView_Destination.Name = "ListView_Destination"
        Me.ListView_Destination.Size = New System.Drawing.Size(121, 457)
        Me.ListView_Destination.TabIndex = 21
        Me.ListView_Destination.UseCompatibleStateImageBehavior = False
        '
        'ListView_Source
        '
        Me.ListView_Source.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_Source.Location = New System.Drawing.Point(471, 22)
        Me.ListView_Source.Name = "ListView_Source"
        Me.ListView_Source.Size = New System.Drawing.Size(121, 457)
        Me.ListView_Source.TabIndex = 20
        Me.ListView_Source.UseCompatibleStateImageBehavior = False
        '
        'Button_Point_Down
        '
        Me.Button_Point_Down.Location = New System.Drawing.Point(423, 149)
        Me.Button_Point_Down.Name = "Button_Point_Down"
        Me.Button_Point_Down.Size = New System.Drawing.Size(46, 20)
        Me.Button_Point_Down.TabIndex = 25
        Me.Button_Point_Down.Text = "Down"
        Me.ToolTip1.SetToolTip(Me.Button_Point_Down, "Move the selected Destination Point Down")
        '
        'Button_Point_Up
        '
        Me.Button_Point_Up.Location = New System.Drawing.Point(423, 123)
        Me.Button_Point_Up.Name = "Button_Point_Up"
        Me.Button_Point_Up.Size = New System.Drawing.Size(46, 20)
        Me.Button_Point_Up.TabIndex = 24
        Me.Button_Point_Up.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.Button_Point_Up, "Move the selected Destination Point Up")
        '
        'Button_Point_Remove
        '
        Me.Button_Point_Remove.Location = New System.Drawing.Point(423, 97)
        Me.Button_Point_Remove.Name = "Button_Point_Remove"
        Me.Button_Point_Remove.Size = New System.Drawing.Size(46, 20)
        Me.Button_Point_Remove.TabIndex = 23
        Me.Button_Point_Remove.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.Button_Point_Remove, "Delete the selected Destination Points")
        '
        'Button_Point_Add
        '
        Me.Button_Point_Add.Location = New System.Drawing.Point(423, 71)
        Me.Button_Point_Add.Name = "Button_Point_Add"
        Me.Button_Point_Add.Size = New System.Drawing.Size(46, 20)
        Me.Button_Point_Add.TabIndex = 22
        Me.Button_Point_Add.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.Button_Point_Add, "Add the selected Source Points")
        '
        'RB_Selected
        '
        Me.RB_Selected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RB_Selected.AutoSize = True
        Me.RB_Selected.Location = New System.Drawing.Point(484, 505)
        Me.RB_Selected.Name = "RB_Selected"
        Me.RB_Selected.Size = New System.Drawing.Size(99, 17)
        Me.RB_Selected.TabIndex = 28
        Me.RB_Selected.Text = "Selected Points"
        '
        'RB_All
        '
        Me.RB_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RB_All.AutoSize = True
        Me.RB_All.Checked = True
        Me.RB_All.Location = New System.Drawing.Point(484, 485)
        Me.RB_All.Name = "RB_All"
        Me.RB_All.Size = New System.Drawing.Size(68, 17)
        Me.RB_All.TabIndex = 27
        Me.RB_All.TabStop = True
        Me.RB_All.Text = "All Points"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBox2)
        Me.GroupBox4.Controls.Add(Me.CB_LineWidth)
        Me.GroupBox4.Controls.Add(Me.TextBox9)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.CB_Closed_Boundry)
        Me.GroupBox4.Controls.Add(Me.Button_Hatch)
        Me.GroupBox4.Controls.Add(Me.Button_New_from_Features)
        Me.GroupBox4.Controls.Add(Me.ListView_Boundrys)
        Me.GroupBox4.Controls.Add(Me.Button_Color)
        Me.GroupBox4.Controls.Add(Me.Button_Delete_Boundary)
        Me.GroupBox4.Controls.Add(Me.Button_New_from_Points)
        Me.GroupBox4.Controls.Add(Me.TextBox7)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 308)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(281, 231)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Boundarys"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(129, 205)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(129, 17)
        Me.CheckBox2.TabIndex = 35
        Me.CheckBox2.Text = "Change all Boundarys"
        Me.ToolTip1.SetToolTip(Me.CheckBox2, "Change the Color, Hatch or Line Width for all Boundarys in this Feature")
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CB_LineWidth
        '
        Me.CB_LineWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_LineWidth.FormattingEnabled = True
        Me.CB_LineWidth.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.CB_LineWidth.Location = New System.Drawing.Point(212, 178)
        Me.CB_LineWidth.Name = "CB_LineWidth"
        Me.CB_LineWidth.Size = New System.Drawing.Size(60, 21)
        Me.CB_LineWidth.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.CB_LineWidth, "Select Boundary line width")
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(212, 205)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(60, 20)
        Me.TextBox9.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(128, 209)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Offset"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(128, 182)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Line Width"
        '
        'CB_Closed_Boundry
        '
        Me.CB_Closed_Boundry.AutoSize = True
        Me.CB_Closed_Boundry.Location = New System.Drawing.Point(169, 122)
        Me.CB_Closed_Boundry.Name = "CB_Closed_Boundry"
        Me.CB_Closed_Boundry.Size = New System.Drawing.Size(106, 17)
        Me.CB_Closed_Boundry.TabIndex = 13
        Me.CB_Closed_Boundry.Text = "Closed Boundary"
        Me.ToolTip1.SetToolTip(Me.CB_Closed_Boundry, "If Closed the area will be calculated and may be filled with a hatch pattern")
        '
        'Button_Hatch
        '
        Me.Button_Hatch.Location = New System.Drawing.Point(212, 151)
        Me.Button_Hatch.Name = "Button_Hatch"
        Me.Button_Hatch.Size = New System.Drawing.Size(60, 20)
        Me.Button_Hatch.TabIndex = 15
        Me.Button_Hatch.Text = "Hatch"
        Me.ToolTip1.SetToolTip(Me.Button_Hatch, "Select Boundary Hatch pattern")
        '
        'Button_New_from_Features
        '
        Me.Button_New_from_Features.Location = New System.Drawing.Point(6, 179)
        Me.Button_New_from_Features.Name = "Button_New_from_Features"
        Me.Button_New_from_Features.Size = New System.Drawing.Size(105, 20)
        Me.Button_New_from_Features.TabIndex = 11
        Me.Button_New_from_Features.Text = "Feature as Boundry"
        Me.ToolTip1.SetToolTip(Me.Button_New_from_Features, "Create a boundary of other features")
        '
        'ListView_Boundrys
        '
        Me.ListView_Boundrys.HideSelection = False
        Me.ListView_Boundrys.Location = New System.Drawing.Point(8, 19)
        Me.ListView_Boundrys.Name = "ListView_Boundrys"
        Me.ListView_Boundrys.Size = New System.Drawing.Size(264, 95)
        Me.ListView_Boundrys.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ListView_Boundrys, "Click the boundary  you want to edit")
        Me.ListView_Boundrys.UseCompatibleStateImageBehavior = False
        '
        'Button_Color
        '
        Me.Button_Color.Location = New System.Drawing.Point(129, 151)
        Me.Button_Color.Name = "Button_Color"
        Me.Button_Color.Size = New System.Drawing.Size(53, 20)
        Me.Button_Color.TabIndex = 14
        Me.Button_Color.Text = "Color"
        Me.ToolTip1.SetToolTip(Me.Button_Color, "Select Boundary color")
        '
        'Button_Delete_Boundary
        '
        Me.Button_Delete_Boundary.Location = New System.Drawing.Point(6, 205)
        Me.Button_Delete_Boundary.Name = "Button_Delete_Boundary"
        Me.Button_Delete_Boundary.Size = New System.Drawing.Size(54, 20)
        Me.Button_Delete_Boundary.TabIndex = 12
        Me.Button_Delete_Boundary.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.Button_Delete_Boundary, "Delete the selected Boundary")
        '
        'Button_New_from_Points
        '
        Me.Button_New_from_Points.Location = New System.Drawing.Point(6, 151)
        Me.Button_New_from_Points.Name = "Button_New_from_Points"
        Me.Button_New_from_Points.Size = New System.Drawing.Size(105, 20)
        Me.Button_New_from_Points.TabIndex = 10
        Me.Button_New_from_Points.Text = "New Boundary"
        Me.ToolTip1.SetToolTip(Me.Button_New_from_Points, "Create a new boundary")
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(48, 119)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(103, 20)
        Me.TextBox7.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.TextBox7, "Edit the selected Boundary Name")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Name"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Button_SetPlane)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 258)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(281, 43)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Groupbox3"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(81, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(0, 13)
        Me.Label9.TabIndex = 8
        '
        'Button_SetPlane
        '
        Me.Button_SetPlane.Location = New System.Drawing.Point(8, 16)
        Me.Button_SetPlane.Name = "Button_SetPlane"
        Me.Button_SetPlane.Size = New System.Drawing.Size(62, 21)
        Me.Button_SetPlane.TabIndex = 7
        Me.Button_SetPlane.Text = "Set Plane"
        Me.ToolTip1.SetToolTip(Me.Button_SetPlane, "Choose 2 points which determine the plane of a section")
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(60, 125)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(142, 20)
        Me.TextBox6.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextBox6, "Edit the selected Feature name")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(167, 147)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(123, 104)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Scale"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(65, 80)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(51, 20)
        Me.TextBox5.TabIndex = 6
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(65, 58)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(51, 20)
        Me.TextBox4.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 80)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Horizontal"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 62)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Vertical"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 40)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "One inch equals x feet"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 147)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(151, 104)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bounds"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(82, 80)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(63, 20)
        Me.TextBox3.TabIndex = 4
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(82, 59)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(63, 20)
        Me.TextBox2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 80)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Lower"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 62)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Upper"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 40)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Elevations on Vertical Axis"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 20)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(142, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Auto Bounds Calculation"
        '
        'ListView_Features
        '
        Me.ListView_Features.HideSelection = False
        Me.ListView_Features.Location = New System.Drawing.Point(9, 22)
        Me.ListView_Features.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ListView_Features.Name = "ListView_Features"
        Me.ListView_Features.Size = New System.Drawing.Size(281, 97)
        Me.ListView_Features.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ListView_Features, "Click the feature you want to edit")
        Me.ListView_Features.UseCompatibleStateImageBehavior = False
        '
        'Tab_Terrain
        '
        Me.Tab_Terrain.Controls.Add(Me.GroupBox11)
        Me.Tab_Terrain.Controls.Add(Me.Button_ter_filter)
        Me.Tab_Terrain.Controls.Add(Me.Label32)
        Me.Tab_Terrain.Controls.Add(Me.ProgressBar4)
        Me.Tab_Terrain.Controls.Add(Me.ProgressBar3)
        Me.Tab_Terrain.Controls.Add(Me.GroupBox10)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_default)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_del)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_add)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_del_all)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_add_all)
        Me.Tab_Terrain.Controls.Add(Me.ListView_terrain_source)
        Me.Tab_Terrain.Controls.Add(Me.ListView_terrain_destination)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_delete)
        Me.Tab_Terrain.Controls.Add(Me.Button_terrain_new)
        Me.Tab_Terrain.Controls.Add(Me.TextBox14)
        Me.Tab_Terrain.Controls.Add(Me.Label31)
        Me.Tab_Terrain.Controls.Add(Me.ListView_terrain)
        Me.Tab_Terrain.Controls.Add(Me.Label30)
        Me.Tab_Terrain.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Terrain.Name = "Tab_Terrain"
        Me.Tab_Terrain.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Terrain.Size = New System.Drawing.Size(603, 574)
        Me.Tab_Terrain.TabIndex = 1
        Me.Tab_Terrain.Text = "Terrain"
        Me.Tab_Terrain.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Button_ter_clear_rules)
        Me.GroupBox11.Controls.Add(Me.Button_ter_Perform_rules)
        Me.GroupBox11.Controls.Add(Me.GroupBox13)
        Me.GroupBox11.Controls.Add(Me.TextBox16)
        Me.GroupBox11.Controls.Add(Me.TextBox15)
        Me.GroupBox11.Controls.Add(Me.Label34)
        Me.GroupBox11.Controls.Add(Me.Label33)
        Me.GroupBox11.Controls.Add(Me.GroupBox12)
        Me.GroupBox11.Location = New System.Drawing.Point(11, 255)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(264, 311)
        Me.GroupBox11.TabIndex = 40
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Rules"
        '
        'Button_ter_clear_rules
        '
        Me.Button_ter_clear_rules.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_ter_clear_rules.Location = New System.Drawing.Point(6, 279)
        Me.Button_ter_clear_rules.Name = "Button_ter_clear_rules"
        Me.Button_ter_clear_rules.Size = New System.Drawing.Size(84, 23)
        Me.Button_ter_clear_rules.TabIndex = 27
        Me.Button_ter_clear_rules.Text = "Clear Rules"
        Me.Button_ter_clear_rules.UseVisualStyleBackColor = True
        '
        'Button_ter_Perform_rules
        '
        Me.Button_ter_Perform_rules.Location = New System.Drawing.Point(168, 279)
        Me.Button_ter_Perform_rules.Name = "Button_ter_Perform_rules"
        Me.Button_ter_Perform_rules.Size = New System.Drawing.Size(84, 23)
        Me.Button_ter_Perform_rules.TabIndex = 8
        Me.Button_ter_Perform_rules.Text = "Perform Rules"
        Me.Button_ter_Perform_rules.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.RB_ter_rule_add)
        Me.GroupBox13.Controls.Add(Me.RB_ter_rule_remove)
        Me.GroupBox13.Controls.Add(Me.RB_ter_rule_append)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 172)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(252, 86)
        Me.GroupBox13.TabIndex = 5
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "If point passes test"
        '
        'RB_ter_rule_add
        '
        Me.RB_ter_rule_add.AutoSize = True
        Me.RB_ter_rule_add.Location = New System.Drawing.Point(6, 43)
        Me.RB_ter_rule_add.Name = "RB_ter_rule_add"
        Me.RB_ter_rule_add.Size = New System.Drawing.Size(179, 17)
        Me.RB_ter_rule_add.TabIndex = 6
        Me.RB_ter_rule_add.TabStop = True
        Me.RB_ter_rule_add.Text = "Clear destination points then add"
        Me.RB_ter_rule_add.UseVisualStyleBackColor = True
        '
        'RB_ter_rule_remove
        '
        Me.RB_ter_rule_remove.AutoSize = True
        Me.RB_ter_rule_remove.Location = New System.Drawing.Point(6, 66)
        Me.RB_ter_rule_remove.Name = "RB_ter_rule_remove"
        Me.RB_ter_rule_remove.Size = New System.Drawing.Size(173, 17)
        Me.RB_ter_rule_remove.TabIndex = 7
        Me.RB_ter_rule_remove.TabStop = True
        Me.RB_ter_rule_remove.Text = "Remove from destination points"
        Me.RB_ter_rule_remove.UseVisualStyleBackColor = True
        '
        'RB_ter_rule_append
        '
        Me.RB_ter_rule_append.AutoSize = True
        Me.RB_ter_rule_append.Location = New System.Drawing.Point(6, 19)
        Me.RB_ter_rule_append.Name = "RB_ter_rule_append"
        Me.RB_ter_rule_append.Size = New System.Drawing.Size(188, 17)
        Me.RB_ter_rule_append.TabIndex = 5
        Me.RB_ter_rule_append.TabStop = True
        Me.RB_ter_rule_append.Text = "Add that point to destination points"
        Me.RB_ter_rule_append.UseVisualStyleBackColor = True
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(184, 132)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(68, 20)
        Me.TextBox16.TabIndex = 4
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(184, 104)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(68, 20)
        Me.TextBox15.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(9, 139)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(119, 13)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "Test for this in comment"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(9, 111)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(108, 13)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Test for this elevation"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.RB_ter_rule_dest)
        Me.GroupBox12.Controls.Add(Me.RB_ter_rule_all)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(252, 42)
        Me.GroupBox12.TabIndex = 0
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Start with"
        '
        'RB_ter_rule_dest
        '
        Me.RB_ter_rule_dest.AutoSize = True
        Me.RB_ter_rule_dest.Location = New System.Drawing.Point(131, 19)
        Me.RB_ter_rule_dest.Name = "RB_ter_rule_dest"
        Me.RB_ter_rule_dest.Size = New System.Drawing.Size(110, 17)
        Me.RB_ter_rule_dest.TabIndex = 2
        Me.RB_ter_rule_dest.TabStop = True
        Me.RB_ter_rule_dest.Text = "Destination Points"
        Me.RB_ter_rule_dest.UseVisualStyleBackColor = True
        '
        'RB_ter_rule_all
        '
        Me.RB_ter_rule_all.AutoSize = True
        Me.RB_ter_rule_all.Location = New System.Drawing.Point(6, 19)
        Me.RB_ter_rule_all.Name = "RB_ter_rule_all"
        Me.RB_ter_rule_all.Size = New System.Drawing.Size(68, 17)
        Me.RB_ter_rule_all.TabIndex = 1
        Me.RB_ter_rule_all.TabStop = True
        Me.RB_ter_rule_all.Text = "All Points"
        Me.RB_ter_rule_all.UseVisualStyleBackColor = True
        '
        'Button_ter_filter
        '
        Me.Button_ter_filter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_ter_filter.Location = New System.Drawing.Point(293, 490)
        Me.Button_ter_filter.Name = "Button_ter_filter"
        Me.Button_ter_filter.Size = New System.Drawing.Size(121, 23)
        Me.Button_ter_filter.TabIndex = 39
        Me.Button_ter_filter.Text = "Filter Points with Rules"
        Me.Button_ter_filter.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 20)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(250, 13)
        Me.Label32.TabIndex = 38
        Me.Label32.Text = "this allows you to control the ""clutter"" on the display"
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(293, 15)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(121, 10)
        Me.ProgressBar4.TabIndex = 37
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(469, 15)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(121, 10)
        Me.ProgressBar3.TabIndex = 36
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.RB_ter_all)
        Me.GroupBox10.Controls.Add(Me.RB_ter_selected)
        Me.GroupBox10.Controls.Add(Me.RB_ter_box)
        Me.GroupBox10.Location = New System.Drawing.Point(469, 480)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(121, 86)
        Me.GroupBox10.TabIndex = 27
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Source Points"
        '
        'RB_ter_all
        '
        Me.RB_ter_all.AutoSize = True
        Me.RB_ter_all.Checked = True
        Me.RB_ter_all.Location = New System.Drawing.Point(6, 16)
        Me.RB_ter_all.Name = "RB_ter_all"
        Me.RB_ter_all.Size = New System.Drawing.Size(68, 17)
        Me.RB_ter_all.TabIndex = 0
        Me.RB_ter_all.TabStop = True
        Me.RB_ter_all.Text = "All Points"
        Me.RB_ter_all.UseVisualStyleBackColor = True
        '
        'RB_ter_selected
        '
        Me.RB_ter_selected.AutoSize = True
        Me.RB_ter_selected.Location = New System.Drawing.Point(6, 37)
        Me.RB_ter_selected.Name = "RB_ter_selected"
        Me.RB_ter_selected.Size = New System.Drawing.Size(99, 17)
        Me.RB_ter_selected.TabIndex = 1
        Me.RB_ter_selected.TabStop = True
        Me.RB_ter_selected.Text = "Selected Points"
        Me.RB_ter_selected.UseVisualStyleBackColor = True
        '
        'RB_ter_box
        '
        Me.RB_ter_box.AutoSize = True
        Me.RB_ter_box.Location = New System.Drawing.Point(6, 60)
        Me.RB_ter_box.Name = "RB_ter_box"
        Me.RB_ter_box.Size = New System.Drawing.Size(75, 17)
        Me.RB_ter_box.TabIndex = 2
        Me.RB_ter_box.TabStop = True
        Me.RB_ter_box.Text = "Box Points"
        Me.RB_ter_box.UseVisualStyleBackColor = True
        '
        'Button_terrain_default
        '
        Me.Button_terrain_default.Location = New System.Drawing.Point(-100, 446)
        Me.Button_terrain_default.Name = "Button_terrain_default"
        Me.Button_terrain_default.Size = New System.Drawing.Size(75, 23)
        Me.Button_terrain_default.TabIndex = 26
        Me.Button_terrain_default.Text = "Default"
        Me.Button_terrain_default.UseVisualStyleBackColor = True
        '
        'Button_terrain_del
        '
        Me.Button_terrain_del.Location = New System.Drawing.Point(418, 293)
        Me.Button_terrain_del.Name = "Button_terrain_del"
        Me.Button_terrain_del.Size = New System.Drawing.Size(48, 23)
        Me.Button_terrain_del.TabIndex = 24
        Me.Button_terrain_del.Text = "Delete"
        Me.Button_terrain_del.UseVisualStyleBackColor = True
        '
        'Button_terrain_add
        '
        Me.Button_terrain_add.Location = New System.Drawing.Point(418, 264)
        Me.Button_terrain_add.Name = "Button_terrain_add"
        Me.Button_terrain_add.Size = New System.Drawing.Size(48, 23)
        Me.Button_terrain_add.TabIndex = 23
        Me.Button_terrain_add.Text = "Add"
        Me.Button_terrain_add.UseVisualStyleBackColor = True
        '
        'Button_terrain_del_all
        '
        Me.Button_terrain_del_all.Location = New System.Drawing.Point(418, 193)
        Me.Button_terrain_del_all.Name = "Button_terrain_del_all"
        Me.Button_terrain_del_all.Size = New System.Drawing.Size(48, 23)
        Me.Button_terrain_del_all.TabIndex = 22
        Me.Button_terrain_del_all.Text = "Del all"
        Me.Button_terrain_del_all.UseVisualStyleBackColor = True
        '
        'Button_terrain_add_all
        '
        Me.Button_terrain_add_all.Location = New System.Drawing.Point(418, 164)
        Me.Button_terrain_add_all.Name = "Button_terrain_add_all"
        Me.Button_terrain_add_all.Size = New System.Drawing.Size(48, 23)
        Me.Button_terrain_add_all.TabIndex = 21
        Me.Button_terrain_add_all.Text = "Add all"
        Me.Button_terrain_add_all.UseVisualStyleBackColor = True
        '
        'ListView_terrain_source
        '
        Me.ListView_terrain_source.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_terrain_source.Location = New System.Drawing.Point(469, 37)
        Me.ListView_terrain_source.Name = "ListView_terrain_source"
        Me.ListView_terrain_source.Size = New System.Drawing.Size(121, 431)
        Me.ListView_terrain_source.TabIndex = 25
        Me.ListView_terrain_source.UseCompatibleStateImageBehavior = False
        '
        'ListView_terrain_destination
        '
        Me.ListView_terrain_destination.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_terrain_destination.HideSelection = False
        Me.ListView_terrain_destination.Location = New System.Drawing.Point(293, 37)
        Me.ListView_terrain_destination.Name = "ListView_terrain_destination"
        Me.ListView_terrain_destination.Size = New System.Drawing.Size(121, 431)
        Me.ListView_terrain_destination.TabIndex = 20
        Me.ListView_terrain_destination.UseCompatibleStateImageBehavior = False
        '
        'Button_terrain_delete
        '
        Me.Button_terrain_delete.Location = New System.Drawing.Point(11, 208)
        Me.Button_terrain_delete.Name = "Button_terrain_delete"
        Me.Button_terrain_delete.Size = New System.Drawing.Size(59, 23)
        Me.Button_terrain_delete.TabIndex = 6
        Me.Button_terrain_delete.Text = "Delete"
        Me.Button_terrain_delete.UseVisualStyleBackColor = True
        '
        'Button_terrain_new
        '
        Me.Button_terrain_new.Location = New System.Drawing.Point(11, 179)
        Me.Button_terrain_new.Name = "Button_terrain_new"
        Me.Button_terrain_new.Size = New System.Drawing.Size(59, 23)
        Me.Button_terrain_new.TabIndex = 5
        Me.Button_terrain_new.Text = "New"
        Me.Button_terrain_new.UseVisualStyleBackColor = True
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(49, 142)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(226, 20)
        Me.TextBox14.TabIndex = 4
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(8, 145)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 13)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "Name"
        '
        'ListView_terrain
        '
        Me.ListView_terrain.HideSelection = False
        Me.ListView_terrain.Location = New System.Drawing.Point(11, 38)
        Me.ListView_terrain.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ListView_terrain.Name = "ListView_terrain"
        Me.ListView_terrain.Size = New System.Drawing.Size(264, 97)
        Me.ListView_terrain.TabIndex = 2
        Me.ListView_terrain.UseCompatibleStateImageBehavior = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 3)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(192, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Terrain Points can be visible or invisible"
        '
        'Tab_TIN
        '
        Me.Tab_TIN.Controls.Add(Me.GroupBox19)
        Me.Tab_TIN.Controls.Add(Me.ProgressBar6)
        Me.Tab_TIN.Controls.Add(Me.ProgressBar5)
        Me.Tab_TIN.Controls.Add(Me.GroupBox9)
        Me.Tab_TIN.Controls.Add(Me.Button_Boundary_Points)
        Me.Tab_TIN.Controls.Add(Me.GroupBox8)
        Me.Tab_TIN.Controls.Add(Me.Button_TIN_Default)
        Me.Tab_TIN.Controls.Add(Me.Label19)
        Me.Tab_TIN.Controls.Add(Me.CB_TIN_linewidth)
        Me.Tab_TIN.Controls.Add(Me.Button_TIN_color)
        Me.Tab_TIN.Controls.Add(Me.Label18)
        Me.Tab_TIN.Controls.Add(Me.Button_TIN_del)
        Me.Tab_TIN.Controls.Add(Me.Button_TIN_add)
        Me.Tab_TIN.Controls.Add(Me.Button_TIN_del_all)
        Me.Tab_TIN.Controls.Add(Me.Button_TIN_add_all)
        Me.Tab_TIN.Controls.Add(Me.Button_Filter)
        Me.Tab_TIN.Controls.Add(Me.GroupBox5)
        Me.Tab_TIN.Controls.Add(Me.ListView_TIN_source)
        Me.Tab_TIN.Controls.Add(Me.ListView_TIN_destination)
        Me.Tab_TIN.Controls.Add(Me.Button_delete_TIN)
        Me.Tab_TIN.Controls.Add(Me.Button_new_TIN)
        Me.Tab_TIN.Controls.Add(Me.TextBox8)
        Me.Tab_TIN.Controls.Add(Me.Label17)
        Me.Tab_TIN.Controls.Add(Me.ListView_TIN)
        Me.Tab_TIN.Controls.Add(Me.Label16)
        Me.Tab_TIN.Location = New System.Drawing.Point(4, 22)
        Me.Tab_TIN.Name = "Tab_TIN"
        Me.Tab_TIN.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_TIN.Size = New System.Drawing.Size(603, 574)
        Me.Tab_TIN.TabIndex = 5
        Me.Tab_TIN.Text = "TIN"
        Me.Tab_TIN.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Location = New System.Drawing.Point(965, 147)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox19.TabIndex = 40
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "GroupBox19"
        '
        'ProgressBar6
        '
        Me.ProgressBar6.Location = New System.Drawing.Point(293, 12)
        Me.ProgressBar6.Name = "ProgressBar6"
        Me.ProgressBar6.Size = New System.Drawing.Size(121, 10)
        Me.ProgressBar6.TabIndex = 39
        '
        'ProgressBar5
        '
        Me.ProgressBar5.Location = New System.Drawing.Point(469, 12)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(121, 10)
        Me.ProgressBar5.TabIndex = 38
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Button_Reset)
        Me.GroupBox9.Controls.Add(Me.Button_trim)
        Me.GroupBox9.Controls.Add(Me.Button_trim_cancel)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.Label25)
        Me.GroupBox9.Controls.Add(Me.Label24)
        Me.GroupBox9.Location = New System.Drawing.Point(1000, 147)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(264, 222)
        Me.GroupBox9.TabIndex = 4
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "GroupBox9"
        '
        'Button_trim
        '
        Me.Button_trim.Location = New System.Drawing.Point(153, 184)
        Me.Button_trim.Name = "Button_trim"
        Me.Button_trim.Size = New System.Drawing.Size(99, 23)
        Me.Button_trim.TabIndex = 7
        Me.Button_trim.Text = "Trim Triangles"
        Me.Button_trim.UseVisualStyleBackColor = True
        '
        'Button_trim_cancel
        '
        Me.Button_trim_cancel.Location = New System.Drawing.Point(9, 184)
        Me.Button_trim_cancel.Name = "Button_trim_cancel"
        Me.Button_trim_cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_trim_cancel.TabIndex = 6
        Me.Button_trim_cancel.Text = "Cancel"
        Me.Button_trim_cancel.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 123)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(169, 13)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "and see if there are extra triangles."
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 102)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(238, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "I suggest that you turn on TIN's in Countour View"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(11, 79)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(218, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "triangles are on the ""inside"" of some corners."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(11, 59)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(230, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "than are needed in the calculations.  The extra "
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(11, 40)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(227, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "the possibility that more triangles are generated"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(11, 21)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(227, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "If a TIN is used in a volume calculation there is"
        '
        'Button_Boundary_Points
        '
        Me.Button_Boundary_Points.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Boundary_Points.Location = New System.Drawing.Point(293, 505)
        Me.Button_Boundary_Points.Name = "Button_Boundary_Points"
        Me.Button_Boundary_Points.Size = New System.Drawing.Size(121, 23)
        Me.Button_Boundary_Points.TabIndex = 23
        Me.Button_Boundary_Points.Text = "Edit Boundary Points"
        Me.Button_Boundary_Points.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.RB_TIN_all)
        Me.GroupBox8.Controls.Add(Me.RB_TIN_selected)
        Me.GroupBox8.Controls.Add(Me.RB_TIN_box)
        Me.GroupBox8.Location = New System.Drawing.Point(469, 480)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(121, 86)
        Me.GroupBox8.TabIndex = 22
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Source Points"
        '
        'RB_TIN_all
        '
        Me.RB_TIN_all.AutoSize = True
        Me.RB_TIN_all.Location = New System.Drawing.Point(6, 16)
        Me.RB_TIN_all.Name = "RB_TIN_all"
        Me.RB_TIN_all.Size = New System.Drawing.Size(68, 17)
        Me.RB_TIN_all.TabIndex = 0
        Me.RB_TIN_all.TabStop = True
        Me.RB_TIN_all.Text = "All Points"
        Me.RB_TIN_all.UseVisualStyleBackColor = True
        '
        'RB_TIN_selected
        '
        Me.RB_TIN_selected.AutoSize = True
        Me.RB_TIN_selected.Location = New System.Drawing.Point(6, 37)
        Me.RB_TIN_selected.Name = "RB_TIN_selected"
        Me.RB_TIN_selected.Size = New System.Drawing.Size(99, 17)
        Me.RB_TIN_selected.TabIndex = 1
        Me.RB_TIN_selected.TabStop = True
        Me.RB_TIN_selected.Text = "Selected Points"
        Me.RB_TIN_selected.UseVisualStyleBackColor = True
        '
        'RB_TIN_box
        '
        Me.RB_TIN_box.AutoSize = True
        Me.RB_TIN_box.Location = New System.Drawing.Point(6, 60)
        Me.RB_TIN_box.Name = "RB_TIN_box"
        Me.RB_TIN_box.Size = New System.Drawing.Size(75, 17)
        Me.RB_TIN_box.TabIndex = 2
        Me.RB_TIN_box.TabStop = True
        Me.RB_TIN_box.Text = "Box Points"
        Me.RB_TIN_box.UseVisualStyleBackColor = True
        '
        'Button_TIN_Default
        '
        Me.Button_TIN_Default.Location = New System.Drawing.Point(-100, 474)
        Me.Button_TIN_Default.Name = "Button_TIN_Default"
        Me.Button_TIN_Default.Size = New System.Drawing.Size(62, 23)
        Me.Button_TIN_Default.TabIndex = 21
        Me.Button_TIN_Default.Text = "Default"
        Me.Button_TIN_Default.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(152, 210)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(55, 13)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Line width"
        '
        'CB_TIN_linewidth
        '
        Me.CB_TIN_linewidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_TIN_linewidth.FormattingEnabled = True
        Me.CB_TIN_linewidth.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.CB_TIN_linewidth.Location = New System.Drawing.Point(213, 207)
        Me.CB_TIN_linewidth.Name = "CB_TIN_linewidth"
        Me.CB_TIN_linewidth.Size = New System.Drawing.Size(60, 21)
        Me.CB_TIN_linewidth.TabIndex = 19
        '
        'Button_TIN_color
        '
        Me.Button_TIN_color.Location = New System.Drawing.Point(94, 205)
        Me.Button_TIN_color.Name = "Button_TIN_color"
        Me.Button_TIN_color.Size = New System.Drawing.Size(47, 23)
        Me.Button_TIN_color.TabIndex = 18
        Me.Button_TIN_color.Text = "Color"
        Me.Button_TIN_color.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(91, 181)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(160, 13)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "If multiple contours are displayed"
        '
        'Button_TIN_del
        '
        Me.Button_TIN_del.Location = New System.Drawing.Point(418, 292)
        Me.Button_TIN_del.Name = "Button_TIN_del"
        Me.Button_TIN_del.Size = New System.Drawing.Size(48, 23)
        Me.Button_TIN_del.TabIndex = 6
        Me.Button_TIN_del.Text = "Delete"
        Me.Button_TIN_del.UseVisualStyleBackColor = True
        '
        'Button_TIN_add
        '
        Me.Button_TIN_add.Location = New System.Drawing.Point(418, 263)
        Me.Button_TIN_add.Name = "Button_TIN_add"
        Me.Button_TIN_add.Size = New System.Drawing.Size(48, 23)
        Me.Button_TIN_add.TabIndex = 5
        Me.Button_TIN_add.Text = "Add"
        Me.Button_TIN_add.UseVisualStyleBackColor = True
        '
        'Button_TIN_del_all
        '
        Me.Button_TIN_del_all.Location = New System.Drawing.Point(418, 192)
        Me.Button_TIN_del_all.Name = "Button_TIN_del_all"
        Me.Button_TIN_del_all.Size = New System.Drawing.Size(48, 23)
        Me.Button_TIN_del_all.TabIndex = 4
        Me.Button_TIN_del_all.Text = "Del all"
        Me.Button_TIN_del_all.UseVisualStyleBackColor = True
        '
        'Button_TIN_add_all
        '
        Me.Button_TIN_add_all.Location = New System.Drawing.Point(418, 163)
        Me.Button_TIN_add_all.Name = "Button_TIN_add_all"
        Me.Button_TIN_add_all.Size = New System.Drawing.Size(48, 23)
        Me.Button_TIN_add_all.TabIndex = 3
        Me.Button_TIN_add_all.Text = "Add all"
        Me.Button_TIN_add_all.UseVisualStyleBackColor = True
        '
        'Button_Filter
        '
        Me.Button_Filter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Filter.Location = New System.Drawing.Point(293, 537)
        Me.Button_Filter.Name = "Button_Filter"
        Me.Button_Filter.Size = New System.Drawing.Size(121, 23)
        Me.Button_Filter.TabIndex = 7
        Me.Button_Filter.Text = "Filter Points with Rules"
        Me.Button_Filter.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox13)
        Me.GroupBox5.Controls.Add(Me.TextBox12)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.GroupBox7)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.TextBox10)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Button_clear_Rules)
        Me.GroupBox5.Controls.Add(Me.TextBox11)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Button_Rules)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 247)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(264, 319)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "GroupBox5"
        Me.GroupBox5.Visible = False
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(184, 172)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(68, 20)
        Me.TextBox13.TabIndex = 4
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(184, 145)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(68, 20)
        Me.TextBox12.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 152)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(146, 13)
        Me.Label23.TabIndex = 26
        Me.Label23.Text = "Include points below this elev"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 97)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(148, 13)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "Include points above this elev"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RB_clear_append)
        Me.GroupBox7.Controls.Add(Me.RB_remove)
        Me.GroupBox7.Controls.Add(Me.RB_append)
        Me.GroupBox7.Location = New System.Drawing.Point(9, 198)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(243, 86)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "If point passes test"
        '
        'RB_clear_append
        '
        Me.RB_clear_append.AutoSize = True
        Me.RB_clear_append.Location = New System.Drawing.Point(6, 43)
        Me.RB_clear_append.Name = "RB_clear_append"
        Me.RB_clear_append.Size = New System.Drawing.Size(179, 17)
        Me.RB_clear_append.TabIndex = 1
        Me.RB_clear_append.TabStop = True
        Me.RB_clear_append.Text = "Clear destination points then add"
        Me.RB_clear_append.UseVisualStyleBackColor = True
        '
        'RB_remove
        '
        Me.RB_remove.AutoSize = True
        Me.RB_remove.Location = New System.Drawing.Point(6, 66)
        Me.RB_remove.Name = "RB_remove"
        Me.RB_remove.Size = New System.Drawing.Size(173, 17)
        Me.RB_remove.TabIndex = 2
        Me.RB_remove.TabStop = True
        Me.RB_remove.Text = "Remove from destination points"
        Me.RB_remove.UseVisualStyleBackColor = True
        '
        'RB_append
        '
        Me.RB_append.AutoSize = True
        Me.RB_append.Location = New System.Drawing.Point(6, 19)
        Me.RB_append.Name = "RB_append"
        Me.RB_append.Size = New System.Drawing.Size(188, 17)
        Me.RB_append.TabIndex = 0
        Me.RB_append.TabStop = True
        Me.RB_append.Text = "Add that point to destination points"
        Me.RB_append.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RB_start_bounded)
        Me.GroupBox6.Controls.Add(Me.RB_start_destination)
        Me.GroupBox6.Controls.Add(Me.RB_start_all)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 19)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(243, 65)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Start with"
        '
        'RB_start_bounded
        '
        Me.RB_start_bounded.AutoSize = True
        Me.RB_start_bounded.Location = New System.Drawing.Point(6, 42)
        Me.RB_start_bounded.Name = "RB_start_bounded"
        Me.RB_start_bounded.Size = New System.Drawing.Size(209, 17)
        Me.RB_start_bounded.TabIndex = 3
        Me.RB_start_bounded.TabStop = True
        Me.RB_start_bounded.Text = "All Points inside selected TIN boundary"
        Me.RB_start_bounded.UseVisualStyleBackColor = True
        '
        'RB_start_destination
        '
        Me.RB_start_destination.AutoSize = True
        Me.RB_start_destination.Location = New System.Drawing.Point(79, 19)
        Me.RB_start_destination.Name = "RB_start_destination"
        Me.RB_start_destination.Size = New System.Drawing.Size(110, 17)
        Me.RB_start_destination.TabIndex = 2
        Me.RB_start_destination.TabStop = True
        Me.RB_start_destination.Text = "Destination Points"
        Me.RB_start_destination.UseVisualStyleBackColor = True
        '
        'RB_start_all
        '
        Me.RB_start_all.AutoSize = True
        Me.RB_start_all.Location = New System.Drawing.Point(6, 19)
        Me.RB_start_all.Name = "RB_start_all"
        Me.RB_start_all.Size = New System.Drawing.Size(67, 17)
        Me.RB_start_all.TabIndex = 1
        Me.RB_start_all.TabStop = True
        Me.RB_start_all.Text = "All points"
        Me.RB_start_all.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(184, 90)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(68, 20)
        Me.TextBox10.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 125)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(147, 13)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Disregard points with this elev"
        '
        'Button_clear_Rules
        '
        Me.Button_clear_Rules.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_clear_Rules.Location = New System.Drawing.Point(6, 290)
        Me.Button_clear_Rules.Name = "Button_clear_Rules"
        Me.Button_clear_Rules.Size = New System.Drawing.Size(84, 23)
        Me.Button_clear_Rules.TabIndex = 7
        Me.Button_clear_Rules.Text = "Clear Rules"
        Me.Button_clear_Rules.UseVisualStyleBackColor = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(184, 118)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(68, 20)
        Me.TextBox11.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 175)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 13)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Test for this in Comment"
        '
        'Button_Rules
        '
        Me.Button_Rules.Location = New System.Drawing.Point(168, 290)
        Me.Button_Rules.Name = "Button_Rules"
        Me.Button_Rules.Size = New System.Drawing.Size(84, 23)
        Me.Button_Rules.TabIndex = 6
        Me.Button_Rules.Text = "Perform Rules"
        Me.Button_Rules.UseVisualStyleBackColor = True
        '
        'ListView_TIN_source
        '
        Me.ListView_TIN_source.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_TIN_source.Location = New System.Drawing.Point(469, 37)
        Me.ListView_TIN_source.Name = "ListView_TIN_source"
        Me.ListView_TIN_source.Size = New System.Drawing.Size(121, 431)
        Me.ListView_TIN_source.TabIndex = 7
        Me.ListView_TIN_source.UseCompatibleStateImageBehavior = False
        '
        'ListView_TIN_destination
        '
        Me.ListView_TIN_destination.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_TIN_destination.HideSelection = False
        Me.ListView_TIN_destination.Location = New System.Drawing.Point(293, 37)
        Me.ListView_TIN_destination.Name = "ListView_TIN_destination"
        Me.ListView_TIN_destination.Size = New System.Drawing.Size(121, 431)
        Me.ListView_TIN_destination.TabIndex = 19
        Me.ListView_TIN_destination.UseCompatibleStateImageBehavior = False
        '
        'Button_delete_TIN
        '
        Me.Button_delete_TIN.Location = New System.Drawing.Point(9, 205)
        Me.Button_delete_TIN.Name = "Button_delete_TIN"
        Me.Button_delete_TIN.Size = New System.Drawing.Size(59, 23)
        Me.Button_delete_TIN.TabIndex = 5
        Me.Button_delete_TIN.Text = "Delete"
        Me.Button_delete_TIN.UseVisualStyleBackColor = True
        '
        'Button_new_TIN
        '
        Me.Button_new_TIN.Location = New System.Drawing.Point(9, 176)
        Me.Button_new_TIN.Name = "Button_new_TIN"
        Me.Button_new_TIN.Size = New System.Drawing.Size(59, 23)
        Me.Button_new_TIN.TabIndex = 4
        Me.Button_new_TIN.Text = "New"
        Me.Button_new_TIN.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(47, 140)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(226, 20)
        Me.TextBox8.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 147)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Name"
        '
        'ListView_TIN
        '
        Me.ListView_TIN.HideSelection = False
        Me.ListView_TIN.Location = New System.Drawing.Point(9, 37)
        Me.ListView_TIN.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ListView_TIN.Name = "ListView_TIN"
        Me.ListView_TIN.Size = New System.Drawing.Size(264, 97)
        Me.ListView_TIN.TabIndex = 1
        Me.ListView_TIN.UseCompatibleStateImageBehavior = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(152, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Trianglulated Irregular Network"
        '
        'Tab_Curve
        '
        Me.Tab_Curve.Controls.Add(Me.GroupBox14)
        Me.Tab_Curve.Controls.Add(Me.Label36)
        Me.Tab_Curve.Controls.Add(Me.TextBox17)
        Me.Tab_Curve.Controls.Add(Me.Label35)
        Me.Tab_Curve.Controls.Add(Me.ListView_Curve)
        Me.Tab_Curve.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Curve.Name = "Tab_Curve"
        Me.Tab_Curve.Size = New System.Drawing.Size(603, 574)
        Me.Tab_Curve.TabIndex = 4
        Me.Tab_Curve.Text = "Curve"
        Me.Tab_Curve.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label88)
        Me.GroupBox14.Controls.Add(Me.Label87)
        Me.GroupBox14.Controls.Add(Me.Label86)
        Me.GroupBox14.Controls.Add(Me.Label85)
        Me.GroupBox14.Controls.Add(Me.GroupBox18)
        Me.GroupBox14.Controls.Add(Me.GroupBox17)
        Me.GroupBox14.Controls.Add(Me.CB_PI)
        Me.GroupBox14.Controls.Add(Me.CB_PT)
        Me.GroupBox14.Controls.Add(Me.CB_PC)
        Me.GroupBox14.Controls.Add(Me.CB_Center)
        Me.GroupBox14.Controls.Add(Me.Label83)
        Me.GroupBox14.Controls.Add(Me.Label82)
        Me.GroupBox14.Controls.Add(Me.Label81)
        Me.GroupBox14.Controls.Add(Me.Label77)
        Me.GroupBox14.Controls.Add(Me.Label78)
        Me.GroupBox14.Controls.Add(Me.Label79)
        Me.GroupBox14.Controls.Add(Me.Label80)
        Me.GroupBox14.Controls.Add(Me.Label76)
        Me.GroupBox14.Controls.Add(Me.Label72)
        Me.GroupBox14.Controls.Add(Me.Label73)
        Me.GroupBox14.Controls.Add(Me.Label74)
        Me.GroupBox14.Controls.Add(Me.Label75)
        Me.GroupBox14.Controls.Add(Me.Label57)
        Me.GroupBox14.Controls.Add(Me.Label53)
        Me.GroupBox14.Controls.Add(Me.Label54)
        Me.GroupBox14.Controls.Add(Me.Label55)
        Me.GroupBox14.Controls.Add(Me.Label56)
        Me.GroupBox14.Controls.Add(Me.Label43)
        Me.GroupBox14.Controls.Add(Me.Label42)
        Me.GroupBox14.Controls.Add(Me.Label41)
        Me.GroupBox14.Controls.Add(Me.Label40)
        Me.GroupBox14.Controls.Add(Me.Label39)
        Me.GroupBox14.Controls.Add(Me.Label38)
        Me.GroupBox14.Controls.Add(Me.Label37)
        Me.GroupBox14.Location = New System.Drawing.Point(308, 26)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(294, 524)
        Me.GroupBox14.TabIndex = 8
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Curve Properties"
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(167, 97)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(75, 13)
        Me.Label88.TabIndex = 33
        Me.Label88.Text = "Label88"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(167, 73)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(75, 13)
        Me.Label87.TabIndex = 32
        Me.Label87.Text = "Label87"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(19, 97)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(71, 13)
        Me.Label86.TabIndex = 31
        Me.Label86.Text = "Curve Length"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(19, 73)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(83, 13)
        Me.Label85.TabIndex = 30
        Me.Label85.Text = "Tangent Length"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Button_Save_Curve_points)
        Me.GroupBox18.Controls.Add(Me.CB_Curve_points)
        Me.GroupBox18.Location = New System.Drawing.Point(6, 433)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(282, 85)
        Me.GroupBox18.TabIndex = 29
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Add checked points plus"
        '
        'Button_Save_Curve_points
        '
        Me.Button_Save_Curve_points.Location = New System.Drawing.Point(9, 56)
        Me.Button_Save_Curve_points.Name = "Button_Save_Curve_points"
        Me.Button_Save_Curve_points.Size = New System.Drawing.Size(75, 23)
        Me.Button_Save_Curve_points.TabIndex = 31
        Me.Button_Save_Curve_points.Text = "Save"
        Me.Button_Save_Curve_points.UseVisualStyleBackColor = True
        '
        'CB_Curve_points
        '
        Me.CB_Curve_points.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Curve_points.FormattingEnabled = True
        Me.CB_Curve_points.Items.AddRange(New Object() {"No Points on Circumference", "Points every 30 degrees", "Points every 15 degrees", "Points every 5 degrees", "Points every 1 degree"})
        Me.CB_Curve_points.Location = New System.Drawing.Point(11, 19)
        Me.CB_Curve_points.Name = "CB_Curve_points"
        Me.CB_Curve_points.Size = New System.Drawing.Size(161, 21)
        Me.CB_Curve_points.TabIndex = 30
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.ProgressBar7)
        Me.GroupBox17.Controls.Add(Me.Button_Remove_Curve_points)
        Me.GroupBox17.Controls.Add(Me.Label84)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 363)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(282, 64)
        Me.GroupBox17.TabIndex = 28
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Remove"
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(104, 32)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(172, 23)
        Me.ProgressBar7.TabIndex = 30
        '
        'Button_Remove_Curve_points
        '
        Me.Button_Remove_Curve_points.Location = New System.Drawing.Point(8, 32)
        Me.Button_Remove_Curve_points.Name = "Button_Remove_Curve_points"
        Me.Button_Remove_Curve_points.Size = New System.Drawing.Size(75, 23)
        Me.Button_Remove_Curve_points.TabIndex = 29
        Me.Button_Remove_Curve_points.Text = "Remove"
        Me.Button_Remove_Curve_points.UseVisualStyleBackColor = True
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(6, 16)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(45, 13)
        Me.Label84.TabIndex = 28
        Me.Label84.Text = "Label84"
        '
        'CB_PI
        '
        Me.CB_PI.AutoSize = True
        Me.CB_PI.Location = New System.Drawing.Point(17, 331)
        Me.CB_PI.Name = "CB_PI"
        Me.CB_PI.Size = New System.Drawing.Size(61, 17)
        Me.CB_PI.TabIndex = 27
        Me.CB_PI.Text = "New PI"
        Me.CB_PI.UseVisualStyleBackColor = True
        '
        'CB_PT
        '
        Me.CB_PT.AutoSize = True
        Me.CB_PT.Location = New System.Drawing.Point(17, 275)
        Me.CB_PT.Name = "CB_PT"
        Me.CB_PT.Size = New System.Drawing.Size(65, 17)
        Me.CB_PT.TabIndex = 26
        Me.CB_PT.Text = "New PT"
        Me.CB_PT.UseVisualStyleBackColor = True
        '
        'CB_PC
        '
        Me.CB_PC.AutoSize = True
        Me.CB_PC.Location = New System.Drawing.Point(18, 221)
        Me.CB_PC.Name = "CB_PC"
        Me.CB_PC.Size = New System.Drawing.Size(65, 17)
        Me.CB_PC.TabIndex = 25
        Me.CB_PC.Text = "New PC"
        Me.CB_PC.UseVisualStyleBackColor = True
        '
        'CB_Center
        '
        Me.CB_Center.AutoSize = True
        Me.CB_Center.Location = New System.Drawing.Point(17, 168)
        Me.CB_Center.Name = "CB_Center"
        Me.CB_Center.Size = New System.Drawing.Size(82, 17)
        Me.CB_Center.TabIndex = 24
        Me.CB_Center.Text = "New Center"
        Me.CB_Center.UseVisualStyleBackColor = True
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(167, 47)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(75, 13)
        Me.Label83.TabIndex = 23
        Me.Label83.Text = "Label83"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(19, 47)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(40, 13)
        Me.Label82.TabIndex = 22
        Me.Label82.Text = "Radius"
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(163, 332)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(75, 16)
        Me.Label81.TabIndex = 21
        Me.Label81.Text = "Label81"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(163, 310)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(75, 13)
        Me.Label77.TabIndex = 20
        Me.Label77.Text = "Label77"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(117, 332)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(28, 13)
        Me.Label78.TabIndex = 19
        Me.Label78.Text = "East"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(117, 310)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(33, 13)
        Me.Label79.TabIndex = 18
        Me.Label79.Text = "North"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(14, 310)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(17, 13)
        Me.Label80.TabIndex = 17
        Me.Label80.Text = "PI"
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(163, 279)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(75, 17)
        Me.Label76.TabIndex = 16
        Me.Label76.Text = "Label76"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(163, 257)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(75, 13)
        Me.Label72.TabIndex = 15
        Me.Label72.Text = "Label72"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(117, 279)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(28, 13)
        Me.Label73.TabIndex = 14
        Me.Label73.Text = "East"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(117, 257)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(33, 13)
        Me.Label74.TabIndex = 13
        Me.Label74.Text = "North"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(15, 257)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(21, 13)
        Me.Label75.TabIndex = 12
        Me.Label75.Text = "PT"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(163, 225)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(75, 13)
        Me.Label57.TabIndex = 11
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(163, 203)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(75, 13)
        Me.Label53.TabIndex = 10
        Me.Label53.Text = "Label53"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(117, 225)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(28, 13)
        Me.Label54.TabIndex = 9
        Me.Label54.Text = "East"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(117, 203)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(33, 13)
        Me.Label55.TabIndex = 8
        Me.Label55.Text = "North"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(14, 203)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(21, 13)
        Me.Label56.TabIndex = 7
        Me.Label56.Text = "PC"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(167, 25)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(75, 13)
        Me.Label43.TabIndex = 6
        Me.Label43.Text = "Label43"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(19, 25)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(32, 13)
        Me.Label42.TabIndex = 5
        Me.Label42.Text = "Delta"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(163, 169)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(75, 13)
        Me.Label41.TabIndex = 4
        Me.Label41.Text = "Label41"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(163, 147)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(75, 13)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "Label40"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(117, 169)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(28, 13)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "East"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(117, 147)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(33, 13)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "North"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(15, 147)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(38, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Center"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(215, 13)
        Me.Label36.TabIndex = 7
        Me.Label36.Text = "Curves are created by using COGO - Curves"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(46, 136)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(226, 20)
        Me.TextBox17.TabIndex = 6
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(5, 139)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(35, 13)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "Name"
        '
        'ListView_Curve
        '
        Me.ListView_Curve.HideSelection = False
        Me.ListView_Curve.Location = New System.Drawing.Point(8, 26)
        Me.ListView_Curve.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ListView_Curve.Name = "ListView_Curve"
        Me.ListView_Curve.Size = New System.Drawing.Size(264, 97)
        Me.ListView_Curve.TabIndex = 2
        Me.ListView_Curve.UseCompatibleStateImageBehavior = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(184, 59)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(45, 13)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "Label44"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(184, 37)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(45, 13)
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "Label45"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(121, 59)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(28, 13)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "East"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label47)
        Me.GroupBox15.Controls.Add(Me.Label48)
        Me.GroupBox15.Controls.Add(Me.Label44)
        Me.GroupBox15.Controls.Add(Me.Label45)
        Me.GroupBox15.Controls.Add(Me.Label46)
        Me.GroupBox15.Controls.Add(Me.Label49)
        Me.GroupBox15.Controls.Add(Me.Label50)
        Me.GroupBox15.Location = New System.Drawing.Point(308, 26)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(263, 448)
        Me.GroupBox15.TabIndex = 8
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Curve Properties"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(151, 97)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(78, 13)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Label47"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(18, 97)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(32, 13)
        Me.Label48.TabIndex = 5
        Me.Label48.Text = "Delta"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(121, 37)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(33, 13)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "North"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(18, 37)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(38, 13)
        Me.Label50.TabIndex = 0
        Me.Label50.Text = "Center"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(8, 5)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(215, 13)
        Me.Label51.TabIndex = 7
        Me.Label51.Text = "Curves are created by using COGO - Curves"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(46, 136)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(226, 20)
        Me.TextBox18.TabIndex = 6
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(5, 139)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(35, 13)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Name"
        '
        'ListView1
        '
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(8, 26)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(264, 97)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(121, 152)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(33, 13)
        Me.Label58.TabIndex = 8
        Me.Label58.Text = "North"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(18, 152)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(21, 13)
        Me.Label59.TabIndex = 7
        Me.Label59.Text = "PC"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label60)
        Me.GroupBox16.Controls.Add(Me.Label61)
        Me.GroupBox16.Controls.Add(Me.Label62)
        Me.GroupBox16.Controls.Add(Me.Label58)
        Me.GroupBox16.Controls.Add(Me.Label59)
        Me.GroupBox16.Controls.Add(Me.Label63)
        Me.GroupBox16.Controls.Add(Me.Label64)
        Me.GroupBox16.Controls.Add(Me.Label65)
        Me.GroupBox16.Controls.Add(Me.Label66)
        Me.GroupBox16.Controls.Add(Me.Label67)
        Me.GroupBox16.Controls.Add(Me.Label68)
        Me.GroupBox16.Controls.Add(Me.Label69)
        Me.GroupBox16.Location = New System.Drawing.Point(308, 26)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(263, 448)
        Me.GroupBox16.TabIndex = 8
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Curve Properties"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(184, 174)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(45, 13)
        Me.Label60.TabIndex = 11
        Me.Label60.Text = "Label60"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(184, 152)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(45, 13)
        Me.Label61.TabIndex = 10
        Me.Label61.Text = "Label61"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(121, 174)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(28, 13)
        Me.Label62.TabIndex = 9
        Me.Label62.Text = "East"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(151, 97)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(78, 13)
        Me.Label63.TabIndex = 6
        Me.Label63.Text = "Label43"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(18, 97)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(32, 13)
        Me.Label64.TabIndex = 5
        Me.Label64.Text = "Delta"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(184, 59)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(45, 13)
        Me.Label65.TabIndex = 4
        Me.Label65.Text = "Label41"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(184, 37)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(45, 13)
        Me.Label66.TabIndex = 3
        Me.Label66.Text = "Label40"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(121, 59)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(28, 13)
        Me.Label67.TabIndex = 2
        Me.Label67.Text = "East"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(121, 37)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(33, 13)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "North"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(18, 37)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(38, 13)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "Center"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(8, 5)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(215, 13)
        Me.Label70.TabIndex = 7
        Me.Label70.Text = "Curves are created by using COGO - Curves"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(46, 136)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(226, 20)
        Me.TextBox19.TabIndex = 6
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(5, 139)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(35, 13)
        Me.Label71.TabIndex = 5
        Me.Label71.Text = "Name"
        '
        'ListView2
        '
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(8, 26)
        Me.ListView2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(264, 97)
        Me.ListView2.TabIndex = 2
        Me.ListView2.UseCompatibleStateImageBehavior = False
        '
        'Button_Reset
        '
        Me.Button_Reset.Location = New System.Drawing.Point(153, 155)
        Me.Button_Reset.Name = "Button_Reset"
        Me.Button_Reset.Size = New System.Drawing.Size(99, 23)
        Me.Button_Reset.TabIndex = 8
        Me.Button_Reset.Text = "Reset Triangles"
        Me.Button_Reset.UseVisualStyleBackColor = True
        '
        'Feature_Editor
        '
        Me.ClientSize = New System.Drawing.Size(611, 600)
        Me.Controls.Add(Me.TabControl1)
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpKeyword(Me, "Feature Editor")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.Name = "Feature_Editor"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Feature Editor"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_New.ResumeLayout(False)
        Me.Tab_New.PerformLayout()
        Me.Tab_Edit.ResumeLayout(False)
        Me.Tab_Edit.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Tab_Terrain.ResumeLayout(False)
        Me.Tab_Terrain.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.Tab_TIN.ResumeLayout(False)
        Me.Tab_TIN.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Tab_Curve.ResumeLayout(False)
        Me.Tab_Curve.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
