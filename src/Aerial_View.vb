Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Aerial_View

    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Hosts an aerial plan window with a toolbar for choosing all points or a boxed selection,
    ''' point numbers, annotation, legend placement, and printing. update_points is the entry point
    ''' for outside changes: it turns change flags raised elsewhere into stale marks for both
    ''' drawings, sets the border from Annotate, and picks box or all-points drawing depending on
    ''' whether points_in_box exists. On load the form stores itself in aerial_view_form before
    ''' asking the main form to refresh views. On closing it clears that reference and unchecks the
    ''' main form's menu and toolbar entries. Scale factors, aspect_ratio and the current view are
    ''' exposed as read-only properties.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tb_All As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_Box As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_annotate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_Legend As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tb_Legend_placement As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tb_Bottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_Right As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_point_number As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tb_All_Points As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_Selected_Points As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_pointnumbers As System.Windows.Forms.ToolStripButton
    Private s_f As Integer
    Private s_s As Integer = 0
    Private s_b As Integer
    Private loading As Boolean
    Private g, p As Graphics
    Private aer_all, aer_all_points, aer_box, aer_box_points As Graphics
    Private aer_all_bm, aer_box_bm, aer_all_points_bm, aer_box_points_bm As Bitmap
    ''' <summary>
    ''' Backing values returned by scale_factor_all and scale_factor_box.
    ''' </summary>
    Private aerial_all_sf, aerial_box_sf, p_sf As Double
    Private n_0, e_0 As Single
    Private x_0, y_0 As Integer
    ''' <summary>
    ''' Margin in pixels on each side of the drawable area; update_points sets it to 30 with
    ''' Annotate checked and 10 without, and aspect_ratio subtracts it twice from each dimension.
    ''' </summary>
    Private border As Integer = 10
    Private x_max, y_max As Integer
    Private p_north_min, p_north_max, p_north_range As Double
    Private p_east_min, p_east_max, p_east_range As Double
    Private increment As Integer = 2
    Private dimensions_of_box_all, dimensions_of_box_box As String
    Private text_rectangles, print_rectangles As New c_array_rectangles
    Private aerial_box_Ubound As Integer
    Private resizing As Boolean = False
    ''' <summary>
    ''' Stale marks for the all-points and box drawings; update_points always sets both together
    ''' whenever any outside change flag is up.
    ''' </summary>
    Private local_job_changed, local_box_changed As Boolean
    ''' <summary>
    ''' Starts as no_points, so local_update_points draws nothing and view reports no_points until
    ''' another value is stored.
    ''' </summary>
    Private current_view As e_view = e_view.no_points
    Private current_points As e_points = e_points.no_points
    Private point_numbers_all As Boolean = False
    Private point_numbers_all_selected As Boolean = False
    Private point_numbers_box As Boolean = False
    Private point_numbers_box_selected As Boolean = False
    ''' <summary>
    ''' While False, update_points chooses the drawing purely from whether points_in_box is Nothing.
    ''' </summary>
    Private show_all_after_click As Boolean = False
    Private legend_changed As Boolean = False
    Private print_setup_used As Boolean = False
    Private aerial_landscape As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose, not when Dispose is reached with
        ' disposing False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Aerial_View))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tb_All = New System.Windows.Forms.ToolStripButton
        Me.tb_Box = New System.Windows.Forms.ToolStripButton
        Me.tb_point_number = New System.Windows.Forms.ToolStripDropDownButton
        Me.tb_All_Points = New System.Windows.Forms.ToolStripMenuItem
        Me.tb_Selected_Points = New System.Windows.Forms.ToolStripMenuItem
        Me.tb_annotate = New System.Windows.Forms.ToolStripButton
        Me.tb_Legend = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tb_Legend_placement = New System.Windows.Forms.ToolStripDropDownButton
        Me.tb_Bottom = New System.Windows.Forms.ToolStripMenuItem
        Me.tb_Right = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.tb_pointnumbers = New System.Windows.Forms.ToolStripButton
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(579, 1)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(579, 26)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_All, Me.tb_Box, Me.tb_pointnumbers, Me.tb_point_number, Me.tb_annotate, Me.tb_Legend, Me.ToolStripSeparator1, Me.tb_Legend_placement})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(403, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tb_All
        '
        Me.tb_All.Name = "tb_All"
        Me.tb_All.Size = New System.Drawing.Size(23, 22)
        Me.tb_All.Text = "All"
        '
        'tb_Box
        '
        Me.tb_Box.Name = "tb_Box"
        Me.tb_Box.Size = New System.Drawing.Size(29, 22)
        Me.tb_Box.Text = "Box"
        '
        'tb_point_number
        '
        Me.tb_point_number.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.tb_point_number.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_All_Points, Me.tb_Selected_Points})
        Me.tb_point_number.Name = "tb_point_number"
        Me.tb_point_number.Size = New System.Drawing.Size(13, 22)
        Me.tb_point_number.Text = "Point Numbers"
        '
        'tb_All_Points
        '
        Me.tb_All_Points.Name = "tb_All_Points"
        Me.tb_All_Points.Size = New System.Drawing.Size(158, 22)
        Me.tb_All_Points.Text = "All Points"
        '
        'tb_Selected_Points
        '
        Me.tb_Selected_Points.Name = "tb_Selected_Points"
        Me.tb_Selected_Points.Size = New System.Drawing.Size(158, 22)
        Me.tb_Selected_Points.Text = "Selected Points"
        '
        'tb_annotate
        '
        Me.tb_annotate.Checked = True
        Me.tb_annotate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tb_annotate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_annotate.Image = CType(resources.GetObject("tb_annotate.Image"), System.Drawing.Image)
        Me.tb_annotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_annotate.Name = "tb_annotate"
        Me.tb_annotate.Size = New System.Drawing.Size(56, 22)
        Me.tb_annotate.Text = "Annotate"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'tb_pointnumbers
        '
        Me.tb_pointnumbers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_pointnumbers.Image = CType(resources.GetObject("tb_pointnumbers.Image"), System.Drawing.Image)
        Me.tb_pointnumbers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_pointnumbers.Name = "tb_pointnumbers"
        Me.tb_pointnumbers.Size = New System.Drawing.Size(80, 22)
        Me.tb_pointnumbers.Text = "Point Numbers"
        '
        'Aerial_View
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(579, 435)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "Aerial_View"
        Me.Text = "Aerial"
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' The result depends on the shared change flags, on tb_annotate and on whether points_in_box
    ''' is Nothing, and every path ends in exactly one call to draw_all_points or draw_box_points.
    ''' </summary>
    Public Sub update_points()
        ' Any change reported from outside marks both the all-points and box views stale.
        If point_changed Or highlight_changed Or feature_clicked Or legend_changed Or terrain_changed Then
            local_job_changed = True
            local_box_changed = True
        End If
        ' The border is set before any drawing below so the margin follows the Annotate button;
        ' aspect_ratio reads it too.
        If tb_annotate.Checked Then
            border = 30
        Else
            border = 10
        End If
        ' This one-shot flag forces the all-points drawing once and is then cleared.
        If show_all_after_click = True Then
            ' current_points records whether a box exists, independent of which drawing follows;
            ' here all points are drawn even when it says box.
            current_points = e_points.box
            ' With no box, Box stays disabled: a box view of no box would divide by zero.
            If points_in_box Is Nothing Then current_points = e_points.no_box
            draw_all_points()
            show_all_after_click = False
        Else
            ' With no box selected, all points are drawn.
            If points_in_box Is Nothing Then
                current_points = e_points.no_box
                draw_all_points()
            Else
                current_points = e_points.box
                draw_box_points()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Redraws whatever view is current; no_points draws nothing.
    ''' </summary>
    Public Sub local_update_points()
        Select Case current_view
            Case e_view.no_points
            Case e_view.all_points
                draw_all_points()
            Case e_view.box_points
                draw_box_points()
        End Select
    End Sub
    ''' <summary>
    ''' Unchecks both the menu item and the toolbar button on the main form, so each shows the
    ''' aerial view as closed.
    ''' </summary>
    Private Sub Aerial_View_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        main_form.menu_AerialView.Checked = False
        main_form.TB_AerialView.Checked = False
        ' The shared reference is cleared before COGO_menu is called, so anything it reads sees no
        ' open aerial view.
        aerial_view_form = Nothing
        main_form.COGO_menu()
    End Sub
    Private Sub Aerial_View_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form registers itself before refresh_views runs so that refresh can reach it.
        aerial_view_form = Me
        ' Only under Vista does the toolbar get a light blue background; other systems keep the
        ' default color.
        If os = e_os_name.vista Then
            ToolStrip1.BackColor = Color.LightBlue
        End If
        ' Margins are in hundredths of an inch, so 50 is half an inch on each side.
        ' Set as a whole: reading Margins throws where no printer is installed.
        PrintDocument1.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(50, 50, 50, 50)
        My.Forms.Main.refresh_views()
    End Sub
    ''' <summary>
    ''' Returns the all-points scale factor as last stored by a drawing.
    ''' </summary>
    Public ReadOnly Property scale_factor_all() As Double
        Get
            ' Zero until a drawing sets it.
            Return aerial_all_sf
        End Get
    End Property
    Public ReadOnly Property scale_factor_box() As Double
        Get
            Return aerial_box_sf
        End Get
    End Property
    ''' <summary>
    ''' Drawable height over drawable width, without the toolbar and a border on each side. For
    ''' example, a 579x435 client, a 25-pixel toolbar and a border of 10 give (435-25-20)/(579-20) =
    ''' 390/559, about 0.698. Because "/" works in Double, a client width of exactly 2*border gives
    ''' Infinity rather than an exception.
    ''' </summary>
    Public ReadOnly Property aspect_ratio() As Double
        Get
            ' With Annotate checked the border is 30, so the same 579x435 client gives
            ' (435-25-60)/(579-60) = 350/519, about 0.674; the ratio shifts whenever update_points
            ' switches the border.
            Return CDbl((Me.ClientSize.Height - ToolStrip1.Height - 2 * border) / (Me.ClientSize.Width - 2 * border))
        End Get
    End Property
    ''' <summary>
    ''' Reports current_view, the same value local_update_points switches on.
    ''' </summary>
    Public ReadOnly Property view() As e_view
        Get
            Return current_view
        End Get
    End Property
End Class
