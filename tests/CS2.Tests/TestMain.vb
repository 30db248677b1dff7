Imports System.Windows.Forms

''' <summary>
''' The program's main form for the tests, shown as the program shows it, with a timer that
''' answers the modal dialogs it raises: the next queued action, or Close when none is left.
''' </summary>
Friend Module TestMain
    Friend ReadOnly pending As New Queue(Of Action(Of Form))
    Friend ReadOnly seen As New List(Of String)
    ''' <summary>
    ''' The activation level at the moment the EULA was shown, if it was.
    ''' </summary>
    Friend level_at_eula As e_activation?
    Private dialogs As Timer

    ''' <summary>
    ''' Main_Load takes the test host's own command line for a job file and reports it; Timer3 may
    ''' tick inside Show and bring up the EULA, which is accepted (Cancel would end the process).
    ''' </summary>
    Friend Function show_main() As Main
        pending.Clear()
        level_at_eula = Nothing
        dialogs = New Timer With {.Interval = 50}
        AddHandler dialogs.Tick, AddressOf answer_dialog
        dialogs.Start()
        ' A fresh job's settings, as the program has at its start.
        globals.job = New c_job
        Dim frm As Main = Global.CS2.My.MyProject.Forms.Main
        frm.Show()
        frm.Timer3.Stop()
        Return frm
    End Function

    ''' <summary>
    ''' The main form at the given level with an empty job and no last-used files.
    ''' </summary>
    Friend Function start_main(ByVal level As e_activation) As Main
        Dim frm As Main = show_main()
        seen.Clear()
        globals.job.Activation_Level = level
        frm.menu_ClearFileList.PerformClick()
        Return frm
    End Function

    ''' <summary>
    ''' For tests that answer the dialogs themselves.
    ''' </summary>
    Friend Sub stop_answering()
        dialogs.Dispose()
    End Sub

    Friend Sub close_main(ByVal frm As Main)
        dialogs.Dispose()
        globals.file_status = e_file_status.none
        frm.Close()
        frm.Dispose()
        globals.main_form = Nothing
    End Sub

    Private Sub answer_dialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
        If dlg Is Nothing Then Exit Sub
        If dlg.Text = "EULA" Then
            level_at_eula = globals.job.Activation_Level
            click("OK")(dlg)
            Exit Sub
        End If
        seen.Add(dlg.Text)
        If pending.Count > 0 Then pending.Dequeue()(dlg) Else dlg.Close()
    End Sub

    ''' <summary>
    ''' Prints one page of doc onto page, a 100-dpi Letter sheet with half-inch margins. No printer
    ''' is installed here, so Mono's print service is told of one named "page".
    ''' </summary>
    Friend Sub print_page(ByVal doc As Drawing.Printing.PrintDocument, ByVal page As Drawing.Bitmap)
        Dim service As Type = GetType(Drawing.Printing.PrinterSettings).Assembly.GetType("System.Drawing.Printing.PrintingServicesUnix")
        CType(service.GetField("installed_printers", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Collections.Hashtable)("page") = Nothing
        GetType(Drawing.Printing.PrinterSettings).GetField("printer_name", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(doc.PrinterSettings, "page")
        doc.DefaultPageSettings.PaperSize = New Drawing.Printing.PaperSize("Letter", 850, 1100)
        Using g As Drawing.Graphics = Drawing.Graphics.FromImage(page)
            Dim e As New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(50, 50, 750, 1000), New Drawing.Rectangle(0, 0, 850, 1100), doc.DefaultPageSettings)
            GetType(Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(doc, New Object() {e})
        End Using
    End Sub

    Friend Function click(ByVal button As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
    End Function
End Module
