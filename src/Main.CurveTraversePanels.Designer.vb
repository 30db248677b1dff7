Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponentPart4()
        '
        'Label141
        '
        Me.Label141.TabIndex = 2
        Me.Label141.Text = "Label141"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(6, 37)
        Me.Label140.MaximumSize = New System.Drawing.Size(170, 0)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(51, 13)
        Me.Label140.TabIndex = 1
        Me.Label140.Text = "Label140"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(6, 19)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(47, 13)
        Me.Label139.TabIndex = 0
        Me.Label139.Text = "Point #1"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.GroupBox27)
        Me.GroupBox22.Controls.Add(Me.GroupBox26)
        Me.GroupBox22.Controls.Add(Me.GroupBox25)
        Me.GroupBox22.Controls.Add(Me.GroupBox24)
        Me.GroupBox22.Controls.Add(Me.GroupBox23)
        Me.GroupBox22.Controls.Add(Me.Curve_Center)
        Me.GroupBox22.Controls.Add(Me.Curve_PI_outside)
        Me.GroupBox22.Controls.Add(Me.Curve_PI)
        Me.GroupBox22.Controls.Add(Me.Curve_Left)
        Me.GroupBox22.Controls.Add(Me.Curve_Right)
        Me.GroupBox22.Location = New System.Drawing.Point(600, 31)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(173, 606)
        Me.GroupBox22.TabIndex = 105
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "GroupBox22"
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.TextBox18)
        Me.GroupBox27.Location = New System.Drawing.Point(6, 555)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(161, 45)
        Me.GroupBox27.TabIndex = 9
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "Name"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(7, 19)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(147, 20)
        Me.TextBox18.TabIndex = 14
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.CB_PI)
        Me.GroupBox26.Controls.Add(Me.CB_Center)
        Me.GroupBox26.Controls.Add(Me.CB_Degrees)
        Me.GroupBox26.Location = New System.Drawing.Point(6, 484)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(161, 65)
        Me.GroupBox26.TabIndex = 8
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Points"
        '
        'CB_PI
        '
        Me.CB_PI.AutoSize = True
        Me.CB_PI.Location = New System.Drawing.Point(89, 42)
        Me.CB_PI.Name = "CB_PI"
        Me.CB_PI.Size = New System.Drawing.Size(36, 17)
        Me.CB_PI.TabIndex = 13
        Me.CB_PI.Text = "PI"
        '
        'CB_Center
        '
        Me.CB_Center.AutoSize = True
        Me.CB_Center.Location = New System.Drawing.Point(13, 44)
        Me.CB_Center.Name = "CB_Center"
        Me.CB_Center.Size = New System.Drawing.Size(57, 17)
        Me.CB_Center.TabIndex = 12
        Me.CB_Center.Text = "Center"
        '
        'CB_Degrees
        '
        Me.CB_Degrees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Degrees.FormattingEnabled = True
        Me.CB_Degrees.Items.AddRange(New Object() {"No Points", "PC & PT", "Every 30 degrees", "Every 15 degrees", "Every 5 degrees", "Every degree"})
        Me.CB_Degrees.Location = New System.Drawing.Point(7, 19)
        Me.CB_Degrees.Name = "CB_Degrees"
        Me.CB_Degrees.Size = New System.Drawing.Size(121, 21)
        Me.CB_Degrees.TabIndex = 11
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Label121)
        Me.GroupBox25.Controls.Add(Me.Label120)
        Me.GroupBox25.Controls.Add(Me.Label119)
        Me.GroupBox25.Controls.Add(Me.Label118)
        Me.GroupBox25.Controls.Add(Me.Label117)
        Me.GroupBox25.Controls.Add(Me.Label116)
        Me.GroupBox25.Controls.Add(Me.Label115)
        Me.GroupBox25.Controls.Add(Me.Label114)
        Me.GroupBox25.Controls.Add(Me.Label113)
        Me.GroupBox25.Controls.Add(Me.Label112)
        Me.GroupBox25.Controls.Add(Me.Label111)
        Me.GroupBox25.Controls.Add(Me.Label110)
        Me.GroupBox25.Controls.Add(Me.Label109)
        Me.GroupBox25.Controls.Add(Me.Label108)
        Me.GroupBox25.Location = New System.Drawing.Point(6, 318)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(161, 160)
        Me.GroupBox25.TabIndex = 7
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Computed Curve Properties"
        '
        'Label121
        '
        Me.Label121.Location = New System.Drawing.Point(88, 144)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(67, 13)
        Me.Label121.TabIndex = 14
        Me.Label121.Text = "Label121"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label120
        '
        Me.Label120.Location = New System.Drawing.Point(89, 124)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(66, 13)
        Me.Label120.TabIndex = 13
        Me.Label120.Text = "Label120"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label119
        '
        Me.Label119.Location = New System.Drawing.Point(88, 104)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(67, 13)
        Me.Label119.TabIndex = 12
        Me.Label119.Text = "Label119"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label118
        '
        Me.Label118.Location = New System.Drawing.Point(88, 85)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(67, 13)
        Me.Label118.TabIndex = 11
        Me.Label118.Text = "Label118"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label117
        '
        Me.Label117.Location = New System.Drawing.Point(88, 63)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(67, 13)
        Me.Label117.TabIndex = 10
        Me.Label117.Text = "Label117"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label116
        '
        Me.Label116.Location = New System.Drawing.Point(88, 41)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(67, 13)
        Me.Label116.TabIndex = 9
        Me.Label116.Text = "Label116"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label115
        '
        Me.Label115.Location = New System.Drawing.Point(65, 22)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(90, 15)
        Me.Label115.TabIndex = 8
        Me.Label115.Text = "Label115"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(6, 143)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(60, 13)
        Me.Label114.TabIndex = 7
        Me.Label114.Text = "PI to Curve"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(6, 124)
        Me.Label113.Name = "Label113"
        Me.HelpProvider1.SetShowHelp(Me.Label113, True)
        Me.Label113.Size = New System.Drawing.Size(76, 13)
        Me.Label113.TabIndex = 6
        Me.Label113.Text = "Curvature/100"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(6, 104)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(65, 13)
        Me.Label112.TabIndex = 5
        Me.Label112.Text = "Cord Length"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(6, 85)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(71, 13)
        Me.Label111.TabIndex = 4
        Me.Label111.Text = "Curve Length"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(6, 63)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(83, 13)
        Me.Label110.TabIndex = 3
        Me.Label110.Text = "Tangent Length"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(6, 41)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(40, 13)
        Me.Label109.TabIndex = 2
        Me.Label109.Text = "Radius"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(6, 22)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(62, 13)
        Me.Label108.TabIndex = 1
        Me.Label108.Text = "Delta Angle"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Angletextbox_DA)
        Me.GroupBox24.Controls.Add(Me.TextBox17)
        Me.GroupBox24.Controls.Add(Me.TextBox16)
        Me.GroupBox24.Controls.Add(Me.TextBox15)
        Me.GroupBox24.Controls.Add(Me.TextBox14)
        Me.GroupBox24.Controls.Add(Me.Label107)
        Me.GroupBox24.Controls.Add(Me.Label106)
        Me.GroupBox24.Controls.Add(Me.Label105)
        Me.GroupBox24.Controls.Add(Me.Label104)
        Me.GroupBox24.Controls.Add(Me.Label103)
        Me.GroupBox24.Location = New System.Drawing.Point(6, 173)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(161, 139)
        Me.GroupBox24.TabIndex = 6
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "GroupBox24"
        '
        'Angletextbox_DA
        '
        Me.Angletextbox_DA.degree = 0.016666666666666666R
        Me.Angletextbox_DA.Location = New System.Drawing.Point(65, 15)
        Me.Angletextbox_DA.locked = False
        Me.Angletextbox_DA.Name = "Angletextbox_DA"
        Me.Angletextbox_DA.Size = New System.Drawing.Size(90, 18)
        Me.Angletextbox_DA.TabIndex = 6
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(65, 108)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(90, 20)
        Me.TextBox17.TabIndex = 10
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(65, 85)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(90, 20)
        Me.TextBox16.TabIndex = 9
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(65, 62)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(90, 20)
        Me.TextBox15.TabIndex = 8
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(65, 37)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(90, 20)
        Me.TextBox14.TabIndex = 7
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(6, 115)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(50, 13)
        Me.Label107.TabIndex = 4
        Me.Label107.Text = "Cord Len"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(6, 92)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(56, 13)
        Me.Label106.TabIndex = 3
        Me.Label106.Text = "Curve Len"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(6, 69)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(47, 13)
        Me.Label105.TabIndex = 2
        Me.Label105.Text = "Tangent"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(6, 44)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(40, 13)
        Me.Label104.TabIndex = 1
        Me.Label104.Text = "Radius"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(6, 23)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(32, 13)
        Me.Label103.TabIndex = 0
        Me.Label103.Text = "Delta"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Angletextbox_Start)
        Me.GroupBox23.Controls.Add(Me.Label102)
        Me.GroupBox23.Controls.Add(Me.Label101)
        Me.GroupBox23.Location = New System.Drawing.Point(6, 110)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(161, 59)
        Me.GroupBox23.TabIndex = 5
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "GroupBox23"
        '
        'Angletextbox_Start
        '
        Me.Angletextbox_Start.degree = 0.016666666666666666R
        Me.Angletextbox_Start.Location = New System.Drawing.Point(65, 30)
        Me.Angletextbox_Start.locked = False
        Me.Angletextbox_Start.Name = "Angletextbox_Start"
        Me.Angletextbox_Start.Size = New System.Drawing.Size(90, 18)
        Me.Angletextbox_Start.TabIndex = 5
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(6, 35)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(51, 13)
        Me.Label102.TabIndex = 1
        Me.Label102.Text = "Label102"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(6, 16)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(51, 13)
        Me.Label101.TabIndex = 0
        Me.Label101.Text = "Label101"
        '
        'Curve_Center
        '
        Me.Curve_Center.AutoSize = True
        Me.Curve_Center.Location = New System.Drawing.Point(6, 90)
        Me.Curve_Center.Name = "Curve_Center"
        Me.Curve_Center.Size = New System.Drawing.Size(99, 17)
        Me.Curve_Center.TabIndex = 4
        Me.Curve_Center.Text = "Curve at Center"
        '
        'Curve_PI_outside
        '
        Me.Curve_PI_outside.AutoSize = True
        Me.Curve_PI_outside.Location = New System.Drawing.Point(6, 72)
        Me.Curve_PI_outside.Name = "Curve_PI_outside"
        Me.Curve_PI_outside.Size = New System.Drawing.Size(123, 17)
        Me.Curve_PI_outside.TabIndex = 3
        Me.Curve_PI_outside.Text = "Curve at PI - Outside"
        '
        'Curve_PI
        '
        Me.Curve_PI.AutoSize = True
        Me.Curve_PI.Location = New System.Drawing.Point(6, 54)
        Me.Curve_PI.Name = "Curve_PI"
        Me.Curve_PI.Size = New System.Drawing.Size(78, 17)
        Me.Curve_PI.TabIndex = 2
        Me.Curve_PI.Text = "Curve at PI"
        '
        'Curve_Left
        '
        Me.Curve_Left.AutoSize = True
        Me.Curve_Left.Location = New System.Drawing.Point(6, 36)
        Me.Curve_Left.Name = "Curve_Left"
        Me.Curve_Left.Size = New System.Drawing.Size(112, 17)
        Me.Curve_Left.TabIndex = 1
        Me.Curve_Left.Text = "Left Curve on Line"
        '
        'Curve_Right
        '
        Me.Curve_Right.AutoSize = True
        Me.Curve_Right.Location = New System.Drawing.Point(6, 18)
        Me.Curve_Right.Name = "Curve_Right"
        Me.Curve_Right.Size = New System.Drawing.Size(119, 17)
        Me.Curve_Right.TabIndex = 0
        Me.Curve_Right.Text = "Right Curve on Line"
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.Label182)
        Me.GroupBox30.Controls.Add(Me.Label181)
        Me.GroupBox30.Controls.Add(Me.Label138)
        Me.GroupBox30.Controls.Add(Me.Label137)
        Me.GroupBox30.Controls.Add(Me.GroupBox31)
        Me.GroupBox30.Location = New System.Drawing.Point(600, 53)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(173, 188)
        Me.GroupBox30.TabIndex = 107
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "GroupBox30"
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(112, 160)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(51, 13)
        Me.Label182.TabIndex = 5
        Me.Label182.Text = "Label182"
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(3, 160)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(79, 13)
        Me.Label181.TabIndex = 4
        Me.Label181.Text = "Slope Distance"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(112, 130)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(51, 13)
        Me.Label138.TabIndex = 3
        Me.Label138.Text = "Label138"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(3, 130)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(49, 13)
        Me.Label137.TabIndex = 2
        Me.Label137.Text = "Distance"
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.RB_Mouse_M)
        Me.GroupBox31.Controls.Add(Me.RB_Points_M)
        Me.GroupBox31.Location = New System.Drawing.Point(6, 21)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(157, 78)
        Me.GroupBox31.TabIndex = 1
        Me.GroupBox31.TabStop = False
        Me.GroupBox31.Text = "Coordinates from"
        '
        'RB_Mouse_M
        '
        Me.RB_Mouse_M.AutoSize = True
        Me.RB_Mouse_M.Location = New System.Drawing.Point(6, 46)
        Me.RB_Mouse_M.Name = "RB_Mouse_M"
        Me.RB_Mouse_M.Size = New System.Drawing.Size(83, 17)
        Me.RB_Mouse_M.TabIndex = 1
        Me.RB_Mouse_M.Text = "Mouse Click"
        '
        'RB_Points_M
        '
        Me.RB_Points_M.AllowDrop = True
        Me.RB_Points_M.AutoSize = True
        Me.RB_Points_M.Location = New System.Drawing.Point(6, 23)
        Me.RB_Points_M.Name = "RB_Points_M"
        Me.RB_Points_M.Size = New System.Drawing.Size(54, 17)
        Me.RB_Points_M.TabIndex = 0
        Me.RB_Points_M.Text = "Points"
        '
        't_Save_Advance
        '
        Me.t_Save_Advance.Location = New System.Drawing.Point(600, 418)
        Me.t_Save_Advance.Name = "t_Save_Advance"
        Me.t_Save_Advance.Size = New System.Drawing.Size(163, 20)
        Me.t_Save_Advance.TabIndex = 104
        Me.t_Save_Advance.Text = "Save Point - Advance to New"
        '
        't_Save_Stay
        '
        Me.t_Save_Stay.Location = New System.Drawing.Point(600, 392)
        Me.t_Save_Stay.Name = "t_Save_Stay"
        Me.t_Save_Stay.Size = New System.Drawing.Size(163, 20)
        Me.t_Save_Stay.TabIndex = 103
        Me.t_Save_Stay.Text = "Save Point - Stay at Current"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.t_Button_for_focus)
        Me.GroupBox16.Controls.Add(Me.GroupBox21)
        Me.GroupBox16.Controls.Add(Me.GroupBox20)
        Me.GroupBox16.Controls.Add(Me.GroupBox18)
        Me.GroupBox16.Controls.Add(Me.GroupBox19)
        Me.GroupBox16.Controls.Add(Me.GroupBox17)
        Me.GroupBox16.Controls.Add(Me.Label97)
        Me.GroupBox16.Controls.Add(Me.Label96)
        Me.GroupBox16.Location = New System.Drawing.Point(1000, 38)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(173, 428)
        Me.GroupBox16.TabIndex = 102
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "GroupBox16"
        '
        't_Button_for_focus
        '
        Me.t_Button_for_focus.Location = New System.Drawing.Point(7, 399)
        Me.t_Button_for_focus.Name = "t_Button_for_focus"
        Me.t_Button_for_focus.Size = New System.Drawing.Size(53, 23)
        Me.t_Button_for_focus.TabIndex = 7
        Me.t_Button_for_focus.Text = "Focus"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.TextBox13)
        Me.GroupBox21.Location = New System.Drawing.Point(6, 330)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(160, 40)
        Me.GroupBox21.TabIndex = 6
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Comment"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(7, 15)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(147, 20)
        Me.TextBox13.TabIndex = 4
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.TextBox12)
        Me.GroupBox20.Location = New System.Drawing.Point(7, 289)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(160, 40)
        Me.GroupBox20.TabIndex = 5
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Elevation"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(7, 15)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(88, 20)
        Me.TextBox12.TabIndex = 4
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Angletextbox_fs)
        Me.GroupBox18.Controls.Add(Me.Label100)
        Me.GroupBox18.Controls.Add(Me.Label99)
        Me.GroupBox18.Controls.Add(Me.CB_Foresight)
        Me.GroupBox18.Location = New System.Drawing.Point(7, 120)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(160, 87)
        Me.GroupBox18.TabIndex = 3
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Foresight"
        '
        'Angletextbox_fs
        '
        Me.Angletextbox_fs.degree = 0.016666666666666666R
        Me.Angletextbox_fs.Location = New System.Drawing.Point(58, 46)
        Me.Angletextbox_fs.locked = False
        Me.Angletextbox_fs.Name = "Angletextbox_fs"
        Me.Angletextbox_fs.Size = New System.Drawing.Size(96, 16)
        Me.Angletextbox_fs.TabIndex = 4
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(5, 69)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(51, 13)
        Me.Label100.TabIndex = 3
        Me.Label100.Text = "Label100"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(6, 48)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(45, 13)
        Me.Label99.TabIndex = 2
        Me.Label99.Text = "Label99"
        '
        'CB_Foresight
        '
        Me.CB_Foresight.FormattingEnabled = True
        Me.CB_Foresight.Location = New System.Drawing.Point(6, 18)
        Me.CB_Foresight.Name = "CB_Foresight"
        Me.CB_Foresight.Size = New System.Drawing.Size(148, 21)
        Me.CB_Foresight.TabIndex = 1
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.TextBox11)
        Me.GroupBox19.Controls.Add(Me.CB_Distance)
        Me.GroupBox19.Location = New System.Drawing.Point(6, 211)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(160, 72)
        Me.GroupBox19.TabIndex = 4
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Distance from Occupied"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(6, 46)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(90, 20)
        Me.TextBox11.TabIndex = 3
        '
        'CB_Distance
        '
        Me.CB_Distance.FormattingEnabled = True
        Me.CB_Distance.Location = New System.Drawing.Point(6, 19)
        Me.CB_Distance.Name = "CB_Distance"
        Me.CB_Distance.Size = New System.Drawing.Size(148, 21)
        Me.CB_Distance.TabIndex = 2
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label98)
        Me.GroupBox17.Controls.Add(Me.Angletextbox_bs)
        Me.GroupBox17.Controls.Add(Me.CB_Backsight)
        Me.GroupBox17.Location = New System.Drawing.Point(7, 46)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(160, 68)
        Me.GroupBox17.TabIndex = 2
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Backsight"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(6, 46)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(45, 13)
        Me.Label98.TabIndex = 2
        Me.Label98.Text = "Label98"
        '
        'Angletextbox_bs
        '
        Me.Angletextbox_bs.degree = 0.016666666666666666R
        Me.Angletextbox_bs.Location = New System.Drawing.Point(58, 44)
        Me.Angletextbox_bs.locked = False
        Me.Angletextbox_bs.Name = "Angletextbox_bs"
        Me.Angletextbox_bs.Size = New System.Drawing.Size(96, 16)
        Me.Angletextbox_bs.TabIndex = 1
        '
        'CB_Backsight
        '
        Me.CB_Backsight.FormattingEnabled = True
        Me.CB_Backsight.Location = New System.Drawing.Point(6, 19)
        Me.CB_Backsight.Name = "CB_Backsight"
        Me.CB_Backsight.Size = New System.Drawing.Size(148, 21)
        Me.CB_Backsight.TabIndex = 0
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(6, 30)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(45, 13)
        Me.Label97.TabIndex = 1
        Me.Label97.Text = "Label97"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(5, 16)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(80, 13)
        Me.Label96.TabIndex = 0
        Me.Label96.Text = "Occupied Point"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.TextBox10)
        Me.GroupBox15.Controls.Add(Me.TextBox9)
        Me.GroupBox15.Controls.Add(Me.TextBox8)
        Me.GroupBox15.Controls.Add(Me.TextBox7)
        Me.GroupBox15.Controls.Add(Me.TextBox6)
        Me.GroupBox15.Controls.Add(Me.TextBox5)
        Me.GroupBox15.Controls.Add(Me.TextBox4)
        Me.GroupBox15.Controls.Add(Me.Label95)
        Me.GroupBox15.Controls.Add(Me.Label94)
        Me.GroupBox15.Controls.Add(Me.Label93)
        Me.GroupBox15.Controls.Add(Me.Label92)
        Me.GroupBox15.Controls.Add(Me.Label91)
        Me.GroupBox15.Controls.Add(Me.Label90)
        Me.GroupBox15.Controls.Add(Me.RB_New)
        Me.GroupBox15.Controls.Add(Me.RB_Delete)
        Me.GroupBox15.Controls.Add(Me.RB_Edit)
        Me.GroupBox15.Location = New System.Drawing.Point(600, 42)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(173, 267)
        Me.GroupBox15.TabIndex = 101
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "GroupBox15"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(7, 232)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(160, 20)
        Me.TextBox10.TabIndex = 16
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(67, 208)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        Me.TextBox9.TabIndex = 15
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(67, 185)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        Me.TextBox8.TabIndex = 14
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(67, 162)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 13
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(67, 139)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 12
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(67, 116)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 11
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(67, 92)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 10
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(6, 215)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(45, 13)
        Me.Label95.TabIndex = 8
        Me.Label95.Text = "Label95"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(6, 192)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(45, 13)
        Me.Label94.TabIndex = 7
        Me.Label94.Text = "Label94"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(6, 169)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(45, 13)
        Me.Label93.TabIndex = 6
        Me.Label93.Text = "Label93"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(6, 145)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(45, 13)
        Me.Label92.TabIndex = 5
        Me.Label92.Text = "Label92"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(5, 123)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(45, 13)
        Me.Label91.TabIndex = 4
        Me.Label91.Text = "Label91"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(6, 99)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(45, 13)
        Me.Label90.TabIndex = 3
        Me.Label90.Text = "Label90"
        '
        'RB_New
        '
        Me.RB_New.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RB_New.Location = New System.Drawing.Point(6, 55)
        Me.RB_New.Name = "RB_New"
        Me.RB_New.Size = New System.Drawing.Size(161, 34)
        Me.RB_New.TabIndex = 2
        Me.RB_New.Text = "RadioButton3"
        Me.RB_New.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'RB_Delete
        '
        Me.RB_Delete.AutoSize = True
        Me.RB_Delete.Location = New System.Drawing.Point(6, 37)
        Me.RB_Delete.Name = "RB_Delete"
        Me.RB_Delete.Size = New System.Drawing.Size(102, 17)
        Me.RB_Delete.TabIndex = 1
        Me.RB_Delete.Text = "Delete this Point"
        '
        'RB_Edit
        '
        Me.RB_Edit.AutoSize = True
        Me.RB_Edit.Location = New System.Drawing.Point(6, 20)
        Me.RB_Edit.Name = "RB_Edit"
        Me.RB_Edit.Size = New System.Drawing.Size(89, 17)
        Me.RB_Edit.TabIndex = 0
        Me.RB_Edit.Text = "Edit this Point"
        '
        'Button_D2P_Keep
        '
        Me.Button_D2P_Keep.Location = New System.Drawing.Point(700, 315)
        Me.Button_D2P_Keep.Name = "Button_D2P_Keep"
        Me.Button_D2P_Keep.Size = New System.Drawing.Size(115, 22)
        Me.Button_D2P_Keep.TabIndex = 12
        Me.Button_D2P_Keep.Text = "Save - Keep P1 & P2"
        '
        'Button_D2P_Clear
        '
        Me.Button_D2P_Clear.Location = New System.Drawing.Point(700, 315)
        Me.Button_D2P_Clear.Name = "Button_D2P_Clear"
        Me.Button_D2P_Clear.Size = New System.Drawing.Size(115, 22)
        Me.Button_D2P_Clear.TabIndex = 13
        Me.Button_D2P_Clear.Text = "Save - Clear P1 & P2"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.GroupBox14)
        Me.GroupBox12.Controls.Add(Me.GroupBox13)
        Me.GroupBox12.Controls.Add(Me.Label87)
        Me.GroupBox12.Controls.Add(Me.Label86)
        Me.GroupBox12.Controls.Add(Me.Label85)
        Me.GroupBox12.Controls.Add(Me.Label84)
        Me.GroupBox12.Location = New System.Drawing.Point(600, 42)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(173, 278)
        Me.GroupBox12.TabIndex = 11
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "GroupBox12"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.TextBox3)
        Me.GroupBox14.Controls.Add(Me.TextBox2)
        Me.GroupBox14.Controls.Add(Me.Label89)
        Me.GroupBox14.Controls.Add(Me.Label88)
        Me.GroupBox14.Location = New System.Drawing.Point(7, 195)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(159, 77)
        Me.GroupBox14.TabIndex = 5
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Distance from Points"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(59, 45)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 3
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(59, 19)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 2
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(9, 52)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(40, 13)
        Me.Label89.TabIndex = 1
        Me.Label89.Text = "Point 2"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(9, 22)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(40, 13)
        Me.Label88.TabIndex = 0
        Me.Label88.Text = "Point 1"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.RB_D2P_Left)
        Me.GroupBox13.Controls.Add(Me.RB_D2P_Right)
        Me.GroupBox13.Location = New System.Drawing.Point(7, 119)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(159, 63)
        Me.GroupBox13.TabIndex = 4
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "New Point on which side?"
        '
        'RB_D2P_Left
        '
        Me.RB_D2P_Left.AutoSize = True
        Me.RB_D2P_Left.Location = New System.Drawing.Point(6, 41)
        Me.RB_D2P_Left.Name = "RB_D2P_Left"
        Me.RB_D2P_Left.Size = New System.Drawing.Size(43, 17)
        Me.RB_D2P_Left.TabIndex = 1
        Me.RB_D2P_Left.Text = "&Left"
        '
        'RB_D2P_Right
        '
        Me.RB_D2P_Right.AutoSize = True
        Me.RB_D2P_Right.Location = New System.Drawing.Point(6, 19)
        Me.RB_D2P_Right.Name = "RB_D2P_Right"
        Me.RB_D2P_Right.Size = New System.Drawing.Size(50, 17)
        Me.RB_D2P_Right.TabIndex = 0
        Me.RB_D2P_Right.Text = "&Right"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(6, 88)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(45, 13)
        Me.Label87.TabIndex = 3
        Me.Label87.Text = "Label87"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(6, 67)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(45, 13)
        Me.Label86.TabIndex = 2
        Me.Label86.Text = "Label86"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(6, 47)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(45, 13)
        Me.Label85.TabIndex = 1
        Me.Label85.Text = "Label85"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(6, 27)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(31, 13)
        Me.Label84.TabIndex = 0
        Me.Label84.Text = "Point"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.GroupBox11)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.Label83)
        Me.GroupBox9.Controls.Add(Me.Label82)
        Me.GroupBox9.Controls.Add(Me.Label81)
        Me.GroupBox9.Controls.Add(Me.Label80)
        Me.GroupBox9.Location = New System.Drawing.Point(600, 50)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(173, 259)
        Me.GroupBox9.TabIndex = 10
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "GroupBox9"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.TextBox1)
        Me.GroupBox11.Location = New System.Drawing.Point(7, 194)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(160, 47)
        Me.GroupBox11.TabIndex = 5
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Offset Distance"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(6, 19)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RB_Para_Left)
        Me.GroupBox10.Controls.Add(Me.RB_Para_Right)
        Me.GroupBox10.Location = New System.Drawing.Point(7, 118)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(160, 63)
        Me.GroupBox10.TabIndex = 4
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "New Line on which side"
        '
        'RB_Para_Left
        '
        Me.RB_Para_Left.AutoSize = True
        Me.RB_Para_Left.Location = New System.Drawing.Point(6, 42)
        Me.RB_Para_Left.Name = "RB_Para_Left"
        Me.RB_Para_Left.Size = New System.Drawing.Size(43, 17)
        Me.RB_Para_Left.TabIndex = 1
        Me.RB_Para_Left.Text = "Left"
        '
        'RB_Para_Right
        '
        Me.RB_Para_Right.AutoSize = True
        Me.RB_Para_Right.Location = New System.Drawing.Point(6, 18)
        Me.RB_Para_Right.Name = "RB_Para_Right"
        Me.RB_Para_Right.Size = New System.Drawing.Size(50, 17)
        Me.RB_Para_Right.TabIndex = 0
        Me.RB_Para_Right.Text = "Right"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(6, 87)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(45, 13)
        Me.Label83.TabIndex = 3
        Me.Label83.Text = "Label83"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(6, 66)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(45, 13)
        Me.Label82.TabIndex = 2
        Me.Label82.Text = "Label82"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(6, 47)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(45, 13)
        Me.Label81.TabIndex = 1
        Me.Label81.Text = "Label81"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(6, 26)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(65, 13)
        Me.Label80.TabIndex = 0
        Me.Label80.Text = "Original Line"
        '
        'Save_Button
        '
        Me.Save_Button.Location = New System.Drawing.Point(600, 340)
        Me.Save_Button.Name = "Save_Button"
        Me.Save_Button.Size = New System.Drawing.Size(60, 20)
        Me.Save_Button.TabIndex = 9
        Me.Save_Button.Text = "Save"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label136)
        Me.GroupBox8.Controls.Add(Me.Label135)
        Me.GroupBox8.Controls.Add(Me.Label134)
        Me.GroupBox8.Controls.Add(Me.Label133)
        Me.GroupBox8.Controls.Add(Me.Label132)
        Me.GroupBox8.Controls.Add(Me.Label79)
        Me.GroupBox8.Controls.Add(Me.Label78)
        Me.GroupBox8.Controls.Add(Me.Label77)
        Me.GroupBox8.Controls.Add(Me.Label76)
        Me.GroupBox8.Controls.Add(Me.Label75)
        Me.GroupBox8.Controls.Add(Me.Label74)
        Me.GroupBox8.Controls.Add(Me.Label73)
        Me.GroupBox8.Controls.Add(Me.Label72)
        Me.GroupBox8.Controls.Add(Me.Label71)
        Me.GroupBox8.Controls.Add(Me.Label70)
        Me.GroupBox8.Controls.Add(Me.Label69)
        Me.GroupBox8.Location = New System.Drawing.Point(600, 38)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(173, 223)
        Me.GroupBox8.TabIndex = 8
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "GroupBox8"
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(63, 269)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(80, 13)
        Me.Label136.TabIndex = 15
        Me.Label136.Text = "Label136"
        Me.Label136.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(63, 251)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(80, 13)
        Me.Label135.TabIndex = 14
        Me.Label135.Text = "Label135"
        Me.Label135.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(9, 269)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(51, 13)
        Me.Label134.TabIndex = 13
        Me.Label134.Text = "Elevation"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(9, 251)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(28, 13)
        Me.Label133.TabIndex = 12
        Me.Label133.Text = "East"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(9, 231)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(74, 13)
        Me.Label132.TabIndex = 11
        Me.Label132.Text = "In Profile View"
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(63, 195)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(80, 13)
        Me.Label79.TabIndex = 10
        Me.Label79.Text = "Label79"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(63, 180)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(80, 13)
        Me.Label78.TabIndex = 9
        Me.Label78.Text = "Label78"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(9, 195)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(28, 13)
        Me.Label77.TabIndex = 8
        Me.Label77.Text = "East"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(9, 180)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(33, 13)
        Me.Label76.TabIndex = 7
        Me.Label76.Text = "North"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(9, 155)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(60, 13)
        Me.Label75.TabIndex = 6
        Me.Label75.Text = "Intersect at"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(9, 118)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(45, 13)
        Me.Label74.TabIndex = 5
        Me.Label74.Text = "Label74"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(9, 101)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(45, 13)
        Me.Label73.TabIndex = 4
        Me.Label73.Text = "Label73"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(9, 87)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(36, 13)
        Me.Label72.TabIndex = 3
        Me.Label72.Text = "Line 2"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(9, 56)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(45, 13)
        Me.Label71.TabIndex = 2
        Me.Label71.Text = "Label71"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(9, 41)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(45, 13)
        Me.Label70.TabIndex = 1
        Me.Label70.Text = "Label70"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(9, 26)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(43, 13)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "Line #1"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label68)
        Me.GroupBox6.Controls.Add(Me.Label67)
    End Sub
End Class
