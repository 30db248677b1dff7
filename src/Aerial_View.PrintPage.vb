' Draws one printed page of the aerial view straight onto the page Graphics in device pixels. The
' page holds an optional legend on the right or bottom, a "1 in = ..." scale line, the survey
' points as crosses, boundary polylines with their arcs and hatch fills, selected curves, and the
' dimension annotations. The legend is laid out first because its position sets x_max and y_max,
' the far corner of the map area; the near corner x_0, y_0 is the top-left margin. One
' ground-to-pixel factor, p_sf, is then chosen so both axes fit, and every later drawing step maps
' east/north through it. Drawing then runs in one of two parallel passes: the box pass maps
' against box_east_min and box_north_max inside a clip rectangle, while the other maps the full
' extents against east_min and north_max.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class Aerial_View
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles the page event for PrintDocument1. It never sets e.HasMorePages, so a print job
    ''' produces a single page. The steps below must keep their order: the legend fixes the map
    ''' area, the scale needs that area, and the point, boundary and annotation drawing all need the
    ''' scale. x_0, y_0, x_max, y_max, p_sf and p are form-level, so their values outlive this call.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim pn As Pen

        Dim text As String
        Dim text1 As String
        Dim decimal_string As String
        Dim dist As String
        Dim angle_text As String

        Dim text_w As Int32
        Dim text_h As Int32

        Dim scale_factor As Double

        Dim font_6pt As Font
        Dim brush As System.Drawing.Brush
        Dim size As SizeF
        Dim find_text_size As System.Drawing.SizeF
        Dim pn_2 As Pen
        Dim b_p As Integer
        Dim text_x As Int32
        Dim text_y As Int32
        Dim x_b As Int32
        Dim y_b As Int32
        Dim radius As Double
        Dim angle_s As Double
        Dim angle_p As Double
        Dim angle_r As Double
        Dim h_brush As Drawing2D.HatchBrush
        Dim dim_brush As SolidBrush
        Dim scale_factor_y As Double
        Dim center_x As Double
        Dim center_y As Double
        Dim start_x As Double
        Dim start_y As Double
        Dim x_pos As Double
        Dim y_pos As Double

        Dim text_angle As Single
        Dim mid_angle As Double
        Dim v_spacing As Double
        Dim dim_length As Int32
        Dim two_line As Boolean
        Dim i As Int32
        Dim vert_dir As Double
        Dim x As Int32
        Dim y As Int32
        Dim delta As Double
        Dim delta_2 As Double
        Dim print_boundry As c_boundry
        Dim temp_double As Double
        Dim half As Int32
        Dim quarter As Int32
        Dim local_offset As Int32
        Dim k As Int32
        Dim j As Int32
        Dim pen_width As Int32
        Dim v_p_array(0) As Point
        Dim add_point As Boolean
        Dim p_f As Int32
        Dim c_f As Int32
        Dim xb As Int32
        Dim yb As Int32
        Dim x_b_2 As Int32
        Dim y_b_2 As Int32
        Dim x_b_3 As Int32
        Dim y_b_3 As Int32
        Dim x_m As Int32
        Dim y_m As Int32
        Dim x_m_2 As Int32
        Dim y_m_2 As Int32
        Dim x_m_3 As Int32
        Dim y_m_3 As Int32
        Dim st_x_2 As Int32
        Dim st_y_2 As Int32
        Dim en_x_2 As Int32
        Dim en_y_2 As Int32
        Dim angle_x As Double
        Dim angle_y As Double
        Dim arc_from_point_2 As Boolean
        Dim arrow_x As Int32
        Dim arrow_y As Int32
        Dim arrow_center_x As Int32


        ' Every pen width below is divided by this job value and multiplied by DpiX, so line
        ' widths follow the printer resolution. Example: DpiX 600, job pen_width 300 and a
        ' boundary pen_width of 2 give a 2 * 600 / 300 = 4 pixel line, and the black point pen
        ' gets 600 / 300 = 2 pixels.
        pen_width = Globals.job.pen_width



        ' The 6 point font is used only for point numbers. font_8pt is actually built at 9 points
        ' and carries the legend, the scale line and the owner/project text; both fonts are
        ' disposed at the end of the handler.
        font_6pt = New Font("Tahoma", 6, Drawing.FontStyle.Regular)
        Dim font_8pt As Font = New Font("Tahoma", 9, Drawing.FontStyle.Regular)

        'measure text
        p = e.Graphics
        ' With PageUnit set to Pixel, every coordinate below is a device pixel, so each page
        ' setting, which .NET keeps in hundredths of an inch, is multiplied by Dpi / 100 before
        ' use.
        p.PageUnit = Drawing.GraphicsUnit.Pixel

        ' These start empty so the string variables hold a value even when a later Select Case
        ' matches none of its cases.
        dist = ""
        angle_text = ""
        text1 = ""
        decimal_string = ""

        ' Layout bound passed to every MeasureString call; at 10000 by 2000 pixels it leaves room
        ' for the labels here to measure as a single line.
        size = New SizeF(10000, 2000)

        'set the x,y cordinates to the top left coner of the printable area
        x_0 = PrintDocument1.DefaultPageSettings.Margins.Left * p.DpiX / 100
        y_0 = PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100

        ' Highlight-coloured brush shared by the legend text, the scale text and the point
        ' numbers; it is disposed at the end of the handler.
        brush = New System.Drawing.SolidBrush(Globals.job.color.highlight)

        ' Fills the page with the form's BackColor before anything is drawn; the box pass later
        ' fills its map area again with white.
        p.Clear(BackColor)

        '*****************************************************************************
        '        Currently, prints legend on right or bottom of the paper
        '*****************************************************************************

        If tb_Legend.Checked Then
            ' Bottom legend: rows are stacked upward from the bottom margin, so y starts at the
            ' bottom margin edge and each row subtracts from it. After the loop, y marks the top
            ' of the legend, and y_max is set just above it so the map stays above the legend.
            If tb_Bottom.Checked Then
                x = x_0
                ' The code treats PaperSize as portrait dimensions, so in landscape the page
                ' height is read from PaperSize.Width, and further down the page width is read
                ' from PaperSize.Height.
                If Not PrintDocument1.DefaultPageSettings.Landscape Then
                    y = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom
                Else
                    y = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom

                End If
                ' Converts the hundredths-of-an-inch value to pixels. Example: a paper height of
                ' 1100 and a bottom margin of 50 at 600 dpi give y = 1050 * 600 / 100 = 6300.
                y = y * p.DpiY / 100
                'print (show) legend
                For b_p = Globals.aerial_boundry_array.UBound To 0 Step -1
                    ' s_f and s_b take the entry's feature and boundry values and index
                    ' feature_array for the name, colour, pen width, hatch and area below.
                    s_f = Globals.aerial_boundry_array(b_p).feature
                    s_b = Globals.aerial_boundry_array(b_p).boundry
                    text = Globals.feature_array(s_f).get_boundry_name(s_b)
                    p.DrawString(text, font_8pt, brush, x, y)
                    'get pen from aerial boundry and change in file_io
                    If Globals.feature_array(s_f)(s_s)(s_b).closed_boundry Then
                        ' Closed boundaries get a sample (a line when hatch is -1, otherwise a
                        ' hatch swatch) plus an area label; open boundaries get only a sample
                        ' line. -1 marks no hatch, and any other value is cast directly to a
                        ' HatchStyle.
                        If Globals.feature_array(s_f)(s_s)(s_b).hatch = -1 Then
                            pn = New Pen(Globals.feature_array(s_f)(s_s)(s_b).color, _
                                    Globals.feature_array(s_f)(s_s)(s_b).pen_width * p.DpiX / pen_width)
                            ' The sample line runs from 1.5 to 2.5 inches right of the legend x,
                            ' 0.1 inch below the top of the row's text.
                            p.DrawLine(pn, x + p.DpiX * 1.5F, y + p.DpiY * 0.1F, x + 2.5F * p.DpiX, y + p.DpiY * 0.1F)
                            pn.Dispose()
                        Else
                            h_brush = New Drawing2D.HatchBrush(CType(Globals.feature_array(s_f)(s_s)(s_b).hatch, Drawing2D.HatchStyle), _
                                                        Globals.feature_array(s_f)(s_s)(s_b).color, Color.Transparent)
                            ' Hatch swatch 1 inch wide and 0.1 inch tall at the same 1.5 inch
                            ' offset; the transparent background colour means only the pattern
                            ' strokes are printed.
                            p.FillRectangle(h_brush, CInt(x + p.DpiX * 1.5), CInt(y + p.DpiY * 0.02), p.DpiX, CInt(p.DpiY * 0.1))
                            h_brush.Dispose()
                        End If

                        ' The area format is "#0." followed by the job's dec_string, so the number
                        ' of decimals comes from the job. Example: if dec_string is "00", an area
                        ' of 1234.567 prints as "Area = 1234.57". The unit suffix follows
                        ' job.units, and any value other than Feet is labelled meters.
                        text = "Area = " & Format(Globals.feature_array(s_f)(s_s)(s_b).area, _
                                     "#0." & Globals.job.dec_string)
                        If Globals.job.units = e_unittype.Feet Then
                            text = text & " sq Feet"
                        Else
                            text = text & " sq Meters"
                        End If

                        ' The area label sits 3 inches right of the legend x, past the 2.5 inch
                        ' end of the sample line.
                        p.DrawString(text, font_8pt, brush, CInt(x + p.DpiX * 3), y)
                    Else

                        pn = New Pen(Globals.feature_array(s_f)(s_s)(s_b).color, _
                                    Globals.feature_array(s_f)(s_s)(s_b).pen_width * p.DpiX / pen_width)
                        p.DrawLine(pn, x + p.DpiX * 1.5F, y + p.DpiY * 0.1F, x + 2.5F * p.DpiX, y + p.DpiY * 0.1F)
                        pn.Dispose()

                    End If
                    ' Each row moves 0.15 inch up, 90 pixels at 600 dpi, and after the last row an
                    ' extra 0.05 inch is added before the scale row.
                    y = y - CInt(p.DpiY * 0.15)
                Next
                y = y - CInt(p.DpiY * 0.05)

                'Now print scale
                text = "Scale"
                ' The scale value is not known yet, so only the word Scale is drawn now and the
                ' spot 1.45 inch to its right is saved in text_x/text_y. The "1 in = ..." text is
                ' drawn there once the scale has been worked out.
                text_x = x + p.DpiX * 1.45
                text_y = y
                p.DrawString(text, font_8pt, brush, x, y)
                y = y - CInt(p.DpiY * 0.2)
                ' When a highlight array exists, the first flagged point prints the highlight name
                ' once. The loop runs to cs_array.UBound, so high_light_points must have at least
                ' as many entries as cs_array.
                If high_light_points Is Nothing Then

                Else
                    For i = 0 To cs_array.UBound

                        If high_light_points(i) = True Then
                            text = "Selected Points    " & high_light_name
                            p.DrawString(text, font_8pt, brush, x, y)
                            y = y - CInt(p.DpiY * 0.2)
                            Exit For 'once you print the highlight name once, stop
                        End If
                    Next
                End If
                ' Owner and project share one row, 0.2 inch above the previous row.
                text = "Owner:    " & Globals.job.project_owner & _
                    "         Project:   " & Globals.job.project_name
                p.DrawString(text, font_8pt, brush, x, y)
                y = y - CInt(p.DpiY * 0.2)
                ' The map's right edge is the paper's right margin, with the same landscape swap
                ' as above. Its bottom edge y_max is 0.2 inch above the owner/project row, the
                ' topmost legend row, which keeps the map above the legend.
                If Not PrintDocument1.DefaultPageSettings.Landscape Then
                    x_max = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right
                Else
                    x_max = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Right
                End If
                y_max = y - CInt(p.DpiY * 0.2)
                ' x_max is converted to pixels only after y_max is set, because y is already in
                ' pixels while x_max still holds hundredths of an inch.
                x_max = x_max * p.DpiX / 100

            ElseIf tb_Right.Checked Then
                ' Right legend: a single column placed 2 inches left of the right margin and
                ' filled top-down starting at the top margin.
                y = PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100
                If Not PrintDocument1.DefaultPageSettings.Landscape Then
                    x = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right
                Else
                    x = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Right
                End If
                ' Example: portrait paper 850 wide with a right margin of 100 at 600 dpi gives 750
                ' * 600 / 100 - 2 * 600 = 3300 pixels for the column's left edge.
                x = x * p.DpiX / 100 - 2 * p.DpiX
                ' Owner and project each take a label row and a value row, 0.2 inch apart, so the
                ' four rows use 0.8 inch.
                text = "Owner:"
                p.DrawString(text, font_8pt, brush, x, y)
                y = y + CInt(p.DpiY * 0.2)
                text = Globals.job.project_owner
                p.DrawString(text, font_8pt, brush, x, y)
                y = y + CInt(p.DpiY * 0.2)
                text = "Project:"
                p.DrawString(text, font_8pt, brush, x, y)
                y = y + CInt(p.DpiY * 0.2)
                text = Globals.job.project_name
                p.DrawString(text, font_8pt, brush, x, y)
                y = y + CInt(p.DpiY * 0.2)
                ' Same single highlight-name row as in the bottom legend, only here y advances
                ' downward.
                If high_light_points Is Nothing Then

                Else
                    For i = 0 To cs_array.UBound

                        If high_light_points(i) = True Then
                            text = "Selected Points    " & high_light_name
                            p.DrawString(text, font_8pt, brush, x, y)
                            y = y + CInt(p.DpiY * 0.2)
                            Exit For 'once you print the highlight name once, stop
                        End If
                    Next
                End If
                text = "Scale"
                p.DrawString(text, font_8pt, brush, x, y)
                ' Saves the spot 0.55 inch right of Scale for the scale text, which is drawn once
                ' the scale is known.
                text_x = x + p.DpiX * 0.55
                text_y = y
                y = y + CInt(p.DpiY * 0.2)
                ' Boundaries are listed from first to last going down. Each row starts with the
                ' name, and the sample sits 0.2 inch below it across the column's first inch.
                ' Closed boundaries add an area label at 0.3 inch and advance a further 0.45 inch,
                ' so a closed entry takes 0.7 inch and an open one 0.25 inch.
                For b_p = 0 To Globals.aerial_boundry_array.UBound
                    s_f = Globals.aerial_boundry_array(b_p).feature
                    s_b = Globals.aerial_boundry_array(b_p).boundry
                    text = Globals.feature_array(s_f).get_boundry_name(s_b)
                    p.DrawString(text, font_8pt, brush, x, y)
                    'get pen from aerial boundry and change in file_io
                    If Globals.feature_array(s_f)(s_s)(s_b).closed_boundry Then

                        If Globals.feature_array(s_f)(s_s)(s_b).hatch = -1 Then
                            pn = New Pen(Globals.feature_array(s_f)(s_s)(s_b).color, _
                                Globals.feature_array(s_f)(s_s)(s_b).pen_width * p.DpiX / pen_width)
                            p.DrawLine(pn, x, y + p.DpiY * 0.2F, x + 1 * p.DpiX, y + p.DpiY * 0.2F)
                            pn.Dispose()
                        Else
                            h_brush = New Drawing2D.HatchBrush(CType(Globals.feature_array(s_f)(s_s)(s_b).hatch, Drawing2D.HatchStyle), _
                                                        Globals.feature_array(s_f)(s_s)(s_b).color, Color.Transparent)
                            ' The hatch swatch is 1 inch wide and 0.1 inch tall, drawn with a
                            ' transparent background so only the pattern is printed.
                            p.FillRectangle(h_brush, x, CInt(y + p.DpiY * 0.2), p.DpiX, CInt(p.DpiY * 0.1))
                            h_brush.Dispose()
                        End If
                        text = "Area = " & Format(Globals.feature_array(s_f)(s_s)(s_b).area, _
                            "#0." & Globals.job.dec_string)
                        If Globals.job.units = e_unittype.Feet Then
                            text = text & " sq Feet"
                        Else
                            text = text & " sq Meters"
                        End If

                        p.DrawString(text, font_8pt, brush, x, CInt(y + p.DpiY * 0.3))
                        y = y + CInt(p.DpiY * 0.45)
                    Else

                        pn = New Pen(Globals.feature_array(s_f)(s_s)(s_b).color, _
                                    Globals.feature_array(s_f)(s_s)(s_b).pen_width * p.DpiX / pen_width)
                        p.DrawLine(pn, x, y + p.DpiY * 0.2F, x + 1 * p.DpiX, y + p.DpiY * 0.2F)
                        pn.Dispose()

                    End If
                    y = y + CInt(p.DpiY * 0.25)
                Next
                ' The map stops CInt(DpiY * 0.2) pixels left of the legend column, 120 pixels at
                ' 600 dpi. Because the column sits beside the map, the map may run down to the
                ' bottom margin.
                x_max = x - CInt(p.DpiY * 0.2)
                If Not PrintDocument1.DefaultPageSettings.Landscape Then
                    y_max = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom
                Else
                    y_max = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom
                End If
                ' Converts the bottom edge to pixels, as x and x_max already are.
                y_max = y_max * p.DpiY / 100

            End If
        Else
            'if legend is not called, then use entire page
            If PrintDocument1.DefaultPageSettings.Landscape Then
                ' Without a legend, the map runs to the right and bottom margins. Example:
                ' landscape paper with PaperSize 850 by 1100 and margins of 100 at 600 dpi gives
                ' y_max = (850 - 100) * 6 = 4500 and x_max = (1100 - 100) * 6 = 6000.
                y_max = (PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom) * p.DpiY / 100
                x_max = (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Right) * p.DpiX / 100
            Else
                x_max = (PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right) * p.DpiX / 100
                y_max = (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom) * p.DpiY / 100
            End If
        End If


        'now locate point positions
        '*****************************************************************************


        'calculate the scale_factor
        If tb_Box.Checked = True Then
            ' Pixels per ground unit on each axis; the smaller one wins so the whole extent fits
            ' both ways. Example: a 3000 by 4000 pixel area over an east range of 600 and a north
            ' range of 400 gives 5 and 10, so p_sf = 5. Box mode uses the box extents, and
            ' otherwise north_range and east_range are used.
            scale_factor_y = (y_max - y_0) / (box_north_max - box_north_min)
            scale_factor = (x_max - x_0) / (box_east_max - box_east_min)
        Else
            scale_factor_y = (y_max - y_0) / north_range
            scale_factor = (x_max - x_0) / east_range
        End If
        If scale_factor_y < scale_factor Then
            p_sf = scale_factor_y
        Else
            p_sf = scale_factor
        End If

        'print dimensions
        If tb_annotate.Checked And tb_All.Checked Then
            ' With annotation on and All selected, generate_print_ranges is called and the factor
            ' is recomputed from p_north_range and p_east_range, replacing the value just chosen.
            ' This test does not look at tb_Box.
            generate_print_ranges()
            scale_factor_y = (y_max - y_0) / p_north_range
            scale_factor = (x_max - x_0) / p_east_range
            If scale_factor_y < scale_factor Then
                p_sf = scale_factor_y
            Else
                p_sf = scale_factor
            End If
        End If


        'calculate the units/inch
        If tb_Box.Checked = True Then
            ' Ground units per printed inch on each axis; here the larger one wins, because the
            ' axis that needed the smaller p_sf needs more units per inch. Continuing the example
            ' at 600 dpi: 600 / (3000 / 600) = 120 and 400 / (4000 / 600) = 60, so temp_double =
            ' 120, which equals 600 / p_sf.
            scale_factor_y = (box_north_max - box_north_min) / ((y_max - y_0) / p.DpiY)
            scale_factor = (box_east_max - box_east_min) / ((x_max - x_0) / p.DpiX)
        Else
            If tb_annotate.Checked And tb_All.Checked Then
                scale_factor_y = p_north_range / ((y_max - y_0) / p.DpiY)
                scale_factor = p_east_range / ((x_max - x_0) / p.DpiX)
            Else
                scale_factor_y = north_range / ((y_max - y_0) / p.DpiY)
                scale_factor = east_range / ((x_max - x_0) / p.DpiX)
            End If
        End If
        If scale_factor_y > scale_factor Then
            temp_double = scale_factor_y
        Else
            temp_double = scale_factor
        End If

        ' When printing was started from a click, the computed units per inch are handed to the
        ' ScaleFactor dialog, which is kept on top and shown modally, so the page waits until it
        ' closes. Its multipler is applied next whether or not the dialog was shown.
        If called_from_click Then
            ScaleFactor.scale_factor = temp_double
            ScaleFactor.TopMost = True

            ScaleFactor.ShowDialog()
        End If

        ' The multiplier enlarges the drawing and shrinks the units per inch together, so the
        ' label stays consistent with the drawing. Example: multiplier 2 turns p_sf 5 into 10 and
        ' 120 units per inch into 60, printed as "1 in = 60.00 Feet". The "#.00" format has no
        ' leading digit, so a value of 0.5 prints as ".50".
        p_sf = p_sf * ScaleFactor.multipler
        temp_double = temp_double / ScaleFactor.multipler
        text = "1 in = " & Format(temp_double, "#.00")
        If Globals.job.units = e_unittype.Feet Then
            text = text & " Feet"
        Else
            text = text & " Meters"
        End If

        ' With a legend, the scale text goes to the spot saved next to the word Scale; otherwise
        ' it is centred near the bottom of the page.
        If tb_Legend.Checked Then
            p.DrawString(text, font_8pt, brush, text_x, text_y)
        Else
            ' print on bottom center of scale bar
            If Not PrintDocument1.DefaultPageSettings.Landscape Then
                ' Without a legend, the text is placed at the PrintableArea height minus the
                ' bottom margin and centred on half the PrintableArea width. PrintableArea is in
                ' hundredths of an inch like the margins, so both are converted with Dpi / 100,
                ' and half the measured width is subtracted to centre the text.
                text_y = PrintDocument1.DefaultPageSettings.PrintableArea.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom
            Else
                text_y = PrintDocument1.DefaultPageSettings.PrintableArea.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom
            End If
            text_y = text_y * p.DpiY / 100
            find_text_size = p.MeasureString(text, font_8pt, size)
            text_h = find_text_size.Height
            text_w = find_text_size.Width
            If Not PrintDocument1.DefaultPageSettings.Landscape Then
                text_x = PrintDocument1.DefaultPageSettings.PrintableArea.Width * p.DpiX / 100 / 2
            Else
                text_x = PrintDocument1.DefaultPageSettings.PrintableArea.Height * p.DpiX / 100 / 2

            End If
            text_x = text_x - text_w / 2
            ' If the bottom margin in pixels is shorter than one line of text, the scale text is
            ' raised one text height above the computed line; otherwise it is drawn one text
            ' height below it. text_h keeps this measured height, which the box pass uses again.
            If PrintDocument1.DefaultPageSettings.Margins.Bottom * p.DpiY / 100 < text_h Then
                p.DrawString(text, font_8pt, brush, text_x, text_y - text_h)
            Else
                p.DrawString(text, font_8pt, brush, text_x, text_y + text_h)
            End If
        End If

        ' calc_terrain_array is called before the point loops, which test terrain_points(i) for
        ' each point.
        calc_terrain_array()

        ' Black pen for the point crosses. Inside the boundary loops this variable is replaced by
        ' each boundary's pen, so the selected curves after those loops are drawn with whichever
        ' pen was made last.
        pn = New Drawing.Pen(Color.Black, p.DpiX / pen_width)

        ' Box pass: only the box region is drawn, inside a clip rectangle that leaves out the
        ' legend area.
        If tb_Box.Checked Then
            Dim m_path As Drawing2D.GraphicsPath
            Dim reg As Region
            Dim width As Int32
            Dim height As Int32
            Dim x_off As Int32
            Dim y_off As Int32
            m_path = New Drawing2D.GraphicsPath
            ' x_off and y_off equal x_0 and y_0, the top-left margin corner in pixels, so the clip
            ' rectangle starts where the mapping starts.
            x_off = PrintDocument1.DefaultPageSettings.Margins.Left * p.DpiX / 100
            y_off = PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100
            ' With the right legend, the clip width ends 10 pixels short of the column's left edge
            ' x. Otherwise it spans the paper width between the left and right margins, with the
            ' landscape swap.
            If tb_Legend.Checked And tb_Right.Checked Then
                'legend was on the right, subtract its width
                width = x - x_off - 10
            Else
                If Not PrintDocument1.DefaultPageSettings.Landscape Then
                    width = (PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Right _
                                    - PrintDocument1.DefaultPageSettings.Margins.Left) * p.DpiX / 100
                Else
                    width = (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Right _
                                    - PrintDocument1.DefaultPageSettings.Margins.Left) * p.DpiX / 100

                End If
            End If
            ' With the bottom legend, the height comes from y, which the legend code left at the
            ' top of the legend, minus the bottom margin in pixels. Otherwise it is the paper
            ' height between the top and bottom margins.
            If tb_Legend.Checked And tb_Bottom.Checked Then
                'legend was on the bottom, subtract its height
                height = y + text_h - CInt(PrintDocument1.DefaultPageSettings.Margins.Bottom * p.DpiX / 100)
            Else
                If Not PrintDocument1.DefaultPageSettings.Landscape Then
                    height = (PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Top _
                                - PrintDocument1.DefaultPageSettings.Margins.Bottom) * p.DpiX / 100
                Else
                    height = (PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Top _
                                - PrintDocument1.DefaultPageSettings.Margins.Bottom) * p.DpiX / 100
                End If
            End If
            ' text_h is nonzero here only when the scale text was measured, which happens only
            ' when there is no legend. In that case the clip, and the white fill that follows, end
            ' one text height higher.
            height = height - text_h
            ' The clip region is built from the rectangle and assigned to the page, then the page
            ' is filled white before the points and lines are drawn.
            m_path.AddRectangle(New Rectangle(x_off, y_off, width, height))
            reg = New Region(m_path)
            p.Clip = reg
            reg.Dispose()
            p.Clear(Color.White)
            ' Only points flagged both in the box and as terrain are drawn. North is flipped so it
            ' grows up the page: with p_sf 5, box_north_max 2000 and a northing of 1900, y_b = y_0
            ' + 500, and an easting of 1100 against box_east_min 1000 gives x_b = x_0 + 500.
            For i = 0 To cs_array.UBound
                If points_in_box(i) = True And terrain_points(i) = True Then
                    y_b = y_0 + (p_sf * (box_north_max - cs_array(i).north))
                    x_b = x_0 + (p_sf * (cs_array(i).east - box_east_min))

                    'print points
                    If high_light_points Is Nothing Then
                        ' Each point is a cross whose arms reach 1/33 inch from the centre, about
                        ' 18 pixels at 600 dpi; highlighted points get 1/20 inch arms, 30 pixels.
                        p.DrawLine(pn, x_b, y_b - p.DpiY / 33, x_b, y_b + p.DpiY / 33)
                        p.DrawLine(pn, x_b - p.DpiX / 33, y_b, x_b + p.DpiX / 33, y_b)
                    Else
                        If high_light_points(i) = True Then
                            p.DrawLine(pn, x_b, y_b - p.DpiY / 20, x_b, y_b + p.DpiY / 20)
                            p.DrawLine(pn, x_b - p.DpiX / 20, y_b, x_b + p.DpiX / 20, y_b)
                        Else
                            p.DrawLine(pn, x_b, y_b - p.DpiY / 33, x_b, y_b + p.DpiY / 33)
                            p.DrawLine(pn, x_b - p.DpiX / 33, y_b, x_b + p.DpiX / 33, y_b)
                        End If
                    End If

                    ' Point numbers are printed 2 pixels right of and 5 pixels above the cross,
                    ' either for every box point or only for highlighted ones, depending on the
                    ' box flags. Str puts a leading space before non-negative numbers.
                    If tb_pointnumbers.Checked Then
                        If point_numbers_box Then
                            p.DrawString(Str(cs_array(i).number), font_6pt, brush, x_b + 2, y_b - 5)
                        ElseIf point_numbers_box_selected Then
                            If high_light_points Is Nothing Then
                            ElseIf high_light_points(i) Then
                                p.DrawString(Str(cs_array(i).number), font_6pt, brush, x_b + 2, y_b - 5)
                            End If
                        End If
                    End If
                End If
            Next

            'print center lines
            s_s = 0
            ' Draws each boundary listed in aerial_boundry_array. The polyline is built in
            ' v_p_array with j as its last index, and j = -1 means no point has been collected
            ' yet. Vertices come from feature_array(s_f)(0)(s_b), and s_s was set to 0 just
            ' before, so the closed and hatch checks after the vertex loop read the same entry.
            For i = 0 To Globals.aerial_boundry_array.UBound
                s_f = Globals.aerial_boundry_array(i).feature
                s_b = Globals.aerial_boundry_array(i).boundry
                print_boundry = feature_array(s_f)(0)(s_b)
                add_point = False
                j = -1


                For k = 0 To print_boundry.UBound_points
                    ' For each vertex, the previous pen is disposed and a fresh one is made with
                    ' this boundary's colour and width, scaled as described at the top.
                    pn.Dispose()
                    pn = New Pen(print_boundry.color, print_boundry.pen_width * p.DpiX / pen_width)
                    ' A line break ends the current run. The run is drawn if it holds at least two
                    ' points (j > 0), and j restarts at -1. The next point's ReDim Preserve then
                    ' sizes the array to the new j, so old points from the finished run do not
                    ' carry over.
                    If print_boundry(k).segment = e_feature_point_type.line_break Then
                        If j > 0 Then
                            p.DrawLines(pn, v_p_array)
                        End If
                        j = -1

                    ElseIf print_boundry(k).segment = e_feature_point_type.point Then
                        ' A plain point appends its mapped position, growing the array by one
                        ' element each time.
                        p_f = print_boundry(k).index
                        y_b = y_0 + (p_sf * (box_north_max - cs_array(p_f).north))
                        x_b = x_0 + (p_sf * (cs_array(p_f).east - box_east_min))
                        j = j + 1
                        ReDim Preserve v_p_array(j)
                        v_p_array(j).X = x_b
                        v_p_array(j).Y = y_b
                    ElseIf print_boundry(k).segment = e_feature_point_type.curve_CW Then
                        ' Clockwise curve: sampled from its pc, at angles from the pc's angle up
                        ' to that angle plus the curve's degree, in steps of increment / 10
                        ' degrees (1 degree when increment is 10). Positions use x = centre + Sin
                        ' * r and y = centre + Cos * r, so angle 0 points north, 90 points east,
                        ' and rising angles turn clockwise on the map.
                        c_f = print_boundry(k).index
                        center_x = cs_curves_array(c_f).center.east
                        center_y = cs_curves_array(c_f).center.north
                        start_x = cs_curves_array(c_f).pc.east
                        start_y = cs_curves_array(c_f).pc.north
                        angle_s = Angle.xy_xy_to_angle(center_x, center_y, start_x, start_y)
                        ' The radius is the distance from the centre to the pc; for example, a
                        ' centre at (100, 100) and a pc at (100, 130) give 30.
                        radius = ((center_x - start_x) ^ 2 + (center_y - start_y) ^ 2) ^ 0.5
                        x_b = x_0 + (p_sf * (start_x - box_east_min))
                        y_b = y_0 + (p_sf * (box_north_max - start_y))

                        ' The first sample lies on the pc itself. Each sample is appended to the
                        ' same run as the points before it, so the arc joins the polyline without
                        ' a break.
                        For angle_p = angle_s To angle_s + cs_curves_array(c_f).degree Step increment / 10
                            angle_r = Angle.degrees_to_radians(angle_p)
                            x_pos = center_x + (Sin(angle_r) * radius)
                            y_pos = center_y + (Cos(angle_r) * radius)
                            xb = x_0 + (p_sf * (x_pos - box_east_min))
                            yb = y_0 + (p_sf * (box_north_max - y_pos))
                            j = j + 1
                            ReDim Preserve v_p_array(j)
                            v_p_array(j).X = xb
                            v_p_array(j).Y = yb
                        Next
                    ElseIf print_boundry(k).segment = e_feature_point_type.curve_CCW Then
                        ' Counter-clockwise curve: sampled from its pt instead of its pc, with the
                        ' angle falling by the curve's degree in steps of increment / 10.
                        c_f = print_boundry(k).index
                        center_x = cs_curves_array(c_f).center.east
                        center_y = cs_curves_array(c_f).center.north
                        start_x = cs_curves_array(c_f).pt.east
                        start_y = cs_curves_array(c_f).pt.north
                        angle_s = Angle.xy_xy_to_angle(center_x, center_y, start_x, start_y)
                        radius = ((center_x - start_x) ^ 2 + (center_y - start_y) ^ 2) ^ 0.5
                        x_b = x_0 + (p_sf * (start_x - box_east_min))
                        y_b = y_0 + (p_sf * (box_north_max - start_y))

                        For angle_p = angle_s To angle_s - cs_curves_array(c_f).degree Step -increment / 10
                            angle_r = Angle.degrees_to_radians(angle_p)
                            x_pos = center_x + (Sin(angle_r) * radius)
                            y_pos = center_y + (Cos(angle_r) * radius)
                            xb = x_0 + (p_sf * (x_pos - box_east_min))
                            yb = y_0 + (p_sf * (box_north_max - y_pos))
                            j = j + 1
                            ReDim Preserve v_p_array(j)
                            v_p_array(j).X = xb
                            v_p_array(j).Y = yb
                        Next
                    End If

                Next
                ' The run still open after the vertex loop is drawn here. When
                ' Edit_dialog.ok_to_calculate_area allows it, a closing segment joins the run's
                ' last vertex back to its first.
                If j > 0 Then
                    p.DrawLines(pn, v_p_array)
                    If Edit_dialog.ok_to_calculate_area(s_f, 0, s_b) Then p.DrawLine(pn, v_p_array(j), v_p_array(0))
                End If

                'fill in closed boundrys with hatch
                If feature_array(s_f)(s_s)(s_b).closed_boundry Then
                    ' Closed boundaries with a positive area and a hatch other than -1 get a
                    ' transparent-background hatch over the polygon in v_p_array, which is the run
                    ' collected last.
                    If feature_array(s_f)(s_s)(s_b).area > 0 Then
                        If Not feature_array(s_f)(s_s)(s_b).hatch = -1 Then
                            h_brush = New Drawing2D.HatchBrush(CType(feature_array(s_f)(s_s)(s_b).hatch, Drawing2D.HatchStyle), _
                                            feature_array(s_f)(s_s)(s_b).color, Color.Transparent)
                            p.FillPolygon(h_brush, v_p_array)
                            h_brush.Dispose()
                        End If
                    End If
                End If
            Next
            'display selected curves
            If Globals.selected_curves Is Nothing Then
            Else
                ' Each flagged curve is drawn from its pc as chords in 1 degree steps (the default
                ' For step), each chord starting where the previous one ended. selected_curves
                ' must have at least as many entries as cs_curves_array.
                For c_f = 0 To Globals.cs_curves_array.UBound
                    If Globals.selected_curves(c_f) = True Then

                        center_x = Globals.cs_curves_array(c_f).center.east
                        center_y = Globals.cs_curves_array(c_f).center.north
                        start_x = Globals.cs_curves_array(c_f).pc.east
                        start_y = Globals.cs_curves_array(c_f).pc.north
                        angle_s = Angle.xy_xy_to_angle(center_x, center_y, start_x, start_y)
                        radius = ((center_x - start_x) ^ 2 + (center_y - start_y) ^ 2) ^ 0.5
                        x_b = x_0 + (p_sf * (start_x - box_east_min))
                        y_b = y_0 + (p_sf * (box_north_max - start_y))
                        For angle_p = angle_s To angle_s + Globals.cs_curves_array(c_f).degree

                            temp_double = Angle.degrees_to_radians(angle_p)
                            x_pos = center_x + (Sin(temp_double) * radius)
                            y_pos = center_y + (Cos(temp_double) * radius)
                            xb = x_0 + (p_sf * (x_pos - box_east_min))
                            yb = y_0 + (p_sf * (box_north_max - y_pos))
                            p.DrawLine(pn, x_b, y_b, xb, yb)
                            x_b = xb
                            y_b = yb
                        Next

                    End If
                Next

            End If
            ' Annotation for the box pass; it uses the same box mapping as the points, so labels
            ' line up with what was just drawn.
            If tb_annotate.Checked Then
                'only print annotation if you have points
                If dim_array.UBound <> -1 Then
                    ' generate_print_rect_box is called before the loop; its print_rectangles are
                    ' what the text-box case reads.
                    generate_print_rect_box() 'screen to rect array
                    For i = 0 To Globals.dim_array.UBound
                        ' A selected dimension prints unless it is a profile form; an unselected
                        ' one must also be visible.
                        If Globals.dim_array(i).selected Then
                            If Globals.dim_array(i).form = Dimension.e_dim_form.profile Then
                                Continue For
                            End If
                        Else
                            If Globals.dim_array(i).visible = False Then
                                Continue For
                            ElseIf Globals.dim_array(i).form = Dimension.e_dim_form.profile Then
                                Continue For
                            End If
                        End If

                        ' Line and line-with-direction dimensions are skipped when either end
                        ' point index is -1.
                        If Globals.dim_array(i).type = Dimension.e_dim_type.line Or Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                            If Globals.dim_array(i).point_1 = -1 Or Globals.dim_array(i).point_2 = -1 Then
                                Continue For
                            End If

                            'get point 1
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_1).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_1).north
                            x_b = x_0 + (p_sf * (x_pos - box_east_min))
                            y_b = y_0 + (p_sf * (box_north_max - y_pos))

                            'get point 2
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_2).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_2).north
                            x_b_2 = x_0 + (p_sf * (x_pos - box_east_min))
                            y_b_2 = y_0 + (p_sf * (box_north_max - y_pos))

                            'print lines

                            v_spacing = (((x_b - x_b_2) ^ 2 + (y_b - y_b_2) ^ 2) ^ 0.5)
                            ' The dimension is skipped when its on-page length is shorter than the
                            ' height of the sample string "129" in the dimension's font.
                            find_text_size = p.MeasureString("129", Globals.dim_array(i).font, size)

                            text_h = find_text_size.Height
                            If v_spacing < text_h Then
                                Continue For
                            End If

                            ' inverse.pair loads this point pair into the shared inverse object,
                            ' so direction and h_dist must be read after this call. The angle case
                            ' below calls pair again and replaces them.
                            Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                            vert_dir = Globals.cs_array.inverse.direction
                            ' A direction just under 360 is treated as 0, so it falls into the
                            ' first band of the label placement.
                            If vert_dir > 359.999999 And vert_dir < 360 Then
                                vert_dir = 0
                            End If
                            angle_p = vert_dir
                            ' text_angle starts as the direction minus 90, wrapped into 0 to 360;
                            ' for example, 30 gives 300 and 120 gives 30.
                            text_angle = vert_dir - 90.0
                            If text_angle < 0 Then text_angle = text_angle + 360

                            ' When there is a distance and an offset, both ends are moved at right
                            ' angles to the line, to the right (+90) or otherwise to the left
                            ' (-90), and a witness line is drawn from each point to its moved end.
                            ' The shift is offset * (4 * DpiX / 100) pixels, so offset 5 at 600
                            ' dpi moves 120 pixels. Screen y subtracts Cos because y grows
                            ' downward.
                            If Globals.cs_array.inverse.h_dist = 0 Or Globals.dim_array(i).offset = 0 Then
                                'no dimension offset line
                                x_m = x_b
                                y_m = y_b
                            Else
                                If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                    angle_r = vert_dir + 90.0
                                Else
                                    angle_r = vert_dir - 90.0
                                End If
                                angle_r = angle_r * System.Math.PI / 180
                                local_offset = Globals.dim_array(i).offset * (4 * p.DpiX / 100)
                                x_m = x_b + CInt(Sin(angle_r) * local_offset)
                                y_m = y_b - CInt(Cos(angle_r) * local_offset)
                                ' Selected dimensions get dashed pens for their lines; unselected
                                ' ones get solid pens, both in the dimension colour and width DpiX
                                ' / job pen_width.
                                If Globals.dim_array(i).selected Then
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                    pn_2.DashStyle = Drawing2D.DashStyle.Dash
                                Else
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                End If
                                p.DrawLine(pn_2, x_b, y_b, x_m, y_m)
                            End If
                            ' The second end reuses angle_r and local_offset from the first end.
                            ' They are always set here, because both tests check the same
                            ' condition.
                            If Globals.cs_array.inverse.h_dist = 0 Or Globals.dim_array(i).offset = 0 Then
                                x_m_2 = x_b_2
                                y_m_2 = y_b_2
                            Else
                                x_m_2 = x_b_2 + CInt(Sin(angle_r) * local_offset)
                                y_m_2 = y_b_2 - CInt(Cos(angle_r) * local_offset)
                                If Globals.dim_array(i).selected Then
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                    pn_2.DashStyle = Drawing2D.DashStyle.Dash
                                Else
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                End If

                                p.DrawLine(pn_2, x_b_2, y_b_2, x_m_2, y_m_2)

                            End If


                            'Print dimension distance
                            Select Case Globals.dim_array(i).decimal_places
                                ' Decimal places 0 to 6 pick the format string, and any other
                                ' value keeps whatever format the previous dimension used.
                                ' Example: 2 places and h_dist 123.456 give "123.46".
                                Case 0
                                    decimal_string = "0."
                                Case 1
                                    decimal_string = "0.0"
                                Case 2
                                    decimal_string = "0.00"
                                Case 3
                                    decimal_string = "0.000"
                                Case 4
                                    decimal_string = "0.0000"
                                Case 5
                                    decimal_string = "0.00000"
                                Case 6
                                    decimal_string = "0.000000"
                            End Select
                            dist = Format(Globals.cs_array.inverse.h_dist, decimal_string)
                            'store angle in angle_text

                            'bearing, DMS, etc...

                            If Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                                ' Only line_direction dimensions add the direction, formatted per
                                ' the job's angle type and joined as "dist @ direction"; plain
                                ' line dimensions show the distance alone.
                                Select Case Globals.job.angle_type
                                    Case e_directiontype.Bearing
                                        angle_text = Angle.convert_to_text(vert_dir, e_directiontype.Bearing)
                                    Case e_directiontype.Decmial
                                        angle_text = Angle.convert_to_text(vert_dir, e_directiontype.Decmial)
                                    Case e_directiontype.HMS
                                        angle_text = Angle.convert_to_text(vert_dir, e_directiontype.HMS)
                                End Select
                                text1 = dist & " @ " & angle_text
                            Else
                                text1 = dist
                            End If

                            ' The label is measured and its anchor starts at the midpoint between
                            ' the moved ends; dim_length is the length of the dimension line in
                            ' pixels.
                            find_text_size = p.MeasureString(text1, Globals.dim_array(i).font, size)
                            text_h = find_text_size.Height
                            text_w = find_text_size.Width
                            text_x = CInt((x_m + x_m_2) / 2)
                            text_y = CInt((y_m + y_m_2) / 2)
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            If Globals.dim_array(i).selected Then
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                pn_2.DashStyle = Drawing2D.DashStyle.Dash
                            Else
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            End If
                            dim_length = (((x_m - x_m_2) ^ 2 + (y_m - y_m_2) ^ 2) ^ 0.5)
                            ' vert_dir switches to radians for the gap case below, and the
                            ' wide-text case switches it back to degrees.
                            vert_dir = vert_dir * System.Math.PI / 180
                            two_line = False
                            ' If the label is at least as wide as the line, the line is drawn
                            ' whole and the label is set beside it. Otherwise the line gets a gap
                            ' and the label sits in the gap.
                            If text_w >= dim_length Then
                                'print on end of line
                                p.DrawLine(pn_2, x_m, y_m, x_m_2, y_m_2)
                                vert_dir = vert_dir * 180 / System.Math.PI
                                ' For a line_direction dimension whose text height is under half
                                ' the line length, the label is split into "dist @" and the
                                ' direction text and drawn as two strings. two_line then stops the
                                ' single-string draw below.
                                If text_h < dim_length / 2 And Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                                    'text height is small enough to fit the direction on top, add the text '@'
                                    find_text_size = p.MeasureString(dist & " @", Globals.dim_array(i).font, size)
                                    text_h = find_text_size.Height
                                    text_w = find_text_size.Width
                                    'page right
                                    If vert_dir >= 0 And vert_dir < 65 Then
                                        ' Direction bands decide the turn. 0-65 and 245-360 add
                                        ' 90, and 65-245 adds 270, so the value passed to RotateAt
                                        ' equals the direction or the direction plus 180, mod 360;
                                        ' for example, direction 100 gives 10 + 270 = 280. The
                                        ' anchor then moves at right angles to the line by 2
                                        ' pixels, or by 2 plus the text width, with the side set
                                        ' by offset_dir and the band.
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    ElseIf vert_dir >= 65 And vert_dir < 225 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 225 And vert_dir < 245 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 245 And vert_dir < 360 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    End If
                                    ' Alignment Near with LineAlignment Far anchors the string at
                                    ' its bottom-left corner. RotateAt gets the anchor and
                                    ' text_angle just before the draw, and ResetTransform clears
                                    ' the page transform afterwards so later drawing is not
                                    ' turned.
                                    Using fmt As New StringFormat
                                        With fmt
                                            .Alignment = StringAlignment.Near
                                            .LineAlignment = StringAlignment.Far
                                            RotateAt(p, text_x, text_y, text_angle)
                                            p.DrawString(dist & " @", Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt)
                                            p.ResetTransform()
                                        End With
                                    End Using



                                    ' Second string: the anchor restarts at the midpoint,
                                    ' text_angle is recomputed from the direction (now in degrees
                                    ' again), and the direction text is measured.
                                    angle_p = vert_dir
                                    text_angle = vert_dir - 90.0
                                    If text_angle < 0 Then text_angle = text_angle + 360
                                    text_x = CInt((x_m + x_m_2) / 2)
                                    text_y = CInt((y_m + y_m_2) / 2)

                                    find_text_size = p.MeasureString(angle_text, Globals.dim_array(i).font, size)
                                    text_h = find_text_size.Height
                                    text_w = find_text_size.Width
                                    'page right
                                    If vert_dir >= 0 And vert_dir < 65 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        ' Besides the side nudge, the direction text moves one
                                        ' text height along the reversed line direction (direction
                                        ' + 180), or text_h + 3 forward in the 65-225 band. That
                                        ' places the two strings one text height apart along the
                                        ' line.
                                        text_x = text_x + CInt(Round(Sin(angle_p) * text_h))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * text_h))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    ElseIf vert_dir >= 65 And vert_dir < 225 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x - CInt(Round(Sin(angle_p) * (text_h + 3)))
                                        text_y = text_y + CInt(Round(Cos(angle_p) * (text_h + 3)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 225 And vert_dir < 245 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * text_h))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * text_h))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 245 And vert_dir < 360 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * text_h))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * text_h))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    End If
                                    Using fmt1 As New StringFormat
                                        With fmt1
                                            .Alignment = StringAlignment.Near
                                            .LineAlignment = StringAlignment.Far
                                            RotateAt(p, text_x, text_y, text_angle)
                                            p.DrawString(angle_text, Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt1)
                                            p.ResetTransform()
                                        End With
                                    End Using
                                    two_line = True

                                Else
                                    ' Single-string case for wide text: the same bands and turn as
                                    ' above, but the anchor moves only half a text height along
                                    ' the reversed direction (half of text_h + 3 forward in the
                                    ' 65-225 band) before the side nudge.
                                    If vert_dir >= 0 And vert_dir < 65 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else

                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    ElseIf vert_dir >= 65 And vert_dir < 225 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x - CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                        text_y = text_y + CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else

                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 225 And vert_dir < 245 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 245 And vert_dir < 360 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else

                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    End If

                                End If



                            Else
                                'print outside of line
                                text_x = dim_length - text_w
                                ' text_x briefly holds the spare length dim_length - text_w. Half
                                ' of it comes before the gap and the rest after, and the line is
                                ' drawn in two pieces around a gap text_w wide. Example: a 400
                                ' pixel line and a 100 pixel label give half = 150, so the pieces
                                ' run from 0 to 150 and from 250 to 400 along the line.
                                half = CInt(text_x / 2)
                                quarter = text_x - half
                                st_x_2 = x_m + CInt(Round(Sin(vert_dir) * half))
                                st_y_2 = y_m - CInt(Round(Cos(vert_dir) * half))
                                en_x_2 = x_m + CInt(Round(Sin(vert_dir) * (half + text_w)))
                                en_y_2 = y_m - CInt(Round(Cos(vert_dir) * (half + text_w)))
                                p.DrawLine(pn_2, x_m, y_m, st_x_2, st_y_2)
                                p.DrawLine(pn_2, en_x_2, en_y_2, x_m_2, y_m_2)
                                vert_dir = vert_dir * 180 / System.Math.PI
                                ' Here text_angle stays at direction minus 90. The anchor starts
                                ' at the gap's near end and moves toward direction + 90 by half of
                                ' text_h + 3, or text_h / 2 in the 90-145 band. In the 145-325
                                ' band, the text is instead anchored at the gap's far end with
                                ' text_angle lowered by a further 180 and the move toward
                                ' direction - 90.
                                If vert_dir >= 0 And vert_dir < 90 Then
                                    angle_p = (angle_p + 90) * System.Math.PI / 180
                                    text_x = st_x_2 + CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                    text_y = st_y_2 - CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                ElseIf vert_dir >= 90 And vert_dir < 145 Then
                                    angle_p = (angle_p + 90) * System.Math.PI / 180
                                    text_x = st_x_2 + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                    text_y = st_y_2 - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                ElseIf vert_dir >= 145 And vert_dir < 325 Then
                                    text_angle = text_angle - 180
                                    angle_p = (angle_p - 90) * System.Math.PI / 180
                                    text_x = en_x_2 + CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                    text_y = en_y_2 - CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                ElseIf vert_dir >= 325 And vert_dir < 360 Then
                                    angle_p = (angle_p + 90) * System.Math.PI / 180
                                    text_x = st_x_2 + CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                    text_y = st_y_2 - CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                End If


                            End If
                            ' The single-string draw is skipped when the two-string form has
                            ' already printed both parts.
                            If Not two_line Then
                                Using fmt2 As New StringFormat
                                    With fmt2
                                        .Alignment = StringAlignment.Near
                                        .LineAlignment = StringAlignment.Far
                                        RotateAt(p, text_x, text_y, text_angle)
                                        p.DrawString(text1, Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt2)
                                        p.ResetTransform()
                                    End With
                                End Using
                            End If

                            'print tic marks
                            vert_dir = Globals.cs_array.inverse.direction - 180
                            ' Ticks are two 8-unit strokes at the reversed direction ±25 at the
                            ' second end. Plain line dimensions also get strokes at the direction
                            ' ±25 at the first end, so line_direction dimensions have ticks at the
                            ' second end only.
                            print_line_at_direction(p, Globals.dim_array(i).color, x_m_2, y_m_2, 8, vert_dir - 25, Globals.dim_array(i).selected)
                            print_line_at_direction(p, Globals.dim_array(i).color, x_m_2, y_m_2, 8, vert_dir + 25, Globals.dim_array(i).selected)
                            'print tic at point 1 of line
                            If Globals.dim_array(i).type = Dimension.e_dim_type.line Then
                                vert_dir = Globals.cs_array.inverse.direction
                                print_line_at_direction(p, Globals.dim_array(i).color, x_m, y_m, 8, vert_dir - 25, Globals.dim_array(i).selected)
                                print_line_at_direction(p, Globals.dim_array(i).color, x_m, y_m, 8, vert_dir + 25, Globals.dim_array(i).selected)
                            End If


                        ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.angle Then
                            ' An angle dimension is skipped when it is not visible, even if it is
                            ' selected.
                            If Globals.dim_array(i).visible = False Then
                                Continue For
                            End If

                            'calculate angle
                            Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                            ' The swept angle is the direction from point 1 to point 3 minus the
                            ' direction to point 2, wrapped into 0 to 360. Example: rays at 30 and
                            ' 100 give 70.
                            angle_x = Globals.cs_array.inverse.direction
                            Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_3)
                            angle_y = Globals.cs_array.inverse.direction
                            temp_double = angle_y - angle_x
                            If temp_double < 0 Then temp_double = temp_double + 360
                            ' With inside, the swept angle is folded so it never exceeds 180, and
                            ' arc_from_point_2 records which ray it starts from.
                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.inside Then
                                ' Example with the rays swapped, 100 to point 2 and 30 to point 3:
                                ' 30 - 100 + 360 = 290, which is folded to 70 and started from the
                                ' point-3 ray at 30.
                                If temp_double > 180 Then
                                    temp_double = 360 - temp_double
                                    arc_from_point_2 = False
                                Else
                                    arc_from_point_2 = True
                                End If
                            ElseIf temp_double < 180 Then
                                ' arc_from_point_2 False means the arc starts on the point-3 ray. Example:
                                ' rays at 30 and 100 with a 290-degree sweep start at 100 and run
                                ' to 390, which is the 30 ray.
                                temp_double = 360 - temp_double
                                arc_from_point_2 = False
                            Else
                                arc_from_point_2 = True
                            End If
                            'store angle in text1
                            Select Case Globals.job.angle_type
                                ' The angle label uses the job's angle type; an unmatched type
                                ' leaves text1 as the previous dimension set it.
                                Case e_directiontype.Bearing
                                    text1 = Angle.convert_to_text(temp_double, e_directiontype.Bearing)
                                Case e_directiontype.Decmial
                                    text1 = Angle.convert_to_text(temp_double, e_directiontype.Decmial)
                                Case e_directiontype.HMS
                                    text1 = Angle.convert_to_text(temp_double, e_directiontype.HMS)
                            End Select

                            'get x,y from point 1
                            'determine if the angle is big enough to display text
                            'if not then skip it
                            radius = (Globals.dim_array(i).offset + 1) * p.DpiX / 10
                            ' The arc radius, computed just above, is (offset + 1) tenths of an
                            ' inch in pixels; offset 2 at 600 dpi gives 180. The dimension is
                            ' skipped when the shorter of the two legs, measured on the page from
                            ' point 1, is shorter than that radius.
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_1).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_1).north
                            x_b = x_0 + (p_sf * (x_pos - box_east_min))
                            y_b = y_0 + (p_sf * (box_north_max - y_pos))

                            'get x,y from point 2
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_2).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_2).north
                            x_b_2 = x_0 + (p_sf * (x_pos - box_east_min))
                            y_b_2 = y_0 + (p_sf * (box_north_max - y_pos))
                            delta = ((x_b - x_b_2) ^ 2 + (y_b - y_b_2) ^ 2) ^ 0.5
                            'get x,y from point 3
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_3).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_3).north
                            x_b_3 = x_0 + (p_sf * (x_pos - box_east_min))
                            y_b_3 = y_0 + (p_sf * (box_north_max - y_pos))
                            delta_2 = ((x_b - x_b_3) ^ 2 + (y_b - y_b_3) ^ 2) ^ 0.5
                            If delta > delta_2 Then delta = delta_2

                            'determine if text will fit in the curve

                            If delta < radius Then
                                Continue For
                            End If

                            'get angle of line
                            If arc_from_point_2 Then
                                ' The arc starts on the ray chosen by the fold above. angle_s is
                                ' that ray's direction, and mid_angle is the start plus half the
                                ' sweep, in radians, kept for placing the label.
                                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                            Else
                                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_3)
                            End If

                            mid_angle = Angle.degrees_to_radians(Globals.cs_array.inverse.direction + (temp_double / 2.0))
                            angle_s = Globals.cs_array.inverse.direction

                            radius = (Globals.dim_array(i).offset + 1) * p.DpiX / 10

                            angle_x = Angle.degrees_to_radians(angle_s)
                            ' First radial line from the vertex to the arc start, dashed when the
                            ' dimension is selected.
                            x_m = x_b + (Sin(angle_x) * radius)
                            y_m = y_b - (Cos(angle_x) * radius)

                            If Globals.dim_array(i).selected Then
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                pn_2.DashStyle = Drawing2D.DashStyle.Dash
                            Else
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            End If

                            p.DrawLine(pn_2, x_b, y_b, x_m, y_m)

                            ' The arc is drawn as chords in 2 degree steps. For selected
                            ' dimensions j serves as a flag: when it is 0, the current sample
                            ' becomes the reference, chords ending within 3 pixels of it are
                            ' skipped, and once a sample is more than 5 pixels away the flag
                            ' clears. Example: at radius 180 a 2 degree chord is about 6.3 pixels,
                            ' so chords alternate between drawn and skipped, giving a dashed arc.
                            pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            For angle_p = angle_s To angle_s + temp_double Step 2

                                angle_r = Angle.degrees_to_radians(angle_p)
                                x_m_2 = x_b + (Sin(angle_r) * radius)
                                y_m_2 = y_b - (Cos(angle_r) * radius)


                                If Globals.dim_array(i).selected Then
                                    If j = 0 Then
                                        'this is the first point in the selected loop of points, show the color
                                        x_m_3 = x_m_2
                                        y_m_3 = y_m_2
                                        j = 1
                                    End If
                                    delta_2 = ((x_m_3 - x_m_2) ^ 2 + (y_m_3 - y_m_2) ^ 2) ^ 0.5
                                    If delta_2 < 3 Then
                                        'don't draw the line until you get past 3 pixles
                                    Else
                                        p.DrawLine(pn_2, x_m, y_m, x_m_2, y_m_2)
                                    End If
                                    If delta_2 > 5 Then
                                        'at x_m_3,y_m_3 (first point of this selected area) stop color
                                        j = 0
                                    End If

                                Else
                                    p.DrawLine(pn_2, x_m, y_m, x_m_2, y_m_2)
                                End If

                                x_m = x_m_2
                                y_m = y_m_2

                            Next

                            'draw last angle jump
                            angle_r = Angle.degrees_to_radians(angle_s + temp_double)
                            ' The closing radial line goes to the exact end angle, start plus
                            ' sweep, whether or not the 2 degree samples landed on it.
                            x_m_2 = x_b + (Sin(angle_r) * radius)
                            y_m_2 = y_b - (Cos(angle_r) * radius)

                            If Globals.dim_array(i).selected Then
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                pn_2.DashStyle = Drawing2D.DashStyle.Dash
                            Else
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)

                            End If
                            p.DrawLine(pn_2, x_b, y_b, x_m_2, y_m_2)
                            'figure out text height and width
                            'compute the posistion of the last point of the first line
                            'given the text angle (greater than 180 or not)
                            'print the text
                            'x_m_2,y_m_2 are always the ending positin of the angle
                            x_m_2 = x_b + (Sin(mid_angle) * radius)
                            ' The label anchor is the arc's midpoint; mid_angle is turned back
                            ' into degrees and brought once into 0 to 360 to pick the placement.
                            y_m_2 = y_b - (Cos(mid_angle) * radius)
                            find_text_size = p.MeasureString(text1, Globals.dim_array(i).font, size)
                            text_h = find_text_size.Height
                            text_w = find_text_size.Width
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            mid_angle = Angle.radians_to_degrees(mid_angle)
                            If mid_angle > 360 Then
                                mid_angle = mid_angle - 360
                            End If
                            If mid_angle < 0 Then
                                mid_angle = mid_angle + 360
                            End If
                            'if the angle is less than 180 and greater than 90, then print it up
                            'if the angle is less than 90 then print it up
                            'if the angle is greater than 180, then print it up
                            If mid_angle >= 0 And mid_angle <= 90 Then
                                ' For midpoints from 0 to 90 the text is raised half its height,
                                ' and from 90 to 180 a quarter. For the rest, the left half, it is
                                ' shifted left by its width so the text ends at the arc. Example:
                                ' a midpoint at 270, due west, puts the label's right edge on the
                                ' arc point.
                                y_m_2 = y_m_2 - CInt(text_h / 2)
                                p.DrawString(text1, Globals.dim_array(i).font, dim_brush, x_m_2, y_m_2)
                            ElseIf mid_angle > 90 And mid_angle <= 180 Then
                                y_m_2 = y_m_2 - CInt(text_h / 4)
                                p.DrawString(text1, Globals.dim_array(i).font, dim_brush, x_m_2, y_m_2)
                            Else
                                x_m_2 = x_m_2 - text_w
                                y_m_2 = y_m_2 - CInt(text_h / 4)
                                p.DrawString(text1, Globals.dim_array(i).font, dim_brush, x_m_2, y_m_2)
                            End If

                        ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.text_box Then

                            ' Text boxes are skipped when their print rectangle is flagged
                            ' overlapping. Otherwise the text is drawn with its bottom-left at
                            ' vertex_0 of that rectangle, turned by the dimension's own
                            ' text_angle.
                            If print_rectangles(i).overlapping Then
                                Continue For
                            End If
                            text_x = print_rectangles(i).vertex_0.x
                            text_y = print_rectangles(i).vertex_0.y
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            Using fmt As New StringFormat
                                With fmt
                                    .Alignment = StringAlignment.Near
                                    .LineAlignment = StringAlignment.Far
                                    RotateAt(p, text_x, text_y, Globals.dim_array(i).text_angle)
                                    p.DrawString(Globals.dim_array(i).text, Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt)
                                    p.ResetTransform()
                                End With
                            End Using


                        ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.north_arrow Then

                            ' North arrow: "N" is drawn with its right edge at x_max and its top
                            ' one text height below the top margin. A vertical stroke one text
                            ' height long runs down from that top through the letter's centre,
                            ' with two 8-unit strokes at 155 and 205 from its top point.
                            find_text_size = p.MeasureString("N", Globals.dim_array(i).font, size)
                            text_h = find_text_size.Height
                            text_w = find_text_size.Width
                            text_x = x_max
                            text_y = PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100
                            arrow_x = text_x - text_w
                            arrow_y = text_y + text_h
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            p.DrawString("N", Globals.dim_array(i).font, dim_brush, arrow_x, arrow_y)
                            arrow_center_x = arrow_x + (text_w / 2)
                            pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            p.DrawLine(pn_2, arrow_center_x, arrow_y, arrow_center_x, arrow_y + text_h)
                            print_line_at_direction(p, Globals.dim_array(i).color, arrow_center_x, arrow_y, 8, 180 - 25, False)
                            print_line_at_direction(p, Globals.dim_array(i).color, arrow_center_x, arrow_y, 8, 180 + 25, False)

                        End If 'dimension types
                    Next
                End If
            End If

        Else


            ' Full-extents pass: the same drawing as the box pass, but with no clip and no
            ' points_in_box test, mapping against east_min and north_max. Example: with p_sf 4,
            ' north_max 5000 and a northing of 4750, y_b = y_0 + 1000.
            For i = 0 To cs_array.UBound
                If terrain_points(i) Then
                    y_b = y_0 + (p_sf * (north_max - cs_array(i).north))
                    x_b = x_0 + (p_sf * (cs_array(i).east - east_min))
                    If high_light_points Is Nothing Then
                        p.DrawLine(pn, x_b, y_b - p.DpiY / 33, x_b, y_b + p.DpiY / 33)
                        p.DrawLine(pn, x_b - p.DpiX / 33, y_b, x_b + p.DpiX / 33, y_b)
                    Else
                        If high_light_points(i) = True Then
                            p.DrawLine(pn, x_b, y_b - p.DpiY / 20, x_b, y_b + p.DpiY / 20)
                            p.DrawLine(pn, x_b - p.DpiX / 20, y_b, x_b + p.DpiX / 20, y_b)
                        Else
                            p.DrawLine(pn, x_b, y_b - p.DpiY / 33, x_b, y_b + p.DpiY / 33)
                            p.DrawLine(pn, x_b - p.DpiX / 33, y_b, x_b + p.DpiX / 33, y_b)
                        End If
                    End If
                    ' Point numbers here follow point_numbers_all and point_numbers_all_selected
                    ' rather than the box flags.
                    If tb_pointnumbers.Checked Then
                        If point_numbers_all Then
                            p.DrawString(Str(cs_array(i).number), font_6pt, brush, x_b + 2, y_b - 5)
                        ElseIf point_numbers_all_selected Then
                            If high_light_points Is Nothing Then
                            ElseIf high_light_points(i) Then
                                p.DrawString(Str(cs_array(i).number), font_6pt, brush, x_b + 2, y_b - 5)
                            End If
                        End If
                    End If
                End If
            Next

            'print center lines
            s_s = 0
            ' Boundary drawing repeats the box pass with the full-extent mapping; j restarts at -1
            ' for each boundary.
            For i = 0 To Globals.aerial_boundry_array.UBound
                s_f = Globals.aerial_boundry_array(i).feature
                s_b = Globals.aerial_boundry_array(i).boundry
                print_boundry = feature_array(s_f)(0)(s_b)
                add_point = False
                j = -1


                For k = 0 To print_boundry.UBound_points
                    pn.Dispose()
                    pn = New Pen(print_boundry.color, print_boundry.pen_width * p.DpiX / pen_width)
                    ' Example of run handling: point, point, line_break, point, point draws two
                    ' separate two-point polylines. A single point before a break leaves j at 0
                    ' and is never drawn on its own.
                    If print_boundry(k).segment = e_feature_point_type.line_break Then
                        If j > 0 Then
                            p.DrawLines(pn, v_p_array)
                        End If
                        j = -1

                    ElseIf print_boundry(k).segment = e_feature_point_type.point Then
                        p_f = print_boundry(k).index
                        y_b = y_0 + (p_sf * (north_max - cs_array(p_f).north))
                        x_b = x_0 + (p_sf * (cs_array(p_f).east - east_min))
                        j = j + 1
                        ReDim Preserve v_p_array(j)
                        v_p_array(j).X = x_b
                        v_p_array(j).Y = y_b
                    ElseIf print_boundry(k).segment = e_feature_point_type.curve_CW Then
                        ' For a clockwise curve with a 90 degree sweep and increment 10, the 1
                        ' degree steps append 91 samples, from the pc angle through 90 degrees
                        ' more.
                        c_f = print_boundry(k).index
                        center_x = cs_curves_array(c_f).center.east
                        center_y = cs_curves_array(c_f).center.north
                        start_x = cs_curves_array(c_f).pc.east
                        start_y = cs_curves_array(c_f).pc.north
                        angle_s = Angle.xy_xy_to_angle(center_x, center_y, start_x, start_y)
                        radius = ((center_x - start_x) ^ 2 + (center_y - start_y) ^ 2) ^ 0.5
                        x_b = x_0 + (p_sf * (start_x - east_min))
                        y_b = y_0 + (p_sf * (north_max - start_y))

                        For angle_p = angle_s To angle_s + cs_curves_array(c_f).degree Step increment / 10
                            angle_r = Angle.degrees_to_radians(angle_p)
                            x_pos = center_x + (Sin(angle_r) * radius)
                            y_pos = center_y + (Cos(angle_r) * radius)
                            xb = x_0 + (p_sf * (x_pos - east_min))
                            yb = y_0 + (p_sf * (north_max - y_pos))
                            j = j + 1
                            ReDim Preserve v_p_array(j)
                            v_p_array(j).X = xb
                            v_p_array(j).Y = yb
                        Next
                    ElseIf print_boundry(k).segment = e_feature_point_type.curve_CCW Then
                        ' The counter-clockwise sweep starts at the pt angle and counts down.
                        ' Example: a 45 degree curve with increment 20 uses 2 degree steps and
                        ' appends 23 samples.
                        c_f = print_boundry(k).index
                        center_x = cs_curves_array(c_f).center.east
                        center_y = cs_curves_array(c_f).center.north
                        start_x = cs_curves_array(c_f).pt.east
                        start_y = cs_curves_array(c_f).pt.north
                        angle_s = Angle.xy_xy_to_angle(center_x, center_y, start_x, start_y)
                        radius = ((center_x - start_x) ^ 2 + (center_y - start_y) ^ 2) ^ 0.5
                        x_b = x_0 + (p_sf * (start_x - east_min))
                        y_b = y_0 + (p_sf * (north_max - start_y))

                        For angle_p = angle_s To angle_s - cs_curves_array(c_f).degree Step -increment / 10
                            angle_r = Angle.degrees_to_radians(angle_p)
                            x_pos = center_x + (Sin(angle_r) * radius)
                            y_pos = center_y + (Cos(angle_r) * radius)
                            xb = x_0 + (p_sf * (x_pos - east_min))
                            yb = y_0 + (p_sf * (north_max - y_pos))
                            j = j + 1
                            ReDim Preserve v_p_array(j)
                            v_p_array(j).X = xb
                            v_p_array(j).Y = yb
                        Next
                    End If

                Next


                ' Only the run still open at the end is drawn here; runs ended by a line break
                ' were drawn inside the vertex loop.
                If j > 0 Then
                    p.DrawLines(pn, v_p_array)
                    If Edit_dialog.ok_to_calculate_area(s_f, 0, s_b) Then p.DrawLine(pn, v_p_array(j), v_p_array(0))
                End If

                'fill in closed boundrys with hatch
                If feature_array(s_f)(s_s)(s_b).closed_boundry Then
                    ' The area must be greater than 0 for the hatch fill, so a closed boundary
                    ' with zero area keeps only its outline.
                    If feature_array(s_f)(s_s)(s_b).area > 0 Then
                        If Not feature_array(s_f)(s_s)(s_b).hatch = -1 Then
                            h_brush = New Drawing2D.HatchBrush(CType(feature_array(s_f)(s_s)(s_b).hatch, Drawing2D.HatchStyle), _
                                            feature_array(s_f)(s_s)(s_b).color, Color.Transparent)
                            p.FillPolygon(h_brush, v_p_array)
                            h_brush.Dispose()
                        End If
                    End If
                End If
            Next
            'display selected curves
            If Globals.selected_curves Is Nothing Then
            Else
                ' Selected curves in this pass map against east_min and north_max. For a 30 degree
                ' curve the first DrawLine goes from the pc to itself, and the next 30 draw the 1
                ' degree chords.
                For c_f = 0 To Globals.cs_curves_array.UBound
                    If Globals.selected_curves(c_f) = True Then

                        center_x = Globals.cs_curves_array(c_f).center.east
                        center_y = Globals.cs_curves_array(c_f).center.north
                        start_x = Globals.cs_curves_array(c_f).pc.east
                        start_y = Globals.cs_curves_array(c_f).pc.north
                        angle_s = Angle.xy_xy_to_angle(center_x, center_y, start_x, start_y)
                        radius = ((center_x - start_x) ^ 2 + (center_y - start_y) ^ 2) ^ 0.5
                        x_b = x_0 + (p_sf * (start_x - east_min))
                        y_b = y_0 + (p_sf * (north_max - start_y))
                        For angle_p = angle_s To angle_s + Globals.cs_curves_array(c_f).degree

                            temp_double = Angle.degrees_to_radians(angle_p)
                            x_pos = center_x + (Sin(temp_double) * radius)
                            y_pos = center_y + (Cos(temp_double) * radius)
                            xb = x_0 + (p_sf * (x_pos - east_min))
                            yb = y_0 + (p_sf * (north_max - y_pos))
                            p.DrawLine(pn, x_b, y_b, xb, yb)
                            x_b = xb
                            y_b = yb
                        Next

                    End If
                Next

            End If

            ' Annotation in this pass calls generate_print_rect_all before the loop, and the
            ' text-box case reads print_rectangles from it.
            If tb_annotate.Checked Then 'print annotation
                'only print annotation if you have points
                If dim_array.UBound <> -1 Then

                    'get the print rectangle
                    generate_print_rect_all() 'screen to rect array
                    'cycle through and print the annotation on the rect array
                    For i = 0 To Globals.dim_array.UBound
                        ' Hidden dimensions still print while selected, but a profile-form
                        ' dimension is skipped in both branches.
                        If Globals.dim_array(i).selected Then
                            If Globals.dim_array(i).form = Dimension.e_dim_form.profile Then
                                Continue For
                            End If
                        Else
                            If Globals.dim_array(i).visible = False Then
                                Continue For
                            ElseIf Globals.dim_array(i).form = Dimension.e_dim_form.profile Then
                                Continue For
                            End If
                        End If

                        If Globals.dim_array(i).type = Dimension.e_dim_type.line Or Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                            If Globals.dim_array(i).point_1 = -1 Or Globals.dim_array(i).point_2 = -1 Then
                                Continue For
                            End If

                            'get point 1
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_1).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_1).north
                            x_b = x_0 + (p_sf * (x_pos - east_min))
                            y_b = y_0 + (p_sf * (north_max - y_pos))

                            'get point 2
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_2).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_2).north
                            x_b_2 = x_0 + (p_sf * (x_pos - east_min))
                            y_b_2 = y_0 + (p_sf * (north_max - y_pos))

                            'print lines

                            v_spacing = (((x_b - x_b_2) ^ 2 + (y_b - y_b_2) ^ 2) ^ 0.5)
                            ' Example: if "129" measures 40 pixels high in the dimension font, a
                            ' pair of points 35 pixels apart on the page is skipped.
                            find_text_size = p.MeasureString("129", Globals.dim_array(i).font, size)

                            text_h = find_text_size.Height
                            If v_spacing < text_h Then
                                Continue For
                            End If

                            Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                            vert_dir = Globals.cs_array.inverse.direction
                            If vert_dir > 359.999999 And vert_dir < 360 Then
                                vert_dir = 0
                            End If
                            angle_p = vert_dir
                            text_angle = vert_dir - 90.0
                            If text_angle < 0 Then text_angle = text_angle + 360

                            ' When h_dist or the offset is 0, the dimension line joins the two
                            ' mapped points directly and no witness lines are drawn.
                            If Globals.cs_array.inverse.h_dist = 0 Or Globals.dim_array(i).offset = 0 Then
                                'no dimension offset line
                                x_m = x_b
                                y_m = y_b
                            Else
                                If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                    angle_r = vert_dir + 90.0
                                Else
                                    angle_r = vert_dir - 90.0
                                End If
                                angle_r = angle_r * System.Math.PI / 180
                                ' Offset example on the left side: direction 90 and offset 10 at
                                ' 300 dpi give angle_r = 0 and local_offset = 10 * 12 = 120, so
                                ' both ends move 120 pixels up the page.
                                local_offset = Globals.dim_array(i).offset * (4 * p.DpiX / 100)
                                x_m = x_b + CInt(Sin(angle_r) * local_offset)
                                y_m = y_b - CInt(Cos(angle_r) * local_offset)
                                If Globals.dim_array(i).selected Then
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                    pn_2.DashStyle = Drawing2D.DashStyle.Dash
                                Else
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                End If
                                p.DrawLine(pn_2, x_b, y_b, x_m, y_m)
                            End If
                            If Globals.cs_array.inverse.h_dist = 0 Or Globals.dim_array(i).offset = 0 Then
                                x_m_2 = x_b_2
                                y_m_2 = y_b_2
                            Else
                                x_m_2 = x_b_2 + CInt(Sin(angle_r) * local_offset)
                                y_m_2 = y_b_2 - CInt(Cos(angle_r) * local_offset)
                                If Globals.dim_array(i).selected Then
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                    pn_2.DashStyle = Drawing2D.DashStyle.Dash
                                Else
                                    pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                End If

                                p.DrawLine(pn_2, x_b_2, y_b_2, x_m_2, y_m_2)

                            End If


                            'Print dimension distance
                            Select Case Globals.dim_array(i).decimal_places
                                Case 0
                                    decimal_string = "0."
                                Case 1
                                    decimal_string = "0.0"
                                Case 2
                                    decimal_string = "0.00"
                                Case 3
                                    decimal_string = "0.000"
                                Case 4
                                    decimal_string = "0.0000"
                                Case 5
                                    decimal_string = "0.00000"
                                Case 6
                                    decimal_string = "0.000000"
                            End Select
                            ' h_dist comes from the most recent inverse.pair call, the one for
                            ' this dimension's two points.
                            dist = Format(Globals.cs_array.inverse.h_dist, decimal_string)
                            'store angle in angle_text

                            'bearing, DMS, etc...

                            If Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                                ' vert_dir still holds degrees here, so convert_to_text receives
                                ' the direction before the switch to radians below.
                                Select Case Globals.job.angle_type
                                    Case e_directiontype.Bearing
                                        angle_text = Angle.convert_to_text(vert_dir, e_directiontype.Bearing)
                                    Case e_directiontype.Decmial
                                        angle_text = Angle.convert_to_text(vert_dir, e_directiontype.Decmial)
                                    Case e_directiontype.HMS
                                        angle_text = Angle.convert_to_text(vert_dir, e_directiontype.HMS)
                                End Select
                                text1 = dist & " @ " & angle_text
                            Else
                                text1 = dist
                            End If

                            ' text_w and text_h measure the whole "dist @ direction" string, so
                            ' the wide-or-not test uses the full label even when it is later split
                            ' in two.
                            find_text_size = p.MeasureString(text1, Globals.dim_array(i).font, size)
                            text_h = find_text_size.Height
                            text_w = find_text_size.Width
                            text_x = CInt((x_m + x_m_2) / 2)
                            text_y = CInt((y_m + y_m_2) / 2)
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            If Globals.dim_array(i).selected Then
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                pn_2.DashStyle = Drawing2D.DashStyle.Dash
                            Else
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            End If
                            ' Example: moved ends at (100, 100) and (400, 500) give dim_length
                            ' 500, so a 520 pixel label takes the wide-text path.
                            dim_length = (((x_m - x_m_2) ^ 2 + (y_m - y_m_2) ^ 2) ^ 0.5)
                            vert_dir = vert_dir * System.Math.PI / 180
                            ' two_line is reset for every line dimension, so the flag from one
                            ' dimension cannot suppress the next one's label.
                            two_line = False
                            If text_w >= dim_length Then
                                'print on end of line
                                p.DrawLine(pn_2, x_m, y_m, x_m_2, y_m_2)
                                vert_dir = vert_dir * 180 / System.Math.PI
                                ' The split needs text_h under dim_length / 2; plain line
                                ' dimensions never split, whatever their size.
                                If text_h < dim_length / 2 And Globals.dim_array(i).type = Dimension.e_dim_type.line_direction Then
                                    'text height is small enough to fit the direction on top, add the text '@'
                                    find_text_size = p.MeasureString(dist & " @", Globals.dim_array(i).font, size)
                                    text_h = find_text_size.Height
                                    text_w = find_text_size.Width
                                    'page right
                                    If vert_dir >= 0 And vert_dir < 65 Then
                                        ' Worked band choice: direction 300 falls in 245-360,
                                        ' text_angle is 210, and adding 90 gives 300.
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    ElseIf vert_dir >= 65 And vert_dir < 225 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 225 And vert_dir < 245 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 245 And vert_dir < 360 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    End If

                                    ' Each StringFormat lives in a Using block, so it is disposed
                                    ' right after its string is drawn.
                                    Using fmt As New StringFormat
                                        With fmt
                                            .Alignment = StringAlignment.Near
                                            .LineAlignment = StringAlignment.Far
                                            RotateAt(p, text_x, text_y, text_angle)
                                            p.DrawString(dist & " @", Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt)
                                            p.ResetTransform()
                                        End With
                                    End Using

                                    ' Example for the second string: direction 200 lies in 65-225,
                                    ' so text_angle = 110 + 270 = 380, and the anchor moves text_h
                                    ' + 3 forward along the line before the side nudge.
                                    angle_p = vert_dir
                                    text_angle = vert_dir - 90.0
                                    If text_angle < 0 Then text_angle = text_angle + 360
                                    text_x = CInt((x_m + x_m_2) / 2)
                                    text_y = CInt((y_m + y_m_2) / 2)

                                    find_text_size = p.MeasureString(angle_text, Globals.dim_array(i).font, size)
                                    text_h = find_text_size.Height
                                    text_w = find_text_size.Width
                                    'page right
                                    If vert_dir >= 0 And vert_dir < 65 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * text_h))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * text_h))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    ElseIf vert_dir >= 65 And vert_dir < 225 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x - CInt(Round(Sin(angle_p) * (text_h + 3)))
                                        text_y = text_y + CInt(Round(Cos(angle_p) * (text_h + 3)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 225 And vert_dir < 245 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * text_h))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * text_h))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 245 And vert_dir < 360 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * text_h))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * text_h))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    End If
                                    Using fmt1 As New StringFormat
                                        With fmt1
                                            .Alignment = StringAlignment.Near
                                            .LineAlignment = StringAlignment.Far
                                            RotateAt(p, text_x, text_y, text_angle)
                                            p.DrawString(angle_text, Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt1)
                                            p.ResetTransform()
                                        End With
                                    End Using
                                    two_line = True


                                Else
                                    If vert_dir >= 0 And vert_dir < 65 Then
                                        ' Example: direction 40 with offset_dir right moves the
                                        ' anchor half a text height back along the line, then 2
                                        ' pixels toward direction 130, which is angle_p at 220
                                        ' degrees minus 90.
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else

                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    ElseIf vert_dir >= 65 And vert_dir < 225 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x - CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                        text_y = text_y + CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else

                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 225 And vert_dir < 245 Then
                                        text_angle = text_angle + 270
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        Else
                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        End If
                                    ElseIf vert_dir >= 245 And vert_dir < 360 Then
                                        text_angle = text_angle + 90
                                        angle_p = (angle_p + 180) * System.Math.PI / 180
                                        text_x = text_x + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                        text_y = text_y - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                        If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.right Then
                                            angle_p = angle_p - System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * 2))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * 2))
                                        Else

                                            angle_p = angle_p + System.Math.PI / 2.0
                                            text_x = text_x + CInt(Round(Sin(angle_p) * (2 + text_w)))
                                            text_y = text_y - CInt(Round(Cos(angle_p) * (2 + text_w)))
                                        End If
                                    End If

                                End If



                            Else
                                'print outside of line
                                text_x = dim_length - text_w
                                ' CInt rounds halves to even, so a spare length of 301 gives half
                                ' = CInt(150.5) = 150 and the gap starts 150 pixels along the
                                ' line.
                                half = CInt(text_x / 2)
                                quarter = text_x - half
                                st_x_2 = x_m + CInt(Round(Sin(vert_dir) * half))
                                st_y_2 = y_m - CInt(Round(Cos(vert_dir) * half))
                                en_x_2 = x_m + CInt(Round(Sin(vert_dir) * (half + text_w)))
                                en_y_2 = y_m - CInt(Round(Cos(vert_dir) * (half + text_w)))
                                p.DrawLine(pn_2, x_m, y_m, st_x_2, st_y_2)
                                p.DrawLine(pn_2, en_x_2, en_y_2, x_m_2, y_m_2)
                                vert_dir = vert_dir * 180 / System.Math.PI
                                ' Example: direction 200 falls in 145-325, so the label is
                                ' anchored at the gap's far end with text_angle 110 - 180 = -70
                                ' and moved toward direction 110 by half of text_h + 3.
                                If vert_dir >= 0 And vert_dir < 90 Then
                                    angle_p = (angle_p + 90) * System.Math.PI / 180
                                    text_x = st_x_2 + CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                    text_y = st_y_2 - CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                ElseIf vert_dir >= 90 And vert_dir < 145 Then
                                    angle_p = (angle_p + 90) * System.Math.PI / 180
                                    text_x = st_x_2 + CInt(Round(Sin(angle_p) * (text_h / 2)))
                                    text_y = st_y_2 - CInt(Round(Cos(angle_p) * (text_h / 2)))
                                ElseIf vert_dir >= 145 And vert_dir < 325 Then
                                    text_angle = text_angle - 180
                                    angle_p = (angle_p - 90) * System.Math.PI / 180
                                    text_x = en_x_2 + CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                    text_y = en_y_2 - CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                ElseIf vert_dir >= 325 And vert_dir < 360 Then
                                    angle_p = (angle_p + 90) * System.Math.PI / 180
                                    text_x = st_x_2 + CInt(Round(Sin(angle_p) * ((text_h + 3) / 2)))
                                    text_y = st_y_2 - CInt(Round(Cos(angle_p) * ((text_h + 3) / 2)))
                                End If


                            End If
                            If Not two_line Then
                                Using fmt2 As New StringFormat
                                    With fmt2
                                        .Alignment = StringAlignment.Near
                                        .LineAlignment = StringAlignment.Far
                                        RotateAt(p, text_x, text_y, text_angle)
                                        p.DrawString(text1, Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt2)
                                        p.ResetTransform()
                                    End With
                                End Using
                            End If


                            'print tic marks
                            vert_dir = Globals.cs_array.inverse.direction - 180
                            ' Example: direction 60 gives second-end strokes at -145 and -95 (215
                            ' and 265) and, for plain line dimensions, first-end strokes at 35 and
                            ' 85.
                            print_line_at_direction(p, Globals.dim_array(i).color, x_m_2, y_m_2, 8, vert_dir - 25, Globals.dim_array(i).selected)
                            print_line_at_direction(p, Globals.dim_array(i).color, x_m_2, y_m_2, 8, vert_dir + 25, Globals.dim_array(i).selected)
                            'print tic at point 1 of line
                            If Globals.dim_array(i).type = Dimension.e_dim_type.line Then
                                vert_dir = Globals.cs_array.inverse.direction
                                print_line_at_direction(p, Globals.dim_array(i).color, x_m, y_m, 8, vert_dir - 25, Globals.dim_array(i).selected)
                                print_line_at_direction(p, Globals.dim_array(i).color, x_m, y_m, 8, vert_dir + 25, Globals.dim_array(i).selected)
                            End If


                        ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.angle Then
                            If Globals.dim_array(i).visible = False Then
                                Continue For
                            End If

                            'calculate angle
                            Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                            angle_x = Globals.cs_array.inverse.direction
                            Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_3)
                            angle_y = Globals.cs_array.inverse.direction
                            temp_double = angle_y - angle_x
                            If temp_double < 0 Then temp_double = temp_double + 360
                            ' inside keeps the swept angle at 180 or less, and arc_from_point_2 records
                            ' which ray the arc starts from.
                            If Globals.dim_array(i).offset_dir = Dimension.e_dim_offset_dir.inside Then
                                If temp_double > 180 Then
                                    temp_double = 360 - temp_double
                                    arc_from_point_2 = False
                                Else
                                    arc_from_point_2 = True
                                End If
                            ElseIf temp_double < 180 Then
                                ' With the outside setting, a sweep under 180 takes the reflex
                                ' angle, so 70 becomes 290 and starts on the point-3 ray; a sweep
                                ' of exactly 180 goes to the Else and keeps 180 from the point-2
                                ' ray.
                                temp_double = 360 - temp_double
                                arc_from_point_2 = False
                            Else
                                arc_from_point_2 = True
                            End If
                            'store angle in text1
                            Select Case Globals.job.angle_type
                                Case e_directiontype.Bearing
                                    text1 = Angle.convert_to_text(temp_double, e_directiontype.Bearing)
                                Case e_directiontype.Decmial
                                    text1 = Angle.convert_to_text(temp_double, e_directiontype.Decmial)
                                Case e_directiontype.HMS
                                    text1 = Angle.convert_to_text(temp_double, e_directiontype.HMS)
                            End Select

                            'get x,y from point 1
                            'determine if the angle is big enough to display text
                            'if not then skip it
                            radius = (Globals.dim_array(i).offset + 1) * p.DpiX / 10
                            ' Example: offset 0 at 300 dpi gives a 30 pixel radius, so both legs
                            ' must be at least 30 pixels long on the page for the angle to print.
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_1).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_1).north
                            x_b = x_0 + (p_sf * (x_pos - east_min))
                            y_b = y_0 + (p_sf * (north_max - y_pos))

                            'get x,y from point 2
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_2).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_2).north
                            x_b_2 = x_0 + (p_sf * (x_pos - east_min))
                            y_b_2 = y_0 + (p_sf * (north_max - y_pos))
                            delta = ((x_b - x_b_2) ^ 2 + (y_b - y_b_2) ^ 2) ^ 0.5
                            'get x,y from point 3
                            x_pos = Globals.cs_array(Globals.dim_array(i).point_3).east
                            y_pos = Globals.cs_array(Globals.dim_array(i).point_3).north
                            x_b_3 = x_0 + (p_sf * (x_pos - east_min))
                            y_b_3 = y_0 + (p_sf * (north_max - y_pos))
                            delta_2 = ((x_b - x_b_3) ^ 2 + (y_b - y_b_3) ^ 2) ^ 0.5
                            If delta > delta_2 Then delta = delta_2

                            'determine if text will fit in the curve

                            If delta < radius Then
                                Continue For
                            End If

                            'get angle of line
                            If arc_from_point_2 Then
                                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_2)
                            Else
                                Globals.cs_array.inverse.pair(Globals.dim_array(i).point_1, Globals.dim_array(i).point_3)
                            End If

                            ' Example: a start ray at 30 with a 70 degree sweep gives a midpoint
                            ' of 100 degrees, held in radians until the label step.
                            mid_angle = Angle.degrees_to_radians(Globals.cs_array.inverse.direction + (temp_double / 2.0))
                            angle_s = Globals.cs_array.inverse.direction

                            radius = (Globals.dim_array(i).offset + 1) * p.DpiX / 10

                            angle_x = Angle.degrees_to_radians(angle_s)
                            x_m = x_b + (Sin(angle_x) * radius)
                            y_m = y_b - (Cos(angle_x) * radius)

                            If Globals.dim_array(i).selected Then
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                pn_2.DashStyle = Drawing2D.DashStyle.Dash
                            Else
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            End If

                            p.DrawLine(pn_2, x_b, y_b, x_m, y_m)

                            pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            ' With the 2 degree step, a 70 degree sweep samples 0, 2, ..., 70
                            ' degrees past the start, 36 samples when the sums are exact.
                            For angle_p = angle_s To angle_s + temp_double Step 2

                                angle_r = Angle.degrees_to_radians(angle_p)
                                x_m_2 = x_b + (Sin(angle_r) * radius)
                                y_m_2 = y_b - (Cos(angle_r) * radius)


                                If Globals.dim_array(i).selected Then
                                    If j = 0 Then
                                        'this is the first point in the selected loop of points, show the color
                                        x_m_3 = x_m_2
                                        y_m_3 = y_m_2
                                        j = 1
                                    End If
                                    delta_2 = ((x_m_3 - x_m_2) ^ 2 + (y_m_3 - y_m_2) ^ 2) ^ 0.5
                                    If delta_2 < 3 Then
                                        'don't draw the line until you get past 3 pixles
                                    Else
                                        p.DrawLine(pn_2, x_m, y_m, x_m_2, y_m_2)
                                    End If
                                    If delta_2 > 5 Then
                                        'at x_m_3,y_m_3 (first point of this selected area) stop color
                                        j = 0
                                    End If

                                Else
                                    p.DrawLine(pn_2, x_m, y_m, x_m_2, y_m_2)
                                End If

                                x_m = x_m_2
                                y_m = y_m_2

                            Next

                            'draw last angle jump
                            angle_r = Angle.degrees_to_radians(angle_s + temp_double)
                            x_m_2 = x_b + (Sin(angle_r) * radius)
                            y_m_2 = y_b - (Cos(angle_r) * radius)

                            ' The end radial line gets its own pen, dashed again when selected,
                            ' because the chord pen made before the arc loop is always solid.
                            If Globals.dim_array(i).selected Then
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                                pn_2.DashStyle = Drawing2D.DashStyle.Dash
                            Else
                                pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)

                            End If
                            p.DrawLine(pn_2, x_b, y_b, x_m_2, y_m_2)
                            'figure out text height and width
                            'compute the posistion of the last point of the first line
                            'given the text angle (greater than 180 or not)
                            'print the text
                            'x_m_2,y_m_2 are always the ending positin of the angle
                            x_m_2 = x_b + (Sin(mid_angle) * radius)
                            y_m_2 = y_b - (Cos(mid_angle) * radius)
                            find_text_size = p.MeasureString(text1, Globals.dim_array(i).font, size)
                            text_h = find_text_size.Height
                            text_w = find_text_size.Width
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            mid_angle = Angle.radians_to_degrees(mid_angle)
                            If mid_angle > 360 Then
                                mid_angle = mid_angle - 360
                            End If
                            If mid_angle < 0 Then
                                mid_angle = mid_angle + 360
                            End If
                            'if the angle is less than 180 and greater than 90, then print it up
                            'if the angle is less than 90 then print it up
                            'if the angle is greater than 180, then print it up
                            If mid_angle >= 0 And mid_angle <= 90 Then
                                ' Example: a start of 300 with a sweep of 100 gives a midpoint of
                                ' 400, brought down to 40, so the label is raised half its height
                                ' and starts at the arc point.
                                y_m_2 = y_m_2 - CInt(text_h / 2)
                                p.DrawString(text1, Globals.dim_array(i).font, dim_brush, x_m_2, y_m_2)
                            ElseIf mid_angle > 90 And mid_angle <= 180 Then
                                y_m_2 = y_m_2 - CInt(text_h / 4)
                                p.DrawString(text1, Globals.dim_array(i).font, dim_brush, x_m_2, y_m_2)
                            Else
                                x_m_2 = x_m_2 - text_w
                                y_m_2 = y_m_2 - CInt(text_h / 4)
                                p.DrawString(text1, Globals.dim_array(i).font, dim_brush, x_m_2, y_m_2)
                            End If

                        ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.text_box Then

                            ' A rectangle flagged overlapping suppresses its text box entirely,
                            ' and nothing else is drawn for that dimension.
                            If print_rectangles(i).overlapping Then
                                Continue For
                            End If
                            text_x = print_rectangles(i).vertex_0.x
                            text_y = print_rectangles(i).vertex_0.y
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            Using fmt As New StringFormat
                                With fmt
                                    .Alignment = StringAlignment.Near
                                    .LineAlignment = StringAlignment.Far
                                    RotateAt(p, text_x, text_y, Globals.dim_array(i).text_angle)
                                    p.DrawString(Globals.dim_array(i).text, Globals.dim_array(i).font, dim_brush, text_x, text_y, fmt)
                                    p.ResetTransform()
                                End With
                            End Using


                        ElseIf Globals.dim_array(i).type = Dimension.e_dim_type.north_arrow Then

                            find_text_size = p.MeasureString("N", Globals.dim_array(i).font, size)
                            text_h = find_text_size.Height
                            text_w = find_text_size.Width
                            ' Example: if "N" measures 30 by 40 pixels and x_max is 6000, the
                            ' letter's left edge is at 5970 and the stroke runs at x = 5985,
                            ' starting 40 pixels below the top margin.
                            text_x = x_max
                            text_y = PrintDocument1.DefaultPageSettings.Margins.Top * p.DpiY / 100
                            arrow_x = text_x - text_w
                            arrow_y = text_y + text_h
                            dim_brush = New SolidBrush(Globals.dim_array(i).color)
                            p.DrawString("N", Globals.dim_array(i).font, dim_brush, arrow_x, arrow_y)
                            arrow_center_x = arrow_x + (text_w / 2)
                            pn_2 = New Pen(Globals.dim_array(i).color, p.DpiX / Globals.job.pen_width)
                            p.DrawLine(pn_2, arrow_center_x, arrow_y, arrow_center_x, arrow_y + text_h)
                            print_line_at_direction(p, Globals.dim_array(i).color, arrow_center_x, arrow_y, 8, 180 - 25, False)
                            print_line_at_direction(p, Globals.dim_array(i).color, arrow_center_x, arrow_y, 8, 180 + 25, False)

                        End If 'dimension types
                    Next
                End If
            End If

        End If

        ' Releases the pen, brush and fonts made at the start; the pen disposed is whichever one
        ' pn held last.
        pn.Dispose()
        brush.Dispose()
        font_6pt.Dispose()
        font_8pt.Dispose()

    End Sub


End Class
