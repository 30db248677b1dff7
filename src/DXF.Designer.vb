<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DXF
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
        Me.components = New System.ComponentModel.Container
        Me.ListView_Layer = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button_Open = New System.Windows.Forms.Button
        Me.Button_Clear = New System.Windows.Forms.Button
        Me.Button_Keep = New System.Windows.Forms.Button
        Me.CB_3D_Line = New System.Windows.Forms.CheckBox
        Me.Button_Explore = New System.Windows.Forms.Button
        Me.CB_Arc = New System.Windows.Forms.CheckBox
        Me.CB_Circle = New System.Windows.Forms.CheckBox
        Me.CB_PolyLine = New System.Windows.Forms.CheckBox
        Me.CB_Line = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button_Clear_All = New System.Windows.Forms.Button
        Me.Button_Select_All = New System.Windows.Forms.Button
        Me.ListView_Selected = New System.Windows.Forms.ListView
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView_Layer
        '
        Me.ListView_Layer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_Layer.HideSelection = False
        Me.ListView_Layer.Location = New System.Drawing.Point(15, 19)
        Me.ListView_Layer.MultiSelect = False
        Me.ListView_Layer.Name = "ListView_Layer"
        Me.ListView_Layer.Size = New System.Drawing.Size(177, 312)
        Me.ListView_Layer.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_Layer.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ListView_Layer, "Choose a layer & Line, Polyline, Vertex, Circle or Arc")
        Me.ListView_Layer.UseCompatibleStateImageBehavior = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ProgressBar1)
        Me.GroupBox2.Controls.Add(Me.Button_Open)
        Me.GroupBox2.Controls.Add(Me.Button_Clear)
        Me.GroupBox2.Controls.Add(Me.Button_Keep)
        Me.GroupBox2.Controls.Add(Me.CB_3D_Line)
        Me.GroupBox2.Controls.Add(Me.Button_Explore)
        Me.GroupBox2.Controls.Add(Me.CB_Arc)
        Me.GroupBox2.Controls.Add(Me.CB_Circle)
        Me.GroupBox2.Controls.Add(Me.CB_PolyLine)
        Me.GroupBox2.Controls.Add(Me.CB_Line)
        Me.GroupBox2.Location = New System.Drawing.Point(237, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(172, 348)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Import these points"
        '
        'Button_Open
        '
        Me.Button_Open.Location = New System.Drawing.Point(16, 313)
        Me.Button_Open.Name = "Button_Open"
        Me.Button_Open.Size = New System.Drawing.Size(88, 23)
        Me.Button_Open.TabIndex = 8
        Me.Button_Open.Text = "Open File"
        Me.ToolTip1.SetToolTip(Me.Button_Open, "Open a DXF file - Then look at the available layers")
        Me.Button_Open.UseVisualStyleBackColor = True
        '
        'Button_Clear
        '
        Me.Button_Clear.Location = New System.Drawing.Point(16, 192)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(88, 23)
        Me.Button_Clear.TabIndex = 7
        Me.Button_Clear.Text = "Clear"
        Me.Button_Clear.UseVisualStyleBackColor = True
        '
        'Button_Keep
        '
        Me.Button_Keep.Location = New System.Drawing.Point(16, 163)
        Me.Button_Keep.Name = "Button_Keep"
        Me.Button_Keep.Size = New System.Drawing.Size(88, 23)
        Me.Button_Keep.TabIndex = 6
        Me.Button_Keep.Text = "Keep Selected"
        Me.Button_Keep.UseVisualStyleBackColor = True
        '
        'CB_3D_Line
        '
        Me.CB_3D_Line.AutoSize = True
        Me.CB_3D_Line.Location = New System.Drawing.Point(16, 65)
        Me.CB_3D_Line.Name = "CB_3D_Line"
        Me.CB_3D_Line.Size = New System.Drawing.Size(77, 17)
        Me.CB_3D_Line.TabIndex = 4
        Me.CB_3D_Line.Text = "3d Polyline"
        Me.ToolTip1.SetToolTip(Me.CB_3D_Line, "Choose Me & a Layer")
        Me.CB_3D_Line.UseVisualStyleBackColor = True
        '
        'Button_Explore
        '
        Me.Button_Explore.Location = New System.Drawing.Point(16, 134)
        Me.Button_Explore.Name = "Button_Explore"
        Me.Button_Explore.Size = New System.Drawing.Size(88, 23)
        Me.Button_Explore.TabIndex = 3
        Me.Button_Explore.Text = "Explore Points"
        Me.ToolTip1.SetToolTip(Me.Button_Explore, "Read points from DXF file - then decide which points to keep")
        Me.Button_Explore.UseVisualStyleBackColor = True
        '
        'CB_Arc
        '
        Me.CB_Arc.AutoSize = True
        Me.CB_Arc.Location = New System.Drawing.Point(16, 111)
        Me.CB_Arc.Name = "CB_Arc"
        Me.CB_Arc.Size = New System.Drawing.Size(42, 17)
        Me.CB_Arc.TabIndex = 3
        Me.CB_Arc.Text = "Arc"
        Me.ToolTip1.SetToolTip(Me.CB_Arc, "Choose Me & a Layer")
        Me.CB_Arc.UseVisualStyleBackColor = True
        '
        'CB_Circle
        '
        Me.CB_Circle.AutoSize = True
        Me.CB_Circle.Location = New System.Drawing.Point(16, 88)
        Me.CB_Circle.Name = "CB_Circle"
        Me.CB_Circle.Size = New System.Drawing.Size(52, 17)
        Me.CB_Circle.TabIndex = 2
        Me.CB_Circle.Text = "Circle"
        Me.ToolTip1.SetToolTip(Me.CB_Circle, "Choose Me & a Layer")
        Me.CB_Circle.UseVisualStyleBackColor = True
        '
        'CB_PolyLine
        '
        Me.CB_PolyLine.AutoSize = True
        Me.CB_PolyLine.Location = New System.Drawing.Point(16, 42)
        Me.CB_PolyLine.Name = "CB_PolyLine"
        Me.CB_PolyLine.Size = New System.Drawing.Size(62, 17)
        Me.CB_PolyLine.TabIndex = 1
        Me.CB_PolyLine.Text = "Polyline"
        Me.ToolTip1.SetToolTip(Me.CB_PolyLine, "Choose Me & a Layer")
        Me.CB_PolyLine.UseVisualStyleBackColor = True
        '
        'CB_Line
        '
        Me.CB_Line.AutoSize = True
        Me.CB_Line.Location = New System.Drawing.Point(16, 19)
        Me.CB_Line.Name = "CB_Line"
        Me.CB_Line.Size = New System.Drawing.Size(46, 17)
        Me.CB_Line.TabIndex = 0
        Me.CB_Line.Text = "Line"
        Me.ToolTip1.SetToolTip(Me.CB_Line, "Choose Me & a Layer")
        Me.CB_Line.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ListView_Layer)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(207, 348)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Layer Name in DXF file"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Button_Clear_All)
        Me.GroupBox3.Controls.Add(Me.Button_Select_All)
        Me.GroupBox3.Controls.Add(Me.ListView_Selected)
        Me.GroupBox3.Location = New System.Drawing.Point(424, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(205, 348)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select Points to Inspect Here"
        '
        'Button_Clear_All
        '
        Me.Button_Clear_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Clear_All.Location = New System.Drawing.Point(114, 320)
        Me.Button_Clear_All.Name = "Button_Clear_All"
        Me.Button_Clear_All.Size = New System.Drawing.Size(75, 20)
        Me.Button_Clear_All.TabIndex = 4
        Me.Button_Clear_All.Text = "Clear All"
        Me.Button_Clear_All.UseVisualStyleBackColor = True
        '
        'Button_Select_All
        '
        Me.Button_Select_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Select_All.Location = New System.Drawing.Point(16, 320)
        Me.Button_Select_All.Name = "Button_Select_All"
        Me.Button_Select_All.Size = New System.Drawing.Size(75, 20)
        Me.Button_Select_All.TabIndex = 3
        Me.Button_Select_All.Text = "Select  All"
        Me.Button_Select_All.UseVisualStyleBackColor = True
        '
        'ListView_Selected
        '
        Me.ListView_Selected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_Selected.HideSelection = False
        Me.ListView_Selected.Location = New System.Drawing.Point(16, 19)
        Me.ListView_Selected.Name = "ListView_Selected"
        Me.ListView_Selected.Size = New System.Drawing.Size(173, 296)
        Me.ListView_Selected.TabIndex = 2
        Me.ListView_Selected.UseCompatibleStateImageBehavior = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 231)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(138, 23)
        Me.ProgressBar1.TabIndex = 9
        '
        'DXF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 372)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "DXF"
        Me.Text = "DXF Import"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView_Layer As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Arc As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Circle As System.Windows.Forms.CheckBox
    Friend WithEvents CB_PolyLine As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Line As System.Windows.Forms.CheckBox
    Friend WithEvents CB_3D_Line As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Explore As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Clear As System.Windows.Forms.Button
    Friend WithEvents Button_Keep As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView_Selected As System.Windows.Forms.ListView
    Friend WithEvents Button_Open As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button_Clear_All As System.Windows.Forms.Button
    Friend WithEvents Button_Select_All As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
