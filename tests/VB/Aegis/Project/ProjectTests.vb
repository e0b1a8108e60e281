Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisProject = Aegis.Project
Imports ErrorCodes = UUBase.AbstractUndoableCommand.ErrorCodes

Namespace Aegis.Project

    ''' <summary>
    ''' The project model through its own classes: a new project, a ring set with its rings, holes,
    ''' charges and primers added through their commands (each undone and redone), commands refused
    ''' with their messages, and a project saved and opened again.
    ''' </summary>
    Public Class ProjectTests

        ' A new scenario is named by a hidden string, which gives nothing back (and a project with a nameless
        ' scenario can't be written): the tests name it.
        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        ''' <summary>
        ''' One shared instance, so that tests can check by reference (Assert.Same) that a charge
        ''' added by a command took the explosive of the ring's loading parameters.
        ''' </summary>
        Private Shared ReadOnly Explosive As New Explosive("ANFO", "ANFO", 850, 3.7, Nothing)

        ''' <summary>A ring of three vertical holes 10 m long, 2 m apart, in the plane x = 0.</summary>
        Private Shared Function NewRing(id As String, y As Double) As Ring
            ' The plane passes through (0, y, 0) with its normal along the y axis, so every hole
            ' below, whose collar and toe share that y, lies in it.
            Dim ring As New Ring(id) With {.plane = New Plane3(New Point3(0, y, 0), New Vector3(0, 1, 0))}
            ' Three holes H1, H2 and H3 at x = 0, 2 and 4; each runs from z = 0 to z = 10, which
            ' gives it a length of 10 m.
            For i As Integer = 0 To 2
                Dim collar As New Point3(i * 2.0, y, 0)
                Dim toe As New Point3(i * 2.0, y, 10)
                ring.Holes.Add(New Hole("H" & (i + 1), New Polyline({collar, toe}), 0.045))
            Next
            Return ring
        End Function

        ''' <summary>A project whose active scenario holds one ring set of two rings, loaded with ANFO.</summary>
        ''' <summary>A new project's first ring, whose first hole holds one charge from 2 m to 8 m.</summary>
        Private Shared Function NewRingWithOneCharge(ByRef charge As Charge) As Global.Aegis.RingEntity
            ' Builds a whole project and takes its first ring, so the charge sits in a ring set of
            ' a scenario that has its own loading parameters and a project.
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim re = ringSet.RingEntities(0)
            Dim hole = re.Ring.Holes(0)
            ' Cleared first, so that the hole holds only the charge added next and Charges(0) is
            ' that charge.
            hole.Charges.Clear()
            ' CloneSection(2.0, 8.0) takes the part of the hole's polyline from 2 m to 8 m along
            ' it, which becomes the charge's From and To.
            hole.Charges.Add(New Charge(hole.Polyline.CloneSection(2.0, 8.0), Explosive, 0.04))
            ' The charge handed back is the instance held in the hole, so tests can change it
            ' directly and read the hole to see it.
            charge = hole.Charges(0)
            Return re
        End Function

        Private Shared Function NewProjectWithRingSet(ByRef ringSet As Global.Aegis.RingSet) As AegisProject
            Dim project As New AegisProject()
            ' The reference line runs along the y axis from y = -1 to y = 10, so it crosses the
            ' planes of both rings, at y = 0 and y = 3.
            ringSet = New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""))
            project.ActiveScenario.RingSets.Add(ringSet)
            Dim entities = {New Global.Aegis.RingEntity(ringSet, NewRing("R1", 0)), New Global.Aegis.RingEntity(ringSet, NewRing("R2", 3))}
            For Each re In entities
                ' Each ring gets an explosive in its loading: AddChargeToHoleCommand takes its
                ' explosive from here and refuses to run when it is Nothing.
                re.LoadingParameters = New Global.UUBase.RingGeneration.LoadingParameters() With {.Explosive = Explosive, .ChargeRadius = 0.04, .MinCollarLength = 1}
                re.PrimingParameters = New Global.UUBase.RingGeneration.PrimingParameters()
            Next
            ' The rings enter through the command rather than through the list, as the application
            ' adds them.
            Dim add As New Global.Aegis.AddRingsToRingsetCommand(entities, ringSet)
            add.Execute()
            Return project
        End Function

        <Fact>
        Public Sub RingsAddedThroughTheirCommandAreUndoneAndRedone()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Assert.Equal(2, ringSet.RingEntities.Count)

            ' R3 lies at y = 6, 3 m past R2, in the same spacing as the first two rings.
            Dim third As New Global.Aegis.RingEntity(ringSet, NewRing("R3", 6))
            Dim add As New Global.Aegis.AddRingsToRingsetCommand({third}, ringSet)
            add.Execute()
            Assert.Equal(3, ringSet.RingEntities.Count)
            Assert.Equal(3, ringSet.RingEntities(2).Ring.Holes.Count)
            add.Undo()
            Assert.Equal(2, ringSet.RingEntities.Count)
            add.Redo()
            ' Redo puts back the same entity instance, not a copy of it.
            Assert.Same(third, ringSet.RingEntities(2))
        End Sub

        <Fact>
        Public Sub RingsMergedOutOfOrderGoBackToTheirPlacesOnUndo()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim third As New Global.Aegis.RingEntity(ringSet, NewRing("R3", 6))
            ' Added straight to the list, with no command, so that only the merge below has
            ' anything to undo.
            ringSet.RingEntities.Add(third)
            Dim first = ringSet.RingEntities(0)

            ' The rings to merge are listed with R3 before R1, the reverse of their order in the
            ' ring set; the undo must still put them back as R1, R2, R3.
            Dim merge As New Global.Aegis.MergeRingsCommand(ringSet, {third, first}, first, "R13", False)
            merge.Execute()
            merge.Undo()
            Assert.Equal({"R1", "R2", "R3"}, ringSet.RingEntities.Select(Function(re) re.Ring.ID))
        End Sub

        <Fact>
        Public Sub ChargeAddedToAHoleIsUndoneAndRedone()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim re = ringSet.RingEntities(0)
            Dim hole = re.Ring.Holes(0)
            hole.Charges.Clear()

            ' The point (0, 0, 5) lies on H1, whose x and y are both 0, halfway down its 10 m.
            Dim add As New Global.Aegis.Commands.Holes.AddChargeToHoleCommand(re, hole, New Point3(0, 0, 5))
            Assert.True(add.CanExecute())
            add.Execute()
            Assert.Single(hole.Charges)
            Assert.Same(Explosive, hole.Charges(0).Explosive)
            add.Undo()
            Assert.Empty(re.Ring.Holes(0).Charges)
            add.Redo()
            Assert.Single(re.Ring.Holes(0).Charges)
        End Sub

        <Fact>
        Public Sub ChargeToeMovedIsUndoneAndRedoneAndAToePastTheHoleIsRefused()
            Dim charge As Charge = Nothing
            Dim re = NewRingWithOneCharge(charge)

            ' Moves the toe of the charge that runs from 2 m to 8 m down to 9 m, still inside the
            ' 10 m hole.
            Dim move As New Global.Aegis.Commands.Charges.UpdateChargeToeCommand({charge}.ToList(), re, 9.0)
            move.Execute()
            Assert.Equal(9.0, re.Ring.Holes(0).Charges(0).To, 6)
            move.Undo()
            Assert.Equal(8.0, re.Ring.Holes(0).Charges(0).To, 6)
            move.Redo()
            Assert.Equal(9.0, re.Ring.Holes(0).Charges(0).To, 6)

            ' The hole is 10 m long, so this asks for a toe at 11 m, past its end.
            Dim tooFar As New Global.Aegis.Commands.Charges.UpdateChargeToeCommand({re.Ring.Holes(0).Charges(0)}.ToList(), re, re.Ring.Holes(0).length + 1)
            Assert.False(tooFar.CanExecute())
            Assert.Equal(ErrorCodes.NewToeBigerThanLength, tooFar.GetErrorCode())
            ' Execute throws once CanExecute has refused, and the next assertion shows the refused
            ' command left the toe where the earlier Redo put it.
            Assert.Throws(Of InvalidOperationException)(Sub() tooFar.Execute())
            Assert.Equal(9.0, re.Ring.Holes(0).Charges(0).To, 6)
        End Sub

        <Fact>
        Public Sub ChargeCommandsAreRefusedForAChargeWithoutAHoleOrAHoleWithoutExplosive()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim re = ringSet.RingEntities(0)

            ' A charge that is in no hole.
            Dim loose As New Charge(New Polyline({New Point3(0, 0, 0), New Point3(0, 0, 1)}), Explosive, 0.04)
            Dim toe As New Global.Aegis.Commands.Charges.UpdateChargeToeCommand({loose}.ToList(), re, 0.5)
            Assert.Equal(ErrorCodes.ChargesHaveNoHole, toe.GetErrorCode())

            ' A ring whose loading has no explosive: no charge can be added to its holes.
            re.LoadingParameters.Explosive = Nothing
            ' The point (2, 0, 5) lies on H2, halfway down it.
            Dim add As New Global.Aegis.Commands.Holes.AddChargeToHoleCommand(re, re.Ring.Holes(1), New Point3(2, 0, 5))
            Assert.False(add.CanExecute())
            Assert.Equal(ErrorCodes.EXPLOSIVE_NOTFOUND, add.GetErrorCode())
        End Sub

        <Fact>
        Public Sub PrimerMovedInItsChargeIsUndone()
            Dim charge As Charge = Nothing
            Dim re = NewRingWithOneCharge(charge)
            ' The primer starts at a relative position of 0.5 inside the charge that runs from 2 m
            ' to 8 m.
            charge.primingPoints.Add(New PrimingPoint(0.5, charge, Nothing, Nothing, 1, 1))

            ' 3.0 is given as a distance from the collar, while the relative position that is read
            ' back is measured in the charge.
            Dim move As New Global.Aegis.Commands.PrimingPoints.UpdatePrimingPointPositionCommand(charge.primingPoints.ToList(), re, 3.0)
            move.Execute()
            ' The new position is a distance from the hole's collar: 3 m is 5 m up from the toe of the charge that ends at 8 m.
            Assert.Equal(5.0, charge.primingPoints(0).relativePosition, 6)
            move.Undo()
            Assert.Equal(0.5, re.Ring.Holes(0).Charges(0).primingPoints(0).relativePosition, 6)
        End Sub

        <Fact>
        Public Sub PlaneAddedThroughItsCommandIsUndone()
            Dim project As New AegisProject()
            ' A horizontal plane through the origin, with its normal along z.
            Dim cadPlane As New UU_CAD.CADPlane(New Plane3(New Point3(0, 0, 0), New Vector3(0, 0, 1)), Color.Gray, True, 10, 10, New Point3(0, 0, 0), 0)
            Dim plane As New Global.Aegis.AegisPlane(cadPlane, "Plane 1", "", "", Nothing, Nothing)
            Dim add As New Global.Aegis.AddPlaneToProjectCommand(project, plane)
            add.Execute()
            Assert.Contains(plane, project.CADPlanes)
            add.Undo()
            Assert.DoesNotContain(plane, project.CADPlanes)
            add.Redo()
            Assert.Contains(plane, project.CADPlanes)
        End Sub

        <Fact>
        Public Sub ProjectSavedAndOpenedAgainHoldsTheSameRingsHolesAndCharges()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            Dim project = NewProjectWithRingSet(ringSet)
            Dim hole = ringSet.RingEntities(1).Ring.Holes(2)
            hole.Charges.Clear()
            ' A charge from 1.5 m to 9.0 m on R2's third hole, distinct from any default, so the
            ' reopened project shows that it came back on the same hole with the same ends.
            hole.Charges.Add(New Charge(hole.Polyline.CloneSection(1.5, 9.0), Explosive, 0.04))

            Dim ms As New MemoryStream()
            ' Written for the most recent file version, which is the format the stream constructor
            ' reads below.
            project.WriteToStream(ms, Global.calmeZo.Aegis.Base.Version.MostRecent)
            ' The write leaves the stream at its end; without rewinding, the constructor would
            ' read nothing.
            ms.Position = 0
            Dim reopened As New AegisProject(ms)

            Assert.Equal(project.Scenarios.Count, reopened.Scenarios.Count)
            Dim readSet = reopened.ActiveScenario.RingSets.Single()
            Assert.Equal("Stope 1", readSet.ID)
            Assert.Equal({"R1", "R2"}, readSet.RingEntities.Select(Function(re) re.Ring.ID))
            Dim readHole = readSet.RingEntities(1).Ring.Holes(2)
            Assert.Equal("H3", readHole.ID)
            Assert.Equal(hole.length, readHole.length, 6)
            Assert.Single(readHole.Charges)
            Assert.Equal(1.5, readHole.Charges(0).From, 6)
            Assert.Equal(9.0, readHole.Charges(0).To, 6)
        End Sub

        <Fact>
        Public Sub BlastAddedToAScenarioIsUndoneLeavingTheActiveBlastAsItWas()
            Dim project As New AegisProject()
            Dim scenario = project.ActiveScenario
            Dim active As New Global.Aegis.Blast("First")
            scenario.Blasts.Add(active)
            scenario.ActiveBlast = active

            ' The command adds a new blast; the test checks only that its undo restores both the
            ' list of blasts and the active blast.
            Dim add As New Global.Aegis.AddNewBlastToScenarioCommand(scenario)
            add.Execute()
            add.Undo()

            Assert.Same(active, scenario.Blasts.Single())
            Assert.Same(active, scenario.ActiveBlast)
        End Sub

        <Fact>
        Public Sub BulkSplitKeepsTheLowerPieceWhenALaterDistanceLiesPastTheCharge()
            Dim charge As Charge = Nothing
            Dim re = NewRingWithOneCharge(charge)
            Dim hole = re.Ring.Holes(0)
            Dim project = re.RingSet.Scenario.Project
            ' The panel reads its project from the settings, so it is given the same project that
            ' holds the ring.
            Dim panel As New Global.Aegis.BulkOpSplitCharge(New Global.Aegis.GlobalSettings() With {.ActiveProject = project})
            ' Two cut distances from the collar: 5 m lies inside the charge from 2 m to 8 m, while
            ' 12 m lies past both the charge and the 10 m hole.
            DirectCast(panel.Controls.Find("DistanceFromCollarTextbox", True).Single(), Global.CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox).Values = New List(Of Double) From {5.0, 12.0}
            Dim ticked As New Global.Aegis.SelectableRingObjectsTree.CheckedItems(re)
            ' Only the first hole is ticked, so only its charge is split.
            ticked.CheckedHoles.Add(hole)

            Call New Global.Aegis.BulkSplitCharges(project.ActiveScenario, panel).DoProcess(New Dictionary(Of Global.Aegis.RingEntity, Global.Aegis.SelectableRingObjectsTree.CheckedItems) From {{re, ticked}})
            ' 5 m splits the charge from 2 m to 8 m; 12 m lies past the lower piece, which stays whole.
            Assert.Equal({2.0, 5.0}, hole.Charges.Select(Function(c) Math.Round(c.From, 6)))
            ' The split gives two pieces, 2 m to 5 m and 5 m to 8 m.
            Assert.Equal({5.0, 8.0}, hole.Charges.Select(Function(c) Math.Round(c.To, 6)))
        End Sub

        <Fact>
        Public Sub DelayNumberGivesThePrimeTimeOfItsDelayInSeconds()
            Dim charge As Charge = Nothing
            NewRingWithOneCharge(charge)
            ' The detonator's only pyrotechnic delay is number 3, at 0.075 s.
            Dim detonator As New Detonator("D1", "Nonel", True, 0) With {.PyrotechnicDelays = New List(Of DetonatorDelay) From {New DetonatorDelay(3, 0.075)}}
            charge.primingPoints.Add(New PrimingPoint(1, charge, Nothing, detonator, 1, 1))

            ' Setting delay number 3 picks that delay from the detonator, so the prime time
            ' becomes its 0.075 s.
            Dim number As New Global.Aegis.Commands.PrimingPoints.UpdatePrimingPointDelayNumberCommand(charge.primingPoints.ToList(), 3)
            number.Execute()
            Assert.Equal(0.075, charge.primingPoints(0).PrimeTime, 6)
        End Sub

        <Fact>
        Public Sub PrimingRulesAppliedToUnprimedRingsAreUndone()
            Dim charge As Charge = Nothing
            Dim re = NewRingWithOneCharge(charge)
            ' One rule, which places a primer with its detonator at 1 m.
            Dim rules = New List(Of PrimingRule) From {New PrimingRule() With {.Distance = 1.0, .Primer = New Primer("P1", "Booster", 0.1, 0.05, 0.4), .Detonator = New Detonator("D1", "Nonel", True, 0)}}

            ' Applied to the one ring entity, whose charge has no primer yet.
            Dim apply As New Global.Aegis.Commands.RingEntityList.UpdateSelectedRingsWithPrimingRulesCommand(rules, re.RingSet, {re}.ToList())
            apply.Execute()
            ' The rule adds exactly one primer to the charge, and the undo takes it away again.
            Assert.Single(charge.primingPoints)
            apply.Undo()
            Assert.Empty(charge.primingPoints)
        End Sub

        ''' <summary>The timing window's check on close (TimingManager, through ScenarioBlastsBackup): a primer added since it opened is a change.</summary>
        <Fact>
        Public Sub PrimerAddedSinceTheTimingWindowOpenedIsAChange()
            Dim charge As Charge = Nothing
            Dim re = NewRingWithOneCharge(charge)
            ' The backup records the scenario's blasts as they are now; BlastChanged compares the
            ' scenario with that record.
            Dim backup As New Global.Aegis.ScenarioBlastsBackup(re.RingSet.Scenario)
            Assert.False(backup.BlastChanged)

            ' The primer is added straight to the charge, with no command, after the backup was
            ' taken.
            charge.primingPoints.Add(New PrimingPoint(1, charge, Nothing, Nothing, 1, 1))
            Assert.True(backup.BlastChanged)
        End Sub

    End Class

End Namespace
