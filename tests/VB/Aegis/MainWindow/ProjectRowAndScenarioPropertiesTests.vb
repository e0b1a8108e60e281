Imports System.Reflection
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid

Namespace Aegis.MainWindow

    ''' <summary>
    ''' The project tree of the main window on a new project made through the application menu, and the scenario's
    ''' properties window that a double click on the scenario's Comments row opens: values typed, OK or Cancel pressed.
    ''' </summary>
    Public Class ProjectRowAndScenarioPropertiesTests
        Implements IDisposable

        ''' <summary>
        ''' A new folder under the temp path for each test instance, named by a GUID in "N" format
        ''' (32 hex digits, no dashes), so tests never share a project location; Dispose deletes it
        ''' with everything the project wrote there.
        ''' </summary>
        Private ReadOnly _folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Private ReadOnly _settings As New Global.Aegis.GlobalSettings()
        ''' <summary>
        ''' The main window is built on the same settings object, so _settings.ActiveProject is the
        ''' project whose rows the tree shows.
        ''' </summary>
        Private ReadOnly _main As New Global.Aegis.Main(_settings)

        Public Sub New()
            ' Set before the project is made, so the untouched scenario's ID is "Scenario", as the
            ' refusal and cancel tests expect.
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
            IO.Directory.CreateDirectory(_folder)
            MainWindowJobsTests.ShowAsStarted(_main, _settings)
            RibbonWindow.ItemOf(Of ButtonItem)(_main, "newProjectMainMenuItem").RaiseClick()
            ' Lets the menu click's handler open the project window before it is looked up; Single
            ' fails if none or more than one is open.
            Application.DoEvents()
            Dim project = Application.OpenForms.OfType(Of Global.Aegis.ProjectForm5)().Single()
            project.Controls.Find("ProjectNameTextBox", True).Single().Text = "Stope test"
            project.Controls.Find("LocationTextbox", True).Single().Text = _folder
            ' OK makes the project "Stope test" in the temp folder; the tree test reads that name
            ' back as the root row's text.
            DirectCast(project.Controls.Find("OkButton", True).Single(), Button).PerformClick()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closes every other open form, then the main window, so no window is left over for
            ' the next test's OpenForms lookups.
            RibbonWindow.Close(_main)
            IO.Directory.Delete(_folder, True)
        End Sub

        Private Function Tree() As Global.ProjectTree.CustomTree
            ' The first CustomTree found depth-first inside the tree control.
            Return RibbonWindow.Inner(Of Global.ProjectTree.CustomTree)(_main.Controls.Find("ProjectTreeControl", True).Single())
        End Function

        ''' <summary>
        ''' The scenario's properties window, opened by a double click on the scenario's Comments row of the tree, with the
        ''' name and comment typed.
        ''' </summary>
        Private Function ScenarioProperties(scenario As Global.Aegis.Scenario, name As String, comment As String) As Global.Aegis.ScenarioProperties2
            Dim tree = Me.Tree()
            ' Walks every row through the shared Rows helper and takes the one Comments row
            ' attached to this scenario; Single throws if there are none or several.
            Dim row = Global.Tests.Aegis.Project.ProjectFilesJobsTests.Rows(tree.Nodes).OfType(Of Global.ProjectTree.ProjectTreeRow)().Single(
                Function(r) TypeOf r.ProjectNode Is Global.Aegis.CommentsNode AndAlso DirectCast(r.ProjectNode, Global.Aegis.CommentsNode).AttachedObject Is scenario)
            ' The row must be scrolled into view to have a position for the hit test below.
            row.EnsureVisible()
            ' Scans down the tree's height at x = 30 for the first y that GetNodeAt maps to the
            ' row; First throws if the row is never hit at that x.
            Dim y = Enumerable.Range(0, tree.Height).First(Function(v) tree.GetNodeAt(30, v) Is row)
            ' OnMouseDoubleClick is protected, so it is invoked by reflection: the tree's handler
            ' runs as on a left double click (click count 2) at (30, y).
            GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, {New MouseEventArgs(MouseButtons.Left, 2, 30, y, 0)})
            Application.DoEvents()
            ' The double click must have opened exactly one properties window.
            Dim window = Application.OpenForms.OfType(Of Global.Aegis.ScenarioProperties2)().Single()
            Type(window, "txt_scenario_name", name)
            Type(window, "txtb_description", comment)
            Return window
        End Function

        ''' <summary>
        ''' Sets the Text of the one control with that name anywhere in the window.
        ''' </summary>
        Private Shared Sub Type(window As Form, box As String, text As String)
            window.Controls.Find(box, True).Single().Text = text
        End Sub

        Private Shared Sub Press(window As Form, button As String)
            DirectCast(window.Controls.Find(button, True).Single(), Button).PerformClick()
            ' Lets what the click causes, such as closing or a message, run before the caller
            ' asserts.
            Application.DoEvents()
        End Sub

        <Fact>
        Public Sub TreeShowsTheNewProjectsRowAboveItsContents()
            Dim rows = Tree().Nodes.Cast(Of Global.ProjectTree.ProjectTreeRow)().ToList()
            ' Exactly one top-level row is expected, and it must hold the active project itself.
            Dim projectNode = DirectCast(rows.Single().ProjectNode, Global.Aegis.ProjectNode)
            Assert.Same(_settings.ActiveProject, projectNode.Project)
            Assert.Equal("Stope test", rows.Single().Text)
            ' At least one child row of the project is a scenario.
            Assert.Contains(rows.Single().Nodes.Cast(Of Global.ProjectTree.ProjectTreeRow)(), Function(r) TypeOf r.ProjectNode Is Global.Aegis.ScenarioNode)
        End Sub

        <Fact>
        Public Sub ScenarioPropertiesKeepTheNameCommentAndVariableTypedOnOk()
            Dim scenario = _settings.ActiveProject.ActiveScenario
            Dim window = ScenarioProperties(scenario, "Stope 2", "Blasted in May")
            Dim variables = DirectCast(window.Controls.Find("CustomVariablesControl", True).Single(), Global.Aegis.CustomVariablesControl)
            ' The bar's AddRowButton adds one empty row; Rows.Single then checks that exactly one
            ' exists.
            DirectCast(variables.Controls.Find("Bar1", True).Single(), Bar).Items("AddRowButton").RaiseClick()
            Dim row = DirectCast(RibbonWindow.Inner(Of SuperGridControl)(variables).PrimaryGrid.Rows.Single(), GridRow)
            For Each typed In {("mColumnName", "Level"), ("mColumnValue", "1040")}
                Dim cell = row.Cells(typed.Item1)
                ' BeginEdit must succeed for EditControl to exist; the text goes into it and
                ' EndEdit commits it to the cell.
                Assert.True(cell.BeginEdit(True))
                DirectCast(cell.EditControl, Control).Text = typed.Item2
                cell.EndEdit()
            Next
            Press(window, "btn_ok")
            Assert.True(window.IsDisposed)
            ' OK edits the scenario in place: the same object stays active.
            Assert.Same(scenario, _settings.ActiveProject.ActiveScenario)
            Assert.Equal("Stope 2", scenario.ID)
            ' Mono's rich text box ends the text with the paragraph end of the RTF that the box writes back to itself.
            Assert.Equal("Blasted in May", scenario.Comments.TrimEnd())
            ' Tuples compare by value, so the variables must be exactly one pair, ("Level",
            ' "1040").
            Assert.Equal({("Level", "1040")}, scenario.Variables.Select(Function(v) (v.Name, v.Value)))
        End Sub

        <Fact>
        Public Sub ScenarioPropertiesRefuseAnEmptyName()
            Dim scenario = _settings.ActiveProject.ActiveScenario
            Dim window = ScenarioProperties(scenario, "", "Blasted in May")
            Dim refused As Form = Nothing
            ' While the Using block is open, any form whose type name is MessageBoxForm is
            ' recorded and closed, so the modal message raised by OK does not block the test.
            Using ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message)
                                                                                          refused = message
                                                                                          message.Close()
                                                                                      End Sub)
                Press(window, "btn_ok")
            End Using
            Assert.NotNull(refused)
            ' A refused OK leaves the window open and the scenario's ID unchanged.
            Assert.False(window.IsDisposed)
            Assert.Equal("Scenario", scenario.ID)
            ' Typed again, the name is taken.
            Type(window, "txt_scenario_name", "Stope 2")
            Press(window, "btn_ok")
            Assert.True(window.IsDisposed)
            Assert.Equal("Stope 2", scenario.ID)
        End Sub

        <Fact>
        Public Sub ScenarioPropertiesCancelClosesAndKeepsTheScenario()
            Dim scenario = _settings.ActiveProject.ActiveScenario
            Dim window = ScenarioProperties(scenario, "Stope 2", "Blasted in May")
            ' The typed name and comment are edits: Cancel asks whether to discard them, and Yes does.
            Dim asked As Form = Nothing
            Using ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message)
                                                                                          asked = message
                                                                                          ' Answers the question with the button whose text
                                                                                          ' contains "Yes".
                                                                                          message.Controls.OfType(Of Button)().Single(Function(b) b.Text.Contains("Yes")).PerformClick()
                                                                                      End Sub)
                Press(window, "btn_cancel")
            End Using
            Assert.NotNull(asked)
            Assert.True(window.IsDisposed)
            Assert.Equal("Scenario", scenario.ID)
            ' The comment typed before Cancel never reached the scenario.
            Assert.True(String.IsNullOrEmpty(scenario.Comments))
        End Sub

    End Class

End Namespace
