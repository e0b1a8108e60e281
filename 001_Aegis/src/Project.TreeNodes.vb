' Builds and refreshes the project's navigation tree. A single ProjectNode root holds collection
' nodes for wireframes, polylines, planes and point assets, plus nodes for the mine, rock types,
' block model, scenarios and comparisons. CreateTreeNodes builds this skeleton once and keeps the
' collection nodes in fields. Each reset method then clears one collection and refills it from the
' project's CAD data, calling CreateTreeNodes first if that collection node does not exist yet.
' Grouped planes, point assets and polylines go under group nodes matched by name, and the stored
' expansion states are applied again after each rebuild.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Aegis.Extensions
Imports Aegis.UIInterfaces
Imports calmeZo.Aegis.UI.Assets
Imports ProjectTree.NodeClass
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

''' <summary>
''' Project-related class
''' </summary>
Partial Public Class Project
    Implements INotifyPropertyChanged, ICloneable, IDisposable, IBinaryReportsCollection

#Region "fields"
    ''' <summary>
    ''' These four flags are always set together at the end of CreateTreeNodes, on the first build
    ''' and on every later call alike.
    ''' </summary>
    Private _treeInvalidated As Boolean
    Private _treeLayoutChanged As Boolean
    Private _treeRefreshPending As Boolean
    Private _treeChanged As Boolean

    ''' <summary>
    ''' Remembered expansion states. They are copied onto the collection nodes when CreateTreeNodes
    ''' builds them and again after a reset method refills a collection.
    ''' </summary>
    Private _expandWireframesNode As Boolean
    Private _expandStopeLimitsNode As Boolean
    Private _expandContactsOrStopeShapesNode As Boolean
    Private _expandPlanesNode As Boolean
    Private _expandPointAssetsNode As Boolean
    Private _expandPolylinesNode As Boolean

    ''' <summary>
    ''' Keyed by scenario ID, and a scenario with no entry gets an expanded node. It is read without
    ''' a null check, so it must be non-Nothing whenever the tree is first built with any scenarios.
    ''' </summary>
    Private m_ScenarioVisibility As Dictionary(Of String, Boolean)

    ''' <summary>
    ''' CreateTreeNodes always builds these three nodes, even when it does not attach them to the
    ''' root, so these references are set whether or not the node is shown.
    ''' </summary>
    Private m_MineTreeNode As GenericProjectTreeNode(Of Mine)
    Private m_OreTypeTreeNode As GenericProjectTreeNode(Of Rock)
    Private m_HostRockTreeNode As GenericProjectTreeNode(Of Rock)
    Private m_WirefamesNode As WireframeCollectionNode
    Private m_PlaneCollectionNode As PlaneCollectionNode
    Private m_PointAssetCollectionNode As PointAssetCollectionNode
    Private m_PolylineCollectionNode As PolylineCollectionNode
    ''' <summary>
    ''' These three mesh collections sit under m_WirefamesNode, not the root. resetMeshes has to add
    ''' them back after it clears that node.
    ''' </summary>
    Private m_VoidsMeshCollection As MeshCollectionTreeNode
    Private m_StopesMeshCollection As MeshCollectionTreeNode
    Private m_ContactsAndStopeShapesMeshCollection As MeshCollectionTreeNode
    Private m_BlockModelNode As BlockModelNode

    ''' <summary>
    ''' Keyed by group name. A dictionary is read only when a group node is first created, so a name
    ''' with no entry leaves that node's default expansion.
    ''' </summary>
    Private m_PlaneGroupVisibility As Dictionary(Of String, Boolean)
    Private m_PointAssetGroupVisibility As Dictionary(Of String, Boolean)
    Private m_PolylineGroupVisibility As Dictionary(Of String, Boolean)


#End Region

#Region "methods"

    ''' <summary>
    ''' Builds the tree once, while _ProjectTree is still Nothing; later calls only set the refresh
    ''' flags and raise the event. The collection nodes start empty and are filled by the reset
    ''' methods. Top-level order is wireframes, polylines, planes, point assets, mine, ore type,
    ''' host rock, block model, scenarios, then comparisons.
    ''' </summary>
    Private Sub CreateTreeNodes()
        CheckState()
        If _ProjectTree Is Nothing Then
            _ProjectTree = New ProjectNode(Me)

            m_MineTreeNode = New GenericProjectTreeNode(Of Mine)(My.Resources.UI_Strings.str_Mine, Me.Mine, False)
            m_OreTypeTreeNode = New GenericProjectTreeNode(Of Rock)(My.Resources.UI_Strings.str_Ore_Type, Me.Ore, False)
            m_HostRockTreeNode = New GenericProjectTreeNode(Of Rock)(My.Resources.UI_Strings.str_Host_Rock, Me.HostRock, False)

            m_WirefamesNode = New WireframeCollectionNode(_GlobalSettings, True) With {.Expanded = _expandWireframesNode}
            _ProjectTree.add(m_WirefamesNode)

            m_PolylineCollectionNode = New PolylineCollectionNode(_GlobalSettings) With {.Expanded = _expandPolylinesNode}
            _ProjectTree.add(m_PolylineCollectionNode)

            m_PlaneCollectionNode = New PlaneCollectionNode(_GlobalSettings) With {.Expanded = _expandPlanesNode}
            _ProjectTree.add(m_PlaneCollectionNode)

            m_PointAssetCollectionNode = New PointAssetCollectionNode(_GlobalSettings) With {.Expanded = _expandPointAssetsNode}
            _ProjectTree.add(m_PointAssetCollectionNode)

            m_VoidsMeshCollection = New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Voids, MeshCollectionTreeNode.MeshCollectionType.void)
            m_StopesMeshCollection = New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Stope_Limits, MeshCollectionTreeNode.MeshCollectionType.StopeBoundary)
            m_ContactsAndStopeShapesMeshCollection = New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Ore_Contacts_or_Stope_Shapes, MeshCollectionTreeNode.MeshCollectionType.contact)

            m_WirefamesNode.add(m_VoidsMeshCollection)
            m_WirefamesNode.add(m_StopesMeshCollection)
            m_WirefamesNode.add(m_ContactsAndStopeShapesMeshCollection)

            ' When the settings object is missing, empty nodes are not shown.
            Dim showEmptyTreeNodes As Boolean = (_GlobalSettings IsNot Nothing AndAlso _GlobalSettings.Theme.ShowEmptyTreeNodes)

            ' For example, if _Ore is Nothing and ShowEmptyTreeNodes is False, the ore type node
            ' is left off the root, although m_OreTypeTreeNode still exists.
            If _Mine IsNot Nothing Or showEmptyTreeNodes Then _ProjectTree.add(m_MineTreeNode)
            If _Ore IsNot Nothing Or showEmptyTreeNodes Then _ProjectTree.add(m_OreTypeTreeNode)
            If _HostRock IsNot Nothing Or showEmptyTreeNodes Then _ProjectTree.add(m_HostRockTreeNode)

            ' The block model has no show-empty option. If there is no block model at the first
            ' build, m_BlockModelNode stays Nothing.
            If _BlockModel IsNot Nothing Then
                m_BlockModelNode = New BlockModelNode(Me)
                _ProjectTree.add(m_BlockModelNode)
            End If

            For Each scenario As Scenario In _Scenarios
                ' For example, an ID with no entry gives an expanded node, and an ID stored as
                ' False gives a collapsed one.
                _ProjectTree.add(New ScenarioNode(Me.GlobalSettings, scenario) With {.Expanded = Not m_ScenarioVisibility.ContainsKey(scenario.ID) OrElse m_ScenarioVisibility(scenario.ID)})
            Next

            For Each comparison As Comparison In _Comparisons
                ' Comparison nodes get no expansion setting here.
                _ProjectTree.add(New ComparisonNode(comparison, _GlobalSettings))
            Next
        End If

        ' This point is reached on every call, so a repeated call raises PropertyChanged for
        ' "ProjectTree" again without rebuilding anything.
        _treeInvalidated = True
        _treeRefreshPending = True
        _treeLayoutChanged = True
        _treeChanged = True
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ProjectTree"))
    End Sub


#Region "CAD Children"
    ''' <summary>
    ''' Clears the plane collection and rebuilds it from CADPlanes in list order, skipping entries
    ''' that are not AegisPlane. Calling CreateTreeNodes first makes sure the collection node exists
    ''' before clearChildren runs.
    ''' </summary>
    Private Sub resetPlanes()
        CheckState()
        If Me.m_PlaneCollectionNode Is Nothing Then Me.CreateTreeNodes()
        Me.m_PlaneCollectionNode.clearChildren()
        For Each plane As CADPlane In Me.CADPlanes
            If TypeOf plane Is AegisPlane Then
                addPlaneToTree(DirectCast(plane, AegisPlane))
            End If
        Next
        Me.m_PlaneCollectionNode.Expanded = _expandPlanesNode
    End Sub

    ''' <summary>
    ''' A plane whose GroupName is Nothing or empty goes directly under the collection. Otherwise it
    ''' goes under the group node whose Text equals that name, and the group is created on first
    ''' use. Later planes with the same name then join that group, so its stored expansion state is
    ''' applied only once per rebuild.
    ''' </summary>
    Private Sub addPlaneToTree(plane As AegisPlane)
        If String.IsNullOrEmpty(plane.GroupName) Then
            Me.m_PlaneCollectionNode.add(New PlaneNode(plane, Me))
            Return
        End If
        Dim groupNode As PlaneGroupNode
        Dim existingGroups As ReadOnlyCollection(Of AbstractProjectTreeNode) = Me.m_PlaneCollectionNode.Children
        Dim parentNodeQuery As IEnumerable(Of AbstractProjectTreeNode) = existingGroups.Where(Function(n As AbstractProjectTreeNode) TypeOf n Is PlaneGroupNode).Where(Function(g As AbstractProjectTreeNode) TypeOf g Is PlaneGroupNode AndAlso g.Text = plane.GroupName)
        ' Indexing the query returns the first matching group node, or Nothing when no group
        ' matches, which leads to the creation branch.
        Dim parentNode As AbstractProjectTreeNode = parentNodeQuery(0)
        If parentNode Is Nothing Then
            groupNode = New PlaneGroupNode(plane.GroupName, Me)
            Me.m_PlaneCollectionNode.add(groupNode)
            groupNode.add(New PlaneNode(plane, Me))
            If Me.m_PlaneGroupVisibility IsNot Nothing Then
                If Me.m_PlaneGroupVisibility.ContainsKey(plane.GroupName) Then
                    groupNode.Expanded = Me.m_PlaneGroupVisibility(plane.GroupName)
                End If
            End If
        Else
            parentNode.add(New PlaneNode(plane, Me))
        End If
    End Sub

    ''' <summary>
    ''' Works like resetPlanes, except that every PointAsset is added with no type filter.
    ''' </summary>
    Private Sub resetPointAssets()
        CheckState()
        If Me.m_PointAssetCollectionNode Is Nothing Then Me.CreateTreeNodes()
        Me.m_PointAssetCollectionNode.clearChildren()
        For Each pAsset As PointAsset In Me.PointAssets
            addPointAssetToTree(pAsset)
        Next
        Me.m_PointAssetCollectionNode.Expanded = _expandPointAssetsNode
    End Sub
    ''' <summary>
    ''' Uses the same grouping rule as planes: assets without a group go straight under the
    ''' collection, named groups are matched by node Text, and m_PointAssetGroupVisibility is
    ''' applied only when a group node is created.
    ''' </summary>
    Private Sub addPointAssetToTree(pAsset As PointAsset)
        If String.IsNullOrEmpty(pAsset.GroupName) Then
            Me.m_PointAssetCollectionNode.add(New PointAssetNode(pAsset, Me))
        Else
            Dim groupNode As PointAssetGroupNode
            Dim existingGroups As ReadOnlyCollection(Of AbstractProjectTreeNode) = Me.m_PointAssetCollectionNode.Children
            Dim parentNodeQuery As IEnumerable(Of AbstractProjectTreeNode) = existingGroups.Where(Function(n As AbstractProjectTreeNode) TypeOf n Is PointAssetGroupNode).Where(Function(g As AbstractProjectTreeNode) TypeOf g Is PointAssetGroupNode AndAlso g.Text = pAsset.GroupName)
            Dim parentNode As AbstractProjectTreeNode = parentNodeQuery(0)
            If parentNode Is Nothing Then
                groupNode = New PointAssetGroupNode(pAsset.GroupName, Me)
                Me.m_PointAssetCollectionNode.add(groupNode)
                groupNode.add(New PointAssetNode(pAsset, Me))
                If Me.m_PointAssetGroupVisibility IsNot Nothing Then
                    If Me.m_PointAssetGroupVisibility.ContainsKey(pAsset.GroupName) Then
                        groupNode.Expanded = Me.m_PointAssetGroupVisibility(pAsset.GroupName)
                    End If
                End If
            Else
                parentNode.add(New PointAssetNode(pAsset, Me))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the polyline collection from _CADPaths and keeps only AegisPath entries, in list
    ''' order.
    ''' </summary>
    Private Sub resetReferenceLines()
        CheckState()
        If Me.m_PolylineCollectionNode Is Nothing Then
            CreateTreeNodes()
        End If
        Me.m_PolylineCollectionNode.clearChildren()
        For Each l As CADLinearPath In Me._CADPaths
            If TypeOf l Is AegisPath Then
                addReferenceLine(DirectCast(l, AegisPath))
            End If
        Next
        Me.m_PolylineCollectionNode.Expanded = Me._expandPolylinesNode
    End Sub


    ''' <summary>
    ''' A line is added only when ContainsReferenceLine returns False for it. Otherwise nothing is
    ''' added, whether or not it has a group. Ungrouped lines go straight under the collection, and
    ''' grouped ones use the same name matching as planes.
    ''' </summary>
    Private Sub addReferenceLine(line As AegisPath)
        If String.IsNullOrEmpty(line.GroupName) AndAlso Not Me.ContainsReferenceLine(line) Then
            Me.m_PolylineCollectionNode.add(New PathNode(line, Me))
            Return
        End If

        If Not Me.ContainsReferenceLine(line) Then
            Dim groupNode As PolylineGroupNode
            Dim existingGroups As ReadOnlyCollection(Of AbstractProjectTreeNode) = Me.m_PolylineCollectionNode.Children
            Dim parentNodeQuery As IEnumerable(Of AbstractProjectTreeNode) = existingGroups.Where(Function(n As AbstractProjectTreeNode) TypeOf n Is PolylineGroupNode).Where(Function(g As AbstractProjectTreeNode) TypeOf g Is PolylineGroupNode AndAlso g.Text = line.GroupName)
            ' This gives the first PolylineGroupNode whose Text equals the line's group name, or
            ' Nothing when no such group exists yet.
            Dim parentNode As AbstractProjectTreeNode = parentNodeQuery(0)
            If parentNode Is Nothing Then
                groupNode = New PolylineGroupNode(line.GroupName, Me)
                Me.m_PolylineCollectionNode.add(groupNode)
                groupNode.add(New PathNode(line, Me))
                ' Stored polyline group visibility is applied only to a newly created group node,
                ' not when a line joins an existing one.
                If Me.m_PolylineGroupVisibility IsNot Nothing AndAlso Me.m_PolylineGroupVisibility.ContainsKey(line.GroupName) Then
                    groupNode.Expanded = Me.m_PolylineGroupVisibility(line.GroupName)
                End If
            Else
                parentNode.add(New PathNode(line, Me))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clearing the wireframes node also detaches the three mesh collection nodes. They are cleared
    ''' and added back first, which keeps them ahead of any distribution sphere meshes added
    ''' directly to the wireframes node.
    ''' </summary>
    Private Sub resetMeshes()
        CheckState()
        Dim keyedMeshesByType As New HashSet(Of AegisMesh)
        If Me.m_WirefamesNode Is Nothing Then Me.CreateTreeNodes()
        'clear any 3d/wire frame nodes
        Me.m_WirefamesNode.clearChildren()
        Me.m_VoidsMeshCollection.clearChildren()
        Me.m_StopesMeshCollection.clearChildren()
        Me.m_ContactsAndStopeShapesMeshCollection.clearChildren()
        Me.m_WirefamesNode.add(Me.m_VoidsMeshCollection)
        Me.m_WirefamesNode.add(Me.m_StopesMeshCollection)
        Me.m_WirefamesNode.add(Me.m_ContactsAndStopeShapesMeshCollection)

        For Each inst As CADMesh In CADMeshes
            If TypeOf inst Is AegisMesh Then
                Dim m As AegisMesh = DirectCast(inst, AegisMesh)
                ' Meshes are routed by type. Contact goes to contacts or stope shapes,
                ' StopeOutline to stope limits, Void to voids, and DistributionSphere directly
                ' under the wireframes node. NotDirectlyReferenceable and any other type are not
                ' shown.
                If m.Type <> AegisMesh.MeshType.NotDirectlyReferenceable Then
                    If m.Type = AegisMesh.MeshType.Contact Then
                        addMeshToTree(m, Me.m_ContactsAndStopeShapesMeshCollection)
                    ElseIf m.Type = AegisMesh.MeshType.StopeOutline Then
                        addMeshToTree(m, Me.m_StopesMeshCollection)
                    ElseIf m.Type = AegisMesh.MeshType.Void Then
                        addMeshToTree(m, Me.m_VoidsMeshCollection)
                    ElseIf m.Type = AegisMesh.MeshType.DistributionSphere Then
                        addMeshToTree(m, Me.m_WirefamesNode)
                    End If
                End If
            End If
        Next

        ' Expansion is restored only after the refill, because clearing and re-adding children can
        ' leave the nodes in a different state.
        Me.m_WirefamesNode.Expanded = Me._expandWireframesNode
        Me.m_VoidsMeshCollection.Expanded = Me.m_VoidsMeshCollection.Expanded
        Me.m_StopesMeshCollection.Expanded = Me._expandStopeLimitsNode
        Me.m_ContactsAndStopeShapesMeshCollection.Expanded = Me._expandContactsOrStopeShapesNode

    End Sub
#End Region

#End Region

End Class
