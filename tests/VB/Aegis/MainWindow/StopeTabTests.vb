Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The ring design tab's jobs from its commands: the ring set and its rings listed, a ring set created, loading rules.</summary>
    Public Class StopeTabTests

        <Fact>
        Public Sub RingCombosListTheActiveRingSetAndItsRingsWithTheActiveRingPicked()
            Using window As New RibbonWindow()
                Dim ringSets = window.Item(Of ComboBoxItem)("ringSetComboBox")
                Assert.Same(window.RingSet, DirectCast(ringSets.SelectedItem, DevComponents.Editors.ComboItem).Tag)
                Dim rings = window.Item(Of ComboBoxItem)("ringComboBox")
                Assert.Equal({"R1", "R2"}, rings.Items.Cast(Of DevComponents.Editors.ComboItem)().Select(Function(i) i.Text).ToArray())
                Assert.Equal("R1", DirectCast(rings.SelectedItem, DevComponents.Editors.ComboItem).Text)
            End Using
        End Sub

        <Fact>
        Public Sub RingPickedInTheRingComboBecomesTheActiveRing()
            Using window As New RibbonWindow()
                Dim rings = window.Item(Of ComboBoxItem)("ringComboBox")
                rings.SelectedItem = rings.Items.Cast(Of DevComponents.Editors.ComboItem)().Single(Function(i) i.Text = "R2")
                Application.DoEvents()
                Assert.Same(window.RingSet.RingEntities(1), window.RingSet.SelectedRing)
            End Using
        End Sub

        <Fact>
        Public Sub CreateRingSetOpensItsWindowWithTheDatabasesDrillRigs()
            Using window As New RibbonWindow()
                window.Settings.DefaultProject.StopeLayoutParameters = New Global.UUBase.RingGeneration.StopeLayoutParameters() With {.DrillRig = window.Rig}
                Dim form = window.Click(Of Global.Aegis.CreateRingSet5)("createRingSetButton")
                Dim rigs = RibbonWindow.Inner(Of Global.CalteNor.DrillRigComboBox)(form)
                Assert.Contains(rigs.Drills, Function(d) d.UniqueID = window.Rig.UniqueID)
            End Using
        End Sub

        <Fact>
        Public Sub LoadingRulesOpenOnTheActiveRingsParameters()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.ChangeLoadingParameters)("chargeParameters2Button")
                Dim rules = RibbonWindow.Inner(Of Global.Aegis.IndeterminateLoadingParametersControl)(form)
                Assert.Same(window.RingSet.RingEntities(0).LoadingParameters, rules.SelectedLoadingParameters.Single())
                Assert.True(rules.Enabled)
            End Using
        End Sub

    End Class

End Namespace
