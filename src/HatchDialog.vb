''' <summary>
''' Chooses the hatch of a closed boundary: -1 for none, else a HatchStyle. Every choice is shown in
''' fore_color on back_color, and the chosen one again in the larger preview.
''' </summary>
Public Class HatchDialog
    Public Property back_color() As Color
    Public Property fore_color() As Color
    Public Property hatch() As Integer = -1

    Private Sub HatchDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        ListBox1.Items.Add("None")
        ' Styles 0 through SolidDiamond fill rows 1 onward after the None row, so row r always
        ' stands for style r - 1.
        For i As Integer = 0 To Drawing2D.HatchStyle.SolidDiamond
            ' Cross shares its value with Max and LargeGrid, so its name is given here.
            If i = Drawing2D.HatchStyle.Cross Then
                ListBox1.Items.Add("Cross")
            Else
                ListBox1.Items.Add(CType(i, Drawing2D.HatchStyle).ToString)
            End If
        Next
        ' The caller must set hatch to -1 or a listed style before showing. Setting SelectedIndex
        ' raises SelectedIndexChanged, which writes hatch back and repaints the preview. For
        ' example, hatch = 3 selects row 4.
        ListBox1.SelectedIndex = hatch + 1
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Row 0 maps back to -1, meaning no hatch.
        hatch = ListBox1.SelectedIndex - 1
        Panel1.Invalidate()
    End Sub

    ''' <summary>
    ''' The list swatches and the preview share this method, so each style looks the same in both
    ''' places. A style of -1 paints plain back_color.
    ''' </summary>
    Private Sub fill(ByVal g As Graphics, ByVal style As Integer, ByVal area As Rectangle)
        If style = -1 Then
            g.FillRectangle(New SolidBrush(back_color), area)
        Else
            g.FillRectangle(New Drawing2D.HatchBrush(CType(style, Drawing2D.HatchStyle), fore_color, back_color), area)
        End If
    End Sub

    Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem
        ' An index of -1 comes with an empty list, so there is nothing to draw.
        If e.Index < 0 Then Exit Sub
        e.DrawBackground()
        Dim swatch As New Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 2, 48, e.Bounds.Height - 4)
        ' Subtracting 1 turns the row into a style, matching the mapping in SelectedIndexChanged.
        fill(e.Graphics, e.Index - 1, swatch)
        e.Graphics.DrawRectangle(Pens.Gray, swatch)
        e.Graphics.DrawString(ListBox1.Items(e.Index).ToString, e.Font, New SolidBrush(e.ForeColor), swatch.Right + 6, e.Bounds.Top + 3)
        e.DrawFocusRectangle()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        fill(e.Graphics, hatch, Panel1.ClientRectangle)
    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' The first click of the double-click has already stored the choice in hatch.
        OK_Button.PerformClick()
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
