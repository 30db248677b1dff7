<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Import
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
        Me.RB_New = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB_Overwrite = New System.Windows.Forms.RadioButton
        Me.RB_Leave = New System.Windows.Forms.RadioButton
        Me.RB_Renumber = New System.Windows.Forms.RadioButton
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(246, 175)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 1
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
        'RB_New
        '
        Me.RB_New.AutoSize = True
        Me.RB_New.Location = New System.Drawing.Point(15, 25)
        Me.RB_New.Name = "RB_New"
        Me.RB_New.Size = New System.Drawing.Size(350, 17)
        Me.RB_New.TabIndex = 0
        Me.RB_New.Text = "Close the current job and start a new one"
        Me.RB_New.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_New)
        Me.GroupBox1.Controls.Add(Me.RB_Overwrite)
        Me.GroupBox1.Controls.Add(Me.RB_Leave)
        Me.GroupBox1.Controls.Add(Me.RB_Renumber)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(380, 150)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import the points"
        '
        'RB_Overwrite
        '
        Me.RB_Overwrite.AutoSize = True
        Me.RB_Overwrite.Location = New System.Drawing.Point(15, 55)
        Me.RB_Overwrite.Name = "RB_Overwrite"
        Me.RB_Overwrite.Size = New System.Drawing.Size(350, 17)
        Me.RB_Overwrite.TabIndex = 1
        Me.RB_Overwrite.Text = "Add them, and overwrite points with the same number"
        Me.RB_Overwrite.UseVisualStyleBackColor = True
        '
        'RB_Leave
        '
        Me.RB_Leave.AutoSize = True
        Me.RB_Leave.Location = New System.Drawing.Point(15, 85)
        Me.RB_Leave.Name = "RB_Leave"
        Me.RB_Leave.Size = New System.Drawing.Size(350, 17)
        Me.RB_Leave.TabIndex = 2
        Me.RB_Leave.Text = "Add them, and leave points with the same number as they are"
        Me.RB_Leave.UseVisualStyleBackColor = True
        '
        'RB_Renumber
        '
        Me.RB_Renumber.AutoSize = True
        Me.RB_Renumber.Checked = True
        Me.RB_Renumber.Location = New System.Drawing.Point(15, 115)
        Me.RB_Renumber.Name = "RB_Renumber"
        Me.RB_Renumber.Size = New System.Drawing.Size(350, 17)
        Me.RB_Renumber.TabIndex = 3
        Me.RB_Renumber.TabStop = True
        Me.RB_Renumber.Text = "Add them, and renumber the duplicates from the next number"
        Me.RB_Renumber.UseVisualStyleBackColor = True
        '
        'Import
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(404, 216)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Points"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RB_New As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Overwrite As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Leave As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Renumber As System.Windows.Forms.RadioButton

End Class
