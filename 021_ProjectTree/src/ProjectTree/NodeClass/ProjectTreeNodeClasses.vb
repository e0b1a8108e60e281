' Defines the node types of a project tree: one abstract base that owns the parent/child links,
' plus abstract and concrete node kinds that add selection, rename, delete, colour and visibility
' capabilities through interfaces. The base keeps a reference to the ProjectTreeRoot, and add,
' remove and clearChildren push that reference down or clear it across a whole subtree. Every
' structural change ends in Update, which reports the changed node to that root only while the
' node is attached. The derived classes mostly fix capability flags (AllowSelect, AllowRename,
' AllowDelete, AllowTransparent), and leave identity, colour and deletion to concrete subclasses.
Namespace ProjectTree.NodeClass

    ''' <summary>
    ''' Base of every tree node; its fields hold per-node UI state, while _children and _parent form
    ''' the tree, and these are changed only through add, remove and clearChildren.
    ''' </summary>
    Public MustInherit Class AbstractProjectTreeNode
        Private _tag As Object
        Private _selected As Boolean
        Private _parent As AbstractProjectTreeNode ' the parent...
        Private _expanded As Boolean
        ''' <summary>
        ''' Shared by the whole subtree below an attached node; Nothing while the node is detached,
        ''' which silences Update.
        ''' </summary>
        Protected _rootProject As ProjectTreeRoot
        Public MustOverride ReadOnly Property Text As String
        Public MustOverride ReadOnly Property Status As StatusTypes
        ''' <summary>
        ''' Defaults to Nothing, so nodes that do not override it carry no referenced object.
        ''' </summary>
        Public Overridable ReadOnly Property ReferenceObject As Object
            Get
                Return Nothing
            End Get
        End Property
        Public Enum StatusTypes
            NoStatus
            OkStatus
            WarningStatus
            AllHolesLocked
            ContainsLockedHoles
            AnalyzerLocked
        End Enum

        Public Property Tag As Object
            Get
                Return _tag
            End Get
            Set(ByVal value As Object)
                _tag = value
            End Set
        End Property

        ''' <summary>
        ''' False by default; most node kinds below override it to True.
        ''' </summary>
        Public Overridable ReadOnly Property AllowSelect As Boolean
            Get
                Return False
            End Get
        End Property
        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                ' The guard makes assigning the current value a no-op, so OnSelectionChanged runs
                ' only on a real change.
                If _selected <> value Then
                    _selected = value
                    OnSelectionChanged()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Hook called after _selected has already been updated; the base does nothing.
        ''' </summary>
        Protected Overridable Sub OnSelectionChanged()
        End Sub
        Public Overridable ReadOnly Property Enabled As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property Parent As AbstractProjectTreeNode
            Get
                Return _parent
            End Get
        End Property
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                ' Unlike Selected, a change here raises no hook and no Update, so expansion state
                ' is not reported to the root.
                If _expanded <> value Then
                    _expanded = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing list for Children; it allows duplicates and keeps insertion order.
        ''' </summary>
        Private _children As New List(Of AbstractProjectTreeNode)
        Protected ReadOnly Property ChildCount() As Integer
            Get
                Return _children.Count
            End Get
        End Property
        ''' <summary>
        ''' List.AsReadOnly wraps the live list, so the returned view reflects later add/remove
        ''' calls but cannot change the list itself.
        ''' </summary>
        Public ReadOnly Property Children() As ObjectModel.ReadOnlyCollection(Of AbstractProjectTreeNode)
            Get
                Return _children.AsReadOnly()
            End Get
        End Property

        ''' <summary>
        ''' Depth-first, pre-order walk: each child is listed before its own descendants. Example:
        ''' children B (with child C) and D give B, C, D.
        ''' </summary>
        Public Function FlatChildren() As ObjectModel.ReadOnlyCollection(Of AbstractProjectTreeNode)
            Dim descendants As New List(Of AbstractProjectTreeNode)
            For Each treeNode In Me.Children
                descendants.Add(treeNode)
                ' The check only skips a recursive call that would return an empty list; the
                ' result is the same without it.
                If treeNode.ChildCount > 0 Then
                    descendants.AddRange(treeNode.FlatChildren)
                End If
            Next
            Return descendants.AsReadOnly
        End Function
        ''' <summary>
        ''' Attaches a node as the last child and notifies the root once, naming this node (the
        ''' parent) as the changed one.
        ''' </summary>
        Public Sub add(ByVal node As AbstractProjectTreeNode)
            ' Written directly into the child's private field, which is allowed because both are
            ' the same class.
            node._parent = Me
            ' Passes this node's root down through the whole incoming subtree, so a branch built
            ' while detached becomes attached in one call.
            node.setRootProjectForRecursiveSearch(_rootProject)
            ' No duplicate check: adding a node that is already a child lists it twice.
            _children.Add(node)
            Me.Update()
        End Sub


        ''' <summary>
        ''' Recursive so that every descendant shares one root reference; called with Nothing to
        ''' detach a subtree.
        ''' </summary>
        Private Sub setRootProjectForRecursiveSearch(ByVal project As ProjectTreeRoot)
            _rootProject = project
            For Each node In _children
                node.setRootProjectForRecursiveSearch(project)
            Next
        End Sub
        ''' <summary>
        ''' The removed node's parent and root are cleared before List.Remove, and Update still runs
        ''' when the node was not in this list.
        ''' </summary>
        Public Overridable Sub remove(ByVal node As AbstractProjectTreeNode)
            node._parent = Nothing
            node.setRootProjectForRecursiveSearch(Nothing)
            ' List.Remove removes only the first match, so a node added twice leaves one entry
            ' behind.
            _children.Remove(node)
            Me.Update()
        End Sub
        ''' <summary>
        ''' Detaches every child's subtree first, then empties the list, so a single Update covers
        ''' the whole clear; an empty list still raises one Update.
        ''' </summary>
        Public Overridable Sub clearChildren()
            For Each node As AbstractProjectTreeNode In _children
                node._parent = Nothing
                node.setRootProjectForRecursiveSearch(Nothing)
            Next
            _children.Clear()
            Me.Update()
        End Sub

        ''' <summary>
        ''' Forwards this node as the changed one to the root; a detached node (root Nothing) raises
        ''' nothing.
        ''' </summary>
        Protected Sub Update()
            If Not _rootProject Is Nothing Then
                _rootProject.RaiseTreeNodeContentsChanged(Me)
            End If
        End Sub


    End Class

    ''' <summary>
    ''' Group node built on CollectionTreeNode that is selectable, renameable and deleteable by
    ''' default, but opts out of visibility toggling.
    ''' </summary>
    Public MustInherit Class PointAssetGroupCollectionTreeNode
        Inherits CollectionTreeNode
        Implements IRenameable, IDeleteable
        Public MustOverride Overloads Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Overloads Sub Delete(ByVal confirmDelete As Boolean) Implements IDeleteable.Delete
        Public MustOverride Property Id As String Implements IRenameable.Id
        ''' <summary>
        ''' The name is passed unchanged to CollectionTreeNode's constructor.
        ''' </summary>
        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Overrides CollectionTreeNode's flag so the visibility toggle is not offered for this
        ''' kind.
        ''' </summary>
        Public Overrides ReadOnly Property AllowSetVisible As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Selectable, deleteable node whose rename permission has no default; every concrete subclass
    ''' must state it.
    ''' </summary>
    Public MustInherit Class PointAssetTreeNode
        Inherits AbstractProjectTreeNode
        Implements IRenameable, IDeleteable
        Public MustOverride Overloads Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Overloads Sub Delete(ByVal confirmDelete As Boolean) Implements IDeleteable.Delete
        Public MustOverride Property Id As String Implements IRenameable.Id

        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property

        Public MustOverride ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename

        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Selectable, renameable, deleteable node kind whose Status is fixed and whose Text is left to
    ''' subclasses.
    ''' </summary>
    Public MustInherit Class ScalarFieldEntityTreeNode
        Inherits AbstractProjectTreeNode
        Implements IDeleteable
        Implements IRenameable
        Public MustOverride Overloads Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Overloads Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        Public MustOverride Property Id As String Implements IRenameable.Id
        ''' <summary>
        ''' Fixed to NoStatus; subclasses can still override it.
        ''' </summary>
        Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes

            Get
                Return StatusTypes.NoStatus
            End Get
        End Property

        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
            Get
                Return True
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Concrete node that wraps a Blast object and exposes its Color and Id; delete, rename,
    ''' actions and visibility are all switched off or fixed here.
    ''' </summary>
    Public Class BlastTreeNode
        Inherits GenericProjectTreeNode(Of UUBase.Common.Core.Blast)
        Implements IDeleteable, IRenameable, ISupportsActions, IColorizable, IVisibleChangeable
        Public Sub New(ByVal blast As UUBase.Common.Core.Blast)
            ' Passes an empty string, the Blast object and True to the generic base.
            MyBase.New("", blast, True)
        End Sub
        Public Overrides ReadOnly Property [Enabled] As Boolean
            Get
                ' Enabled follows the parent's value, so this node must be attached before Enabled
                ' or AllowSelect is read; with no parent, Parent is Nothing and the call throws.
                Return Me.Parent.Enabled
            End Get
        End Property
        ''' <summary>
        ''' Selection is allowed exactly when the parent is enabled.
        ''' </summary>
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return Enabled
            End Get
        End Property
        ''' <summary>
        ''' Always reads False; assignments are ignored.
        ''' </summary>
        Public Overridable Property Active As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)
            End Set
        End Property
        Public Overridable ReadOnly Property AllowTransparent As Boolean Implements IColorizable.AllowTransparent
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Reads and writes straight through to the wrapped Blast, so colour changes are stored on
        ''' that object, not on the node.
        ''' </summary>
        Public Overridable Property Color As System.Drawing.Color Implements IColorizable.Color
            Get
                Return NodeObject.Color
            End Get
            Set(value As System.Drawing.Color)
                NodeObject.Color = value
            End Set
        End Property

        ''' <summary>
        ''' False by default, and both Delete overloads are empty, so deletion is neither offered
        ''' nor carried out unless a subclass overrides these.
        ''' </summary>
        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return False
            End Get
        End Property

        Public Overridable Sub Delete() Implements IDeleteable.Delete
        End Sub
        Public Overridable Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        End Sub

        ''' <summary>
        ''' Id passes through to the Blast's Id, so it is writable even though AllowRename is False.
        ''' </summary>
        Public Overridable Property Id As String Implements IRenameable.Id
            Get
                Return NodeObject.Id
            End Get
            Set(value As String)
                NodeObject.Id = value
            End Set
        End Property

        Public Overridable ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Returns a new empty array on each read, so no actions are offered by default.
        ''' </summary>
        Public Overridable ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
            Get
                Return New ISupportsActions.Action() {}
            End Get
        End Property

        ''' <summary>
        ''' Always reads True and ignores assignments, so the node cannot be hidden through this
        ''' interface unless overridden.
        ''' </summary>
        Public Overridable Property Visible As Boolean Implements IVisibleChangeable.Visible
            Get
                Return True
            End Get
            Set(value As Boolean)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Selectable evaluation node that leaves visibility, identity, rename permission and deletion
    ''' entirely to concrete subclasses.
    ''' </summary>
    Public MustInherit Class BlockModelEvaluationTreeNode
        Inherits AbstractProjectTreeNode
        Implements IVisibleChangeable
        Implements IRenameable
        Implements IDeleteable
        Protected Sub New()
            MyBase.New()
        End Sub
        Public MustOverride Property Visible As Boolean Implements IVisibleChangeable.Visible
        Public MustOverride Property Id As String Implements IRenameable.Id
        Public MustOverride ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Public MustOverride Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        Public MustOverride ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Selectable node that only re-declares Text and Status as abstract, so each concrete subclass
    ''' must still supply both.
    ''' </summary>
    Public MustInherit Class BlockModelProjectTreeNode
        Inherits AbstractProjectTreeNode
        Public Overrides MustOverride ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Public Overrides MustOverride ReadOnly Property Text As String
        Protected Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Selectable mesh node whose display Text is its Id and whose Status is fixed; colour, Id,
    ''' visibility and deletion come from subclasses.
    ''' </summary>
    Public MustInherit Class BreakMeshTreeNode
        Inherits AbstractProjectTreeNode
        Implements IRenameable
        Implements IDeleteable
        Implements IVisibleChangeable
        Implements IColorizable
        Protected Sub New()
            MyBase.New()
        End Sub
        Public MustOverride Property Color As System.Drawing.Color Implements IColorizable.Color
        ''' <summary>
        ''' Not Overridable, so every mesh node allows transparency.
        ''' </summary>
        Public ReadOnly Property AllowTransparent As Boolean Implements IColorizable.AllowTransparent
            Get
                Return True
            End Get
        End Property
        Public MustOverride Property Id As String Implements IRenameable.Id
        Public MustOverride Property Visible As Boolean Implements IVisibleChangeable.Visible
        Public MustOverride Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Renaming is off by default even though Id is settable; a subclass must override this to
        ''' offer renaming.
        ''' </summary>
        Public Overridable ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Text is derived from Id, so any change to Id also changes the displayed label.
        ''' </summary>
        Public Overrides ReadOnly Property Text As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
            Get
                Return StatusTypes.NoStatus
            End Get
        End Property
        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Selectable path node with deletion allowed by default; colour, Id, rename permission and
    ''' visibility are supplied by subclasses.
    ''' </summary>
    Public MustInherit Class CADPathTreeNode
        Inherits AbstractProjectTreeNode
        Implements IRenameable
        Implements IDeleteable
        Implements IVisibleChangeable
        Implements IColorizable
        Protected Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property

        Public MustOverride Property Color As System.Drawing.Color Implements IColorizable.Color
        Public MustOverride Property Id As String Implements IRenameable.Id
        Public MustOverride ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property

        Public MustOverride Property Visible As Boolean Implements IVisibleChangeable.Visible
        Public MustOverride Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        ''' <summary>
        ''' Not Overridable and False, so no path node can offer transparency; this is the one
        ''' capability that differs from CADPlaneTreeNode.
        ''' </summary>
        Public ReadOnly Property AllowTransparent As Boolean Implements IColorizable.AllowTransparent
            Get
                Return False
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same capability layout as CADPathTreeNode except that transparency is allowed.
    ''' </summary>
    Public MustInherit Class CADPlaneTreeNode
        Inherits AbstractProjectTreeNode
        Implements IRenameable
        Implements IDeleteable
        Implements IVisibleChangeable
        Implements IColorizable
        Protected Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property
        Public MustOverride Property Color As System.Drawing.Color Implements IColorizable.Color
        Public MustOverride Property Id As String Implements IRenameable.Id
        Public MustOverride ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property

        Public MustOverride Property Visible As Boolean Implements IVisibleChangeable.Visible
        Public MustOverride Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        ''' <summary>
        ''' Not Overridable, so every plane node allows transparency.
        ''' </summary>
        Public ReadOnly Property AllowTransparent As Boolean Implements IColorizable.AllowTransparent
            Get
                Return True
            End Get
        End Property
    End Class
End Namespace
