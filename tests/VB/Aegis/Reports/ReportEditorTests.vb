Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

Namespace Aegis.Reports

    ''' <summary>
    ''' The report editor as the main window opens it for a new scenario report (Main.14, On_ReportNewOrEditInvoked with no tag),
    ''' on a report whose page holds a text item: it sets up its page editor, the document its preview and print buttons hand on
    ''' draws the page, and printing it to a file writes the page. It needs a default printer (Mono reads printers through CUPS:
    ''' a running cupsd with a cups-pdf queue as the default).
    ''' </summary>
    Public Class ReportEditorTests

        <Fact>
        Public Sub EditorOpensPreviewsAndPrintsTheReportToAFile()
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            Dim report As New Global.Aegis.Report() With {.ID = "Scenario sheet", .Type = Global.Aegis.Report.ReportType.ScenarioReport}
            Dim page As New Global.Aegis.ReportPage()
            page.Add(New Global.Aegis.TextItem() With {.Text = "Scenario report", .Location = New Point(50, 50), .Size = New Size(300, 40)})
            report.Add(page)
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ps")
            Try
                Using editor As New Global.Aegis.ReportEditor(settings, settings.ActiveProject.ActiveScenario, Nothing, Nothing, report, Nothing)
                    editor.Show()
                    Application.DoEvents()
                    Dim pageEditor = DirectCast(editor.Controls.Find("ClientPanel1", True).Single(), Control).Controls.OfType(Of Global.Aegis.ReportPageEditor)().Single()

                    ' The document the editor's preview and print buttons hand on (print_document_builder).
                    Dim document = DirectCast(GetType(Global.Aegis.ReportEditor).GetMethod("print_document_builder", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor, Nothing), PrintDocument)
                    Dim preview As New PreviewPrintController()
                    document.PrintController = preview
                    document.Print()
                    Dim image = DirectCast(preview.GetPreviewPageInfo().Single().Image, Bitmap)
                    Assert.True(Enumerable.Range(50, 300).Any(Function(x) Enumerable.Range(50, 40).Any(Function(y) image.GetPixel(x, y).R < 128)))

                    document.PrintController = New StandardPrintController()
                    document.PrinterSettings.PrintToFile = True
                    document.PrinterSettings.PrintFileName = file
                    document.Print()
                    Assert.True(New FileInfo(file).Length > 0)
                End Using
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
