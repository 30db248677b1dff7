Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(151, 6)
        '
        'menu_JobEditor
        '
        Me.menu_JobEditor.Name = "menu_JobEditor"
        Me.menu_JobEditor.Size = New System.Drawing.Size(154, 22)
        Me.menu_JobEditor.Text = "Job Editor"
        '
        'menu_FeatureEditor
        '
        Me.menu_FeatureEditor.Name = "menu_FeatureEditor"
        Me.menu_FeatureEditor.Size = New System.Drawing.Size(154, 22)
        Me.menu_FeatureEditor.Text = "Feature Editor"
        '
        'menu_Help
        '
        Me.menu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Contents, Me.menu_Index, Me.ToolStripSeparator12, Me.menu_Program_Features, Me.menu_Activate, Me.menu_EULA, Me.ToolStripSeparator13, Me.menu_Support, Me.menu_About})
        Me.menu_Help.Name = "menu_Help"
        Me.menu_Help.Size = New System.Drawing.Size(40, 20)
        Me.menu_Help.Text = "&Help"
        '
        'menu_Contents
        '
        Me.menu_Contents.Name = "menu_Contents"
        Me.menu_Contents.Size = New System.Drawing.Size(204, 22)
        Me.menu_Contents.Text = "Contents"
        '
        'menu_Index
        '
        Me.menu_Index.Name = "menu_Index"
        Me.menu_Index.Size = New System.Drawing.Size(204, 22)
        Me.menu_Index.Text = "Index"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(201, 6)
        '
        'menu_Program_Features
        '
        Me.menu_Program_Features.Name = "menu_Program_Features"
        Me.menu_Program_Features.Size = New System.Drawing.Size(204, 22)
        Me.menu_Program_Features.Text = "Program Active Features"
        '
        'menu_Activate
        '
        Me.menu_Activate.Name = "menu_Activate"
        Me.menu_Activate.Size = New System.Drawing.Size(204, 22)
        Me.menu_Activate.Text = "Activate"
        '
        'menu_EULA
        '
        Me.menu_EULA.Name = "menu_EULA"
        Me.menu_EULA.Size = New System.Drawing.Size(204, 22)
        Me.menu_EULA.Text = "License Agreement"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(201, 6)
        '
        'menu_Support
        '
        Me.menu_Support.Name = "menu_Support"
        Me.menu_Support.Size = New System.Drawing.Size(204, 22)
        Me.menu_Support.Text = "Support"
        '
        'menu_About
        '
        Me.menu_About.Name = "menu_About"
        Me.menu_About.Size = New System.Drawing.Size(204, 22)
        Me.menu_About.Text = "About"
        '
        'ToolStrip_Main
        '
        Me.ToolStrip_Main.AllowMerge = False
        Me.ToolStrip_Main.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_New, Me.TB_Open, Me.TB_Save, Me.ToolStripSeparator6, Me.TB_PrintPreview, Me.TB_Print, Me.ToolStripSeparator7, Me.TB_Import_DXF, Me.TB_Import, Me.TB_Export, Me.ToolStripSeparator8, Me.TB_TreeView, Me.TB_Navigate, Me.ToolStripSeparator9, Me.TB_TextView, Me.TB_AerialView, Me.TB_ProfileView, Me.TB_ContourView, Me.TB_JobEditor, Me.TB_FeatureEditor, Me.ToolStripSeparator14, Me.TB_Dimension, Me.TB_Dim_Angle, Me.TB_Dim_Text, Me.TB_Dim_North})
        Me.ToolStrip_Main.Location = New System.Drawing.Point(3, 24)
        Me.ToolStrip_Main.Name = "ToolStrip_Main"
        Me.ToolStrip_Main.Size = New System.Drawing.Size(502, 25)
        Me.ToolStrip_Main.TabIndex = 1
        Me.ToolStrip_Main.Text = "ToolStrip1"
        '
        'TB_New
        '
        Me.TB_New.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_New.Image = CType(resources.GetObject("TB_New.Image"), System.Drawing.Image)
        Me.TB_New.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_New.Name = "TB_New"
        Me.TB_New.Size = New System.Drawing.Size(23, 22)
        Me.TB_New.Text = "ToolStripButton1"
        Me.TB_New.ToolTipText = "New Job"
        '
        'TB_Open
        '
        Me.TB_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Open.Image = CType(resources.GetObject("TB_Open.Image"), System.Drawing.Image)
        Me.TB_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Open.Name = "TB_Open"
        Me.TB_Open.Size = New System.Drawing.Size(23, 22)
        Me.TB_Open.Text = "ToolStripButton2"
        Me.TB_Open.ToolTipText = "Open Existing Job"
        '
        'TB_Save
        '
        Me.TB_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Save.Image = CType(resources.GetObject("TB_Save.Image"), System.Drawing.Image)
        Me.TB_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Save.Name = "TB_Save"
        Me.TB_Save.Size = New System.Drawing.Size(23, 22)
        Me.TB_Save.Text = "ToolStripButton5"
        Me.TB_Save.ToolTipText = "Save Current Job"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'TB_PrintPreview
        '
        Me.TB_PrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_PrintPreview.Image = CType(resources.GetObject("TB_PrintPreview.Image"), System.Drawing.Image)
        Me.TB_PrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_PrintPreview.Name = "TB_PrintPreview"
        Me.TB_PrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.TB_PrintPreview.Text = "ToolStripButton6"
        Me.TB_PrintPreview.ToolTipText = "Print Preview"
        '
        'TB_Print
        '
        Me.TB_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Print.Image = CType(resources.GetObject("TB_Print.Image"), System.Drawing.Image)
        Me.TB_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Print.Name = "TB_Print"
        Me.TB_Print.Size = New System.Drawing.Size(23, 22)
        Me.TB_Print.Text = "ToolStripButton7"
        Me.TB_Print.ToolTipText = "Print"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'TB_Import_DXF
        '
        Me.TB_Import_DXF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Import_DXF.Image = CType(resources.GetObject("TB_Import_DXF.Image"), System.Drawing.Image)
        Me.TB_Import_DXF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Import_DXF.Name = "TB_Import_DXF"
        Me.TB_Import_DXF.Size = New System.Drawing.Size(23, 22)
        Me.TB_Import_DXF.Text = "Import DXF file"
        '
        'TB_Import
        '
        Me.TB_Import.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Import.Image = CType(resources.GetObject("TB_Import.Image"), System.Drawing.Image)
        Me.TB_Import.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Import.Name = "TB_Import"
        Me.TB_Import.Size = New System.Drawing.Size(23, 22)
        Me.TB_Import.Text = "ToolStripButton8"
        Me.TB_Import.ToolTipText = "Import ASCII file"
        '
        'TB_Export
        '
        Me.TB_Export.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Export.Image = CType(resources.GetObject("TB_Export.Image"), System.Drawing.Image)
        Me.TB_Export.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Export.Name = "TB_Export"
        Me.TB_Export.Size = New System.Drawing.Size(23, 22)
        Me.TB_Export.Text = "ToolStripButton9"
        Me.TB_Export.ToolTipText = "Export ASCII file - filtered by Terrain and Navigate Box"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'TB_TreeView
        '
        Me.TB_TreeView.BackColor = System.Drawing.SystemColors.Control
        Me.TB_TreeView.Checked = True
        Me.TB_TreeView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TB_TreeView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_TreeView.Image = CType(resources.GetObject("TB_TreeView.Image"), System.Drawing.Image)
        Me.TB_TreeView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_TreeView.Name = "TB_TreeView"
        Me.TB_TreeView.Size = New System.Drawing.Size(23, 22)
        Me.TB_TreeView.Text = "ToolStripButton10"
        Me.TB_TreeView.ToolTipText = "Toggle Treeview visibility"
        '
        'TB_Navigate
        '
        Me.TB_Navigate.Checked = True
        Me.TB_Navigate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TB_Navigate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Navigate.Image = CType(resources.GetObject("TB_Navigate.Image"), System.Drawing.Image)
        Me.TB_Navigate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Navigate.Name = "TB_Navigate"
        Me.TB_Navigate.Size = New System.Drawing.Size(23, 22)
        Me.TB_Navigate.Text = "ToolStripButton11"
        Me.TB_Navigate.ToolTipText = "Toggle Navigate Panel visibility"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'TB_TextView
        '
        Me.TB_TextView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_TextView.Image = CType(resources.GetObject("TB_TextView.Image"), System.Drawing.Image)
        Me.TB_TextView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_TextView.Name = "TB_TextView"
        Me.TB_TextView.Size = New System.Drawing.Size(23, 22)
        Me.TB_TextView.Text = "ToolStripButton12"
        Me.TB_TextView.ToolTipText = "Text View"
        '
        'TB_AerialView
        '
        Me.TB_AerialView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_AerialView.Image = CType(resources.GetObject("TB_AerialView.Image"), System.Drawing.Image)
        Me.TB_AerialView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_AerialView.Name = "TB_AerialView"
        Me.TB_AerialView.Size = New System.Drawing.Size(23, 22)
        Me.TB_AerialView.Text = "ToolStripButton13"
        Me.TB_AerialView.ToolTipText = "Aerial View"
        '
        'TB_ProfileView
        '
        Me.TB_ProfileView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_ProfileView.Image = CType(resources.GetObject("TB_ProfileView.Image"), System.Drawing.Image)
        Me.TB_ProfileView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_ProfileView.Name = "TB_ProfileView"
        Me.TB_ProfileView.Size = New System.Drawing.Size(23, 22)
        Me.TB_ProfileView.Text = "ToolStripButton14"
        Me.TB_ProfileView.ToolTipText = "Profile View"
        '
        'TB_ContourView
        '
        Me.TB_ContourView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_ContourView.Image = CType(resources.GetObject("TB_ContourView.Image"), System.Drawing.Image)
        Me.TB_ContourView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_ContourView.Name = "TB_ContourView"
        Me.TB_ContourView.Size = New System.Drawing.Size(23, 22)
        Me.TB_ContourView.Text = "Contour"
        Me.TB_ContourView.ToolTipText = "Contour View"
        '
        'TB_JobEditor
        '
        Me.TB_JobEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_JobEditor.Image = CType(resources.GetObject("TB_JobEditor.Image"), System.Drawing.Image)
        Me.TB_JobEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_JobEditor.Name = "TB_JobEditor"
        Me.TB_JobEditor.Size = New System.Drawing.Size(23, 22)
        Me.TB_JobEditor.Text = "ToolStripButton15"
        Me.TB_JobEditor.ToolTipText = "Job Editor"
        '
        'TB_FeatureEditor
        '
        Me.TB_FeatureEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_FeatureEditor.Image = CType(resources.GetObject("TB_FeatureEditor.Image"), System.Drawing.Image)
        Me.TB_FeatureEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_FeatureEditor.Name = "TB_FeatureEditor"
        Me.TB_FeatureEditor.Size = New System.Drawing.Size(23, 22)
        Me.TB_FeatureEditor.Text = "ToolStripButton16"
        Me.TB_FeatureEditor.ToolTipText = "Feature Editor"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'TB_Dimension
        '
        Me.TB_Dimension.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Dimension.Image = CType(resources.GetObject("TB_Dimension.Image"), System.Drawing.Image)
        Me.TB_Dimension.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Dimension.Name = "TB_Dimension"
        Me.TB_Dimension.Size = New System.Drawing.Size(23, 22)
        Me.TB_Dimension.Text = "Dimension"
        '
        'TB_Dim_Angle
        '
        Me.TB_Dim_Angle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Dim_Angle.Image = My.Resources.Resources.Angle_Dimension
        Me.TB_Dim_Angle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Dim_Angle.Name = "TB_Dim_Angle"
        Me.TB_Dim_Angle.Size = New System.Drawing.Size(23, 22)
        Me.TB_Dim_Angle.Text = "Angular Dimension"
        '
        'TB_Dim_Text
        '
        Me.TB_Dim_Text.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Dim_Text.Image = CType(resources.GetObject("TB_Dim_Text.Image"), System.Drawing.Image)
        Me.TB_Dim_Text.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Dim_Text.Name = "TB_Dim_Text"
        Me.TB_Dim_Text.Size = New System.Drawing.Size(23, 22)
        Me.TB_Dim_Text.Text = "Text Annotation"
        '
        'TB_Dim_North
        '
        Me.TB_Dim_North.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Dim_North.Image = CType(resources.GetObject("TB_Dim_North.Image"), System.Drawing.Image)
        Me.TB_Dim_North.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Dim_North.Name = "TB_Dim_North"
        Me.TB_Dim_North.Size = New System.Drawing.Size(23, 22)
        Me.TB_Dim_North.Text = "North Arrow"
        '
        'ToolStrip_COGO
        '
        Me.ToolStrip_COGO.AllowMerge = False
        Me.ToolStrip_COGO.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ToolStrip_COGO.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip_COGO.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_Inverse, Me.TB_Point_Line, Me.TB_Point_Plane, Me.TB_M_Distance, Me.TB_Area, Me.TB_Angle, Me.TB_Intersection, Me.TB_Parallel, Me.TB_Point_2_Points, Me.TB_Point_at_Elevation, Me.TB_Point_at_Interval, Me.TB_Point, Me.TB_Comment, Me.TB_Transverse, Me.TB_Curve, Me.TB_Rotate, Me.TB_TIN_volume, Me.TB_Cut_Fill})
        Me.ToolStrip_COGO.Location = New System.Drawing.Point(507, 24)
        Me.ToolStrip_COGO.Name = "ToolStrip_COGO"
        Me.ToolStrip_COGO.Size = New System.Drawing.Size(426, 25)
        Me.ToolStrip_COGO.TabIndex = 2
        Me.ToolStrip_COGO.Text = "ToolStrip1"
        '
        'TB_Inverse
        '
        Me.TB_Inverse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Inverse.Image = CType(resources.GetObject("TB_Inverse.Image"), System.Drawing.Image)
        Me.TB_Inverse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Inverse.Name = "TB_Inverse"
        Me.TB_Inverse.Size = New System.Drawing.Size(23, 22)
        Me.TB_Inverse.Text = "ToolStripButton3"
        Me.TB_Inverse.ToolTipText = "Inverse  Point to Point"
        '
        'TB_Point_Line
        '
        Me.TB_Point_Line.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Point_Line.Image = CType(resources.GetObject("TB_Point_Line.Image"), System.Drawing.Image)
        Me.TB_Point_Line.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Point_Line.Name = "TB_Point_Line"
        Me.TB_Point_Line.Size = New System.Drawing.Size(23, 22)
        Me.TB_Point_Line.Text = "ToolStripButton4"
        Me.TB_Point_Line.ToolTipText = "Distance of Point to Line"
        '
        'TB_Point_Plane
        '
        Me.TB_Point_Plane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Point_Plane.Image = CType(resources.GetObject("TB_Point_Plane.Image"), System.Drawing.Image)
        Me.TB_Point_Plane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Point_Plane.Name = "TB_Point_Plane"
        Me.TB_Point_Plane.Size = New System.Drawing.Size(23, 22)
        Me.TB_Point_Plane.Text = "ToolStripButton1"
        Me.TB_Point_Plane.ToolTipText = "Distance of Point to Plane"
        '
        'TB_M_Distance
        '
        Me.TB_M_Distance.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_M_Distance.Image = CType(resources.GetObject("TB_M_Distance.Image"), System.Drawing.Image)
        Me.TB_M_Distance.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_M_Distance.Name = "TB_M_Distance"
        Me.TB_M_Distance.Size = New System.Drawing.Size(23, 22)
        Me.TB_M_Distance.Text = "Mulitiple point distance"
        '
        'TB_Area
        '
        Me.TB_Area.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Area.Image = CType(resources.GetObject("TB_Area.Image"), System.Drawing.Image)
        Me.TB_Area.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Area.Name = "TB_Area"
        Me.TB_Area.Size = New System.Drawing.Size(23, 22)
        Me.TB_Area.Text = "ToolStripButton2"
        Me.TB_Area.ToolTipText = "Area"
        '
        'TB_Angle
        '
        Me.TB_Angle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Angle.Image = CType(resources.GetObject("TB_Angle.Image"), System.Drawing.Image)
        Me.TB_Angle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Angle.Name = "TB_Angle"
        Me.TB_Angle.Size = New System.Drawing.Size(23, 22)
        Me.TB_Angle.Text = "ToolStripButton5"
        Me.TB_Angle.ToolTipText = "Angle - Given Vertex,Point,Point"
        '
        'TB_Intersection
        '
        Me.TB_Intersection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Intersection.Image = CType(resources.GetObject("TB_Intersection.Image"), System.Drawing.Image)
        Me.TB_Intersection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Intersection.Name = "TB_Intersection"
        Me.TB_Intersection.Size = New System.Drawing.Size(23, 22)
        Me.TB_Intersection.Text = "ToolStripButton1"
        Me.TB_Intersection.ToolTipText = "Calculate the Intersection of 2 lines"
        '
        'TB_Parallel
        '
        Me.TB_Parallel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Parallel.Image = CType(resources.GetObject("TB_Parallel.Image"), System.Drawing.Image)
        Me.TB_Parallel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Parallel.Name = "TB_Parallel"
        Me.TB_Parallel.Size = New System.Drawing.Size(23, 22)
        Me.TB_Parallel.Text = "ToolStripButton3"
        Me.TB_Parallel.ToolTipText = "Create Parallel Line"
        '
        'TB_Point_2_Points
        '
        Me.TB_Point_2_Points.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Point_2_Points.Image = CType(resources.GetObject("TB_Point_2_Points.Image"), System.Drawing.Image)
        Me.TB_Point_2_Points.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Point_2_Points.Name = "TB_Point_2_Points"
        Me.TB_Point_2_Points.Size = New System.Drawing.Size(23, 22)
        Me.TB_Point_2_Points.Text = "ToolStripButton4"
        Me.TB_Point_2_Points.ToolTipText = "New Point knowing the distance from 2 existing points"
        '
        'TB_Point_at_Elevation
        '
        Me.TB_Point_at_Elevation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Point_at_Elevation.Image = CType(resources.GetObject("TB_Point_at_Elevation.Image"), System.Drawing.Image)
        Me.TB_Point_at_Elevation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Point_at_Elevation.Name = "TB_Point_at_Elevation"
        Me.TB_Point_at_Elevation.Size = New System.Drawing.Size(23, 22)
        Me.TB_Point_at_Elevation.Text = "ToolStripButton1"
        Me.TB_Point_at_Elevation.ToolTipText = "New point on line - at entered  elevation"
        '
        'TB_Point_at_Interval
        '
        Me.TB_Point_at_Interval.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Point_at_Interval.Image = CType(resources.GetObject("TB_Point_at_Interval.Image"), System.Drawing.Image)
        Me.TB_Point_at_Interval.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Point_at_Interval.Name = "TB_Point_at_Interval"
        Me.TB_Point_at_Interval.Size = New System.Drawing.Size(23, 22)
        Me.TB_Point_at_Interval.Text = "Point at Interval"
        Me.TB_Point_at_Interval.ToolTipText = "Create new Points on a line - at an Interval"
        '
        'TB_Point
        '
        Me.TB_Point.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Point.Image = CType(resources.GetObject("TB_Point.Image"), System.Drawing.Image)
        Me.TB_Point.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Point.Name = "TB_Point"
        Me.TB_Point.Size = New System.Drawing.Size(23, 22)
        Me.TB_Point.Text = "ToolStripButton6"
        Me.TB_Point.ToolTipText = "Edit a Point"
        '
        'TB_Comment
        '
        Me.TB_Comment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Comment.Image = CType(resources.GetObject("TB_Comment.Image"), System.Drawing.Image)
        Me.TB_Comment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Comment.Name = "TB_Comment"
        Me.TB_Comment.Size = New System.Drawing.Size(23, 22)
        Me.TB_Comment.Text = "Comment Editor"
        '
        'TB_Transverse
        '
        Me.TB_Transverse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Transverse.Image = CType(resources.GetObject("TB_Transverse.Image"), System.Drawing.Image)
        Me.TB_Transverse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Transverse.Name = "TB_Transverse"
        Me.TB_Transverse.Size = New System.Drawing.Size(23, 22)
        Me.TB_Transverse.Text = "ToolStripButton7"
        Me.TB_Transverse.ToolTipText = "Transverse"
        '
        'TB_Curve
        '
        Me.TB_Curve.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Curve.Image = CType(resources.GetObject("TB_Curve.Image"), System.Drawing.Image)
        Me.TB_Curve.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Curve.Name = "TB_Curve"
        Me.TB_Curve.Size = New System.Drawing.Size(23, 22)
        Me.TB_Curve.Text = "ToolStripButton8"
        Me.TB_Curve.ToolTipText = "Curve"
        '
        'TB_Rotate
        '
        Me.TB_Rotate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Rotate.Image = CType(resources.GetObject("TB_Rotate.Image"), System.Drawing.Image)
        Me.TB_Rotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Rotate.Name = "TB_Rotate"
        Me.TB_Rotate.Size = New System.Drawing.Size(23, 22)
        Me.TB_Rotate.Text = "Rotate / Translate"
        '
        'TB_TIN_volume
        '
        Me.TB_TIN_volume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_TIN_volume.Image = CType(resources.GetObject("TB_TIN_volume.Image"), System.Drawing.Image)
        Me.TB_TIN_volume.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_TIN_volume.Name = "TB_TIN_volume"
        Me.TB_TIN_volume.Size = New System.Drawing.Size(23, 22)
        Me.TB_TIN_volume.Text = "TIN volume"
        Me.TB_TIN_volume.ToolTipText = "Calculate the difference in volume from two TIN's"
        '
        'TB_Cut_Fill
        '
        Me.TB_Cut_Fill.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TB_Cut_Fill.Image = CType(resources.GetObject("TB_Cut_Fill.Image"), System.Drawing.Image)
        Me.TB_Cut_Fill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TB_Cut_Fill.Name = "TB_Cut_Fill"
        Me.TB_Cut_Fill.Size = New System.Drawing.Size(23, 22)
        Me.TB_Cut_Fill.Text = "ToolStripButton1"
        Me.TB_Cut_Fill.ToolTipText = "Calculate Cut and Fill from TIN's"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(173, 52)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 567)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SplitContainer1.Location = New System.Drawing.Point(176, 52)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.AliceBlue
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox55)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox53)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox50)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox46)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox28)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox42)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox34)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox40)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox38)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox33)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox32)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox22)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox30)
        Me.SplitContainer1.Panel2.Controls.Add(Me.t_Save_Advance)
        Me.SplitContainer1.Panel2.Controls.Add(Me.t_Save_Stay)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox16)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox15)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button_D2P_Keep)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button_D2P_Clear)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox12)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Save_Button)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Clear_Button)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip_Navigate)
        Me.SplitContainer1.Size = New System.Drawing.Size(200, 567)
        Me.SplitContainer1.SplitterDistance = 133
        Me.SplitContainer1.TabIndex = 4
        Me.SplitContainer1.Text = "SplitContainer1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        HelpProvider1.SetHelpKeyword(Me.Panel1, "")
        HelpProvider1.SetHelpNavigator(Me.Panel1, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        HelpProvider1.SetShowHelp(Me.Panel1, True)
        Me.Panel1.Size = New System.Drawing.Size(200, 133)
        Me.Panel1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Panel1, "Click an area to zoom to that point" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Right Click to unzoom" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mouse to edge to move zoomed area - arrow keys" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+ and - to change zoomed size - pageup & pagedown")
        '
        'GroupBox55
        '
        Me.GroupBox55.Controls.Add(Me.CB_NA_Visible)
        Me.GroupBox55.Controls.Add(Me.Button_NA_Color)
        Me.GroupBox55.Controls.Add(Me.Button_NA_font)
        Me.GroupBox55.Location = New System.Drawing.Point(13, 47)
        Me.GroupBox55.Name = "GroupBox55"
        Me.GroupBox55.Size = New System.Drawing.Size(173, 103)
        Me.GroupBox55.TabIndex = 117
        Me.GroupBox55.TabStop = False
        Me.GroupBox55.Text = "GroupBox55"
        '
        'CB_NA_Visible
        '
        Me.CB_NA_Visible.AutoSize = True
        Me.CB_NA_Visible.Location = New System.Drawing.Point(10, 66)
        Me.CB_NA_Visible.Name = "CB_NA_Visible"
        Me.CB_NA_Visible.Size = New System.Drawing.Size(56, 17)
        Me.CB_NA_Visible.TabIndex = 2
        Me.CB_NA_Visible.Text = "Visible"
        Me.CB_NA_Visible.UseVisualStyleBackColor = True
        '
        'Button_NA_Color
        '
        Me.Button_NA_Color.Location = New System.Drawing.Point(113, 31)
        Me.Button_NA_Color.Name = "Button_NA_Color"
        Me.Button_NA_Color.Size = New System.Drawing.Size(47, 20)
        Me.Button_NA_Color.TabIndex = 1
        Me.Button_NA_Color.Text = "Color"
        Me.Button_NA_Color.UseVisualStyleBackColor = True
        '
        'Button_NA_font
        '
        Me.Button_NA_font.Location = New System.Drawing.Point(10, 31)
        Me.Button_NA_font.Name = "Button_NA_font"
        Me.Button_NA_font.Size = New System.Drawing.Size(47, 20)
        Me.Button_NA_font.TabIndex = 0
        Me.Button_NA_font.Text = "Font"
        Me.Button_NA_font.UseVisualStyleBackColor = True
        '
        'GroupBox53
        '
        Me.GroupBox53.Controls.Add(Me.Label209)
        Me.GroupBox53.Controls.Add(Me.Label207)
        Me.GroupBox53.Controls.Add(Me.GroupBox54)
        Me.GroupBox53.Controls.Add(Me.CB_Text)
        Me.GroupBox53.Controls.Add(Me.TextBox25)
        Me.GroupBox53.Controls.Add(Me.RB_text_edit)
        Me.GroupBox53.Controls.Add(Me.RB_text_new)
        Me.GroupBox53.Location = New System.Drawing.Point(600, 43)
        Me.GroupBox53.Name = "GroupBox53"
        Me.GroupBox53.Size = New System.Drawing.Size(173, 334)
        Me.GroupBox53.TabIndex = 116
        Me.GroupBox53.TabStop = False
        Me.GroupBox53.Text = "GroupBox53"
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(6, 120)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(51, 13)
        Me.Label209.TabIndex = 6
        Me.Label209.Text = "Label209"
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(4, 150)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(51, 13)
        Me.Label207.TabIndex = 5
        Me.Label207.Text = "Label207"
        '
        'GroupBox54
        '
        Me.GroupBox54.Controls.Add(Me.Label208)
        Me.GroupBox54.Controls.Add(Me.CB_text_visible)
        Me.GroupBox54.Controls.Add(Me.Button_text_delete)
        Me.GroupBox54.Controls.Add(Me.Button_text_color)
        Me.GroupBox54.Controls.Add(Me.TrackBar1)
        Me.GroupBox54.Controls.Add(Me.Button_text_font)
        Me.GroupBox54.Location = New System.Drawing.Point(6, 194)
        Me.GroupBox54.Name = "GroupBox54"
        Me.GroupBox54.Size = New System.Drawing.Size(161, 132)
        Me.GroupBox54.TabIndex = 4
        Me.GroupBox54.TabStop = False
        Me.GroupBox54.Text = "Text Properties"
        '
        'Label208
        '
        Me.Label208.AutoSize = True
        Me.Label208.Location = New System.Drawing.Point(7, 18)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(58, 13)
        Me.Label208.TabIndex = 6
        Me.Label208.Text = "Text Angle"
        '
        'CB_text_visible
        '
        Me.CB_text_visible.AutoSize = True
        Me.CB_text_visible.Location = New System.Drawing.Point(10, 109)
        Me.CB_text_visible.Name = "CB_text_visible"
        Me.CB_text_visible.Size = New System.Drawing.Size(56, 17)
        Me.CB_text_visible.TabIndex = 4
        Me.CB_text_visible.Text = "Visible"
        Me.CB_text_visible.UseVisualStyleBackColor = True
        '
        'Button_text_delete
        '
        Me.Button_text_delete.Location = New System.Drawing.Point(105, 107)
        Me.Button_text_delete.Name = "Button_text_delete"
        Me.Button_text_delete.Size = New System.Drawing.Size(50, 19)
        Me.Button_text_delete.TabIndex = 3
        Me.Button_text_delete.Text = "Delete"
        Me.Button_text_delete.UseVisualStyleBackColor = True
        '
        'Button_text_color
        '
        Me.Button_text_color.Location = New System.Drawing.Point(105, 78)
        Me.Button_text_color.Name = "Button_text_color"
        Me.Button_text_color.Size = New System.Drawing.Size(50, 19)
        Me.Button_text_color.TabIndex = 2
        Me.Button_text_color.Text = "Color"
        Me.Button_text_color.UseVisualStyleBackColor = True
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(6, 33)
        Me.TrackBar1.Maximum = 360
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(144, 45)
        Me.TrackBar1.TabIndex = 1
        '
        'Button_text_font
        '
        Me.Button_text_font.Location = New System.Drawing.Point(10, 78)
        Me.Button_text_font.Name = "Button_text_font"
        Me.Button_text_font.Size = New System.Drawing.Size(47, 19)
        Me.Button_text_font.TabIndex = 0
        Me.Button_text_font.Text = "Font"
        Me.Button_text_font.UseVisualStyleBackColor = True
        '
        'CB_Text
        '
        Me.CB_Text.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Text.FormattingEnabled = True
        Me.CB_Text.Location = New System.Drawing.Point(6, 170)
        Me.CB_Text.Name = "CB_Text"
        Me.CB_Text.Size = New System.Drawing.Size(161, 21)
        Me.CB_Text.TabIndex = 3
        '
        'TextBox25
        '
        Me.TextBox25.AcceptsReturn = True
        Me.TextBox25.Location = New System.Drawing.Point(6, 53)
        Me.TextBox25.Multiline = True
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(161, 54)
        Me.TextBox25.TabIndex = 2
        '
        'RB_text_edit
        '
        Me.RB_text_edit.AutoSize = True
        Me.RB_text_edit.Location = New System.Drawing.Point(70, 19)
        Me.RB_text_edit.Name = "RB_text_edit"
        Me.RB_text_edit.Size = New System.Drawing.Size(43, 17)
        Me.RB_text_edit.TabIndex = 1
        Me.RB_text_edit.TabStop = True
        Me.RB_text_edit.Text = "Edit"
        Me.RB_text_edit.UseVisualStyleBackColor = True
        '
        'RB_text_new
        '
        Me.RB_text_new.AutoSize = True
        Me.RB_text_new.Location = New System.Drawing.Point(7, 19)
        Me.RB_text_new.Name = "RB_text_new"
        Me.RB_text_new.Size = New System.Drawing.Size(47, 17)
        Me.RB_text_new.TabIndex = 0
        Me.RB_text_new.TabStop = True
        Me.RB_text_new.Text = "New"
        Me.RB_text_new.UseVisualStyleBackColor = True
        '
        'GroupBox50
        '
        Me.GroupBox50.Controls.Add(Me.GroupBox52)
        Me.GroupBox50.Controls.Add(Me.CBa_dimension)
        Me.GroupBox50.Controls.Add(Me.GroupBox51)
        Me.GroupBox50.Controls.Add(Me.RBa_dim_edit)
        Me.GroupBox50.Controls.Add(Me.RBa_dim_new)
        Me.GroupBox50.Location = New System.Drawing.Point(600, 55)
        Me.GroupBox50.Name = "GroupBox50"
        Me.GroupBox50.Size = New System.Drawing.Size(173, 360)
        Me.GroupBox50.TabIndex = 115
        Me.GroupBox50.TabStop = False
        Me.GroupBox50.Text = "GroupBox50"
        '
        'GroupBox52
        '
        Me.GroupBox52.Controls.Add(Me.Button_dima_delete)
        Me.GroupBox52.Controls.Add(Me.CB_dima_visible)
        Me.GroupBox52.Controls.Add(Me.CB_dima_offset)
        Me.GroupBox52.Controls.Add(Me.Label206)
        Me.GroupBox52.Controls.Add(Me.Button_dima_color)
        Me.GroupBox52.Controls.Add(Me.Button_dima_font)
        Me.GroupBox52.Controls.Add(Me.RB_dim_outside)
        Me.GroupBox52.Controls.Add(Me.RB_dim_inside)
        Me.GroupBox52.Location = New System.Drawing.Point(7, 204)
        Me.GroupBox52.Name = "GroupBox52"
        Me.GroupBox52.Size = New System.Drawing.Size(160, 144)
        Me.GroupBox52.TabIndex = 4
        Me.GroupBox52.TabStop = False
        Me.GroupBox52.Text = "Dimension Properties"
        '
        'Button_dima_delete
        '
        Me.Button_dima_delete.Location = New System.Drawing.Point(108, 107)
        Me.Button_dima_delete.Name = "Button_dima_delete"
        Me.Button_dima_delete.Size = New System.Drawing.Size(46, 23)
        Me.Button_dima_delete.TabIndex = 9
        Me.Button_dima_delete.Text = "Delete"
        Me.Button_dima_delete.UseVisualStyleBackColor = True
        '
        'CB_dima_visible
        '
        Me.CB_dima_visible.AutoSize = True
        Me.CB_dima_visible.Location = New System.Drawing.Point(7, 111)
        Me.CB_dima_visible.Name = "CB_dima_visible"
        Me.CB_dima_visible.Size = New System.Drawing.Size(56, 17)
        Me.CB_dima_visible.TabIndex = 8
        Me.CB_dima_visible.Text = "Visible"
        Me.CB_dima_visible.UseVisualStyleBackColor = True
        '
        'CB_dima_offset
        '
        Me.CB_dima_offset.FormattingEnabled = True
        Me.CB_dima_offset.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
        Me.CB_dima_offset.Location = New System.Drawing.Point(101, 45)
        Me.CB_dima_offset.Name = "CB_dima_offset"
        Me.CB_dima_offset.Size = New System.Drawing.Size(53, 21)
        Me.CB_dima_offset.TabIndex = 7
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(6, 50)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(35, 13)
        Me.Label206.TabIndex = 6
        Me.Label206.Text = "Offset"
        '
        'Button_dima_color
        '
        Me.Button_dima_color.Location = New System.Drawing.Point(108, 76)
        Me.Button_dima_color.Name = "Button_dima_color"
        Me.Button_dima_color.Size = New System.Drawing.Size(46, 23)
        Me.Button_dima_color.TabIndex = 3
        Me.Button_dima_color.Text = "Color"
        Me.Button_dima_color.UseVisualStyleBackColor = True
        '
        'Button_dima_font
        '
        Me.Button_dima_font.Location = New System.Drawing.Point(7, 76)
        Me.Button_dima_font.Name = "Button_dima_font"
        Me.Button_dima_font.Size = New System.Drawing.Size(46, 23)
        Me.Button_dima_font.TabIndex = 2
        Me.Button_dima_font.Text = "Font"
        Me.Button_dima_font.UseVisualStyleBackColor = True
        '
        'RB_dim_outside
        '
        Me.RB_dim_outside.AutoSize = True
        Me.RB_dim_outside.Location = New System.Drawing.Point(93, 19)
        Me.RB_dim_outside.Name = "RB_dim_outside"
        Me.RB_dim_outside.Size = New System.Drawing.Size(61, 17)
        Me.RB_dim_outside.TabIndex = 1
        Me.RB_dim_outside.TabStop = True
        Me.RB_dim_outside.Text = "Outside"
        Me.RB_dim_outside.UseVisualStyleBackColor = True
        '
        'RB_dim_inside
        '
        Me.RB_dim_inside.AutoSize = True
        Me.RB_dim_inside.Location = New System.Drawing.Point(9, 19)
        Me.RB_dim_inside.Name = "RB_dim_inside"
        Me.RB_dim_inside.Size = New System.Drawing.Size(53, 17)
        Me.RB_dim_inside.TabIndex = 0
        Me.RB_dim_inside.TabStop = True
        Me.RB_dim_inside.Text = "Inside"
        Me.RB_dim_inside.UseVisualStyleBackColor = True
        '
        'CBa_dimension
        '
        Me.CBa_dimension.FormattingEnabled = True
        Me.CBa_dimension.Location = New System.Drawing.Point(7, 165)
        Me.CBa_dimension.Name = "CBa_dimension"
        Me.CBa_dimension.Size = New System.Drawing.Size(160, 21)
        Me.CBa_dimension.TabIndex = 3
        '
        'GroupBox51
        '
        Me.GroupBox51.Controls.Add(Me.Label205)
        Me.GroupBox51.Controls.Add(Me.Label204)
        Me.GroupBox51.Controls.Add(Me.Label203)
        Me.GroupBox51.Controls.Add(Me.Label202)
        Me.GroupBox51.Controls.Add(Me.Label201)
        Me.GroupBox51.Controls.Add(Me.Label200)
        Me.GroupBox51.Location = New System.Drawing.Point(6, 43)
        Me.GroupBox51.Name = "GroupBox51"
        Me.GroupBox51.Size = New System.Drawing.Size(161, 114)
        Me.GroupBox51.TabIndex = 2
        Me.GroupBox51.TabStop = False
        Me.GroupBox51.Text = "Chose Points"
        '
        'Label205
        '
        Me.Label205.AutoSize = True
        Me.Label205.Location = New System.Drawing.Point(3, 95)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(51, 13)
        Me.Label205.TabIndex = 5
        Me.Label205.Text = "Label205"
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(3, 79)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(51, 13)
        Me.Label204.TabIndex = 4
        Me.Label204.Text = "Label204"
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(3, 63)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(51, 13)
        Me.Label203.TabIndex = 3
        Me.Label203.Text = "Label203"
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(3, 47)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(51, 13)
        Me.Label202.TabIndex = 2
        Me.Label202.Text = "Label202"
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(3, 32)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(51, 13)
        Me.Label201.TabIndex = 1
        Me.Label201.Text = "Label201"
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.Location = New System.Drawing.Point(3, 16)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(37, 13)
        Me.Label200.TabIndex = 0
        Me.Label200.Text = "Vertex"
        '
        'RBa_dim_edit
        '
        Me.RBa_dim_edit.AutoSize = True
        Me.RBa_dim_edit.Location = New System.Drawing.Point(70, 18)
        Me.RBa_dim_edit.Name = "RBa_dim_edit"
        Me.RBa_dim_edit.Size = New System.Drawing.Size(43, 17)
        Me.RBa_dim_edit.TabIndex = 1
        Me.RBa_dim_edit.TabStop = True
        Me.RBa_dim_edit.Text = "Edit"
        Me.RBa_dim_edit.UseVisualStyleBackColor = True
        '
        'RBa_dim_new
        '
        Me.RBa_dim_new.AutoSize = True
        Me.RBa_dim_new.Location = New System.Drawing.Point(7, 18)
        Me.RBa_dim_new.Name = "RBa_dim_new"
        Me.RBa_dim_new.Size = New System.Drawing.Size(47, 17)
        Me.RBa_dim_new.TabIndex = 0
        Me.RBa_dim_new.TabStop = True
        Me.RBa_dim_new.Text = "New"
        Me.RBa_dim_new.UseVisualStyleBackColor = True
        '
        'GroupBox46
        '
        Me.GroupBox46.Controls.Add(Me.GroupBox49)
        Me.GroupBox46.Controls.Add(Me.GroupBox48)
        Me.GroupBox46.Controls.Add(Me.GroupBox47)
        Me.GroupBox46.Controls.Add(Me.CB_Dimension)
        Me.GroupBox46.Controls.Add(Me.RB_dim_edit)
        Me.GroupBox46.Controls.Add(Me.RB_dim_new)
        Me.GroupBox46.Location = New System.Drawing.Point(1000, 34)
        Me.GroupBox46.Name = "GroupBox46"
        Me.GroupBox46.Size = New System.Drawing.Size(173, 392)
        Me.GroupBox46.TabIndex = 114
        Me.GroupBox46.TabStop = False
        Me.GroupBox46.Text = "GroupBox46"
        '
        'GroupBox49
        '
        Me.GroupBox49.Controls.Add(Me.CB_dim_decimal_places)
        Me.GroupBox49.Controls.Add(Me.Label199)
        Me.GroupBox49.Controls.Add(Me.Label198)
        Me.GroupBox49.Controls.Add(Me.Button_dim_delete)
        Me.GroupBox49.Controls.Add(Me.CB_dim_visible)
        Me.GroupBox49.Controls.Add(Me.Button_dim_color)
        Me.GroupBox49.Controls.Add(Me.Button_dim_font)
        Me.GroupBox49.Controls.Add(Me.CB_dim_offset_distance)
        Me.GroupBox49.Controls.Add(Me.RB_dim_rightoffset)
        Me.GroupBox49.Controls.Add(Me.RB_dim_leftoffset)
        Me.GroupBox49.Location = New System.Drawing.Point(7, 221)
        Me.GroupBox49.Name = "GroupBox49"
        Me.GroupBox49.Size = New System.Drawing.Size(159, 165)
        Me.GroupBox49.TabIndex = 8
        Me.GroupBox49.TabStop = False
        Me.GroupBox49.Text = "Dimension Properties"
        '
        'CB_dim_decimal_places
        '
        Me.CB_dim_decimal_places.FormattingEnabled = True
        Me.CB_dim_decimal_places.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6"})
        Me.CB_dim_decimal_places.Location = New System.Drawing.Point(97, 68)
        Me.CB_dim_decimal_places.Name = "CB_dim_decimal_places"
        Me.CB_dim_decimal_places.Size = New System.Drawing.Size(56, 21)
        Me.CB_dim_decimal_places.TabIndex = 10
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.Location = New System.Drawing.Point(3, 73)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(80, 13)
        Me.Label199.TabIndex = 9
        Me.Label199.Text = "Decimal Places"
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.Location = New System.Drawing.Point(3, 42)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(80, 13)
        Me.Label198.TabIndex = 8
        Me.Label198.Text = "Offset Distance"
        '
        'Button_dim_delete
        '
        Me.Button_dim_delete.Location = New System.Drawing.Point(97, 137)
        Me.Button_dim_delete.Name = "Button_dim_delete"
        Me.Button_dim_delete.Size = New System.Drawing.Size(56, 23)
        Me.Button_dim_delete.TabIndex = 7
        Me.Button_dim_delete.Text = "Delete"
        Me.Button_dim_delete.UseVisualStyleBackColor = True
        '
        'CB_dim_visible
        '
        Me.CB_dim_visible.AutoSize = True
        Me.CB_dim_visible.Location = New System.Drawing.Point(9, 139)
        Me.CB_dim_visible.Name = "CB_dim_visible"
        Me.CB_dim_visible.Size = New System.Drawing.Size(56, 17)
        Me.CB_dim_visible.TabIndex = 6
        Me.CB_dim_visible.Text = "Visible"
        Me.CB_dim_visible.UseVisualStyleBackColor = True
        '
        'Button_dim_color
        '
        Me.Button_dim_color.Location = New System.Drawing.Point(97, 100)
        Me.Button_dim_color.Name = "Button_dim_color"
        Me.Button_dim_color.Size = New System.Drawing.Size(56, 23)
        Me.Button_dim_color.TabIndex = 5
        Me.Button_dim_color.Text = "Color"
        Me.Button_dim_color.UseVisualStyleBackColor = True
        '
        'Button_dim_font
        '
        Me.Button_dim_font.Location = New System.Drawing.Point(6, 100)
        Me.Button_dim_font.Name = "Button_dim_font"
        Me.Button_dim_font.Size = New System.Drawing.Size(56, 23)
        Me.Button_dim_font.TabIndex = 4
        Me.Button_dim_font.Text = "Font"
        Me.Button_dim_font.UseVisualStyleBackColor = True
        '
        'CB_dim_offset_distance
        '
        Me.CB_dim_offset_distance.FormattingEnabled = True
        Me.CB_dim_offset_distance.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CB_dim_offset_distance.Location = New System.Drawing.Point(97, 37)
        Me.CB_dim_offset_distance.Name = "CB_dim_offset_distance"
        Me.CB_dim_offset_distance.Size = New System.Drawing.Size(56, 21)
        Me.CB_dim_offset_distance.TabIndex = 2
        '
        'RB_dim_rightoffset
        '
        Me.RB_dim_rightoffset.AutoSize = True
        Me.RB_dim_rightoffset.Location = New System.Drawing.Point(76, 17)
        Me.RB_dim_rightoffset.Name = "RB_dim_rightoffset"
        Me.RB_dim_rightoffset.Size = New System.Drawing.Size(81, 17)
        Me.RB_dim_rightoffset.TabIndex = 1
        Me.RB_dim_rightoffset.TabStop = True
        Me.RB_dim_rightoffset.Text = "Right Offset"
        Me.RB_dim_rightoffset.UseVisualStyleBackColor = True
        '
        'RB_dim_leftoffset
        '
        Me.RB_dim_leftoffset.AutoSize = True
        Me.RB_dim_leftoffset.Location = New System.Drawing.Point(5, 17)
        Me.RB_dim_leftoffset.Name = "RB_dim_leftoffset"
        Me.RB_dim_leftoffset.Size = New System.Drawing.Size(74, 17)
        Me.RB_dim_leftoffset.TabIndex = 0
        Me.RB_dim_leftoffset.TabStop = True
        Me.RB_dim_leftoffset.Text = "Left Offset"
        Me.RB_dim_leftoffset.UseVisualStyleBackColor = True
        '
        'GroupBox48
        '
        Me.GroupBox48.Controls.Add(Me.RB_dim_type_line)
        Me.GroupBox48.Controls.Add(Me.RB_dim_type_line_direction)
        Me.GroupBox48.Location = New System.Drawing.Point(9, 170)
        Me.GroupBox48.Name = "GroupBox48"
        Me.GroupBox48.Size = New System.Drawing.Size(158, 39)
        Me.GroupBox48.TabIndex = 7
        Me.GroupBox48.TabStop = False
        Me.GroupBox48.Text = "Dimension Type"
        '
        'RB_dim_type_line
        '
        Me.RB_dim_type_line.AutoSize = True
        Me.RB_dim_type_line.Location = New System.Drawing.Point(4, 14)
        Me.RB_dim_type_line.Name = "RB_dim_type_line"
        Me.RB_dim_type_line.Size = New System.Drawing.Size(45, 17)
        Me.RB_dim_type_line.TabIndex = 3
        Me.RB_dim_type_line.Text = "Line"
        Me.RB_dim_type_line.UseVisualStyleBackColor = True
        '
        'RB_dim_type_line_direction
        '
        Me.RB_dim_type_line_direction.AutoSize = True
        Me.RB_dim_type_line_direction.Location = New System.Drawing.Point(52, 14)
        Me.RB_dim_type_line_direction.Name = "RB_dim_type_line_direction"
        Me.RB_dim_type_line_direction.Size = New System.Drawing.Size(102, 17)
        Me.RB_dim_type_line_direction.TabIndex = 5
        Me.RB_dim_type_line_direction.Text = "Line @ direction"
        Me.RB_dim_type_line_direction.UseVisualStyleBackColor = True
        '
        'GroupBox47
        '
        Me.GroupBox47.Controls.Add(Me.Label197)
        Me.GroupBox47.Controls.Add(Me.Label196)
        Me.GroupBox47.Controls.Add(Me.Label195)
        Me.GroupBox47.Controls.Add(Me.Label131)
        Me.GroupBox47.Location = New System.Drawing.Point(7, 37)
        Me.GroupBox47.Name = "GroupBox47"
        Me.GroupBox47.Size = New System.Drawing.Size(159, 102)
        Me.GroupBox47.TabIndex = 6
        Me.GroupBox47.TabStop = False
        Me.GroupBox47.Text = "Chose Points"
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(6, 77)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(51, 13)
        Me.Label197.TabIndex = 3
        Me.Label197.Text = "Label197"
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(6, 56)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(31, 13)
        Me.Label196.TabIndex = 2
        Me.Label196.Text = "Point"
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.Location = New System.Drawing.Point(6, 36)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(51, 13)
        Me.Label195.TabIndex = 1
        Me.Label195.Text = "Label195"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(6, 17)
        Me.Label131.Name = "Label131"
    End Sub

End Class
