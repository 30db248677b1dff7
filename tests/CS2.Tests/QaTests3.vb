Imports System.Windows.Forms

''' <summary>
''' Faults found running the COGO, Annotate and feature editor jobs from the program's start:
''' each test takes the path the user took. Points (north, east, elevation): 1 (1000, 1000, 100),
''' 2 (1000, 1100, 100), 3 (1050, 1100, 100), 4 (1050, 1000, 100).
''' </summary>
Public Class QaTests3
    Implements IDisposable

    Private ReadOnly m As Main
    Private ReadOnly aerial As Aerial_View

    Public Sub New()
        m = show_main()
        clear_job_variables()
        Dim p(,) As Double = {{1000, 1000, 100}, {1000, 1100, 100}, {1050, 1100, 100}, {1050, 1000, 100}}
        cs_array.UBound = 3
        For i As Integer = 0 To 3
            cs_array(i).number = i + 1
            cs_array(i).north = p(i, 0)
            cs_array(i).east = p(i, 1)
            cs_array(i).elevation = p(i, 2)
        Next
        job.next_number = 5
        aerial = New Aerial_View()
        aerial_view_form = aerial
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        file_status = e_file_status.none
        feature_editor_form = Nothing
        aerial_view_form = Nothing
        aerial.Dispose()
        close_main(m)
    End Sub

    Private Sub pick(ByVal ParamArray pts() As Integer)
        For Each pt As Integer In pts
            m.clicked_point(MouseButtons.Left, pt, aerial)
        Next
    End Sub

    <Fact>
    Public Sub Parallel_line_saves_the_offset_typed_just_before_Save()
        m.COGO = Main.e_cogo.parallel
        pick(0, 1)
        m.RB_Para_Left.Checked = True
        m.TextBox1.Text = "20"
        ' Enter comes before Timer3 has read the box.
        m.Save_Button.PerformClick()
        Assert.Equal(5, cs_array.UBound)
        Assert.Equal(1020, cs_array(4).north, 6)
        Assert.Equal(1000, cs_array(4).east, 6)
        Assert.Equal(1020, cs_array(5).north, 6)
        Assert.Equal(1100, cs_array(5).east, 6)
    End Sub

    <Fact>
    Public Sub A_new_dimension_stores_the_offset_and_places_its_panel_shows()
        m.COGO = Main.e_cogo.dimension
        m.RB_dim_new.Checked = True
        pick(0, 1)
        m.RB_dim_type_line.Checked = True
        m.CB_dim_offset_distance.SelectedIndex = 8
        m.CB_dim_decimal_places.SelectedIndex = 1
        m.Save_Button.PerformClick()
        m.RB_dim_new.Checked = True
        pick(1, 2)
        m.RB_dim_type_line.Checked = True
        m.Save_Button.PerformClick()
        Assert.Equal("2", m.CB_dim_offset_distance.Text)
        Assert.Equal(2, dim_array(1).offset)
        Assert.Equal(2, dim_array(1).decimal_places)

        ' The angle dimension's "2" is offset 1.
        m.COGO = Main.e_cogo.angle_dimension
        m.RBa_dim_new.Checked = True
        pick(0, 3, 1)
        m.CB_dima_offset.SelectedIndex = 4
        m.Save_Button.PerformClick()
        m.RBa_dim_new.Checked = True
        pick(2, 1, 3)
        m.Save_Button.PerformClick()
        Assert.Equal(1, dim_array(3).offset)
    End Sub

    <Fact>
    Public Sub Text_edit_offers_Delete_after_a_new_text_was_placed()
        m.COGO = Main.e_cogo.text_dimension
        m.RB_text_new.Checked = True
        m.clicked_point(MouseButtons.Left, 1020.0, 1030.0, 0.0, 0, aerial)
        m.TextBox25.Text = "Gate"
        m.Save_Button.PerformClick()
        m.RB_text_edit.Checked = True
        m.CB_Text.SelectedIndex = 0
        m.Button_text_delete.PerformClick()
        Assert.Equal(-1, dim_array.UBound)
    End Sub

    <Fact>
    Public Sub A_bearing_begun_after_C_is_incomplete_until_E_or_W()
        Dim s As New Angle_Solver()
        s.Show()
        Try
            s.Angletextbox1.Text = "s30w"
            Assert.Equal(210, s.Angletextbox1.degree)
            ' Text replays C first, as the user's C to clear.
            s.Angletextbox1.Text = "n30"
            Assert.Equal(0, s.Angletextbox1.degree)
            Assert.Equal("Input not complete", s.Angletextbox1.Text)
        Finally
            s.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Feature 0 has an open boundary through points 1 to 4; feature 1 has none.
    ''' </summary>
    Private Shared Sub two_features()
        feature_array.UBound = 1
        For f As Integer = 0 To 1
            feature_array(f).name = "F" & f
            feature_array(f).type = e_feature_type.aerial
            feature_array(f).UBound_sections = 0
        Next
        feature_array(0).UBound_boundrys = 0
        feature_array(0).set_boundry_name(0, "Boundry1")
        feature_array(0).set_boundry_type(0, e_boundry_type.line_curve)
        feature_array(0)(0)(0).UBound_points = 3
        For i As Integer = 0 To 3
            feature_array(0)(0)(0)(i).index = i
        Next
    End Sub

    <Fact>
    Public Sub Feature_editor_goes_on_when_the_selected_boundary_goes_away()
        two_features()
        Dim fe As New Feature_Editor
        Try
            fe.Show()
            fe.TabControl1.SelectedIndex = 1
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            ' An area thread started for that boundary runs after feature 1 was chosen.
            fe.ListView_Features.Items(0).Selected = False
            fe.ListView_Features.Items(1).Selected = True
            Assert.Null(Record.Exception(Sub() fe.try_to_calculate_area()))

            fe.ListView_Features.Items(1).Selected = False
            fe.ListView_Features.Items(0).Selected = True
            fe.ListView_Boundrys.Items(0).Selected = True
            fe.Button_Delete_Feature.PerformClick()
            Assert.Equal(0, feature_array.UBound)
            Assert.Equal("F1", feature_array(0).name)
        Finally
            fe.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Below_the_contour_level_the_TIN_tab_survives_a_refresh()
        two_features()
        Dim fe As New Feature_Editor
        feature_editor_form = fe
        Try
            Assert.False(contour_ver)
            fe.Show()
            fe.TabControl1.SelectedIndex = 3
            point_changed = False
            m.refresh_views()
            Assert.True(fe.GroupBox19.Visible)
        Finally
            fe.Close()
        End Try
    End Sub
End Class
