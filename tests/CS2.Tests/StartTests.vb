<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's start: the main form loads an empty job at the level read_registry gives.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Main_form_loads_an_empty_job_behind_the_activation_check()
        Dim frm As New Main()
        frm.Show()
        Try
            Assert.Same(frm, globals.main_form)
            Assert.Equal(-1, globals.cs_array.UBound)
            ' No registry entry here, so the EULA has not been accepted and no level is granted.
            Assert.Equal(e_activation.no_eula, globals.job.Activation_Level)
            Assert.False(globals.contour_ver)
            Assert.Equal(8, frm.TreeView1.Nodes.Count)
        Finally
            frm.Close()
            frm.Dispose()
        End Try
    End Sub
End Class
