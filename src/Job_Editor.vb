''' <summary>
''' Edits the job's text fields, display units, decimal places, angle style and drawing colours held
''' in Globals.job. On load the form copies the job into its controls while the loading flag is set,
''' so the change handlers this fires do nothing. Text edits only mark the file dirty and restart a
''' one-second timer, whose tick copies all four text fields back and sets job_changed. Each unit,
''' decimal, angle or colour control instead writes its own setting to the job at once, refreshes
''' views or sets point_changed, and marks the file dirty. The form registers itself in
''' Globals.job_editor_form on load and clears that reference on closing.
''' </summary>
Public Class Job_Editor
    ''' <summary>
    ''' True only while load_job_pages fills the controls; every change handler except the tab
    ''' handler returns early on it, so filling the controls neither dirties the file nor starts the
    ''' timer.
    ''' </summary>
    Dim loading As Boolean
    ''' <summary>
    ''' Set True by each text field edit and False by the unit, decimal and angle handlers; this
    ''' form only writes it.
    ''' </summary>
    Public change_from_textbox As Boolean = False

    ''' <summary>
    ''' Only the four text fields are written back here, and only when the job is marked dirty;
    ''' units, decimals, angle style and colours are already written to Globals.job as they change.
    ''' job_changed brings the text to the tree when the window closes before Timer1 ticks.
    ''' </summary>
    Private Sub Job_Editor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Globals.file_status = e_file_status.open_dirty Then
            save_job_pages()
            Globals.job_changed = True
        End If
        ' Unchecks the main form's menu item and toolbar button, and drops the global reference
        ' set in Job_Editor_Load, so the main form sees the editor as closed.
        Globals.main_form.menu_JobEditor.Checked = False
        Globals.main_form.TB_JobEditor.Checked = False
        Globals.job_editor_form = Nothing
    End Sub


    Private Sub Job_Editor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim c As Integer
        Dim tempc As Color
        ' Packs four byte values into one ARGB integer: each shift by 8 moves the bytes so far up
        ' one byte before the next is added, leaving 10 as alpha and 244, 243, 238 as red, green
        ' and blue.
        c = 10
        c = c << 8
        c = c + 244
        c = c << 8
        c = c + 243
        c = c << 8
        c = c + 238
        tempc = Color.FromArgb(c)
        ' Registered before load_job_pages runs, so other code can reach this form through Globals
        ' from then on.
        Globals.job_editor_form = Me
        Label1.BackColor = tempc
        Label2.BackColor = tempc
        Label12.BackColor = tempc
        GroupBox1.BackColor = tempc
        GroupBox2.BackColor = tempc
        GroupBox3.BackColor = tempc
        GroupBox4.BackColor = tempc
        HelpProvider1.HelpNamespace = Globals.help_file
        load_job_pages()
    End Sub

    Public Sub load_job_pages()
        ' Every assignment below raises a change event; the flag keeps those handlers from
        ' treating the load as a user edit.
        loading = True
        TextBox1.Text = Globals.job.project_name
        ' The data collector file name wins over the short ASCII name; if both are empty TextBox2
        ' keeps whatever text it already had.
        If Globals.job.data_collector_file.Length > 0 Then
            TextBox2.Text = Globals.job.data_collector_file
        ElseIf Globals.job.ASCII_short_fn.Length > 0 Then
            TextBox2.Text = Globals.job.ASCII_short_fn
        End If
        TextBox3.Text = Globals.job.project_owner
        TextBox4.Text = Globals.job.notes
        Select Case Globals.job.units
            Case e_unittype.Feet
                RB_Feet.Checked = True
            Case e_unittype.Meters
                RB_Meters.Checked = True
        End Select
        ' Preview of the decimal setting: with a dec_string of "00" the format is "#.00" and the
        ' label reads 1.35.
        Label3.Text = Format(1.3456789, "#." & Globals.job.dec_string)
        ' dec_place is used directly as the list index, so the list order must match the stored
        ' values.
        CB_Decimal_Place.SelectedIndex = Globals.job.dec_place
        Label4.Text = Angle.convert_to_text(41.31, Globals.job.angle_type)
        ' The style is chosen here by item text, while CB_Angle_Style_SelectedIndexChanged reads
        ' the index, so the items must keep these exact texts in the order Bearing, Decimal
        ' Degree, Degree Minute Second.
        Select Case Globals.job.angle_type
            Case e_directiontype.Bearing
                CB_Angle_Style.Text = "Bearing"
            Case e_directiontype.Decmial
                CB_Angle_Style.Text = "Decimal Degree"
            Case e_directiontype.HMS
                CB_Angle_Style.Text = "Degree Minute Second"
        End Select
        Label5.BackColor = Globals.job.color.job
        Label6.BackColor = Globals.job.color.selected
        Label7.BackColor = Globals.job.color.highlight
        Label8.BackColor = Globals.job.color.foresight
        Label9.BackColor = Globals.job.color.backsight
        Label10.BackColor = Globals.job.color.temp
        Label11.BackColor = Globals.job.color.aerial_back
        loading = False
    End Sub

    ''' <summary>
    ''' Only the text fields are copied; every other setting is stored by its own handler. The
    ''' notes' line breaks become the two-character break that load_job reads.
    ''' </summary>
    Public Sub save_job_pages()
        Globals.job.project_name = TextBox1.Text
        Globals.job.data_collector_file = TextBox2.Text
        Globals.job.project_owner = TextBox3.Text
        ' TextBox4.Lines splits on any line break, so joining with vbCrLf gives the notes one
        ' consistent break.
        Globals.job.notes = Join(TextBox4.Lines, vbCrLf)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If loading Then
            Exit Sub
        End If
        ' Text edits are copied into the job and job_changed is raised one second after the last
        ' keystroke.
        change_from_textbox = True
        start_timer()
        ' The file is marked dirty at once, even though the job object is only updated when Timer1
        ' ticks.
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If loading Then
            Exit Sub
        End If
        change_from_textbox = True
        start_timer()
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If loading Then
            Exit Sub
        End If
        change_from_textbox = True
        start_timer()
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If loading Then
            Exit Sub
        End If
        change_from_textbox = True
        start_timer()
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Moves focus to the first input of the selected page; any other page index leaves focus
        ' where it is.
        Select Case TabControl1.SelectedIndex
            Case 0
                TextBox1.Focus()
            Case 1
                ' note page no initial
                TextBox4.Focus()
            Case 2
                RB_Feet.Focus()
        End Select
    End Sub

    Private Sub RB_Feet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Feet.CheckedChanged
        If loading Then
            Exit Sub
        End If
        ' Units, decimals and angle style take effect immediately: the views are redrawn now and
        ' job_changed is raised without waiting for the timer.
        change_from_textbox = False
        Globals.job.units = e_unittype.Feet
        Globals.main_form.refresh_views()
        Globals.job_changed = True
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub RB_Meters_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Meters.CheckedChanged
        If loading Then
            Exit Sub
        End If
        change_from_textbox = False
        Globals.job.units = e_unittype.Meters
        Globals.main_form.refresh_views()
        Globals.job_changed = True
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub CB_Decimal_Place_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Decimal_Place.SelectedIndexChanged
        If loading Then
            Exit Sub
        End If
        change_from_textbox = False
        Globals.job.dec_place = CB_Decimal_Place.SelectedIndex
        Label3.Text = Format(1.3456789, "#." & Globals.job.dec_string)
        Globals.main_form.refresh_views()
        Globals.job_changed = True
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub CB_Angle_Style_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Angle_Style.SelectedIndexChanged
        If loading Then
            Exit Sub
        End If
        ' An index outside 0 to 2, such as -1 when nothing is selected, leaves angle_type
        ' unchanged, though the preview is redrawn and the job still marked changed.
        Select Case CB_Angle_Style.SelectedIndex
            Case 0
                Globals.job.angle_type = e_directiontype.Bearing
            Case 1
                Globals.job.angle_type = e_directiontype.Decmial
            Case 2
                Globals.job.angle_type = e_directiontype.HMS
        End Select
        ' Preview of the angle style using a fixed sample angle.
        Label4.Text = Angle.convert_to_text(41.31, Globals.job.angle_type)
        change_from_textbox = False
        Globals.main_form.refresh_views()
        Globals.job_changed = True
        Globals.file_status = e_file_status.open_dirty
    End Sub

    ''' <summary>
    ''' Stopping before starting restarts the countdown, so a burst of typing gives one tick:
    ''' keystrokes at 0.0, 0.4 and 0.7 seconds lead to a single tick near 1.7 seconds.
    ''' </summary>
    Public Sub start_timer()
        Timer1.Stop()
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Copies all four text fields, not only the one that changed, so a tick covers edits to
        ' several fields.
        save_job_pages()
        Globals.job_changed = True
        ' Stopping makes the tick fire once per burst; the next edit starts it again through
        ' start_timer.
        Timer1.Stop()
    End Sub

    Private Sub Points_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Points.Click
        ' The dialog opens on the current colour; on Cancel nothing in the job changes.
        ColorDialog1.Color = Globals.job.color.job
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.job = ColorDialog1.Color
            ' Colour changes raise point_changed rather than job_changed and do not call
            ' refresh_views.
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub Selected_Point_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Selected_Point.Click
        ColorDialog1.Color = Globals.job.color.selected
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.selected = ColorDialog1.Color
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub Highlight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Highlight.Click
        ColorDialog1.Color = Globals.job.color.highlight
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.highlight = ColorDialog1.Color
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub Foresight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Foresight.Click
        ColorDialog1.Color = Globals.job.color.foresight
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.foresight = ColorDialog1.Color
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub Backsight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Backsight.Click
        ColorDialog1.Color = Globals.job.color.backsight
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.backsight = ColorDialog1.Color
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub Temp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Temp.Click
        ColorDialog1.Color = Globals.job.color.temp
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.temp = ColorDialog1.Color
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub AerialBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AerialBack.Click
        ColorDialog1.Color = Globals.job.color.aerial_back
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Globals.job.color.aerial_back = ColorDialog1.Color
            Globals.point_changed = True
            Globals.file_status = e_file_status.open_dirty
        End If
    End Sub

    Private Sub Light_theme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Light_theme.Click
        ' Sets all seven colours at once without a dialog, then flags the points for redraw just
        ' as a single colour change does.
        Globals.job.color.job = Color.Blue
        Globals.job.color.selected = Color.Red
        Globals.job.color.highlight = Color.Black
        Globals.job.color.foresight = Color.Red
        Globals.job.color.backsight = Color.Blue
        Globals.job.color.temp = Color.Gray
        Globals.job.color.aerial_back = Color.White
        Globals.point_changed = True
        Globals.file_status = e_file_status.open_dirty
    End Sub

    Private Sub Dark_theme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dark_theme.Click
        ' Same seven colours as the light theme, with job, highlight and aerial background
        ' switched to suit a black background.
        Globals.job.color.job = Color.White
        Globals.job.color.selected = Color.Red
        Globals.job.color.highlight = Color.Yellow
        Globals.job.color.foresight = Color.Red
        Globals.job.color.backsight = Color.Blue
        Globals.job.color.temp = Color.Gray
        Globals.job.color.aerial_back = Color.Black
        Globals.point_changed = True
        Globals.file_status = e_file_status.open_dirty
    End Sub

End Class
