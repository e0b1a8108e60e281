Imports UUBase.Common.Math.Geometry
Imports Tests.Aegis.Analysis.BlastAnalysisTests

Namespace Aegis.Analysis

    ''' <summary>
    ''' Best fit (BestFitForm2).
    ''' </summary>
    Public Class BestFitTests

        ''' <summary>
        ''' The energy field of a blast meshed at the value that best fits its break cavity, as the window
        ''' Main's bestFitMenuItem opens does it for the blast's own break mesh.
        ''' </summary>
        <Fact>
        Public Sub BestFitOfTheFieldToTheBreakCavityGivesAMeshLikeIt()
            Dim blast As Global.Aegis.Blast = Nothing
            Dim settings = NewSettingsWithBlast(blast)
            ComputeBreakCavity(settings, blast)
            Dim cavity = blast.BreakMesh.BoundingBox
            Using viewport As New UU_CAD.CADViewportControl()
                ComputeField(settings, blast, viewport, Global.Aegis.CreateFieldForm2.FieldType.Klein, 0.25)
                Using form As New Global.Aegis.BestFitForm2(settings, blast, viewport, Nothing)
                    Click(form, "BestFitForm2_Shown")
                    form.GetType().GetMethod("ColorTreeNode", Flags, Nothing, {GetType(Global.Aegis.Blast)}, Nothing).Invoke(form, {blast})
                    WaitFor(Function() form.GetType().GetField("_cancellationTokenSource", Flags).GetValue(form) Is Nothing)
                    Click(form, "okButton_Click")
                End Using
            End Using
            Dim fitted = blast.BreakMesh.BoundingBox
            ' The field's iso-surface is fuller round the middle of the charges and shorter at their ends.
            For Each pair In {(fitted.Item1, cavity.Item1), (fitted.Item2, cavity.Item2)}
                Assert.True(pair.Item1.distanceTo(pair.Item2) < 0.75)
            Next
            Assert.Equal(Global.Aegis.AegisMesh.MeshType.BreakMesh, blast.BreakMesh.Type)
        End Sub

    End Class

End Namespace
