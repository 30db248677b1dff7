''' <summary>
''' Dialog that shows and changes the job's activation level through a code split across four text
''' boxes of four characters each. On load it reads the shared Globals.job and Globals flags, fills
''' the boxes read-only, and sets the label and buttons to suit the current level. The Upgrade
''' button unlocks the boxes. Each edit rebuilds Install_String and revalidates it through
''' check_codes. The Reader button drops the job to demo and records where it came from, so that a
''' later opening of this dialog offers the way back. The loading field keeps code-driven text
''' changes from being taken as user entry.
''' </summary>
Public Class Activate
    ''' <summary>
    ''' True while code writes or unlocks the boxes; the TextChanged handlers exit early so
    ''' check_codes does not overwrite Install_String or rerun validation during setup.
    ''' </summary>
    Dim loading As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Reached after a reader derating; clearing the flag and setting the level to full leaves
        ' the demo state that Button_Reader_Click set.
        If Globals.derated_to_reader Then
            Globals.derated_to_reader = False
            Globals.job.Activation_Level = e_activation.full
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Button_Upgrade_Click(sender As Object, e As System.EventArgs) Handles Button_Upgrade.Click
        ' Unlocks the four boxes for a new code; the button is then disabled so the unlock happens
        ' once per opening.
        loading = True
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        loading = False
        Button_Upgrade.Enabled = False
    End Sub
    Private Sub Button_Reader_Click(sender As Object, e As System.EventArgs) Handles Button_Reader.Click
        ' Remembers whether the level was homeowner before derating, which Activate_Load uses to
        ' word the return prompt the next time the dialog opens.
        If Globals.job.Activation_Level = e_activation.homeowner Then
            Globals.derated_from_homeowner = True
        Else
            Globals.derated_from_homeowner = False
        End If
        ' we need to leave the activation string so it can be re-entered later
        Globals.job.Activation_Level = e_activation.demo
        Globals.derated_to_reader = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Activate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Derated branch: the stored code is shown read-only and OK is enabled at once, so
        ' confirming needs no new entry.
        If Globals.derated_to_reader Then
            loading = True
            If Globals.derated_from_homeowner Then
                Label1.Text = "Click OK to return to Homeowner Version"
            Else
                Label1.Text = "Click OK to return to Full features no Contours"
            End If
            Button_Upgrade.Enabled = False
            Button_Reader.Visible = False

            ' Assumes Install_String holds at least 16 characters; for example "ABCDEFGHIJKLMNOP"
            ' fills the boxes with ABCD, EFGH, IJKL and MNOP.
            TextBox1.Text = Globals.job.Install_String.Substring(0, 4)
            TextBox2.Text = Globals.job.Install_String.Substring(4, 4)
            TextBox3.Text = Globals.job.Install_String.Substring(8, 4)
            TextBox4.Text = Globals.job.Install_String.Substring(12, 4)
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            loading = False

            OK_Button.Enabled = True

        Else
            ' Each valid level shows its code read-only; only full and homeowner can upgrade or
            ' derate to reader.
            If Globals.job.validate_activation Then
                ' change label to activation level
                If Globals.job.Activation_Level = e_activation.full Then
                    loading = True
                    Label1.Text = "Activation level = Full features no Contours"
                    Button_Upgrade.Enabled = True
                    Button_Reader.Visible = True

                    TextBox1.Text = Globals.job.Install_String.Substring(0, 4)
                    TextBox2.Text = Globals.job.Install_String.Substring(4, 4)
                    TextBox3.Text = Globals.job.Install_String.Substring(8, 4)
                    TextBox4.Text = Globals.job.Install_String.Substring(12, 4)
                    TextBox1.Enabled = False
                    TextBox2.Enabled = False
                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    loading = False
                ElseIf Globals.job.Activation_Level = e_activation.homeowner Then
                    loading = True
                    Label1.Text = "Activation level = Homeowner Version"
                    Button_Upgrade.Enabled = True
                    Button_Reader.Visible = True

                    TextBox1.Text = Globals.job.Install_String.Substring(0, 4)
                    TextBox2.Text = Globals.job.Install_String.Substring(4, 4)
                    TextBox3.Text = Globals.job.Install_String.Substring(8, 4)
                    TextBox4.Text = Globals.job.Install_String.Substring(12, 4)
                    TextBox1.Enabled = False
                    TextBox2.Enabled = False
                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    loading = False
                ElseIf Globals.job.Activation_Level = e_activation.contour Then
                    loading = True
                    Label1.Text = "Activation level = Full features plus Contours"
                    Button_Upgrade.Enabled = False
                    Button_Reader.Visible = False

                    TextBox1.Text = Globals.job.Install_String.Substring(0, 4)
                    TextBox2.Text = Globals.job.Install_String.Substring(4, 4)
                    TextBox3.Text = Globals.job.Install_String.Substring(8, 4)
                    TextBox4.Text = Globals.job.Install_String.Substring(12, 4)
                    TextBox1.Enabled = False
                    TextBox2.Enabled = False
                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    loading = False
                End If
            Else
                ' With no valid code the boxes keep their designer contents and stay editable, and
                ' loading is not set, so typing goes straight to check_codes.
                Label1.Text = "Activation level = Demo"
                Button_Upgrade.Enabled = False
                Button_Reader.Visible = False
            End If
            ' OK stays off until check_codes accepts a code.
            OK_Button.Enabled = False
            ' entry initializes after the form load event completes
            Timer1.Interval = 50
            Timer1.Start()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        ' Each box runs the same check, so an edit in any of the four revalidates the whole code.
        If loading = True Then Exit Sub
        Call check_codes()
    End Sub
    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged
        If loading = True Then Exit Sub
        Call check_codes()
    End Sub
    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged
        If loading = True Then Exit Sub
        Call check_codes()
    End Sub
    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged
        If loading = True Then Exit Sub
        Call check_codes()
    End Sub
    Public Sub check_codes()
        Dim strA As String = TextBox1.Text
        Dim strB As String = TextBox2.Text
        Dim strC As String = TextBox3.Text
        Dim strD As String = TextBox4.Text


        ' Install_String is replaced on every keystroke, even when the result fails validation, so
        ' a partial entry stays in the job until a valid one is typed.
        Globals.job.Install_String = strA & strB & strC & strD
        If Globals.job.validate_activation = True Then
            OK_Button.Enabled = True
            ' Once a code validates, Cancel and Reader are disabled and OK is the remaining
            ' button. A pending reader derating is also cleared.
            Cancel_Button.Enabled = False
            Button_Reader.Enabled = False
            Globals.derated_to_reader = False
        Else
            OK_Button.Enabled = False
            Cancel_Button.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first makes the timer fire only once, so focus moves to the first box a single
        ' time after the form is shown.
        Timer1.Stop()
        TextBox1.Focus()
    End Sub


End Class
