Option Explicit On

Namespace ProjectTree
    ''' <summary>
    ''' Provides the data for ProjectTreeDataOpening event.
    ''' </summary>
    Public Class ProjectTreeBeforeContextPopupEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' These fields are set only in the constructor, and nothing checks them for Nothing.
        ''' Handlers receive the same ButtonItem and ContextMenuBar instances the raiser passed in,
        ''' so changes a handler makes to them are made to those objects.
        ''' </summary>
        Private _node As ProjectTree.NodeClass.AbstractProjectTreeNode
        Private _menu As DevComponents.DotNetBar.ButtonItem
        Private _menuBar As DevComponents.DotNetBar.ContextMenuBar

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of this object.
        ''' </summary>
        Public Sub New(ByVal node As ProjectTree.NodeClass.AbstractProjectTreeNode, ByVal menu As DevComponents.DotNetBar.ButtonItem, _
                ByVal menu_bar As DevComponents.DotNetBar.ContextMenuBar)
            _node = node
            _menu = menu
            _menuBar = menu_bar
        End Sub

#End Region

#Region " Public Properties "
        ''' <summary>
        ''' Holds reference to tree node for which we are opening the context menu.
        ''' </summary>
        Public ReadOnly Property Node() As ProjectTree.NodeClass.AbstractProjectTreeNode
            Get
                Return _node
            End Get
        End Property

        ''' <summary>
        ''' Holds reference to the base menu created for the node.
        ''' </summary>
        Public ReadOnly Property Menu() As DevComponents.DotNetBar.ButtonItem
            Get
                Return _menu
            End Get
        End Property

        ''' <summary>
        ''' Holds reference to bar to which the Menu is attached.
        ''' </summary>
        ''' <remarks>ContextMenuBar</remarks>
        Public ReadOnly Property MenuBar() As DevComponents.DotNetBar.ContextMenuBar
            Get
                Return _menuBar
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' Provides the data for the Project Tree Tool Bar Click Events
    ''' </summary>
    Public Class ProjectTreeNodeEventArgs
        Inherits EventArgs

        Private _nodes As ProjectTree.NodeClass.AbstractProjectTreeNode()
        Private _action As String

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of this object.
        ''' </summary>
        Public Sub New(ByVal Nodes() As ProjectTree.NodeClass.AbstractProjectTreeNode, ByVal Action As String)
            ' The array reference is stored as passed, not copied, so later changes to the
            ' caller's array show through Nodes. Nothing here rejects a Nothing or empty array.
            _nodes = Nodes
            ' Action is free text. Matching it against menu item names, such as
            ' GROUP_MESHES_COMMAND, is left to the handler.
            _action = Action
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Holds reference to tree node(s) for which these event(s) are occuring.
        ''' </summary>
        Public ReadOnly Property Nodes() As ProjectTree.NodeClass.AbstractProjectTreeNode()
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>
        ''' Holds reference the action that might indicate which menu item was clicked.
        ''' </summary>
        Public ReadOnly Property [Action]() As String
            Get
                Return _action
            End Get
        End Property

#End Region

    End Class

    Namespace NodeClass
        ''' <summary>
        ''' Project Tree Node class for all mesh nodes
        ''' </summary>
        ''' <remarks></remarks>
        Public MustInherit Class MeshProjectTreeNode
            Inherits AbstractProjectTreeNode
            Implements IRenameable, IDeleteable, IVisibleChangeable, IColorizable, IClassifyMesh


#Region " Enums "
            ''' <summary>
            ''' Enumeration of various MeshTypeValues
            ''' </summary>
            ''' <remarks></remarks>
            Public Enum MeshTypeValues
                ''' <summary>
                ''' The values are numbered explicitly. 0 is what an unassigned MeshTypeValues field
                ''' holds, so Unspecified is the default for any mesh whose type has not been set.
                ''' </summary>
                Unspecified = 0
                Voids = 1
                StopeOutlines = 2
                OreContacts = 3
            End Enum
