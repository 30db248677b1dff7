Imports System.Drawing.Printing

Public Class Text_View
    Dim loading As Boolean = True 'so don't try to do anything until all is set up
    ''' <summary>
    ''' Cleared on resize so that update_points rebuilds the columns, because the comment column's
    ''' width follows the form width.
    ''' </summary>
    Dim columns_valid As Boolean = False
    ''' <summary>
    ''' Set by show_listview_columns when the form is too narrow for the columns; ListView1_Click
    ''' then allows more height for the scroll bar when it estimates how many rows are visible.
    ''' </summary>
    Dim horizontal_scroll As Boolean = False
    ''' <summary>
    ''' Compared with current_window in update_points; a reload is skipped only when the two match
    ''' and the change flag for that view is false.
    ''' </summary>
    Dim last_window As e_window_type = e_window_type.none
    Dim current_window As e_window_type
    Dim lv_item As ListViewItem
    ''' <summary>
    ''' Format pattern for the coordinates, rebuilt from job.dec_string on each update_points call.
    ''' </summary>
    Dim dec_string As String = ""
    ''' <summary>
    ''' Computed in ListView1_Click and restored with EnsureVisible after a refill, so the list
    ''' keeps its place.
    ''' </summary>
    Dim bottom_item As Integer 'bottom item seen in view
    Dim my_scroll As Point 'last scrollbars
    ''' <summary>
    ''' process_click reads this to pass the button on, because the Click event does not carry it.
    ''' </summary>
    Dim m_button As MouseButtons 'last one clicked
    ''' <summary>
    ''' Assigned at the start of each PrintPage; heading, point_info and footer all draw on it, so
    ''' they work only while a page is being printed.
    ''' </summary>
    Dim p As Graphics 'the graphics device we are printing on
    Dim page As Integer 'the page we are printing
    ''' <summary>
    ''' Index into cs_array where the next page resumes; BeginPrint resets it to 0.
    ''' </summary>
    Dim counter As Integer 'which screen full we are now printing

    ''' <summary>
    ''' Must run after cs_array and the selection arrays are current; it reads the point_changed,
    ''' box_changed and highlight_changed flags but does not clear them.
    ''' </summary>
    Sub update_points()
        Dim found_points, finished As Boolean
        Dim pt As Integer
        found_points = False
        ' With a job.dec_string of "000", 12.5 formats as "12.500" and 0.5 as ".500", because the
        ' # before the point drops a lone zero.
        dec_string = "#." & job.dec_string 'create decimal place string
        'reset panel

        If Not columns_valid Then show_listview_columns()
        'add points
        ListView1.BeginUpdate()
        ' Rebuilt on every call so that the terrain filter used below matches the current
        ' selected_terrains.
        calc_terrain_array()
        If high_light_points Is Nothing Then
            'do nothing
        Else
            ' found_points becomes true as soon as any point is highlighted, and the loop stops at
            ' that first one.
            For pt = 0 To cs_array.UBound
                If high_light_points(pt) Then
                    found_points = True
                    Exit For

                End If

            Next
        End If
        ' With neither highlights nor a box there is nothing to choose between, so the ToolStrip
        ' is hidden and every point visible by terrain is listed.
        If (Not found_points) And (points_in_box Is Nothing) Then
            current_window = e_window_type.full
            If Not (current_window = last_window And Not point_changed) Then

                'load list view with all points
                ToolStrip1.Visible = False
                ' All four buttons are cleared because PrintPage treats a hidden ToolStrip as the
                ' all-points case.
                TB_All.Checked = False
                TB_Selected.Checked = False
                TB_Boxed.Checked = False
                TB_Selected_Box.Checked = False
                ListView1.Items.Clear()
                For pt = 0 To cs_array.UBound
                    If terrain_points(pt) Then
                        add_listview_point(pt)
                    End If
                Next
            End If

        Else 'load acording to selection
            ' The three branches below enable only the views whose arrays exist and pick a default
            ' when no valid button is checked. For example, a box with no highlights keeps TB_All
            ' or TB_Boxed if either is already chosen, and otherwise checks TB_Boxed.
            ToolStrip1.Visible = True
            If Not found_points Then 'no selected
                TB_Selected.Enabled = False
                TB_Selected.Checked = False
                TB_Selected_Box.Enabled = False
                TB_Selected_Box.Checked = False
                If Not TB_All.Checked And Not TB_Boxed.Checked Then
                    TB_Boxed.Enabled = True
                    TB_Boxed.Checked = True
                End If

            ElseIf points_in_box Is Nothing Then 'no boxed
                TB_Boxed.Enabled = False
                TB_Boxed.Checked = False
                TB_Selected_Box.Enabled = False
                TB_Selected_Box.Checked = False
                If Not TB_All.Checked And Not TB_Selected.Checked Then
                    TB_Selected.Enabled = True
                    TB_Selected.Checked = True
                End If
            Else 'both
                TB_Boxed.Enabled = True
                TB_Selected.Enabled = True
                TB_Selected_Box.Enabled = True
                ' When both arrays exist and nothing is checked yet, the combined view becomes the
                ' default.
                If Not TB_All.Checked And Not TB_Selected.Checked And Not TB_Boxed.Checked And Not TB_Selected_Box.Checked Then TB_Selected_Box.Checked = True
            End If
            ' Exactly one view is loaded, tested in the order All, Boxed, Selected, Selected_Box.
            ' Each filter also requires terrain_points, so points of hidden terrains stay out.
            If TB_All.Checked Then
                current_window = e_window_type.full
                If Not (current_window = last_window And Not point_changed) Then
                    'load list view with all points
                    ListView1.Items.Clear()
                    For pt = 0 To cs_array.UBound
                        If terrain_points(pt) Then
                            add_listview_point(pt)
                        End If
                    Next
                End If
            ElseIf TB_Boxed.Checked Then
                current_window = e_window_type.box
                If Not (current_window = last_window And Not box_changed) Then
                    'load list view with boxed points
                    ListView1.Items.Clear()
                    For pt = 0 To cs_array.UBound
                        If points_in_box(pt) And terrain_points(pt) Then
                            add_listview_point(pt)
                        End If
                    Next
                End If
            ElseIf TB_Selected.Checked Then
                current_window = e_window_type.selected
                If Not (current_window = last_window And Not highlight_changed) Then
                    'load list view with selected points
                    ListView1.Items.Clear()
                    For pt = 0 To cs_array.UBound
                        If high_light_points(pt) And terrain_points(pt) Then
                            add_listview_point(pt)
                        End If
                    Next
                End If
            ElseIf TB_Selected_Box.Checked Then
                current_window = e_window_type.box_selected
                ' Reloads if the view changed or if either the highlight flag or the box flag is
                ' set.
                If Not ((current_window = last_window) And Not highlight_changed And Not box_changed) Then
                    'load list view with selected points in the box
                    ListView1.Items.Clear()
                    For pt = 0 To cs_array.UBound
                        If points_in_box(pt) And high_light_points(pt) And terrain_points(pt) Then
                            add_listview_point(pt)
                        End If
                    Next
                End If
            End If

        End If

        ' Shading follows selected_points, which is separate from high_light_points; sub-item 5
        ' holds the cs_array index written by add_listview_point.
        If Not selected_points Is Nothing Then
            For lv_pt = 0 To Me.ListView1.Items.Count - 1
                pt = CInt(Me.ListView1.Items.Item(lv_pt).SubItems(5).Text)
                If selected_points(pt) Then
                    ListView1.Items.Item(lv_pt).BackColor = Color.PowderBlue
                Else
                    ListView1.Items.Item(lv_pt).BackColor = ListView1.BackColor
                End If
            Next
            'set last visable scroll point
            If bottom_item < ListView1.Items.Count Then
                ' Checked against the item count because the list may have shrunk since
                ' bottom_item was measured.
                ListView1.EnsureVisible(bottom_item)
            End If
        End If
        ListView1.EndUpdate()
        ' The first completed pass enables the ToolStrip click handlers.
        loading = False

    End Sub

    ''' <summary>
    ''' Marks in terrain_points which points are shown: a point is hidden only if every terrain
    ''' listing it is selected. For example, point 7 in selected terrain 0 and unselected terrain 2
    ''' is cleared by the first loop and set again by the second, so it stays visible.
    ''' </summary>
    Sub calc_terrain_array()
        Dim aa, pts As Integer

        ' Sized to match cs_array, and every point starts as visible; with no terrain selection it
        ' stays that way.
        ReDim terrain_points(cs_array.UBound)
        For pts = 0 To cs_array.UBound
            terrain_points(pts) = True
        Next

        If selected_terrains Is Nothing Then Exit Sub

        'remove points in selected terrains
        For aa = 0 To selected_terrains.Length - 1
            If selected_terrains(aa) Then
                For pts = 0 To terrain_array(aa).UBound_points
                    terrain_points(terrain_array(aa)(pts)) = False
                Next
            End If

        Next

        'then replace points not in unselected terrains
        For aa = 0 To selected_terrains.Length - 1
            ' This pass runs after all the clears, so membership in any unselected terrain wins.
            If Not selected_terrains(aa) Then
                For pts = 0 To terrain_array(aa).UBound_points
                    terrain_points(terrain_array(aa)(pts)) = True
                Next
            End If
        Next

    End Sub



    Private Sub Text_View_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unchecks the main form's toggles and clears the shared text_view_form reference set in
        ' Load, then refreshes the main form's COGO menu.
        main_form.menu_TextView.Checked = False
        main_form.TB_TextView.Checked = False
        text_view_form = Nothing

        main_form.COGO_menu()

    End Sub
    Private Sub Text_View_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Stores this form in the shared text_view_form, which process_click passes to
        ' main_form.clicked_point.
        text_view_form = Me
        If os = e_os_name.vista Then
            ToolStrip1.BackColor = Color.LightBlue
        End If
        ' Keeps ToolStrip clicks inert during the first fill; update_points sets it to false at
        ' the end.
        loading = True
        update_points()
    End Sub


    Private Sub Text_View_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' show_listview_columns then recomputes the comment width from the new form width.
        columns_valid = False
        update_points()

    End Sub


    ''' <summary>
    ''' Rebuilds the five visible columns. ListView1.Clear removes the existing items as well, and
    ''' this is called from update_points before the list is loaded.
    ''' </summary>
    Sub show_listview_columns()
        ' The comment column takes the width that is left, at least 100: a 700-wide form gives
        ' 265, and a 500-wide one is raised from 65 to 100.
        Dim comment_width As Integer = Me.Width - 435
        If comment_width < 100 Then comment_width = 100

        ListView1.BeginUpdate()
        ListView1.Clear()
        ListView1.View = View.Details
        ListView1.SmallImageList = ImageList1
        ListView1.Columns.Add("#", 80, HorizontalAlignment.Left)
        ListView1.Columns.Add("North", 110, HorizontalAlignment.Left)
        ListView1.Columns.Add("East", 110, HorizontalAlignment.Left)
        ListView1.Columns.Add("Elev", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Comment", comment_width, HorizontalAlignment.Left)

        ListView1.EndUpdate()
        columns_valid = True
        ' True only when the form is narrower than 529, because for wider forms comment_width +
        ' 429 equals Width - 6.
        If (comment_width + 429) > Me.Width Then
            horizontal_scroll = True 'need to adjust for scroll bar
        Else
            horizontal_scroll = False
        End If
    End Sub

    ''' <summary>
    ''' Appends one row. The sub-items come in the order North, East, Elev, Comment, then the
    ''' cs_array index as sub-item 5; that index has no visible column and is read back by
    ''' update_points and process_click.
    ''' </summary>
    Sub add_listview_point(ByVal pt As Integer)
        ' Str puts a leading space before non-negative numbers. Image index 0 stays for any origin
        ' that has no case below.
        lv_item = ListView1.Items.Add(Str(cs_array(pt).number), 0)
        Select Case cs_array(pt).origion
            Case origion_type.datacollector_file
                lv_item.ImageKey = "import.ico"
            Case origion_type.crossSection_point
                lv_item.ImageKey = "calculated.ico"
            Case origion_type.transverse_file
                lv_item.ImageKey = "transverse.ico"
            Case origion_type.distance_from_2points
                lv_item.ImageKey = "twopoints.ico"
            Case origion_type.point_at_interval
                lv_item.ImageKey = "Point at Interval.ico"
            Case origion_type.intersection
                lv_item.ImageKey = "intersection.ico"
            Case origion_type.curve
                lv_item.ImageKey = "curve.ico"
            Case origion_type.cadd
                lv_item.ImageKey = "DXF_Import.ico"
            Case origion_type.contour_mouse
                lv_item.ImageKey = "contour_mouse.ico"
            Case origion_type.parallel
                lv_item.ImageKey = "parallel.ico"
        End Select

        lv_item.SubItems.Add(Format(cs_array(pt).north, dec_string))
        lv_item.SubItems.Add(Format(cs_array(pt).east, dec_string))
        lv_item.SubItems.Add(Format(cs_array(pt).elevation, dec_string))
        lv_item.SubItems.Add(cs_array(pt).comment)
        lv_item.SubItems.Add(Str(pt))
    End Sub

    '****************** click events ********************
    Private Sub TB_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_All.Click
        ' The four buttons act as exclusive choices, and clicks are ignored while the form is
        ' still loading.
        If loading Then Exit Sub
        TB_All.Checked = True
        TB_Boxed.Checked = False
        TB_Selected.Checked = False
        TB_Selected_Box.Checked = False
        update_points()
    End Sub

    Private Sub TB_Boxed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Boxed.Click
        If loading Then Exit Sub
        TB_All.Checked = False
        TB_Boxed.Checked = True
        TB_Selected.Checked = False
        TB_Selected_Box.Checked = False
        update_points()
    End Sub

    Private Sub TB_Selected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Selected.Click
        If loading Then Exit Sub
        TB_All.Checked = False
        TB_Boxed.Checked = False
        TB_Selected.Checked = True
        TB_Selected_Box.Checked = False
        update_points()
    End Sub

    Private Sub TB_Selected_Box_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Selected_Box.Click
        If loading Then Exit Sub
        TB_All.Checked = False
        TB_Boxed.Checked = False
        TB_Selected.Checked = False
        TB_Selected_Box.Checked = True
        update_points()
    End Sub

    ''' <summary>
    ''' Records where the bottom visible row is, so update_points can scroll back to it, then passes
    ''' the selection on.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        Try
            Dim last_point As Integer = ListView1.Items.Count - 1
            Dim index As Integer
            index = ListView1.SelectedIndices(0)
            'set bottom visable point
            Dim point_in_view As Integer
            If horizontal_scroll Then
                ' Estimates the rows that fit. With a 300-high list, a font height of 13 and no
                ' scroll bar, (300 - 24) / 17 floors to 16, so a top item of 10 gives a
                ' bottom_item of 25, capped at the last row.
                point_in_view = CInt(Math.Floor((ListView1.Height - 40) / (ListView1.Font.Height + 4)))
            Else
                point_in_view = CInt(Math.Floor((ListView1.Height - 24) / (ListView1.Font.Height + 4)))
            End If

            bottom_item = ListView1.TopItem.Index
            bottom_item += point_in_view - 1
            If bottom_item > last_point Then bottom_item = last_point


            process_click(index)
        Catch ex As Exception
            'listview had no index selected
        End Try
    End Sub

    ''' <summary>
    ''' A right press starts a 100 ms timer. process_click stops it; if it is not stopped,
    ''' Timer1_Tick reports a right click with no point.
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        m_button = e.Button
        If m_button = Windows.Forms.MouseButtons.Right Then
            Timer1.Interval = 100
            Timer1.Start()

        End If
    End Sub

    ''' <summary>
    ''' Turns a row into its cs_array index and calls main_form.clicked_point with the button from
    ''' the last mouse press.
    ''' </summary>
    Private Sub process_click(ByVal index As Integer)
        Const all_selectd As Boolean = True
        Dim pt As Integer
        ' Stopping the timer keeps Timer1_Tick from sending a second right click with no point.
        Timer1.Stop()
        ' In the all-points view, the cs_array index stored in the row is passed on.
        If TB_All.Checked = all_selectd Then
            pt = CInt(ListView1.Items.Item(index).SubItems(5).Text)
            Select Case m_button
                Case MouseButtons.Left
                    main_form.clicked_point(MouseButtons.Left, pt, text_view_form)
                Case MouseButtons.Right
                    main_form.clicked_point(MouseButtons.Right, pt, text_view_form)
            End Select
        Else 'not all selected
            'find point in approreate array
            Select Case m_button
                Case MouseButtons.Left
                    ' Outside the all view, the row's number text is matched against cs_array and
                    ' the first match wins; CDbl accepts the leading space that Str added. The row
                    ' is taken from the current selection rather than from index.
                    For pt = 0 To cs_array.UBound
                        Dim pt_num As String = ListView1.Items.Item(ListView1.SelectedIndices(0)).Text
                        If cs_array(pt).number = CDbl(pt_num) Then
                            main_form.clicked_point(MouseButtons.Left, pt, text_view_form)
                            Exit For
                        End If
                    Next
                Case MouseButtons.Right
                    For pt = 0 To cs_array.UBound
                        Dim pt_num As String = ListView1.Items.Item(ListView1.SelectedIndices(0)).Text

                        If cs_array(pt).number = CDbl(pt_num) Then
                            main_form.clicked_point(MouseButtons.Right, pt, text_view_form)
                            Exit For
                        End If
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs only when a right press was not followed by process_click within the interval; -1
    ''' stands for no point.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        main_form.clicked_point(MouseButtons.Right, -1, Me)
    End Sub


#Region "printing"

    ''' <summary>
    ''' Prints straight to the printer in portrait; BeginPrint and PrintPage do the drawing.
    ''' </summary>
    Sub print()

        PrintDocument1.DocumentName = "ASCII View"
        ' Mono's preview leaves its own controller on the document, which would print nothing.
        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        PrintDocument1.DefaultPageSettings.Landscape = False

        PrintDocument1.Print()

    End Sub

    ''' <summary>
    ''' The preview runs the same BeginPrint and PrintPage handlers, so counter and page start from
    ''' 0 each time.
    ''' </summary>
    Sub preview()
        PrintPreviewDialog1.Document = PrintDocument1
        PrintDocument1.DefaultPageSettings.Landscape = False
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        counter = 0
        page = 0
    End Sub

    ''' <summary>
    ''' Draws one page per call and sets HasMorePages. p is assigned first because the drawing
    ''' helpers use it.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x_top As Integer
        Dim pt, n, ee, el, c, c_y As Integer

        p = e.Graphics
        p.PageUnit = GraphicsUnit.Pixel

        'don't have the adjustment applied to the e.graphics to show correct offset
        'so we have to do it ourselves
        x_top = CInt(PrintDocument1.DefaultPageSettings.Margins.Left * p.DpiX / 100)
        ' Margins are in hundredths of an inch and are scaled by DPI/100 to get pixels.
        c_y = CInt(PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100) 'current y position

        'add the space needed for each column
        pt = CInt(x_top + p.DpiX * 0.5)
        ' Column edges are measured in inches from x_top. At 600 DPI with a margin of 100, x_top
        ' is 600, the right edges of the point, north, east and elev columns land at 900, 1500,
        ' 2100 and 2700, and the comment starts at 2850.
        n = CInt(x_top + p.DpiX * 1.5)
        ee = CInt(x_top + p.DpiX * 2.5)
        el = CInt(x_top + p.DpiX * 3.5)
        c = CInt(x_top + p.DpiX * 3.75)

        heading(pt, n, ee, el, c, c_y) 'print the heading on the first line

        ' Each point line adds another 0.2 inch before it is drawn, so the first row lands 0.4
        ' inch below the heading.
        c_y = CInt(c_y + p.DpiY * 0.2) 'next line
        'if we are doing all points
        If TB_All.Checked Or Not ToolStrip1.Visible Then
            For l = counter To cs_array.UBound
                c_y = CInt(c_y + p.DpiY * 0.2) 'next line

                'test end of page
                If c_y > (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom - p.DpiY * 0.1) * p.DpiY / 100 Then
                    page += 1
                    ' The row that did not fit becomes the first row drawn on the next page.
                    counter = l

                    footer(x_top, page)
                    e.HasMorePages = True
                    Exit Sub
                End If

                point_info(l, pt, n, ee, el, c, c_y)
            Next
        ElseIf TB_Boxed.Checked Then 'if we are doing boxed points
            For l = counter To cs_array.UBound
                ' Only points that pass the filter move c_y down, so skipped points take no space.
                If points_in_box(l) Then
                    c_y = CInt(c_y + p.DpiY * 0.2) 'next line
                    If c_y > (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom - p.DpiY * 0.1) * p.DpiY / 100 Then
                        page += 1
                        counter = l
                        footer(x_top, page)
                        e.HasMorePages = True
                        Exit Sub
                    End If

                    point_info(l, pt, n, ee, el, c, c_y)
                End If
            Next

        ElseIf TB_Selected.Checked Then 'if we are doing high_light_points
            For l = counter To cs_array.UBound
                If high_light_points(l) Then
                    c_y = CInt(c_y + p.DpiY * 0.2) 'next line
                    'test end of page
                    If c_y > (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom - p.DpiY * 0.1) * p.DpiY / 100 Then
                        page += 1
                        counter = l
                        footer(x_top, page)
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    point_info(l, pt, n, ee, el, c, c_y)
                End If
            Next

        ElseIf TB_Selected_Box.Checked Then 'if we are doing high_light_points in the box
            For l = counter To cs_array.UBound
                If points_in_box(l) And high_light_points(l) Then
                    c_y = CInt(c_y + p.DpiY * 0.2) 'next line
                    'test end of page
                    If c_y > (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom - p.DpiY * 0.1) * p.DpiY / 100 Then
                        page += 1
                        counter = l
                        footer(x_top, page)
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    point_info(l, pt, n, ee, el, c, c_y)
                End If
            Next
        End If
        ' Reached when all the remaining rows fit, so the last page gets its footer and printing
        ' stops.
        page += 1
        footer(x_top, page)
        e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Right-aligns each numeric heading by drawing it at its edge minus its measured width;
    ''' Comment is left-aligned at c, matching point_info.
    ''' </summary>
    Sub heading(ByVal pt As Integer, ByVal n As Integer, ByVal e As Integer, ByVal el As Integer, ByVal c As Integer, ByVal y As Integer)
        Dim f As Font = New Font("Tahoma", 10, FontStyle.Regular)
        Dim sf As SizeF = New SizeF(400, 800)
        Dim fmt As StringFormat = New StringFormat
        fmt.FormatFlags = StringFormatFlags.DirectionRightToLeft
        Dim l As String
        Dim sz As SizeF
        l = "Point #"
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, pt - sz.Width, y)
        l = "North"
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, n - sz.Width, y)
        l = "East"
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, e - sz.Width, y)
        l = "Elev"
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, el - sz.Width, y)
        l = "Comment"
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, c, y)
        ' The font and format are created on each call and disposed here.
        f.Dispose()
        fmt.Dispose()

    End Sub
    ''' <summary>
    ''' Draws one cs_array row at height c_y with the same alignment as heading, building its number
    ''' format from job.dec_string directly instead of using dec_string.
    ''' </summary>
    Sub point_info(ByVal i As Integer, ByVal x_p As Integer, ByVal x_n As Integer, ByVal x_e As Integer, ByVal x_el As Integer, ByVal x_c As Integer, ByVal c_y As Integer)
        Dim f As Font
        Dim sf As SizeF = New SizeF(400, 800)
        Dim fmt As StringFormat = New StringFormat
        fmt.FormatFlags = StringFormatFlags.DirectionRightToLeft
        f = New Font("Tahoma", 10, FontStyle.Regular)
        Dim l As String
        Dim sz As SizeF

        l = Str(cs_array(i).number)
        sz = p.MeasureString(l, f, sf, fmt)

        p.DrawString(l, f, Brushes.Black, x_p - sz.Width, c_y)
        l = Format(cs_array(i).north, "#." & job.dec_string)
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, x_n - sz.Width, c_y)
        l = Format(cs_array(i).east, "#." & job.dec_string)
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, x_e - sz.Width, c_y)
        l = Format(cs_array(i).elevation, "#." & job.dec_string)
        sz = p.MeasureString(l, f, sf, fmt)
        p.DrawString(l, f, Brushes.Black, x_el - sz.Width, c_y)
        l = cs_array(i).comment
        p.DrawString(l, f, Brushes.Black, x_c, c_y)
        f.Dispose()
        fmt.Dispose()

    End Sub
    ''' <summary>
    ''' Draws the owner and job text at the margin and the page number 5 inches to its right, near
    ''' the bottom margin.
    ''' </summary>
    Sub footer(ByVal x As Integer, ByVal page As Integer)
        Dim l As String = ""
        Dim c_y As Integer
        Dim f As Font = New Font("Tahoma", 10, FontStyle.Regular)

        ' 20 hundredths of an inch above the bottom margin, scaled to pixels.
        c_y = CInt((PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom - 20) * p.DpiY / 100)
        ' Each part is left out when it is empty; if both are empty, an empty string is drawn.
        If job.project_owner.Length > 0 Then l = "Owner: " & job.project_owner
        If job.project_name.Length > 0 Then l += "  Job: " & job.project_name
        p.DrawString(l, f, Brushes.Black, x, c_y)
        l = "Page " & page
        p.DrawString(l, f, Brushes.Black, x + CInt(5 * p.DpiX), c_y)
        f.Dispose()

    End Sub
#End Region


End Class
