Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace UUBase.CoreEntities

    Public Class CoreEntityTests

        ''' <summary>
        ''' Holes in this ring have their angles measured in the plane y = 0, so a hole that leans
        ''' toward +X shows a rotation but no tilt out of the plane.
        ''' </summary>
        Private Shared Function VerticalRing() As Ring
            ' A ring in the plane y = 0, seen from the south: up is +Z, across to the right is +X.
            Return New Ring("R1") With {.plane = New Plane3(New Point3(0, 0, 0), New Vector3(0, 1, 0))}
        End Function

        ''' <summary>
        ''' Each call builds a new Explosive from the same values: density 1.0 and the ANFO_LD
        ''' velocity curve.
        ''' </summary>
        Private Shared Function TestExplosive() As Explosive
            Return New Explosive("EX", "Test explosive", 1.0, 3.7, VODParameters.ANFO_LD)
        End Function

        <Fact>
        Public Sub HoleGeometryAndChargeMassFollowFromCollarToeAndExplosive()
            Dim ring = VerticalRing()
            ' The hole runs 10 m east and 10 m up inside the ring plane. Its length is √(10² +
            ' 10²) = √200, it leans π/4 from vertical within the plane, it has no tilt out of the
            ' plane, and it points at azimuth 90°.
            Dim hole = HoleFactory.NewStraightHole("H1", New Point3(0, 0, 0), New Point3(10, 0, 10), 0.05, False)
            ring.Holes.Add(hole)
            hole.addCharge(New Charge(New Polyline(), TestExplosive(), 0.05))
            ' SetRange takes distances from the collar, so 2 to 12 gives a 10 m charge.
            hole.Charges(0).SetRange(2, 12)

            Assert.Equal(System.Math.Sqrt(200), hole.length(), 9)
            Assert.Equal(System.Math.PI / 4, hole.CalculateRotationAngle(False), 9)
            Assert.Equal(0.0, hole.CalculateTiltAngle(), 9)
            Assert.Equal(90.0, hole.CalculateHoleAzimuthDegrees(), 9)
            Assert.Equal(10.0, hole.Charges(0).length, 9)
            ' The expected mass is π·0.05²·10 m times density 1.0 scaled by 1000, about 78.54. It
            ' is the ring's only hole and only charge.
            Assert.Equal(System.Math.PI * 0.05 * 0.05 * 10 * 1000, ring.CalculateMassOfExplosives(), 6)
            ' Lookup is by distance along the hole. At 5 m the point falls inside the 2–12 m
            ' charge, while at 1 m it lies in the collar gap above it and gives Nothing.
            Assert.Same(hole.Charges(0), hole.GetChargeAtPoint(hole.getPointInHole(5), False))
            Assert.Null(hole.GetChargeAtPoint(hole.getPointInHole(1), False))
        End Sub

        <Fact>
        Public Sub ChargesCopiedBackOntoAMovedHoleKeepTheirDistancesAndListInOrder()
            ' The target hole is 12 m long and the backup is 20 m, so charges past 12 m must be
            ' dropped or trimmed when copied.
            Dim hole = HoleFactory.NewStraightHole("H10", New Point3(0, 0, 0), New Point3(0, 0, 12), 0.05, False)
            Dim backup = HoleFactory.NewStraightHole("H10", New Point3(0, 0, 0), New Point3(0, 0, 20), 0.05, False)
            ' Charges are added out of order (14–19, 2–8, 9–13), so both the copy and the sort
            ' below have to order them.
            For Each range In {Tuple.Create(14.0, 19.0), Tuple.Create(2.0, 8.0), Tuple.Create(9.0, 13.0)}
                backup.addCharge(New Charge(New Polyline(), TestExplosive(), 0.05))
                backup.Charges(backup.Charges.Count - 1).SetRange(range.Item1, range.Item2)
            Next

            ' ReplaceChargesFrom keeps each charge's distances from the collar. The 14–19 charge
            ' starts past the 12 m toe and is dropped, and 9–13 is cut at 12. The remaining
            ' charges come out ordered by From as 2, 9.
            hole.Charges.ReplaceChargesFrom(backup.Charges)
            Assert.Equal({2.0, 9.0}, hole.Charges.Select(Function(c) System.Math.Round(c.From, 6)))
            Assert.Equal(12.0, hole.Charges(1).To, 6)
            ' Copied charges are owned by the receiving hole, not by the backup.
            Assert.Same(hole, hole.Charges(0).Hole)
            ' With False the sorted list runs from the toe end upward: 14, 9, 2.
            Assert.Equal({14.0, 9.0, 2.0}, ChargePositionComparer.GetHoleSortedCharges(backup, False).Select(Function(c) System.Math.Round(c.From, 6)))
            ' All three charges use explosives built from identical values, and the per-explosive
            ' breakdown holds a single entry equal to the total mass.
            Assert.Equal(backup.Charges.CalculateMassOfExplosives(), backup.Charges.CalculateMassByExplosive().Single().Value, 9)

            Dim holes As New List(Of Hole) From {hole, HoleFactory.NewStraightHole("H9", New Point3(1, 0, 0), New Point3(1, 0, 30), 0.05, False)}
            ' Natural order compares the number inside the name, so H9 comes before H10, where a
            ' plain string sort would put "H10" first.
            holes.Sort(New Global.UUBase.Common.Sorting.HoleNameNaturalSortComparer(True))
            Assert.Equal({"H9", "H10"}, holes.Select(Function(h) h.Id))
            ' Sorting by length with False still gives H9 (30 m) before H10 (12 m).
            holes.Sort(New Global.UUBase.Common.Sorting.HoleNameNaturalSortComparer(Global.UUBase.Common.Sorting.TableSortOptions.HoleSortOrderOptions.Length, False))
            Assert.Equal({"H9", "H10"}, holes.Select(Function(h) h.Id))
        End Sub

        <Fact>
        Public Sub ShorteningOrSurveyingAHoleMovesItsChargesByTheRule()
            Dim hole = HoleFactory.NewStraightHole("H1", New Point3(0, 0, 0), New Point3(0, 0, 20), 0.05, False)
            hole.addCharge(New Charge(New Polyline(), TestExplosive(), 0.05))
            ' The charge leaves 4 m of collar gap and 2 m of toe gap in the 20 m hole.
            hole.Charges(0).SetRange(4, 18)

            ' Surveying to 16 m under this rule gives a delta of −4. It moves the charge 4 m
            ' toward the collar, from 4–18 to 0–14, and keeps its 14 m length.
            hole.ConvertToSurveyedHoleWithNewLength(16, Hole.SurveyChargeRule.AdjustToeThenAdjustLength, "")
            Assert.True(hole.IsSurveyed)
            Assert.Equal(-4.0, hole.SurveyedDeltaLength, 9)
            Assert.Equal(0.0, hole.Charges(0).From, 6)
            Assert.Equal(14.0, hole.Charges(0).To, 6)

            ' Removing the survey restores the designed 20 m hole.
            hole.RemoveSurveyedHole()
            Assert.False(hole.IsSurveyed)
            Assert.Equal(20.0, hole.length(), 9)

            ' Shortening the hole to 8 m trims the charge's toe to the new end of the hole.
            hole.UpdateLength(8)
            Assert.Equal(8.0, hole.Charges(0).To, 6)
            ' A length of zero is ignored, and the hole stays 8 m.
            hole.UpdateLength(0)
            Assert.Equal(8.0, hole.length(), 9)
        End Sub

        <Fact>
        Public Sub ChargeCollarKeepsBetweenItsNeighbourAndItsMinimumLength()
            Dim hole = HoleFactory.NewStraightHole("H1", New Point3(0, 0, 0), New Point3(0, 0, 20), 0.05, False)
            hole.addCharge(New Charge(New Polyline(), TestExplosive(), 0.05))
            hole.addCharge(New Charge(New Polyline(), TestExplosive(), 0.05))
            hole.Charges(0).SetRange(1, 5)
            ' The charges sit at 1–5 and 8–15, leaving a 3 m gap between them.
            hole.Charges(1).SetRange(8, 15)

            Dim alternative As Double
            ' These calls check the lower charge (8–15) against a 0.5 m minimum length. Collar 6
            ' fits in the gap. Collar 3 would run into the upper charge's end at 5, which is
            ' offered instead. Collar 15 leaves no length, so 15 − 0.5 = 14.5 is offered.
            Assert.True(hole.Charges(1).TryGetValidCollar(6, alternative, 0.5))
            Assert.False(hole.Charges(1).TryGetValidCollar(3, alternative, 0.5))
            Assert.Equal(5.0, alternative, 6)
            Assert.False(hole.Charges(1).TryGetValidCollar(15, alternative, 0.5))
            Assert.Equal(14.5, alternative, 6)
            ' The upper charge's toe cannot pass the lower charge's collar at 8, which becomes the
            ' alternative.
            Assert.False(hole.Charges(0).TryGetValidToe(9, alternative, 0.5))
            Assert.Equal(8.0, alternative, 6)
            ' No collar between the neighbour's end at 5 and the hole's 20 m end leaves 20 m of
            ' charge, so there is no alternative and NaN comes back.
            Assert.False(hole.Charges(1).TryGetValidCollar(10, alternative, 20))
            Assert.True(Double.IsNaN(alternative))
        End Sub

        <Fact>
        Public Sub ExplosiveStrengthsFollowTheValueTheUserGave()
            ' With density 1.2 and 3.7 as the fourth argument, the expected strengths fit weight
            ' strength 100 and bulk strength 100 × 1.2 / 0.8 = 150.
            Dim explosive = New Explosive("EX", "Emulsion", 1.2, 3.7, VODParameters.ANFO_LD)
            Assert.Equal(100.0, explosive.WeightStrength, 9)
            Assert.Equal(150.0, explosive.BulkStrength, 9)

            ' Marking bulk strength as user-entered makes UpdateCalculations derive the other
            ' values from it. Bulk 75 gives weight 75 × 0.8 / 1.2 = 50, and the energy halves from
            ' 3.7 to 1.85 with it.
            explosive.UserEnteredBulkStrength()
            explosive.BulkStrength = 75
            Explosive.UpdateCalculations(explosive)
            Assert.Equal(50.0, explosive.WeightStrength, 9)
            Assert.Equal(1.85, explosive.ThermoChemicalEnergy, 9)
        End Sub

        <Fact>
        Public Sub ExplosiveVODFailsBelowCriticalDiameterAndNeverPassesIdeal()
            Dim explosive = TestExplosive()
            ' Below the critical diameter GetVOD returns exactly 0. At the critical diameter the
            ' value is positive but no higher than the value at 0.3 m, which in turn stays at or
            ' under the ideal velocity.
            Dim critical = explosive.CriticalDiameter
            Assert.Equal(0.0, explosive.GetVOD(critical * 0.9))
            Dim atCritical = explosive.GetVOD(critical)
            Dim wide = explosive.GetVOD(0.3)
            Assert.InRange(atCritical, 0.0001, wide)
            Assert.True(wide <= explosive.IdealVelocity)
            ' The unclamped curve still gives a value below the critical diameter, and that value
            ' is lower than the one at it.
            Assert.True(explosive.GetUnclampedVOD(critical * 0.9) < atCritical)
            ' Reaction extent is 1 at the ideal velocity. Internal energy at half that velocity is
            ' a quarter of ThermoChemicalEnergy × 1000, which is the velocity ratio squared.
            Assert.Equal(1.0, explosive.CalculateReactionExtent(explosive.IdealVelocity), 9)
            Assert.Equal(explosive.ThermoChemicalEnergy * 1000 * 0.25, explosive.CalculateBulkInternalEnergy(explosive.IdealVelocity / 2), 6)
        End Sub

        <Fact>
        Public Sub RockModuliFollowFromDensityAndWaveVelocities()
            ' The expected shear modulus is 2.7·3000²/10⁶ = 24.3. Poisson's ratio is (5000² −
            ' 2·3000²) / (2·(5000² − 3000²)) = 7/32, and Young's modulus is 2G(1 + ν).
            Dim rock As New Rock("R", "Granite", 2.7, 5000, 3000, 150, 10)
            Assert.Equal(24.3, rock.ShearModulus, 6)
            Assert.Equal(7.0 / 32.0, rock.PoissonsRatio, 9)
            Assert.Equal(2 * 24.3 * (1 + 7.0 / 32.0), rock.YoungsModulus, 6)
            ' Crack velocity is 0.38 of the 5000 wave velocity, and the strength ratio is 150 /
            ' 10.
            Assert.Equal(0.38 * 5000, rock.CrackVelocity, 6)
            Assert.Equal(15.0, rock.CalculateStrengthRatio(), 9)
            Assert.Equal(150.0, rock.InsituCompressiveStrength, 9)
            ' Until RMR is set, in-situ strength equals the 150 given. With RMR 82 it falls to
            ' 150·e⁻¹, but only after UpdateCalculations runs.
            rock.RMR = 82
            Rock.UpdateCalculations(rock)
            Assert.Equal(150 * System.Math.Exp(-1), rock.InsituCompressiveStrength, 9)
        End Sub

        <Fact>
        Public Sub RockValidationReportsTheCheckedValuesOnly()
            ' The first four of the seven checks are switched on, and the last three are off.
            Dim validation As New RockValidationObject(True, True, True, True, False, False, False)
            Dim rock As New Rock("R", "Rock", 2.7, 5000, 3000, 150, 10) With {.RMR = 150}
            ' An RMR of 150 does not fail these four checks, yet a validator with only the fifth
            ' flag set rejects the same rock.
            Assert.True(validation.isValid(rock, True))
            Assert.False(New RockValidationObject(False, False, False, False, True, False, False).isValid(rock, False))

            ' A P-wave velocity of 2000, below the S-wave's 3000, counts as invalid, and the
            ' message names the S-wave.
            Dim slow As New Rock("R", "Rock", 2.7, 2000, 3000, 150, 10)
            Assert.True(validation.ContainsInvalidValues(slow))
            Assert.Contains("S-wave", validation.getErrorMessage(slow, False))

            ' A last argument of 0 passes when isValid gets False and fails when it gets True.
            Dim empty As New Rock("R", "Rock", 2.7, 5000, 3000, 150, 0)
            Assert.True(validation.isValid(empty, False))
            Assert.False(validation.isValid(empty, True))
            ' A JRC of 25 is a blocking message in the specific check but only unendorsed in the
            ' general one.
            Assert.Equal(Global.UUBase.Common.String.Message.MessageType.Blocking, RockValidationObject.JRC_Specific(25).TypeOfMessage)
            Assert.Equal(Global.UUBase.Common.String.Message.MessageType.Unendorsed, RockValidationObject.JRC_General(25).TypeOfMessage)
        End Sub

        <Fact>
        Public Sub RingWrittenAndReadBackKeepsHolesChargesAndProducts()
            Dim ring = VerticalRing()
            Dim hole = HoleFactory.NewStraightHole("H1", New Point3(0, 0, 0), New Point3(0, 0, 15), 0.045, False)
            ' The pivot point is set on the hole and also added to the ring, so the read-back ring
            ' counts one pivot.
            hole.PivotPoint = New Point3(0, -0.5, -1)
            ' A hole set to ignore contacts keeps its own drilling parameters, and is redrilled by them.
            hole.DrillingParameters = New Global.UUBase.RingGeneration.DrillingParameters() With {.IgnoreContacts = True}
            ring.Holes.Add(hole)
            Dim explosive = TestExplosive()
            Dim charge As New Charge(New Polyline(), explosive, 0.045)
            hole.addCharge(charge)
            charge.SetRange(3, 14)
            Dim detonator As New Detonator("D", "Electronic", False, 10)
            ' A PrimeTime of 0.025 reads back below as the string "25".
            charge.primingPoints.Add(New PrimingPoint(1, charge, New Primer("P", "Booster", 0.1, 0.04, 0.4), detonator, 1, 1) With {.PrimeTime = 0.025})
            ring.PivotPoints.Add(hole.PivotPoint)

            Dim read As Ring
            Using ms As New MemoryStream()
                ' Writing and reading share one stream, so Position must return to 0 before
                ' reading, or the reader starts at the end.
                RingSerialization.Write(ring, ms, calmeZo.Aegis.Base.Version.MostRecent)
                ms.Position = 0
                read = RingFactory.FromBinaryStream(ms)
            End Using

            Assert.Equal("R1", read.Id)
            ' Reading rebuilds each hole's reference back to its ring.
            Assert.Same(read, read.Holes(0).Ring)
            Assert.Equal(3.0, read.Holes(0).Charges(0).From, 6)
            Assert.Equal(ring.CalculateMassOfExplosives(), read.CalculateMassOfExplosives(), 9)
            Dim pp = read.Holes(0).Charges(0).primingPoints(0)
            ' The priming point reads back 13 m from the collar, which is 1 m short of the
            ' charge's 14 m end.
            Assert.Equal(13.0, pp.distanceToCollar, 6)
            ' The explosive and detonator are compared with Equal, not Same.
            Assert.Equal(explosive, read.Holes(0).Charges(0).Explosive)
            Assert.Equal(detonator, pp.Detonator)
            Assert.Equal("25", read.Holes(0).GetDelayTimesString(True, " "c))
            Assert.Equal("25", read.Holes(0).GetTimingsString(Nothing, Global.UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter.Timing))
            ' The NotShown filter yields an empty string even though a timing is present.
            Assert.Equal(String.Empty, read.Holes(0).GetTimingsString(Nothing, Global.UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter.NotShown))
            Assert.Equal(1, read.GetPivotCount())
            Assert.True(read.Holes(0).DrillingParameters.IgnoreContacts)
            ' Only drilling parameters were set, so loading parameters read back as Nothing.
            Assert.Null(read.Holes(0).LoadingParameters)
        End Sub

    End Class

End Namespace
