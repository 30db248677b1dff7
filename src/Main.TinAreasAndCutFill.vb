Option Strict On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports System.IO.StreamReader
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class Main
    Inherits System.Windows.Forms.Form


    'the origional_TIN_ub is used to keep a list of what needs to be removed from the combobox on the earth work tab,
    'if two loop controls permit, ad any TINs that will not be in use to the combobox

    Private be As Integer

    ''' <summary>
    ''' Uses Heron's formula on plan coordinates. Example: (0,0), (4,0), (0,3) give sides 4, 5, 3, S
    ''' = 6 and area √(6·2·1·3) = 6. Collinear points give a product of zero, or through rounding
    ''' slightly below zero, where Sqrt returns NaN.
    ''' </summary>
    Public Function triangle_area_points(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim dist1, dist2, dist3, S As Double


        dist1 = System.Math.Sqrt((x0 - x1) ^ 2 + (y0 - y1) ^ 2)
        dist2 = System.Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2)
        dist3 = System.Math.Sqrt((x2 - x0) ^ 2 + (y2 - y0) ^ 2)
        S = (dist1 + dist2 + dist3) / 2

        triangle_area_points = System.Math.Sqrt(S * (S - dist1) * (S - dist2) * (S - dist3))

        ' triangle has three points
    End Function

    ''' <summary>
    ''' Sides that break the triangle inequality make the product negative, and Sqrt then returns
    ''' NaN.
    ''' </summary>
    Public Function triangle_area_sides(ByVal a As Double, ByVal b As Double, ByVal c As Double) As Double
        Dim s As Double
        s = (a + b + c) / 2

        triangle_area_sides = System.Math.Sqrt(s * (s - a) * (s - b) * (s - c))



    End Function

    ''' <summary>
    ''' Computes the plan area inside the selected TIN's boundary by the shoelace formula, or 0 when
    ''' the text matches no item. The item position is used as the TIN_info_array index, so
    ''' CB_single_TIN must list TINs in that order.
    ''' </summary>
    Public Function tin_projected_area() As Double
        Dim area As Double
        Dim index As Integer
        Dim polygon() As Integer
        Dim point, next_point As Integer
        index = -1
        ' Without Exit For the last matching item wins.
        For point = 0 To CB_single_TIN.Items.Count - 1
            ' first find the selected item in the combobox
            If CB_single_TIN.Text = CB_single_TIN.Items(point).ToString() Then
                index = point
            End If
        Next

        If index = -1 Then Return 0

        ReDim polygon(TIN_info_array(index).Ubound_edge_points)

        For point = 0 To TIN_info_array(index).Ubound_edge_points
            polygon(point) = TIN_info_array(index)(point)
        Next

        Dim Ubound As Integer

        Ubound = TIN_info_array(index).Ubound_edge_points + 1
        For point = 0 To Ubound - 1
            ' Mod wraps the last vertex back to the first to close the polygon.
            next_point = (point + 1) Mod Ubound


            area = area + cs_array(polygon(point)).east * cs_array(polygon(next_point)).north
            area = area - cs_array(polygon(point)).north * cs_array(polygon(next_point)).east
        Next point

        ' Abs makes the result independent of winding direction. Example: square (0,0), (10,0),
        ' (10,10), (0,10) gives 100.
        area = Abs(area / 2)


        Return area


    End Function

    ''' <summary>
    ''' Sums each triangle's area from its three edge lengths in s_dist using Heron's formula.
    ''' </summary>
    Public Function tin_area() As Double
        Dim area As Double
        Dim index As Integer
        Dim place As Integer
        Dim p0, p1, p2 As Integer
        Dim dist0, dist1, dist2 As Double

        index = -1
        For place = 0 To CB_single_TIN.Items.Count - 1

            ' first find the selected item in the combobox
            If CB_single_TIN.Text = CB_single_TIN.Items(place).ToString() Then
                index = place
                Exit For
            End If
        Next

        If index = -1 Then Return 0

        For place = 0 To TIN_info_array(index).Ubound_triangle

            p0 = TIN_array(index)(TIN_info_array(index).triangle(place).vertex_0)
            p1 = TIN_array(index)(TIN_info_array(index).triangle(place).vertex_1)
            p2 = TIN_array(index)(TIN_info_array(index).triangle(place).vertex_2)
            cs_array.inverse.pair(p0, p1)

            ' s_dist is read right after each pair call, before the next call.
            dist0 = cs_array.inverse.s_dist
            cs_array.inverse.pair(p1, p2)

            dist1 = cs_array.inverse.s_dist


            cs_array.inverse.pair(p2, p0)

            dist2 = cs_array.inverse.s_dist

            area = area + triangle_area_sides(dist0, dist1, dist2)

        Next

        Return area
    End Function

    Public Sub two_TIN_calc()
        ' cut fill is the comparison of two TIN's i.e original verse revision, or design verse constructed
        'principal assumption, the first tin that is slected in the tin list will be the "Base" TIN that the new "delta" TIN
        'will be compared against.  the macro processed below will construct a new TIN and output the volumetric difference


        Dim index, diff_index, temp_diff_index As Integer
        Dim borrow_volume, fill_volume, temp_volume As Double
        Dim counter, counter_1, counter_2, counter_c, l_tin As Integer
        Dim s_point As Integer
        Dim copy_points As c_array_point
        Dim diff_points As c_array_point
        Dim Ubound As Integer
        Dim outisde_triangles As Integer
        Dim need_cal As Boolean
        Dim s_elev, d_elev As Double

        index = -1
        diff_index = -1
        need_cal = False
        borrow_volume = 0
        fill_volume = 0

        For counter = 0 To TIN_array.UBound
            If CB_Base_TIN.Text = TIN_array(counter).name Then index = counter
        Next counter
        For counter = 0 To TIN_array.UBound
            If CB_diff_TIN.Text = TIN_array(counter).name Then diff_index = counter
        Next counter

        ' If either name is not found, nothing is computed and the progress bar stays hidden. With
        ' duplicate names the last match wins, since the loops do not exit early.
        If index = -1 Or diff_index = -1 Then Exit Sub

        ProgressBar1.Visible = True


        ProgressBar1.Value = 1

        'see if we need to calculate anything here

        For counter = 0 To TIN_info_array(diff_index).Ubound_triangle
            ' The comparison runs only if at least one needed diff triangle has its centroid
            ' inside the base boundary. Otherwise both volumes stay 0.
            If TIN_info_array(diff_index).triangle(counter).needed Then
                If triangle_inside_boundary(index, diff_index, counter) Then
                    need_cal = True
                    Exit For
                End If
            End If
        Next

        If need_cal = False Then
            ' This skips the temp TINs but still writes the labels and reloads the TIN lists.
            GoTo 8505
        End If

        ProgressBar1.Value = 3
        'if need_cal = true then we need to compare tins to see cut and fill is


        copy_points = New c_array_point

        ' selected_TINs grows to two past origional_TIN_ub while keeping its entries.
        ReDim Preserve selected_TINs(origional_TIN_ub + 2)

        ' copy_points holds the diff TIN's plan positions carrying the base surface's elevation,
        ' so the temp base TIN is the base surface resampled.
        For counter = 0 To TIN_array(diff_index).U_bound_points

            copy_points.UBound = copy_points.UBound + 1

            copy_points(copy_points.UBound).north = cs_array(TIN_array(diff_index)(counter)).north

            copy_points(copy_points.UBound).east = cs_array(TIN_array(diff_index)(counter)).east

            ' When no base triangle contains the point, the diff point's own elevation is used, so
            ' such points give zero difference.
            copy_points(copy_points.UBound).elevation = solve_TIN_at_point(index, TIN_array(diff_index)(counter))

        Next counter

        ProgressBar1.Value = 7

        'that is for the segment both TIN's have in common

        'add segments that are in the base TIN but not the diff TIN

        For counter = 0 To TIN_array(index).U_bound_points
            s_point = TIN_array(index)(counter)

            ' Base points inside the diff boundary are added to both point lists in the same order
            ' (see the loop at 265), which keeps the two temp TINs on identical plan points.
            If point_inside_boundary(s_point, diff_index) Then


                copy_points.UBound = copy_points.UBound + 1
                copy_points(copy_points.UBound).north = cs_array(s_point).north
                copy_points(copy_points.UBound).east = cs_array(s_point).east
                copy_points(copy_points.UBound).elevation = cs_array(s_point).elevation

            End If

        Next counter

        ProgressBar1.Value = 10

        diff_points = New c_array_point

        ' These are the same plan positions as copy_points, but with diff surface elevations.
        For counter = 0 To TIN_array(diff_index).U_bound_points

            diff_points.UBound = diff_points.UBound + 1

            diff_points(diff_points.UBound).north = cs_array(TIN_array(diff_index)(counter)).north

            diff_points(diff_points.UBound).east = cs_array(TIN_array(diff_index)(counter)).east

            diff_points(diff_points.UBound).elevation = cs_array(TIN_array(diff_index)(counter)).elevation


        Next counter

        ProgressBar1.Value = 15

        For counter = 0 To TIN_array(index).U_bound_points
            s_point = TIN_array(index)(counter)

            If point_inside_boundary(s_point, diff_index) Then


                diff_points.UBound = diff_points.UBound + 1
                diff_points(diff_points.UBound).north = cs_array(s_point).north
                diff_points(diff_points.UBound).east = cs_array(s_point).east
                ' This is the diff surface elevation at the base point.
                diff_points(diff_points.UBound).elevation = solve_TIN_at_point(diff_index, s_point)

            End If

        Next counter

        ProgressBar1.Value = 20

        l_tin = copy_points.UBound

        ' copy the base (origional design TIN 
        counter_1 = diff_points.UBound

        TIN_array.UBound = TIN_array.UBound + 1

        TIN_array(TIN_array.UBound).name = "Temp " & TIN_array(index).name

        TIN_array(TIN_array.UBound).color = Color.Gray

        ' next, create a new TIN for the origional data

        counter_1 = TIN_array.UBound

        ' counter_1 now holds the temp base TIN's index.
        For counter = 0 To copy_points.UBound

            ' Each temp point is appended to cs_array and takes the next job point number, so job
            ' numbering advances by the number of temp points.
            cs_array.UBound = cs_array.UBound + 1
            cs_array(cs_array.UBound).number = job.next_number
            job.next_number = job.next_number + 1
            cs_array(cs_array.UBound).comment = "Temp " & TIN_array(index).name

            cs_array(cs_array.UBound).north = copy_points(counter).north

            cs_array(cs_array.UBound).east = copy_points(counter).east

            cs_array(cs_array.UBound).elevation = copy_points(counter).elevation


            TIN_array(TIN_array.UBound).U_bound_points = TIN_array(TIN_array.UBound).U_bound_points + 1
            ' The temp TIN's point list holds the cs_array indices of the points just appended.
            TIN_array(TIN_array.UBound)(counter) = cs_array.UBound

        Next counter
        copy_points = Nothing
        ' The point list must be complete before retriangulation, since triangle vertices index
        ' into it.
        Feature_Editor.setup_and_retriangulate(counter_1)

        'now remove triangles that are not needed to be calculated

        counter_2 = 0
        ' This pass removes temp triangles whose centroid lies outside the diff TIN's boundary,
        ' shifting every later triangle down one slot. Only the three vertex fields move.
        For counter = 0 To TIN_info_array(counter_1).Ubound_triangle

            ' VB evaluates the For bound once. counter + counter_2 is the original slot now
            ' sitting at counter, so past the old bound there is nothing left to test.
            If counter + counter_2 > TIN_info_array(counter_1).Ubound_triangle Then Exit For

            If Not triangle_inside_boundary(diff_index, counter_1, counter) Then
                For counter_c = counter To TIN_info_array(counter_1).Ubound_triangle - 1
                    TIN_info_array(counter_1).triangle(counter_c).vertex_0 = TIN_info_array(counter_1).triangle(counter_c + 1).vertex_0
                    TIN_info_array(counter_1).triangle(counter_c).vertex_1 = TIN_info_array(counter_1).triangle(counter_c + 1).vertex_1
                    TIN_info_array(counter_1).triangle(counter_c).vertex_2 = TIN_info_array(counter_1).triangle(counter_c + 1).vertex_2
                Next counter_c
                counter_2 = counter_2 + 1
                ' Stepping back makes Next re-test this slot, which now holds the triangle shifted
                ' in from above. Example: with triangles 0 to 4 and triangle 1 removed, 2–4 move
                ' to 1–3, counter_2 becomes 1 and slot 1 is checked again.
                counter = counter - 1
            End If

        Next counter
        'now they are removed they will not need to be interpreated when volumes are computed

        TIN_info_array(counter_1).Ubound_triangle = TIN_info_array(counter_1).Ubound_triangle - counter_2

        ProgressBar1.Value = 55
        ' now create a new TIN for the design data
        TIN_array.UBound = TIN_array.UBound + 1

        TIN_array(TIN_array.UBound).name = "Temp " & TIN_array(diff_index).name

        TIN_array(TIN_array.UBound).color = Color.Red
        temp_diff_index = TIN_array.UBound


        For counter = 0 To diff_points.UBound

            cs_array.UBound = cs_array.UBound + 1
            cs_array(cs_array.UBound).number = job.next_number
            job.next_number = job.next_number + 1
            cs_array(cs_array.UBound).comment = "Temp " & TIN_array(diff_index).name

            cs_array(cs_array.UBound).north = diff_points(counter).north

            cs_array(cs_array.UBound).east = diff_points(counter).east

            cs_array(cs_array.UBound).elevation = diff_points(counter).elevation


            TIN_array(TIN_array.UBound).U_bound_points = TIN_array(TIN_array.UBound).U_bound_points + 1
            TIN_array(TIN_array.UBound)(counter) = cs_array.UBound

        Next counter
        diff_points = Nothing

        If high_light_points Is Nothing Then
            ' this will be nothing the first time through, so don't try to resize this
        Else
            ' ReDim without Preserve discards the old contents and sizes the array to cover the
            ' temp points now in cs_array. While it is Nothing it is left as is.
            ReDim high_light_points(cs_array.UBound)
        End If

        Feature_Editor.setup_and_retriangulate(temp_diff_index)

        counter_2 = 0
        For counter = 0 To TIN_info_array(temp_diff_index).Ubound_triangle

            If counter + counter_2 > TIN_info_array(temp_diff_index).Ubound_triangle Then Exit For

            If Not triangle_inside_boundary(diff_index, temp_diff_index, counter) Then
                For counter_c = counter To TIN_info_array(temp_diff_index).Ubound_triangle - 1
                    TIN_info_array(temp_diff_index).triangle(counter_c).vertex_0 = TIN_info_array(temp_diff_index).triangle(counter_c + 1).vertex_0
                    TIN_info_array(temp_diff_index).triangle(counter_c).vertex_1 = TIN_info_array(temp_diff_index).triangle(counter_c + 1).vertex_1
                    TIN_info_array(temp_diff_index).triangle(counter_c).vertex_2 = TIN_info_array(temp_diff_index).triangle(counter_c + 1).vertex_2
                Next counter_c
                counter_2 = counter_2 + 1
                counter = counter - 1
            End If

        Next counter

        ' The removed count is dropped from the bound so the trailing slots, which hold repeated
        ' copies of the last triangle, are ignored.
        TIN_info_array(temp_diff_index).Ubound_triangle = TIN_info_array(temp_diff_index).Ubound_triangle - counter_2

        ProgressBar1.Value = 90


        ' so we have two TIN's, one with just the origional design and one with the spliced together design
        ' compute the cutfill volumes

        outisde_triangles = TIN_info_array(counter_1).Ubound_triangle

        Ubound = TIN_info_array(temp_diff_index).Ubound_triangle

        ' Triangle counter of the temp base TIN is paired with triangle counter of the temp diff
        ' TIN. This relies on both temp TINs having been built from the same plan points in the
        ' same order and trimmed by the same boundary test. The loop bound comes from the diff
        ' TIN, so it must not exceed the base TIN's triangle count.
        For counter = 0 To TIN_info_array(temp_diff_index).Ubound_triangle
            ' these are easier loops since there are now verticies for all triangles and that in the design TIN
            s_elev = cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_0)).elevation
            s_elev = s_elev + cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_1)).elevation
            s_elev = s_elev + cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_2)).elevation
            ' Averaging the three vertex elevations gives the mean height of a planar triangle.
            ' The difference of the two averages times the plan area is the prism volume between
            ' the surfaces. Example: area 50 sq ft, base average 100.0 and diff average 102.0 give
            ' 2.0 × 50 = 100 cu ft of fill.
            s_elev = s_elev / 3


            d_elev = cs_array(TIN_array(temp_diff_index)(TIN_info_array(temp_diff_index).triangle(counter).vertex_0)).elevation
            d_elev = d_elev + cs_array(TIN_array(temp_diff_index)(TIN_info_array(temp_diff_index).triangle(counter).vertex_1)).elevation
            d_elev = d_elev + cs_array(TIN_array(temp_diff_index)(TIN_info_array(temp_diff_index).triangle(counter).vertex_2)).elevation
            d_elev = d_elev / 3

            'compute the triangle area
            temp_volume = triangle_area_points(cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_0)).east, _
                 cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_0)).north, _
                 cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_1)).east, _
                 cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_1)).north, _
                 cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_2)).east, _
                 cs_array(TIN_array(counter_1)(TIN_info_array(counter_1).triangle(counter).vertex_2)).north)

            'now compare the difference
            If d_elev > s_elev Then
                ' then it is a fill, use the area of the design triangle
                fill_volume = fill_volume + ((d_elev - s_elev) * temp_volume)
            Else
                ' Equal averages land here and add zero. A diff surface below the base adds to
                ' borrow (cut).
                borrow_volume = borrow_volume + ((s_elev - d_elev) * temp_volume)
            End If

        Next counter


        ProgressBar1.Value = 100
8505:

        Label168.Text = Format(borrow_volume, "#,###." & job.dec_string)

        ' 27 cubic feet make one cubic yard, so 270 cu ft shows as 10.
        Label169.Text = Format(borrow_volume / 27, "#,###." & job.dec_string)

        Label170.Text = Format(fill_volume, "#,###." & job.dec_string)
        Label171.Text = Format(fill_volume / 27, "#,###." & job.dec_string)


        ' now remove the temp TINs when done.

        main_form.load_TINs()


        point_changed = True
        TIN_changed = True

        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' The first base triangle found to contain the point is used, so a point on a shared edge
    ''' takes the lower-numbered triangle.
    ''' </summary>
    Private Function solve_TIN_at_point(ByVal base_TIN As Integer, ByVal point As Integer) As Double
        'returns the elevation difference between the base at the point
        Dim triangle As Integer
        For triangle = 0 To TIN_info_array(base_TIN).Ubound_triangle
            If inside_triangle(base_TIN, triangle, point) Then Return elev_at_point(base_TIN, triangle, point)
        Next

        Return cs_array(point).elevation

    End Function

    ''' <summary>
    ''' Points on a vertex or edge count as inside before the ray test, which can miss points lying
    ''' exactly on the boundary.
    ''' </summary>
    Private Function inside_triangle(ByVal s_tin As Integer, ByVal index As Integer, ByVal point_to_check As Integer) As Boolean
        ''This function performs the same operation as Point_inside_boundary

        If on_the_line(s_tin, index, point_to_check) Then Return True

        ' if the polygon has a horizontal border, we have no idea if they are on it or not, therefore any point on the 
        'border is assumed to be in the polygon

        Dim counter As Integer
        Dim counter1 As Integer
        Dim Usides As Integer
        Dim points() As Integer
        Dim counter2 As Integer
        Dim p0, p1, p2 As Integer
        Dim east, north As Double
        north = cs_array(point_to_check).north

        east = cs_array(point_to_check).east


        p0 = TIN_array(s_tin)(TIN_info_array(s_tin).triangle(index).vertex_0)
        p1 = TIN_array(s_tin)(TIN_info_array(s_tin).triangle(index).vertex_1)
        p2 = TIN_array(s_tin)(TIN_info_array(s_tin).triangle(index).vertex_2)


        ' The ring repeats p0 so four entries close the triangle. The edge from points(3) to
        ' points(0) joins p0 to itself and never counts, because its half-open north test cannot
        ' hold.
        Usides = 4
        counter = 0
        counter1 = 0
        counter2 = Usides - 1
        ReDim points(Usides - 1)
        points(0) = p0
        points(1) = p1
        points(2) = p2
        points(3) = p0


        ' This is an even-odd ray test: each edge crossed by a ray running east from the point
        ' flips counter, so an odd count means inside.
        For counter1 = 0 To Usides - 1

            ' The half-open test counts a crossing at a shared vertex once and excludes horizontal
            ' edges, so the division below never has a zero divisor.
            If cs_array(points(counter1)).north <= north And north < cs_array(points(counter2)).north Or _
                    cs_array(points(counter2)).north <= north And north < cs_array(points(counter1)).north Then

                If east - cs_array(points(counter1)).east < (cs_array(points(counter2)).east - cs_array(points(counter1)).east) * (north - cs_array(points(counter1)).north) / _
                    (cs_array(points(counter2)).north - cs_array(points(counter1)).north) Then
                    counter = counter Xor 1

                End If


            End If

            counter2 = counter1


        Next counter1
        If counter = 0 Then Return False
        Return True

    End Function


    ''' <summary>
    ''' Tests a cs_array point against the boundary ring of TIN tin, whose edge entries are cs_array
    ''' indices, with the even-odd rule.
    ''' </summary>
    Friend Shared Function point_inside_boundary(ByVal index As Integer, ByVal tin As Integer) As Boolean
        Dim counter As Integer
        Dim counter1 As Integer
        Dim Usides As Integer
        Dim points() As Integer
        Dim counter2 As Integer
        Dim east, north As Double

        east = cs_array(index).east

        north = cs_array(index).north


        Usides = TIN_info_array(tin).Ubound_edge_points + 1

        counter = 0
        counter1 = 0
        ' counter2 starts at the last boundary vertex, so the first edge tested is the one closing
        ' back to vertex 0.
        counter2 = Usides - 1
        ReDim points(Usides - 1)

        For counter1 = 0 To Usides - 1

            ' And evaluates both sides. For a horizontal edge the division yields infinity or NaN
            ' rather than an error, and the false north test keeps that edge from counting.
            If (cs_array(TIN_info_array(tin)(counter1)).north <= north And north < cs_array(TIN_info_array(tin)(counter2)).north Or _
                    cs_array(TIN_info_array(tin)(counter2)).north <= north And north < cs_array(TIN_info_array(tin)(counter1)).north) And _
                    east - cs_array(TIN_info_array(tin)(counter1)).east < (cs_array(TIN_info_array(tin)(counter2)).east - cs_array(TIN_info_array(tin)(counter1)).east) * (north - cs_array(TIN_info_array(tin)(counter1)).north) / _
                (cs_array(TIN_info_array(tin)(counter2)).north - cs_array(TIN_info_array(tin)(counter1)).north) Then

                counter = counter Xor 1
            End If

            counter2 = counter1


        Next counter1
        If counter = 0 Then Return False
        Return True

    End Function


    ''' <summary>
    ''' Returns true when the point coincides with a vertex, or when its slope from one edge end
    ''' matches the edge slope within 0.0001 and its north lies strictly between the edge ends.
    ''' </summary>
    Private Function on_the_line(ByVal s_tin As Integer, ByVal index As Integer, ByVal point As Integer) As Boolean

        Dim p0, p1, p2 As Integer
        Dim x, y As Double
        Dim m, mtest As Double

        p0 = TIN_array(s_tin)(TIN_info_array(s_tin).triangle(index).vertex_0)
        p1 = TIN_array(s_tin)(TIN_info_array(s_tin).triangle(index).vertex_1)
        p2 = TIN_array(s_tin)(TIN_info_array(s_tin).triangle(index).vertex_2)

        x = cs_array(point).east
        y = cs_array(point).north
        ' first, compare x, to the x of any line

        If x = cs_array(p0).east AndAlso y = cs_array(p0).north Then Return True
        If x = cs_array(p1).east AndAlso y = cs_array(p1).north Then Return True
        If x = cs_array(p2).east AndAlso y = cs_array(p2).north Then Return True

        m = (cs_array(p0).north - cs_array(p1).north) / (cs_array(p0).east - cs_array(p1).east)
        mtest = (cs_array(p0).north - cs_array(point).north) / (cs_array(p0).east - cs_array(point).east)
        ' The tolerance is on the slope itself, not on a distance.
        If m - 0.0001 < mtest And mtest < m + 0.0001 Then

            ' Only north is checked for betweenness, with strict inequalities, so endpoints are
            ' left to the exact vertex tests above.
            If cs_array(p0).north >= cs_array(p1).north Then
                If cs_array(p0).north > cs_array(point).north And cs_array(point).north > cs_array(p1).north Then Return True
            Else
                If cs_array(p1).north > cs_array(point).north And cs_array(point).north > cs_array(p0).north Then Return True
            End If
        End If

        m = (cs_array(p1).north - cs_array(p2).north) / (cs_array(p1).east - cs_array(p2).east)
        mtest = (cs_array(p1).north - cs_array(point).north) / (cs_array(p1).east - cs_array(point).east)

        If m - 0.0001 < mtest And mtest < m + 0.0001 Then

            If cs_array(p1).north >= cs_array(p2).north Then
                If cs_array(p1).north > cs_array(point).north And cs_array(point).north > cs_array(p2).north Then Return True
            Else

                If cs_array(p2).north > cs_array(point).north And cs_array(point).north > cs_array(p1).north Then Return True
            End If
        End If


        m = (cs_array(p0).north - cs_array(p2).north) / (cs_array(p0).east - cs_array(p2).east)
        mtest = (cs_array(p0).north - cs_array(point).north) / (cs_array(p0).east - cs_array(point).east)

        If m - 0.0001 < mtest And mtest < m + 0.0001 Then

            If cs_array(p0).north >= cs_array(p2).north Then
                If cs_array(p0).north > cs_array(point).north And cs_array(point).north > cs_array(p2).north Then Return True
            Else

                If cs_array(p2).north > cs_array(point).north And cs_array(point).north > cs_array(p0).north Then Return True
            End If
        End If



        Return False


    End Function

    Private Function elev_at_point(ByVal base_tin As Integer, ByVal index As Integer, ByVal point As Integer) As Double

        Dim z0 As Double = cs_array(TIN_array(base_tin)(TIN_info_array(base_tin).triangle(index).vertex_0)).elevation
        Dim z1 As Double = cs_array(TIN_array(base_tin)(TIN_info_array(base_tin).triangle(index).vertex_1)).elevation
        Dim z2 As Double = cs_array(TIN_array(base_tin)(TIN_info_array(base_tin).triangle(index).vertex_2)).elevation
        Dim ub As Double = z0
        Dim lb As Double = z0
        Dim zp As Double
        Dim percent_in_use As Double
        If z1 > ub Then ub = z1
        If z2 > ub Then ub = z2
        If z1 < lb Then lb = z1
        If z2 < lb Then lb = z2

        ' A flat triangle has the same elevation everywhere.
        If lb = ub Then
            Return ub
        End If

        ' With lb < ub the highest vertex is above zp and the lowest below, so one of the six
        ' branches always applies. The vertex alone on one side of zp is passed first.
        zp = (ub + lb) / 2

        ' The lone vertex is interpolated toward the first other vertex by the returned fraction.
        ' Example: z0 = 10, z1 = 0 and fraction 0.25 give 7.5.
        If z0 > zp And z1 <= zp And z2 <= zp Then
            percent_in_use = triangle_at_point(base_tin, index, 0, 1, 2, zp, point)
            Return z0 - (z0 - z1) * percent_in_use
        ElseIf z1 > zp And (z0 <= zp And z2 <= zp) Then
            percent_in_use = triangle_at_point(base_tin, index, 1, 0, 2, zp, point)
            Return z1 - (z1 - z0) * percent_in_use
        ElseIf z2 > zp And (z0 <= zp And z1 <= zp) Then
            percent_in_use = triangle_at_point(base_tin, index, 2, 0, 1, zp, point)
            Return z2 - (z2 - z0) * percent_in_use
        ElseIf z0 < zp And z1 >= zp And z2 >= zp Then
            percent_in_use = triangle_at_point(base_tin, index, 0, 1, 2, zp, point)
            Return z0 + (z1 - z0) * percent_in_use
        ElseIf z1 < zp And z0 >= zp And z2 >= zp Then
            percent_in_use = triangle_at_point(base_tin, index, 1, 0, 2, zp, point)
            Return z1 + (z0 - z1) * percent_in_use
        ElseIf z2 < zp And z0 >= zp And z1 >= zp Then
            percent_in_use = triangle_at_point(base_tin, index, 2, 0, 1, zp, point)
            Return z2 + (z0 - z2) * percent_in_use
        End If

    End Function

    ''' <summary>
    ''' Returns the fraction of edge vertex0–vertex1, measured from vertex0, at which a line through
    ''' point parallel to the contour at elev meets that edge. A plane has one elevation along each
    ''' such line, so the point's elevation equals the edge elevation there.
    ''' </summary>
    Private Function triangle_at_point(ByVal base_tin As Integer, ByVal index As Integer, ByVal vertex0 As Integer, ByVal vertex1 As Integer, ByVal vertex2 As Integer, ByVal elev As Double, ByVal point As Integer) As Double

        'This fn takes a triangle and a given coutour level.  It retruns a percentage of the tringle that will be included in the new "point-in-polygon" polygon
        ' that the elevatin calculation will use.  this will include the origional percentage at the point triangle that is calculated.


        'we start by extending an imaginary line from the point in question to a specified contour that is perdendicular to the side of the tringle that is in quystion.
        'the C/L is set up to aline with the verticies of the side in question.

        Dim triangle(2) As dVertex

        ' this function solves for the bearing of a line from a center point.  that intersects with
        ' the center of the triangle line.  
        ' this is required to extrapolate the point in the manner mentioned above.
        'vertext 0 as the center point, and 1 and 2 as the end points.

        Dim bearing As Double

        Dim dist_01 As Double
        Dim dist_02 As Double
        Dim N_s0, N_s1 As Double
        Dim E_s0, E_s1 As Double ' "s" in the N_s0 -stands for side
        'this is for the first side of the triangle
        ' the second side is referred to as 0 and the first side as 1..
        Dim N_j5, E_j5, N_k5, E_k5, N_j5_k5, E_j5_k5, dist, angle_j5_k5 As Double
        Dim N_point, E_point, dist_point_k5, N_point_to_k5, E_point_to_k5 As Double
        Dim k5, j5 As Double
        Dim angle_rad As Double

        Dim triangle_point0 As Integer
        Dim triangle_point1 As Integer
        Dim triangle_point2 As Integer

        triangle_point0 = TIN_array(base_tin)(TIN_info_array(base_tin).triangle(index).vertex_0)
        triangle_point1 = TIN_array(base_tin)(TIN_info_array(base_tin).triangle(index).vertex_1)
        triangle_point2 = TIN_array(base_tin)(TIN_info_array(base_tin).triangle(index).vertex_2)
        triangle(0).x = cs_array(triangle_point0).east

        triangle(0).y = cs_array(triangle_point0).north

        triangle(0).z = cs_array(triangle_point0).elevation


        triangle(1).x = cs_array(triangle_point1).east

        triangle(1).y = cs_array(triangle_point1).north

        triangle(1).z = cs_array(triangle_point1).elevation


        triangle(2).x = cs_array(triangle_point2).east

        triangle(2).y = cs_array(triangle_point2).north

        triangle(2).z = cs_array(triangle_point2).elevation

        ' find the scale to use for points 0 to 1

        If triangle(vertex0).z - triangle(vertex1).z = 0 Then Return (triangle(vertex0).z)

        ' This is the fraction along edge 0–1 at which the elevation reaches elev. Example: z0 =
        ' 10, z1 = 0 and elev = 5 give 0.5, which on a 20 ft edge is 10 ft from vertex0. When
        ' called from elev_at_point, vertex0 is strictly on one side of elev and the others are
        ' not, so neither elevation difference is zero and the early returns are not reached from
        ' there.
        dist_01 = (triangle(vertex0).z - elev) / (triangle(vertex0).z - triangle(vertex1).z)
        'dist is the observed distance divided by the total distance, ill say this now so it holds for the rest

        dist_01 = dist_01 * Math.Sqrt((triangle(vertex0).x - triangle(vertex1).x) ^ 2 + (triangle(vertex0).y - triangle(vertex1).y) ^ 2)
        ' this is the distance from vertex 0 to some known point along a line that is perpendicular to side 1
        bearing = Angle.xy_xy_to_angle(triangle(vertex0).x, triangle(vertex0).y, triangle(vertex1).x, triangle(vertex1).y)
        angle_rad = bearing * PI / 180

        'x3 = x_o + sin(angle x dist, y3 = y0 + cos( angle x dist
        N_s0 = triangle(vertex0).x + Math.Sin(angle_rad) * dist_01
        ' Sin goes with east and cos with north, so the bearing is treated as an azimuth from
        ' north. Despite the names, N_s0 holds the east and N_s1 the north of the contour crossing
        ' on edge 0–1.
        N_s1 = triangle(vertex0).y + Math.Cos(angle_rad) * dist_01
        'find scale for 0 to 2

        If triangle(vertex0).z - triangle(vertex2).z = 0 Then Return (triangle(vertex0).z)
        dist_02 = (triangle(vertex0).z - elev) / (triangle(vertex0).z - triangle(vertex2).z)
        'dist is the observed distance divided by the total distance, ill say this now so it holds for the rest

        dist_02 = dist_02 * Math.Sqrt((triangle(vertex0).x - triangle(vertex2).x) ^ 2 + (triangle(vertex0).y - triangle(vertex2).y) ^ 2)
        ' this is the distance from vertex 0 to some known point along a line that is perpendicular to side 2
        bearing = Angle.xy_xy_to_angle(triangle(vertex0).x, triangle(vertex0).y, triangle(vertex2).x, triangle(vertex2).y)
        angle_rad = bearing * PI / 180

        'x3 = x_o + sin(angle x dist, y3 = y0 + cos( angle x dist
        E_s0 = triangle(vertex0).x + Math.Sin(angle_rad) * dist_02
        ' E_s0 and E_s1 likewise hold the east and north of the crossing on edge 0–2. The two
        ' crossings define the contour line.
        E_s1 = triangle(vertex0).y + Math.Cos(angle_rad) * dist_02

        'Now, calculate the bearing of the line
        bearing = Angle.xy_xy_to_angle(N_s0, N_s1, E_s0, E_s1)

        ' angle should now be the prependicular angle to the side of the triangle that is in question.  
        'perform inverse calculations here


        E_point = cs_array(point).east
        N_point = cs_array(point).north
        ' J5 is one unit from the point along the contour bearing, which gives a second point on
        ' the parallel line through point.
        E_j5 = E_point + Math.Sin(bearing * PI / 180)
        N_j5 = N_point + Math.Cos(bearing * PI / 180)
        ' J5 is just some other point, K5 the actual intersecting location.  My original method for calcualting this line was more complex
        'but innefficent, since we really onry, knowing x, want y
        ' this declaration sets it up so that the first side is always being used 
        ' tribal secret, 0 is the first side, 1 the second
        N_s0 = triangle(vertex0).x
        ' These are reused: N_s0/N_s1 are now vertex0 and E_s0/E_s1 are vertex1, the edge the
        ' parallel line is intersected with.
        N_s1 = triangle(vertex0).y

        E_s0 = triangle(vertex1).x
        E_s1 = triangle(vertex1).y
        dist = Math.Sqrt((N_s0 - E_s0) ^ 2 + (N_s1 - E_s1) ^ 2)
        N_j5_k5 = N_s0 - E_s0
        E_j5_k5 = N_s1 - E_s1

        N_point_to_k5 = (E_point - E_j5)
        E_point_to_k5 = (N_point - N_j5)



        ' This is the cross product of the two line directions. It is zero when the lines are
        ' parallel, and the divisions below then give infinity or NaN.
        angle_j5_k5 = N_point_to_k5 * E_j5_k5 - N_j5_k5 * E_point_to_k5

        k5 = ((N_s0 - E_point) * E_point_to_k5 + (N_point - N_s1) * N_point_to_k5) / angle_j5_k5
        j5 = ((E_point - N_s0) * E_j5_k5 + (N_s1 - N_point) * N_j5_k5) / angle_j5_k5

        ' this returns x at a given y
        ' keep in mind how stupid cogo calculations in arcade are
        N_k5 = N_s0 + N_j5_k5 * k5
        ' K5 = vertex0 + k5 × (vertex0 − vertex1), so its distance from vertex0 divided by the
        ' edge length is |k5|.
        E_k5 = N_s1 + E_j5_k5 * k5
        ' end new method for finding x at a given z

        dist_point_k5 = Math.Sqrt((N_s0 - N_k5) ^ 2 + (N_s1 - E_k5) ^ 2)

        ' The ratio is a distance over a length, so it is never negative.
        Return dist_point_k5 / dist

    End Function


    ''' <summary>
    ''' Tests whether the centroid of triangle index of d_tin lies inside the boundary of s_tin.
    ''' Example: triangle (0,0), (3,0), (0,3) is tested at (1,1). A triangle straddling the boundary
    ''' counts by its centroid alone.
    ''' </summary>
    Friend Shared Function triangle_inside_boundary(ByVal s_tin As Integer, ByVal d_tin As Integer, ByVal index As Integer) As Boolean
        'This function will preform the same operation as point_inside_polygon except that it will test the point to see if it is inside of the polygon.


        Dim p0, p1, p2 As Integer
        Dim x, y As Double
        Dim max_point As Integer
        Dim counter As Integer
        Dim counter1 As Integer
        Dim points() As Integer
        Dim counter2 As Integer

        p0 = TIN_array(d_tin)(TIN_info_array(d_tin).triangle(index).vertex_0)
        p1 = TIN_array(d_tin)(TIN_info_array(d_tin).triangle(index).vertex_1)
        p2 = TIN_array(d_tin)(TIN_info_array(d_tin).triangle(index).vertex_2)

        x = (cs_array(p0).east + cs_array(p1).east + cs_array(p2).east) / 3

        y = (cs_array(p0).north + cs_array(p1).north + cs_array(p2).north) / 3
        ' this point will be used as the testing point for this triangle
        max_point = TIN_info_array(s_tin).Ubound_edge_points + 1

        counter = 0
        counter1 = 0
        counter2 = max_point - 1
        ReDim points(max_point - 1)

        For counter1 = 0 To max_point - 1

            If (cs_array(TIN_info_array(s_tin)(counter1)).north <= y And y < cs_array(TIN_info_array(s_tin)(counter2)).north Or _
                    cs_array(TIN_info_array(s_tin)(counter2)).north <= y And y < cs_array(TIN_info_array(s_tin)(counter1)).north) And _
                    x - cs_array(TIN_info_array(s_tin)(counter1)).east < (cs_array(TIN_info_array(s_tin)(counter2)).east - cs_array(TIN_info_array(s_tin)(counter1)).east) * (y - cs_array(TIN_info_array(s_tin)(counter1)).north) / _
                (cs_array(TIN_info_array(s_tin)(counter2)).north - cs_array(TIN_info_array(s_tin)(counter1)).north) Then

                counter = counter Xor 1

            End If

            counter2 = counter1

        Next counter1
        If counter = 0 Then Return False
        Return True

    End Function

    Public Sub init_cut_fill()
        cut_fill_valid = False

        ' loading stops CB_CF_origion_SelectedIndexChanged from rebuilding the diff list while
        ' items are cleared and added.
        loading = True
        ' this is called when the form is active and the cut fill tab is selected
        If TIN_array.UBound < 1 Then
            ' A UBound below 1 means zero or one TIN, and a comparison needs two.
            GroupBox41.Visible = False
            Label179.Text = "There must be at least 2 TIN's"
            Label180.Text = "for this feature to work"
        Else

            Label179.Text = ""
            Label180.Text = ""
            GroupBox41.Visible = True
            ' While TIN_in_use is set, the base list and its selection are kept.
            If TIN_in_use = True Then

            Else

                CB_CF_origion.Items.Clear()
                CB_CF_origion.Text = ""
                Dim loop_cntrl As Integer
                For loop_cntrl = 0 To TIN_array.UBound
                    CB_CF_origion.Items.Add(TIN_array(loop_cntrl).name)
                Next

            End If

            CB_CF_diff.Items.Clear()
            CB_CF_diff.Text = ""



        End If
        loading = False

    End Sub

    Private Sub CB_CF_origion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_CF_origion.SelectedIndexChanged
        Dim loop_cntrl As Integer
        If loading Then Exit Sub
        CB_CF_diff.Items.Clear()
        CB_CF_diff.Text = ""
        cut_fill_valid = False
        ' Base items are added in TIN_array order, so SelectedIndex doubles as the TIN_array
        ' index, or -1 with no selection.
        cut_fill_base = CB_CF_origion.SelectedIndex

        For loop_cntrl = 0 To TIN_array.UBound
            ' The base is left out, so diff list positions past it are one lower than their
            ' TIN_array index.
            If Not loop_cntrl = CB_CF_origion.SelectedIndex Then CB_CF_diff.Items.Add(TIN_array(loop_cntrl).name)
        Next loop_cntrl

    End Sub

End Class