#End Region

            ''' <summary>
            ''' This is Shared ReadOnly rather than Const, so callers read the value at run time
            ''' instead of having it compiled into their own code.
            ''' </summary>
            Public Shared ReadOnly GROUP_MESHES_COMMAND As String = "Group Meshes"

            ''' <summary>
            ''' Group names of the context menu's mesh items: the secondary mesh commands, the mesh
            ''' type section and the option group whose type items check one another out.
            ''' </summary>
            Public Const GROUP_MESHSUB As String = "MeshSub"
            Public Const GROUP_MESHTYPE As String = "MeshType"
            Public Const GROUP_MESHTYPE_OPTION As String = "MeshTypeOption"

#Region " Constructors "
            ''' <summary>
            ''' Constructors
            ''' </summary>
            ''' <remarks></remarks>
            Protected Sub New()
                MyBase.New()
            End Sub
#End Region

#Region " Public Properties "

            ''' <summary>
            ''' Each mesh subclass stores its own colour. This base class only fixes that
            ''' transparency is allowed.
            ''' </summary>
            Public MustOverride Property Color() As System.Drawing.Color Implements IColorizable.Color

            ''' <summary>
            ''' Gets or sets the unique id of this mesh.
            ''' </summary>
            ''' <value>unique id of mesh</value>
            ''' <remarks></remarks>
            Public MustOverride Property Id() As String Implements IRenameable.Id

            ''' <summary>
            ''' Allow selection of this node
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    ' Every mesh node can be selected, and no subclass can override this.
                    Return True
                End Get
            End Property

#Region "IRenameable protected implementation"

            Public MustOverride ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename

#End Region

#Region "IDeleteable"

            ''' <summary>
            ''' Meshes are deletable by default. A subclass may override this to block deletion
            ''' while keeping the IDeleteable members.
            ''' </summary>
            Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
                Get
                    Return True
                End Get
            End Property

            ''' <summary>
            ''' Both overloads must be supplied by each mesh subclass. The Boolean overload lets the
            ''' caller choose whether the user is asked to confirm.
            ''' </summary>
            Public Overloads MustOverride Sub Delete() Implements IDeleteable.Delete
            Public Overloads MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete

#End Region

#Region "IVisibleChangeable protected implementation"

            Public MustOverride Property Visible() As Boolean Implements IVisibleChangeable.Visible

#End Region

#Region "IColorizable protected implementation"

            ''' <summary>
            ''' Not Overridable, so every mesh node allows a transparent colour and no subclass can
            ''' change that.
            ''' </summary>
            Public ReadOnly Property AllowTransparent() As Boolean Implements IColorizable.AllowTransparent
                Get
                    Return True
                End Get
            End Property

#End Region

#End Region

#Region " IClassifyMesh "
            Public MustOverride Property MeshType() As MeshTypeValues Implements IClassifyMesh.MeshType
#End Region

        End Class

        ''' <summary>
        ''' Project Tree Node class for all path collections that are housed underneath project
        ''' </summary>
        ''' <remarks></remarks>
        Public MustInherit Class PathGroupCollectionTreeNode
            Inherits CollectionTreeNode
            Implements IRenameable, IColorizable, IDeleteable

#Region " Constructors "

            ''' <summary>
            ''' Creates a new instance of this object.
            ''' </summary>
            Public Sub New(ByVal name As String)
                MyBase.New(name)
            End Sub

#End Region

