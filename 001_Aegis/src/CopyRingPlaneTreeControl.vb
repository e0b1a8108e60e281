' Lists rings from the active scenario's other stopes that could be copied onto a target stope,
' and builds preview rings from whatever the user selects. SetupStopeRingTree stores the mode,
' scenario and target, then UpdateScenario and UpdateStope clear old previews and rebuild the
' filtered list through PopulateStopeList. On each selection change, the handler drops the
' previous previews and creates new ones from the selected rings' planes. In append mode previews
' are also inserted into the target stope's own ring collection, so DeSelectRings must take them
' out again.
Imports System.Runtime.CompilerServices
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core

Public Class CopyRingPlaneTreeControl
    Inherits StopeRingTreeControl
    Private _targetStope As RingSet
    Private _isInAppendMode As Boolean
    Private _activeScenario As Scenario
    ''' <summary>
    ''' Holds the current previews; PopulateStopeList replaces it with a new empty list, so it is
    ''' Nothing only before the first population.
    ''' </summary>
    Private _generatedRings As List(Of RingEntity)

    Public ReadOnly Property GeneratedRings As List(Of RingEntity)
        Get
            Return _generatedRings
        End Get
    End Property

    Public Sub SetupStopeRingTree(ByVal globalSettings As GlobalSettings, ByVal isInAppendMode As Boolean, ByVal stope As RingSet)
        _isInAppendMode = isInAppendMode
        _activeScenario = globalSettings.ActiveProject.ActiveScenario
        _targetStope = stope
        UpdateScenario(_activeScenario)
    End Sub

    Public  Sub UpdateScenario(ByVal activeScenario As Scenario)
        If _generatedRings IsNot Nothing Then DeSelectRings()
        _activeScenario = activeScenario
        PopulateStopeList()
    End Sub

    Public Sub UpdateStope(ByVal stope As RingSet)
        ' Previews are cleared before the target is reassigned, so append-mode previews are
        ' removed from the old target stope.
        If _generatedRings IsNot Nothing Then DeSelectRings()
        _targetStope = stope
        PopulateStopeList()
    End Sub

    Public  Sub PopulateStopeList()
        _generatedRings = New List(Of RingEntity)
        Me.Stopes = Nothing
        Dim stopeNodes As New List(Of RingSet)()
        ' Without a scenario or a target, the tree is given an empty list.
        If _activeScenario Is Nothing OrElse _targetStope Is Nothing Then
            Me.Stopes = stopeNodes
            Return
        End If
        For Each stope As RingSet In _activeScenario.RingSets
            If stope Is _targetStope Then Continue For
            Dim clonedStope = stope.Clone()
            Dim toBeRemovedRings = New List(Of RingEntity)()
            For Each candidateRing As RingEntity In clonedStope.RingEntities
                ' A NaN intersection parameter means the ring's plane never meets the target's
                ' reference line, so the ring cannot be placed there.
                If Double.IsNaN(_targetStope.ReferenceLine.intersectionParameter(candidateRing.Ring.plane)) Then
                    toBeRemovedRings.Add(candidateRing)
                Else
                    If _isInAppendMode Then
                        For Each targetRing In _targetStope.RingEntities
                            'append mode,remove rings that are at same user plane position with same normal
                            If targetRing.Ring.plane.d = candidateRing.Ring.plane.d AndAlso targetRing.Ring.plane.normal = candidateRing.Ring.plane.normal Then
                                ' Plane d and normal are compared with exact equality, so planes
                                ' differing only by rounding are kept.
                                toBeRemovedRings.Add(candidateRing)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next

            ' Removal happens in a second pass so the collection is not changed while it is being
            ' enumerated.
            For Each toBeRemovedRing In toBeRemovedRings
                clonedStope.RingEntities.Remove(toBeRemovedRing)
            Next
            ' Stopes left with no usable rings are not shown.
            If clonedStope.RingCount > 0 Then
                stopeNodes.Add(clonedStope)
            End If
        Next
        Me.Stopes = stopeNodes
    End Sub

    Public  Sub DeSelectRings()
        ' Snapshot first, because GeneratedRings is modified inside the next loop.
        Dim selectedRings = New List(Of RingEntity)()
        For Each previewRing As RingEntity In GeneratedRings
            selectedRings.Add(previewRing)
        Next

        For Each previewRing As RingEntity In selectedRings
            GeneratedRings.Remove(previewRing)
            ' Outside append mode previews were never added to the target, so only the list entry
            ' is removed.
            If _isInAppendMode = False Then
                Continue For
            End If
            _targetStope.RingEntities.Remove(previewRing)
        Next
    End Sub

    Public  Sub SelectRings(ByVal selectedRings As List(Of RingEntity))
        For Each selectedRing In selectedRings
            ' The preview copies only the plane; its Id joins the source stope ID and ring Id,
            ' e.g. stope "S1" ring "7" gives "S1_7".
            Dim newPlane = New Plane3(selectedRing.Ring.plane.normal, selectedRing.Ring.plane.d)
            Dim previewRing = New RingEntity(New Ring() With {
                   .plane = newPlane
                    })
            previewRing.PreviewMode = True
            previewRing.Id = $"{selectedRing.RingSet.ID}_{selectedRing.Id}"
            If Double.IsNaN(_targetStope.ReferenceLine.intersectionParameter(selectedRing.Ring.plane)) Then
                Continue For
            End If
            If GeneratedRings.Contains(previewRing) Then
                Continue For
            End If
            If _isInAppendMode Then
                _targetStope.RingEntities.Add(previewRing)
            End If
            GeneratedRings.Add(previewRing)
        Next
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub CopyRingTreeControl_StopeRingSelectionChanged(ByVal sender As Object, ByVal args As StopeRingTreeControlEventArgs) Handles Me.SelectedItemsChanged
        ' Previews are rebuilt from scratch on every selection change rather than updated
        ' incrementally.
        DeSelectRings()
        SelectRings(args.SelectedRings)
    End Sub
End Class
