''' <summary>
''' Dialog that shows the two names an ASCII export will be written to, a versioned export name and
''' a DataCollector name without the version, and lets the user accept them, pick another or cancel.
''' On load it copies the shared proposed_export_name and proposed_export_dc_name into private
''' fields and shows them in the labels. Rename replaces both shared names with a version bumped
''' from the chosen file. Save records the versioned name as the job's ASCII file and returns OK,
''' and Cancel puts the copied names back and returns Cancel. The caller must set the shared names
''' before showing the form and reads them again after ShowDialog returns.
''' </summary>
Public Class ASCII_Export_location
    ''' <summary>
    ''' Copies of the shared names taken on load, so Cancel can undo any Rename, which writes the
    ''' shared names directly.
    ''' </summary>
    Private save_export_name As String
    Private save_dc_name As String

    Private Sub SaveFileDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog.FileOk

    End Sub

    Private Sub ASCII_Export_location_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        save_export_name = proposed_export_name
        save_dc_name = proposed_export_dc_name
        ' Label2 shows the DataCollector name and Label4 the versioned export name, here and after
        ' a Rename.
        Label2.Text = proposed_export_dc_name
        Label4.Text = proposed_export_name
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        ' Only the versioned name becomes the job's ASCII file; the DataCollector name is written
        ' by the caller but not stored in the job.
        job.ASCII_full_fn = proposed_export_name
        file_status = e_file_status.open_dirty
        ' Setting DialogResult closes the modal form, and ASCII_Write writes both files only on
        ' OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button_Rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Rename.Click
        SaveFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(proposed_export_name)
        SaveFileDialog.DefaultExt = "ASC"
        SaveFileDialog.Filter = "Data Collector files (*.ASC)|*.ASC|All files (*.*)|*.*"
        SaveFileDialog.FileName = proposed_export_name

        ' Focus moves to Save so the new name can be accepted at once; a cancelled pick leaves
        ' both names and labels unchanged.
        If SaveFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            Button_Save.Focus()
        Else
            Exit Sub
        End If

        Dim full_fn As String = SaveFileDialog.FileName
        ' The chosen name gets the next version too: picking site ver2.ASC proposes site ver3.ASC,
        ' and a name not ending in a ver number becomes site ver0.ASC.
        Dim rootname As String = full_fn.Substring(0, full_fn.Length - 4) 'drop the .asc
        Dim index As Integer
        Dim ver_num As Double

        If rootname.Contains(" ver") AndAlso IsNumeric(rootname.Substring(rootname.LastIndexOf(" ver") + 4)) Then
            index = rootname.LastIndexOf(" ver")
            ver_num = Val(rootname.Substring(index + 4, rootname.Length - index - 4))
            ver_num += 1
            rootname = full_fn.Substring(0, index)
        ElseIf rootname.Contains("ver") AndAlso IsNumeric(rootname.Substring(rootname.LastIndexOf("ver") + 3)) Then
            index = rootname.LastIndexOf("ver")
            ver_num = Val(rootname.Substring(index + 3, rootname.Length - index - 3))
            ver_num += 1
            rootname = full_fn.Substring(0, index)
        End If

        full_fn = rootname + " ver" + ver_num.ToString + ".ASC"

        proposed_export_name = full_fn
        index = proposed_export_name.LastIndexOf(" ver")
        ' The DataCollector name is everything before the last " ver" plus .ASC, e.g. site
        ' ver3.ASC gives site.ASC.
        proposed_export_dc_name = proposed_export_name.Substring(0, index)
        proposed_export_dc_name = proposed_export_dc_name + ".ASC"
        Label2.Text = proposed_export_dc_name
        Label4.Text = proposed_export_name

    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        proposed_export_name = save_export_name
        proposed_export_dc_name = save_dc_name
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
