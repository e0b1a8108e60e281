Imports System.Reflection
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisProject = Aegis.Project

Namespace Aegis.Analysis

    ''' <summary>
    ''' The analyses of a blast as the main window opens them on the active blast: the break cavity
    ''' (IsosurfaceForm), then its dilution (BlastDilutionForm), each window shown and left to its
    ''' background work, its results read where the window puts them. The windows are not put on
    ''' screen (Mono's X11 border painting throws under Xvfb): their Shown handlers are run instead.
    ''' </summary>
    Public Class BlastAnalysisTests

        Friend Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        ''' <summary>A project whose blast holds the charges (2 m to 9 m) of a ring of two vertical holes 2 m apart.</summary>
        Friend Shared Function NewSettingsWithBlast(ByRef blast As Global.Aegis.Blast) As Global.Aegis.GlobalSettings
            Dim project As New AegisProject()
            Dim ringSet As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""))
            project.ActiveScenario.RingSets.Add(ringSet)
            project.ActiveScenario.ActiveRingSet = ringSet
            Dim ring As New Ring("R1") With {.plane = New Plane3(New Point3(0, 0, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 1
                Dim hole As New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, 0, 0), New Point3(i * 2.0, 0, 10)}), 0.045)
                hole.Charges.Add(New Charge(hole.Polyline.CloneSection(2.0, 9.0), New Explosive("ANFO", "ANFO", 850, 3.7, Nothing), 0.04))
                ring.Holes.Add(hole)
            Next
            Call New Global.Aegis.AddRingsToRingsetCommand({New Global.Aegis.RingEntity(ringSet, ring)}, ringSet).Execute()
            blast = New Global.Aegis.Blast("B1") With {.Color = Color.Red}
            project.ActiveScenario.Blasts.Add(blast)
            project.ActiveScenario.ActiveBlast = blast
            Dim io As New Global.Aegis.BlastManagementFormInteractionObject(project)
            io.SelectAllInActiveRingSet()
            io.AssignSelectedChargesToBlast(blast)
            Return New Global.Aegis.GlobalSettings() With {.ActiveProject = project}
        End Function

        ''' <summary>Lets the window's background work post its results back, until done says so (at most a minute).</summary>
        Friend Shared Sub WaitFor(done As Func(Of Boolean))
            Assert.True(TestUIThread.WaitFor(done))
        End Sub

        ''' <summary>A handler of the window run on the test thread as its UI thread (a window made since may have put in its own context).</summary>
        Friend Shared Sub Click(form As Form, handler As String)
            TestUIThread.Enter()
            form.GetType().GetMethod(handler, Flags).Invoke(form, {form, EventArgs.Empty})
        End Sub

        ''' <summary>The field's value at its node at p.</summary>
        Private Shared Function ValueAt(field As Global.Aegis.ScalarFieldEntity, p As Point3) As Single
            For i = 0 To field.Data.Length - 1
                Dim node = field.Origin + (i Mod field.URes) * field.U + ((i \ field.URes) Mod field.VRes) * field.V + (i \ (field.URes * field.VRes)) * field.W
                If node.distanceTo(p) < 0.01 Then Return field.Data(i)
            Next
            Throw New ArgumentException("No node at " & p.ToString())
        End Function

        ''' <summary>A value typed into the window's box and the box left (its Validated handler run).</summary>
        Friend Shared Sub Type(form As Form, box As String, value As Double, validated As String)
            DirectCast(form.Controls.Find(box, True).Single(), Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox).Value = value
            Click(form, validated)
        End Sub

        ''' <summary>
        ''' The break cavity as Main's Blast_IsosurfaceActiveButton opens it on fresh settings: computed first at the
        ''' window's starting distance (2 m) and resolution (1 m), then at a distance of 1 m and a resolution of 0.25 m
        ''' typed in, and accepted.
        ''' </summary>
        Friend Shared Sub ComputeBreakCavity(settings As Global.Aegis.GlobalSettings, blast As Global.Aegis.Blast)
            Using viewport As New UU_CAD.CADViewportControl(), form As New Global.Aegis.IsosurfaceForm(settings, viewport, blast)
                Click(form, "IsosurfaceForm_Shown")
                WaitFor(Function() blast.BreakMesh IsNot Nothing)
                Assert.Equal({2.0, 1.0}, {form.IsoDistance, form.Resolution})
                DirectCast(form.Controls.Find("isoDistanceUnitNumericDisplayTextbox", True).Single(), Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox).Value = 1.0
                Type(form, "resolutionUnitNumericDisplayTextbox", 0.25, "OnResolutionNumericTextbox")
                Click(form, "OnIsoDistanceNumericTextbox")
                WaitFor(Function() blast.BreakMesh IsNot Nothing AndAlso form.Controls.Find("okButton", True).Single().Enabled)
                Click(form, "OnOkButtonClick")
            End Using
        End Sub

        <Fact>
        Public Sub BreakCavityOfABlastReachesTheIsoDistanceRoundItsCharges()
            Dim blast As Global.Aegis.Blast = Nothing
            Dim settings = NewSettingsWithBlast(blast)
            ComputeBreakCavity(settings, blast)

            Dim box = blast.BreakMesh.BoundingBox
            Assert.Equal({-1.0, -1.0, 1.0, 3.0, 1.0, 10.0}, {box.Item1.X, box.Item1.Y, box.Item1.Z, box.Item2.X, box.Item2.Y, box.Item2.Z}.Select(Function(v) Math.Round(v * 4) / 4))
            ' No contact mesh: all the rock broken is ore, about two cylinders of radius 1 m and 7 m with their end caps.
            Dim expected = 2 * (Math.PI * 7 + 4 / 3.0 * Math.PI)
            Assert.InRange(blast.OreVolumeBroken, 0.9 * expected, 1.1 * expected)
            Assert.Equal(0.0, blast.HostRockVolumeBroken)
        End Sub

        ''' <summary>The dilution window as Main's dilutionButton opens it on the active blast.</summary>
        <Fact>
        Public Sub DilutionSplitsTheCavityOutsideTheVoidsIntoOreAndHostRock()
            Dim blast As Global.Aegis.Blast = Nothing
            Dim settings = NewSettingsWithBlast(blast)
            ComputeBreakCavity(settings, blast)
            Dim cavity = blast.OreVolumeBroken
            ' The drive below the ring cuts off the bottom caps of the cavity (below z = 2 m); the ore
            ' contact holds the cavity of the first hole (x < 1 m), the second one's is host rock.
            Dim meshes = settings.ActiveProject.CADMeshes
            meshes.Add(New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(-2, -2, -1), New Point3(4, 2, 2)), Color.Gray, "Drive", "", Global.Aegis.AegisMesh.MeshType.Void))
            meshes.Add(New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(-2, -2, -1), New Point3(1, 2, 12)), Color.Gold, "Ore", "", Global.Aegis.AegisMesh.MeshType.Contact))
            Using form As New Global.Aegis.BlastDilutionForm(settings, blast)
                form.ComputeResolution = 0.25
                Click(form, "cadviewportcontrol1_CadItemsAdded")
                WaitFor(Function() form.GetType().GetField("_cancellationTokenSource", Flags).GetValue(form) Is Nothing)
            End Using
            Dim half = (cavity - 2 * (2 / 3.0 * Math.PI)) / 2
            Assert.InRange(blast.OreVolumeBroken, 0.93 * half, 1.07 * half)
            Assert.InRange(blast.HostRockVolumeBroken, 0.93 * half, 1.07 * half)
        End Sub

        ''' <summary>
        ''' The field of the kind computed in the window Main's btn_create_field opens on the active blast: computed on
        ''' opening at the starting resolution (1 m), then with the kind picked, a margin of 2 m and the resolution typed
        ''' in, kept by OK (which validates the window's boxes first).
        ''' </summary>
        Friend Shared Sub ComputeField(settings As Global.Aegis.GlobalSettings, blast As Global.Aegis.Blast, viewport As UU_CAD.CADViewportControl, kind As Global.Aegis.CreateFieldForm2.FieldType, resolution As Double)
            Using form As New Global.Aegis.CreateFieldForm2(settings, blast, viewport)
                Click(form, "ComputeButton_Click")
                WaitFor(Function() blast.Field IsNot Nothing)
                Assert.Equal(1.0, form.Resolution)
                DirectCast(form.Controls.Find(kind.ToString().ToLower() & "RadioButton", True).Single(), DevComponents.DotNetBar.Controls.CheckBoxX).Checked = True
                Type(form, "marginUnitNumericDisplayTextbox", 2, "marginUnitNumericDisplayTextbox_Validated")
                Type(form, "resolutionUnitNumericDisplayTextbox", resolution, "resolutionUnitNumericDisplayTextbox_Validated")
                ' The field of the last values (a run they stopped may have posted its own before).
                WaitFor(Function() blast.Field IsNot Nothing AndAlso Math.Abs(blast.Field.U.magnitude() - resolution) < 0.000001)
                form.ValidateChildren(ValidationConstraints.None)
                Click(form, "okButton_Click")
            End Using
        End Sub

        ''' <summary>Settings whose blast has its energy (Klein) field computed at 0.5 m, shown in the viewport.</summary>
        Private Shared Function NewSettingsWithEnergyField(viewport As UU_CAD.CADViewportControl, ByRef blast As Global.Aegis.Blast) As Global.Aegis.GlobalSettings
            Dim settings = NewSettingsWithBlast(blast)
            ComputeField(settings, blast, viewport, Global.Aegis.CreateFieldForm2.FieldType.Klein, 0.5)
            Return settings
        End Function

        ''' <summary>
        ''' The energy field of a blast as Main's btn_create_field opens the window on the active blast (Klein field);
        ''' the project saved in the current format and opened again keeps it.
        ''' </summary>
        <Fact>
        Public Sub EnergyFieldOfABlastFallsAwayFromItsCharges()
            Dim blast As Global.Aegis.Blast = Nothing
            Dim settings As Global.Aegis.GlobalSettings
            Using viewport As New UU_CAD.CADViewportControl()
                settings = NewSettingsWithEnergyField(viewport, blast)
            End Using
            Dim field = blast.Field
            Dim inPlane = ValueAt(field, New Point3(1, 0, 5.5))
            Dim off = ValueAt(field, New Point3(1, 2, 5.5))
            Assert.True(off > 0 AndAlso inPlane > 2 * off)
            Assert.True(field.MaxValue >= inPlane)

            Dim ms As New IO.MemoryStream()
            settings.ActiveProject.WriteToStream(ms, Global.calmeZo.Aegis.Base.Version.MostRecent)
            ms.Position = 0
            Dim reopened As New AegisProject(ms)
            Assert.Equal(field.Data, reopened.ActiveScenario.Blasts.Single(Function(b) b.Id = "B1").Field.Data)
        End Sub

        ''' <summary>
        ''' The vibration (peak particle velocity) field of a blast: the same window with the Holmberg-Persson field,
        ''' the coefficients of the blast's explosive and charge diameter kept from an earlier use of the window.
        ''' </summary>
        <Fact>
        Public Sub VibrationFieldBetweenTwoChargesIsTheirHolmbergPerssonVelocity()
            Dim blast As Global.Aegis.Blast = Nothing
            Dim settings = NewSettingsWithBlast(blast)
            ' The coefficients as the window keeps them from its last OK: ANFO in 80 mm charges.
            settings.StringMap("CreateFieldForm2 - HolmbergCoefficients") = "1" & vbLf & "charge:80.00 ANFO 700 0.7 1.5"
            Using viewport As New UU_CAD.CADViewportControl()
                ComputeField(settings, blast, viewport, Global.Aegis.CreateFieldForm2.FieldType.Holmberg, 0.5)
            End Using
            ' Midway between the holes at mid charge: 1 m from each 7 m column of charge.
            Dim perMetre = blast.Charges.First().mass / 7
            Dim sum = 0.0
            For z = 2.0005 To 9 Step 0.001
                sum += perMetre * 0.001 / Math.Pow(1 + (z - 5.5) ^ 2, 0.5 * 1.5 / 0.7)
            Next
            Dim expected = 700 * Math.Pow(sum, 0.7)
            Assert.InRange(ValueAt(blast.Field, New Point3(1, 0, 5.5)), 0.97 * expected, 1.03 * expected)
        End Sub

        ''' <summary>
        ''' The iso-value window (MeshFieldForm2, tree ScalarField "Specific iso-value") on a blast's energy field: a
        ''' broken volume typed in is met by the iso-value found for it.
        ''' </summary>
        <Fact>
        Public Sub VolumeTypedIntoTheIsoValueWindowIsTheVolumeBroken()
            Dim blast As Global.Aegis.Blast = Nothing
            Using viewport As New UU_CAD.CADViewportControl()
                Dim settings = NewSettingsWithEnergyField(viewport, blast)
                Using form As New Global.Aegis.MeshFieldForm2(settings, blast, viewport, Nothing)
                    Dim ok = form.Controls.Find("okButton", True).Single()
                    Click(form, "MeshFieldWindow_Load")
                    WaitFor(Function() ok.Enabled)
                    Dim wanted = 0.8 * blast.OreVolumeBroken
                    Type(form, "volumeUnitNumericDisplayTextbox", wanted, "VolumeUnitNumbericDisplayTextboxValidated")
                    WaitFor(Function() ok.Enabled)
                    Click(form, "OkButtonClick")
                    Assert.InRange(blast.OreVolumeBroken, 0.95 * wanted, 1.05 * wanted)
                End Using
            End Using
        End Sub

    End Class

End Namespace
