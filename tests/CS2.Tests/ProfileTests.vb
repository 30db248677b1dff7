''' <summary>
''' The profile view's data: distances along a profile inverse, the point map the COGO commands
''' read, and plan positions at a distance along the profile.
''' </summary>
Public Class ProfileTests
    ''' <summary>
    ''' Three points, and a profile inverse feature whose one boundary runs 50 from point 1 to point
    ''' 2, chosen as the tree does; the view is built but not shown.
    ''' </summary>
    Private Shared Function inverse_profile() As Profile_View
        clear_job_variables()
        cs_array.UBound = 2
        cs_array(0).number = 1 : cs_array(0).north = 1000 : cs_array(0).east = 5000 : cs_array(0).elevation = 100
        cs_array(1).number = 2 : cs_array(1).north = 1030 : cs_array(1).east = 5040 : cs_array(1).elevation = 110
        cs_array(2).number = 3 : cs_array(2).north = 1100 : cs_array(2).east = 5100 : cs_array(2).elevation = 90
        feature_array.UBound = 0
        feature_array(0).name = "Road"
        feature_array(0).type = e_feature_type.profile_inverse
        feature_array(0).UBound_sections = 0
        feature_array(0).UBound_boundrys = 0
        feature_array(0).set_boundry_name(0, "Centre")
        feature_array(0)(0)(0).UBound_points = 1
        feature_array(0)(0)(0)(0).index = 0
        feature_array(0)(0)(0)(1).index = 1
        profile_boundry_array.UBound = 0
        profile_boundry_array(0).feature = 0
        profile_boundry_array(0).boundry = 0
        Dim view As New Profile_View
        view.update_points()
        Return view
    End Function

    <Fact>
    Public Sub Inverse_profile_runs_the_plan_distance_with_the_heights()
        Using view As Profile_View = inverse_profile()
            Dim p0 As Integer = profile_map_array(0), p1 As Integer = profile_map_array(1)
            Assert.Equal(0.0, profile_array(p0).east, 9)
            Assert.Equal(100.0, profile_array(p0).elevation, 9)
            Assert.Equal(50.0, profile_array(p1).east, 9)
            Assert.Equal(110.0, profile_array(p1).elevation, 9)
            ' A point off the profile maps to -1 and is not in it.
            Assert.Equal(-1, profile_map_array(2))
            Assert.Equal(1, profile_array.UBound)
            ' The inverse COGO reads on the profile.
            profile_array.inverse.pair(p0, p1)
            Assert.Equal(50.0, profile_array.inverse.h_dist, 9)
            Assert.Equal(0.2, profile_array.inverse.slope, 9)
            Assert.True(inverse_valid)
            Assert.Equal(0, view.current_feature)
        End Using
    End Sub

    <Fact>
    Public Sub Distance_from_anchor_is_placed_on_the_inverse_and_not_past_its_end()
        Using view As Profile_View = inverse_profile()
            Assert.Equal(50.0, view.max_anchor_distance, 9)
            view.distance_from_anchor = 25
            Assert.True(view.new_point_valid)
            Assert.Equal(1015.0, view.new_north, 9)
            Assert.Equal(5020.0, view.new_east, 9)
            view.distance_from_anchor = 60
            Assert.False(view.new_point_valid)
        End Using
    End Sub
End Class
