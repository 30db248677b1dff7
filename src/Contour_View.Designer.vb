<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Contour_View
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Contour_View))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TB_TIN = New System.Windows.Forms.ToolStripButton
        Me.TB_Contour = New System.Windows.Forms.ToolStripButton
        Me.TB_ = New System.Windows.Forms.ToolStripLabel
        Me.TB_Interval = New System.Windows.Forms.ToolStripComboBox
        Me.TB_label_every_line = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TB_1 = New System.Windows.Forms.ToolStripLabel
        Me.TB_Density = New System.Windows.Forms.ToolStripComboBox
        Me.TB_2 = New System.Windows.Forms.ToolStripLabel
        Me.TB_Colors = New System.Windows.Forms.ToolStripComboBox
        Me.tb_Legend = New System.Windows.Forms.ToolStripButton
        Me.tb_Legend_placement = New System.Windows.Forms.ToolStripDropDownButton
        Me.tb_Bottom = New System.Windows.Forms.ToolStripMenuItem
        Me.tb_Right = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(675, 2)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(675, 27)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_TIN, Me.TB_Contour, Me.TB_, Me.TB_Interval, Me.TB_label_every_line, Me.ToolStripSeparator1, Me.TB_1, Me.TB_Density, Me.TB_2, Me.TB_Colors, Me.tb_Legend, Me.tb_Legend_placement})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(641, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TB_TIN
        '
        Me.TB_TIN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_TIN.Image = CType(resources.GetObject("TB_TIN.Image"), System.Drawing.Image)
        Me.TB_TIN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_TIN.Name = "TB_TIN"
        Me.TB_TIN.Size = New System.Drawing.Size(28, 22)
        Me.TB_TIN.Text = "TIN"
        '
        'TB_Contour
        '
        Me.TB_Contour.Checked = True
        Me.TB_Contour.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TB_Contour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Contour.Image = CType(resources.GetObject("TB_Contour.Image"), System.Drawing.Image)
        Me.TB_Contour.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Contour.Name = "TB_Contour"
        Me.TB_Contour.Size = New System.Drawing.Size(55, 22)
        Me.TB_Contour.Text = "Contours"
        '
        'TB_
        '
        Me.TB_.Name = "TB_"
        Me.TB_.Size = New System.Drawing.Size(45, 22)
        Me.TB_.Text = "Interval"
        '
        'TB_Interval
        '
        Me.TB_Interval.AutoSize = False
        Me.TB_Interval.BackColor = System.Drawing.Color.AliceBlue
        Me.TB_Interval.Items.AddRange(New Object() {".1", ".2", ".5", "1", "2", "5", "10", "20", "50", "100"})
        Me.TB_Interval.Name = "TB_Interval"
        Me.TB_Interval.Size = New System.Drawing.Size(40, 21)
        '
        'TB_label_every_line
        '
        Me.TB_label_every_line.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_label_every_line.Image = CType(resources.GetObject("TB_label_every_line.Image"), System.Drawing.Image)
        Me.TB_label_every_line.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_label_every_line.Name = "TB_label_every_line"
        Me.TB_label_every_line.Size = New System.Drawing.Size(68, 22)
        Me.TB_label_every_line.Text = "Elev all lines"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TB_1
        '
        Me.TB_1.Name = "TB_1"
        Me.TB_1.Size = New System.Drawing.Size(66, 22)
        Me.TB_1.Text = "Elev Density"
        '
        'TB_Density
        '
        Me.TB_Density.AutoSize = False
        Me.TB_Density.BackColor = System.Drawing.Color.AliceBlue
        Me.TB_Density.Items.AddRange(New Object() {"High", "Med", "Low"})
        Me.TB_Density.Name = "TB_Density"
        Me.TB_Density.Size = New System.Drawing.Size(50, 21)
        Me.TB_Density.Text = "Med"
        '
        'TB_2
        '
        Me.TB_2.Name = "TB_2"
        Me.TB_2.Size = New System.Drawing.Size(37, 22)
        Me.TB_2.Text = "Colors"
        '
        'TB_Colors
        '
        Me.TB_Colors.AutoSize = False
        Me.TB_Colors.BackColor = System.Drawing.Color.AliceBlue
        Me.TB_Colors.Items.AddRange(New Object() {"TIN Color", "4 Colors", "10 Colors"})
        Me.TB_Colors.Name = "TB_Colors"
        Me.TB_Colors.Size = New System.Drawing.Size(75, 21)
        Me.TB_Colors.Text = "10 Colors"
        '
        'tb_Legend
        '
        Me.tb_Legend.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_Legend.Image = CType(resources.GetObject("tb_Legend.Image"), System.Drawing.Image)
        Me.tb_Legend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_Legend.Name = "tb_Legend"
        Me.tb_Legend.Size = New System.Drawing.Size(46, 22)
        Me.tb_Legend.Text = "Legend"
        '
        'tb_Legend_placement
        '
        Me.tb_Legend_placement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_Legend_placement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_Bottom, Me.tb_Right})
        Me.tb_Legend_placement.Image = CType(resources.GetObject("tb_Legend_placement.Image"), System.Drawing.Image)
        Me.tb_Legend_placement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_Legend_placement.Name = "tb_Legend_placement"
        Me.tb_Legend_placement.Size = New System.Drawing.Size(107, 22)
        Me.tb_Legend_placement.Text = "Legend Placement"
        '
        'tb_Bottom
        '
        Me.tb_Bottom.Checked = True
        Me.tb_Bottom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tb_Bottom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_Bottom.Name = "tb_Bottom"
        Me.tb_Bottom.Size = New System.Drawing.Size(119, 22)
        Me.tb_Bottom.Text = "Bottom"
        '
        'tb_Right
        '
        Me.tb_Right.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_Right.Name = "tb_Right"
        Me.tb_Right.Size = New System.Drawing.Size(119, 22)
        Me.tb_Right.Text = "Right"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Contour_View
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(675, 432)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "Contour_View"
        Me.Text = "Contours"
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TB_TIN As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TB_Contour As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_label_every_line As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_ As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TB_Interval As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TB_Density As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TB_1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TB_2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TB_Colors As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents tb_Legend_placement As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tb_Bottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_Right As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_Legend As System.Windows.Forms.ToolStripButton
End Class
