Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The blast tab's jobs from its commands: a blast created, the active blast picked.</summary>
    Public Class BlastTabTests

        <Fact>
        Public Sub CreateBlastOpensOnANewBlastMadeActive()
            Using window As New RibbonWindow()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                Dim before = scenario.Blasts.Count
                window.Click(Of Global.Aegis.CreateBlastForm2)("ButtonItem3")
                Assert.Equal(before + 1, scenario.Blasts.Count)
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
                Assert.Equal({"B1", "B2"}, blasts.Items.Cast(Of DevComponents.Editors.ComboItem)().Select(Function(i) i.Text).ToArray())
                blasts.SelectedIndex = 1
                Assert.Same(scenario.Blasts(1), scenario.ActiveBlast)
            End Using
        End Sub

    End Class

End Namespace
