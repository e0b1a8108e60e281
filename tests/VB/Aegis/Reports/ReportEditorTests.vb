Imports System.IO
Imports System.Reflection

Namespace Aegis.Reports

    ''' <summary>
    ''' A new scenario report from the ribbon gallery's "New" (Main.ScenariosBlastsAndGalleries.vb, On_ReportNewOrEditInvoked with no template): the
    ''' editor opens on its one blank page, its preview opens and the preview's print button prints the report, through the
    ''' print dialog, to the default printer. That is a CUPS PDF queue (Mono finds printers through CUPS; CI installs and starts one), which
    ''' writes a PDF file into the printing user's PDF folder.
    ''' </summary>
    Public Class ReportEditorTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        ''' <summary>The PDF files the queue wrote since the given time (in the home folder the system gives the user, or for no user).</summary>
        Private Shared Function PdfsSince(start As DateTime) As IEnumerable(Of String)
            Dim home = File.ReadAllLines("/etc/passwd").Select(Function(line) line.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5)
            Return {Path.Combine(home, "PDF"), "/var/spool/cups-pdf/ANONYMOUS"}.Where(AddressOf Directory.Exists).
                SelectMany(Function(folder) Directory.GetFiles(folder, "*.pdf")).Where(Function(f) File.GetLastWriteTime(f) >= start)
        End Function

        <Fact>
        Public Sub NewReportOpensOnABlankPagePreviewsAndPrintsToThePdfQueue()
            Dim start = DateTime.Now.AddSeconds(-1)
            Dim pages = -1
            Using window As New MainWindow.RibbonWindow()
                ModalDialogs.Answer(Function(f) TypeOf f Is Global.Aegis.ReportEditor,
                                    Sub(editor)
                                        pages = DirectCast(editor, Global.Aegis.ReportEditor).CurrentReport.Count
                                        ModalDialogs.Answer(Function(f) TypeOf f Is PrintPreviewDialog,
                                                            Sub(preview)
                                                                ' The print dialog the preview's print button opens: printed on its default printer.
                                                                ModalDialogs.Answer(Function(f) TypeOf ModalDialogs.DialogOf(f) Is PrintDialog,
                                                                                    Sub(f) GetType(PrintDialog).GetMethod("OnClickOkButton", Flags).Invoke(ModalDialogs.DialogOf(f), {f, EventArgs.Empty}))
                                                                ' The user sees the page drawn before printing it.
                                                                DirectCast(preview, PrintPreviewDialog).PrintPreviewControl.Refresh()
                                                                Dim bar = preview.Controls.OfType(Of ToolBar)().Single()
                                                                Dim print = bar.Buttons.Cast(Of ToolBarButton)().First(Function(b) b.ToolTipText = "Print")
                                                                GetType(ToolBar).GetMethod("OnButtonClick", Flags).Invoke(bar, {New ToolBarButtonClickEventArgs(print)})
                                                                preview.Close()
                                                            End Sub)
                                        editor.GetType().GetMethod("print_preview", Flags).Invoke(editor, {editor, EventArgs.Empty})
                                        editor.Close()
                                    End Sub)
                Dim args As New Global.Aegis.ReportGalleryBuilder2.ReportNewOrEditEventArgs(Nothing, Global.Aegis.Report.ReportType.ScenarioReport, Nothing)
                GetType(Global.Aegis.Main).GetMethod("On_ReportNewOrEditInvoked", Flags).Invoke(window.Main, {window.Main, args})
            End Using
            Assert.Equal(1, pages)
            Assert.True(Threading.SpinWait.SpinUntil(Function() PdfsSince(start).Any(), 60000))
        End Sub

        ''' <summary>Export all templates (Main.EmailPrintAndSettingsBackup.vb, the application menu) of a project never saved offers the folder to export to.</summary>
        <Fact>
        Public Sub ExportOfAllTemplatesOfAnUnsavedProjectAsksForItsFolder()
            Dim asked = False
            Using window As New MainWindow.RibbonWindow()
                ModalDialogs.Answer(Function(f) f.GetType().GetField("owner", Flags)?.GetValue(f).GetType() Is GetType(FolderBrowserDialog),
                                    Sub(dialog)
                                        asked = True
                                        dialog.DialogResult = DialogResult.Cancel
                                    End Sub)
                GetType(Global.Aegis.Main).GetMethod("ExportAllTemplates", Flags).Invoke(window.Main, Nothing)
            End Using
            Assert.True(asked)
        End Sub

        ''' <summary>The page browser of the editor (ReportEditor.PageEditorAndGallery.vb) lays out a report of many pages, as a ring set's report has a page a ring.</summary>
        <Fact>
        Public Sub PageBrowserLaysOutAReportOfManyPages()
            Dim report As New Global.Aegis.Report()
            For i = 1 To 60
                report.Add(New Global.Aegis.ReportPage())
            Next
            Using browser As New Global.Aegis.ReportPageBrowser() With {.Size = New Size(200, 600)}
                browser.Document = New Global.Aegis.ReportPrintDocument(report)
                Assert.Same(report(0), browser.SelectedPage)
            End Using
        End Sub

        ''' <summary>The preview of a new scenario template (the editor's preview button) is of the scenario the editor was opened on.</summary>
        <Fact>
        Public Sub TemplatePreviewIsOfTheScenarioTheEditorWasOpenedOn()
            Dim previewed As Global.Aegis.Scenario = Nothing
            Using window As New MainWindow.RibbonWindow()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                ReportTemplateJobsTests.InEditor(Sub() ReportTemplateJobsTests.NewTemplate(window).RaiseClick(),
                                                 Sub(editor)
                                                     ModalDialogs.Answer(Function(f) TypeOf f Is PrintPreviewDialog,
                                                                         Sub(preview)
                                                                             previewed = DirectCast(DirectCast(preview, PrintPreviewDialog).Document, Global.Aegis.ReportPrintDocument).Report(0).Scenario
                                                                             preview.Close()
                                                                         End Sub)
                                                     ReportTemplateJobsTests.EditorItem(editor, "btn_print_preview").RaiseClick()
                                                 End Sub)
                Assert.NotNull(scenario)
                Assert.Same(scenario, previewed)
            End Using
        End Sub

    End Class

End Namespace
