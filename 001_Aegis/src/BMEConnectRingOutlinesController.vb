Public Class BMEConnectRingOutlinesController
    Inherits AbstractVolumeGenerationController

    ''' <summary>
    ''' the ring outlines controller that will be used to generate outlines rings that will in turn be bridged
    ''' </summary>
    Public Property Controller As BridgeRingOutlinesController

    ''' <summary>
    ''' Runs one bridging pass per distinct ring set of the selected rings and publishes the
    ''' combined meshes. A fallback warning is set when nothing at all is built.
    ''' </summary>
    Public Overrides Sub GenerateMeshes()
        OnVolumeGenerationStarted()
        Dim generated_meshes As AegisMeshList = New AegisMeshList

        ' using the bridge controller, generate the volumes and add them to our generated meshes
        Dim ring_sets As IEnumerable(Of RingSet) = SelectedRings.Select(Function(x) x.RingSet).Distinct()

        ' Cleared at the start of each run so a warning from an earlier run does not carry over.
        Warning = String.Empty

        For Each ring_set In ring_sets

            Dim meshes As List(Of RingEntity) = SelectedRings.Where(Function(x) ring_set.RingEntities.Contains(x)).ToList()

            ' if we only have one ring, the bridge controller will fail
            If meshes.Count = 1 Then
                ' Only a count of exactly one sets this warning. A count of zero cannot occur,
                ' because every set comes from the selected rings.
                Warning = My.Resources.UI_Strings.str_NoWireframesCanBeGeneratedForRingSetsWithFewerThanTwoSelectedRings
            End If

            ' This overwrites the selection each time, so after the loop it holds only the last
            ' set's rings.
            Controller.GenerateOutlineController.SelectedRings = meshes
            generated_meshes.AddRange(Controller.GenerateBridgedMeshes())

        Next


        Me.GeneratedMeshes = generated_meshes


        ' An earlier per-set warning takes precedence over this general one.
        If GeneratedMeshes.Count = 0 Then
            ' In case nothing was generated and no warning was set yet, display warning
            If Warning = String.Empty Then
                Warning = My.Resources.UI_Strings.str_TheRingOutlineBridgerWasUnableToGenerateAnyWireframesUsingTheGivenParameters
            End If
        End If

        OnVolumesGenerated()
    End Sub

    Public Overrides Sub ClearGeneratedMeshes()
        ' remove any of the entities we've already added
        Me.GeneratedMeshes = Nothing
        OnVolumesCleared()
    End Sub

    Public Property Warning As String

    Public ReadOnly Property HasWarnings As Boolean
        Get
            ' In Visual Basic, Nothing compares equal to String.Empty, so this is False before the
            ' first run.
            Return Me.Warning <> String.Empty
        End Get
    End Property


End Class
