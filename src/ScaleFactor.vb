''' <summary>
''' Dialog for choosing a drawing scale from a list of round values, starting at the current scale.
''' Setting scale_factor stores the scale and rebuilds the list through setup_sf. Picking a list
''' entry updates multipler, which is the current scale divided by the chosen one. "Keep current" or
''' Cancel leaves multipler at 1. Double-clicking an entry acts like OK.
''' </summary>
Public Class ScaleFactor

    Dim sf As Double ' existing scale factor
    Dim new_sf As Double ' new scale factor
    ''' <summary>
    ''' Callers read this through multipler after the dialog closes, and 1 means the scale is
    ''' unchanged.
    ''' </summary>
    Dim sf_multipler As Double = 1 ' multiply by this to change to the chosen scale

    Public Property scale_factor() As Double
        Get
            Return sf
        End Get
        Set(ByVal Value As Double)
            sf = Value
            ' Rebuilds the list each time a scale is assigned, so set scale_factor before showing
            ' the dialog.
            setup_sf()
        End Set
    End Property

    Public ReadOnly Property multipler() As Double
        Get
            Return sf_multipler
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Resets any pending pick so a cancelled dialog reports no change.
        sf_multipler = 1
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub setup_sf()

        Dim value As Double
        Dim done As Boolean = False
        If job.units = e_unittype.Feet Then
            Label2.Text = Format(sf, "1 in = #.### ft")
        Else
            Label2.Text = Format(sf, "1 in = #.### meters")
        End If

        ListBox1.Items.Clear()

        ListBox1.Items.Add("Keep current")
        ' Each block adds the steps 1 to 6 of one power of ten, but only those at or above this
        ' value. Adding the 6 step ends the list. For example, sf = 2.5 gives 3 and lists 3, 4, 5,
        ' 6. sf = 7 adds nothing from the first block and lists 10 to 60. A value above 6000
        ' leaves only "Keep current".
        value = Math.Ceiling(sf)
        If value <= 10 Then
            If value <= 1 Then ListBox1.Items.Add("1 in = 1")
            If value <= 2 Then ListBox1.Items.Add("1 in = 2")
            If value <= 3 Then ListBox1.Items.Add("1 in = 3")
            If value <= 4 Then ListBox1.Items.Add("1 in = 4")
            If value <= 5 Then ListBox1.Items.Add("1 in = 5")
            If value <= 6 Then
                ListBox1.Items.Add("1 in = 6")
                done = True
            End If
            If done Then GoTo finito
        End If
        If value <= 100 Then
            If value <= 10 Then ListBox1.Items.Add("1 in = 10")
            If value <= 20 Then ListBox1.Items.Add("1 in = 20")
            If value <= 30 Then ListBox1.Items.Add("1 in = 30")
            If value <= 40 Then ListBox1.Items.Add("1 in = 40")
            If value <= 50 Then ListBox1.Items.Add("1 in = 50")
            If value <= 60 Then
                ListBox1.Items.Add("1 in = 60")
                done = True
            End If
            If done Then GoTo finito
        End If
        If value <= 1000 Then
            If value <= 100 Then ListBox1.Items.Add("1 in = 100")
            If value <= 200 Then ListBox1.Items.Add("1 in = 200")
            If value <= 300 Then ListBox1.Items.Add("1 in = 300")
            If value <= 400 Then ListBox1.Items.Add("1 in = 400")
            If value <= 500 Then ListBox1.Items.Add("1 in = 500")
            If value <= 600 Then
                ListBox1.Items.Add("1 in = 600")
                done = True
            End If
            If done Then GoTo finito
        End If
        If value <= 10000 Then
            If value <= 1000 Then ListBox1.Items.Add("1 in = 1000")
            If value <= 2000 Then ListBox1.Items.Add("1 in = 2000")
            If value <= 3000 Then ListBox1.Items.Add("1 in = 3000")
            If value <= 4000 Then ListBox1.Items.Add("1 in = 4000")
            If value <= 5000 Then ListBox1.Items.Add("1 in = 5000")
            If value <= 6000 Then
                ListBox1.Items.Add("1 in = 6000")
                done = True
            End If
            If done Then GoTo finito
        End If
finito:

        ' Selecting "Keep current" fires SelectedIndexChanged, which sets multipler back to 1.
        ListBox1.SelectedIndex = 0
        called_from_click = False

    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick

        OK_Button.PerformClick()

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        If ListBox1.SelectedIndex = 0 Then
            sf_multipler = 1
        Else
            Dim i As String = ListBox1.SelectedItem.ToString
            ' Drops the seven-character "1 in = " prefix, leaving the number.
            i = i.Substring(7, i.Length - 7)
            ' With sf = 2.5, choosing "1 in = 5" gives 2.5 / 5 = 0.5.
            sf_multipler = (sf) / Val(i)
        End If

    End Sub

End Class
