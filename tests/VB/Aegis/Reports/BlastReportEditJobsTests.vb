Imports DevComponents.DotNetBar

Namespace Aegis.Reports

    ''' <summary>
    ''' A blast report template made in the blast tab's report gallery (Blast_AddReportActiveButton) and saved; picked in
    ''' the gallery it adds a report to the active blast and opens it, where a text is added and saved into the blast's own
    ''' report.
    ''' </summary>
    Public Class BlastReportEditJobsTests

        <Fact>
        Public Sub AnEditedBlastReportIsSavedInTheBlastNotInTheProject()
            Using window As New MainWindow.RibbonWindow()
                ' The window's galleries make the templates' folders.
                Dim before = IO.Directory.GetFiles(Global.Aegis.ProjectConstants.BlastReportPath)
                Try
                    Dim project = window.Settings.ActiveProject
                    window.Item(Of ButtonItem)("Blast_AddNewBlastButton").RaiseClick()
                    Dim blast = project.ActiveScenario.ActiveBlast
                    Dim projectReports = project.BinaryReports.Count
                    ReportTemplateJobsTests.InEditor(Sub() ReportTemplateJobsTests.NewTemplate(window, "Blast_AddReportActiveButton").RaiseClick(),
                                                     Sub(editor)
                                                         ReportTemplateJobsTests.Place(editor, "mi_item_text", New Point(50, 300))
                                                         ReportTemplateJobsTests.SaveAs(editor, "Blast sheet")
                                                     End Sub)

                    ReportTemplateJobsTests.InEditor(Sub() ReportTemplateJobsTests.OpenGallery(window, "Blast_AddReportActiveButton").Single(Function(b) b.Text = "Blast sheet").RaiseClick(),
                                                     Sub(editor)
                                                         ReportTemplateJobsTests.Place(editor, "mi_item_text", New Point(400, 300))
                                                         ReportTemplateJobsTests.EditorItem(editor, "btn_save").RaiseClick()
                                                     End Sub)
                    Assert.Equal({"TextItem", "TextItem"}, ReportTemplateJobsTests.Items(blast.BinaryReports.Single()))
                    Assert.Equal(projectReports, project.BinaryReports.Count)
                Finally
                    ReportTemplateJobsTests.DeleteTemplatesSince(before, Global.Aegis.ProjectConstants.BlastReportPath)
                End Try
            End Using
        End Sub

    End Class

End Namespace
