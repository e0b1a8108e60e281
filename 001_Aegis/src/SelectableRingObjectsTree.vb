' Shows one scenario, one ring set or one ring as a check-box tree, built down to a depth chosen
' by a LeavesNode value, and keeps it in step with the project's interaction object in both
' directions. The BuildTree overloads clear and rebuild the control, and the overridden
' BuildStopeNode and BuildRingNode stop at that depth or add hole, slot, charge and priming point
' nodes. Selecting a node makes its scenario, ring set, ring and object active through the global
' settings. When the active objects change, the event handlers rebuild or search the tree and
' select the matching node. Checked nodes are gathered per ring into CheckedItems, and Initialize
' must run before any of the selection handling does anything.
Imports DevComponents.AdvTree
Imports UUBase.Common.Core

Partial Public Class SelectableRingObjectsTree
    Inherits SelectableRingsStopesTree

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(container As System.ComponentModel.IContainer)
        MyBase.New(container)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The order of these members is load-bearing: the code compares levels with &lt;, &lt;=, &gt;
    ''' and &gt;=, so Project is the shallowest and All the deepest. For example, a level above Ring
    ''' makes BuildRingNode add hole nodes, and a level above Charge makes BuildChargeNode add
    ''' priming points.
    ''' </summary>
    Public Enum LeavesNode
        Project
        Scenario
        Stope
        Ring
        Hole
        Charge
        PrimePoint
        All
    End Enum

    Private _displaySettings As DisplaySettings
    Private _gs As GlobalSettings

    ''' <summary>
    ''' Set only in Initialize; until then no change events arrive here and HandleSelected returns
    ''' at once.
    ''' </summary>
    Private WithEvents _interactionObject As ProjectInteractionObject
    ''' <summary>
    ''' Records which BuildTree overload ran last (Scenario, Stope or Ring), so the change handlers
    ''' can decide whether to rebuild or only reselect.
    ''' </summary>
    Private _treeRootLevel As LeavesNode
    Private Shared _lengthConverter As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Meter)
    ''' <summary>
    ''' Changed only by ToggleExpandCollapseNode; while it is True each BuildTree expands the new
    ''' tree so a rebuild keeps the expanded view.
    ''' </summary>
    Private _isExpandAll As Boolean
    ''' <summary>
    ''' Rings are the leaves until Initialize or a BuildTree call sets another depth.
    ''' </summary>
    Private _levelsOfSubtree As LeavesNode = LeavesNode.Ring

    Public ReadOnly Property DisplayLeavesNode As LeavesNode
        Get
            Return _levelsOfSubtree
        End Get
    End Property

    Public ReadOnly Property IsExpandAll As Boolean
        Get
            Return _isExpandAll
        End Get
    End Property

    Private _showSlot As Boolean
    Public Property ShowSlot As Boolean
        Get
            Return _showSlot
        End Get
        Set(value As Boolean)
            _showSlot = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the settings and their interaction object, whose events drive the handlers below, and
    ''' takes the unit system from the active project, so gs.ActiveProject must not be Nothing here.
    ''' </summary>
    Public Overloads Sub Initialize(gs As GlobalSettings, Optional nodeLevel As LeavesNode = SelectableRingObjectsTree.LeavesNode.Ring)
        Me._gs = gs

        Me._interactionObject = gs.InteractionObject

        Me.IsMetric = gs.ActiveProject.Metric

        Me.CollapseNonActiveScenariosAndStopes = True
        Me.AllowSelectionOfAllRings = True

        ' Later BuildTree calls replace this depth with their own showNode argument.
        Me._levelsOfSubtree = nodeLevel
    End Sub

    ''' <summary>
    ''' Rebuilds the tree with a single scenario node as root. The depth is stored before building
    ''' because the node builders in this class read _levelsOfSubtree. Returns the root node, or
    ''' Nothing when none was built.
    ''' </summary>
    Public Overloads Function BuildTree(scenario As Scenario, active_ring As RingEntity, showNode As LeavesNode) As DevComponents.AdvTree.Node
        Me.Columns.Clear()
        Me.Nodes.Clear()

        Me._treeRootLevel = LeavesNode.Scenario

        Me._levelsOfSubtree = showNode

        ' Columns are cleared and recreated on every build, so the column set always matches the
        ' latest CreateSelectableTreeColumns result.
        Dim cols As List(Of DevComponents.AdvTree.ColumnHeader) = Me.CreateSelectableTreeColumns

        For Each colHeader In cols
            Me.Columns.Add(colHeader)
        Next

        ' Nodes are added between BeginUpdate and EndUpdate so the control redraws once for the
        ' whole new tree.
        Me.BeginUpdate()

        Dim scenarioNode As SelectableRingsStopesTree.ScenarioNode = BuildScenarioNode(scenario, True, False)

        If Not (scenarioNode Is Nothing) Then
            Me.Nodes.Add(scenarioNode)
        End If

        Me.EndUpdate()

        If _isExpandAll Then
            Me.ExpandAll()
        End If

        Return scenarioNode
    End Function

    ''' <summary>
    ''' Rebuilds the tree with one ring set as root. When the depth is Stope or shallower, the
    ''' overridden BuildStopeNode returns a bare stope node with no rings.
    ''' </summary>
    Public Overloads Function BuildTree(ringset As RingSet, showNode As LeavesNode) As DevComponents.AdvTree.Node
        Me.Columns.Clear()
        Me.Nodes.Clear()

        Me._treeRootLevel = LeavesNode.Stope

        Me._levelsOfSubtree = showNode

        Dim cols As List(Of DevComponents.AdvTree.ColumnHeader) = Me.CreateSelectableTreeColumns

        For Each colHeader In cols
            Me.Columns.Add(colHeader)
        Next

        Me.BeginUpdate()

        Dim stopeNode As SelectableRingsStopesTree.StopeNode = BuildStopeNode(ringset)

        If Not (stopeNode Is Nothing) Then
            Me.Nodes.Add(stopeNode)
        End If

        Me.EndUpdate()

        If _isExpandAll Then
            Me.ExpandAll()
        End If

        Return stopeNode
    End Function

    ''' <summary>
    ''' Rebuilds the tree with one ring as root and returns nothing. Unlike the other overloads, it
    ''' expands the tree before EndUpdate.
    ''' </summary>
    Public Overloads Sub BuildTree(ring As RingEntity, showNode As LeavesNode)
        Me.Columns.Clear()
        Me.Nodes.Clear()
        Me._treeRootLevel = SelectableRingObjectsTree.LeavesNode.Ring
        Me._levelsOfSubtree = showNode

        Dim cols As List(Of DevComponents.AdvTree.ColumnHeader) = Me.CreateSelectableTreeColumns

        For Each colHeader In cols
            Me.Columns.Add(colHeader)
        Next

        Me.BeginUpdate()

        ' The ring is passed as neither excluded nor duplicated; the override in this class does
        ' not read these two flags.
        Dim ringNode As SelectableRingsStopesTree.RingNode = BuildRingNode(ring, False, False)

        If Not (ringNode Is Nothing) Then
            Me.Nodes.Add(ringNode)
        End If

        If _isExpandAll Then
            Me.ExpandAll()
        End If

        Me.EndUpdate()
    End Sub

    ''' <summary>
    ''' Switches between fully expanded and fully collapsed and remembers the choice, so later
    ''' rebuilds follow it.
    ''' </summary>
    Public Sub ToggleExpandCollapseNode()
        If _isExpandAll Then
            Me.CollapseAll()
            _isExpandAll = False
        Else
            Me.ExpandAll()
            _isExpandAll = True
        End If
    End Sub


