<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Text_View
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Text_View))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TB_All = New System.Windows.Forms.ToolStripButton()
        Me.TB_Boxed = New System.Windows.Forms.ToolStripButton()
        Me.TB_Selected = New System.Windows.Forms.ToolStripButton()
        Me.TB_Selected_Box = New System.Windows.Forms.ToolStripButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.Location = New System.Drawing.Point(0, 25)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(565, 400)
        Me.ListView1.TabIndex = 10
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Import.ico")
        Me.ImageList1.Images.SetKeyName(1, "Calculated.ico")
        Me.ImageList1.Images.SetKeyName(2, "Transverse.ico")
        Me.ImageList1.Images.SetKeyName(3, "TwoPoints.ico")
        Me.ImageList1.Images.SetKeyName(4, "Intersection.ico")
        Me.ImageList1.Images.SetKeyName(5, "Point at Interval.ico")
        Me.ImageList1.Images.SetKeyName(6, "Curve.ico")
        Me.ImageList1.Images.SetKeyName(7, "DXF_Import.ico")
        Me.ImageList1.Images.SetKeyName(8, "Contour_mouse.ico")
        Me.ImageList1.Images.SetKeyName(9, "Parallel.ico")
        '
        'Timer1
        '
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_All, Me.TB_Boxed, Me.TB_Selected, Me.TB_Selected_Box})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(565, 25)
        Me.ToolStrip1.TabIndex = 15
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TB_All
        '
        Me.TB_All.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_All.Image = CType(resources.GetObject("TB_All.Image"), System.Drawing.Image)
        Me.TB_All.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_All.Name = "TB_All"
        Me.TB_All.Size = New System.Drawing.Size(54, 22)
        Me.TB_All.Text = "All Points"
        '
        'TB_Boxed
        '
        Me.TB_Boxed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Boxed.Image = CType(resources.GetObject("TB_Boxed.Image"), System.Drawing.Image)
        Me.TB_Boxed.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Boxed.Name = "TB_Boxed"
        Me.TB_Boxed.Size = New System.Drawing.Size(73, 22)
        Me.TB_Boxed.Text = "Boxed Points"
        '
        'TB_Selected
        '
        Me.TB_Selected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Selected.Image = CType(resources.GetObject("TB_Selected.Image"), System.Drawing.Image)
        Me.TB_Selected.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Selected.Name = "TB_Selected"
        Me.TB_Selected.Size = New System.Drawing.Size(84, 22)
        Me.TB_Selected.Text = "Selected Points"
        '
        'TB_Selected_Box
        '
        Me.TB_Selected_Box.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Selected_Box.Image = CType(resources.GetObject("TB_Selected_Box.Image"), System.Drawing.Image)
        Me.TB_Selected_Box.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Selected_Box.Name = "TB_Selected_Box"
        Me.TB_Selected_Box.Size = New System.Drawing.Size(84, 22)
        Me.TB_Selected_Box.Text = "Selected in Box"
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
        'PrintDocument1
        '
        '
        'Text_View
        '
        Me.ClientSize = New System.Drawing.Size(565, 425)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Text_View"
        Me.Text = "Text View"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TB_All As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Boxed As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Selected As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Selected_Box As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
