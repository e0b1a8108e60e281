Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The blast tab's jobs from its commands: a blast created and edited, the active blast picked, the blasts managed.</summary>
    Public Class BlastTabTests

        <Fact>
        Public Sub CreateBlastOpensOnANewBlastMadeActive()
            Using window As New RibbonWindow()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                ' Counted before the click so the assert is independent of how many blasts the
                ' project starts with.
                Dim before = scenario.Blasts.Count
                window.Click(Of Global.Aegis.CreateBlastForm2)("ButtonItem3")
                Assert.Equal(before + 1, scenario.Blasts.Count)
                ' The new blast is appended and made active in one step.
                Assert.Same(scenario.Blasts.Last(), scenario.ActiveBlast)
            End Using
        End Sub

        <Fact>
        Public Sub BlastComboListsTheScenariosBlastsAndPicksOne()
            Using window As New RibbonWindow()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                scenario.Blasts.Add(New Global.Aegis.Blast("B1"))
                scenario.Blasts.Add(New Global.Aegis.Blast("B2"))
                Dim blasts = window.Item(Of ComboBoxItem)("ActiveBlastComboBox")
                ' The combo lists the scenario's blasts in order, shown by name.
                Assert.Equal({"B1", "B2"}, blasts.Items.Cast(Of DevComponents.Editors.ComboItem)().Select(Function(i) i.Text).ToArray())
                ' Setting the index alone, with no click, must change the active blast.
                blasts.SelectedIndex = 1
                Assert.Same(scenario.Blasts(1), scenario.ActiveBlast)
            End Using
        End Sub

        <Fact>
        Public Sub NewBlastOfANewProjectOpensForEditingWithTheProjectsSequencingAndTiming()
            Using window As New RibbonWindow()
                ' A default project starts with no blasts, so Single below proves the button added
                ' exactly one.
                window.Settings.ActiveProject = window.Settings.CreateDefaultProject()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                window.Item(Of ButtonItem)("Blast_AddNewBlastButton").RaiseClick()
                Dim blast = scenario.Blasts.Single()
                Assert.Same(blast, scenario.ActiveBlast)
                ' The edit button opens the editor on the blast just made active.
                Dim form = window.Click(Of Global.Aegis.CreateBlastForm2)("Blast_EditActiveButton")
                Assert.True(form.Visible)
                Assert.NotNull(blast.TimingParameters)
            End Using
        End Sub

        <Fact>
        Public Sub ManageBlastsOpensOnTheScenariosBlastsAndRingSetAndItsViewSettings()
            Using window As New RibbonWindow()
                window.Settings.ActiveProject.ActiveScenario.Blasts.Add(New Global.Aegis.Blast("B1"))
                Dim form = window.Click(Of Global.Aegis.BlastManagementForm)("btn_manage_blasts")
                ' The tree sits inside a BlastColorTreeControl inside the form, hence the nested
                ' search.
                Dim tree = RibbonWindow.Inner(Of DevComponents.AdvTree.AdvTree)(RibbonWindow.Inner(Of Global.Aegis.BlastColorTreeControl)(form))
                Assert.True(form.Visible)
                ' Under the first node, the blast comes before the ring set, Stope 1.
                Assert.Equal({"B1", "Stope 1"}, tree.Nodes(0).Nodes.Cast(Of DevComponents.AdvTree.Node)().Select(Function(n) n.Text))
                ' The view settings button belongs to the form's own ribbon bar, not the main
                ' ribbon.
                DirectCast(form.Controls.Find("rc_calculators", True).Single(), RibbonBar).Items("btn_rs_view_settings").RaiseClick()
                Assert.True(Application.OpenForms.OfType(Of Global.Aegis.BlastManagementSettingsForm)().Single().Visible)
            End Using
        End Sub

    End Class

End Namespace
