''' <summary>
''' Asks for a new point where the contour view was double clicked: the caller sets north, east and
''' the surface elevation there; the user may change the elevation and add a comment.
''' </summary>
Public Class Dialog_contour_new_point
    Public Property north() As Double
    Public Property east() As Double
    Public Property elevation() As Double

    Private Sub Dialog_contour_new_point_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "New Point " & CStr(job.next_number)
        Label2.Text = Format(north, "#0." & job.dec_string)
        Label4.Text = Format(east, "#0." & job.dec_string)
        TextBox1.Text = Format(elevation, "#0." & job.dec_string)
    End Sub

    ''' <summary>
    ''' Stores the point under the next number, as ok_to_save_point decides.
    ''' </summary>
    Public Sub save_point()
        Dim pt As New c_point
        pt.north = north
        pt.east = east
        pt.elevation = Val(TextBox1.Text)
        pt.comment = TextBox2.Text
        If Main.save_one(pt, origion_type.contour_mouse) Then
            point_changed = True
            file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
