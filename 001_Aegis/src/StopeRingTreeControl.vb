''' <summary>
''' Tree view that shows each ring set as a top-level node, its ring entities as children and,
''' optionally, each ring's holes as grandchildren; every node's Tag holds the object it represents.
''' Assigning Stopes rebuilds the tree, while DisplayEmptyRings and DisplayHoles only take effect at
''' the next rebuild. When the user checks or unchecks a node, the AfterCheck handler pushes that
''' state down the node's subtree. It then gathers the checked rings and holes by walking every node
''' and raises SelectedItemsChanged with both lists. The adjusting flag keeps the checks set during
''' that cascade from re-entering the handler.
''' </summary>
Public Class StopeRingTreeControl
    Inherits TreeView

    Dim _stopes As List(Of RingSet)
    Dim m_displayEmptyRings As Boolean
    Dim m_dispylayHoles As Boolean

    Public Property Stopes() As List(Of RingSet)
        Get
            Return _stopes
        End Get
        Set(ByVal value As List(Of RingSet))
            _stopes = value
            ' The rebuild runs immediately, but a Nothing or empty value makes ReLoadTree exit
            ' early, so the old nodes stay on screen.
            Me.ReLoadTree()
        End Set
    End Property

    Public ReadOnly Property SelectedRings As List(Of RingEntity)
        Get
            ' A new list is built on each read by walking the whole tree, so callers get a
            ' snapshot of the current check state.
            Return SelectedRingsList()
        End Get
    End Property
    Public ReadOnly Property SelectedHoles As List(Of UUBase.Common.Core.Hole)
        Get
            Return SelectedHolesList()
        End Get
    End Property

    Public Property DisplayEmptyRings As Boolean
        Get
            Return m_displayEmptyRings
        End Get
        Set(ByVal value As Boolean)
            ' Setting this does not rebuild the tree; call ReLoadTree or reassign Stopes to apply
            ' it.
            m_displayEmptyRings = value
        End Set
    End Property

    Public Property DisplayHoles As Boolean
        Get
            Return m_dispylayHoles
        End Get
        Set(ByVal value As Boolean)
            m_dispylayHoles = value
        End Set
    End Property

    Public Sub ReLoadTree()
        ' Nothing or an empty list leaves the existing nodes untouched rather than clearing them.
        If Me.Stopes Is Nothing OrElse Me.Stopes.Count = 0 Then Exit Sub
        Try
            Me.BeginUpdate()
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            Me.Nodes.Clear()
            For Each stope In Me.Stopes
                Dim st_node = New TreeNode
                st_node.Text = stope.ID
                st_node.Tag = stope

                For Each r_enti In stope.RingEntities
                    ' A ring is shown if empty rings are enabled or it has at least one hole. For
                    ' example, with DisplayEmptyRings False, a ring whose Holes is Nothing or has
                    ' Count 0 gets no node.
                    If Me.DisplayEmptyRings = True OrElse (r_enti.Ring.Holes IsNot Nothing AndAlso r_enti.Ring.Holes.Count <> 0) Then
                        Dim r_node = New TreeNode
                        r_node.Text = r_enti.Id
                        r_node.Tag = r_enti

                        If Me.DisplayHoles = True AndAlso r_enti.Ring.Holes IsNot Nothing Then
                            For Each h In r_enti.Ring.Holes
                                Dim h_node = New TreeNode
                                h_node.Text = h.Id
                                h_node.Tag = h

                                r_node.Nodes.Add(h_node)
                            Next
                        End If

                        st_node.Nodes.Add(r_node)
                    End If
                Next

                Me.Nodes.Add(st_node)
            Next


            Me.ExpandAll()
        Finally
            Me.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Sets checkedState on every descendant, recursing depth first.
    ''' </summary>
    Private Sub TraverseChildrenNodes(ByVal parentNode As TreeNode, ByVal checkedState As Boolean)
        If parentNode Is Nothing Then Exit Sub
        ' For a leaf with a parent, the parent is checked when every sibling, this node included,
        ' is checked. This only goes up one level and never unchecks the parent.
        If (parentNode.Nodes Is Nothing Or parentNode.Nodes.Count = 0) AndAlso parentNode.Parent IsNot Nothing Then
            Dim ex As Boolean = True
            For Each en As TreeNode In parentNode.Parent.Nodes
                If en.Checked = False Then
                    ex = False
                    Exit For
                End If
            Next
            If ex Then parentNode.Parent.Checked = True
        End If
        For Each node As TreeNode In parentNode.Nodes
            node.Checked = checkedState
            Me.TraverseChildrenNodes(node, checkedState)
        Next
    End Sub

    ''' <summary>
    ''' Adds checked descendants whose Tag is a RingEntity; parentNode itself is not tested.
    ''' Recursion continues under unchecked nodes, so a checked ring under an unchecked stope is
    ''' still included.
    ''' </summary>
    Private Sub TraverseChildrenNodes(ByVal parentNode As TreeNode, ByVal ringList As List(Of RingEntity))
        If parentNode IsNot Nothing Then
            For Each node As TreeNode In parentNode.Nodes
                If node.Checked AndAlso TypeOf node.Tag Is RingEntity Then
                    ringList.Add(node.Tag)
                End If
                Me.TraverseChildrenNodes(node, ringList)
            Next
        End If
    End Sub
    Private Function SelectedRingsList() As List(Of RingEntity)
        Dim list = New List(Of RingEntity)
        For Each node As TreeNode In Me.Nodes
            TraverseChildrenNodes(node, list)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Same walk as the ring overload, but collects checked nodes tagged with a Hole.
    ''' </summary>
    Private Sub TraverseChildrenNodes(ByVal parentNode As TreeNode, ByVal holeList As List(Of UUBase.Common.Core.Hole))
        If parentNode IsNot Nothing Then
            For Each node As TreeNode In parentNode.Nodes
                If node.Checked AndAlso TypeOf node.Tag Is UUBase.Common.Core.Hole Then
                    holeList.Add(node.Tag)
                End If
                Me.TraverseChildrenNodes(node, holeList)
            Next
        End If
    End Sub
    Private Function SelectedHolesList() As List(Of UUBase.Common.Core.Hole)
        Dim list = New List(Of UUBase.Common.Core.Hole)
        For Each node As TreeNode In Me.Nodes
            TraverseChildrenNodes(node, list)
        Next
        Return list
    End Function

    Public Event SelectedItemsChanged(ByVal sender As Object, e As StopeRingTreeControlEventArgs)
   
    ''' <summary>
    ''' True while the AfterCheck handler runs, so the child checks set by the cascade are ignored
    ''' and the event fires once per user check.
    ''' </summary>
    Dim adjusting As Boolean

    Private Sub TreeWithCheckBoxes_AfterCheckNode(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Me.AfterCheck
        If Not adjusting Then
            Try
                adjusting = True
                TraverseChildrenNodes(e.Node, e.Node.Checked)
                ' The lists are built after the cascade, so they reflect the final check state.
                RaiseEvent SelectedItemsChanged(Me, New StopeRingTreeControlEventArgs(SelectedRings, SelectedHoles))
            Finally
                adjusting = False
            End Try
        End If
    End Sub

    Public Class StopeRingTreeControlEventArgs
        Inherits EventArgs
        Property SelectedRings As List(Of RingEntity)
        Property SelectedHoles As List(Of UUBase.Common.Core.Hole)
        Public Sub New(ByVal selected_rings As List(Of RingEntity), ByVal selected_holes As List(Of UUBase.Common.Core.Hole))
            MyBase.New()
            Me.SelectedRings = selected_rings
            Me.SelectedHoles = selected_holes
        End Sub
    End Class

End Class
