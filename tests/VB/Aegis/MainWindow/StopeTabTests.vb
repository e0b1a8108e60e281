Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The ring design tab's jobs from its commands: the ring set and its rings listed, a ring set created, loading rules.</summary>
    Public Class StopeTabTests

        <Fact>
        Public Sub RingCombosListTheActiveRingSetAndItsRingsWithTheActiveRingPicked()
            Using window As New RibbonWindow()
                Dim ringSets = window.Item(Of ComboBoxItem)("ringSetComboBox")
                ' Each combo item carries its ring set in Tag, and the selected one must be the
                ' window's ring set object itself.
                Assert.Same(window.RingSet, DirectCast(ringSets.SelectedItem, DevComponents.Editors.ComboItem).Tag)
                Dim rings = window.Item(Of ComboBoxItem)("ringComboBox")
                ' The rings are listed by text in order, and R1, the first ring, is the one
                ' picked.
                Assert.Equal({"R1", "R2"}, rings.Items.Cast(Of DevComponents.Editors.ComboItem)().Select(Function(i) i.Text).ToArray())
                Assert.Equal("R1", DirectCast(rings.SelectedItem, DevComponents.Editors.ComboItem).Text)
            End Using
        End Sub

        <Fact>
        Public Sub RingPickedInTheRingComboBecomesTheActiveRing()
            Using window As New RibbonWindow()
                Dim rings = window.Item(Of ComboBoxItem)("ringComboBox")
                ' Single fails if R2 is missing or listed twice; setting SelectedItem raises the
                ' combo's change, and DoEvents lets its handling run before the check.
                rings.SelectedItem = rings.Items.Cast(Of DevComponents.Editors.ComboItem)().Single(Function(i) i.Text = "R2")
                Application.DoEvents()
                ' RingEntities(1) is the second ring, R2.
                Assert.Same(window.RingSet.RingEntities(1), window.RingSet.SelectedRing)
            End Using
        End Sub

        <Fact>
        Public Sub RingSetPickedInTheRingSetComboBecomesTheActiveRingSet()
            Using window As New RibbonWindow()
                Dim other As New Global.Aegis.RingSet("Stope 2", Global.Aegis.RingSet.SourceType.Generated)
                ' The new ring set is added straight to the scenario, and the combo must then list
                ' it (Single with Tag Is other) without the test refilling it.
                window.Settings.ActiveProject.ActiveScenario.RingSets.Add(other)
                Dim ringSets = window.Item(Of ComboBoxItem)("ringSetComboBox")
                ringSets.SelectedItem = ringSets.Items.Cast(Of DevComponents.Editors.ComboItem)().Single(Function(i) i.Tag Is other)
                Application.DoEvents()
                Assert.Same(other, window.Settings.ActiveProject.ActiveScenario.ActiveRingSet)
            End Using
        End Sub

        <Fact>
        Public Sub CreateRingSetOpensItsWindowWithTheDatabasesDrillRigs()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.CreateRingSet5)("createRingSetButton")
                ' The rig is picked in the window's list of the database's rigs; the hole parameters take it.
                Dim rigs = RibbonWindow.Inner(Of Global.CalteNor.DrillRigComboBox)(form)
                ' The rig list may hold Nothing entries, so those are skipped before UniqueID is
                ' compared.
                rigs.SelectedIndex = rigs.Drills.FindIndex(Function(d) d IsNot Nothing AndAlso d.UniqueID = window.Rig.UniqueID)
                ' Selecting the rig in the combo must carry it on to the hole parameters control.
                Assert.Equal(window.Rig.UniqueID, RibbonWindow.Inner(Of Global.Aegis.Views.Controls.HolesParametersControl)(form).Drill.UniqueID)
            End Using
        End Sub

        <Fact>
        Public Sub AdjacentRingsToleranceAndHoleScaleTypedAreKept()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.AdjacentRingsDisplayOptions)("AdjacentRingDisplaySettingsMenu")
                ' Find with True searches nested controls, and Single fails if the name is missing
                ' or repeated.
                RingSetCreationTests.TypeInto(form.Controls.Find("RingToleranceTextbox", True).Single(), "0.5")
                RingSetCreationTests.TypeInto(form.Controls.Find("HoleScaleTextbox", True).Single(), "3")
                DirectCast(form.Controls.Find("OkButton", True).Single(), Button).PerformClick()
                Assert.Equal(0.5, window.Settings.Theme.AdjacentRingSettings.AdjacentRingTolerance)
                ' On OK, 0.5 becomes the tolerance and 3 becomes the hole style's thickness, a
                ' Single, hence 3.0F.
                Assert.Equal(3.0F, window.Settings.Theme.AdjacentRingSettings.AdjacentRingsHoleStyle.Thickness)
            End Using
        End Sub

        <Fact>
        Public Sub PillarAndDrillHoleFileRingSetsOpenTheirWindowsFromTheNewRingSetMenu()
            Using window As New RibbonWindow()
                Assert.NotNull(window.Click(Of Global.Aegis.CreateRingSet5)("CreatePillarRingSet"))
                ' The drill-hole file is asked for in a dialog, closed here as soon as it shows.
                Dim asked As Form = Nothing
                ' RaiseClick blocks while the modal file dialog is open, so the closing runs from
                ' Application.Idle, which fires inside that modal loop; each modal form found is
                ' recorded and closed.
                Dim answer As EventHandler = Sub(sender, e)
                                                 For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                                     asked = dialog
                                                     dialog.Close()
                                                 Next
                                             End Sub
                AddHandler Application.Idle, answer
                Try
                    window.Item(Of ButtonItem)("CreateRingsetByFileFormatMenuItem").RaiseClick()
                Finally
                    ' The handler is removed in Finally so that it cannot close dialogs opened
                    ' later.
                    RemoveHandler Application.Idle, answer
                End Try
                ' A recorded form proves that the command asked for a file through a modal dialog.
                Assert.NotNull(asked)
            End Using
        End Sub

        <Fact>
        Public Sub DeletingARingSetTiedToABlastRemovesBothAndMarksTheProjectChanged()
            Using window As New RibbonWindow()
                Dim project = window.Settings.ActiveProject
                Dim blast As New Global.Aegis.Blast("B1")
                project.ActiveScenario.Blasts.Add(blast)
                ' Only the first hole's first charge joins the blast, which ties the ring set to
                ' it.
                window.RingSet.RingEntities(0).Ring.Holes(0).Charges(0).BlastId = blast.Index
                ' The setup's changes are cleared here, so the final check sees only the mark left
                ' by the deletion.
                project.IsDirty = False
                ' Yes to deleting the ring set, then OK to deleting its blast with it.
                Dim answer = Function(button As String) ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Controls.OfType(Of Button)().Any(Function(b) b.Text.Contains(button)),
                                                                            Sub(message) message.Controls.OfType(Of Button)().Single(Function(b) b.Text.Contains(button)).PerformClick())
                ' Both waiters start before the click, each with its own timer, so the OK box that
                ' follows Yes is answered too; disposing them afterwards stops any that is still
                ' waiting.
                Using yes = answer("Yes"), ok = answer("OK")
                    window.Item(Of ButtonItem)("deleteRingSetButton").RaiseClick()
                End Using
                Assert.Empty(project.ActiveScenario.Blasts)
                Assert.DoesNotContain(window.RingSet, project.ActiveScenario.RingSets)
                ' The blast goes with the ring set, and the project is marked changed.
                Assert.True(project.IsDirty)
            End Using
        End Sub

        <Fact>
        Public Sub LoadingRulesOpenOnTheActiveRingsParameters()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.ChangeLoadingParameters)("chargeParameters2Button")
                Dim rules = RibbonWindow.Inner(Of Global.Aegis.IndeterminateLoadingParametersControl)(form)
                ' The control's selection must be exactly one object, the first ring's own
                ' LoadingParameters.
                Assert.Same(window.RingSet.RingEntities(0).LoadingParameters, rules.SelectedLoadingParameters.Single())
                Assert.True(rules.Enabled)
            End Using
        End Sub

    End Class

End Namespace