#Region " Public Properties "
            ''' <summary>
            ''' Allow selection of this node for Recalculate etc
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    ' Path group collections are selectable as a whole, and the comparer's Text
                    ' check is their only identity besides ReferenceObject.
                    Return True
                End Get
            End Property
            ''' <summary>
            ''' Gets or sets the unique id of this group.
            ''' </summary>
            ''' <value>Unique id of group</value>
            ''' <remarks></remarks>
            Public MustOverride Property Id() As String Implements IRenameable.Id

#Region "IRenameable protected implementation"

            ''' <summary>
            ''' Path group collections are renameable unless a subclass overrides this. The Id they
            ''' rename is still abstract.
            ''' </summary>
            Public Overridable ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename
                Get
                    Return True
                End Get
            End Property

#End Region

#Region "IColorizable protected implementation"

            Public MustOverride Property Color() As System.Drawing.Color Implements IColorizable.Color

            ''' <summary>
            ''' Determines if the nodes color can be set to transparent
            ''' </summary>
            ''' <remarks>For this object you cannot set it to be transparent</remarks>
            Public ReadOnly Property AllowTransparent() As Boolean Implements IColorizable.AllowTransparent
                Get
                    ' Not Overridable, so no path group collection can be given a transparent
                    ' colour. Plane group collections differ on this.
                    Return False
                End Get
            End Property

#End Region

#End Region

#Region "IDeleteable"

            Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
                Get
                    Return True
                End Get
            End Property

            Public MustOverride Sub Delete() Implements IDeleteable.Delete
            Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete

#End Region

        End Class

#Region " Path Plane Collection Tree Node"

        ''' <summary>
        ''' Project Tree Node class for all plane group collections that are housed underneath project
        ''' </summary>
        ''' <remarks></remarks>
        Public MustInherit Class PlaneGroupCollectionTreeNode
            Inherits CollectionTreeNode
            Implements IRenameable, IColorizable, IDeleteable

#Region " Constructors "

            ''' <summary>
            ''' Creates a new instance of this object.
            ''' </summary>
            Public Sub New(ByVal name As String)
                MyBase.New(name)
            End Sub

#End Region

#Region " Public Properties "
            ''' <summary>
            ''' Allow selection of this node for Recalculate and Deletion etc
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    Return True
                End Get
            End Property
            ''' <summary>
            ''' Gets or sets the unique id of this group.
            ''' </summary>
            ''' <value>Unique id for group</value>
            ''' <remarks></remarks>
            Public MustOverride Property Id() As String Implements IRenameable.Id

#Region "IRenameable protected implementation"

            Public Overridable ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename
                Get
                    Return True
                End Get
            End Property

#End Region

#Region "IColorizable protected implementation"

            Public MustOverride Property Color() As System.Drawing.Color Implements IColorizable.Color

            ''' <summary>
            ''' Determines if the nodes color can be set to transparent
            ''' </summary>
            Public ReadOnly Property AllowTransparent() As Boolean Implements IColorizable.AllowTransparent
                Get
                    ' Plane group collections allow transparency. SetTransparencyOfAllPlanes
                    ' applies a transparency setting to every plane under the group.
                    Return True
                End Get
            End Property

#End Region

#End Region

#Region "IDeleteable"

            Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
                Get
                    Return True
                End Get
            End Property

            Public MustOverride Sub Delete() Implements IDeleteable.Delete
            Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete

#End Region

            ''' <summary>
            ''' Each plane group subclass must supply this. The Boolean is passed straight to the
            ''' implementation, with no check here.
            ''' </summary>
            Public MustOverride Sub SetTransparencyOfAllPlanes(ByVal value As Boolean)
        End Class

