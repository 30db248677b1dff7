<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Job_Editor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP_Name = New System.Windows.Forms.TabPage()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TP_Notes = New System.Windows.Forms.TabPage()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TP_Settings = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Dark_theme = New System.Windows.Forms.Button()
        Me.Light_theme = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Highlight = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.AerialBack = New System.Windows.Forms.Button()
        Me.Temp = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Backsight = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Foresight = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Selected_Point = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Points = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CB_Angle_Style = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CB_Decimal_Place = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RB_Meters = New System.Windows.Forms.RadioButton()
        Me.RB_Feet = New System.Windows.Forms.RadioButton()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.TP_Name.SuspendLayout()
        Me.TP_Notes.SuspendLayout()
        Me.TP_Settings.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TP_Name)
        Me.TabControl1.Controls.Add(Me.TP_Notes)
        Me.TabControl1.Controls.Add(Me.TP_Settings)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(478, 624)
        Me.TabControl1.TabIndex = 0
        '
        'TP_Name
        '
        Me.TP_Name.BackColor = System.Drawing.SystemColors.Control
        Me.TP_Name.Controls.Add(Me.TextBox3)
        Me.TP_Name.Controls.Add(Me.Label12)
        Me.TP_Name.Controls.Add(Me.TextBox2)
        Me.TP_Name.Controls.Add(Me.Label2)
        Me.TP_Name.Controls.Add(Me.Label1)
        Me.TP_Name.Controls.Add(Me.TextBox1)
        Me.TP_Name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Name, "")
        Me.TP_Name.Location = New System.Drawing.Point(4, 22)
        Me.TP_Name.Name = "TP_Name"
        Me.TP_Name.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Name, True)
        Me.TP_Name.Size = New System.Drawing.Size(470, 598)
        Me.TP_Name.TabIndex = 0
        Me.TP_Name.Text = "Name"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(118, 95)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(297, 20)
        Me.TextBox3.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Window
        Me.Label12.Location = New System.Drawing.Point(7, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Owner"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(118, 63)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(297, 20)
        Me.TextBox2.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Window
        Me.Label2.Location = New System.Drawing.Point(7, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Data Collector File"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Location = New System.Drawing.Point(9, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Job Name"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(118, 30)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(297, 20)
        Me.TextBox1.TabIndex = 2
        '
        'TP_Notes
        '
        Me.TP_Notes.Controls.Add(Me.TextBox4)
        Me.TP_Notes.Location = New System.Drawing.Point(4, 22)
        Me.TP_Notes.Name = "TP_Notes"
        Me.TP_Notes.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Notes.Size = New System.Drawing.Size(470, 598)
        Me.TP_Notes.TabIndex = 1
        Me.TP_Notes.Text = "Notes"
        '
        'TextBox4
        '
        Me.TextBox4.AcceptsReturn = True
        Me.TextBox4.AcceptsTab = True
        Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox4.Location = New System.Drawing.Point(3, 3)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(464, 592)
        Me.TextBox4.TabIndex = 0
        '
        'TP_Settings
        '
        Me.TP_Settings.BackColor = System.Drawing.SystemColors.Window
        Me.TP_Settings.Controls.Add(Me.GroupBox4)
        Me.TP_Settings.Controls.Add(Me.GroupBox3)
        Me.TP_Settings.Controls.Add(Me.GroupBox2)
        Me.TP_Settings.Controls.Add(Me.GroupBox1)
        Me.TP_Settings.Location = New System.Drawing.Point(4, 22)
        Me.TP_Settings.Name = "TP_Settings"
        Me.TP_Settings.Size = New System.Drawing.Size(470, 598)
        Me.TP_Settings.TabIndex = 2
        Me.TP_Settings.Text = "Settings"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Highlight)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.AerialBack)
        Me.GroupBox4.Controls.Add(Me.Temp)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Backsight)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Foresight)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Selected_Point)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Points)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 259)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(191, 296)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Colors"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Dark_theme)
        Me.GroupBox5.Controls.Add(Me.Light_theme)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 232)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(178, 58)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Default Themes"
        '
        'Dark_theme
        '
        Me.Dark_theme.Location = New System.Drawing.Point(95, 20)
        Me.Dark_theme.Name = "Dark_theme"
        Me.Dark_theme.Size = New System.Drawing.Size(57, 23)
        Me.Dark_theme.TabIndex = 1
        Me.Dark_theme.Text = "Dark"
        '
        'Light_theme
        '
        Me.Light_theme.Location = New System.Drawing.Point(7, 20)
        Me.Light_theme.Name = "Light_theme"
        Me.Light_theme.Size = New System.Drawing.Size(68, 23)
        Me.Light_theme.TabIndex = 0
        Me.Light_theme.Text = "Light"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(121, 202)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 23)
        Me.Label11.TabIndex = 12
        '
        'Highlight
        '
        Me.Highlight.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Highlight.Location = New System.Drawing.Point(7, 80)
        Me.Highlight.Name = "Highlight"
        Me.Highlight.Size = New System.Drawing.Size(75, 23)
        Me.Highlight.TabIndex = 2
        Me.Highlight.Text = "Highlight"
        Me.Highlight.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(121, 171)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 23)
        Me.Label10.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(121, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 23)
        Me.Label9.TabIndex = 10
        '
        'AerialBack
        '
        Me.AerialBack.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.AerialBack.Location = New System.Drawing.Point(7, 202)
        Me.AerialBack.Name = "AerialBack"
        Me.AerialBack.Size = New System.Drawing.Size(75, 23)
        Me.AerialBack.TabIndex = 6
        Me.AerialBack.Text = "Aerial Back"
        Me.AerialBack.UseVisualStyleBackColor = False
        '
        'Temp
        '
        Me.Temp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Temp.Location = New System.Drawing.Point(7, 171)
        Me.Temp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.Temp.Name = "Temp"
        Me.Temp.Size = New System.Drawing.Size(75, 23)
        Me.Temp.TabIndex = 5
        Me.Temp.Text = "Temporary"
        Me.Temp.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(121, 110)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 23)
        Me.Label8.TabIndex = 8
        '
        'Backsight
        '
        Me.Backsight.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Backsight.Location = New System.Drawing.Point(7, 140)
        Me.Backsight.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.Backsight.Name = "Backsight"
        Me.Backsight.Size = New System.Drawing.Size(75, 23)
        Me.Backsight.TabIndex = 4
        Me.Backsight.Text = "Backsight"
        Me.Backsight.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(121, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 23)
        Me.Label7.TabIndex = 6
        '
        'Foresight
        '
        Me.Foresight.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Foresight.Location = New System.Drawing.Point(7, 110)
        Me.Foresight.Name = "Foresight"
        Me.Foresight.Size = New System.Drawing.Size(75, 23)
        Me.Foresight.TabIndex = 3
        Me.Foresight.Text = "Foresight"
        Me.Foresight.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(121, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 23)
        Me.Label6.TabIndex = 4
        '
        'Selected_Point
        '
        Me.Selected_Point.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Selected_Point.Location = New System.Drawing.Point(7, 50)
        Me.Selected_Point.Name = "Selected_Point"
        Me.Selected_Point.Size = New System.Drawing.Size(75, 23)
        Me.Selected_Point.TabIndex = 1
        Me.Selected_Point.Text = "Selected"
        Me.Selected_Point.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(121, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 23)
        Me.Label5.TabIndex = 2
        '
        'Points
        '
        Me.Points.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Points.Location = New System.Drawing.Point(7, 20)
        Me.Points.Name = "Points"
        Me.Points.Size = New System.Drawing.Size(75, 23)
        Me.Points.TabIndex = 0
        Me.Points.Text = "Points"
        Me.Points.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.CB_Angle_Style)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 162)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(191, 75)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Angle Display"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Label4"
        '
        'CB_Angle_Style
        '
        Me.CB_Angle_Style.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Angle_Style.FormattingEnabled = True
        Me.CB_Angle_Style.Items.AddRange(New Object() {"Bearing", "Decimal Degree", "Degree Minute Second"})
        Me.CB_Angle_Style.Location = New System.Drawing.Point(16, 41)
        Me.CB_Angle_Style.Name = "CB_Angle_Style"
        Me.CB_Angle_Style.Size = New System.Drawing.Size(143, 21)
        Me.CB_Angle_Style.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CB_Decimal_Place)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 69)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(191, 73)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Decimal Places"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Label3"
        '
        'CB_Decimal_Place
        '
        Me.CB_Decimal_Place.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Decimal_Place.FormattingEnabled = True
        Me.CB_Decimal_Place.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6"})
        Me.CB_Decimal_Place.Location = New System.Drawing.Point(16, 41)
        Me.CB_Decimal_Place.Name = "CB_Decimal_Place"
        Me.CB_Decimal_Place.Size = New System.Drawing.Size(145, 21)
        Me.CB_Decimal_Place.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_Meters)
        Me.GroupBox1.Controls.Add(Me.RB_Feet)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(191, 49)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Units"
        '
        'RB_Meters
        '
        Me.RB_Meters.AutoSize = True
        Me.RB_Meters.Location = New System.Drawing.Point(98, 20)
        Me.RB_Meters.Name = "RB_Meters"
        Me.RB_Meters.Size = New System.Drawing.Size(57, 17)
        Me.RB_Meters.TabIndex = 1
        Me.RB_Meters.Text = "Meters"
        '
        'RB_Feet
        '
        Me.RB_Feet.AutoSize = True
        Me.RB_Feet.Location = New System.Drawing.Point(18, 20)
        Me.RB_Feet.Name = "RB_Feet"
        Me.RB_Feet.Size = New System.Drawing.Size(46, 17)
        Me.RB_Feet.TabIndex = 0
        Me.RB_Feet.Text = "Feet"
        '
        'Timer1
        '
        '
        'Job_Editor
        '
        Me.ClientSize = New System.Drawing.Size(478, 624)
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.HelpProvider1.SetHelpKeyword(Me, "Job Editor")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Name = "Job_Editor"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Job Editor"
        Me.TabControl1.ResumeLayout(False)
        Me.TP_Name.ResumeLayout(False)
        Me.TP_Name.PerformLayout()
        Me.TP_Notes.ResumeLayout(False)
        Me.TP_Notes.PerformLayout()
        Me.TP_Settings.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TP_Name As System.Windows.Forms.TabPage
    Friend WithEvents TP_Notes As System.Windows.Forms.TabPage
    Friend WithEvents TP_Settings As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Feet As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Meters As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Decimal_Place As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Angle_Style As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Points As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Selected_Point As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents AerialBack As System.Windows.Forms.Button
    Friend WithEvents Temp As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Backsight As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Foresight As System.Windows.Forms.Button
    Friend WithEvents Highlight As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Light_theme As System.Windows.Forms.Button
    Friend WithEvents Dark_theme As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
