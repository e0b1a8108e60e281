' Shows a project, a scenario, a ring set or a flat list of rings as a tree whose rows carry a
' check-box column, and reads back which scenarios, rings and blasts the user checked. Each
' UpdateTree or UpdateBlastTree call clears columns and nodes, recreates the three columns, then
' builds nodes top-down through BuildProjectNode, BuildScenarioNode, BuildStopeNode and
' BuildRingNode or BuildBlastNode. Most option properties, and the active ring and blast fields,
' are read at build time and passed into each node's constructor, which decides then whether its
' check box shows, so they must be set before the update call. The GetSelected methods walk the
' built tree recursively, and PageUp and PageDown step between sibling ring nodes.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

Public Class SelectableRingsStopesTree
    Inherits DeselectableCheckboxAdvTree

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>A tree that its form's components dispose.</summary>
    Public Sub New(container As System.ComponentModel.IContainer)
        ' Chaining to the parameterless constructor runs InitializeComponent first; a Nothing
        ' container is allowed and simply leaves the tree unregistered.
        Me.New()
        container?.Add(Me)
    End Sub

#Region "Declarations"

    ''' <summary>
    ''' Raised from TreeAfterNodeSelect with the selected node itself as sender and empty arguments,
    ''' so handlers cast the sender to learn which node was chosen.
    ''' </summary>
    Public Event AfterProjectNodeSelected(sender As Object, e As SelectableRingsStopesTree.AfterScenarioNodeEventArgs)

    ''' <summary>
    ''' Last node reported by TreeAfterNodeSelect; page-key navigation steps from this node, not
    ''' from SelectedNode, and only when it is a RingNode.
    ''' </summary>
    Private last_selected_project_node As Node
    ''' <summary>
    ''' Ring that BuildStopeNode builds as excluded from checking, matched by reference; set by the
    ''' scenario UpdateTree and, when asked, by the ring set one, otherwise kept from the previous
    ''' call.
    ''' </summary>
    Private _ActiveRing As RingEntity
    ''' <summary>
    ''' Blast that BuildScenarioNode builds as excluded from checking, matched by reference; set
    ''' only by UpdateBlastTree.
    ''' </summary>
    Private _activeBlast As Blast

    Private _IsMetric As Boolean
    Private _CollapseNonActiveScenariosAndStopes As Boolean
    Private _AllowSelectionOfAllRings As Boolean
    Private _ShowCheckBoxes As Boolean
    ''' <summary>
    ''' Ring check boxes default on, unlike the other show flags.
    ''' </summary>
    Private _ShowRingCheckBoxes As Boolean = True
    Private _ShowRingSetCheckBoxes As Boolean
    Private _ShowBlastCheckBoxes As Boolean
    Private _showCheckBoxesWhenRingHasNoHoles As Boolean
    Private _showCheckBoxesWhenBlastHasNoCharges As Boolean
    Private _ShowHoleCount As Boolean
    Private _AllowLockedRingSelection As Boolean
    Private _AllowDuplicateSelection As Boolean
    Private _AllowSelectAssociatedWithBlast As Boolean
    Private _MarkRingsInBlast As Boolean
    Private _MarkEditedRings As Boolean

    ''' <summary>
    ''' Live column objects from the latest CreateSelectableTreeColumns call, kept so the show
    ''' setters can toggle visibility without a rebuild; Nothing before the first update.
    ''' </summary>
    Private col_checkboxes As ColumnHeader
    Private col_holecount As ColumnHeader

#End Region 'Declarations