#Region "Handlers for tree selection changed event"

    Public Property HideCheckBoxEmptyRings As Boolean

#Region "Get selected objects"

    ''' <summary>
    ''' Returns Nothing when the tree has no nodes. Otherwise it returns every checked hole,
    ''' possibly none, gathered ring by ring from the whole tree.
    ''' </summary>
    Public Function GetSelectedHoles() As List(Of Hole)
        If Me.Nodes.Count = 0 Then
            Return Nothing
        Else
            Dim d As Dictionary(Of RingEntity, CheckedItems) = New Dictionary(Of RingEntity, CheckedItems)

            For Each no As DevComponents.AdvTree.Node In Me.Nodes
                GetCheckedItems(no, d)
            Next

            Dim flh As List(Of Hole) = New List(Of Hole)

            For Each item In d.Keys
                ' Reading CheckedHoles creates an empty list on first use, so a ring checked
                ' without holes adds nothing here.
                If d(item).CheckedHoles.Count > 0 Then
                    flh.AddRange(d(item).CheckedHoles)
                End If
            Next

            Return flh
        End If
    End Function

    ''' <summary>
    ''' Same as GetSelectedHoles but for slots; slot nodes only exist when ShowSlot is on and the
    ''' depth is deeper than Ring.
    ''' </summary>
    Public Function GetSelectedSlots() As List(Of Slot)
        If Me.Nodes.Count = 0 Then
            Return Nothing
        Else
            Dim d As Dictionary(Of RingEntity, CheckedItems) = New Dictionary(Of RingEntity, CheckedItems)

            For Each no As DevComponents.AdvTree.Node In Me.Nodes
                GetCheckedItems(no, d)
            Next

            Dim fls As List(Of Slot) = New List(Of Slot)

            For Each item In d.Keys
                If d(item).CheckedSlots.Count > 0 Then
                    fls.AddRange(d(item).CheckedSlots)
                End If
            Next

            Return fls
        End If
    End Function

