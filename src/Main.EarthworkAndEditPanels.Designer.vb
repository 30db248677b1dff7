Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.Label131.Size = New System.Drawing.Size(30, 13)
        Me.Label131.TabIndex = 0
        Me.Label131.Text = "From"
        Me.CB_Dimension.FormattingEnabled = True
        Me.CB_Dimension.Location = New System.Drawing.Point(7, 143)
        Me.CB_Dimension.Name = "CB_Dimension"
        Me.CB_Dimension.Size = New System.Drawing.Size(159, 21)
        Me.CB_Dimension.TabIndex = 2
        Me.RB_dim_edit.AutoSize = True
        Me.RB_dim_edit.Location = New System.Drawing.Point(70, 17)
        Me.RB_dim_edit.Name = "RB_dim_edit"
        Me.RB_dim_edit.Size = New System.Drawing.Size(43, 17)
        Me.RB_dim_edit.TabIndex = 1
        Me.RB_dim_edit.TabStop = True
        Me.RB_dim_edit.Text = "Edit"
        Me.RB_dim_edit.UseVisualStyleBackColor = True
        Me.RB_dim_new.AutoSize = True
        Me.RB_dim_new.Location = New System.Drawing.Point(7, 17)
        Me.RB_dim_new.Name = "RB_dim_new"
        Me.RB_dim_new.Size = New System.Drawing.Size(47, 17)
        Me.RB_dim_new.TabIndex = 0
        Me.RB_dim_new.TabStop = True
        Me.RB_dim_new.Text = "New"
        Me.RB_dim_new.UseVisualStyleBackColor = True
        Me.GroupBox28.Controls.Add(Me.ProgressBar2)
        Me.GroupBox28.Controls.Add(Me.GroupBox29)
        Me.GroupBox28.Controls.Add(Me.CB_Translate)
        Me.GroupBox28.Controls.Add(Me.GroupBox44)
        Me.GroupBox28.Controls.Add(Me.Label191)
        Me.GroupBox28.Controls.Add(Me.CB_Rotate)
        Me.GroupBox28.Controls.Add(Me.CB__Rotate)
        Me.GroupBox28.Location = New System.Drawing.Point(600, 31)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(169, 407)
        Me.GroupBox28.TabIndex = 106
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "GroupBox28"
        Me.ProgressBar2.Location = New System.Drawing.Point(9, 385)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(154, 16)
        Me.ProgressBar2.TabIndex = 12
        Me.GroupBox29.Controls.Add(Me.Label130)
        Me.GroupBox29.Controls.Add(Me.Angletextbox_Rotate)
        Me.GroupBox29.Controls.Add(Me.GroupBox45)
        Me.GroupBox29.Controls.Add(Me.Label129)
        Me.GroupBox29.Location = New System.Drawing.Point(9, 215)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(154, 161)
        Me.GroupBox29.TabIndex = 11
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "Around this point"
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(7, 111)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(51, 13)
        Me.Label130.TabIndex = 3
        Me.Label130.Text = "Label130"
        Me.Angletextbox_Rotate.degree = 0.0
        Me.Angletextbox_Rotate.Location = New System.Drawing.Point(10, 133)
        Me.Angletextbox_Rotate.locked = False
        Me.Angletextbox_Rotate.Name = "Angletextbox_Rotate"
        Me.Angletextbox_Rotate.Size = New System.Drawing.Size(96, 16)
        Me.Angletextbox_Rotate.TabIndex = 2
        Me.GroupBox45.Controls.Add(Me.RB_enter_line)
        Me.GroupBox45.Controls.Add(Me.RB_enter_degrees)
        Me.GroupBox45.Location = New System.Drawing.Point(6, 41)
        Me.GroupBox45.Name = "GroupBox45"
        Me.GroupBox45.Size = New System.Drawing.Size(142, 63)
        Me.GroupBox45.TabIndex = 1
        Me.GroupBox45.TabStop = False
        Me.GroupBox45.Text = "Click action"
        Me.RB_enter_line.AutoSize = True
        Me.RB_enter_line.Location = New System.Drawing.Point(3, 38)
        Me.RB_enter_line.Name = "RB_enter_line"
        Me.RB_enter_line.Size = New System.Drawing.Size(138, 17)
        Me.RB_enter_line.TabIndex = 1
        Me.RB_enter_line.TabStop = True
        Me.RB_enter_line.Text = "Make line have Azimuth"
        Me.RB_enter_line.UseVisualStyleBackColor = True
        Me.RB_enter_degrees.AutoSize = True
        Me.RB_enter_degrees.Location = New System.Drawing.Point(4, 16)
        Me.RB_enter_degrees.Name = "RB_enter_degrees"
        Me.RB_enter_degrees.Size = New System.Drawing.Size(92, 17)
        Me.RB_enter_degrees.TabIndex = 0
        Me.RB_enter_degrees.TabStop = True
        Me.RB_enter_degrees.Text = "Deg to Rotate"
        Me.RB_enter_degrees.UseVisualStyleBackColor = True
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(7, 22)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(51, 13)
        Me.Label129.TabIndex = 0
        Me.Label129.Text = "Label129"
        Me.CB_Translate.AutoSize = True
        Me.CB_Translate.Location = New System.Drawing.Point(9, 64)
        Me.CB_Translate.Name = "CB_Translate"
        Me.CB_Translate.Size = New System.Drawing.Size(70, 17)
        Me.CB_Translate.TabIndex = 7
        Me.CB_Translate.Text = "Translate"
        Me.CB_Translate.UseVisualStyleBackColor = True
        Me.GroupBox44.Controls.Add(Me.TextBox24)
        Me.GroupBox44.Controls.Add(Me.TextBox23)
        Me.GroupBox44.Controls.Add(Me.TextBox22)
        Me.GroupBox44.Controls.Add(Me.Label194)
        Me.GroupBox44.Controls.Add(Me.Label193)
        Me.GroupBox44.Controls.Add(Me.Label192)
        Me.GroupBox44.Location = New System.Drawing.Point(9, 85)
        Me.GroupBox44.Name = "GroupBox44"
        Me.GroupBox44.Size = New System.Drawing.Size(154, 93)
        Me.GroupBox44.TabIndex = 10
        Me.GroupBox44.TabStop = False
        Me.GroupBox44.Text = "Translation Factors"
        Me.TextBox24.Location = New System.Drawing.Point(55, 68)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(87, 20)
        Me.TextBox24.TabIndex = 6
        Me.TextBox23.Location = New System.Drawing.Point(55, 44)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(87, 20)
        Me.TextBox23.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBox23, "Positive for East - Negative for West")
        Me.TextBox22.Location = New System.Drawing.Point(55, 20)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(87, 20)
        Me.TextBox22.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBox22, "Positive for North - Negative for South")
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(3, 77)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(28, 13)
        Me.Label194.TabIndex = 3
        Me.Label194.Text = "Elev"
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(3, 51)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(28, 13)
        Me.Label193.TabIndex = 2
        Me.Label193.Text = "East"
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(3, 26)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(33, 13)
        Me.Label192.TabIndex = 1
        Me.Label192.Text = "North"
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(6, 16)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(51, 13)
        Me.Label191.TabIndex = 9
        Me.Label191.Text = "Start with"
        Me.CB_Rotate.AutoSize = True
        Me.CB_Rotate.Location = New System.Drawing.Point(9, 190)
        Me.CB_Rotate.Name = "CB_Rotate"
        Me.CB_Rotate.Size = New System.Drawing.Size(58, 17)
        Me.CB_Rotate.TabIndex = 8
        Me.CB_Rotate.Text = "Rotate"
        Me.CB_Rotate.UseVisualStyleBackColor = True
        Me.CB__Rotate.FormattingEnabled = True
        Me.CB__Rotate.Location = New System.Drawing.Point(9, 37)
        Me.CB__Rotate.Name = "CB__Rotate"
        Me.CB__Rotate.Size = New System.Drawing.Size(143, 21)
        Me.CB__Rotate.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.CB__Rotate, "These points are Aerial feature points")
        Me.GroupBox42.Controls.Add(Me.GroupBox43)
        Me.GroupBox42.Controls.Add(Me.Label190)
        Me.GroupBox42.Controls.Add(Me.Label189)
        Me.GroupBox42.Controls.Add(Me.Label188)
        Me.GroupBox42.Controls.Add(Me.Label187)
        Me.GroupBox42.Location = New System.Drawing.Point(600, 42)
        Me.GroupBox42.Name = "GroupBox42"
        Me.GroupBox42.Size = New System.Drawing.Size(173, 205)
        Me.GroupBox42.TabIndex = 113
        Me.GroupBox42.TabStop = False
        Me.GroupBox42.Text = "Edit Multiple Comments"
        Me.GroupBox43.Controls.Add(Me.TextBox21)
        Me.GroupBox43.Controls.Add(Me.RB_append)
        Me.GroupBox43.Controls.Add(Me.RB_replace)
        Me.GroupBox43.Location = New System.Drawing.Point(9, 97)
        Me.GroupBox43.Name = "GroupBox43"
        Me.GroupBox43.Size = New System.Drawing.Size(157, 98)
        Me.GroupBox43.TabIndex = 4
        Me.GroupBox43.TabStop = False
        Me.TextBox21.Location = New System.Drawing.Point(6, 62)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(145, 20)
        Me.TextBox21.TabIndex = 2
        Me.RB_append.AutoSize = True
        Me.RB_append.Checked = True
        Me.RB_append.Location = New System.Drawing.Point(6, 37)
        Me.RB_append.Name = "RB_append"
        Me.RB_append.Size = New System.Drawing.Size(74, 17)
        Me.RB_append.TabIndex = 1
        Me.RB_append.TabStop = True
        Me.RB_append.Text = "Append to"
        Me.RB_append.UseVisualStyleBackColor = True
        Me.RB_replace.AutoSize = True
        Me.RB_replace.Location = New System.Drawing.Point(6, 16)
        Me.RB_replace.Name = "RB_replace"
        Me.RB_replace.Size = New System.Drawing.Size(87, 17)
        Me.RB_replace.TabIndex = 0
        Me.RB_replace.Text = "Replace with"
        Me.RB_replace.UseVisualStyleBackColor = True
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(6, 77)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(51, 13)
        Me.Label190.TabIndex = 3
        Me.Label190.Text = "Label190"
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(6, 37)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(51, 13)
        Me.Label189.TabIndex = 2
        Me.Label189.Text = "Label189"
        Me.Label188.AutoSize = True
        Me.Label188.Location = New System.Drawing.Point(6, 56)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(114, 13)
        Me.Label188.TabIndex = 1
        Me.Label188.Text = "Last comment in range"
        Me.Label187.AutoSize = True
        Me.Label187.Location = New System.Drawing.Point(6, 16)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(113, 13)
        Me.Label187.TabIndex = 0
        Me.Label187.Text = "First comment in range"
        Me.GroupBox2.Controls.Add(Me.Label186)
        Me.GroupBox2.Controls.Add(Me.Label185)
        Me.GroupBox2.Controls.Add(Me.Label147)
        Me.GroupBox2.Controls.Add(Me.Label128)
        Me.GroupBox2.Controls.Add(Me.Label127)
        Me.GroupBox2.Controls.Add(Me.Label126)
        Me.GroupBox2.Controls.Add(Me.Label125)
        Me.GroupBox2.Controls.Add(Me.Label124)
        Me.GroupBox2.Controls.Add(Me.Label123)
        Me.GroupBox2.Controls.Add(Me.Label122)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Location = New System.Drawing.Point(600, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(173, 359)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        Me.Label186.Location = New System.Drawing.Point(58, 242)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(107, 13)
        Me.Label186.TabIndex = 23
        Me.Label186.Text = "Label186"
        Me.Label186.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(8, 242)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(43, 13)
        Me.Label185.TabIndex = 22
        Me.Label185.Text = "Bearing"
        Me.Label147.Location = New System.Drawing.Point(79, 203)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(86, 13)
        Me.Label147.TabIndex = 21
        Me.Label147.Text = "Label147"
        Me.Label147.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label128.Location = New System.Drawing.Point(79, 333)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(86, 13)
        Me.Label128.TabIndex = 20
        Me.Label128.Text = "Label128"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label127.Location = New System.Drawing.Point(79, 313)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(86, 13)
        Me.Label127.TabIndex = 19
        Me.Label127.Text = "Label127"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label126.Location = New System.Drawing.Point(79, 292)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(86, 13)
        Me.Label126.TabIndex = 18
        Me.Label126.Text = "Label126"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(8, 333)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(34, 13)
        Me.Label125.TabIndex = 17
        Me.Label125.Text = "Slope"
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(8, 313)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(22, 13)
        Me.Label124.TabIndex = 16
        Me.Label124.Text = "SD"
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(9, 292)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(23, 13)
        Me.Label123.TabIndex = 15
        Me.Label123.Text = "HD"
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(6, 272)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(159, 13)
        Me.Label122.TabIndex = 14
        Me.Label122.Text = "As points are mapped to a plane"
        Me.Label23.Location = New System.Drawing.Point(58, 224)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(107, 13)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "Label23"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label22.Location = New System.Drawing.Point(79, 182)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 13)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "Label22"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label21.Location = New System.Drawing.Point(79, 161)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(86, 13)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Label21"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label20.Location = New System.Drawing.Point(79, 140)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Label20"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label19.Location = New System.Drawing.Point(79, 119)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 223)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Azimuth"
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 182)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Slope"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 161)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "delta Elev"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 140)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "SD"
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 119)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(23, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "HD"
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Label13"
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "To Point"
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Label11"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "From Point"
        Me.GroupBox34.Controls.Add(Me.GroupBox37)
        Me.GroupBox34.Controls.Add(Me.GroupBox35)
        Me.GroupBox34.Controls.Add(Me.GroupBox36)
        Me.GroupBox34.Location = New System.Drawing.Point(600, 31)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(169, 419)
        Me.GroupBox34.TabIndex = 110
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "GroupBox34"
        Me.GroupBox37.Controls.Add(Me.ProgressBar1)
        Me.GroupBox37.Controls.Add(Me.Label171)
        Me.GroupBox37.Controls.Add(Me.Label170)
        Me.GroupBox37.Controls.Add(Me.Label169)
        Me.GroupBox37.Controls.Add(Me.Label168)
        Me.GroupBox37.Controls.Add(Me.Label167)
        Me.GroupBox37.Controls.Add(Me.Label166)
        Me.GroupBox37.Controls.Add(Me.Label165)
        Me.GroupBox37.Controls.Add(Me.Label164)
        Me.GroupBox37.Controls.Add(Me.Label163)
        Me.GroupBox37.Controls.Add(Me.Label162)
        Me.GroupBox37.Controls.Add(Me.CB_diff_TIN)
        Me.GroupBox37.Controls.Add(Me.Label161)
        Me.GroupBox37.Controls.Add(Me.CB_Base_TIN)
        Me.GroupBox37.Location = New System.Drawing.Point(6, 95)
        Me.GroupBox37.Name = "GroupBox37"
        Me.GroupBox37.Size = New System.Drawing.Size(157, 266)
        Me.GroupBox37.TabIndex = 16
        Me.GroupBox37.TabStop = False
        Me.GroupBox37.Text = "Base TIN"
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 238)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(140, 18)
        Me.ProgressBar1.TabIndex = 13
        Me.ProgressBar1.Visible = False
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(6, 207)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(51, 13)
        Me.Label171.TabIndex = 12
        Me.Label171.Text = "Label171"
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(7, 184)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(51, 13)
        Me.Label170.TabIndex = 11
        Me.Label170.Text = "Label170"
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(7, 142)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(51, 13)
        Me.Label169.TabIndex = 10
        Me.Label169.Text = "Label169"
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(7, 122)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(51, 13)
        Me.Label168.TabIndex = 9
        Me.Label168.Text = "Label168"
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(115, 207)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(23, 13)
        Me.Label167.TabIndex = 8
        Me.Label167.Text = "Cut"
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(115, 184)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(23, 13)
        Me.Label166.TabIndex = 7
        Me.Label166.Text = "Cut"
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(9, 166)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(19, 13)
        Me.Label165.TabIndex = 6
        Me.Label165.Text = "Fill"
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(115, 142)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(23, 13)
        Me.Label164.TabIndex = 5
        Me.Label164.Text = "Cut"
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(115, 122)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(23, 13)
        Me.Label163.TabIndex = 4
        Me.Label163.Text = "Cut"
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(9, 98)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(23, 13)
        Me.Label162.TabIndex = 3
        Me.Label162.Text = "Cut"
        Me.CB_diff_TIN.FormattingEnabled = True
        Me.CB_diff_TIN.Location = New System.Drawing.Point(10, 71)
        Me.CB_diff_TIN.Name = "CB_diff_TIN"
        Me.CB_diff_TIN.Size = New System.Drawing.Size(141, 21)
        Me.CB_diff_TIN.TabIndex = 2
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(7, 53)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(137, 13)
        Me.Label161.TabIndex = 1
        Me.Label161.Text = "TIN to calculate volume diff"
        Me.CB_Base_TIN.FormattingEnabled = True
        Me.CB_Base_TIN.Location = New System.Drawing.Point(10, 24)
        Me.CB_Base_TIN.Name = "CB_Base_TIN"
        Me.CB_Base_TIN.Size = New System.Drawing.Size(141, 21)
        Me.CB_Base_TIN.TabIndex = 0
        Me.GroupBox35.Controls.Add(Me.RB_two_TIN)
        Me.GroupBox35.Controls.Add(Me.RB_single_TIN)
        Me.GroupBox35.Location = New System.Drawing.Point(6, 20)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(157, 65)
        Me.GroupBox35.TabIndex = 0
        Me.GroupBox35.TabStop = False
        Me.GroupBox35.Text = "Volume from"
        Me.RB_two_TIN.AutoSize = True
        Me.RB_two_TIN.Location = New System.Drawing.Point(10, 41)
        Me.RB_two_TIN.Name = "RB_two_TIN"
        Me.RB_two_TIN.Size = New System.Drawing.Size(74, 17)
        Me.RB_two_TIN.TabIndex = 1
        Me.RB_two_TIN.TabStop = True
        Me.RB_two_TIN.Text = "Two TIN's"
        Me.RB_two_TIN.UseVisualStyleBackColor = True
        Me.RB_single_TIN.AutoSize = True
        Me.RB_single_TIN.Location = New System.Drawing.Point(10, 22)
        Me.RB_single_TIN.Name = "RB_single_TIN"
        Me.RB_single_TIN.Size = New System.Drawing.Size(75, 17)
        Me.RB_single_TIN.TabIndex = 0
        Me.RB_single_TIN.TabStop = True
        Me.RB_single_TIN.Text = "Single TIN"
        Me.RB_single_TIN.UseVisualStyleBackColor = True
        Me.GroupBox36.Controls.Add(Me.Label184)
        Me.GroupBox36.Controls.Add(Me.Label183)
        Me.GroupBox36.Controls.Add(Me.Label160)
        Me.GroupBox36.Controls.Add(Me.Label159)
        Me.GroupBox36.Controls.Add(Me.Label158)
        Me.GroupBox36.Controls.Add(Me.Label157)
        Me.GroupBox36.Controls.Add(Me.Label156)
        Me.GroupBox36.Controls.Add(Me.Label155)
        Me.GroupBox36.Controls.Add(Me.Label154)
        Me.GroupBox36.Controls.Add(Me.Label153)
        Me.GroupBox36.Controls.Add(Me.Label152)
        Me.GroupBox36.Controls.Add(Me.Label151)
        Me.GroupBox36.Controls.Add(Me.Label150)
        Me.GroupBox36.Controls.Add(Me.Label149)
        Me.GroupBox36.Controls.Add(Me.TextBox_TIN_elev)
        Me.GroupBox36.Controls.Add(Me.Label148)
        Me.GroupBox36.Controls.Add(Me.CB_single_TIN)
        Me.GroupBox36.Location = New System.Drawing.Point(7, 94)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(156, 314)
        Me.GroupBox36.TabIndex = 1
        Me.GroupBox36.TabStop = False
        Me.GroupBox36.Text = "Source TIN"
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(6, 288)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(51, 13)
        Me.Label184.TabIndex = 16
        Me.Label184.Text = "Label184"
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(6, 268)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(69, 13)
        Me.Label183.TabIndex = 15
        Me.Label183.Text = "Surface Area"
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(7, 247)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(51, 13)
        Me.Label160.TabIndex = 14
        Me.Label160.Text = "Label160"
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(7, 229)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(77, 13)
        Me.Label159.TabIndex = 13
        Me.Label159.Text = "Projected Area"
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(7, 204)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(51, 13)
        Me.Label158.TabIndex = 12
        Me.Label158.Text = "Label158"
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(7, 184)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(51, 13)
        Me.Label157.TabIndex = 11
        Me.Label157.Text = "Label157"
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(6, 129)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(51, 13)
        Me.Label156.TabIndex = 10
        Me.Label156.Text = "Label156"
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(6, 109)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(51, 13)
        Me.Label155.TabIndex = 9
        Me.Label155.Text = "Label155"
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(100, 204)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(51, 13)
        Me.Label154.TabIndex = 8
        Me.Label154.Text = "Label154"
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(100, 184)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(51, 13)
        Me.Label153.TabIndex = 7
        Me.Label153.Text = "Label153"
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(100, 128)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(51, 13)
        Me.Label152.TabIndex = 6
        Me.Label152.Text = "Label152"
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(100, 108)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(51, 13)
        Me.Label151.TabIndex = 5
        Me.Label151.Text = "Label151"
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(6, 166)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(122, 13)
        Me.Label150.TabIndex = 4
        Me.Label150.Text = "TIN volume below plane"
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(6, 94)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(124, 13)
        Me.Label149.TabIndex = 3
        Me.Label149.Text = "TIN volume above plane"
        Me.TextBox_TIN_elev.Location = New System.Drawing.Point(6, 67)
        Me.TextBox_TIN_elev.Name = "TextBox_TIN_elev"
        Me.TextBox_TIN_elev.Size = New System.Drawing.Size(78, 20)
        Me.TextBox_TIN_elev.TabIndex = 2
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(3, 47)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(135, 13)
        Me.Label148.TabIndex = 1
        Me.Label148.Text = "Elev of measurement plane"
        Me.CB_single_TIN.FormattingEnabled = True
        Me.CB_single_TIN.Location = New System.Drawing.Point(6, 16)
        Me.CB_single_TIN.Name = "CB_single_TIN"
        Me.CB_single_TIN.Size = New System.Drawing.Size(130, 21)
        Me.CB_single_TIN.TabIndex = 0
        Me.GroupBox40.Controls.Add(Me.Label180)
        Me.GroupBox40.Controls.Add(Me.Label179)
        Me.GroupBox40.Controls.Add(Me.GroupBox41)
        Me.GroupBox40.Location = New System.Drawing.Point(1000, 42)
        Me.GroupBox40.Name = "GroupBox40"
        Me.GroupBox40.Size = New System.Drawing.Size(172, 205)
        Me.GroupBox40.TabIndex = 112
        Me.GroupBox40.TabStop = False
        Me.GroupBox40.Text = "GroupBox40"
        Me.Label180.AutoSize = True
        Me.Label180.Location = New System.Drawing.Point(14, 186)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(51, 13)
        Me.Label180.TabIndex = 2
        Me.Label180.Text = "Label180"
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(14, 162)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(51, 13)
        Me.Label179.TabIndex = 1
        Me.Label179.Text = "Label179"
        Me.GroupBox41.Controls.Add(Me.CB_CF_diff)
        Me.GroupBox41.Controls.Add(Me.Label178)
        Me.GroupBox41.Controls.Add(Me.CB_CF_origion)
        Me.GroupBox41.Location = New System.Drawing.Point(9, 21)
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.Size = New System.Drawing.Size(155, 115)
        Me.GroupBox41.TabIndex = 0
        Me.GroupBox41.TabStop = False
        Me.GroupBox41.Text = "Base TIN"
        Me.CB_CF_diff.FormattingEnabled = True
        Me.CB_CF_diff.Location = New System.Drawing.Point(6, 82)
        Me.CB_CF_diff.Name = "CB_CF_diff"
        Me.CB_CF_diff.Size = New System.Drawing.Size(143, 21)
        Me.CB_CF_diff.TabIndex = 2
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(12, 54)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(133, 13)
        Me.Label178.TabIndex = 1
        Me.Label178.Text = "TIN to calc difference from"
        Me.CB_CF_origion.FormattingEnabled = True
        Me.CB_CF_origion.Location = New System.Drawing.Point(6, 21)
        Me.CB_CF_origion.Name = "CB_CF_origion"
        Me.CB_CF_origion.Size = New System.Drawing.Size(143, 21)
        Me.CB_CF_origion.TabIndex = 0
        Me.GroupBox38.Controls.Add(Me.GroupBox39)
        Me.GroupBox38.Controls.Add(Me.CB_interval)
        Me.GroupBox38.Controls.Add(Me.Label177)
        Me.GroupBox38.Controls.Add(Me.Label176)
        Me.GroupBox38.Controls.Add(Me.Label175)
        Me.GroupBox38.Controls.Add(Me.Label174)
        Me.GroupBox38.Controls.Add(Me.Label173)
        Me.GroupBox38.Controls.Add(Me.Label172)
        Me.GroupBox38.Location = New System.Drawing.Point(13, 800)
        Me.GroupBox38.Name = "GroupBox38"
        Me.GroupBox38.Size = New System.Drawing.Size(172, 293)
        Me.GroupBox38.TabIndex = 111
        Me.GroupBox38.TabStop = False
        Me.GroupBox38.Text = "GroupBox38"
        Me.GroupBox39.Controls.Add(Me.CB_terrain)
        Me.GroupBox39.Location = New System.Drawing.Point(9, 188)
        Me.GroupBox39.Name = "GroupBox39"
        Me.GroupBox39.Size = New System.Drawing.Size(157, 53)
        Me.GroupBox39.TabIndex = 7
        Me.GroupBox39.TabStop = False
        Me.GroupBox39.Text = "Add points to a Terrain"
        Me.CB_terrain.FormattingEnabled = True
        Me.CB_terrain.Location = New System.Drawing.Point(6, 21)
        Me.CB_terrain.Name = "CB_terrain"
        Me.CB_terrain.Size = New System.Drawing.Size(145, 21)
        Me.CB_terrain.TabIndex = 0
        Me.CB_interval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_interval.FormattingEnabled = True
        Me.CB_interval.Items.AddRange(New Object() {"Points every 1 unit", "Points every 2 units", "Points every 3 units", "Points every 4 units", "Points every 5 units", "Points every 10 units", "Points every 20 units", "Points every 50 units", "Points every 100 units"})
        Me.CB_interval.Location = New System.Drawing.Point(9, 154)
        Me.CB_interval.Name = "CB_interval"
        Me.CB_interval.Size = New System.Drawing.Size(157, 21)
        Me.CB_interval.TabIndex = 6
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(6, 123)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(51, 13)
        Me.Label177.TabIndex = 5
        Me.Label177.Text = "Label177"
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(6, 105)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(51, 13)
        Me.Label176.TabIndex = 4
        Me.Label176.Text = "Label176"
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(6, 87)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(51, 13)
        Me.Label175.TabIndex = 3
        Me.Label175.Text = "Label175"
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(6, 59)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(51, 13)
        Me.Label174.TabIndex = 2
        Me.Label174.Text = "Label174"
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(6, 41)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(51, 13)
        Me.Label173.TabIndex = 1
        Me.Label173.Text = "Label173"
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(6, 23)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(47, 13)
        Me.Label172.TabIndex = 0
        Me.Label172.Text = "Point #1"
        Me.GroupBox33.Controls.Add(Me.RB_comment_none)
        Me.GroupBox33.Controls.Add(Me.Listbox_Comment)
        Me.GroupBox33.Controls.Add(Me.Button_Listbox_Add)
        Me.GroupBox33.Controls.Add(Me.RB_comment_comment)
        Me.GroupBox33.Controls.Add(Me.RB_comment_station)
        Me.GroupBox33.Controls.Add(Me.RB_comment_all)
        Me.GroupBox33.Controls.Add(Me.TextBox20)
        Me.GroupBox33.Location = New System.Drawing.Point(600, 46)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(177, 356)
        Me.GroupBox33.TabIndex = 109
        Me.GroupBox33.TabStop = False
        Me.GroupBox33.Text = "GroupBox33"
        Me.RB_comment_none.AutoSize = True
        Me.RB_comment_none.Location = New System.Drawing.Point(16, 235)
        Me.RB_comment_none.Name = "RB_comment_none"
        Me.RB_comment_none.Size = New System.Drawing.Size(95, 17)
        Me.RB_comment_none.TabIndex = 6
        Me.RB_comment_none.TabStop = True
        Me.RB_comment_none.Text = "Select Nothing"
        Me.RB_comment_none.UseVisualStyleBackColor = True
        Me.Listbox_Comment.ContextMenuStrip = Me.ContextMenuStrip2
        Me.Listbox_Comment.FormattingEnabled = True
        Me.Listbox_Comment.Location = New System.Drawing.Point(7, 63)
        Me.Listbox_Comment.Name = "Listbox_Comment"
        Me.Listbox_Comment.Size = New System.Drawing.Size(164, 160)
        Me.Listbox_Comment.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Listbox_Comment, "Double Click item to append text to above comment or to replace selected text")
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteSelectedItemToolStripMenuItem, Me.DeleteAllItemsToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(186, 48)
        Me.DeleteSelectedItemToolStripMenuItem.Name = "DeleteSelectedItemToolStripMenuItem"
        Me.DeleteSelectedItemToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DeleteSelectedItemToolStripMenuItem.Text = "Delete Selected Item"
        Me.DeleteAllItemsToolStripMenuItem.Name = "DeleteAllItemsToolStripMenuItem"
        Me.DeleteAllItemsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DeleteAllItemsToolStripMenuItem.Text = "Delete all Items"
        Me.Button_Listbox_Add.Location = New System.Drawing.Point(16, 325)
        Me.Button_Listbox_Add.Name = "Button_Listbox_Add"
        Me.Button_Listbox_Add.Size = New System.Drawing.Size(133, 23)
        Me.Button_Listbox_Add.TabIndex = 4
        Me.Button_Listbox_Add.Text = "Add Comment to Listbox"
        Me.ToolTip1.SetToolTip(Me.Button_Listbox_Add, "Adds comment part (not station) of current comment to listbox")
        Me.Button_Listbox_Add.UseVisualStyleBackColor = True
        Me.RB_comment_comment.AutoSize = True
        Me.RB_comment_comment.Checked = True
        Me.RB_comment_comment.Location = New System.Drawing.Point(16, 295)
        Me.RB_comment_comment.Name = "RB_comment_comment"
        Me.RB_comment_comment.Size = New System.Drawing.Size(102, 17)
        Me.RB_comment_comment.TabIndex = 3
        Me.RB_comment_comment.TabStop = True
        Me.RB_comment_comment.Text = "Select Comment"
        Me.RB_comment_comment.UseVisualStyleBackColor = True
        Me.RB_comment_station.AutoSize = True
        Me.RB_comment_station.Location = New System.Drawing.Point(16, 275)
        Me.RB_comment_station.Name = "RB_comment_station"
        Me.RB_comment_station.Size = New System.Drawing.Size(91, 17)
        Me.RB_comment_station.TabIndex = 2
        Me.RB_comment_station.Text = "Select Station"
        Me.RB_comment_station.UseVisualStyleBackColor = True
        Me.RB_comment_all.AutoSize = True
        Me.RB_comment_all.Location = New System.Drawing.Point(16, 255)
        Me.RB_comment_all.Name = "RB_comment_all"
        Me.RB_comment_all.Size = New System.Drawing.Size(69, 17)
        Me.RB_comment_all.TabIndex = 1
        Me.RB_comment_all.Text = "Select All"
        Me.RB_comment_all.UseVisualStyleBackColor = True
        Me.TextBox20.Location = New System.Drawing.Point(7, 23)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(164, 20)
        Me.TextBox20.TabIndex = 0
        Me.GroupBox32.Controls.Add(Me.TextBox19)
        Me.GroupBox32.Controls.Add(Me.Label146)
        Me.GroupBox32.Controls.Add(Me.Label145)
        Me.GroupBox32.Controls.Add(Me.Label144)
        Me.GroupBox32.Controls.Add(Me.Label143)
        Me.GroupBox32.Controls.Add(Me.Label142)
        Me.GroupBox32.Controls.Add(Me.Label141)
        Me.GroupBox32.Controls.Add(Me.Label140)
        Me.GroupBox32.Controls.Add(Me.Label139)
        Me.GroupBox32.Location = New System.Drawing.Point(600, 57)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(177, 204)
        Me.GroupBox32.TabIndex = 108
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "GroupBox32"
        Me.TextBox19.Location = New System.Drawing.Point(9, 178)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(90, 20)
        Me.TextBox19.TabIndex = 8
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(6, 161)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(51, 13)
        Me.Label146.TabIndex = 7
        Me.Label146.Text = "Label146"
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(6, 142)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(51, 13)
        Me.Label145.TabIndex = 6
        Me.Label145.Text = "Label145"
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(6, 114)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(51, 13)
        Me.Label144.TabIndex = 5
        Me.Label144.Text = "Label144"
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(6, 98)
        Me.Label143.MaximumSize = New System.Drawing.Size(170, 0)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(51, 13)
        Me.Label143.TabIndex = 4
        Me.Label143.Text = "Label143"
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(6, 80)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(47, 13)
        Me.Label142.TabIndex = 3
        Me.Label142.Text = "Point #2"
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(6, 55)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(51, 13)
    End Sub
End Class