#Region "Properties"

    ''' <summary> Does the tree allow duplicate ring selection? </summary>
    Public Property AllowDuplicateSelection As Boolean
        Get
            Return _AllowDuplicateSelection
        End Get
        Set(value As Boolean)
            _AllowDuplicateSelection = value
        End Set
    End Property

    ''' <summary> Does the tree allow locked ring selection? </summary>
    Public Property AllowLockedRingSelection As Boolean
        Get
            Return _AllowLockedRingSelection
        End Get
        Set(value As Boolean)
            _AllowLockedRingSelection = value
        End Set
    End Property

    ''' <summary> Does the tree allow selection of All Rings option? </summary>
    Public Property AllowSelectionOfAllRings As Boolean
        Get
            Return _AllowSelectionOfAllRings
        End Get
        Set(value As Boolean)
            _AllowSelectionOfAllRings = value
        End Set
    End Property

    ''' <summary> Gets or sets whether to allow selection of rings associated with blasts. </summary>
    Public Property AllowSelectAssociatedWithBlast As Boolean
        Get
            Return _AllowSelectAssociatedWithBlast
        End Get
        Set(value As Boolean)
            _AllowSelectAssociatedWithBlast = value
        End Set
    End Property

    ''' <summary>
    ''' Collapse all non active scenarios and stopes on loading the tree or editing a stope.
    ''' </summary>
    Public Property CollapseNonActiveScenariosAndStopes As Boolean
        Get
            Return _CollapseNonActiveScenariosAndStopes
        End Get
        Set(value As Boolean)
            _CollapseNonActiveScenariosAndStopes = value
        End Set
    End Property

    ''' <summary> Is the tree using metric or imperial units? </summary>
    Public Property IsMetric As Boolean
        Get
            Return _IsMetric
        End Get
        Set(value As Boolean)
            _IsMetric = value
        End Set
    End Property

    ''' <summary> Should edited rings be marked? </summary>
    Public Property MarkEditedRings As Boolean
        Get
            Return _MarkEditedRings
        End Get
        Set(value As Boolean)
            _MarkEditedRings = value
        End Set
    End Property

    ''' <summary> Should rings in blast be marked? </summary>
    Public Property MarkRingsInBlast As Boolean
        Get
            Return _MarkRingsInBlast
        End Get
        Set(value As Boolean)
            _MarkRingsInBlast = value
        End Set
    End Property

    ''' <summary> Shows the hole count column. </summary>
    Public Property ShowHoleCount As Boolean
        Get
            Return _ShowHoleCount
        End Get
        Set(value As Boolean)
            _ShowHoleCount = value
            ' Before the first update there is no column yet; the flag alone is stored and applied
            ' when the columns are created.
            If Me.col_holecount IsNot Nothing Then
                Me.col_holecount.Visible = _ShowHoleCount
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows a column with check boxes for selecting entities in the tree.
    ''' </summary>
    Public Property ShowCheckBoxes As Boolean
        Get
            Return _ShowCheckBoxes
        End Get
        Set(value As Boolean)
            _ShowCheckBoxes = value
            ' ShowCheckBoxes, ShowRingCheckBoxes, ShowRingSetCheckBoxes and both no-holes and
            ' no-charges setters all write this same column's visibility, so whichever was set
            ' last decides it until the next rebuild, which uses ShowCheckBoxes alone.
            If Me.col_checkboxes IsNot Nothing Then
                Me.col_checkboxes.Visible = _ShowCheckBoxes
            End If
        End Set
    End Property

    ''' <summary> Show check boxes for blast nodes. </summary>
    Public Property ShowBlastCheckBoxes As Boolean
        Get
            Return _ShowBlastCheckBoxes
        End Get
        Set(value As Boolean)
            _ShowBlastCheckBoxes = value
        End Set
    End Property

    ''' <summary> Show check boxes for ring nodes. </summary>
    Public Property ShowRingCheckBoxes As Boolean
        Get
            Return _ShowRingCheckBoxes
        End Get
        Set(value As Boolean)
            _ShowRingCheckBoxes = value
            ' Besides the column, this flag is passed to each RingNode at build time, so existing
            ' rows change only after the tree is rebuilt.
            If Me.col_checkboxes IsNot Nothing Then
                Me.col_checkboxes.Visible = _ShowRingCheckBoxes
            End If
        End Set
    End Property

    ''' <summary> Show check boxes for ring set nodes. </summary>
    Public Property ShowRingSetCheckBoxes As Boolean
        Get
            Return _ShowRingSetCheckBoxes
        End Get
        Set(value As Boolean)
            _ShowRingSetCheckBoxes = value
            ' Also read by BuildStopeNode for each ring set node, so existing rows change only
            ' after a rebuild.
            If Me.col_checkboxes IsNot Nothing Then
                Me.col_checkboxes.Visible = _ShowRingSetCheckBoxes
            End If
        End Set
    End Property

    ''' <summary> Show check boxes for blasts that have no charges. </summary>
    Public Property ShowCheckBoxesWhenBlastHasNoCharges As Boolean
        Get
            Return _showCheckBoxesWhenBlastHasNoCharges
        End Get
        Set(value As Boolean)
            _showCheckBoxesWhenBlastHasNoCharges = value
            If Me.col_checkboxes IsNot Nothing Then
                Me.col_checkboxes.Visible = _showCheckBoxesWhenBlastHasNoCharges
            End If
        End Set
    End Property

    ''' <summary> Show check boxes for rings that have no holes. </summary>
    Public Property ShowCheckBoxesWhenRingHasNoHoles As Boolean
        Get
            Return _showCheckBoxesWhenRingHasNoHoles
        End Get
        Set(value As Boolean)
            _showCheckBoxesWhenRingHasNoHoles = value
            If Me.col_checkboxes IsNot Nothing Then
                Me.col_checkboxes.Visible = _showCheckBoxesWhenRingHasNoHoles
            End If
        End Set
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary> Updates a blast tree. </summary>
    Public Function UpdateBlastTree(scenario As Scenario, active_blast As Blast) As Node
        ' Columns are recreated on every update so col_checkboxes and col_holecount point at the
        ' columns actually shown.
        Me.Columns.Clear()
        Me.Nodes.Clear()
        ' Set before building: BuildScenarioNode compares each blast with it to exclude that one
        ' from checking.
        Me._activeBlast = active_blast
        Dim tree_columns = Me.CreateSelectableTreeColumns()
        For Each column In tree_columns
            Me.Columns.Add(column)
        Next
        Me.BeginUpdate()
        ' Stopes are left out and blasts included, so the scenario's children are blast nodes
        ' only.
        Dim scenario_node = Me.BuildScenarioNode(scenario, False, True)
        If scenario_node IsNot Nothing Then
            Me.Nodes.Add(scenario_node)
        End If
        Me.EndUpdate()
        ' The blast tree opens fully collapsed, overriding the Expand each node constructor calls.
        Me.CollapseAll()
        Return scenario_node
    End Function

    ''' <summary> Updates the tree. </summary>
    Public Function UpdateTree(project As Project) As Node
        Dim project_node As ProjectNode

        Me.Columns.Clear()
        Me.Nodes.Clear()
        Dim tree_columns As List(Of ColumnHeader) = Me.CreateSelectableTreeColumns()
        For Each tree_column As ColumnHeader In tree_columns
            Me.Columns.Add(tree_column)
        Next
        ' Layout is suspended while nodes are added and resumed before expansion is changed.
        Me.BeginUpdate()
        project_node = Me.BuildProjectNode(project)

        If project_node IsNot Nothing Then
            Me.Nodes.Add(project_node)
        End If
        Me.EndUpdate()
        ' CollapseAll then expanding only the root leaves every scenario visible but folded,
        ' whatever BuildProjectNode chose for each.
        Me.CollapseAll()
        If project_node IsNot Nothing Then
            project_node.Expand()
        End If

        Return project_node
    End Function

    ''' <summary> Updates the tree. </summary>
    Public Function UpdateTree(scenario As Scenario, active_ring As RingEntity) As Node
        Dim scenario_node As ScenarioNode

        Me.Columns.Clear()
        Me.Nodes.Clear()
        ' Stored before building so BuildStopeNode can exclude this ring, by reference, from
        ' checking.
        Me._ActiveRing = active_ring

        Dim tree_columns As List(Of ColumnHeader) = Me.CreateSelectableTreeColumns()
        For Each tree_column As ColumnHeader In tree_columns
            Me.Columns.Add(tree_column)
        Next

        Me.BeginUpdate()
        ' There is no CollapseAll here, so nodes keep the expansion set by their constructors and
        ' by the non-active collapse rule.
        scenario_node = Me.BuildScenarioNode(scenario, True)
        If scenario_node IsNot Nothing Then
            Me.Nodes.Add(scenario_node)
        End If
        Me.EndUpdate()

        Return scenario_node
    End Function

    ''' <summary> Updates the tree. </summary>
    Public Function UpdateTree(ringset As RingSet, Optional select_active_ring As Boolean = False) As Node
        Dim stope_node As StopeNode

        Me.Columns.Clear()
        Me.Nodes.Clear()

        ' When False, _ActiveRing stays as an earlier call left it, so that ring stays excluded if
        ' it belongs to this set.
        If select_active_ring Then
            Me._ActiveRing = ringset.SelectedRing
        End If

        Dim tree_columns As List(Of ColumnHeader) = Me.CreateSelectableTreeColumns()
        For Each tree_column As ColumnHeader In tree_columns
            Me.Columns.Add(tree_column)
        Next

        Me.BeginUpdate()
        stope_node = Me.BuildStopeNode(ringset)
        If stope_node IsNot Nothing Then Me.Nodes.Add(stope_node)
        Me.EndUpdate()

        Return stope_node
    End Function

    ''' <summary> Update ring nodes on the tree. </summary>
    Public Sub UpdateRingNodes()
        ' Only root-level stope nodes are visited, which fits the tree built from a single ring
        ' set; rings nested under scenarios are not refreshed.
        For Each tree_node As Node In Me.Nodes
            If tree_node.GetType() Is GetType(StopeNode) Then
                Dim nodes As NodeCollection = DirectCast(tree_node, StopeNode).Nodes

                If nodes Is Nothing OrElse nodes.Count = 0 Then
                    Continue For
                End If

                For Each ring_node In nodes
                    ' Stope children are RingNodes because BuildStopeNode adds nothing else, so
                    ' the direct cast holds.
                    Dim _ring_node As RingNode = DirectCast(ring_node, RingNode)
                    ' Refreshes the edited-status text and icon after rings change, without
                    ' rebuilding the tree.
                    _ring_node.UpdateRingStatus()
                    _ring_node.UpdateImage()
                Next
            End If
        Next
    End Sub

    ''' <summary> Updates the tree. </summary>
    Public Sub UpdateTree(rings As List(Of RingEntity))
        Me.Columns.Clear()
        Me.Nodes.Clear()

        Dim tree_columns As List(Of ColumnHeader) = Me.CreateSelectableTreeColumns()
        For Each tree_column As ColumnHeader In tree_columns
            Me.Columns.Add(tree_column)
        Next

        Me.BeginUpdate()
        ' Ids are grouped lowercased, so ids differing only in case count as duplicates. Example:
        ' R1, r1, R2 gives the list [r1]; both R1 and r1 are then flagged and, unless duplicates
        ' are allowed, get no check box.
        Dim duplicate_rings = rings.GroupBy(Function(entity) entity.Id.ToLowerInvariant()) _
                                   .Where(Function(entities) entities.Count() > 1) _
                                   .Select(Function(entities) entities.Key).ToList()

        For Each ring In rings
            ' Passing False means no ring in a flat list is excluded as active.
            Dim ring_node As RingNode = Me.BuildRingNode(ring, False, duplicate_rings.Any(Function(s) String.Equals(s, ring.Id, StringComparison.InvariantCultureIgnoreCase)))
            If ring_node IsNot Nothing Then
                Me.Nodes.Add(ring_node)
            End If
        Next
        Me.EndUpdate()
    End Sub

    ''' <summary> Select all nodes. </summary>
    Public Sub SelectAllNodes()
        ' Only root-level ring nodes are touched, as built by the flat-list UpdateTree; nested
        ' rings keep their state.
        For Each tree_node As Node In Me.Nodes
            If tree_node.GetType() Is GetType(RingNode) Then
                Me.SetNodeCheckbox(DirectCast(tree_node, RingNode), True)
            End If
        Next
    End Sub

    ''' <summary> Unselect all nodes. </summary>
    Public Sub UnselectAllNodes()
        For Each tree_node As Node In Me.Nodes
            If tree_node.GetType() Is GetType(RingNode) Then
                Me.SetNodeCheckbox(DirectCast(tree_node, RingNode), False)
            End If
        Next
    End Sub

    ''' <summary> Selects the nodes. </summary>
    Public Function SelectNodes(rings As RingEntity()) As Boolean
        ' Nothing means no match rather than an error.
        If rings Is Nothing Then Return False

        Dim success As Boolean = False
        For Each tree_node As Node In Me.Nodes
            If tree_node.GetType() Is GetType(StopeNode) Then
                Dim nodes As NodeCollection = DirectCast(tree_node, StopeNode).Nodes

                If nodes Is Nothing OrElse nodes.Count = 0 Then
                    Continue For
                End If

                ' Rings are matched by the array's Contains, that is by the entities' equality,
                ' and each match is checked.
                For Each ring_node As RingNode In nodes
                    If rings.Contains(ring_node.Ring) Then
                        Me.SetNodeCheckbox(ring_node, True)
                        success = True
                    End If
                Next
                ' The method returns at the first root stope node that has children, so later root
                ' stopes are not searched; the result tells whether that stope held any of the
                ' given rings.
                Return success
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Remembers the node so PageUp and PageDown can step from it, then forwards the selection to
    ''' listeners.
    ''' </summary>
    Private Sub TreeAfterNodeSelect(sender As Object, e As AdvTreeNodeEventArgs)
        Me.last_selected_project_node = e.Node
        RaiseEvent AfterProjectNodeSelected(e.Node, New AfterScenarioNodeEventArgs())
    End Sub

    Public Function GetSelectedScenarios() As List(Of Scenario)
        ' An empty tree yields Nothing, not an empty list; a tree with nodes but nothing checked
        ' yields an empty list.
        If Me.Nodes.Count = 0 Then Return Nothing

        Dim scenarios As List(Of Scenario) = New List(Of Scenario)

        For Each tree_node As Node In Me.Nodes
            Me.GetSelectedScenarios(tree_node, scenarios)
        Next

        Return scenarios
    End Function

    Public Sub GetSelectedScenarios(current_node As Node, selected_scenarios As List(Of Scenario))
        If current_node Is Nothing Then Return

        ' A checked scenario is collected and its subtree skipped; unchecked nodes of any kind are
        ' searched further down, so scenarios under a project are found. A box showing
        ' Indeterminate does not count.
        If TypeOf current_node Is ScenarioNode AndAlso Me.GetNodeCheckbox(current_node) = CheckState.Checked Then
            selected_scenarios.Add(DirectCast(current_node, ScenarioNode).Scenario)
            Return
        End If

        For Each tree_node As Node In current_node.Nodes
            Me.GetSelectedScenarios(tree_node, selected_scenarios)
        Next
    End Sub

    Public Function GetHighlightedRing() As RingEntity
        If Me.Nodes.Count = 0 Then Return Nothing

        ' Reads the highlighted row rather than check boxes; Nothing when that row is not a ring.
        Dim ring_node As RingNode = TryCast(Me.SelectedNode, RingNode)
        If ring_node Is Nothing Then Return Nothing

        Return ring_node.Ring
    End Function

    Public Function GetSelectedRings() As List(Of RingEntity)
        If Me.Nodes.Count = 0 Then Return Nothing

        Dim rings As List(Of RingEntity) = New List(Of RingEntity)

        For Each tree_node As Node In Me.Nodes
            Me.GetSelectedRings(tree_node, rings)
        Next

        Return rings
    End Function

    Private Sub GetSelectedRings(node As Node, rings As List(Of RingEntity))
        If node Is Nothing Then Return

        ' Only Checked counts; Indeterminate is skipped. Ring nodes built here have no children,
        ' so returning at a checked ring loses nothing.
        If TypeOf node Is RingNode AndAlso Me.GetNodeCheckbox(node) = CheckState.Checked Then
            rings.Add(DirectCast(node, RingNode).Ring)
            Return
        End If

        For Each tree_node As Node In node.Nodes
            Me.GetSelectedRings(tree_node, rings)
        Next
    End Sub

    Public Function GetSelectedBlasts() As List(Of Blast)
        If Me.Nodes.Count = 0 Then Return Nothing

        Dim result As List(Of Blast) = New List(Of Blast)

        For Each tree_node As Node In Me.Nodes
            Me.GetSelectedBlasts(tree_node, result)
        Next

        Return result
    End Function

    Private Sub GetSelectedBlasts(node As Node, results As List(Of Blast))
        If node Is Nothing Then Return

        ' Same rule as for rings: only Checked blast nodes are collected, and unchecked nodes are
        ' searched further down.
        If TypeOf node Is BlastNode AndAlso Me.GetNodeCheckbox(node) = CheckState.Checked Then
            results.Add(DirectCast(node, BlastNode).Blast)
            Return
        End If

        For Each tree_node As Node In node.Nodes
            Me.GetSelectedBlasts(tree_node, results)
        Next
    End Sub

    ''' <summary> Builds a project node. </summary>
    Protected Function BuildProjectNode(project As Project) As ProjectNode
        Dim project_node As ProjectNode

        ' A Nothing project yields Nothing, and UpdateTree then adds no node.
        If project Is Nothing Then
            project_node = Nothing
        Else
            project_node = New ProjectNode(project)

            If project.Scenarios IsNot Nothing Then
                If project.Scenarios.Count > 0 Then
                    For Each scenario As Scenario In project.Scenarios
                        Dim scenario_node = Me.BuildScenarioNode(scenario)
                        If scenario_node IsNot Nothing Then
                            project_node.Nodes.Add(scenario_node)
                        End If
                        If project.ActiveScenario IsNot Nothing Then

                            ' Scenario node text is the scenario's ID, so comparing it with the
                            ' active scenario's ID folds every other scenario when the option is
                            ' on; String.Compare here is culture-sensitive and case-sensitive.
                            If Me.CollapseNonActiveScenariosAndStopes AndAlso String.Compare(project.ActiveScenario.ID, scenario_node.Text) <> 0 Then
                                scenario_node.Collapse()
                            End If
                        End If
                    Next
                End If
            End If
        End If

        Return project_node
    End Function

    ''' <summary> Builds a scenario node. </summary>
    Protected Function BuildScenarioNode(scenario As Scenario, Optional include_stopes As Boolean = True, Optional include_blasts As Boolean = False) As ScenarioNode
        Dim scenario_node As ScenarioNode

        If scenario Is Nothing Then
            scenario_node = Nothing
        Else
            scenario_node = New ScenarioNode(scenario)

            ' With the defaults, stopes are included and blasts left out, which is what the
            ' project and scenario trees get.
            If scenario.RingSets IsNot Nothing Then
                If scenario.RingSets.Count > 0 Then
                    If include_stopes Then
                        For Each stope As RingSet In scenario.RingSets
                            Dim stope_node As StopeNode = Me.BuildStopeNode(stope)
                            If stope_node IsNot Nothing Then
                                scenario_node.Nodes.Add(stope_node)
                            End If
                            If scenario.ActiveRingSet Is Nothing Then Continue For
                            ' Same rule for ring sets: a stope node's text is its RingSet ID, so
                            ' every set but the active one is folded when the option is on.
                            If Me.CollapseNonActiveScenariosAndStopes AndAlso String.Compare(scenario.ActiveRingSet.ID, stope_node.Text) <> 0 Then
                                stope_node.Collapse()
                            End If
                        Next
                    End If
                End If
            End If

            If scenario.Blasts IsNot Nothing Then
                If scenario.Blasts.Count > 0 Then
                    If include_blasts Then
                        For Each blast As Blast In scenario.Blasts
                            ' The active blast, matched by reference, is built excluded from
                            ' checking.
                            Dim blast_node As BlastNode = Me.BuildBlastNode(blast, (blast Is Me._activeBlast))
                            If blast_node IsNot Nothing Then
                                scenario_node.Nodes.Add(blast_node)
                            End If
                        Next
                    End If
                End If
            End If
        End If

        Return scenario_node
    End Function

    ''' <summary> Builds a stope node. </summary>
    Protected Overridable Function BuildStopeNode(stope As RingSet) As StopeNode
        Dim result As StopeNode

        If stope Is Nothing Then
            result = Nothing
        Else
            ' The ring set's box follows ShowRingSetCheckBoxes alone; no other condition applies.
            result = New StopeNode(stope, Me._ShowRingSetCheckBoxes)

            If stope.RingEntities IsNot Nothing Then
                If stope.RingEntities.Count > 0 Then
                    For Each ring As RingEntity In stope.RingEntities
                        ' The active ring, matched by reference, is built excluded; duplicates are
                        ' not looked for within a ring set.
                        Dim ring_node As RingNode = Me.BuildRingNode(ring, (ring Is Me._ActiveRing), False)
                        If ring_node IsNot Nothing Then
                            result.Nodes.Add(ring_node)
                        End If
                    Next
                End If
            End If
        End If

        Return result
    End Function

    ''' <summary> Builds a ring node. </summary>
    Protected Overridable Function BuildRingNode(ring As RingEntity, exclude_ring_from_selection As Boolean, duplicate_ring As Boolean) As RingNode
        Dim result As RingNode

        If ring Is Nothing Then
            result = Nothing
        Else
            ' With the all-rings option the short constructor is used, so the exclusion and
            ' duplicate arguments and the other restriction and marking options are not applied.
            If Me.AllowSelectionOfAllRings Then
                result = New RingNode(ring, Me.IsMetric, Me._ShowRingCheckBoxes)
            Else
                result = New RingNode(ring, Me.IsMetric, Me._ShowRingCheckBoxes, exclude_ring_from_selection, Me._showCheckBoxesWhenRingHasNoHoles, Me._AllowLockedRingSelection,
                                      Me._AllowSelectAssociatedWithBlast, Me.MarkRingsInBlast, Me.MarkEditedRings, Me._AllowDuplicateSelection, duplicate_ring)
            End If
        End If

        Return result
    End Function

    ''' <summary> Builds a blast node. </summary>
    Protected Overridable Function BuildBlastNode(blast As Blast, exclude_blast_from_selection As Boolean) As BlastNode
        Dim result As BlastNode

        If blast Is Nothing Then
            result = Nothing
        Else
            ' Checkability is fixed here from ShowBlastCheckBoxes, the exclusion flag and the
            ' no-charges option.
            result = New BlastNode(blast, Me.IsMetric, Me._ShowBlastCheckBoxes, exclude_blast_from_selection, Me.ShowCheckBoxesWhenBlastHasNoCharges)
        End If

        Return result
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim result As Boolean

        ' Page keys are taken over only after a ring node was last selected; all other keys and
        ' cases go to the base handling.
        If Me.last_selected_project_node IsNot Nothing AndAlso TypeOf Me.last_selected_project_node Is RingNode Then
            If keyData = Keys.PageUp Then
                Me.SelectPreviousRingNode()
                ' Returning True marks the key as handled, so the base processing does not see it.
                Return True
            End If

            If keyData = Keys.PageDown Then
                Me.SelectNextRingNode()
                Return True
            End If
        End If

        result = MyBase.ProcessCmdKey(msg, keyData)

        Return result
    End Function

    Public Sub SelectNextRingNode()
        Dim next_node As Node

        If Me.last_selected_project_node IsNot Nothing Then
            next_node = Me.last_selected_project_node.NextNode

            ' At the last sibling it wraps to the first: with rings A, B, C under one stope, C
            ' goes to A. A root node with no next sibling wraps to the tree's first node.
            If next_node Is Nothing Then
                next_node = If(Me.last_selected_project_node.Parent Is Nothing, Me.Nodes(0), Me.last_selected_project_node.Parent.Nodes(0))
            End If

            Me.SelectedNode = next_node
        End If
    End Sub

    Public Sub SelectPreviousRingNode()
        Dim previous_node As Node

        If Me.last_selected_project_node IsNot Nothing Then
            previous_node = Me.last_selected_project_node.PrevNode

            ' At the first sibling it wraps to the last: with A, B, C, A goes to C.
            If previous_node Is Nothing Then
                Dim siblings As NodeCollection = If(Me.last_selected_project_node.Parent Is Nothing, Me.Nodes, Me.last_selected_project_node.Parent.Nodes)
                previous_node = siblings(siblings.Count - 1)
            End If

            Me.SelectedNode = previous_node
        End If
    End Sub

