' A dropdown tree that lets the user pick either one mesh or one polyline, keeping the combo's
' node selection in step with two typed selection properties. Assigning Meshes or Polylines clears
' and rebuilds the whole node list, so the tree shows one kind of item at a time. Meshes are
' grouped under category nodes for voids, stope outlines and contact meshes, and unspecified
' meshes are placed at the top level. Picks made in the tree pass through OnSelectedNodeChanged,
' which updates the stored mesh and path and raises SelectedMeshChanged. Hovering over a node sets
' the Selected flag on its mesh or path, and leaving the node clears it.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel


Public Class WireframeComboTree
    Inherits ComboTree

#Region "Fields"

    ''' <summary>
    ''' Created once in the constructor and re-added on each rebuild, so OnSelectedNodeChanged can
    ''' recognise it by reference.
    ''' </summary>
    Private _emptyCategory As Node
    ''' <summary>
    ''' Only BuildTreeMesh reads this flag, and changing it does not rebuild the tree, so it must be
    ''' set before Meshes is assigned to have an effect.
    ''' </summary>
    Private _isDisplayEmptyCategory As Boolean
    Private _mesh As AegisMesh
    Private _path As AegisPath
    Private _polylines As List(Of AegisPath)
    Private _meshlists As AegisMeshList


#End Region 'Fields

    ''' <summary>The empty entry (picking it clears the selection); the tree's picks are reported as SelectedMeshChanged.</summary>
    Public Sub New()
        _emptyCategory = New CategoryNode(String.Empty)
        AddHandler Tree.AfterNodeSelect, AddressOf OnSelectedNodeChanged
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Walks the nodes depth-first and collects MeshNodes at any depth, because most mesh nodes sit
    ''' inside category nodes. For example, a category holding two meshes plus one top-level mesh
    ''' yields three nodes.
    ''' </summary>
    Private Function GetMeshNodes(ByVal nodes As NodeCollection) As List(Of MeshNode)
        Dim l As New List(Of MeshNode)
        For Each n As Node In nodes
            Dim r = TryCast(n, MeshNode)
            If r IsNot Nothing Then
                l.Add(r)
            End If
            l.AddRange(GetMeshNodes(n.Nodes))
        Next
        Return l
    End Function
#End Region ' Methods

#Region "Properties"

    Public Shadows Property SelectedMesh As AegisMesh
        Get
            Return _mesh
        End Get
        Set(ByVal value As AegisMesh)
            If _mesh IsNot value Then
                _mesh = value
                If value IsNot Nothing Then
                    ' The search covers nested nodes. If no node holds the mesh, _mesh still
                    ' changes but the tree's selection is left as it was.
                    Dim node As MeshNode = GetMeshNodes(Nodes). _
                                            FirstOrDefault(Function(n As Node) (TypeOf n Is MeshNode AndAlso DirectCast(n, MeshNode).Mesh Is value))
                    If node IsNot Nothing Then
                        MyBase.SelectedNode = node
                    End If
                Else
                    MyBase.SelectedNode = Nothing
                End If
            End If
        End Set
    End Property

    Public Shadows Property SelectedPolyline As AegisPath
        Get
            Return _path
        End Get
        Set(ByVal value As AegisPath)
            If _path IsNot value Then
                _path = value
                ' Only top-level nodes are searched, which matches BuildTreePolyline adding every
                ' path at the top level. A Nothing value matches no node, so the ElseIf clears the
                ' selection, while a non-null path without a node leaves the current selection
                ' unchanged.
                Dim nd = Nodes.Cast(Of Node).FirstOrDefault(Function(n As Node) (TypeOf n Is PolylineNode AndAlso DirectCast(n, PolylineNode).Path Is value))
                If nd IsNot Nothing Then
                    MyBase.SelectedNode = nd
                ElseIf value Is Nothing Then
                    MyBase.SelectedNode = Nothing
                End If
            End If
        End Set
    End Property

    Public Property Polylines As List(Of AegisPath)
        Get
            Return _polylines
        End Get
        Set(ByVal value As List(Of AegisPath))
            ' The tree is rebuilt only when a different list instance is assigned; edits inside
            ' the same list need an explicit BuildTreePolyline call.
            If _polylines IsNot value Then
                _polylines = value
                BuildTreePolyline()
            End If
        End Set
    End Property

    Public Property Meshes As AegisMeshList
        Get
            Return _meshlists
        End Get
        Set(ByVal value As AegisMeshList)
            ' Reference comparison again. Because both builders clear Nodes, assigning meshes
            ' discards any polyline nodes shown before.
            If _meshlists IsNot value Then
                _meshlists = value
                BuildTreeMesh()
            End If
        End Set
    End Property

    Public Property IsDisplayEmptyCategory() As Boolean
        Get
            Return _isDisplayEmptyCategory
        End Get
        Set(ByVal Value As Boolean)
            ' Storing the new value does not rebuild the tree.
            If _isDisplayEmptyCategory <> Value Then
                _isDisplayEmptyCategory = Value
            End If
        End Set
    End Property

