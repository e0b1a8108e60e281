' Builds a tree of a project's meshes and, optionally, its scenarios with their ring sets and ring
' entities, and mirrors tree selection, visibility checks and transparency checks onto the
' underlying meshes and ring entities. BuildTree clears the tree, then the Create* helpers nest
' node objects: a root wireframe node holds three category nodes plus ungrouped meshes, and
' AddMeshNodes groups meshes by GroupName. Every node type derives from VisibilitySelectionNode.
' Setting a state there pushes it down to all descendants, and then the parent recounts its
' children to show checked, unchecked or mixed.
Imports DevComponents.AdvTree
Imports UU_IO

Public Class ProjectOptionsTree
    Inherits CalteNor.DeselectableAdvTree

#Region "Column Headers"
    Private ColHeaderWireframe As DevComponents.AdvTree.ColumnHeader
    Private ColHeaderVisible As DevComponents.AdvTree.ColumnHeader
    Private ColHeaderTransparent As DevComponents.AdvTree.ColumnHeader
    Private _showVisibleColumn As Boolean = True
    Private _showTransparentColumn As Boolean = True

    ''' <summary>
    ''' Rebuilds the three column headers, taking visibility from the backing fields. This lets a
    ''' Show*Column value set before the headers exist still apply once they are created.
    ''' </summary>
    Private Sub SetColumns()
        Me.Columns.Clear()

        ColHeaderWireframe = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Wireframe) With {.Editable = False}
        ColHeaderVisible = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Visible) With {.Editable = False, .Visible = _showVisibleColumn}
        ColHeaderTransparent = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Transparent) With {.Editable = False, .Visible = _showTransparentColumn}
        Me.Columns.Add(ColHeaderWireframe)
        Me.Columns.Add(ColHeaderVisible)
        Me.Columns.Add(ColHeaderTransparent)

        ' Every column auto-sizes to its content but never goes narrower than its header text.
        For Each ch As DevComponents.AdvTree.ColumnHeader In Me.Columns
            ch.Width.AutoSize = True
            ch.Width.AutoSizeMinHeader = True
        Next
    End Sub

    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowVisibleColumn() As Boolean
        Get
            Return _showVisibleColumn
        End Get
        Set(ByVal value As Boolean)
            _showVisibleColumn = value

            ' The header is Nothing until SetColumns runs. In that case only the backing field is
            ' stored, and SetColumns applies it later.
            If ColHeaderVisible IsNot Nothing Then
                ColHeaderVisible.Visible = value
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowTransparentColumn() As Boolean
        Get
            Return _showTransparentColumn
        End Get
        Set(ByVal value As Boolean)
            _showTransparentColumn = value

            If ColHeaderTransparent IsNot Nothing Then
                ColHeaderTransparent.Visible = value
            End If
        End Set
    End Property
#End Region

