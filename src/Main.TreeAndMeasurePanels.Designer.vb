Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports CS2.Point_Handler.CoordinateSystem
Imports CS2.My.Resources
Partial Public Class Main

    Inherits Form

#Region "DesignerPart5"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.GroupBox6.Controls.Add(Me.Label66)
        Me.GroupBox6.Controls.Add(Me.Label65)
        Me.GroupBox6.Controls.Add(Me.Label64)
        Me.GroupBox6.Controls.Add(Me.Label63)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Location = New System.Drawing.Point(600, 42)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(173, 190)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "GroupBox6"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(79, 155)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(85, 13)
        Me.Label68.TabIndex = 6
        Me.Label68.Text = "Label68"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(79, 137)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(85, 13)
        Me.Label67.TabIndex = 5
        Me.Label67.Text = "Label67"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(79, 119)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(85, 13)
        Me.Label66.TabIndex = 4
        Me.Label66.Text = "Label66"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(13, 155)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(34, 13)
        Me.Label65.TabIndex = 3
        Me.Label65.Text = "Acres"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(13, 137)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(29, 13)
        Me.Label64.TabIndex = 2
        Me.Label64.Text = "Area"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(13, 119)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(51, 13)
        Me.Label63.TabIndex = 1
        Me.Label63.Text = "Perimeter"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RB_Mouse)
        Me.GroupBox7.Controls.Add(Me.RB_Points)
        Me.GroupBox7.Location = New System.Drawing.Point(7, 22)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(157, 78)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Coordinates from"
        '
        'RB_Mouse
        '
        Me.RB_Mouse.AutoSize = True
        Me.RB_Mouse.Location = New System.Drawing.Point(6, 46)
        Me.RB_Mouse.Name = "RB_Mouse"
        Me.RB_Mouse.Size = New System.Drawing.Size(83, 17)
        Me.RB_Mouse.TabIndex = 1
        Me.RB_Mouse.Text = "Mouse Click"
        '
        'RB_Points
        '
        Me.RB_Points.AutoSize = True
        Me.RB_Points.Location = New System.Drawing.Point(6, 23)
        Me.RB_Points.Name = "RB_Points"
        Me.RB_Points.Size = New System.Drawing.Size(54, 17)
        Me.RB_Points.TabIndex = 0
        Me.RB_Points.Text = "Points"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label62)
        Me.GroupBox5.Controls.Add(Me.Label61)
        Me.GroupBox5.Controls.Add(Me.Label60)
        Me.GroupBox5.Controls.Add(Me.Label59)
        Me.GroupBox5.Controls.Add(Me.Label58)
        Me.GroupBox5.Controls.Add(Me.Label57)
        Me.GroupBox5.Controls.Add(Me.Label56)
        Me.GroupBox5.Controls.Add(Me.Label55)
        Me.GroupBox5.Controls.Add(Me.Label54)
        Me.GroupBox5.Controls.Add(Me.Label53)
        Me.GroupBox5.Controls.Add(Me.Label52)
        Me.GroupBox5.Controls.Add(Me.Label51)
        Me.GroupBox5.Controls.Add(Me.Label50)
        Me.GroupBox5.Controls.Add(Me.Label49)
        Me.GroupBox5.Controls.Add(Me.Label48)
        Me.GroupBox5.Controls.Add(Me.Label47)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Controls.Add(Me.Label45)
        Me.GroupBox5.Location = New System.Drawing.Point(600, 52)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(173, 282)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "GroupBox5"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(77, 250)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(80, 13)
        Me.Label62.TabIndex = 17
        Me.Label62.Text = "Label62"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(77, 232)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(80, 13)
        Me.Label61.TabIndex = 16
        Me.Label61.Text = "Label61"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(77, 214)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(80, 13)
        Me.Label60.TabIndex = 15
        Me.Label60.Text = "Label60"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(77, 196)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(80, 13)
        Me.Label59.TabIndex = 14
        Me.Label59.Text = "Label59"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(77, 167)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(80, 13)
        Me.Label58.TabIndex = 13
        Me.Label58.Text = "Label58"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(77, 146)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(80, 13)
        Me.Label57.TabIndex = 12
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 250)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(73, 13)
        Me.Label56.TabIndex = 11
        Me.Label56.Text = "Conduit Angle"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 232)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(65, 13)
        Me.Label55.TabIndex = 10
        Me.Label55.Text = "Acute Angle"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(6, 214)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(73, 13)
        Me.Label54.TabIndex = 9
        Me.Label54.Text = "Fore Distance"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(6, 196)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(62, 13)
        Me.Label53.TabIndex = 8
        Me.Label53.Text = "Angle Right"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(6, 167)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(42, 13)
        Me.Label52.TabIndex = 7
        Me.Label52.Text = "Fore dir"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(6, 146)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(46, 13)
        Me.Label51.TabIndex = 6
        Me.Label51.Text = "Back dir"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(6, 111)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(45, 13)
        Me.Label50.TabIndex = 5
        Me.Label50.Text = "Label50"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 98)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(28, 13)
        Me.Label49.TabIndex = 4
        Me.Label49.Text = "Fore"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 77)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(45, 13)
        Me.Label48.TabIndex = 3
        Me.Label48.Text = "Label48"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 64)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(32, 13)
        Me.Label47.TabIndex = 2
        Me.Label47.Text = "Back"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(6, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(45, 13)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "Label46"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(6, 27)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(37, 13)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Vertex"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label44)
        Me.GroupBox4.Controls.Add(Me.Label43)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.Label41)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.Label37)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Location = New System.Drawing.Point(600, 38)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(173, 239)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(6, 210)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(150, 13)
        Me.Label44.TabIndex = 11
        Me.Label44.Text = "Label44"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(6, 195)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(150, 13)
        Me.Label43.TabIndex = 10
        Me.Label43.Text = "Label43"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(6, 180)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(150, 13)
        Me.Label42.TabIndex = 9
        Me.Label42.Text = "Point to Check distance from"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(6, 155)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(150, 13)
        Me.Label41.TabIndex = 8
        Me.Label41.Text = "Label41"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(6, 140)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(150, 13)
        Me.Label40.TabIndex = 7
        Me.Label40.Text = "Label40"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(6, 125)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(150, 13)
        Me.Label39.TabIndex = 6
        Me.Label39.Text = "Label39"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(6, 101)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(150, 13)
        Me.Label38.TabIndex = 5
        Me.Label38.Text = "Label38"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 86)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(47, 13)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "Point #3"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(6, 71)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(150, 13)
        Me.Label36.TabIndex = 3
        Me.Label36.Text = "Label36"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 56)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "Point #2"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(6, 41)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(150, 13)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Label34"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 26)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(47, 13)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Point #1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Location = New System.Drawing.Point(600, 37)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(173, 216)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 180)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(45, 13)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "Label32"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 162)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 13)
        Me.Label31.TabIndex = 7
        Me.Label31.Text = "Label 31"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 144)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(45, 13)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "Label30"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 126)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(31, 13)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "Point"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 88)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(18, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "dir"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 64)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(150, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Label27"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "to"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 32)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(150, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Label25"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(27, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Line"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(600, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 171)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(17, 137)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(77, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(77, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(77, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(78, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Elevation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "East"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "North"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Point #"
        '
        'Clear_Button
        '
        Me.Clear_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Clear_Button.Location = New System.Drawing.Point(13, 471)
        Me.Clear_Button.Name = "Clear_Button"
        Me.Clear_Button.Size = New System.Drawing.Size(50, 20)
        Me.Clear_Button.TabIndex = 100
        Me.Clear_Button.Text = "Clear"
        '
        'ToolStrip_Navigate
        '
        Me.ToolStrip_Navigate.AllowMerge = False
        Me.ToolStrip_Navigate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_Plus, Me.TB_Minus})
        Me.ToolStrip_Navigate.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_Navigate.Name = "ToolStrip_Navigate"
        Me.ToolStrip_Navigate.Size = New System.Drawing.Size(200, 25)
        Me.ToolStrip_Navigate.TabIndex = 0
        Me.ToolStrip_Navigate.Text = "ToolStrip1"
        '
        'TB_Plus
        '
        Me.TB_Plus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Plus.Image = CType(resources.GetObject("TB_Plus.Image"), System.Drawing.Image)
        Me.TB_Plus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Plus.Name = "TB_Plus"
        Me.TB_Plus.Size = New System.Drawing.Size(23, 22)
        Me.TB_Plus.Text = "+"
        Me.TB_Plus.ToolTipText = "Increase Box size"
        '
        'TB_Minus
        '
        Me.TB_Minus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Minus.Image = CType(resources.GetObject("TB_Minus.Image"), System.Drawing.Image)
        Me.TB_Minus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Minus.Name = "TB_Minus"
        Me.TB_Minus.Size = New System.Drawing.Size(23, 22)
        Me.TB_Minus.Text = "-"
        Me.TB_Minus.ToolTipText = "Decrease Box size"
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(376, 52)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 567)
        Me.Splitter2.TabIndex = 5
        Me.Splitter2.TabStop = False
        '
        'TreeView1
        '
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.HelpProvider1.SetHelpKeyword(Me.TreeView1, "")
        Me.HelpProvider1.SetHelpNavigator(Me.TreeView1, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.TreeView1.Location = New System.Drawing.Point(0, 52)
        Me.TreeView1.Name = "TreeView1"
        Me.HelpProvider1.SetShowHelp(Me.TreeView1, True)
        Me.TreeView1.Size = New System.Drawing.Size(173, 567)
        Me.TreeView1.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TV_Clear_Points, Me.TV_Clear_Aerial_Features, Me.TV_Clear_Profile_Features, Me.TV_Clear_Curves, Me.ToolStripSeparator10, Me.TV_Collapse, Me.TV_Expand})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(190, 142)
        '
        'TV_Clear_Points
        '
        Me.TV_Clear_Points.Name = "TV_Clear_Points"
        Me.TV_Clear_Points.Size = New System.Drawing.Size(189, 22)
        Me.TV_Clear_Points.Text = "Clear Points"
        '
        'TV_Clear_Aerial_Features
        '
        Me.TV_Clear_Aerial_Features.Name = "TV_Clear_Aerial_Features"
        Me.TV_Clear_Aerial_Features.Size = New System.Drawing.Size(189, 22)
        Me.TV_Clear_Aerial_Features.Text = "Clear Aerial Features"
        '
        'TV_Clear_Profile_Features
        '
        Me.TV_Clear_Profile_Features.Name = "TV_Clear_Profile_Features"
        Me.TV_Clear_Profile_Features.Size = New System.Drawing.Size(189, 22)
        Me.TV_Clear_Profile_Features.Text = "Clear Profile Features"
        '
        'TV_Clear_Curves
        '
        Me.TV_Clear_Curves.Name = "TV_Clear_Curves"
        Me.TV_Clear_Curves.Size = New System.Drawing.Size(189, 22)
        Me.TV_Clear_Curves.Text = "Clear Curves"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(186, 6)
        '
        'TV_Collapse
        '
        Me.TV_Collapse.Name = "TV_Collapse"
        Me.TV_Collapse.Size = New System.Drawing.Size(189, 22)
        Me.TV_Collapse.Text = "Collaspe All"
        '
        'TV_Expand
        '
        Me.TV_Expand.Name = "TV_Expand"
        Me.TV_Expand.Size = New System.Drawing.Size(189, 22)
        Me.TV_Expand.Text = "Expand All"
        '
        'Button_to_Focus
        '
        Me.Button_to_Focus.Location = New System.Drawing.Point(10, 10)
        Me.Button_to_Focus.Name = "Button_to_Focus"
        Me.Button_to_Focus.Size = New System.Drawing.Size(1, 1)
        Me.Button_to_Focus.TabIndex = 1
        '
        'Main
        '
        Me.AcceptButton = Me.Save_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Clear_Button
        Me.ClientSize = New System.Drawing.Size(992, 642)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Button_to_Focus)
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Main"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Ridgeline Land Works"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip_Main.ResumeLayout(False)
        Me.ToolStrip_Main.PerformLayout()
        Me.ToolStrip_COGO.ResumeLayout(False)
        Me.ToolStrip_COGO.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox55.ResumeLayout(False)
        Me.GroupBox55.PerformLayout()
        Me.GroupBox53.ResumeLayout(False)
        Me.GroupBox53.PerformLayout()
        Me.GroupBox54.ResumeLayout(False)
        Me.GroupBox54.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox50.ResumeLayout(False)
        Me.GroupBox50.PerformLayout()
        Me.GroupBox52.ResumeLayout(False)
        Me.GroupBox52.PerformLayout()
        Me.GroupBox51.ResumeLayout(False)
        Me.GroupBox51.PerformLayout()
        Me.GroupBox46.ResumeLayout(False)
        Me.GroupBox46.PerformLayout()
        Me.GroupBox49.ResumeLayout(False)
        Me.GroupBox49.PerformLayout()
        Me.GroupBox48.ResumeLayout(False)
        Me.GroupBox48.PerformLayout()
        Me.GroupBox47.ResumeLayout(False)
        Me.GroupBox47.PerformLayout()
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.GroupBox45.ResumeLayout(False)
        Me.GroupBox45.PerformLayout()
        Me.GroupBox44.ResumeLayout(False)
        Me.GroupBox44.PerformLayout()
        Me.GroupBox42.ResumeLayout(False)
        Me.GroupBox42.PerformLayout()
        Me.GroupBox43.ResumeLayout(False)
        Me.GroupBox43.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox37.ResumeLayout(False)
        Me.GroupBox37.PerformLayout()
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox35.PerformLayout()
        Me.GroupBox36.ResumeLayout(False)
        Me.GroupBox36.PerformLayout()
        Me.GroupBox40.ResumeLayout(False)
        Me.GroupBox40.PerformLayout()
        Me.GroupBox41.ResumeLayout(False)
        Me.GroupBox41.PerformLayout()
        Me.GroupBox38.ResumeLayout(False)
        Me.GroupBox38.PerformLayout()
        Me.GroupBox39.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox33.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox31.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip_Navigate.ResumeLayout(False)
        Me.ToolStrip_Navigate.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