#End Region ' Properties

    Public Sub ClearSelection()
        If MyBase.SelectedNode IsNot Nothing Then
            MyBase.SelectedNode = Nothing
        End If
    End Sub

    Public Event SelectedMeshChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region "Methods"

    ''' <summary>
    ''' Both fields are reset from the picked node's type. Picking a mesh therefore clears the path,
    ''' picking a polyline clears the mesh, and picking a category node sets both to Nothing yet
    ''' still raises the event.
    ''' </summary>
    Private Sub OnSelectedNodeChanged(ByVal sender As Object, ByVal e As AdvTreeNodeEventArgs)
        If e.Node Is _emptyCategory Then
            ClearSelection()
        Else
            Dim nd As MeshNode = TryCast(e.Node, MeshNode)
            If nd Is Nothing Then
                _mesh = Nothing
            Else
                _mesh = nd.Mesh
            End If
            Dim l As PolylineNode = TryCast(e.Node, PolylineNode)
            If l Is Nothing Then
                _path = Nothing
            Else
                _path = l.Path
            End If
            RaiseEvent SelectedMeshChanged(Me, New EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Polylines must be set before this runs, because a Nothing list makes the For Each fail. Each
    ''' path becomes one top-level node, in list order.
    ''' </summary>
    Public Sub BuildTreePolyline()
        Me.Nodes.Clear()
        For Each ctr As AegisPath In Me.Polylines
            Dim dl As New PolylineNode(ctr)
            Me.Nodes.Add(dl)
        Next
    End Sub

    ''' <summary>
    ''' Meshes must be set before this runs. When the flag is on, the empty entry comes first,
    ''' followed by all three categories even when they hold no meshes. When the flag is off, a
    ''' category appears only if it has at least one mesh.
    ''' </summary>
    Public Sub BuildTreeMesh()
        Me.Nodes.Clear()
        If _isDisplayEmptyCategory Then
            Me.Nodes.Add(_emptyCategory)
        End If

        ''' BODY --------------------------------------------
        Dim ms = Me.Meshes.GetVoidMeshes()
        If _isDisplayEmptyCategory OrElse ms.Count > 0 Then
            Me.Nodes.Add(CreateCategoryNode(ms, My.Resources.UI_Strings.str_Voids))
        End If

        ''' HVC ------------------------------------------------
        Dim layers = Me.Meshes.GetStopeOutlines()
        If _isDisplayEmptyCategory OrElse layers.Count > 0 Then
            Me.Nodes.Add(CreateCategoryNode(layers, My.Resources.UI_Strings.str_Stope_Limits))
        End If

        ''' CONTROL---------------------------------------------
        Dim cl = Me.Meshes.GetContactMeshes()
        If _isDisplayEmptyCategory OrElse cl.Count > 0 Then
            Me.Nodes.Add(CreateCategoryNode(cl, My.Resources.UI_Strings.str_Ore_Contacts_or_Stope_Shapes))
        End If

        ''' others -------------------------------------------
        Dim uns = Me.Meshes.GetUnspecifiedMeshes()
        ' Unspecified meshes are added straight to the top level rather than under a category.
        ' With the flag on and no such meshes, the loop simply adds nothing.
        If _isDisplayEmptyCategory OrElse uns.Count > 0 Then
            For Each u In uns
                Dim wn = New MeshNode(u)
                Me.Nodes.Add(wn)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Wraps each mesh in its own MeshNode child under a new category node and returns the
    ''' category, which is still unattached.
    ''' </summary>
    Private Function CreateCategoryNode(ByVal source As IEnumerable(Of AegisMesh), ByVal caption As String) As Node
        Dim commentsNode As New CategoryNode(caption)
        For Each m In source
            Dim meshnode As New MeshNode(m)
            commentsNode.Nodes.Add(meshnode)
        Next
        Return commentsNode
    End Function