#Region "CreateSelectableTreeColumns"

    ''' <summary> Create and return a selectable tree column list. </summary>
    Protected Function CreateSelectableTreeColumns() As List(Of ColumnHeader)
        ' set the tree columns
        Dim tree_columns As List(Of ColumnHeader) = New List(Of ColumnHeader)
        ' column 1
        tree_columns.Add(New ColumnHeader(My.Resources.UI_Strings.str_Rings) With {
                         .Editable = False
                         })
        ' column 2
        Me.col_checkboxes = New ColumnHeader With {
            .Visible = Me._ShowCheckBoxes
        }
        ' Column 2 has no header text and takes its visibility from ShowCheckBoxes; node
        ' constructors put each check box cell in this column.
        tree_columns.Add(Me.col_checkboxes)
        ' column 3
        Me.col_holecount = New ColumnHeader(My.Resources.UI_Strings.str_Holes2) With {
            .Visible = Me._ShowHoleCount
        }
        ' Column 3's visibility follows ShowHoleCount and can be toggled later through
        ' col_holecount.
        tree_columns.Add(Me.col_holecount)

        ' Each column sizes to its content and is never narrower than its header.
        For Each column_header As ColumnHeader In tree_columns
            column_header.Width.AutoSize = True
            column_header.Width.AutoSizeMinHeader = True
        Next

        Return tree_columns
    End Function

#End Region 'CreateSelectableTreeColumns

    ''' <summary>
    ''' Adds a row's check box: the cell of the check-box column (the second), where the tree reads and sets the
    ''' row's check state.
    ''' </summary>
    Friend Shared Function AddCheckBoxCell(node As Node, visible As Boolean) As Cell
        ' Three-state is on only when the box is visible; Editable False keeps the cell from being
        ' edited in place.
        Dim cell As New Cell() With {.CheckBoxStyle = eCheckBoxStyle.CheckBox, .CheckBoxVisible = visible, .CheckBoxThreeState = visible, .Editable = False}
        node.Cells.Add(cell)
        Return cell
    End Function

#End Region 'Methods

#Region "Nested type: AfterScenarioNodeEventArgs"

    ''' <summary>
    ''' Carries no data; the selected node travels as the event's sender.
    ''' </summary>
    Public Class AfterScenarioNodeEventArgs
        Inherits EventArgs
