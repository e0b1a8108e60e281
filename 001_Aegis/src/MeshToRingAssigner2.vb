' Lets a user assign generated meshes to selected rings, with a tree of rings holding their
' assigned meshes (tree_assigned) and a tree of unassigned meshes (tree_unassigned), all backed by
' a BMEVolumeAssignmentController. When the controller reports new meshes or rings, fresh node
' lists are built and both trees are rebuilt from the controller's current assignments. Dragging
' or the assign and unassign buttons move mesh nodes, and the insert and remove events on
' tree_assigned pass each change back to the controller. Selection and focus drive ring
' highlighting and mesh selection in the 3D view, while the bulk buttons call controller methods
' directly. Controller must be set before the user works with the trees, since the handlers use it
' without a null check.
Imports Stroma.Framework
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports CalteNor

Partial Public Class MeshToRingAssigner2
    Implements INotifyPropertyChanged
#Region " Fields & Properties "
    ''' <summary>
    ''' Gets or sets the volume assignment controller to use.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Controller As BMEVolumeAssignmentController
        Get
            Return m_volumeAssignmentController
        End Get

        Set(ByVal value As BMEVolumeAssignmentController)
            ' Returning early for the same instance keeps its handlers from being attached a
            ' second time, which would rebuild the lists twice per change.
            If m_volumeAssignmentController Is value Then Exit Property

            ' The old controller is detached first so its events no longer rebuild this control's
            ' trees.
            If m_volumeAssignmentController IsNot Nothing Then
                RemoveHandler m_volumeAssignmentController.PropertyChanged, AddressOf m_volumeAssignmentController_PropertyChanged
                RemoveHandler m_volumeAssignmentController.VolumesAutoAssigned, AddressOf m_volumeAssignmentController_VolumesAutoAssigned
            End If

            m_volumeAssignmentController = value

            If m_volumeAssignmentController IsNot Nothing Then
                AddHandler m_volumeAssignmentController.PropertyChanged, AddressOf m_volumeAssignmentController_PropertyChanged
                AddHandler m_volumeAssignmentController.VolumesAutoAssigned, AddressOf m_volumeAssignmentController_VolumesAutoAssigned
            End If
        End Set
    End Property
    Private m_volumeAssignmentController As BMEVolumeAssignmentController


    ''' <summary>
    ''' Gets or sets a value indicating whether multiple meshes can be dragged to the same ring at the same time.
    ''' </summary>
    ''' <value><c>true</c> if multiple assignment of meshes to one ring at the same time is allowed, otherwise <c>false</c>.</value>
    <DefaultValue(True)>
    Public Property AllowMultipleAssignment As Boolean = True

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' The event name is matched against NameOf, so "GeneratedMeshes" rebuilds the mesh nodes and
    ''' "SelectedRings" rebuilds the ring nodes, and either one ends in a full tree rebuild; other
    ''' property names are ignored.
    ''' </summary>
    Private Sub m_volumeAssignmentController_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case True
            Case e.PropertyName = NameOf(Controller.GeneratedMeshes)
                UpdateMeshList(Controller.GeneratedMeshes)
            Case e.PropertyName = NameOf(Controller.SelectedRings)
                UpdateRingList(Controller.SelectedRings)
        End Select
    End Sub
    ''' <summary>
    ''' Bulk assignments change only the controller's mapping, so the trees are rebuilt without
    ''' rebuilding the node lists.
    ''' </summary>
    Private Sub m_volumeAssignmentController_VolumesAutoAssigned(sender As Object, e As EventArgs)
        UpdateTrees()
    End Sub
#End Region


#Region " Tree events "
    ''' <summary>
    ''' A drop into tree_assigned is accepted only for a mesh node onto a ring node, so rings never
    ''' nest and meshes never nest under meshes.
    ''' </summary>
    Private Sub tree_assigned_NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs) _
        Handles tree_assigned.NodeDragFeedback
        e.AllowDrop = TypeOf e.ParentNode Is RingNode AndAlso TypeOf e.DragNode Is MeshNode
        ' With single assignment, a ring that already has any child refuses a further mesh.
        If Not AllowMultipleAssignment Then
            'only one mesh per ring is allowed, and the parent ring already has one mesh
            If e.ParentNode IsNot Nothing AndAlso e.ParentNode.Nodes.Count > 0 Then e.AllowDrop = False
        End If
    End Sub
    ''' <summary>
    ''' In tree_unassigned a mesh node may only be dropped onto the single unassigned root.
    ''' </summary>
    Private Sub tree_unassigned_NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs) _
        Handles tree_unassigned.NodeDragFeedback

        e.AllowDrop = TypeOf e.ParentNode Is UnassignedNode AndAlso TypeOf e.DragNode Is MeshNode
    End Sub

    ''' <summary>
    ''' Runs on AfterNodeInsert in tree_assigned, so it covers both drag drops and the assign
    ''' button; only a mesh placed directly under a ring is passed to the controller.
    ''' </summary>
    Private Sub tree_unassigned_AfterNodeDrop(sender As Object, e As TreeNodeCollectionEventArgs) _
        Handles tree_assigned.AfterNodeInsert
        If TypeOf e.Node Is MeshNode Then
            Dim droppedMesh As MeshNode = CType(e.Node, MeshNode)
            Dim targetRing As RingNode = TryCast(e.ParentNode, RingNode)
            If targetRing IsNot Nothing Then
                Dim ring As RingEntity = targetRing.RingEntity
                Controller.AssignMeshToRing(ring, droppedMesh.Mesh)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on AfterNodeRemove in tree_assigned; a mesh taken out from under a ring is unassigned
    ''' from that ring in the controller.
    ''' </summary>
    Private Sub tree_assigned_BeforeNodeDrop(sender As Object, e As TreeNodeCollectionEventArgs) _
        Handles tree_assigned.AfterNodeRemove
        If TypeOf e.Node Is MeshNode Then
            Dim removedMesh As MeshNode = CType(e.Node, MeshNode)
            Dim sourceRing As RingNode = TryCast(e.ParentNode, RingNode)
            If sourceRing IsNot Nothing Then
                Dim ring As RingEntity = sourceRing.RingEntity
                If ring IsNot Nothing Then
                    Controller.UnassignMeshFromRing(ring, removedMesh.Mesh)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Both trees share this handler, so a selection in either one refreshes the buttons and shows
    ''' that node in the 3D view.
    ''' </summary>
    Private Sub tree_unassigned_AfterNodeSelect(sender As Object, e As AdvTreeNodeEventArgs) _
        Handles tree_unassigned.AfterNodeSelect, tree_assigned.AfterNodeSelect
        UpdateAssignmentButtonStates()
        UpdateVisualization(e.Node)
    End Sub
    Private Sub tree_unassigned_AfterNodeDeselect(sender As Object, e As AdvTreeNodeEventArgs) _
        Handles tree_unassigned.AfterNodeDeselect, tree_assigned.AfterNodeDeselect
        UpdateAssignmentButtonStates()
        ResetVisualization(e.Node)
    End Sub

    ''' <summary>
    ''' Only the focused tree's selection stays shown: the other tree's selection is reset first,
    ''' then this tree's is applied.
    ''' </summary>
    Private Sub tree_assigned_GotFocus() Handles tree_assigned.GotFocus
        If tree_unassigned.SelectedNode IsNot Nothing Then ResetVisualization(tree_unassigned.SelectedNode)
        If tree_assigned.SelectedNode IsNot Nothing Then UpdateVisualization(tree_assigned.SelectedNode)
    End Sub
    Private Sub tree_unassigned_GotFocus() Handles tree_unassigned.GotFocus
        If tree_assigned.SelectedNode IsNot Nothing Then ResetVisualization(tree_assigned.SelectedNode)
        If tree_unassigned.SelectedNode IsNot Nothing Then UpdateVisualization(tree_unassigned.SelectedNode)
    End Sub


    ''' <summary>
    ''' Assigning needs a ring selected on the assigned side and a mesh selected on the unassigned
    ''' side.
    ''' </summary>
    Private Sub UpdateAssignmentButtonStates()
        btn_assign_mesh.Enabled = tree_assigned.SelectedNode IsNot Nothing AndAlso TypeOf tree_assigned.SelectedNode Is RingNode AndAlso TypeOf tree_unassigned.SelectedNode Is MeshNode
        ' AndAlso short-circuits when the button is already disabled, so Nodes is never read on a
        ' missing selection.
        If Not AllowMultipleAssignment Then btn_assign_mesh.Enabled = btn_assign_mesh.Enabled AndAlso (tree_assigned.SelectedNode.Nodes.Count = 0)
        ' A mesh node can exist in tree_assigned only under a ring, so this enables unassigning
        ' exactly when an assigned mesh is selected.
        btn_unassign_mesh.Enabled = TypeOf tree_assigned.SelectedNode Is MeshNode
    End Sub


    ''' <summary>
    ''' Updates the visualization of the node in the 3D render widget. To this end a ring will be highlighted or a mesh
    ''' will be selected.
    ''' </summary>
    ''' <param name="treeNode">The node that was selected or received the focus.</param>
    Private Sub UpdateVisualization(ByVal treeNode As Node)
        ' An UnassignedNode matches neither cast and changes nothing in the view.
        Dim selectedRing As RingNode = TryCast(treeNode, RingNode)
        Dim selectedMesh As MeshNode = TryCast(treeNode, MeshNode)

        If selectedRing IsNot Nothing Then HighlightRing(selectedRing.RingEntity)
        If selectedMesh IsNot Nothing Then SelectMesh(selectedMesh.Mesh)
    End Sub

    ''' <summary>
    ''' Resets the visualization of the node in the 3D render widget, i.e. shows the ring coloring again
    ''' or deselects the mesh.
    ''' </summary>
    ''' <param name="treeNode">The node that was deselected or lost the focus.</param>
    Private Sub ResetVisualization(ByVal treeNode As Node)
        Dim selectedRing As RingNode = TryCast(treeNode, RingNode)
        Dim selectedMesh As MeshNode = TryCast(treeNode, MeshNode)

        If selectedRing IsNot Nothing Then ShowRingColoring(selectedRing.RingEntity)
        If selectedMesh IsNot Nothing Then DeselectMesh(selectedMesh.Mesh)
    End Sub


    Private Sub HighlightRing(ByVal ring As RingEntity)
        If ring IsNot Nothing Then
            Controller.HighlightedRing = ring
            ' Highlighting a ring also selects every mesh assigned to it.
            Controller.SelectMeshesAssignedToRing(ring, True)
        End If
    End Sub
    ''' <summary>
    ''' Clearing the ring highlight first means a selected mesh is never shown together with a
    ''' highlighted ring.
    ''' </summary>
    Private Sub SelectMesh(ByVal mesh As AegisMesh)
        If mesh IsNot Nothing Then
            Controller.HighlightedRing = Nothing
            mesh.Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Undoes HighlightRing by clearing the highlight and deselecting the ring's meshes.
    ''' </summary>
    Private Sub ShowRingColoring(ByVal ring As RingEntity)
        Controller.HighlightedRing = Nothing
        Controller.SelectMeshesAssignedToRing(ring, False)
    End Sub
    Private Sub DeselectMesh(ByVal mesh As AegisMesh)
        If mesh IsNot Nothing Then
            mesh.Selected = False
        End If
    End Sub
#End Region


#Region " Button click events "
    ''' <summary>
    ''' The controller is not called here; the assignment is recorded only through the tree_assigned
    ''' AfterNodeInsert handler.
    ''' </summary>
    Private Sub btn_assign_mesh_Click(sender As Object, e As EventArgs) Handles btn_assign_mesh.Click
        If TypeOf tree_assigned.SelectedNode Is RingNode Then
            If TypeOf tree_unassigned.SelectedNode Is MeshNode Then
                tree_assigned.SelectedNode.Nodes.Add(tree_unassigned.SelectedNode)
                tree_assigned.SelectedNode.Expand()
                ' The ring is shown again so its newly added mesh appears selected in the 3D view.
                UpdateVisualization(tree_assigned.SelectedNode)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The mesh node moves back under the unassigned root, and the controller learns of it only
    ''' through the tree_assigned AfterNodeRemove handler.
    ''' </summary>
    Private Sub btn_unassign_mesh_Click(sender As Object, e As EventArgs) Handles btn_unassign_mesh.Click
        If TypeOf tree_assigned.SelectedNode Is MeshNode Then
            unassigned_node.Nodes.Add(tree_assigned.SelectedNode)
            unassigned_node.Expand()
        End If
    End Sub

    Private Sub btn_front_assign_Click(sender As Object, e As EventArgs) Handles btn_front_assign.Click
        Controller.AssignMeshesInFrontOfRings()
    End Sub

    Private Sub btn_back_assign_Click(sender As Object, e As EventArgs) Handles btn_back_assign.Click
        Controller.AssignMeshesBehindRings()
    End Sub

    Private Sub btn_index_assign_Click(sender As Object, e As EventArgs) Handles btn_index_assign.Click
        Controller.AssignArbitraryMeshes()
    End Sub

    ''' <summary>
    ''' Resets the controller's assignment.
    ''' </summary>
    Private Sub btn_unassign_all_Click(sender As Object, e As EventArgs) Handles btn_unassign_all.Click
        Controller.InitializeMeshAssignment()
    End Sub

    ''' <summary>
    ''' Calls the same controller method as btn_front_assign.
    ''' </summary>
    Private Sub btn_auto_assign_Click(sender As Object, e As EventArgs) Handles btn_auto_assign.Click
        Controller.AssignMeshesInFrontOfRings()
    End Sub

    Private Sub btn_export_Click(sender As Object, e As EventArgs) Handles btn_export.Click
        Controller.RequestMeshExport()
    End Sub
#End Region


#Region " Tree lists "
    ''' <summary>
    ''' Recreated on every tree rebuild, so any reference to an older instance no longer sits in
    ''' tree_unassigned.
    ''' </summary>
    Private unassigned_node As UnassignedNode
    Private _meshNodes As New List(Of MeshNode)
    ''' <summary>
    ''' Holds the ring nodes shown as roots of tree_assigned.
    ''' </summary>
    Private _unassignMeshNodes As New List(Of RingNode)

    ''' <summary>
    ''' Replaces the ring nodes with new ones; a Nothing sequence leaves no rings.
    ''' </summary>
    Private Sub UpdateRingList(ByVal rings As IEnumerable(Of RingEntity))
        _unassignMeshNodes = New List(Of RingNode)
        If rings IsNot Nothing Then
            For Each ring In rings
                ' A ring missing from RingColors gets the controller's UnassignedColor swatch; the
                ' colour is fixed when the node is built.
                Dim ringcolor = If(Controller.RingColors.ContainsKey(ring), Controller.RingColors(ring), BMEVolumeAssignmentController.UnassignedColor)
                Dim rn As New RingNode(ring, ringcolor)
                _unassignMeshNodes.Add(rn)
            Next
        End If

        UpdateTrees()
    End Sub

    ''' <summary>
    ''' Replaces the mesh nodes with new ones; a Nothing sequence leaves an empty list.
    ''' </summary>
    Private Sub UpdateMeshList(ByVal meshes As IEnumerable(Of AegisMesh))
        _meshNodes = New List(Of MeshNode)
        If meshes IsNot Nothing Then
            For Each mesh In meshes
                Dim newNode = New MeshNode(mesh)
                _meshNodes.Add(newNode)
            Next
        End If

        UpdateToolbarStates()
        UpdateTrees()
    End Sub

    Private Sub UpdateToolbarStates()
        ' With zero meshes all six bulk buttons are disabled; with one or more they are all
        ' enabled.
        Dim hasMeshes As Boolean = _meshNodes Is Nothing OrElse _meshNodes.Count > 0
        btn_auto_assign.Enabled = hasMeshes
        btn_front_assign.Enabled = hasMeshes
        btn_back_assign.Enabled = hasMeshes
        btn_index_assign.Enabled = hasMeshes
        btn_unassign_all.Enabled = hasMeshes
        btn_export.Enabled = hasMeshes
    End Sub

    Private Sub UpdateTrees()
        ' Both trees are rebuilt from scratch from the current ring list and mesh list, which start
        ' out empty.
        tree_assigned.Nodes.Clear()
        tree_unassigned.Nodes.Clear()

        ' The root must exist before the mesh loop, because GetMappedRingNode falls back to it.
        unassigned_node = New UnassignedNode()
        tree_unassigned.Nodes.Add(unassigned_node)
        unassigned_node.ExpandAll()

        For Each rNode In _unassignMeshNodes
            ' Ring nodes are reused between rebuilds, so their old mesh children are dropped
            ' before the meshes are placed again.
            rNode.Nodes.Clear()
            tree_assigned.Nodes.Add(rNode)
            rNode.ExpandAll()
        Next

        For Each mNode In _meshNodes
            ' Every rebuild clears the 3D selection of all listed meshes.
            If mNode.Mesh IsNot Nothing Then mNode.Mesh.Selected = False
            ' A mesh with no ring goes under the unassigned root, otherwise under its ring's node.
            Dim r = Controller.GetAssignedRing(mNode.Mesh)
            If r Is Nothing Then
                unassigned_node.Nodes.Add(mNode)
            Else
                GetMappedRingNode(r).Nodes.Add(mNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks up the ring node by reference; for meshes A on listed ring R1 and B on an unlisted
    ''' ring, A lands under R1 and B under the unassigned root.
    ''' </summary>
    Private Function GetMappedRingNode(ByVal r As RingEntity) As Node
        For Each rNode In _unassignMeshNodes
            If rNode.RingEntity Is r Then Return rNode
        Next
        Return unassigned_node
    End Function

#End Region


#Region " Tree nodes "
    ''' <summary>A legend swatch: a square of the fill colour with a border.</summary>
    Private Shared Function LegendBitmap(fill As Color, border As Color, width As Integer, height As Integer) As Bitmap
        ' The caller owns the returned bitmap, which becomes a node's image.
        Dim swatch As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(swatch), brush As New SolidBrush(fill), pen As New Pen(border)
            ' Width and height are reduced by one because DrawRectangle covers one pixel more than
            ' its size, so for 16 by 16 the border falls on pixels 0 and 15.
            g.FillRectangle(brush, 0, 0, width - 1, height - 1)
            g.DrawRectangle(pen, 0, 0, width - 1, height - 1)
        End Using
        Return swatch
    End Function

    ''' <summary>
    ''' Root node of tree_assigned for one ring, shown as the ring's Id with a colour swatch.
    ''' </summary>
    Private Class RingNode
        Inherits Node
        Private _ring As RingEntity
        Sub New(ByVal ring As RingEntity, color As Color)
            _ring = ring
            Me.Image = LegendBitmap(color, Color.Black, 16, 16)
            ' ring must not be Nothing, because its Id is read here.
            Me.Text = ring.Id
        End Sub
        Public ReadOnly Property RingEntity As RingEntity
            Get
                Return _ring
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Marker type for the single root of tree_unassigned, checked by the drag feedback handlers.
    ''' </summary>
    Private Class UnassignedNode
        Inherits Node

    End Class

    ''' <summary>
    ''' Node for one mesh, shown as the mesh's Id with a swatch of the mesh's colour taken at
    ''' construction.
    ''' </summary>
    Private Class MeshNode
        Inherits Node
        Private _mesh As AegisMesh
        Sub New(ByVal mesh As AegisMesh)
            _mesh = mesh
            ' mesh must not be Nothing, because its colour and Id are read here.
            Me.Image = LegendBitmap(mesh.Color, Color.Black, 16, 16)
            Me.Text = mesh.Id
        End Sub

        Public ReadOnly Property Mesh As AegisMesh
            Get
                Return _mesh
            End Get
        End Property
    End Class
#End Region

End Class