#End Region

        ''' <summary>
        ''' Project tree convenient data container for other project information.
        ''' </summary>
        Public Class ProjectTreeRoot
            Inherits AbstractProjectTreeNode

            Private _text As String

            Public Event TreeNodeContentsChanged(ByVal sender As AbstractProjectTreeNode)

            ''' <summary>
            ''' The root is the root of its own tree, so the nodes added to it, and their changes,
            ''' report to it.
            ''' </summary>
            Public Sub New()
                _rootProject = Me
            End Sub

            ''' <summary>A root showing the text given (the project's name).</summary>
            Public Sub New(ByVal text As String)
                Me.New()
                _text = text
            End Sub

            ''' <summary>
            ''' Friend, so only code in this assembly can raise the event. The sender passed is the
            ''' node whose contents changed, not the root itself.
            ''' </summary>
            Friend Sub RaiseTreeNodeContentsChanged(ByVal sender As AbstractProjectTreeNode)
                RaiseEvent TreeNodeContentsChanged(sender)
            End Sub

            ''' <summary>
            ''' A node whose text changed asks for its row to be drawn again, which the control does
            ''' by rebuilding its rows.
            ''' </summary>
            Friend Sub notifyTreeRedraw(ByVal sender As AbstractProjectTreeNode)
                RaiseTreeNodeContentsChanged(sender)
            End Sub

#Region " Public Properties "

            Public Overrides ReadOnly Property Status() As StatusTypes
                Get
                    ' The root never reports a status of its own.
                    Return StatusTypes.NoStatus
                End Get
            End Property

            Public Overrides ReadOnly Property Text() As String
                Get
                    Return _text
                End Get
            End Property

#End Region

        End Class   'ProjectTreeRoot

        ''' <summary>
        ''' Represents the abstract reference line project tree node.
        ''' </summary>
        ''' <remarks>
        ''' Special Considerations:
        ''' Should not be used to deal with collection type nodes, except in the case of selections.  Selection
        ''' logic will bubble events up until a collection node is reached.  Therefore be prepare
        ''' to receive these events and pass down the tree accordingly after preforming child
        ''' specific logic.
        ''' Abstracts:
        ''' Custom logic for context menu popups and click events should be delegated to child classes.
        ''' </remarks>
        Public MustInherit Class ReferenceLineProjectTreeNode
            Inherits AbstractProjectTreeNode
            Implements IDeleteable, IRenameable, IVisibleChangeable

#Region " Constructors "

            ''' <summary>
            ''' Creates a new instance of this object.
            ''' </summary>
            Protected Sub New()
                MyBase.New()
            End Sub

#End Region

#Region " Public Properties "

#Region "IDeleteable"
            ''' <summary>
            ''' Not Overridable, so every reference line node reports itself deletable. Whether
            ''' deletion does anything depends on each subclass's Delete overloads.
            ''' </summary>
            Public ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
                Get
                    Return True
                End Get
            End Property

            Public MustOverride Sub Delete() Implements IDeleteable.Delete

            Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
#End Region

#Region "IRenameable"
            Public MustOverride Property Id() As String Implements IRenameable.Id

            ''' <summary>
            ''' Each reference line subclass decides whether it can be renamed. There is no default
            ''' here.
            ''' </summary>
            Public MustOverride ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename
#End Region

#Region "IVisibleChangeable"

            Public MustOverride Property Visible() As Boolean Implements IVisibleChangeable.Visible

#End Region


#End Region

        End Class   'ReferenceLineProjectTreeNode

        ''' <summary>
        ''' Represents the abstract report tree node.
        ''' </summary>
        ''' <remarks>
        ''' Special Considerations:
        ''' Should not be used to deal with collection type nodes, except in the case of selections.  Selection
        ''' logic will bubble events up until a collection node is reached.  Therefore be prepare
        ''' to receive these events and pass down the tree accordingly after preforming child
        ''' specific logic.
        ''' Abstracts:
        ''' Custom logic for context menu popups and click events should be delegated to child classes.
        ''' </remarks>
        Public MustInherit Class ReportTreeNode
            Inherits AbstractProjectTreeNode
            Implements IRenameable, IDeleteable


#Region " Constructors "

            ''' <summary>
            ''' Creates a new instance of this object.
            ''' </summary>
            Protected Sub New()
                MyBase.New()
            End Sub

#End Region

#Region " Public Properties "

            ''' <summary>
            ''' Allow selection of this node for Recalculate and Deletion etc
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides ReadOnly Property Status() As StatusTypes
                Get
                    ' Reports never report a status.
                    Return StatusTypes.NoStatus
                End Get
            End Property

            '''<summary>
            '''Gets or sets the unique id for this report.
            '''</summary>
            ''' <value>unique id of report</value>
            Public MustOverride Property Id() As String Implements IRenameable.Id

#Region "IRenameable"

            Public MustOverride ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename

#End Region

#Region "IDeleteable"
            ''' <summary>
            ''' Reports are deletable by default. A subclass may override this to block deletion.
            ''' </summary>
            Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
                Get
                    Return True
                End Get
            End Property

            Public MustOverride Sub Delete() Implements IDeleteable.Delete

            Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete

#End Region

#End Region

        End Class   'ReportTreeNode

        ''' <summary>
        ''' Represents the project tree node that visually contains all rings of one ring set.
        ''' Abstracts:
        ''' Not currently an abstract class
        ''' </summary>
        ''' <remarks></remarks>
        Public Class RingCollectionTreeNode
            Inherits AbstractProjectTreeNode

#Region " Public Properties "

            Public Overrides ReadOnly Property Status() As StatusTypes
                Get
                    ' Ring collections never report a status. Enabled is the only state they
                    ' derive, and they take it from the parent.
                    Return StatusTypes.NoStatus
                End Get
            End Property

            Public Overrides ReadOnly Property Text() As String
                Get
                    ' The count comes from ChildCount on each read. For example, 12 children give
                    ' "12 Rings", 1 child gives "1 Rings" and no children give "0 Rings".
                    Return Me.ChildCount.ToString() & " Rings"
                End Get
            End Property

            Public Overrides ReadOnly Property Enabled() As Boolean
                Get
                    ' A ring collection takes its enabled state from its parent ring set node. A
                    ' node with no parent reports disabled.
                    If (Me.Parent IsNot Nothing) Then
                        Return Me.Parent.Enabled
                    Else
                        Return False
                    End If
                End Get
            End Property

#End Region

        End Class

        ''' <summary>
        ''' Represents the abstract ring mesh results node.
        ''' </summary>
        ''' <remarks>
        ''' Special Considerations:
        ''' Should not be used to deal with collection type nodes, except in the case of selections.  Selection
        ''' logic will bubble events up until a collection node is reached.  Therefore be prepare
        ''' to receive these events and pass down the tree accordingly after preforming child
        ''' specific logic.
        ''' Abstracts:
        ''' Custom logic for context menu popups and click events should be delegated to child classes.
        ''' </remarks>
        Public MustInherit Class RingMeshResultsTreeNode
            Inherits AbstractProjectTreeNode
            Implements IVisibleChangeable, IColorizable

#Region " Constructors "

            ''' <summary>
            ''' Creates a new instance of this object.
            ''' </summary>
            Protected Sub New()
                MyBase.New()
            End Sub

#End Region

#Region " Public Properties "

            ''' <summary>
            ''' Allow selection of this node for Recalculate and Deletion etc
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    Return True
                End Get
            End Property

#Region "IVisibleChangeable protected implementation"

            Public MustOverride Property Visible() As Boolean Implements IVisibleChangeable.Visible

#End Region

#Region "IColorizable protected implementation"

            Public MustOverride Property Color() As System.Drawing.Color Implements IColorizable.Color

            ''' <summary>
            ''' Ring mesh results can be shown transparent. These nodes have no rename or delete
            ''' members.
            ''' </summary>
            Public ReadOnly Property AllowTransparent() As Boolean Implements IColorizable.AllowTransparent
                Get
                    Return True
                End Get
            End Property

#End Region

#End Region

        End Class   'RingMeshResultsTreeNode

        ''' <summary>
        ''' Represents the abstract ring set reference line project tree node.
        ''' </summary>
        ''' <remarks>
        ''' Special Considerations:
        ''' Should not be used to deal with collection type nodes, except in the case of selections.  Selection
        ''' logic will bubble events up until a collection node is reached.  Therefore be prepare
        ''' to receive these events and pass down the tree accordingly after preforming child
        ''' specific logic.
        ''' Abstracts:
        ''' Custom logic for context menu popups and click events should be delegated to child classes.
        ''' </remarks>
        Public MustInherit Class RingSetReferenceLineTreeNode
            Inherits AbstractProjectTreeNode
            Implements IRenameable, IVisibleChangeable, IColorizable


#Region " Constructors "

            ''' <summary>
            ''' Creates a new instance of this object.
            ''' </summary>
            Protected Sub New()
                MyBase.New()
            End Sub

#End Region

#Region " Public Properties "

            ''' <summary>
            ''' Allow selection of this node for Recalculate and Deletion etc
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    Return True
                End Get
            End Property

#Region "IRenameable"

            Public MustOverride Property Id() As String Implements IRenameable.Id

            Public MustOverride ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename

#End Region

#Region "IVisibleChangeable protected implementation"

            Public MustOverride Property Visible() As Boolean Implements IVisibleChangeable.Visible

#End Region

#Region "IColorizable protected implementation"

            Public MustOverride Property Color() As System.Drawing.Color Implements IColorizable.Color

            ''' <summary>
            ''' Not Overridable, so ring set reference lines never allow a transparent colour. These
            ''' nodes implement neither IDeleteable nor deletion.
            ''' </summary>
            Public ReadOnly Property AllowTransparent() As Boolean Implements IColorizable.AllowTransparent
                Get
                    Return False
                End Get
            End Property

#End Region

#End Region

        End Class   'RingSetReferenceLineTreeNode

        ''' <summary>
        ''' Represents an abstract ring setup node already selected.
        ''' </summary>
        ''' <remarks>
        ''' Special Considerations:
        ''' Should not be used to deal with collection type nodes, except in the case of selections.
        ''' Selection logic will bubble events up until a collection node is
        ''' reached.  Therefore be prepare
        ''' to receive these events and pass down the tree accordingly after
        ''' preforming child specific logic.
        ''' Abstracts:
        ''' Custom logic for context menu popups and click events should be delegated to child classes.
        ''' </remarks>
        Public MustInherit Class RingSetTreeNode
            Inherits AbstractProjectTreeNode
            Implements IVisibleChangeable, IRenameable, IDeleteable


#Region " Constructors "

            ''' <summary> 
            ''' Creates a new instance of this object.
            ''' </summary>
            Protected Sub New()
                MyBase.New()
            End Sub

#End Region

#Region " Public Properties "

            ''' <summary>
            ''' Allow selection of this node for Recalculate and Deletion etc
            ''' </summary>
            Public Overrides ReadOnly Property AllowSelect() As Boolean
                Get
                    Return True
                End Get
            End Property

#Region "IVisibleChangeable protected implementation"

            Public MustOverride Property Visible() As Boolean Implements IVisibleChangeable.Visible

#End Region

#Region "IRenameable"
            Public MustOverride Property Id() As String Implements IRenameable.Id

            Public MustOverride ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename

#End Region

#Region "IDeleteable"

            Public Overloads MustOverride Sub Delete() Implements IDeleteable.Delete

            Public Overloads MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete

            ''' <summary>
            ''' Unlike mesh and report nodes, ring sets have no default here. Every ring set
            ''' subclass must decide deletability itself.
            ''' </summary>
            Public MustOverride ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
#End Region

            ''' <summary>
            ''' Active is separate from Visible and Enabled. Each ring set subclass defines what it
            ''' means and how it is stored.
            ''' </summary>
            Public MustOverride Property Active() As Boolean

#End Region

        End Class

        ''' <summary>
        ''' This class exists as a workaround for .net developers who want to turn off (cosmetically) the expanding
        ''' behavior on treeview root nodes.  Since it is practically impossible to effectively enables / disable
        ''' the root nodes we want to keep them turned on but do not want the user to be able to collapse them.
        ''' </summary>
        Public Class ScenarioTreeNode
            Inherits AbstractProjectTreeNode
            Implements IRenameable, IDeleteable


#Region "Private"
            ''' <summary>
            ''' Scenario nodes cannot be renamed or deleted. _enabled starts as False, so a new node
            ''' reports Enabled = False until SetEnabled(True) is called. _Id starts as Nothing,
            ''' which also makes Text Nothing.
            ''' </summary>
            Private _Id As String
            Private _enabled As Boolean
#End Region

#Region "Overrides"

            Public Overrides ReadOnly Property Status() As StatusTypes
                Get
                    Return StatusTypes.NoStatus
                End Get
            End Property

#End Region

#Region " Public Properties "

            ''' <summary>
            ''' Returns or sets the formal identifier for this scenario.
            ''' </summary>
            Public Overridable Property Id() As String Implements IRenameable.Id
                Get
                    Return Me._Id
                End Get
                Set(ByVal value As String)
                    ' Setting Id changes the displayed Text and the result of
                    ' TreeNodeEqualityComparer. The setter does not call Update, so the shown
                    ' label only changes when Update is called by other code.
                    Me._Id = value
                End Set
            End Property

#Region "IRenameable protected implementation"

            ''' <summary>
            ''' Overridable, so a scenario subclass can opt into renaming. Id is still settable in
            ''' code while this returns False.
            ''' </summary>
            Public Overridable ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename
                Get
                    Return False
                End Get
            End Property

#End Region


            Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
                Get
                    Return False
                End Get
            End Property

            ''' <summary>
            ''' AllowDelete is False and both Delete overloads are empty. A subclass that overrides
            ''' AllowDelete to return True must also override both overloads, or a delete request
            ''' will do nothing.
            ''' </summary>
            Public Overridable Sub Delete() Implements IDeleteable.Delete
                'do nothing
            End Sub

            Public Overridable Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
                'do nothing
            End Sub


            Public Overrides ReadOnly Property Text() As String
                Get
                    Return Me._Id
                End Get
            End Property
            Public Overrides ReadOnly Property Enabled() As Boolean
                Get
                    Return Me._enabled
                End Get
            End Property
            Public Sub SetEnabled(ByVal value As Boolean)
                'only change if not already done
                If Me._enabled <> value Then
                    Me._enabled = value
                    Me.Update()
                End If
            End Sub

#End Region

        End Class

        ''' <summary>
        ''' TreeNodeComparer Class
        ''' </summary>
        ''' <remarks></remarks>
        Public Class TreeNodeEqualityComparer
            Implements System.Collections.Generic.IEqualityComparer(Of AbstractProjectTreeNode)

#Region " Constructors "

            Public Sub New()
                'do nothing
            End Sub

#End Region

#Region " Public Methods "

            ''' <summary>
            ''' Checks the equality of two tree nodes
            ''' First makes sure the class type is identical
            ''' Then checks the Text and ReferenceObject equality
            ''' </summary>
            ''' <param name="x"></param>
            ''' <param name="y"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Overloads Function Equals(ByVal x As AbstractProjectTreeNode, ByVal y As AbstractProjectTreeNode) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of AbstractProjectTreeNode).Equals
                ' A Nothing on either side returns False, so two Nothing arguments do not compare
                ' as equal here.
                If x Is Nothing OrElse y Is Nothing Then
                    Return False
                End If

                'the nodes must be of the same class
                If x.GetType().FullName <> y.GetType().FullName Then
                    Return False
                End If

                ' Text is computed by each subclass. A RingCollectionTreeNode's Text follows its
                ' child count, so two such nodes can stop being equal when a ring is added to one
                ' of them.
                If x.Text <> y.Text Then
                    Return False
                End If

                'either both or neither of the nodes have a reference object
                If (x.ReferenceObject Is Nothing) Xor (y.ReferenceObject Is Nothing) Then
                    Return False
                End If

                'if there are reference objects they must be the same object
                If x.ReferenceObject IsNot Nothing Then
                    If y.ReferenceObject IsNot Nothing AndAlso x.ReferenceObject IsNot y.ReferenceObject Then
                        Return False
                    End If
                End If

                Return True
            End Function

            ''' <summary>
            ''' Return hash code of given object
            ''' </summary>
            ''' <param name="obj">RingProjectTreeNode</param>
            ''' <returns>HashCode</returns>
            ''' <remarks></remarks>
            Public Overloads Function GetHashCode(ByVal obj As AbstractProjectTreeNode) As Integer Implements System.Collections.Generic.IEqualityComparer(Of AbstractProjectTreeNode).GetHashCode
                ' The obj argument is never read, so the hash comes from CreateHashCode alone.
                ' Dictionaries and hash sets need equal nodes to have equal hashes, so any hash
                ' that reads the node must use only the type name, Text and ReferenceObject
                ' identity tested in Equals.
                Return (calmeZo.Utilities.HashCodes.CreateHashCode())
            End Function

#End Region

        End Class

    End Namespace

End Namespace
