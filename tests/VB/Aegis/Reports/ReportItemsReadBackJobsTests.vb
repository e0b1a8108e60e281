Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Reflection
Imports DevComponents.DotNetBar

Namespace Aegis.Reports

    ''' <summary>
    ''' A scenario template made in the gallery's New with the items the report editor's menus insert (each table given a
    ''' column as its collection editor's Add makes one), saved, then picked in the gallery: the scenario's report reads each
    ''' item back. A double click on the report's row recovers its template, under the new name the rename dialog offers
    ''' (one of its name exists), with the report's page once.
    ''' </summary>
    Public Class ReportItemsReadBackJobsTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

        ''' <summary>The editor's menu entries for the items whose classes read themselves back, each read path once.</summary>
        Private Shared ReadOnly Menus As String() = {
            "mi_scenario_properties", "mi_blast_properties", "mi_scenario_blast_summary", "mi_ringset_properties", "mi_ring_properties",
            "mi_ring_table", "mi_scenario_ringset_summary", "mi_project_comparison", "mi_project_legend", "mi_ring_diameter",
            "mi_project_reference_line", "mi_ringset_hole_table", "mi_ring_block_model_evaluation_results", "MenuItem6",
            "MenuItem7", "btn_detonator_by_leg_length_and_delay_ring"}

        ''' <summary>Adds a column to the table as its collection editor's Add does: one of the type the editor makes.</summary>
        Private Shared Sub AddColumn(table As Global.Aegis.CustomTableItem)
            Dim columns = TypeDescriptor.GetProperties(table).Cast(Of PropertyDescriptor)().Single(Function(p) p.Name = "Columns" OrElse p.Name = "Rows")
            Dim editor = columns.GetEditor(GetType(UITypeEditor))
            Dim made = DirectCast(editor.GetType().GetMethod("CreateNewItemTypes", Flags).Invoke(editor, Nothing), Type())(0)
            DirectCast(columns.GetValue(table), IList).Add(Activator.CreateInstance(made))
        End Sub

        <Fact>
        Public Sub TheEditorsItemsAreReadBackFromTheirTemplateAndTheReportRecoversItOnce()
            IO.Directory.CreateDirectory(Global.Aegis.ProjectConstants.ScenarioReportPath) ' the galleries make it once a main window is open
            Dim before = IO.Directory.GetFiles(Global.Aegis.ProjectConstants.ScenarioReportPath)
            Try
                Using window As New MainWindow.RibbonWindow()
                    Dim scenario = window.Settings.ActiveProject.ActiveScenario
                    Dim placed As String() = Nothing
                    ReportTemplateJobsTests.InEditor(
                        Sub() ReportTemplateJobsTests.NewTemplate(window).RaiseClick(),
                        Sub(editor)
                            For i = 0 To Menus.Length - 1
                                ReportTemplateJobsTests.Place(editor, Menus(i), New Point(20 + (i Mod 5) * 110, 20 + (i \ 5) * 110))
                            Next
                            ReportTemplateJobsTests.Place(editor, "mi_item_dimension", New Point(50, 600), New Point(300, 600))
                            Dim page = MainWindow.RibbonWindow.Inner(Of Global.Aegis.ReportPageEditor)(editor).Page
                            For Each table In page.OfType(Of Global.Aegis.CustomTableItem)()
                                AddColumn(table)
                            Next
                            placed = page.Select(Function(item) item.GetType().Name).ToArray()
                            ReportTemplateJobsTests.SaveAs(editor, "Items sheet")
                        End Sub)

                    ' Picked in the gallery, the template is read back into the scenario's report, item for item.
                    ReportTemplateJobsTests.InEditor(Sub() ReportTemplateJobsTests.OpenGallery(window).Single(Function(b) b.Text = "Items sheet").RaiseClick(), Sub(editor) Return)
                    Assert.Equal(placed, ReportTemplateJobsTests.Items(scenario.BinaryReports.Single()))

                    ' The report's row, double clicked, recovers the template; the rename dialog's name is taken.
                    Dim row = ReportTemplateJobsTests.ReportRow(window, "Items sheet")
                    ModalDialogs.Answer(Function(f) TypeOf f Is Global.Aegis.IdAndDescriptionDialog2, Sub(dialog) DirectCast(dialog.Controls.Find("okButton", True).Single(), ButtonX).PerformClick())
                    ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message) message.Close())
                    GetType(Control).GetMethod("OnMouseDoubleClick", Flags).Invoke(row.Tree, {New MouseEventArgs(MouseButtons.Left, 2, 30, row.Y, 0)})
                    Dim recovered = ReportTemplateJobsTests.OpenGallery(window).Single(Function(b) b.Text = "Items sheet (2)")
                    Assert.Equal(placed, DirectCast(recovered.Tag, Tuple(Of Global.Aegis.Report, Object)).Item1.SelectMany(Function(p) p).Select(Function(item) item.GetType().Name))
                End Using
            Finally
                ReportTemplateJobsTests.DeleteTemplatesSince(before)
            End Try
        End Sub

    End Class

End Namespace