#End Region ' Methods

#Region "Inner Classes"

    ''' <summary>
    ''' A grouping node whose type is neither MeshNode nor PolylineNode, so selecting it yields no
    ''' mesh and no path.
    ''' </summary>
    Private Class CategoryNode
        Inherits Node

#Region "Constructors"

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

#End Region ' Constructors

    End Class

    Private Class MeshNode
        Inherits Node


#Region "Constructors"

        ''' <summary>
        ''' The hover handlers are attached per node. Entering marks the mesh Selected and leaving
        ''' clears the flag, independently of the combo's own selection.
        ''' </summary>
        Public Sub New(ByVal mesh As AegisMesh)
            _mesh = mesh
            AddHandler Me.NodeMouseEnter, AddressOf MeshNode_MouseEnter
            AddHandler Me.NodeMouseLeave, AddressOf MeshNode_MouseLeave
        End Sub

#End Region ' Constructors

#Region "Fields"

        Private _mesh As AegisMesh

#End Region ' Fields

#Region "Methods"

        Private Sub SelectedMesh()
            _mesh.Selected = True
        End Sub


        Private Sub UnSelectedMesh()
            _mesh.Selected = False
        End Sub

        Private Sub MeshNode_MouseEnter(sender As Object, e As EventArgs)
            SelectedMesh()
        End Sub

        Private Sub MeshNode_MouseLeave(sender As Object, e As EventArgs)
            UnSelectedMesh()
        End Sub

#End Region ' Methods


#Region "Properties"

        Public ReadOnly Property Mesh As AegisMesh
            Get
                Return _mesh
            End Get
        End Property


#End Region ' Properties

    End Class 'MeshNode

    Private Class PolylineNode
        Inherits Node

#Region "Fields"
        Private _PolyLine As AegisPath
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Same hover pattern as MeshNode, except that both handlers skip the flag change when the
        ''' path is Nothing.
        ''' </summary>
        Public Sub New(ByVal polyline As AegisPath)
            _PolyLine = polyline
            AddHandler Me.NodeMouseEnter, AddressOf PolylineEnter
            AddHandler Me.NodeMouseLeave, AddressOf PolylineLeave
        End Sub

#End Region ' Constructors

#Region "Methods"

        Private Sub SelectedMesh()
            If _PolyLine IsNot Nothing Then _PolyLine.Selected = True
        End Sub


        Private Sub UnSelectedMesh()
            If _PolyLine IsNot Nothing Then _PolyLine.Selected = False
        End Sub

        Private Sub PolylineEnter(sender As Object, e As EventArgs)
            SelectedMesh()
        End Sub

        Private Sub PolylineLeave(sender As Object, e As EventArgs)
            UnSelectedMesh()
        End Sub

#End Region ' Methods


#Region "Properties"
        Public ReadOnly Property Path As AegisPath
            Get
                Return _PolyLine
            End Get
        End Property
    
#End Region ' Properties

    End Class 'PolylineNode

#End Region 'Inner Classes

End Class