#Region "Build Tree"
    ''' <summary>
    ''' Shows only the project meshes. The include_unreferencable flag adds the meshes from
    ''' GetUnreferencableMeshes after the ungrouped ones. ColHeaderWireframe must already have been
    ''' created by SetColumns, or the AutoSize line dereferences Nothing.
    ''' </summary>
    Public Sub BuildTree(ByVal meshes As AegisMeshList, ByVal include_unreferencable As Boolean)
        Me.Nodes.Clear()
        Me.Nodes.Add(CreateProjectMeshNode(meshes, include_unreferencable))
        ColHeaderWireframe.Width.AutoSize = True
    End Sub

    ''' <summary>
    ''' Shows the project meshes without unreferencable ones, followed by one root node per non-null
    ''' scenario in enumeration order.
    ''' </summary>
    Public Sub BuildTree(ByVal meshes As AegisMeshList, ByVal scenarios As IEnumerable(Of Scenario))
        Me.Nodes.Clear()

        Me.Nodes.Add(CreateProjectMeshNode(meshes, False))

        For Each s As Scenario In scenarios
            If s Is Nothing Then
                Continue For
            End If

            Me.Nodes.Add(CreateScenarioNode(s))
        Next

        ColHeaderWireframe.Width.AutoSize = True
    End Sub

    ''' <summary>
    ''' Appends meshes at root level after the existing nodes without clearing them, using the same
    ''' grouping as AddMeshNodes.
    ''' </summary>
    Public Sub AddExtraMeshes(ByVal meshes As AegisMeshList)
        AddMeshNodes(meshes, Me.Nodes)
    End Sub

    ''' <summary>
    ''' The node text is the scenario ID. Null ring sets are skipped; ring entities are added as
    ''' they come, nulls included.
    ''' </summary>
    Private Function CreateScenarioNode(ByVal scenario As Scenario) As ScenarioNode
        Dim SN As New ScenarioNode(scenario.ID)

        For Each RS As RingSet In scenario.RingSets
            If RS Is Nothing Then
                Continue For
            End If

            SN.Nodes.Add(CreateRingSetNode(RS))
        Next

        Return SN
    End Function

    Private Function CreateRingSetNode(ByVal RS As RingSet) As RingSetNode
        Dim RSN As New RingSetNode(RS.ID)

        ' No null check is made here. RingEntityNode.SetVisible tolerates a Nothing entity.
        For Each RE As RingEntity In RS.RingEntities
            RSN.Nodes.Add(New RingEntityNode(RE))
        Next

        Return RSN
    End Function

    ''' <summary>
    ''' The three category nodes are always added, even when a category has no meshes. Unspecified
    ''' meshes are placed directly under the root node rather than in a category of their own.
    ''' </summary>
    Private Function CreateProjectMeshNode(ByVal meshes As AegisMeshList, ByVal include_unreferencable As Boolean) As ProjectMeshNode
        Dim PMN As ProjectMeshNode

        PMN = New ProjectMeshNode(My.Resources.UI_Strings.str_Wireframes)

        PMN.Nodes.Add(CreateMeshCategoryNode(meshes.GetVoidMeshes(), My.Resources.UI_Strings.str_Voids))

        PMN.Nodes.Add(CreateMeshCategoryNode(meshes.GetStopeOutlines(), My.Resources.UI_Strings.str_Stope_Limits))
        PMN.Nodes.Add(CreateMeshCategoryNode(meshes.GetContactMeshes, My.Resources.UI_Strings.str_Ore_Contacts_or_Stope_Shapes))

        Dim MG As List(Of AegisMesh) = meshes.GetUnspecifiedMeshes()

        AddMeshNodes(MG, PMN.Nodes)

        If include_unreferencable Then
            AddMeshNodes(meshes.GetUnreferencableMeshes, PMN.Nodes)
        End If

        Return PMN
    End Function

    ''' <summary>
    ''' Returns a ProjectMeshNode, not a MeshCategoryNode. MeshCategoryNode is used only for the
    ''' GroupName groups created in AddMeshNodes.
    ''' </summary>
    Private Function CreateMeshCategoryNode(ByVal meshes As IEnumerable(Of AegisMesh), ByVal category_text As String) As Node
        Dim MC As New ProjectMeshNode(category_text)
        AddMeshNodes(meshes, MC.Nodes)
        Return MC
    End Function

    ''' <summary>
    ''' Groups meshes by exact, case-sensitive GroupName into MeshCategoryNodes, in the order each
    ''' group first appears. All groups are added before the ungrouped meshes. Example: A("G"),
    ''' B(""), C("G"), D("H") gives G[A, C], H[D], B. A Nothing collection adds nothing.
    ''' </summary>
    Private Sub AddMeshNodes(meshes As IEnumerable(Of AegisMesh), nodes As NodeCollection)
        If meshes IsNot Nothing Then
            Dim AggregateNodes As New List(Of MeshCategoryNode)
            Dim TopNodes As New List(Of MeshNode)

            For Each m As AegisMesh In meshes
                Dim NewMeshNode As New MeshNode(m)

                If String.IsNullOrEmpty(m.GroupName) Then
                    TopNodes.Add(NewMeshNode)
                Else

                    ' A linear search over the groups made so far. It works because each group
                    ' name gets at most one MeshCategoryNode within a single call.
                    Dim existing_nodes As IEnumerable(Of MeshCategoryNode) = AggregateNodes.Where(Function(x) x.Text = m.GroupName)

                    If existing_nodes.Count > 0 Then
                        existing_nodes(0).Nodes.Add(NewMeshNode)
                    Else
                        Dim MCN As New MeshCategoryNode(m.GroupName)
                        MCN.Nodes.Add(NewMeshNode)
                        AggregateNodes.Add(MCN)
                    End If
                End If
            Next

            ' AddRange is used so each list is added as a single batch. Any groups already present
            ' in nodes are not merged, so a repeated call can create a second node with the same
            ' group name.
            nodes.AddRange(AggregateNodes.ToArray())
            nodes.AddRange(TopNodes.ToArray())
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Only MeshNodes carry a mesh. Deselecting any other node type just passes through to the base
    ''' class.
    ''' </summary>
    Protected Overrides Sub OnAfterNodeDeselect(ByVal e As AdvTreeNodeEventArgs)
        Dim MN As MeshNode = TryCast(e.Node, MeshNode)

        If MN IsNot Nothing Then
            MN.Mesh.Selected = False
        End If

        MyBase.OnAfterNodeDeselect(e)
    End Sub

    Protected Overrides Sub OnAfterNodeSelect(ByVal e As AdvTreeNodeEventArgs)
        Dim MeshNode As MeshNode = TryCast(e.Node, MeshNode)

        If MeshNode IsNot Nothing Then
            MeshNode.Mesh.Selected = True
        End If

        MyBase.OnAfterNodeSelect(e)
    End Sub

    ''' <summary>
    ''' Clears the Selected flag on the mesh of the selected node, so that mesh does not remain
    ''' marked as selected once the tree is gone.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

        Dim SelectedMeshNode As MeshNode = TryCast(SelectedNode, MeshNode)

        If SelectedMeshNode IsNot Nothing Then
            SelectedMeshNode.Mesh.Selected = False
        End If
    End Sub

#Region "Nested Types"

    ''' <summary>
    ''' A cell that raises CheckChanged after the base class has finished its after-check handling,
    ''' so the CheckState it reports is the updated one.
    ''' </summary>
    Private Class MeshVisibilityToggleCell
        Inherits Cell

        Public Event CheckChanged(ByVal sender As Object, ByVal e As CheckChangeEventArgs)

        Protected Overrides Sub InvokeAfterCheck(ByVal eAction As eTreeAction)
            MyBase.InvokeAfterCheck(eAction)

            RaiseEvent CheckChanged(Me, New CheckChangeEventArgs(CheckState, eAction))
        End Sub

        Public Class CheckChangeEventArgs
            Inherits EventArgs

            Public Property CheckState As CheckState
            Public Property Action As eTreeAction

            Public Sub New(ByVal state As CheckState, ByVal treeAction As eTreeAction)
                Me.CheckState = state
                Me.Action = treeAction
            End Sub
        End Class

    End Class

    ''' <summary>
    ''' Base class for every node in this tree. It holds the visibility and transparency checkbox
    ''' cells and keeps each parent's tri-state in step with its children.
    ''' </summary>
    Private Class VisibilitySelectionNode
        Inherits Node

        Protected CellVisible As Cell
        Protected CheckCellVisibility As MeshVisibilityToggleCell
        Protected CheckCellTransparent As MeshVisibilityToggleCell

        ''' <summary>
        ''' When a node is attached under another VisibilitySelectionNode, the new parent recounts
        ''' both of its checkbox states so they include this child.
        ''' </summary>
        Protected Overrides Sub OnParentChanged()
            MyBase.OnParentChanged()

            Dim PN As VisibilitySelectionNode = TryCast(Me.Parent, VisibilitySelectionNode)

            If PN IsNot Nothing Then
                PN.UpdateChildCheckState()
            End If

            If PN IsNot Nothing Then
                PN.UpdateTransparentCheckState()
            End If
        End Sub

        ''' <summary>
        ''' A checked or unchecked state is applied to this node and its whole subtree. An
        ''' indeterminate state changes nothing below and only asks the parent to recount.
        ''' </summary>
        Private Sub OnChildCheckChanged(sender As Object, e As MeshVisibilityToggleCell.CheckChangeEventArgs)
            If e.CheckState <> CheckState.Indeterminate Then
                Me.SetVisible(e.CheckState = CheckState.Checked)
            Else
                Dim PN As VisibilitySelectionNode = TryCast(Me.Parent, VisibilitySelectionNode)
                If PN IsNot Nothing Then
                    PN.UpdateChildCheckState()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works top-down: this cell first, then each child recursively, then a recount of the
        ''' parent. Each recursive child also recounts this node, so it is recounted once per child
        ''' and ends up consistent. Only the direct parent is recounted, not any ancestor above it.
        ''' </summary>
        Protected Overridable Sub SetVisible(ByVal visibility As Boolean)
            CheckCellVisibility.Checked = visibility

            For Each N As Node In Nodes
                Dim CN As VisibilitySelectionNode = TryCast(N, VisibilitySelectionNode)

                If CN IsNot Nothing Then
                    CN.SetVisible(visibility)
                End If
            Next

            Dim PN As VisibilitySelectionNode = TryCast(Me.Parent, VisibilitySelectionNode)

            If PN IsNot Nothing Then
                PN.UpdateChildCheckState()
            End If
        End Sub

        ''' <summary>
        ''' Tri-state from the children: any indeterminate child makes this node indeterminate at
        ''' once. Otherwise none checked gives Unchecked and all checked gives Checked. Example:
        ''' with 3 children and 2 checked, the result is Indeterminate. A node with no children
        ''' becomes Unchecked.
        ''' </summary>
        Protected Overridable Sub UpdateChildCheckState()
            Dim VisibleCount As Integer = 0

            For Each N As Node In Nodes
                Dim CN As VisibilitySelectionNode = TryCast(N, VisibilitySelectionNode)

                If CN Is Nothing Then
                    Continue For
                End If

                If CN.CheckCellVisibility.Checked Then
                    VisibleCount += 1
                End If

                If CN.CheckCellVisibility.CheckState = CheckState.Indeterminate Then
                    Me.CheckCellVisibility.CheckState = CheckState.Indeterminate
                    Return
                End If
            Next

            If VisibleCount = 0 Then
                Me.CheckCellVisibility.CheckState = CheckState.Unchecked
            ElseIf VisibleCount >= Nodes.Count Then
                Me.CheckCellVisibility.CheckState = CheckState.Checked
            Else
                Me.CheckCellVisibility.CheckState = CheckState.Indeterminate
            End If
        End Sub

        ''' <summary>
        ''' Same as OnChildCheckChanged, but for the transparency column.
        ''' </summary>
        Private Sub ToggleTransparent(ByVal sender As Object, e As MeshVisibilityToggleCell.CheckChangeEventArgs)
            If e.CheckState <> CheckState.Indeterminate Then
                Me.SetTransparent(e.CheckState = CheckState.Checked)
            Else
                Dim PN As VisibilitySelectionNode = TryCast(Me.Parent, VisibilitySelectionNode)
                If PN IsNot Nothing Then
                    PN.UpdateTransparentCheckState()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same top-down order as SetVisible. MeshNode hooks into this method to apply transparency
        ''' to its mesh.
        ''' </summary>
        Protected Overridable Sub SetTransparent(ByVal isTransparent As Boolean)
            Me.CheckCellTransparent.Checked = isTransparent

            For Each N As Node In Nodes
                Dim CN As VisibilitySelectionNode = TryCast(N, VisibilitySelectionNode)

                If CN Is Nothing Then
                    Continue For
                End If

                CN.SetTransparent(isTransparent)
            Next

            Dim PN As VisibilitySelectionNode = TryCast(Me.Parent, VisibilitySelectionNode)

            If PN IsNot Nothing Then
                PN.UpdateTransparentCheckState()
            End If
        End Sub

        ''' <summary>
        ''' Same counting rules as UpdateChildCheckState, applied to the transparency cells.
        ''' </summary>
        Protected Overridable Sub UpdateTransparentCheckState()
            Dim TransparentCount As Integer = 0

            For Each N As Node In Nodes
                Dim CN As VisibilitySelectionNode = TryCast(N, VisibilitySelectionNode)

                If CN Is Nothing Then
                    Continue For
                End If

                If CN.CheckCellTransparent.Checked Then
                    TransparentCount += 1
                End If

                If CN.CheckCellTransparent.CheckState = CheckState.Indeterminate Then
                    Me.CheckCellTransparent.CheckState = CheckState.Indeterminate
                    Return
                End If
            Next

            If TransparentCount = 0 Then
                Me.CheckCellTransparent.CheckState = CheckState.Unchecked
            ElseIf TransparentCount >= Nodes.Count Then
                Me.CheckCellTransparent.CheckState = CheckState.Checked
            Else
                Me.CheckCellTransparent.CheckState = CheckState.Indeterminate
            End If
        End Sub
    End Class

    Private Class MeshCategoryNode
        Inherits VisibilitySelectionNode

        Public Sub New(text As String)
            MyBase.New()
            Me.Text = text
        End Sub
    End Class

    Private Class ProjectMeshNode
        Inherits VisibilitySelectionNode

        Public Sub New(text As String)
            MyBase.New()
            Me.Text = text
        End Sub
    End Class

    Private Class ScenarioNode
        Inherits VisibilitySelectionNode

        Public Sub New(text As String)
            MyBase.New()
            Me.Text = text
        End Sub
    End Class

    Private Class RingSetNode
        Inherits VisibilitySelectionNode

        Public Sub New(text As String)
            MyBase.New()
            Me.Text = text
        End Sub
    End Class

    ''' <summary>
    ''' A leaf node for one mesh. When the node is constructed, its Text is not set from the mesh.
    ''' </summary>
    Private Class MeshNode
        Inherits VisibilitySelectionNode

        Private _mesh As AegisMesh

        Public ReadOnly Property Mesh() As AegisMesh
            Get
                Return _mesh
            End Get
        End Property

        Public Sub New(mesh As AegisMesh)
            MyBase.New()

            _mesh = mesh
        End Sub

        ''' <summary>
        ''' The tree state is updated first, including the parent recount, and only then the mesh
        ''' flag. The mesh may be Nothing, in which case only the cells change.
        ''' </summary>
        Protected Overrides Sub SetVisible(ByVal visibility As Boolean)
            MyBase.SetVisible(visibility)

            If _mesh IsNot Nothing Then
                _mesh.Visible = visibility
            End If
        End Sub

        Protected Overrides Sub SetTransparent(ByVal isTransparent As Boolean)
            MyBase.SetTransparent(isTransparent)

            If Me._mesh IsNot Nothing Then
                Me._mesh.SetMeshTransparency(isTransparent)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Overrides only SetVisible. Transparency changes on this node affect only its cell and never
    ''' the ring entity.
    ''' </summary>
    Private Class RingEntityNode
        Inherits VisibilitySelectionNode

        Private _ringEntity As RingEntity

        Public ReadOnly Property RingEntity() As RingEntity
            Get
                Return _ringEntity
            End Get
        End Property

        Public Sub New(ringentity As RingEntity)
            MyBase.New()

            _ringEntity = ringentity
        End Sub

        ''' <summary>
        ''' Unlike MeshNode, the entity is updated before the base class updates the cells and
        ''' recounts the parent.
        ''' </summary>
        Protected Overrides Sub SetVisible(ByVal visibility As Boolean)
            If _ringEntity IsNot Nothing Then
                _ringEntity.Visible = visibility
            End If

            MyBase.SetVisible(visibility)
        End Sub

    End Class

#End Region
End Class