#Region "Constructors"

        Public Sub New()
        End Sub

#End Region 'Constructors

    End Class

#End Region 'Nested type: AfterScenarioNodeEventArgs

#Region "Nested type: ProjectNode"

    Partial Public Class ProjectNode
        Inherits Node
#Region "Properties"

        ''' <summary> The project. </summary>
        Public ReadOnly Property Project As Project

        Public Sub New(project As Project)
            Me.Project = project
            ' A project without a header gets no text.
            Text = project.Header?.Id
            ' Expand sets only the node's own state; UpdateTree later collapses all and re-expands
            ' this node.
            Expand()
        End Sub

#End Region 'Properties

    End Class

#End Region 'Nested type: ProjectNode

#Region "Nested type: ScenarioNode"

    Partial Public Class ScenarioNode
        Inherits Node
#Region "Properties"

        ''' <summary> The scenario. </summary>
        Public ReadOnly Property Scenario As Scenario

        ''' <summary>A node shown with the scenario's ID (the tree finds the active scenario by it).</summary>
        Public Sub New(scenario As Scenario)
            Me.Scenario = scenario
            Text = scenario.ID
            ' Scenario nodes pass True, so their check box is visible and three-state.
            AddCheckBoxCell(Me, True)
            Expand()
        End Sub

#End Region 'Properties

    End Class

#End Region 'Nested type: ScenarioNode

#Region "Nested type: StopeNode"

    Partial Public Class StopeNode
        Inherits Node
#Region "Properties"

        ''' <summary> The stope. </summary>
        Public ReadOnly Property Stope As RingSet

        ''' <summary>A node shown with the ring set's ID, with a check box when asked.</summary>
        Public Sub New(stope As RingSet, showCheckBox As Boolean)
            Me.Stope = stope
            Text = stope.ID
            AddCheckBoxCell(Me, showCheckBox)
            Expand()
        End Sub

#End Region 'Properties

    End Class

#End Region 'Nested type: StopeNode

#Region "Nested type: RingNode"

    Partial Public Class RingNode
        Inherits Node
        Protected _Ring As RingEntity
        ''' <summary>
        ''' Second cell of the row, holding the check box that SetCheckbox configures.
        ''' </summary>
        Protected _ring_cell As Cell
        ''' <summary>
        ''' Extra cell with the edited-status text; Nothing unless edited rings are marked.
        ''' </summary>
        Protected _ring_cell_status As Cell
        ''' <summary>
        ''' Kept for UpdateImage, which runs again from UpdateRingNodes after construction.
        ''' </summary>
        Protected _ring_excluded_from_selection As Boolean
        Protected _allow_locked_ring_selection As Boolean

        Private Shared _Rounding As Rounding = New Rounding(Rounding.RoundingOptions.None, 0.001)
        Private Shared _LengthConverter As LengthConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Centimeter)
        Protected _IsMetric As Boolean

        ''' <summary>A node of the ring that can be checked.</summary>
        Public Sub New(ring As RingEntity, isMetric As Boolean, showCheckBox As Boolean)
            ' Every restriction is lifted and marking is off, so the box shows exactly when
            ' showCheckBox is True.
            Me.New(ring, isMetric, showCheckBox, False, True, True, True, False, False, True, False)
        End Sub

        ''' <summary>
        ''' A node of the ring, shown with its ID. Its check box shows when asked, unless the ring is excluded, has
        ''' no holes (and such rings get none), is locked or in a blast (and such rings may not be chosen), or is
        ''' a duplicate that may not be chosen. Edited rings get a status text when marked.
        ''' </summary>
        Public Sub New(ring As RingEntity, isMetric As Boolean, showCheckBox As Boolean, excludeFromSelection As Boolean,
                       showCheckBoxWhenRingHasNoHoles As Boolean, allowLockedRingSelection As Boolean,
                       allowSelectAssociatedWithBlast As Boolean, markRingsInBlast As Boolean, markEditedRings As Boolean,
                       allowDuplicateSelection As Boolean, duplicateRing As Boolean)
            _Ring = ring
            _IsMetric = isMetric
            _ring_excluded_from_selection = excludeFromSelection
            _allow_locked_ring_selection = allowLockedRingSelection
            ' The check box cell is added hidden and fixed up by SetCheckbox once the conditions
            ' below are known; added before the status cell, it is the second cell and lines up
            ' with the check-box column.
            _ring_cell = AddCheckBoxCell(Me, False)
            Text = ring.Id
            If markEditedRings Then
                _ring_cell_status = New Cell()
                Cells.Add(_ring_cell_status)
                ' Sets the status text at once from the ring's current edit state.
                UpdateRingStatus()
            End If
            ' A ring without a Ring object or holes list counts as having no holes.
            Dim hasHoles As Boolean = ring.Ring IsNot Nothing AndAlso ring.Ring.Holes IsNot Nothing AndAlso ring.Ring.Holes.Count > 0
            ' Every condition must hold. Example: a ring with holes, not excluded, but containing
            ' locked holes while locked selection is off gets no box, whatever the other flags
            ' say.
            Dim checkable As Boolean = showCheckBox AndAlso Not excludeFromSelection AndAlso
                (hasHoles OrElse showCheckBoxWhenRingHasNoHoles) AndAlso
                (allowLockedRingSelection OrElse Not ring.ContainsLockedHoles) AndAlso
                (allowSelectAssociatedWithBlast OrElse Not RingEntityAccessors.RingAssociatedWithBlast(ring)) AndAlso
                (allowDuplicateSelection OrElse Not duplicateRing)
            SetCheckbox(checkable)
            ' Icons are set only when some marking is on; otherwise the node keeps no image.
            If markRingsInBlast OrElse markEditedRings Then UpdateImage()
        End Sub
