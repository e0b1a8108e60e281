Imports System.Reflection
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Namespace Aegis.Reports

    ''' <summary>
    ''' A scenario report template made in the ribbon's scenario report gallery (its New opens the report editor), its
    ''' items picked from the editor's menus and placed by a click on the page, saved under a name typed; picked in the
    ''' gallery it adds a report to the scenario and opens it, where it is edited and saved; the project tree shows the
    ''' report and its row's Delete removes it. (A double click on the row runs the row's first action, whose hidden name
    ''' equals the double click's empty one, instead of opening the report.)
    ''' </summary>
    Public Class ReportTemplateJobsTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

        ''' <summary>The scenario report gallery (or the one on the button named) opened: its entries as its drop-down lists them.</summary>
        Friend Shared Function OpenGallery(window As MainWindow.RibbonWindow, Optional name As String = "addScenarioReportButton") As List(Of ButtonItem)
            Dim button = window.Item(Of ButtonItem)(name)
            DirectCast(GetType(ButtonItem).GetField("PopupOpen", Flags).GetValue(button), EventHandler).Invoke(button, EventArgs.Empty)
            Return button.SubItems.OfType(Of ButtonItem)().ToList()
        End Function

        ''' <summary>The gallery's New entry (the one without a template).</summary>
        Friend Shared Function NewTemplate(window As MainWindow.RibbonWindow, Optional name As String = "addScenarioReportButton") As ButtonItem
            Return OpenGallery(window, name).Single(Function(b) TypeOf b.Tag Is Tuple(Of Global.Aegis.Report, Object) AndAlso DirectCast(b.Tag, Tuple(Of Global.Aegis.Report, Object)).Item1 Is Nothing)
        End Function

        ''' <summary>Saves the template in the editor under the name typed in the dialog its Save opens.</summary>
        Friend Shared Sub SaveAs(editor As Form, name As String)
            ModalDialogs.Answer(Function(f) TypeOf f Is Global.Aegis.IdAndDescriptionDialog2,
                                Sub(dialog)
                                    MainWindow.RingSetCreationTests.TypeInto(dialog.Controls.Find("idStromaTextbox", True).Single(), name)
                                    DirectCast(dialog.Controls.Find("okButton", True).Single(), ButtonX).PerformClick()
                                End Sub)
            EditorItem(editor, "btn_save").RaiseClick()
        End Sub

        Friend Shared Function EditorItem(editor As Form, name As String) As ButtonItem
            Return DirectCast(editor.GetType().GetProperty(name, Flags).GetValue(editor), ButtonItem)
        End Function

        ''' <summary>Picks an item from the editor's menu and clicks the page where it goes (a line's points one after another).</summary>
        Friend Shared Sub Place(editor As Form, menuItem As String, ParamArray at As Point())
            EditorItem(editor, menuItem).RaiseClick()
            Dim page = MainWindow.RibbonWindow.Inner(Of Global.Aegis.ReportPageEditor)(editor)
            For Each point In at
                Dim click As New MouseEventArgs(MouseButtons.Left, 1, point.X, point.Y, 0)
                GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(page, {click})
                GetType(Control).GetMethod("OnMouseUp", Flags).Invoke(page, {click})
            Next
        End Sub

        ''' <summary>The items of the report's pages, as the scenario keeps it.</summary>
        Friend Shared Function Items(report As Global.Aegis.BinaryReport) As String()
            Using pages = report.RehydrateReport()
                Return pages.SelectMany(Function(p) p).Select(Function(i) i.GetType().Name).ToArray()
            End Using
        End Function

        ''' <summary>Deletes the scenario templates (or those in the folder given) saved since the folder held the files given.</summary>
        Friend Shared Sub DeleteTemplatesSince(before As String(), Optional folder As String = Nothing)
            For Each file In IO.Directory.GetFiles(If(folder, Global.Aegis.ProjectConstants.ScenarioReportPath)).Except(before)
                IO.File.Delete(file)
            Next
        End Sub

        ''' <summary>The project tree, brought up to date, and a height within the row of the report named.</summary>
        Friend Shared Function ReportRow(window As MainWindow.RibbonWindow, name As String) As (Tree As AdvTree, Y As Integer)
            Application.RaiseIdle(EventArgs.Empty)
            Dim tree = MainWindow.RibbonWindow.Inner(Of AdvTree)(window.Main.Controls.Find("ProjectTreeControl", True).Single())
            Return (tree, Costs.CostModelManagerJobsTests.RowY(tree, Project.ProjectFilesJobsTests.Rows(tree.Nodes).Single(Function(n) n.Text = name)))
        End Function

        ''' <summary>Runs the command, answering the report editor it opens with the edit given, then closing it.</summary>
        Friend Shared Sub InEditor(command As Action, edit As Action(Of Form))
            ModalDialogs.Answer(Function(f) TypeOf f Is Global.Aegis.ReportEditor,
                                Sub(editor)
                                    edit(editor)
                                    editor.Close()
                                End Sub)
            command()
        End Sub

        <Fact>
        Public Sub ATemplateMadeInTheGalleryAddsAReportThatIsEditedAndDeletedFromTheTree()
            IO.Directory.CreateDirectory(Global.Aegis.ProjectConstants.ScenarioReportPath) ' the galleries make it once a main window is open
            Dim before = IO.Directory.GetFiles(Global.Aegis.ProjectConstants.ScenarioReportPath)
            Try
                ' Deleting a report is refused in read-only mode, which a designer licence lifts (held in the test, not made by the start).
                Using window As New MainWindow.RibbonWindow(New Global.UUBase.Licensing.Entities.AegisLicense() With {.CurrentDesignerLicense = New Global.UUBase.Licensing.Entities.AegisLicense.DesignerOptions() With {.Basic = True}})
                    Dim scenario = window.Settings.ActiveProject.ActiveScenario
                    Dim saveBefore = True, saveAfter = False
                    InEditor(Sub() NewTemplate(window).RaiseClick(),
                             Sub(editor)
                                 saveBefore = EditorItem(editor, "btn_save").Enabled
                                 Place(editor, "mi_scenario_explosive_table", New Point(50, 50))
                                 Place(editor, "mi_item_text", New Point(50, 300))
                                 saveAfter = EditorItem(editor, "btn_save").Enabled
                                 SaveAs(editor, "Stope sheet")
                             End Sub)
                    Assert.Equal({False, True}, {saveBefore, saveAfter})

                    ' Picked in the gallery, the template makes the scenario's report and opens it, where a text is added and saved.
                    InEditor(Sub() OpenGallery(window).Single(Function(b) b.Text = "Stope sheet").RaiseClick(),
                             Sub(editor)
                                 Place(editor, "mi_item_text", New Point(400, 300))
                                 EditorItem(editor, "btn_save").RaiseClick()
                             End Sub)
                    Assert.Equal({"ProjectTableItem", "TextItem", "TextItem"}, Items(scenario.BinaryReports.Single()))

                    ' The project tree shows it under the scenario.
                    Dim row = ReportRow(window, "Stope sheet")

                    ' Its row's Delete takes it out of the scenario.
                    GetType(Control).GetMethod("OnMouseUp", Flags).Invoke(row.Tree, {New MouseEventArgs(MouseButtons.Right, 1, 30, row.Y, 0)})
                    DirectCast(row.Tree.ContextMenuBar.Items(0), ButtonItem).SubItems.OfType(Of ButtonItem)().Single(Function(i) i.Text = "Delete").RaiseClick()
                    Assert.Empty(scenario.BinaryReports)
                End Using
            Finally
                DeleteTemplatesSince(before)
            End Try
        End Sub

    End Class

End Namespace
