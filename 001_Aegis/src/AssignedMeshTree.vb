' Shows the controller's selected rings as top-level nodes in a tree, with each generated mesh
' nested under the ring the controller assigns it to. Changes to the controller's ring list or
' mesh list, and auto-assignment, rebuild the tree from two node lists held here. Selecting or
' deselecting a node in the tree passes back to the controller as a ring highlight or as mesh
' selection flags.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Public Class AssignedMeshTree
    Implements INotifyPropertyChanged

    Partial Private Class RingNode : Inherits Node
        Public ReadOnly Property RingEntity As RingEntity

        ''' <summary>The ring under its local name, marked with its assignment colour.</summary>
        Sub New(ByVal ring As RingEntity, color As Color)
            RingEntity = ring
            Me.Image = ColorSwatch(color)
            Me.Text = ring.Id
        End Sub
    End Class

    Partial Private Class MeshNode : Inherits Node
        Public ReadOnly Property Mesh As AegisMesh

        ''' <summary>The mesh under its name, marked with its colour.</summary>
        Sub New(ByVal mesh As AegisMesh)
            Me.Mesh = mesh
            Me.Image = ColorSwatch(mesh.Color)
            Me.Text = mesh.Id
        End Sub
    End Class

    ''' <summary>A 16-pixel square of the colour with a black border, the image of a node.</summary>
    Private Shared Function ColorSwatch(c As Color) As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g = Graphics.FromImage(bmp), b As New SolidBrush(c)
            g.FillRectangle(b, 2, 2, 12, 12)
            g.DrawRectangle(Pens.Black, 2, 2, 12, 12)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Node objects are kept here between rebuilds and re-attached on each rebuild, so their images
    ''' and texts are built only when the lists are replaced.
    ''' </summary>
    Private _AssignedMeshes As New List(Of MeshNode)
    Private _AssignedRings As New List(Of RingNode)

    Private _Controller As BMEVolumeAssignmentController

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Controller As BMEVolumeAssignmentController
        Get
            Return _Controller
        End Get
        Set(value As BMEVolumeAssignmentController)
            ' Handlers move from the old controller to the new one, so only the current
            ' controller's events rebuild this tree; assigning the same instance again does
            ' nothing.
            If _Controller IsNot value Then
                If _Controller IsNot Nothing Then
                    RemoveHandler _Controller.PropertyChanged, AddressOf OnControllerPropertyChanged
                    RemoveHandler _Controller.VolumesAutoAssigned, AddressOf OnVolumesAutoAssigned
                End If
                _Controller = value
                If _Controller IsNot Nothing Then
                    AddHandler _Controller.PropertyChanged, AddressOf OnControllerPropertyChanged
                    AddHandler _Controller.VolumesAutoAssigned, AddressOf OnVolumesAutoAssigned
                End If
            End If
        End Set
    End Property

    Private Sub OnControllerPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            ' NameOf yields only the member name, e.g. "SelectedRings", which matches the name the
            ' controller raises.
            Case NameOf(_Controller.SelectedRings)
                SetAssignedRings(_Controller.SelectedRings)
            Case NameOf(_Controller.GeneratedMeshes)
                SetAssignedMeshes(_Controller.GeneratedMeshes)
        End Select
    End Sub

    Private Sub OnVolumesAutoAssigned(sender As Object, e As EventArgs)
        UpdateNodes()
    End Sub

    Private Sub OnNodeSelected(sender As Object, e As AdvTreeNodeEventArgs) Handles tree_assigned.AfterNodeSelect
        SelectNode(e.Node)
    End Sub
    Private Sub OnNodeDeselected(sender As Object, e As AdvTreeNodeEventArgs) Handles tree_assigned.AfterNodeDeselect
        DeselectNode(e.Node)
    End Sub

    ''' <summary>
    ''' When the tree regains focus, the node still selected in it is pushed to the controller
    ''' again.
    ''' </summary>
    Private Sub MyOnGotFocus() Handles tree_assigned.GotFocus
        If tree_assigned.SelectedNode IsNot Nothing Then
            SelectNode(tree_assigned.SelectedNode)
        End If
    End Sub

    Private Sub UpdateNodes()
        ' A rebuild detaches every node and its children first, because the same node objects are
        ' added again below.
        tree_assigned.Nodes.Clear()

        For Each ringNode In _AssignedRings
            ringNode.Nodes.Clear()
            tree_assigned.Nodes.Add(ringNode)
            ringNode.ExpandAll()
        Next

        For Each meshNode In _AssignedMeshes
            If meshNode.Mesh IsNot Nothing Then
                ' Every rebuild clears the selection flag of each listed mesh, so the tree starts
                ' with no mesh selected.
                meshNode.Mesh.Selected = False
            End If
            ' A mesh whose assigned ring comes back as Nothing is left out of the tree.
            Dim ring = _Controller.GetAssignedRing(meshNode.Mesh)
            If ring IsNot Nothing Then
                Dim ringNode = GetRingNode(ring)
                ringNode.Nodes.Add(meshNode)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Matches by reference with Is and returns the first ring node holding that exact instance, or
    ''' Nothing when no selected ring matches.
    ''' </summary>
    Private Function GetRingNode(ring As RingEntity) As Node
        For Each ringNode In _AssignedRings
            If ringNode.RingEntity Is ring Then
                Return ringNode
            End If
        Next
        Return Nothing
    End Function

    Private Sub SelectNode(node As Node)
        ' A node is cast to both kinds, and each cast gives Nothing for the other kind, so only
        ' the matching branch runs.
        Dim ringNode = TryCast(node, RingNode)
        Dim meshNode = TryCast(node, MeshNode)
        If ringNode IsNot Nothing Then
            SelectRingNode(ringNode.RingEntity)
        End If
        If meshNode IsNot Nothing Then
            SelectMeshNode(meshNode.Mesh)
        End If
    End Sub

    Private Sub DeselectNode(node As Node)
        Dim ringNode = TryCast(node, RingNode)
        Dim meshNode = TryCast(node, MeshNode)
        If ringNode IsNot Nothing Then
            DeselectRingNode(ringNode.RingEntity)
        End If
        If meshNode IsNot Nothing Then
            DeselectMeshNode(meshNode.Mesh)
        End If
    End Sub
    Private Sub SelectRingNode(ring As RingEntity)
        If ring IsNot Nothing Then
            ' Selecting a ring highlights it and sets the selection flag on every mesh assigned to
            ' it.
            _Controller.HighlightedRing = ring
            _Controller.SelectMeshesAssignedToRing(ring, True)
        End If
    End Sub
    Private Sub SelectMeshNode(mesh As AegisMesh)
        If mesh IsNot Nothing Then
            ' Selecting a single mesh clears any ring highlight, so a ring and a mesh are not
            ' shown as chosen together.
            _Controller.HighlightedRing = Nothing
            mesh.Selected = True
        End If
    End Sub
    Private Sub DeselectRingNode(ring As RingEntity)
        ' Deselecting a ring clears the highlight and clears the selection flag on the meshes
        ' assigned to that ring.
        _Controller.HighlightedRing = Nothing
        _Controller.SelectMeshesAssignedToRing(ring, False)
    End Sub
    Private Sub DeselectMeshNode(mesh As AegisMesh)
        If mesh IsNot Nothing Then
            mesh.Selected = False
        End If
    End Sub

    Private Sub SetAssignedRings(rings As IEnumerable(Of RingEntity))
        ' A fresh list replaces the old one, and any previous ring nodes are dropped; a Nothing
        ' input leaves the tree with no rings.
        _AssignedRings = New List(Of RingNode)
        If rings IsNot Nothing Then
            For Each volume In rings
                ' A ring with no entry in RingColors gets UnassignedColor. For example, with rings
                ' A and B where only A has a colour, B's swatch uses UnassignedColor.
                Dim c As Color = If(_Controller.RingColors.ContainsKey(volume), _Controller.RingColors(volume), BMEVolumeAssignmentController.UnassignedColor)
                Dim node As New RingNode(volume, c)
                _AssignedRings.Add(node)
            Next
        End If
        ' The rebuild reuses the current mesh nodes, so meshes are placed again under the new ring
        ' nodes.
        UpdateNodes()
    End Sub

    Private Sub SetAssignedMeshes(meshes As IEnumerable(Of AegisMesh))
        ' Mesh nodes take their swatch from each mesh's own Color, read once here.
        _AssignedMeshes = New List(Of MeshNode)
        If meshes IsNot Nothing Then
            For Each mesh In meshes
                Dim node As New MeshNode(mesh)
                _AssignedMeshes.Add(node)
            Next
        End If
        UpdateNodes()
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with whatever name the caller passes, without checking it.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))

    End Sub

End Class
