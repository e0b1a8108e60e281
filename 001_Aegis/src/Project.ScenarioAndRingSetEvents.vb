' Keeps the project's derived state in step with its scenarios: when scenarios are added or
' removed, their ring-set event handlers, ring entities in _CADEntities, reference-line paths,
' project-tree nodes and dependent comparisons are attached or detached to match. Removing ring
' sets takes their reference lines out of the path list. A change to one particular ring-set
' property rebuilds that list from every scenario and regenerates the tree. SaveProjectTreeState
' copies the expansion and selection flags of the current tree into project fields, reading the
' top-level collection nodes as well as every group node.
Option Strict On
Option Explicit On

Imports Aegis.Extensions
Imports Aegis.IO
Imports Aegis.IO.MinovareExport
Imports Aegis.OpenHoleStope
Imports Aegis.PointCloud
Imports Aegis.ProjectTree.ContextMenuOperation
Imports Aegis.ProjectTree.NodeClass
Imports Aegis.Services
Imports Aegis.TriangularMeshBase
Imports Aegis.Utilities
Imports Aegis.UtilityWrapper
Imports Aegis.WireframeBase.IO
Imports Aegis.AegisMesh
Imports calmeZo.Foundation
Imports Lansaren.Api.v4_0.Schema.profile
Imports Lansaren.Api.v4_0.Schema.project
Imports Lansaren.Data.profile
Imports Lansaren.Data.project
Imports Lansaren.Data.scenario
Imports Stroma.Grid
Imports ProjectTree
Imports ProjectTree.NodeClass
Imports System.ComponentModel
Imports System.IO.Compression
Imports System.Management
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml.Linq
Imports UU_CAD
Imports UU_IO
Imports UUBase
Imports UUBase.Common.DataStructures
Imports Lansaren.Data.settings
Imports calmeZo.Aegis.UI.Common.ProjectInterface

