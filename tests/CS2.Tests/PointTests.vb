''' <summary>
''' The inverse between two points.
''' </summary>
Public Class PointTests
    ''' <summary>
    ''' Builds a two-point array in which the second point is always 2 higher than the first (100 to
    ''' 102), so every inverse here has a rise of 2. pair(0, 1) measures from point 0 to point 1,
    ''' and the result is read back from the array's own inverse property.
    ''' </summary>
    Private Shared Function inverse_of(ByVal n0 As Double, ByVal e0 As Double, ByVal n1 As Double, ByVal e1 As Double) As c_inverse
        Dim pts As New c_array_point
        pts.UBound = 1
        pts(0).north = n0 : pts(0).east = e0 : pts(0).elevation = 100
        pts(1).north = n1 : pts(1).east = e1 : pts(1).elevation = 102
        pts.inverse.pair(0, 1)
        Return pts.inverse
    End Function

    <Theory>
    <InlineData(1100, 1100, 45)>
    <InlineData(900, 1100, 135)>
    <InlineData(900, 900, 225)>
    <InlineData(1100, 900, 315)>
    Public Sub Direction_is_an_azimuth_from_north_in_each_quadrant(ByVal n As Double, ByVal e As Double, ByVal azimuth As Double)
        ' From (1000, 1000), each case moves 100 north or south and 100 east or west. The plan
        ' distance is therefore always √(100² + 100²) ≈ 141.421356 and only the azimuth changes;
        ' for example, north 900, east 1100 lies south-east, at 135.
        Dim inv As c_inverse = inverse_of(1000, 1000, n, e)
        Assert.Equal(azimuth, inv.direction, 6)
        Assert.Equal(141.421356, inv.h_dist, 5)
        Assert.Equal(2.0, inv.delta_elev, 9)
        Assert.Equal(Math.Sqrt(141.421356 ^ 2 + 4), inv.s_dist, 5)
        Assert.Equal(2 / 141.421356, inv.slope, 6)
    End Sub

    <Fact>
    Public Sub Identical_points_give_no_distance_and_no_slope()
        ' With no plan distance, the slope is expected to be 0 rather than a division by zero, and
        ' the slope distance is the 2 of elevation alone.
        Dim inv As c_inverse = inverse_of(1000, 1000, 1000, 1000)
        Assert.Equal(0.0, inv.h_dist)
        Assert.Equal(0.0, inv.slope)
        Assert.Equal(2.0, inv.s_dist, 9)
    End Sub
End Class
