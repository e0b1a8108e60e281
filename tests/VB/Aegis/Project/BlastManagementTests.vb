Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisProject = Aegis.Project

Namespace Aegis.Project

    ''' <summary>
    ''' Managing blasts as the blast management window does: the selected holes' charges go to a
    ''' blast through the interaction object, the assignment is undone and redone, and closing
    ''' without OK reverts every edit. A new blast is named by a hidden string, which gives nothing
    ''' back (every new blast is named ""; the name of a second one is looked for without end): the
    ''' revert test gives the scenario a blast of its own.
    ''' </summary>
    Public Class BlastManagementTests

        Private Shared Function NewProjectWithChargedRing(ByRef ring As Ring) As AegisProject
            Dim project As New AegisProject()
            Dim ringSet As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""))
            project.ActiveScenario.RingSets.Add(ringSet)
            project.ActiveScenario.ActiveRingSet = ringSet
            ring = New Ring("R1") With {.plane = New Plane3(New Point3(0, 0, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 1
                Dim hole As New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, 0, 0), New Point3(i * 2.0, 0, 10)}), 0.045)
                hole.Charges.Add(New Charge(hole.Polyline.CloneSection(2.0, 9.0), New Explosive("ANFO", "ANFO", 850, 3.7, Nothing), 0.04))
                ring.Holes.Add(hole)
            Next
            Dim add As New Global.Aegis.AddRingsToRingsetCommand({New Global.Aegis.RingEntity(ringSet, ring)}, ringSet)
            add.Execute()
            Return project
        End Function

        <Fact>
        Public Sub SelectedChargesGoToANewBlastAndTheAssignmentIsUndoneAndRedone()
            Dim ring As Ring = Nothing
            Dim project = NewProjectWithChargedRing(ring)
            Dim io As New Global.Aegis.BlastManagementFormInteractionObject(project)
            io.SelectedHoles.Add(ring.Holes(0))

            io.AssignSelectedChargesToNewBlast()
            Assert.Single(project.ActiveScenario.Blasts)
            Assert.Equal(project.ActiveScenario.Blasts(0).Index, ring.Holes(0).Charges(0).BlastId)
            Assert.Equal(-1, ring.Holes(1).Charges(0).BlastId)

            io.Undo()
            Assert.Empty(project.ActiveScenario.Blasts)
            Assert.Equal(-1, ring.Holes(0).Charges(0).BlastId)
            io.Redo()
            Assert.Single(project.ActiveScenario.Blasts)
        End Sub

        <Fact>
        Public Sub ClosingWithoutOkRevertsEveryEdit()
            Dim ring As Ring = Nothing
            Dim project = NewProjectWithChargedRing(ring)
            Dim blast As New Global.Aegis.Blast("B1") With {.Color = Color.Red}
            project.ActiveScenario.Blasts.Add(blast)
            Dim model As New Global.Aegis.BlastManagementFormViewModel(Nothing, project)
            model.InteractionObject.SelectAllInActiveRingSet()
            model.InteractionObject.AssignSelectedChargesToBlast(blast)
            model.InteractionObject.ChangeBlastColor(blast, Color.Blue)
            Assert.All(ring.Holes, Sub(h) Assert.Equal(0, h.Charges(0).BlastId))
            Assert.True(model.UndoableActionsAvailable)

            model.RevertChanges()
            Assert.Equal(Color.Red, blast.Color)
            Assert.All(ring.Holes, Sub(h) Assert.Equal(-1, h.Charges(0).BlastId))
            Assert.False(model.UndoableActionsAvailable)
        End Sub

        ''' <summary>
        ''' Removing the first of three blasts from the blast management window: the slot decks, whose charges are the
        ''' slot holes' charges, follow their blasts down by one once, and keep their firing order.
        ''' </summary>
        <Fact>
        Public Sub RemovingABlastMovesTheSlotDecksOfLaterBlastsDownOnce()
            Dim ring As Ring = Nothing
            Dim project = NewProjectWithChargedRing(ring)
            Dim slot As New Slot()
            ring.Slot = slot
            For i As Integer = 0 To 1
                Dim hole As New Hole("S" & (i + 1), New Polyline({New Point3(i + 0.5, 0, 0), New Point3(i + 0.5, 0, 10)}), 0.045)
                ' A charged slot's charges carry the slot's firing order.
                Dim charge As New Charge(hole.Polyline.CloneSection(2.0, 9.0), New Explosive("ANFO", "ANFO", 850, 3.7, Nothing), 0.04) With {.Sequence = i + 1}
                hole.Charges.Add(charge)
                slot.Holes.Add(hole)
                Dim deck As New SlotDeck(2.0, 9.0, slot)
                deck.Charges.Add(charge)
                slot.Decks.Add(deck)
            Next
            Dim blasts = {New Global.Aegis.Blast("B1"), New Global.Aegis.Blast("B2"), New Global.Aegis.Blast("B3")}
            For Each b In blasts
                project.ActiveScenario.Blasts.Add(b)
            Next
            Dim io As New Global.Aegis.BlastManagementFormInteractionObject(project)
            Dim assign = Sub(h As Hole, b As Global.Aegis.Blast)
                             io.SelectedHoles.Clear()
                             io.SelectedHoles.Add(h)
                             io.AssignSelectedChargesToBlast(b)
                         End Sub
            assign(ring.Holes(0), blasts(0))
            assign(slot.Holes(0), blasts(1))
            assign(slot.Holes(1), blasts(2))

            io.RemoveBlast(blasts(0))
            Assert.Equal({0, 1}, slot.Decks.Select(Function(d) d.BlastId))
            Assert.Equal({1, 2}, slot.Decks.Select(Function(d) d.Charges(0).Sequence))
        End Sub

        <Fact>
        Public Sub MergeOfBlastsPickedOutOfOrderIsUndoneToTheOldOrder()
            Dim ring As Ring = Nothing
            Dim project = NewProjectWithChargedRing(ring)
            Dim blasts = {"A", "B", "C", "D"}.Select(Function(n) New Global.Aegis.Blast(n)).ToList()
            blasts.ForEach(Sub(b) project.ActiveScenario.Blasts.Add(b))
            project.ActiveScenario.ActiveBlast = blasts(0)
            Dim io As New Global.Aegis.BlastManagementFormInteractionObject(project)

            io.MergeBlasts(blasts(0), {blasts(3), blasts(1)})
            Assert.Equal({"A", "C"}, project.ActiveScenario.Blasts.Select(Function(b) b.Id))
            io.Undo()
            Assert.Equal({"A", "B", "C", "D"}, project.ActiveScenario.Blasts.Select(Function(b) b.Id))
        End Sub

        ''' <summary>
        ''' The blast management window's view settings (btn_rs_view_settings builds them from the window's settings, plan
        ''' page first): the ring page's charge colouring shows the settings' colouring and follows a change made elsewhere.
        ''' </summary>
        <Fact>
        Public Sub ViewSettingsShowAndFollowTheRingPagesChargeColouring()
            Dim settings As New Global.Aegis.BlastManagementFormSettings()
            Dim charges = settings.RingViewSettings.ChargeDisplaySettings
            charges.ColoringStyle = Global.Aegis.ChargePolylineDisplaySettings.ColoringType.Shaded
            Using window = Global.Aegis.BlastManagementSettingsForm.CreatePlanViewSettingsForm(New Global.Aegis.GlobalSettings(), settings)
                Dim combo = DirectCast(window.Controls.Find("cbo_charge_color_mode", True).Single(), Global.CalteNor.EnumerationComboBox)
                Assert.Equal(CType(Global.Aegis.ChargePolylineDisplaySettings.ColoringType.Shaded, [Enum]), combo.SelectedEnumValue)
                charges.ColoringStyle = Global.Aegis.ChargePolylineDisplaySettings.ColoringType.Flat
                Assert.Equal(CType(Global.Aegis.ChargePolylineDisplaySettings.ColoringType.Flat, [Enum]), combo.SelectedEnumValue)
            End Using
        End Sub

    End Class

End Namespace
