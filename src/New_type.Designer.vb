<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class New_type
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB_zero_points = New System.Windows.Forms.RadioButton
        Me.RB_one_point = New System.Windows.Forms.RadioButton
        Me.RB_four_points = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox_height = New System.Windows.Forms.TextBox
        Me.TextBox_width = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(130, 200)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_zero_points)
        Me.GroupBox1.Controls.Add(Me.RB_one_point)
        Me.GroupBox1.Controls.Add(Me.RB_four_points)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Start the new job with"
        '
        'RB_zero_points
        '
        Me.RB_zero_points.AutoSize = True
        Me.RB_zero_points.Checked = True
        Me.RB_zero_points.Location = New System.Drawing.Point(12, 22)
        Me.RB_zero_points.Name = "RB_zero_points"
        Me.RB_zero_points.Size = New System.Drawing.Size(75, 17)
        Me.RB_zero_points.TabIndex = 0
        Me.RB_zero_points.TabStop = True
        Me.RB_zero_points.Text = "No points"
        '
        'RB_one_point
        '
        Me.RB_one_point.AutoSize = True
        Me.RB_one_point.Location = New System.Drawing.Point(12, 46)
        Me.RB_one_point.Name = "RB_one_point"
        Me.RB_one_point.Size = New System.Drawing.Size(180, 17)
        Me.RB_one_point.TabIndex = 1
        Me.RB_one_point.Text = "One point at the origin"
        '
        'RB_four_points
        '
        Me.RB_four_points.AutoSize = True
        Me.RB_four_points.Location = New System.Drawing.Point(12, 70)
        Me.RB_four_points.Name = "RB_four_points"
        Me.RB_four_points.Size = New System.Drawing.Size(230, 17)
        Me.RB_four_points.TabIndex = 2
        Me.RB_four_points.Text = "Four points: the corners of a rectangle"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Height (north)"
        '
        'TextBox_height
        '
        Me.TextBox_height.Enabled = False
        Me.TextBox_height.Location = New System.Drawing.Point(130, 125)
        Me.TextBox_height.Name = "TextBox_height"
        Me.TextBox_height.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_height.TabIndex = 2
        Me.TextBox_height.Text = "100"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Width (east)"
        '
        'TextBox_width
        '
        Me.TextBox_width.Enabled = False
        Me.TextBox_width.Location = New System.Drawing.Point(130, 155)
        Me.TextBox_width.Name = "TextBox_width"
        Me.TextBox_width.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_width.TabIndex = 4
        Me.TextBox_width.Text = "200"
        '
        'New_type
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(288, 241)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_height)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_width)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "New_type"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Job"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_zero_points As System.Windows.Forms.RadioButton
    Friend WithEvents RB_one_point As System.Windows.Forms.RadioButton
    Friend WithEvents RB_four_points As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_height As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_width As System.Windows.Forms.TextBox

End Class