#Region "Properties"

        ''' <summary> The ring. </summary>
        Public ReadOnly Property Ring As RingEntity
            Get
                Return Me._Ring
            End Get
        End Property

#End Region 'Properties

#Region "Methods"

        ''' <summary> Sets the checkbox. </summary>
        Public Sub SetCheckbox(visible As Boolean)
            Dim source_cell As Cell = Me._ring_cell
            source_cell.CheckBoxStyle = eCheckBoxStyle.CheckBox
            source_cell.CheckBoxThreeState = visible
            source_cell.CheckBoxVisible = visible
            source_cell.Editable = False
            ' With fewer than three cells there is no status cell and nothing more to do. When the
            ' box is visible the last cell is removed, which for a ring built with edited-ring
            ' marking is the status cell.
            If Me.Cells.Count < 3 Then Return
            If visible Then
                Me.Cells.RemoveAt(Me.Cells.Count - 1)
            End If
        End Sub

        ''' <summary> Updates the ring status. </summary>
        Public Sub UpdateRingStatus()
            If Me._ring_cell_status IsNot Nothing Then
                ' Any state other than Unedited shows the manual-changes text and Unedited clears
                ' it; without the status cell this does nothing.
                Me._ring_cell_status.Text = If(Me.Ring.EditState <> RingEntity.EditStates.Unedited, My.Resources.UI_Strings.str_Manual_Changes, String.Empty)
            End If
        End Sub

        ''' <summary> Updates the image. </summary>
        Public Sub UpdateImage()
            ' Later checks overwrite earlier ones, so the last matching rule wins: default,
            ' excluded, edited, surveyed, in a blast, then locked when locked rings may not be
            ' chosen. Example: an edited ring in a blast shows the blast icon. Both images are set
            ' so expanding never changes the icon.
            Me.Image = My.Resources.ring_16x16
            Me.ImageExpanded = My.Resources.ring_16x16

            If Me._ring_excluded_from_selection Then
                Me.Image = My.Resources.ring_information_16x16
                Me.ImageExpanded = My.Resources.ring_information_16x16
            End If
            If Me.Ring.EditState <> RingEntity.EditStates.Unedited Then
                Me.Image = My.Resources.ring_manual_changes_16x16
                Me.ImageExpanded = My.Resources.ring_manual_changes_16x16
            End If

            If Me.Ring.ContainsSurveyedHoles Then
                Me.Image = My.Resources.ring_locked_16x16
                Me.ImageExpanded = My.Resources.ring_locked_16x16
            End If

            If RingEntityAccessors.RingAssociatedWithBlast(Me.Ring) Then
                Me.Image = My.Resources.ring_blast_16x16
                Me.ImageExpanded = My.Resources.ring_blast_16x16
            End If

            ' Locked rings override even the blast icon, but only when locked selection is off,
            ' matching the constructor's rule that such rings get no box.
            If Me.Ring.ContainsLockedHoles AndAlso Not Me._allow_locked_ring_selection Then
                Me.Image = My.Resources.ring_locked_16x16
                Me.ImageExpanded = My.Resources.ring_locked_16x16
            End If
        End Sub