#End Region

    ''' <summary>
    ''' Makes the ring's scenario, ring set and ring active, in that order. In a scenario-rooted
    ''' tree the ring's grandparent is the scenario node. In a stope-rooted tree the grandparent is
    ''' Nothing, and in a ring-rooted tree the parent is Nothing, so the active scenario is left as
    ''' it is. The cast expects any grandparent to be a ScenarioNode.
    ''' </summary>
    Private Sub HandleRingNodeSelected(rnode As RingNodeEx)
        If Not rnode.Parent Is Nothing Then
            If Not rnode.Parent.Parent Is Nothing Then
                _gs.ActiveProject.ActiveScenario = CType(rnode.Parent.Parent, SelectableRingsStopesTree.ScenarioNode).Scenario
            End If
        End If

        ' Runs after the scenario is set, so the ring set is assigned to the scenario that is now
        ' active.
        _gs.ActiveProject.ActiveScenario.ActiveRingSet = rnode.Ring.RingSet

        _interactionObject.ActiveRingEntity = rnode.Ring
    End Sub

    ''' <summary>
    ''' Walks up parents until a RingNodeEx is found; a priming point node, for example, goes
    ''' charge, hole, optionally slot, then ring. Returns Nothing when no ancestor is a ring node,
    ''' and callers pass the result straight on.
    ''' </summary>
    Private Function FindParentRingNode(node As DevComponents.AdvTree.Node) As RingNodeEx
        Dim p As DevComponents.AdvTree.Node = node.Parent
        While Not p Is Nothing AndAlso Not TypeOf p Is RingNodeEx
            p = p.Parent
        End While
        Return CType(p, RingNodeEx)
    End Function

    ''' <summary>
    ''' Turns a node selection into active objects. Each branch first activates everything above the
    ''' node and then the node's own object, so that object belongs to the active ring. A Nothing
    ''' node does nothing, and an unknown node type throws NotImplementedException.
    ''' </summary>
    Private Sub HandleSelected(node As DevComponents.AdvTree.Node)
        Dim rnode As RingNodeEx
        Dim rnode1 As RingNodeEx

        If _interactionObject Is Nothing Then Exit Sub

        If node Is Nothing = False Then
            If TypeOf (node) Is SelectableRingsStopesTree.ScenarioNode Then
                _gs.ActiveProject.ActiveScenario = CType(node, SelectableRingsStopesTree.ScenarioNode).Scenario
            ElseIf TypeOf (node) Is SelectableRingsStopesTree.StopeNode Then
                ' In a stope-rooted tree the stope node has no parent, so only the ring set
                ' changes.
                If Not node.Parent Is Nothing Then
                    _gs.ActiveProject.ActiveScenario = CType(node.Parent, SelectableRingsStopesTree.ScenarioNode).Scenario
                End If

                _gs.ActiveProject.ActiveScenario.ActiveRingSet = CType(node, SelectableRingsStopesTree.StopeNode).Stope
            ElseIf TypeOf (node) Is RingNodeEx Then
                HandleRingNodeSelected(CType(node, RingNodeEx))
            ElseIf TypeOf (node) Is HoleNode Then
                ' A hole node sits under a ring node, or under a slot node of that ring. Charge
                ' and priming point nodes sit further down, so the nearest ring node above is used.
                rnode = FindParentRingNode(node)
                HandleRingNodeSelected(rnode)

                ' Assigned after the ring is activated, so the hole is set on the interaction
                ' object with its own ring already active.
                _interactionObject.ActiveHole(True) = CType(node, HoleNode).Hole
            ElseIf TypeOf (node) Is ChargeNode Then
                rnode1 = FindParentRingNode(node)
                HandleRingNodeSelected(rnode1)

                ' The charge is set on the ring entity that HandleRingNodeSelected has just made
                ' active.
                _interactionObject.ActiveRingEntity.SelectedCharge = CType(node, ChargeNode).Charge
            ElseIf TypeOf (node) Is PrimePointNode Then
                Dim rnode2 As RingNodeEx = FindParentRingNode(node)

                HandleRingNodeSelected(rnode2)
                _interactionObject.ActiveRingEntity.SelectedPrimer = CType(node, PrimePointNode).PrimingPoint
            ElseIf TypeOf (node) Is SlotNode Then
                ' A slot node is always added directly under its ring node by BuildRingNode, so
                ' its parent is the ring node itself.
                rnode = CType(node.Parent, RingNodeEx)
                HandleRingNodeSelected(rnode)
                _interactionObject.ActiveRingEntity.SlotSelected = True
            Else
                Throw New NotImplementedException
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the domain object a node wraps: stope, ring, project, scenario, hole, charge,
    ''' priming point or slot. Returns Nothing for a Nothing node and throws for any other node
    ''' type.
    ''' </summary>
    Private Function GetLeavesNode(node As DevComponents.AdvTree.Node) As Object
        If node Is Nothing Then Return Nothing

        If TypeOf node Is SelectableRingsStopesTree.StopeNode Then Return CType(node, SelectableRingsStopesTree.StopeNode).Stope
        If TypeOf node Is RingNodeEx Then Return CType(node, SelectableRingsStopesTree.RingNode).Ring
        If TypeOf node Is SelectableRingsStopesTree.ProjectNode Then Return CType(node, SelectableRingsStopesTree.ProjectNode).Project
        If TypeOf node Is SelectableRingsStopesTree.ScenarioNode Then Return CType(node, SelectableRingsStopesTree.ScenarioNode).Scenario
        If TypeOf node Is HoleNode Then Return CType(node, HoleNode).Hole
        If TypeOf node Is ChargeNode Then Return CType(node, ChargeNode).Charge
        If TypeOf node Is PrimePointNode Then Return CType(node, PrimePointNode).PrimingPoint
        If TypeOf node Is SlotNode Then Return CType(node, SlotNode).Slot

        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Matches by reference with Is, so only the very same object instance selects the node.
    ''' Selecting it also runs HandleSelected, which sets the active objects again from that node.
    ''' </summary>
    Private Function FindLeavesNodeAndSetActive(leaveObject As Object, parentNode As DevComponents.AdvTree.Node) As Boolean
        If leaveObject Is GetLeavesNode(parentNode) Then
            Me.SelectedNode = parentNode
            HandleSelected(parentNode)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Compares exact runtime types, so the search below stops descending at the first level whose
    ''' objects have the same type as the one sought.
    ''' </summary>
    Private Function CheckLeaveObjectType(leaveObject As Object, parentNode As DevComponents.AdvTree.Node) As Boolean
        If leaveObject.GetType.Equals((GetLeavesNode(parentNode).GetType)) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Searches each top-level subtree for the node that wraps leaveObject, selects it and makes it
    ''' active, and stops after the first match. A Nothing object does nothing.
    ''' </summary>
    Private Sub UncheckAllNodes(leaveObject As Object)
        If leaveObject Is Nothing Then Exit Sub

        For Each childNode As DevComponents.AdvTree.Node In Me.Nodes
            If FindLeavesNode(leaveObject, childNode) Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search. A node whose object has the sought type is either the match or a dead
    ''' end, and its children are not searched. For example, when looking for hole H2, the node for
    ''' hole H1 fails and the search moves to its sibling. Holes under a slot are still reached,
    ''' because the slot node's type differs and the search descends into it.
    ''' </summary>
    Private Function FindLeavesNode(leaveObject As Object, parentNode As DevComponents.AdvTree.Node) As Boolean
        If CheckLeaveObjectType(leaveObject, parentNode) Then
            If FindLeavesNodeAndSetActive(leaveObject, parentNode) Then
                Return True
            End If
        Else
            For Each childNode As DevComponents.AdvTree.Node In parentNode.Nodes
                If FindLeavesNode(leaveObject, childNode) Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' True when the root is a project, scenario or stope node. It is False for an empty tree or a
    ''' ring-rooted tree.
    ''' </summary>
    Private Function HasSelectedScenarioStopeNode() As Boolean
        If Nodes.Count <= 0 Then
            Return False
        End If

        If TypeOf Nodes(0) Is SelectableRingsStopesTree.ProjectNode Then Return True
        If TypeOf Nodes(0) Is SelectableRingsStopesTree.ScenarioNode OrElse TypeOf Nodes(0) Is SelectableRingsStopesTree.StopeNode Then Return True

        Return False
    End Function

    ''' <summary>
    ''' The sender is the interaction object. Any scenario change rebuilds the whole tree with a
    ''' scenario root at the current depth, whatever the root was before. A Nothing scenario empties
    ''' the tree.
    ''' </summary>
    Private Sub OnActiveScenarioChanged(obj As Object) Handles _interactionObject.ActiveScenarioChanged
        Dim scen As Scenario = CType(obj, ProjectInteractionObject).ActiveScenario

        If Not scen Is Nothing Then
            BuildTree(scen, Nothing, _levelsOfSubtree)
        Else
            Me.Nodes.Clear()
        End If
    End Sub

    Private Sub OnActiveStopeChanged(obj As Object) Handles _interactionObject.ActiveStopeChanged
        If Not HasSelectedScenarioStopeNode() Then Exit Sub

        Dim rset As RingSet = CType(obj, ProjectInteractionObject).ActiveStope

        If Not rset Is Nothing Then
            ' Together with the check at the top, only a stope-rooted tree is rebuilt here. A
            ' ring-rooted tree has a ring node first and leaves early, and Scenario is below
            ' Stope. A scenario-rooted tree only has the stope node found and selected.
            If Me._treeRootLevel >= LeavesNode.Stope Then
                BuildTree(rset, _levelsOfSubtree)
            End If
            UncheckAllNodes(rset)
        Else
            Me.SelectedNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A ring-rooted tree is rebuilt around the new ring. Scenario- and stope-rooted trees keep
    ''' their nodes, and the ring's existing node is searched and selected. A Nothing ring clears
    ''' the selection.
    ''' </summary>
    Private Sub OnActiveRingChanged(obj As Object) Handles _interactionObject.ActiveRingChanged
        Dim ring As RingEntity = CType(obj, ProjectInteractionObject).ActiveRingEntity

        If Not ring Is Nothing Then
            If Me._treeRootLevel >= LeavesNode.Ring Then
                BuildTree(ring, _levelsOfSubtree)
            End If
            UncheckAllNodes(ring)
        Else
            Me.SelectedNode = Nothing
        End If
    End Sub

    Private Sub OnActiveHoleChanged(obj As Object) Handles _interactionObject.ActiveHoleChanged
        Dim selHole As Hole = CType(obj, ProjectInteractionObject).ActiveHole(True)

        If Not selHole Is Nothing Then
            ' Rebuilds around the active ring only when the root level is Hole or deeper.
            ' Otherwise the hole's node is found in the current tree and selected.
            If Me._treeRootLevel >= LeavesNode.Hole Then
                BuildTree(CType(obj, ProjectInteractionObject).ActiveRingEntity, _levelsOfSubtree)
            End If
            UncheckAllNodes(selHole)
        Else
            Me.SelectedNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Here the sender is the ring entity itself. Only changes to SelectedCharge and SelectedPrimer
    ''' move the tree selection; other property names are ignored.
    ''' </summary>
    Private Sub OnActiveRingEntityPropertyChanged(obj As Object, args As System.ComponentModel.PropertyChangedEventArgs) Handles _interactionObject.ActiveRingEntityPropertyChanged
        Dim ring As RingEntity = CType(obj, RingEntity)

        If Not ring Is Nothing Then
            Select Case args.PropertyName
                Case "SelectedCharge"
                    UncheckAllNodes(ring.SelectedCharge)

                Case "SelectedPrimer"
                    UncheckAllNodes(ring.SelectedPrimer)

                Case Else

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Forwards the control's selection of a node to HandleSelected, so a click updates the active
    ''' objects.
    ''' </summary>
    Private Sub OnAfterNodeSelect(sender As Object, args As DevComponents.AdvTree.AdvTreeNodeEventArgs)
        HandleSelected(args.Node)
    End Sub

    ''' <summary>
    ''' Maps each ring that has something checked to its CheckedItems. Returns Nothing for an empty
    ''' tree and an empty dictionary when nothing is checked.
    ''' </summary>
    Public Function GetSelectedRingsWithChecked() As Dictionary(Of RingEntity, CheckedItems)
        If Me.Nodes.Count = 0 Then
            Return Nothing
        Else
            Dim d As Dictionary(Of RingEntity, CheckedItems) = New Dictionary(Of RingEntity, CheckedItems)

            For Each no As DevComponents.AdvTree.Node In Me.Nodes
                GetCheckedItems(no, d)
            Next

            Return d
        End If
    End Function

    ''' <summary>
    ''' Adds one checked node to the per-ring map. Child nodes create their ring's entry when it is
    ''' missing. A checked ring node uses Add, which throws if the ring is already a key; the
    ''' parent-first walk in GetCheckedItems reaches a ring node before its children. TypeOf
    ''' RingNode also matches RingNodeEx.
    ''' </summary>
    Private Sub AddCheckedItem(node As DevComponents.AdvTree.Node, dict As Dictionary(Of RingEntity, SelectableRingObjectsTree.CheckedItems))
        If TypeOf node Is RingNode Then
            Dim cr = CType(node, RingNode).Ring

            dict.Add(cr, New SelectableRingObjectsTree.CheckedItems(cr))
        ElseIf TypeOf node Is HoleNode Then
            ' The ring node is looked up the same way HandleSelected finds it.
            Dim cr = FindParentRingNode(node).Ring

            If Not dict.Keys.Contains(cr) Then
                dict.Add(cr, New SelectableRingObjectsTree.CheckedItems(cr))
            End If

            dict(cr).CheckedHoles.Add(CType(node, SelectableRingObjectsTree.HoleNode).Hole)
        ElseIf TypeOf node Is SlotNode Then
            ' A slot's ring is its direct parent, the same layout HandleSelected relies on.
            Dim cr = CType(node.Parent, RingNode).Ring

            If Not dict.Keys.Contains(cr) Then
                dict.Add(cr, New SelectableRingObjectsTree.CheckedItems(cr))
            End If

            dict(cr).CheckedSlots.Add(CType(node, SelectableRingObjectsTree.SlotNode).Slot)
        ElseIf TypeOf node Is ChargeNode Then
            Dim cr = FindParentRingNode(node).Ring

            If Not (dict.Keys.Contains(cr)) Then
                dict.Add(cr, New SelectableRingObjectsTree.CheckedItems(cr))
            End If

            dict(cr).CheckedCharges.Add(CType(node, SelectableRingObjectsTree.ChargeNode).Charge)
        ElseIf TypeOf node Is PrimePointNode Then
            Dim cr = FindParentRingNode(node).Ring

            If Not (dict.Keys.Contains(cr)) Then
                dict.Add(cr, New SelectableRingObjectsTree.CheckedItems(cr))
            End If

            dict(cr).CheckedPrimingPoints.Add(CType(node, SelectableRingObjectsTree.PrimePointNode).PrimingPoint)
        Else
            ' Only ring, hole, slot, charge and priming point nodes are expected here; any other
            ' node type that IsRingNode lets through throws.
            Throw New ArgumentException
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, it returns True for any non-Nothing node that is not a scenario, stope or
    ''' project node, so hole, slot, charge and priming point nodes count as well.
    ''' </summary>
    Private Function IsRingNode(node As DevComponents.AdvTree.Node) As Boolean
        If Not node Is Nothing Then
            Return Not ((TypeOf node Is SelectableRingsStopesTree.ScenarioNode) OrElse (TypeOf node Is SelectableRingsStopesTree.StopeNode) OrElse (TypeOf node Is SelectableRingsStopesTree.ProjectNode))
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Visits a node and then its children, parent first. Children are visited even when the parent
    ''' is not checked, so a checked hole under an unchecked ring is still recorded, with an entry
    ''' created for its ring.
    ''' </summary>
    Private Sub GetCheckedItems(node As DevComponents.AdvTree.Node, d As Dictionary(Of RingEntity, SelectableRingObjectsTree.CheckedItems))
        If Not node Is Nothing Then
            If (IsRingNode(node)) Then
                ' Only the fully Checked state counts; any other check state is skipped.
                If GetNodeCheckbox(node) = Windows.Forms.CheckState.Checked Then
                    AddCheckedItem(node, d)
                End If
            End If

            For Each n As DevComponents.AdvTree.Node In node.Nodes
                GetCheckedItems(n, d)
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' At depth Stope or shallower the stope becomes a leaf node with no rings, and a Nothing stope
    ''' gives Nothing. At deeper levels the base class builds the node.
    ''' </summary>
    Protected Overrides Function BuildStopeNode(stope As RingSet) As SelectableRingsStopesTree.StopeNode
        If Me._levelsOfSubtree <= LeavesNode.Stope Then
            If stope Is Nothing Then
                Return Nothing
            End If

            Return New SelectableRingsStopesTree.StopeNode(stope, ShowRingSetCheckBoxes)
        Else
            Return MyBase.BuildStopeNode(stope)
        End If
    End Function

    ''' <summary>
    ''' Builds a RingNodeEx and, when the depth is deeper than Ring, its hole nodes and optional
    ''' slot node. Returns Nothing for a Nothing ring.
    ''' </summary>
    Protected Overrides Function BuildRingNode(ring As RingEntity, exclude As Boolean, duplicate_ring As Boolean) As SelectableRingsStopesTree.RingNode

        If Not ring Is Nothing Then
            Dim rnode As RingNodeEx = New RingNodeEx(ring, IsMetric, _levelsOfSubtree, ShowCheckBoxesWhenRingHasNoHoles)

            ' Initialize turns this flag on, so in that case SetCheckbox(True) is called on every
            ' ring node.
            If Me.AllowSelectionOfAllRings = True Then
                rnode.SetCheckbox(True)
            End If

            ' Children are added only when the depth is deeper than Ring, the ring's check box is
            ' visible and the ring has at least one hole. A ring without holes therefore gets no
            ' slot node either.
            If Me._levelsOfSubtree > LeavesNode.Ring AndAlso rnode.ItemCheckBoxVisible AndAlso Not (ring.Ring.Holes Is Nothing OrElse ring.Ring.Holes.Count <= 0) Then
                For Each h As Hole In ring.Ring.Holes
                    Dim hnode As HoleNode = BuildHoleNode(h, ring)

                    ' Hole nodes without a visible check box, such as those of locked holes, are
                    ' left out of the tree.
                    If Not hnode Is Nothing AndAlso hnode.ItemCheckBoxVisible Then
                        rnode.Nodes.Add(hnode)
                    End If

                Next

                If Not ring.Ring.Slot Is Nothing Then
                    ' The slot is shown only when ShowSlot is on; its node then groups that slot's
                    ' holes.
                    If Me.ShowSlot Then
                        Dim sNode As SlotNode = BuildSlotNode(ring.Ring.Slot, ring)
                        If Not (sNode Is Nothing) AndAlso sNode.ItemCheckBoxVisible Then rnode.Nodes.Add(sNode)
                    End If
                End If
            End If

            Return rnode
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing hole. At depth Charge or deeper the node also gets the hole's
    ''' charges.
    ''' </summary>
    Private Function BuildHoleNode(hl As Hole, ring As RingEntity) As HoleNode
        Dim hNode As HoleNode

        If hl Is Nothing Then
            Return Nothing
        End If

        hNode = New HoleNode(hl, ring, _levelsOfSubtree)

        If Me._levelsOfSubtree > LeavesNode.Hole Then
            ' Build charge nodes within the hole node
            If Not ring.Ring.Holes Is Nothing AndAlso hl.Charges.Count > 0 Then
                ' Numbering advances only when a charge node is actually added, so the shown stage
                ' numbers stay consecutive from 1.
                Dim i As Integer = 1

                For Each ch As Charge In hl.Charges
                    Dim cnode As ChargeNode = BuildChargeNode(ch, ring, i)

                    If Not cnode Is Nothing AndAlso cnode.ItemCheckBoxVisible Then
                        hNode.Nodes.Add(cnode)

                        i += 1
                    End If
                Next
            End If
        End If

        Return hNode
    End Function

    ''' <summary>
    ''' Builds the charge node with its stage number. At depth Charge or shallower it stops there;
    ''' deeper, it adds each priming point numbered 1, 2, 3 in list order.
    ''' </summary>
    Private Function BuildChargeNode(ch As Charge, ring As RingEntity, stageId As Integer) As ChargeNode
        BuildChargeNode = Nothing

        If ch Is Nothing Then
            Return Nothing
        End If

        Dim primeId As Integer

        Dim chNode As ChargeNode = New ChargeNode(ch, ring, _levelsOfSubtree, IsMetric, stageId)
        Dim pnode As PrimePointNode
        ' The node is created before this check, so a Charge-level tree still gets a charge node
        ' with no children.
        If Me._levelsOfSubtree <= LeavesNode.Charge Then Return chNode

        If ch.primingPoints.Count > 0 Then
            primeId = 1

            For Each p As PrimingPoint In ch.primingPoints
                pnode = BuildPrimePointNode(p, ring, primeId)

                If Not pnode Is Nothing Then
                    chNode.Nodes.Add(pnode)

                    primeId += 1
                End If
            Next
        End If

        Return chNode
    End Function

    Private Function BuildPrimePointNode(primer As PrimingPoint, ring As RingEntity, stageId As Integer) As PrimePointNode
        If Not primer Is Nothing Then
            Return New PrimePointNode(primer, ring, IsMetric, stageId)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing slot. When the depth is deeper than Hole, the slot node lists
    ''' its holes and skips those whose check box is hidden.
    ''' </summary>
    Private Function BuildSlotNode(sl As Slot, ring As RingEntity) As SlotNode
        BuildSlotNode = Nothing
        Dim sltNode As SlotNode
        Dim hNode As HoleNode

        If sl Is Nothing Then
            Return Nothing
        End If

        sltNode = New SlotNode(sl, ring, _levelsOfSubtree)

        If Me._levelsOfSubtree > LeavesNode.Hole Then
            ' Build hole nodes within the slot node
            If Not ring.Ring.Holes Is Nothing AndAlso sl.Holes.Count > 0 Then

                For Each hl As Hole In sl.Holes
                    hNode = BuildHoleNode(hl, ring)

                    If Not hNode Is Nothing AndAlso hNode.ItemCheckBoxVisible Then sltNode.Nodes.Add(hNode)
                Next
            End If
        End If

        Return sltNode
    End Function

    ''' <summary>
    ''' Adds ItemCheckBoxVisible, which BuildRingNode reads to decide whether to add children. The
    ''' levelsOfSubtree argument is not passed on to the base constructor.
    ''' </summary>
    Public Class RingNodeEx
        Inherits SelectableRingsStopesTree.RingNode

        ''' <summary>A ring node of a tree that lists the ring's holes, charges and priming points down to the given level.</summary>
        Public Sub New(ring As RingEntity, isMetric As Boolean, levelsOfSubtree As LeavesNode, showCheckBoxWhenRingHasNoHoles As Boolean)
            MyBase.New(ring, isMetric, True, False, showCheckBoxWhenRingHasNoHoles, True, True, False, False, True, False)
        End Sub

        Public ReadOnly Property ItemCheckBoxVisible As Boolean
            Get
                Return Me._ring_cell.CheckBoxVisible
            End Get
        End Property

    End Class

    ''' <summary>
    ''' ItemCheckBoxVisible is False for a locked hole, because the check box cell is created hidden
    ''' for it; BuildRingNode and BuildSlotNode then leave the node out.
    ''' </summary>
    Public Class HoleNode
        Inherits DevComponents.AdvTree.Node
        Private _hole As Hole
        Private _cell As DevComponents.AdvTree.Cell

        ''' <summary>A node of the hole, shown with its ID; a locked hole gets no check box.</summary>
        Public Sub New(hole As Hole, ring As RingEntity, levelsOfSubtree As LeavesNode)
            _hole = hole
            Text = hole.Id
            _cell = AddCheckBoxCell(Me, Not hole.IsLocked)
        End Sub

        Public ReadOnly Property ItemCheckBoxVisible As Boolean
            Get
                Return Me._cell.CheckBoxVisible
            End Get
        End Property

        Public ReadOnly Property Hole As Hole
            Get
                Return Me._hole
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Shown with the slot's ID and always given a visible check box cell.
    ''' </summary>
    Public Class SlotNode
        Inherits DevComponents.AdvTree.Node
        Private _slot As Slot
        Private _cell As DevComponents.AdvTree.Cell

        Public Sub New(slot As Slot, ring As RingEntity, levelsOfSubtree As LeavesNode)
            _slot = slot
            Text = slot.Id
            _cell = AddCheckBoxCell(Me, True)
        End Sub

        Public ReadOnly Property ItemCheckBoxVisible As Boolean
            Get
                Return Me._cell.CheckBoxVisible
            End Get
        End Property

        Public ReadOnly Property Slot As Slot
            Get
                Return Me._slot
            End Get
        End Property

    End Class

    Public Class ChargeNode
        Inherits DevComponents.AdvTree.Node
        Private _charge As Charge
        Private _cell As DevComponents.AdvTree.Cell

        ''' <summary>A node of the charge, shown with its number in the hole and its explosive.</summary>
        Public Sub New(charge As Charge, ring As RingEntity, levelsOfSubtree As LeavesNode, isMetric As Boolean, stageId As Integer)
            _charge = charge
            ' Stage number, then the explosive ID; with no explosive the null-conditional yields
            ' Nothing, so stage 2 shows as "2 ".
            Text = String.Format("{0} {1}", stageId, charge.Explosive?.ID)
            _cell = AddCheckBoxCell(Me, True)
        End Sub

        Public ReadOnly Property ItemCheckBoxVisible As Boolean
            Get
                Return Me._cell.CheckBoxVisible
            End Get
        End Property

        Public ReadOnly Property Charge As Charge
            Get
                Return Me._charge
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Keeps no reference to its check box cell, so it has no ItemCheckBoxVisible, and
    ''' BuildChargeNode adds every non-Nothing priming point.
    ''' </summary>
    Public Class PrimePointNode
        Inherits DevComponents.AdvTree.Node
        Private _prime As PrimingPoint

        ''' <summary>A node of the priming point, shown with its number in the charge and its primer.</summary>
        Public Sub New(primingPoint As PrimingPoint, ring As RingEntity, isMetric As Boolean, stageId As Integer)
            _prime = primingPoint
            Text = String.Format("{0} {1}", stageId, primingPoint.Primer?.ID)
            AddCheckBoxCell(Me, True)
        End Sub

        Public ReadOnly Property PrimingPoint As PrimingPoint
            Get
                Return Me._prime
            End Get
        End Property

    End Class

    Public Class DisplaySettings
        Private _showOnlySelectedStope As Boolean
        Private _selectedInfoColumns As String()
        Private _allInfoColumns As String()

    End Class

    ''' <summary>
    ''' Collects what is checked under one ring. Each list is created empty on first read, so the
    ''' getters never return Nothing.
    ''' </summary>
    Public Class CheckedItems
        Private _ring As RingEntity
        Private _holes As List(Of Hole)
        Private _charges As List(Of Charge)
        Private _primes As List(Of PrimingPoint)
        Private _slots As List(Of Slot)

        Public Sub New(ring As RingEntity)
            _ring = ring
        End Sub

        ''' <summary>
        ''' Resets the hole, charge and priming point lists; the next read of each getter recreates
        ''' it empty.
        ''' </summary>
        Public Sub Clear()
            _primes = Nothing
            _holes = Nothing
            _charges = Nothing
        End Sub

        Public ReadOnly Property CheckedRing As RingEntity
            Get
                Return Me._ring
            End Get
        End Property
        Public ReadOnly Property CheckedSlots As List(Of Slot)
            Get
                If Me._slots Is Nothing Then
                    Me._slots = New List(Of Slot)
                End If

                Return Me._slots
            End Get

        End Property

        Public ReadOnly Property CheckedHoles As List(Of Hole)
            Get
                If Me._holes Is Nothing Then
                    Me._holes = New List(Of Hole)
                End If

                Return Me._holes
            End Get
        End Property

        Public ReadOnly Property CheckedCharges As List(Of Charge)
            Get
                If Me._charges Is Nothing Then
                    Me._charges = New List(Of Charge)
                End If

                Return Me._charges
            End Get
        End Property

        Public ReadOnly Property CheckedPrimingPoints As List(Of PrimingPoint)
            Get
                If Me._primes Is Nothing Then
                    Me._primes = New List(Of PrimingPoint)
                End If

                Return Me._primes
            End Get
        End Property

    End Class

End Class
