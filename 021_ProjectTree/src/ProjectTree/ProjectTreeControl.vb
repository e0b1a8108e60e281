' Hosts a tree view that mirrors a project's node model: assigning ProjectTree builds one row per
' model node through CreateUINode, taking each row's look from the designer-set defaults that
' match the node's type, and subscribes to the model's change event. A model change only raises a
' flag. An Application.Idle handler then rebuilds all rows once per burst of changes, keeps the
' scroll offset and restores it on the following idle pass. A row's expansion comes from a saved
' map when SaveExpandedState has been called, otherwise from its model node, and selection is
' copied back from each model node's Selected flag. Permission switches, enabled state and tree
' events are forwarded between the inner Tree and the host, and PropertyChanged is raised only for
' switches whose value actually changes.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports ProjectTree.NodeClass
Imports UUBase.Common.Core

Namespace ProjectTree
''' <summary>
''' The attribute names the provider that LicenseManager asks for this type's license; the check
''' itself runs in the shared constructor below.
''' </summary>
<LicenseProvider(GetType(Licensing.LicenseKeyProvider))> _
Public Class ProjectTreeControl
    Inherits System.Windows.Forms.UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Raised with this control as sender and the inner tree's own event arguments, which
    ''' OnNodeActionInvoked passes through unchanged.
    ''' </summary>
    Public Event NodeActionInvoked(ByVal sender As System.Object, ByVal e As ProjectTreeNodeEventArgs)
    ''' <summary>
    ''' Re-raised from the inner tree with the same arguments object, so handlers see and change the
    ''' very instance the tree raised.
    ''' </summary>
    Public Event BeforeContextPopup(ByVal sender As System.Object, ByVal e As ProjectTreeBeforeContextPopupEventArgs)

    ''' <summary>
    ''' Raised on each selection change in the inner tree with fresh empty arguments; read
    ''' SelectedNodes to learn what is selected.
    ''' </summary>
    Public Event SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Shared Sub New()
        ' Runs once, before the type is first used; LicenseManager.Validate throws when no valid
        ' license is granted, so a failure here surfaces on that first use and no instance can be
        ' created.
        LicenseManager.Validate(GetType(ProjectTreeControl))
    End Sub

    ''' <summary>
    ''' Lays out the tree and its context menu bar, makes the defaults of each kind of row (the
    ''' host's designer sets their icons, heights and fonts) and rebuilds the rows, once the
    ''' project's nodes have changed, when the application is idle.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Both objects are made in InitializeComponent, so this link must come after that call.
        Tree.ContextMenuBar = ContextMenuBar1

        ' Each defaults object is created here rather than left Nothing because the public
        ' properties are serialized as Content: the host's designer code sets members on the
        ' existing objects, for example DrillNode.Height, instead of assigning new ones, and that
        ' needs an instance to exist. The height of 20 is only a starting value the designer may
        ' override.
        _projectNode = New NodeDefaults() With {.Height = 20}
        _drillNode = New NodeDefaults() With {.Height = 20}
        _ringSetReferenceNode = New NodeDefaults() With {.Height = 20}
        _oreNode = New NodeDefaults() With {.Height = 20}
        _explosiveNode = New NodeDefaults() With {.Height = 20}
        _referenceLineNode = New NodeDefaults() With {.Height = 20}
        _meshNode = New NodeDefaults() With {.Height = 20}
        _pathNode = New NodeDefaults() With {.Height = 20}
        _mineNode = New NodeDefaults() With {.Height = 20}
        _sizesAndValuesNode = New NodeDefaults() With {.Height = 20}
        _ringNode = New NodeDefaults() With {.Height = 20}
        _blastResultNode = New NodeDefaults() With {.Height = 20}
        _scenarioNode = New NodeDefaults() With {.Height = 20}
        _blastNode = New NodeDefaults() With {.Height = 20}
        _reportNode = New NodeDefaults() With {.Height = 20}
        ' Container defaults make CreateUINode build a ContainerTreeRow instead of a plain
        ' ProjectTreeRow, since the row class is chosen from the runtime type of the defaults
        ' object.
        _meshContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _meshGroupContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _pathGroupContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _generalContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _ringSetContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _ringCollectionContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _blockModelNode = New NodeDefaults() With {.Height = 20}
        _comparisonNode = New NodeDefaults() With {.Height = 20}
        _costsAppliedNode = New NodeDefaults() With {.Height = 20}
        _textNode = New NodeDefaults() With {.Height = 20}
        _fieldNode = New NodeDefaults() With {.Height = 20}
        _blockModelEvaluationNode = New NodeDefaults() With {.Height = 20}
        _ringMeshResultsNode = New NodeDefaults() With {.Height = 20}
        _planeNode = New NodeDefaults() With {.Height = 20}
        _pointAssetNode = New NodeDefaults() With {.Height = 20}
        _pointAssetGroupNode = New NodeDefaults() With {.Height = 20}
        _planeGroupContainerNode = New ContainerNodeDefaults() With {.Height = 20}
        _scalarFieldNode = New NodeDefaults() With {.Height = 20}

        ' Application.Idle is a shared event, so it holds a reference to this control; removing
        ' the handler on Disposed lets a disposed control be collected and stops idle rebuilds on
        ' it. RemoveHandler with AddressOf the same method of the same instance matches the
        ' delegate added here.
        AddHandler Application.Idle, AddressOf UpdateTreeIfRequired
        AddHandler Disposed, Sub() RemoveHandler Application.Idle, AddressOf UpdateTreeIfRequired
    End Sub

#Region "Default Node Definitions"
    ''' <summary>
    ''' One defaults object per kind of row; CreateUINode maps each model node type to one of these
    ''' through the public properties below.
    ''' </summary>
    Private _projectNode As NodeDefaults
    Private _drillNode As NodeDefaults
    Private _ringSetReferenceNode As NodeDefaults
    Private _oreNode As NodeDefaults
    Private _explosiveNode As NodeDefaults
    Private _referenceLineNode As NodeDefaults
    Private _meshNode As NodeDefaults
    Private _pathNode As NodeDefaults
    Private _mineNode As NodeDefaults
    Private _sizesAndValuesNode As NodeDefaults
    Private _ringNode As NodeDefaults
    Private _blastResultNode As NodeDefaults
    Private _scenarioNode As NodeDefaults
    Private _blastNode As NodeDefaults
    Private _reportNode As NodeDefaults

    Private _meshContainerNode As ContainerNodeDefaults
    Private _meshGroupContainerNode As ContainerNodeDefaults
    Private _pathGroupContainerNode As ContainerNodeDefaults
    Private _generalContainerNode As ContainerNodeDefaults
    Private _ringSetContainerNode As ContainerNodeDefaults
    Private _ringCollectionContainerNode As ContainerNodeDefaults

    Private _blockModelNode As NodeDefaults
    Private _comparisonNode As NodeDefaults
    Private _costsAppliedNode As NodeDefaults
    Private _textNode As NodeDefaults
    Private _fieldNode As NodeDefaults
    Private _blockModelEvaluationNode As NodeDefaults
    Private _ringMeshResultsNode As NodeDefaults
    Private _planeNode As NodeDefaults
    Private _pointAssetNode As NodeDefaults
    Private _pointAssetGroupNode As NodeDefaults
    Private _planeGroupContainerNode As ContainerNodeDefaults
    Private _scalarFieldNode As NodeDefaults

    ''' <summary>
    ''' Each property below only returns or replaces its field. A replacement reaches only rows made
    ''' by a later rebuild; rows already in the tree keep the object they were built with. Content
    ''' visibility makes the designer write the object's members instead of the object itself.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property ProjectNode() As NodeDefaults
        Get
            Return Me._projectNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._projectNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property DrillNode() As NodeDefaults
        Get
            Return Me._drillNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._drillNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property RingSetReferenceLineNode() As NodeDefaults
        Get
            Return Me._ringSetReferenceNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._ringSetReferenceNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property OreNode() As NodeDefaults
        Get
            Return Me._oreNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._oreNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property ExplosiveNode() As NodeDefaults
        Get
            Return Me._explosiveNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._explosiveNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ReferenceLineNode() As NodeDefaults
        Get
            Return Me._referenceLineNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._referenceLineNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property MeshNode() As NodeDefaults
        Get
            Return Me._meshNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._meshNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property PathNode() As NodeDefaults
        Get
            Return Me._pathNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._pathNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property MineNode() As NodeDefaults
        Get
            Return Me._mineNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._mineNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property SizesAndValuesNode() As NodeDefaults
        Get
            Return Me._sizesAndValuesNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._sizesAndValuesNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property RingNode() As NodeDefaults
        Get
            Return Me._ringNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._ringNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property BlastResultNode() As NodeDefaults
        Get
            Return Me._blastResultNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._blastResultNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ScenarioNode() As NodeDefaults
        Get
            Return Me._scenarioNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._scenarioNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property BlastNode() As NodeDefaults
        Get
            Return Me._blastNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._blastNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ReportNode() As NodeDefaults
        Get
            Return Me._reportNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._reportNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property MeshContainerNode() As ContainerNodeDefaults
        Get
            Return Me._meshContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._meshContainerNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property MeshGroupContainerNode() As ContainerNodeDefaults
        Get
            Return Me._meshGroupContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._meshGroupContainerNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property PathGroupContainerNode() As ContainerNodeDefaults
        Get
            Return Me._pathGroupContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._pathGroupContainerNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property GeneralContainerNode() As ContainerNodeDefaults
        Get
            Return Me._generalContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._generalContainerNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property RingSetContainerNode() As ContainerNodeDefaults
        Get
            Return Me._ringSetContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._ringSetContainerNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property RingCollectionNode() As ContainerNodeDefaults
        Get
            Return Me._ringCollectionContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._ringCollectionContainerNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property BlockModelNode() As NodeDefaults
        Get
            Return Me._blockModelNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._blockModelNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ComparisonNode() As NodeDefaults
        Get
            Return Me._comparisonNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._comparisonNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property CostsAppliedNode() As NodeDefaults
        Get
            Return Me._costsAppliedNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._costsAppliedNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property TextNode() As NodeDefaults
        Get
            Return Me._textNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._textNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property FieldlNode() As NodeDefaults
        Get
            Return Me._fieldNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._fieldNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property BlockModelEvaluationNode() As NodeDefaults
        Get
            Return Me._blockModelEvaluationNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._blockModelEvaluationNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property RingMeshResultsNode() As NodeDefaults
        Get
            Return Me._ringMeshResultsNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._ringMeshResultsNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property PlaneNode() As NodeDefaults
        Get
            Return Me._planeNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._planeNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property PointAssetNode() As NodeDefaults
        Get
            Return Me._pointAssetNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._pointAssetNode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Category("Node Defaults")> _
    Public Property PointAssetGroupNode() As NodeDefaults
        Get
            Return Me._pointAssetGroupNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._pointAssetGroupNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property PlaneGroupContainerNode() As ContainerNodeDefaults
        Get
            Return Me._planeGroupContainerNode
        End Get
        Set(ByVal value As ContainerNodeDefaults)
            Me._planeGroupContainerNode = value
        End Set
    End Property

    <Category("Node Defaults")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ScalarFieldNode() As NodeDefaults
        Get
            Return Me._scalarFieldNode
        End Get
        Set(ByVal value As NodeDefaults)
            Me._scalarFieldNode = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' True for exactly one idle pass after a rebuild; it tells the next pass to restore
    ''' _scrollOffset.
    ''' </summary>
    Private _scrollRestorePending As Boolean
    ''' <summary>
    ''' Vertical offset to restore after a rebuild. Nothing means none is saved, in which case
    ''' UpdateTreeIfRequired takes the current offset before rebuilding.
    ''' </summary>
    Private _scrollOffset As Integer?
    ''' <summary>
    ''' Expanded flags saved by SaveExpandedState and keyed through TreeNodeEqualityComparer. While
    ''' this is not Nothing, CreateUINode prefers it over each model node's own Expanded flag, and
    ''' only SaveExpandedState replaces it.
    ''' </summary>
    Private _saveNodeExpandState As Dictionary(Of AbstractProjectTreeNode, Boolean)

    ''' <summary>
    ''' Passing no offset stores the current one. UpdateTreeIfRequired keeps a stored value rather
    ''' than overwriting it at the next rebuild, so calling this before the model changes fixes
    ''' where the view scrolls back to; the value is cleared once restored.
    ''' </summary>
    Public Sub SaveScrollOffset(Optional ByVal offset As Integer? = Nothing)
        Me._scrollOffset = If(offset, GetCurrentScrollOffset())
    End Sub

    Public Function GetCurrentScrollOffset() As Integer
        ' Reads the inner tree's display offset, the same value UpdateTreeIfRequired stores before
        ' a rebuild.
        Return Tree.NodeDisplay.Offset.Y
    End Function

    Public Sub SaveExpandedState()
        ' Save the current node state
        Dim rows As List(Of ProjectTreeRow)
        ' A fresh map on each call, so nodes that left the model since an earlier save do not
        ' linger; the comparer decides which model nodes CreateUINode looks up as the same key.
        Me._saveNodeExpandState = New Dictionary(Of AbstractProjectTreeNode, Boolean)(New TreeNodeEqualityComparer())
        ' Starts from the first top-level row, so at least one row must be shown; with
        ' ShowProjectRoot off, that row is the project's first child rather than the project
        ' itself.
        rows = ProjectTreeRow.GetFlatRows(DirectCast(Tree.Nodes(0), ProjectTreeRow))
        For Each node As ProjectTreeRow In rows
            ' Item assignment is used instead of Add, so two rows whose model nodes are equal
            ' under the comparer do not throw; the later row's flag wins.
            Me._saveNodeExpandState.Item(node.ProjectNode) = node.Expanded
        Next
    End Sub

    ''' <summary>
    ''' Works over two idle passes, for example with offset 120. Pass one sees _updateRequired,
    ''' stores 120 if nothing is saved, rebuilds, clears the flag and leaves _scrollRestorePending
    ''' True. Pass two finds no pending update, sets AutoScrollPosition to (0, 120), clears the
    ''' offset and resets the pending flag. If another change arrives before pass two, the restore
    ''' waits and the stored 120 is reused for the next rebuild.
    ''' </summary>
    Private Sub UpdateTreeIfRequired(ByVal sender As Object, ByVal e As EventArgs)
        ' Restore the scroll position after the previous rebuild
        If Me._scrollRestorePending AndAlso Not Me._updateRequired Then
            If Me._scrollOffset.HasValue Then
                Tree.AutoScrollPosition = New Point(0, Me._scrollOffset.Value)
            End If
            Me._scrollOffset = Nothing
        End If

        ' Computed before the rebuild below clears _updateRequired, so it is True exactly when
        ' this pass rebuilds.
        Me._scrollRestorePending = Me._updateRequired

        If Me._updateRequired Then
            ' An offset saved earlier, by SaveScrollOffset or by a rebuild not yet restored, is
            ' kept in place of the current one.
            If Not Me._scrollOffset.HasValue Then
                Me._scrollOffset = Tree.NodeDisplay.Offset.Y
            End If
            RebuildProjectTree()
            ' Cleared after the rebuild, so any number of change notifications since the last pass
            ' lead to this single rebuild.
            Me._updateRequired = False
        End If
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The strings equal the public property names, which binding code expects in PropertyChanged
    ''' arguments.
    ''' </summary>
    Public Const ALLOW_ACTIONS_PROPERTY_IDENTIFIER As String = "AllowActions"
    Public Const ALLOW_MESH_ASSIGNMENT_PROPERTY_IDENTIFIER As String = "AllowMeshAssignment"
    Public Const ALLOW_RENAME_PROPERTY_IDENTIFIER As String = "AllowRename"
    Public Const PI_ALLOW_ANALYZER As String = "AllowAnalyzer"
    Public Const PI_READ_ONLY_MODE As String = "ReadOnlyMode"

    ''' <summary>
    ''' This switch and those that follow are stored on the inner Tree. Each setter does nothing
    ''' when the value is unchanged and raises PropertyChanged only after the tree holds the new
    ''' value.
    ''' </summary>
    Public Property AllowActions() As Boolean
        Get
            Return Tree.AllowActions
        End Get
        Set(ByVal value As Boolean)
            If value <> Tree.AllowActions Then
                Tree.AllowActions = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ALLOW_ACTIONS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property AllowMeshAssignment() As Boolean
        Get
            Return Tree.AllowMeshAssignment
        End Get
        Set(ByVal value As Boolean)
            If value <> Tree.AllowMeshAssignment Then
                Tree.AllowMeshAssignment = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ALLOW_MESH_ASSIGNMENT_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property AllowRename() As Boolean
        Get
            Return Tree.AllowRename
        End Get
        Set(ByVal value As Boolean)
            If value <> Tree.AllowRename Then
                Tree.AllowRename = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ALLOW_RENAME_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property AllowAnalyzer() As Boolean
        Get
            Return Tree.AllowAnalyzer
        End Get
        Set(ByVal value As Boolean)
            If value <> Tree.AllowAnalyzer Then
                ' CreateUINode copies AllowAnalyzer into nodes that implement
                ' IContainsAnalyzerOptions, so those nodes see the new value only once the rows
                ' are rebuilt on the next idle pass.
                Tree.AllowAnalyzer = value

                ' Force the tree to be rebuilt
                Me._updateRequired = True
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_ALLOW_ANALYZER))
            End If
        End Set
    End Property

    Public Property ReadOnlyMode() As Boolean
        Get
            Return Tree.ReadOnlyMode
        End Get
        Set(ByVal value As Boolean)
            If value <> Tree.ReadOnlyMode Then
                ' Unlike AllowAnalyzer, this change requests no rebuild; the rows stay as they
                ' were built.
                Tree.ReadOnlyMode = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_READ_ONLY_MODE))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Overloads hides the base Enabled rather than overriding it, so only calls made through this
    ''' type run this setter and push the state down to the rows.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value returns early and skips the walk over every row.
            If value = MyBase.Enabled Then
                Return
            End If

            MyBase.Enabled = value

            ' Rows made later copy MyBase.Enabled in CreateUINode, so rebuilt rows match the state
            ' set here.
            For Each tree_node As ProjectTreeRow In Tree.Nodes
                SetEnabled(tree_node, value)
            Next

            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Visits a row and all its descendants depth-first. The loop types each child as
    ''' ProjectTreeRow, so each row below must be one or the cast fails.
    ''' </summary>
    Private Sub SetEnabled(ByVal root As ProjectTreeRow, ByVal state As Boolean)
        root.Enabled = state

        For Each node As ProjectTreeRow In root.Nodes
            SetEnabled(node, state)
        Next
    End Sub

    ''' <summary>
    ''' Builds the row for one model node and, depth-first, every row below it. The first matching
    ''' branch decides the defaults. The first four branches compare the exact type; the rest use
    ''' TypeOf, which also matches subclasses, so the order of the branches matters. For example, a
    ''' GenericProjectTreeNode(Of Rock) gets OreNode. A type that no branch matches throws and
    ''' aborts the whole rebuild.
    ''' </summary>
    Private Function CreateUINode(ByVal modelNode As AbstractProjectTreeNode) As ProjectTreeRow
        Dim rowDefaults As NodeDefaults = Nothing
        Dim node_type As Type = modelNode.GetType()
        If node_type = GetType(GenericProjectTreeNode(Of Rock)) Then
            rowDefaults = OreNode
        ElseIf node_type = GetType(GenericProjectTreeNode(Of Explosive)) Then
            rowDefaults = ExplosiveNode
        ElseIf node_type = GetType(GenericProjectTreeNode(Of Mine)) Then
            rowDefaults = MineNode
        ElseIf node_type = GetType(MeshCollectionTreeNode) Then
            rowDefaults = MeshContainerNode
        ElseIf TypeOf modelNode Is ProjectTreeRoot Then
            rowDefaults = ProjectNode
        ElseIf TypeOf modelNode Is MeshGroupCollectionTreeNode Then
            rowDefaults = MeshGroupContainerNode
        ElseIf TypeOf modelNode Is PathGroupCollectionTreeNode Then
            rowDefaults = PathGroupContainerNode
        ElseIf TypeOf modelNode Is PlaneGroupCollectionTreeNode Then
            rowDefaults = PlaneGroupContainerNode
        ElseIf TypeOf modelNode Is MeshProjectTreeNode Then
            rowDefaults = MeshNode
        ElseIf TypeOf modelNode Is PointAssetGroupCollectionTreeNode Then
            rowDefaults = PointAssetGroupNode
        ElseIf TypeOf modelNode Is CollectionTreeNode Then
            rowDefaults = GeneralContainerNode
        ElseIf TypeOf modelNode Is CADPathTreeNode Then
            rowDefaults = PathNode
        ElseIf TypeOf modelNode Is RingSetTreeNode Then
            rowDefaults = RingSetContainerNode
        ElseIf TypeOf modelNode Is GenericProjectTreeNode(Of Ring) Then
            rowDefaults = RingNode
        ElseIf TypeOf modelNode Is ReferenceLineProjectTreeNode Then
            rowDefaults = ReferenceLineNode
        ElseIf TypeOf modelNode Is ReportTreeNode Then
            rowDefaults = ReportNode
        ElseIf TypeOf modelNode Is ScenarioTreeNode Then
            rowDefaults = ScenarioNode
        ElseIf TypeOf modelNode Is GenericProjectTreeNode(Of Blast) Then
            rowDefaults = BlastNode
        ElseIf TypeOf modelNode Is RingCollectionTreeNode Then
            rowDefaults = RingCollectionNode
        ElseIf TypeOf modelNode Is BlockModelProjectTreeNode Then
            rowDefaults = BlockModelNode
        ElseIf TypeOf modelNode Is ComparisonProjectTreeNode Then
            rowDefaults = ComparisonNode
        ElseIf TypeOf modelNode Is CostsAppliedProjectTreeNode Then
            rowDefaults = CostsAppliedNode
            ' Costs and scalar field nodes have the current AllowAnalyzer copied in as their rows
            ' are made, which is why changing AllowAnalyzer requests a rebuild.
            Dim costs_options As IContainsAnalyzerOptions = TryCast(modelNode, IContainsAnalyzerOptions)
            If costs_options IsNot Nothing Then
                costs_options.EnableAnalyzer = AllowAnalyzer
            End If
        ElseIf TypeOf modelNode Is CommentsTreeNode Then
            rowDefaults = TextNode
        ElseIf TypeOf modelNode Is DrillRigTreeNode Then
            rowDefaults = DrillNode
        ElseIf TypeOf modelNode Is RingSetReferenceLineTreeNode Then
            rowDefaults = RingSetReferenceLineNode
        ElseIf TypeOf modelNode Is BlockModelEvaluationTreeNode Then
            rowDefaults = BlockModelEvaluationNode
        ElseIf TypeOf modelNode Is RingMeshResultsTreeNode Then
            rowDefaults = RingMeshResultsNode
        ElseIf TypeOf modelNode Is CADPlaneTreeNode Then
            rowDefaults = PlaneNode
        ElseIf TypeOf modelNode Is BreakMeshTreeNode Then
            rowDefaults = MeshNode
        ElseIf TypeOf modelNode Is ScalarFieldEntityTreeNode Then
            rowDefaults = ScalarFieldNode
            Dim field_options As IContainsAnalyzerOptions = TryCast(modelNode, IContainsAnalyzerOptions)
            If field_options IsNot Nothing Then
                field_options.EnableAnalyzer = AllowAnalyzer
            End If
        ElseIf TypeOf modelNode Is PointAssetTreeNode Then
            rowDefaults = PointAssetNode
        Else
            Throw New Exception(String.Format("The project tree does not support node type '{0}'.", modelNode.GetType().Name))
        End If

        ' The row class follows the defaults object: container defaults give a ContainerTreeRow,
        ' and anything else, Nothing included, gives a ProjectTreeRow.
        Dim row = If(TypeOf rowDefaults Is ContainerNodeDefaults, New ContainerTreeRow(modelNode, DirectCast(rowDefaults, ContainerNodeDefaults)), New ProjectTreeRow(modelNode, rowDefaults))
        ' Children are built and attached before Enabled and Expanded are set on this row.
        For Each child In modelNode.Children
            row.Nodes.Add(CreateUINode(child))
        Next

        row.Enabled = MyBase.Enabled

        ' A saved flag wins over the model's own Expanded; nodes missing from the saved map, such
        ' as nodes added since the save, fall back to the model.
        If (Me._saveNodeExpandState IsNot Nothing) AndAlso Me._saveNodeExpandState.ContainsKey(modelNode) Then
            row.Expanded = Me._saveNodeExpandState.Item(modelNode)
        Else
            row.Expanded = modelNode.Expanded
        End If

        Return row
    End Function

    ''' <summary>
    ''' Hidden from the designer and the property grid, so it is set only from code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Property ProjectTree() As NodeClass.ProjectTreeRoot
        Get
            Return Me._projectTree
        End Get
        Set(ByVal value As NodeClass.ProjectTreeRoot)
            ' Detaches from the old model first, so that model's later changes no longer mark this
            ' control for a rebuild.
            If (Me._projectTree IsNot Nothing) Then
                RemoveHandler Me._projectTree.TreeNodeContentsChanged, AddressOf Me.TreeNodeContentsChanged
            End If

            Me._projectTree = value

            ' A new model is shown at once rather than on the next idle pass. Setting Nothing only
            ' detaches, and the rows already shown stay in the tree.
            If (Me._projectTree IsNot Nothing) Then
                Me.RebuildProjectTree()
                AddHandler Me._projectTree.TreeNodeContentsChanged, AddressOf Me.TreeNodeContentsChanged
            End If
        End Set
    End Property


    ''' <summary>
    ''' Replaces every row from the model in one step and throws if a node type is unsupported.
    ''' </summary>
    Private Sub RebuildProjectTree()
        Dim rows As List(Of ProjectTreeRow)
        Dim root_node As ProjectTreeRow

        ' With no model there is nothing to show, and the existing rows are left as they are.
        If Me._projectTree Is Nothing Then
            Return
        End If

        ' Create the new nodes and add them to the root
        Tree.IgnoreSelectionChange = True
        ' The old selection is dropped before the rows go and is rebuilt afterwards from the
        ' model's Selected flags.
        Tree.SelectedNodes.Clear()
        ' All new rows are built before the old ones are cleared, so an unsupported node type
        ' throws while the previous rows are still in Tree.Nodes.
        root_node = CreateUINode(Me._projectTree)

        Tree.Nodes.Clear()

        If Me.ShowProjectRoot Then
            ' The root is always expanded when shown, which overrides both the saved map and the
            ' model flag.
            root_node.Expanded = True
            Me.Tree.Nodes.Add(root_node)
        Else
            ' The project's children become the top-level rows. They are copied out first so that,
            ' if adding a row to Tree.Nodes removes it from root_node.Nodes, the loop does not
            ' walk a collection that changes under it.
            rows = New List(Of ProjectTreeRow)

            For Each node As Object In root_node.Nodes
                rows.Add(DirectCast(node, ProjectTreeRow))
            Next


            For Each node As ProjectTreeRow In rows
                Tree.Nodes.Add(node)
            Next

        End If

        ' Selection is reapplied only after all rows are in place, and IgnoreSelectionChange is
        ' lowered after that.
        UpdateSelection(Tree.Nodes)
        Tree.IgnoreSelectionChange = False
    End Sub

    ''' <summary>
    ''' Walks the given rows depth-first and adds each row whose model node is Selected. A node that
    ''' is not a ProjectTreeRow is skipped along with all its children.
    ''' </summary>
    Private Sub UpdateSelection(ByVal nodes As NodeCollection)
        Dim ui_tree_node As ProjectTreeRow
        For Each ui_node As Node In nodes
            ui_tree_node = TryCast(ui_node, ProjectTreeRow)
            If ui_tree_node IsNot Nothing Then
                If ui_tree_node.ProjectNode.Selected Then
                    Tree.SelectedNodes.Add(ui_node)
                End If

                If ui_node.Nodes IsNot Nothing Then
                    UpdateSelection(ui_node.Nodes)
                End If
            End If
        Next
    End Sub

    ' Mark the tree to be updated in the next validation
    Private Sub TreeNodeContentsChanged(ByVal sender As NodeClass.AbstractProjectTreeNode)
        ' Only sets a flag, so a burst of changes from the model costs a single rebuild in
        ' UpdateTreeIfRequired.
        Me._updateRequired = True
    End Sub

    ''' <summary>
    ''' Forwards the event with this control as sender and the tree's own arguments.
    ''' </summary>
    Private Sub OnNodeActionInvoked(ByVal sender As System.Object, ByVal e As ProjectTreeNodeEventArgs) Handles Tree.NodeActionInvoked
        RaiseEvent NodeActionInvoked(Me, e)
    End Sub

    Private _projectTree As NodeClass.ProjectTreeRoot
    ''' <summary>
    ''' Read only by RebuildProjectTree, so a change takes effect at the next rebuild.
    ''' </summary>
    Private _showProjectRoot As Boolean
    ''' <summary>
    ''' Set by model changes and by AllowAnalyzer, and cleared by UpdateTreeIfRequired after it
    ''' rebuilds.
    ''' </summary>
    Private _updateRequired As Boolean

    ''' <summary>
    ''' The setter does not rebuild. Set it before assigning ProjectTree; otherwise the new layout
    ''' waits for the next rebuild.
    ''' </summary>
    Public Property ShowProjectRoot() As Boolean
        Get
            Return Me._showProjectRoot
        End Get
        Set(ByVal value As Boolean)
            Me._showProjectRoot = value
        End Set
    End Property

    Private Sub Tree_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tree.SelectionChanged
        ' Fresh empty arguments are sent, so handlers learn nothing from e.
        RaiseEvent SelectionChanged(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Builds a new list from the tree's current selection on every read, in the tree's order, and
    ''' leaves out model nodes whose AllowSelect is False.
    ''' </summary>
    Public ReadOnly Property SelectedNodes() As List(Of NodeClass.AbstractProjectTreeNode)
        Get
            Dim selected_nodes = New List(Of NodeClass.AbstractProjectTreeNode)

            Dim projectTreeRow As ProjectTreeRow
            For Each projectTreeRow_ As Object In Tree.SelectedNodes
                projectTreeRow = TryCast(projectTreeRow_, ProjectTreeRow)
                If projectTreeRow.ProjectNode.AllowSelect Then
                    selected_nodes.Add(projectTreeRow.ProjectNode)
                End If
            Next

            Return selected_nodes
        End Get
    End Property

    ''' <summary>
    ''' Searches only the rows currently shown, so a node whose row has not yet been rebuilt is not
    ''' found; when nothing matches, the selection is unchanged.
    ''' </summary>
    Public Sub SelectNode(ByVal node As NodeClass.BlastTreeNode)
        SelectNode(node, Tree.Nodes)
    End Sub

    Private Sub SelectNode(ByVal node As NodeClass.BlastTreeNode, ByVal children As NodeCollection)
        ' Search all the nodes currently displayed
        For Each child As Node In children
            ' If a node is wraping a BlastTreeNode then select it
            Dim childProject As ProjectTreeRow = TryCast(child, ProjectTreeRow)
            ' Matches by reference, not by equality. The model node is flagged Selected too, so
            ' the next rebuild selects its row again.
            If node Is childProject.ProjectNode Then
                node.Selected = True
                Tree.SelectedNode = child
                ' Return leaves only this level of the search; the levels above carry on with
                ' their remaining siblings.
                Return
            End If

            ' This node is not it, so check the children
            If child.Nodes IsNot Nothing Then
                SelectNode(node, child.Nodes)
            End If
        Next

        ' No node selected
    End Sub

    ''' <summary>
    ''' Clears only the view. Model nodes keep their Selected flags, so UpdateSelection selects
    ''' their rows again at the next rebuild.
    ''' </summary>
    Public Sub ClearSelection()
        Tree.SelectedNodes.Clear()
    End Sub

    Public Property ShowContextMenus() As Boolean
        Get
            Return Me.Tree.ShowContextMenus
        End Get
        Set(ByVal value As Boolean)
            ' An equal value returns early, so no PropertyChanged is raised.
            If Me.Tree.ShowContextMenus = value Then
                Return
            End If

            Me.Tree.ShowContextMenus = value
            ' The constant is declared after this use, which VB allows for class-level members.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SHOW_CONTEXT_MENUS_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Public Const SHOW_CONTEXT_MENUS_PROPERTY_IDENTIFIER As String = "ShowContextMenus"

    'Bubble up the BeforeContextPopup event
    Private Sub Tree_BeforeContextPopup(ByVal sender As Object, ByVal e As ProjectTreeBeforeContextPopupEventArgs) Handles Tree.BeforeContextPopup
        ' Passes the tree's arguments object on unchanged, so handlers work on the same instance
        ' the tree raised.
        RaiseEvent BeforeContextPopup(Me, e)
    End Sub

End Class
End Namespace
