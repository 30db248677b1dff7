''' <summary>
''' The job file (.CS2): reading, writing, and the points brought in from an ASCII file.
''' </summary>
Module job_file
    Public Function cs_read(ByVal task As e_IO_task, ByVal file_name As String) As Boolean
        Return False
    End Function

    Public Function cs_write(ByVal task As e_IO_task, ByVal file_name As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Open forms hand their edits to the job before it is written.
    ''' </summary>
    Public Sub notify_forms_to_save()
        If job_editor_form IsNot Nothing Then job_editor_form.save_job_pages()
    End Sub
End Module
