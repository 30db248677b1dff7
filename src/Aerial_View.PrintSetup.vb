' Keeps the aerial view's point-number and legend toolbar state in step with its redraw flags, and
' runs page setup, printing and preview through one PrintDocument. Each legend handler raises
' legend_changed, calls update_points, then clears the flag, so only that one redraw sees it. Page
' setup, print and preview each call get_print_oriention first. That picks landscape from the
' data's aspect ratio until a page setup has been confirmed, and from then on it reuses the
' confirmed orientation.
Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form

    ' Used in update when view changes

    ' point numbers all points or box points

    ' legend on right or bottom and show or hide

    ' printing areas

    Public Sub reconcile_pointnumbers()
        ' Only the flag pair for the current view is written, so the all-points and box views keep
        ' separate point-number settings; any other view changes no flags but still redraws below.
        Select Case current_view
            Case e_view.all_points
                If tb_All_Points.Checked Then
                    point_numbers_all = True
                Else
                    point_numbers_all = False
                End If
                If tb_Selected_Points.Checked Then
                    point_numbers_all_selected = True
                Else
                    point_numbers_all_selected = False
                End If

            Case e_view.box_points
                If tb_All_Points.Checked Then
                    point_numbers_box = True
                Else
                    point_numbers_box = False
                End If
                If tb_Selected_Points.Checked Then
                    point_numbers_box_selected = True
                Else
                    point_numbers_box_selected = False
                End If
        End Select

        ' Both job and box change flags are raised before the redraw, whichever view was just
        ' updated.
        local_job_changed = True
        local_box_changed = True
        local_update_points()
    End Sub

    Private Sub tb_Legend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_Legend.Click
        ' The check state is flipped here by hand, so tb_Legend works as a show/hide toggle.
        tb_Legend.Checked = Not tb_Legend.Checked
        legend_changed = True
        update_points()
        legend_changed = False
    End Sub

    Private Sub tb_Bottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_Bottom.Click
        ' Bottom and Right stay mutually exclusive: clicking either one checks it and unchecks the
        ' other, even if it was already checked.
        tb_Bottom.Checked = True
        tb_Right.Checked = False
        legend_changed = True
        update_points()
        legend_changed = False
    End Sub

    Private Sub tb_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_Right.Click
        tb_Right.Checked = True
        tb_Bottom.Checked = False
        legend_changed = True
        update_points()
        legend_changed = False
    End Sub

    Public Sub print_setup()
        PageSetupDialog1.Document = PrintDocument1

        ' Orientation is set on the defaults before they go into the dialog, so the dialog opens
        ' showing the aspect-ratio choice.
        get_print_oriention()

        PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings
        PageSetupDialog1.PrinterSettings = PrintDocument1.PrinterSettings

        ' On Cancel nothing is saved, and print_setup_used and the document settings stay as they
        ' were.
        If PageSetupDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' different printers can change the orientation
            print_setup_used = True
            ' Saved so that later get_print_oriention calls reapply this orientation instead of
            ' working it out again.
            aerial_landscape = PageSetupDialog1.PageSettings.Landscape

            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            PrintDocument1.PrinterSettings = PageSetupDialog1.PrinterSettings
        End If
    End Sub

    Public Sub print()
        PrintDocument1.DocumentName = "Aerial View"
        ' Mono's preview leaves its own controller on the document, which would print nothing.
        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        get_print_oriention()
        PrintDocument1.Print()
    End Sub

    Public Sub preview()
        PrintPreviewDialog1.Document = PrintDocument1
        get_print_oriention()
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Public Sub get_print_oriention()

        If Not print_setup_used Then

            ' landscape orientation depending on aspect ratio
            If current_view = e_view.all_points Then
                ' Example: north_range 500 and east_range 800 gives landscape. Equal ranges also
                ' give landscape, because only a strictly taller extent picks portrait.
                If Globals.north_range > Globals.east_range Then
                    PrintDocument1.DefaultPageSettings.Landscape = False
                Else
                    PrintDocument1.DefaultPageSettings.Landscape = True
                End If

            ElseIf current_view = e_view.box_points Then
                ' Same rule as above, applied to the selection box's north and east extents.
                If Globals.box_north_max - Globals.box_north_min > Globals.box_east_max - Globals.box_east_min Then
                    PrintDocument1.DefaultPageSettings.Landscape = False
                Else
                    PrintDocument1.DefaultPageSettings.Landscape = True
                End If
            End If
        Else
            PrintDocument1.DefaultPageSettings.Landscape = aerial_landscape

        End If
    End Sub
End Class