#End Region 'Methods

    End Class

#End Region 'Nested type: RingNode

#Region "Nested type: BlastNode"

    Partial Public Class BlastNode
        Inherits Node
        Protected _blast As Blast
        Protected _blastCell As Cell
        Private Shared _Rounding As Rounding = New Rounding(Rounding.RoundingOptions.None, 0.001)
        Private Shared _LengthConverter As LengthConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Centimeter)
        Protected _IsMetric As Boolean

        ''' <summary>
        ''' A node of the blast, shown with its ID; its check box shows when asked, unless the blast is excluded or
        ''' has no rings (and such blasts get none).
        ''' </summary>
        Public Sub New(blast As Blast, isMetric As Boolean, showCheckBox As Boolean, excludeFromSelection As Boolean, showCheckBoxWhenBlastHasNoCharges As Boolean)
            _blast = blast
            _IsMetric = isMetric
            _blastCell = AddCheckBoxCell(Me, False)
            Text = blast.Id
            Image = My.Resources.blast_16x16
            ' A blast counts as having charges when it has any ring entities. Example: a blast
            ' with no ring entities shows a box only when the no-charges option is on.
            SetCheckbox(showCheckBox AndAlso Not excludeFromSelection AndAlso (showCheckBoxWhenBlastHasNoCharges OrElse blast.RingEntities.Count > 0))
        End Sub
#Region "Properties"

        ''' <summary> The blast. </summary>
        Public ReadOnly Property Blast As Blast
            Get
                Return Me._blast
            End Get
        End Property

#End Region 'Properties

#Region "Methods"

        ''' <summary> Sets the checkbox. </summary>
        Public Sub SetCheckbox(visible As Boolean)
            Dim source_cell As Cell = Me._blastCell
            source_cell.CheckBoxStyle = eCheckBoxStyle.CheckBox
            source_cell.CheckBoxThreeState = visible
            source_cell.CheckBoxVisible = visible
            source_cell.Editable = False
            ' This constructor gives blast nodes only the text and check box cells, so the method
            ' returns here unless more cells were added later.
            If Me.Cells.Count < 3 Then Return
            If visible Then
                Me.Cells.RemoveAt(Me.Cells.Count - 1)
            End If
        End Sub

#End Region 'Methods

    End Class

#End Region 'Nested type: BlastNode

End Class