Partial Public Class Project
    Implements INotifyPropertyChanged
    Implements ICloneable
    Implements IDisposable
    Implements Aegis.UIInterfaces.IBinaryReportsCollection

    ''' <summary>
    ''' Holds the expanded flag of the void mesh collection node as last captured by
    ''' SaveProjectTreeState.
    ''' </summary>
    Private voidMeshesExpanded As Boolean

    ''' <summary>
    ''' Removals are handled before additions, so a Replace event, which carries both lists, first
    ''' detaches the old scenarios and then attaches the new ones.
    ''' </summary>
    Private Sub OnScenariosCollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            ' Gathers every comparison that refers to a removed scenario across all removed items;
            ' they are deleted from _Comparisons only after the outer loop ends.
            Dim list As New List(Of Comparison)()
            For Each removedScenario As Scenario In e.OldItems
                RemoveHandler removedScenario.RingSets.ElementPropertyChanged, AddressOf OnRingSetElementPropertyChanged
                RemoveHandler removedScenario.RingSets.CollectionChanged, AddressOf OnRingSetsCollectionChanged
                ' A removed active scenario is replaced by the first scenario in _Scenarios that
                ' is not itself being removed; for example, removing A and B from A, B, C while A
                ' is active makes C active. If no such scenario exists, ActiveScenario is left as
                ' it was.
                If removedScenario Is _ActiveScenario Then
                    For Each remainingScenario As Scenario In _Scenarios
                        If Not e.OldItems.Contains(remainingScenario) Then
                            Me.ActiveScenario = remainingScenario
                            Exit For
                        End If
                    Next
                End If

                ' Detaches the scenario from this project, reversing the assignment made when it
                ' was added.
                removedScenario.Project = Nothing
                For Each removedRingSet As RingSet In removedScenario.RingSets
                    For Each entity As RingEntity In removedRingSet.RingEntities
                        ' Undoes the _CADEntities.Add done when the scenario was added, so its
                        ' ring entities leave the CAD entity list.
                        _CADEntities.Remove(entity)
                    Next

                    ' Ring sets without a reference line contributed no path, so there is nothing
                    ' to take out.
                    If removedRingSet.ReferenceLine IsNot Nothing Then
                        Me.RemoveLineFromCadRingSetReferenceLinePaths(removedRingSet.ReferenceLine)
                    End If
                Next

                ' Looks only at direct children of the tree root and removes just the first node
                ' whose Scenario is this exact instance.
                Dim foundNode As ScenarioNode = Nothing
                If _ProjectTree IsNot Nothing Then
                    For Each treeNode As AbstractProjectTreeNode In _ProjectTree.Children
                        Dim candidateNode As ScenarioNode = TryCast(treeNode, ScenarioNode)
                        If candidateNode IsNot Nothing AndAlso candidateNode.Scenario Is removedScenario Then
                            foundNode = candidateNode
                            Exit For
                        End If
                    Next

                    If foundNode IsNot Nothing Then
                        _ProjectTree.remove(foundNode)
                    End If
                End If

                For Each existingComparison As Comparison In _Comparisons
                    ' Only element 0 of each side is checked, so each comparison is expected to
                    ' have at least one blast on both sides; a comparison is stale when either
                    ' side's first blast belongs to the removed scenario.
                    If existingComparison.LeftBlasts(0).Scenario Is removedScenario Then list.Add(existingComparison)
                    If existingComparison.RightBlasts(0).Scenario Is removedScenario Then list.Add(existingComparison)
                Next
            Next

            ' Stale comparisons are collected first and removed afterwards, because removing
            ' from _Comparisons while enumerating it would throw.
            For Each staleComparison As Comparison In list
                _Comparisons.Remove(staleComparison)
            Next
        End If

        If e.NewItems IsNot Nothing Then
            For Each addedScenario As Scenario In e.NewItems
                ' Attaching mirrors the removal branch: set the owner, subscribe the two ring-set
                ' handlers, then register entities and reference lines.
                addedScenario.Project = Me
                AddHandler addedScenario.RingSets.ElementPropertyChanged, AddressOf OnRingSetElementPropertyChanged
                AddHandler addedScenario.RingSets.CollectionChanged, AddressOf OnRingSetsCollectionChanged
                For Each addedRingSet As RingSet In addedScenario.RingSets
                    For Each entity As RingEntity In addedRingSet.RingEntities
                        _CADEntities.Add(entity)
                    Next

                    ' The ContainsPolyline check keeps a path that is already present from being
                    ' added a second time.
                    If addedRingSet.ReferenceLine IsNot Nothing AndAlso Not Me.ContainsPolyline(addedRingSet.ReferenceLine) Then
                        Dim line As AegisPath = addedRingSet.ReferenceLine
                        Me.CADRingSetReferenceLinePaths.Add(addedRingSet.ReferenceLine)
                    End If
                Next

                ' The tree is rebuilt only when one already exists; setting _ProjectTree to
                ' Nothing before CreateTreeNodes makes the rebuild start from scratch.
                If _ProjectTree IsNot Nothing Then
                    _ProjectTree = Nothing
                    UpdateRingSetReferenceLinePaths()
                    CreateTreeNodes()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only removals are acted on here; ring sets added to an existing scenario are picked up later
    ''' when UpdateRingSetReferenceLinePaths runs.
    ''' </summary>
    Private Sub OnRingSetsCollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If e.OldItems IsNot Nothing Then
            For Each item As RingSet In e.OldItems
                If item.ReferenceLine Is Nothing Then Continue For
                Me.RemoveLineFromCadRingSetReferenceLinePaths(item.ReferenceLine)
            Next
        End If
    End Sub

    Private Sub OnRingSetElementPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Dim propertyName = e.PropertyName
        ' Any other property name returns at once; only the one name compared here triggers a full
        ' path rebuild and tree regeneration.
        If propertyName <> k.agb.awqd(28692) Then Return
        UpdateRingSetReferenceLinePaths()
        CreateTreeNodes()
    End Sub

    Private Sub UpdateRingSetReferenceLinePaths()
        ' Empties the list from the last index down, so each RemoveAt leaves the remaining indices
        ' valid; with three paths, i runs 2, 1, 0.
        For i As Integer = CADRingSetReferenceLinePaths.Count - 1 To 0 Step -1
            CADRingSetReferenceLinePaths.RemoveAt(i)
        Next

        ' After the clear, the list is refilled from every scenario's ring sets, skipping
        ' scenarios without ring sets and ring sets without a reference line.
        If Scenarios IsNot Nothing AndAlso Scenarios.Count > 0 Then
            For Each currentScenario As Scenario In Scenarios
                If currentScenario.RingSets Is Nothing OrElse currentScenario.RingSets.Count = 0 Then Continue For
                For Each item As RingSet In currentScenario.RingSets
                    If item.ReferenceLine Is Nothing Then Continue For
                    If Not Me.ContainsPolyline(item.ReferenceLine) Then CADRingSetReferenceLinePaths.Add(item.ReferenceLine)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' With no tree there is nothing to capture, and every stored flag keeps its previous value.
    ''' </summary>
    Private Sub SaveProjectTreeState()
        If _ProjectTree Is Nothing Then Return
        For Each scenarioTreeNode In _ProjectTree.Children.OfType(Of ScenarioTreeNode)
            ' m_ScenarioVisibility must already exist. It is merged, not recreated, so
            ' scenarios missing from the current tree keep their last recorded state.
            If m_ScenarioVisibility.ContainsKey(scenarioTreeNode.Id) Then
                m_ScenarioVisibility(scenarioTreeNode.Id) = scenarioTreeNode.Expanded
            Else
                m_ScenarioVisibility.Add(scenarioTreeNode.Id, scenarioTreeNode.Expanded)
            End If
        Next

        ' These four stores are recreated on every call, unlike m_ScenarioVisibility, so groups
        ' that are no longer in the tree lose their recorded state.
        _meshGroupExpandedStates = New Dictionary(Of Tuple(Of MeshType, String), Boolean)()
        m_PolylineGroupVisibility = New Dictionary(Of String, Boolean)()
        m_PlaneGroupVisibility = New Dictionary(Of String, Boolean)()
        m_PointAssetGroupVisibility = New Dictionary(Of String, Boolean)()
        _selectedMeshGroup = Nothing
        For Each item As AbstractProjectTreeNode In _ProjectTree.FlatChildren()
            Dim meshGroupNode = TryCast(item, MeshGroupCollectionTreeNode)
            If meshGroupNode IsNot Nothing Then
                Dim nodeMeshType As MeshType
                ' Maps the tree's mesh-type enum onto MeshType; any value not listed leaves
                ' nodeMeshType at the default value of MeshType.
                Select Case meshGroupNode.MeshType
                    Case MeshProjectTreeNode.MeshTypeValues.OreContacts
                        nodeMeshType = MeshType.Contact
                    Case MeshProjectTreeNode.MeshTypeValues.StopeOutlines
                        nodeMeshType = MeshType.StopeOutline
                    Case MeshProjectTreeNode.MeshTypeValues.Voids
                        nodeMeshType = MeshType.Void
                    Case MeshProjectTreeNode.MeshTypeValues.Unspecified
                        nodeMeshType = MeshType.Unspecified
                End Select

                ' If several mesh groups are selected, the last one visited is the one kept.
                If meshGroupNode.Selected Then _selectedMeshGroup = New Tuple(Of MeshType, String)(nodeMeshType, meshGroupNode.Id)
                Dim meshGroupKey = New Tuple(Of MeshType, String)(nodeMeshType, DirectCast(item, MeshGroupCollectionTreeNode).Id)
                ' When two groups share a mesh type and Id, the first one visited decides the
                ' stored expanded flag.
                If Not _meshGroupExpandedStates.ContainsKey(meshGroupKey) Then _meshGroupExpandedStates.Add(meshGroupKey, DirectCast(item, MeshGroupCollectionTreeNode).Expanded)
            End If

            Dim pathGroupNode = TryCast(item, PathGroupCollectionTreeNode)
            ' Path groups also keep the first flag seen for a repeated Id.
            If pathGroupNode IsNot Nothing AndAlso m_PolylineGroupVisibility IsNot Nothing AndAlso Not m_PolylineGroupVisibility.ContainsKey(pathGroupNode.Id) Then m_PolylineGroupVisibility.Add(pathGroupNode.Id, DirectCast(item, PathGroupCollectionTreeNode).Expanded)
            Dim planeGroupNode = TryCast(item, PlaneGroupCollectionTreeNode)
            If planeGroupNode IsNot Nothing AndAlso m_PlaneGroupVisibility IsNot Nothing Then m_PlaneGroupVisibility.Add(planeGroupNode.Id, DirectCast(item, PlaneGroupCollectionTreeNode).Expanded)
            Dim pointAssetGroupNode = TryCast(item, PointAssetGroupCollectionTreeNode)
            ' Point-asset groups are written through the indexer, so a later node with the same Id
            ' overwrites an earlier one.
            If pointAssetGroupNode IsNot Nothing AndAlso m_PointAssetGroupVisibility IsNot Nothing Then m_PointAssetGroupVisibility(pointAssetGroupNode.Id) = DirectCast(item, PointAssetGroupCollectionTreeNode).Expanded
        Next

        ' The top-level collection nodes must all be set whenever _ProjectTree is set, since they
        ' are read without null checks.
        _expandWireframesNode = m_WirefamesNode.Expanded
        _expandContactsOrStopeShapesNode = m_ContactsAndStopeShapesMeshCollection.Expanded
        _expandStopeLimitsNode = m_StopesMeshCollection.Expanded
        ' Captures the void mesh collection's flag into voidMeshesExpanded, alongside the other
        ' top-level collection flags.
        voidMeshesExpanded = m_VoidsMeshCollection.Expanded
        _expandPlanesNode = m_PlaneCollectionNode.Expanded
        _expandPolylinesNode = m_PolylineCollectionNode.Expanded
        _expandPointAssetsNode = m_PointAssetCollectionNode.Expanded
    End Sub
End Class
