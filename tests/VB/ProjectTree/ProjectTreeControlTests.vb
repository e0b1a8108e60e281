Imports System.Reflection
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports ProjectTree
Imports ProjectTree.NodeClass
Imports UUBase.Common.Core

Namespace ProjectTree

    ''' <summary>
    ''' Drives ProjectTreeControl as a user would. Protected mouse and key handlers are called by
    ''' reflection, context-menu items are clicked, and Idle is raised so the tree rebuilds its
    ''' rows.
    ''' </summary>
    Public Class ProjectTreeControlTests

        ''' <summary>A mesh of a project as the program's mesh nodes show one: deleting it takes it out of its folder.</summary>
        Private Class MeshItem
            Inherits MeshProjectTreeNode
            Implements ISupportsActions

            ''' <summary>
            ''' Serves as both the action's name and its text; tests find the menu item and the
            ''' invoked action by it.
            ''' </summary>
            Public Const ExportCommand As String = "Export"
            Private _id As String
            ''' <summary>
            ''' Starts True so Toggle Visibility shows checked at first.
            ''' </summary>
            Private _visible As Boolean = True

            Public Sub New(ByVal id As String)
                _id = id
            End Sub

            Public Overrides Property Id As String
                Get
                    Return _id
                End Get
                Set(ByVal value As String)
                    _id = value
                    ' Update after an Id change lets the row pick up the new text, which the
                    ' rename test sees only after Idle.
                    Update()
                End Set
            End Property

            Public Overrides ReadOnly Property Text As String
                Get
                    ' Text is the Id itself, so a rename changes the row's label.
                    Return _id
                End Get
            End Property

            Public Overrides Property Visible As Boolean
                Get
                    Return _visible
                End Get
                Set(ByVal value As Boolean)
                    _visible = value
                End Set
            End Property

            Public Overrides Property Color As Color = Color.Red
            Public Overrides Property MeshType As MeshTypeValues

            Public Overrides ReadOnly Property AllowRename As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides ReadOnly Property Status As StatusTypes
                Get
                    Return StatusTypes.NoStatus
                End Get
            End Property

            Public Overrides Sub Delete()
                ' Passes True to the overload, which ignores the flag.
                Delete(True)
            End Sub

            Public Overrides Sub Delete(ByVal confirm_delete As Boolean)
                ' Leaves the parent's children at once; its row goes only after the next Idle.
                Parent.remove(Me)
            End Sub

            Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
                Get
                    ' A single action whose name and text are both Export.
                    Return {New ISupportsActions.Action(ExportCommand, ExportCommand, False, Nothing, True, True)}
                End Get
            End Property
        End Class

        Friend Shared Function TreeOf(ByVal control As ProjectTreeControl) As CustomTree
            ' Single throws unless the control hosts exactly one CustomTree.
            Return control.Controls.OfType(Of CustomTree)().Single()
        End Function

        Friend Shared Function Rows(ByVal nodes As NodeCollection) As IEnumerable(Of ProjectTreeRow)
            ' Depth-first flattening: each row, then all rows below it, recursing through Nodes.
            Return nodes.Cast(Of ProjectTreeRow)().SelectMany(Function(r) {r}.Concat(Rows(r.Nodes)))
        End Function

        Private Shared Function RowOf(ByVal control As ProjectTreeControl, ByVal node As AbstractProjectTreeNode) As ProjectTreeRow
            ' Matches the project node by reference; Single throws if its row has not been built
            ' yet, e.g. before Idle.
            Return Rows(TreeOf(control).Nodes).Single(Function(r) r.ProjectNode Is node)
        End Function

        ''' <summary>Calls a protected handler of a control, as Windows Forms does for its message.</summary>
        Private Shared Sub Raise(ByVal target As Control, ByVal handler As String, ByVal e As EventArgs)
            ' Looked up on Control, so the target's own override runs through virtual dispatch.
            GetType(Control).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
        End Sub

        ''' <summary>Right-clicks the row of a node and gives the context menu the tree pops up.</summary>
        Friend Shared Function ContextMenu(ByVal control As ProjectTreeControl, ByVal node As AbstractProjectTreeNode) As ButtonItem
            Dim tree = TreeOf(control)
            ' x = 30 falls inside the rows; RowY probes at the same x so the click lands on the
            ' row found.
            Raise(tree, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 30, RowY(control, node), 0))
            ' The right-click fills item 0 of the tree's context menu bar, and the test reads the
            ' menu from there.
            Return DirectCast(tree.ContextMenuBar.Items(0), ButtonItem)
        End Function

        ''' <summary>A height within the row of a node, shown.</summary>
        Private Shared Function RowY(ByVal control As ProjectTreeControl, ByVal node As AbstractProjectTreeNode) As Integer
            Dim tree = TreeOf(control)
            Dim row = RowOf(control, node)
            ' Scrolls the row on screen; otherwise no height within the tree would hit it.
            row.EnsureVisible()
            ' Tries each height from the top and takes the first that lands on the row; First
            ' throws if none does.
            Return Enumerable.Range(0, tree.Height).First(Function(v) tree.GetNodeAt(30, v) Is row)
        End Function

        Friend Shared Function Item(ByVal menu As ButtonItem, ByVal text As String) As ButtonItem
            ' Exact text match; a missing or repeated item text throws.
            Return menu.SubItems.OfType(Of ButtonItem)().Single(Function(i) i.Text = text)
        End Function

        ''' <summary>A folder holding a mesh and a drill rig under a project root, shown by a new control.</summary>
        Private Shared Function NewProject(ByRef folder As MeshCollectionTreeNode, ByRef mesh As MeshItem) As ProjectTreeRoot
            Dim root As New ProjectTreeRoot()
            ' Root → Voids (one mesh) and Drill rigs (one rig with ID R1 and prefix Rig, shown as
            ' Rig.R1).
            folder = New MeshCollectionTreeNode("Voids", MeshCollectionTreeNode.MeshCollectionType.Void)
            mesh = New MeshItem("Void 1")
            folder.add(mesh)
            root.add(folder)
            Dim rigs As New CollectionTreeNode("Drill rigs")
            rigs.add(New DrillRigTreeNode("Rig", New DrillRig() With {.ID = "R1"}))
            root.add(rigs)
            Return root
        End Function

        <Fact>
        Public Sub NodesAddedToTheProjectShowAsRowsOnceTheApplicationIsIdle()
            Dim folder As MeshCollectionTreeNode = Nothing, mesh As MeshItem = Nothing
            Dim root = NewProject(folder, mesh)
            Using control As New ProjectTreeControl()
                control.ProjectTree = root
                Dim tree = TreeOf(control)
                ' The root itself is left out: its children stand at the top.
                Assert.Equal({"Voids", "Drill rigs"}, tree.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
                Assert.Equal({"Void 1"}, tree.Nodes(0).Nodes.Cast(Of Node)().Select(Function(n) n.Text))
                Assert.Equal({"Rig.R1"}, tree.Nodes(1).Nodes.Cast(Of Node)().Select(Function(n) n.Text))
                Assert.IsType(Of ContainerTreeRow)(tree.Nodes(0))

                folder.add(New MeshItem("Void 2"))
                ' Adding a child does not rebuild rows at once: still one row until Idle.
                Assert.Equal(1, tree.Nodes(0).Nodes.Count)
                Application.RaiseIdle(EventArgs.Empty)
                ' After Idle both meshes show, in the order they were added.
                Assert.Equal({"Void 1", "Void 2"}, TreeOf(control).Nodes(0).Nodes.Cast(Of Node)().Select(Function(n) n.Text))
            End Using
        End Sub

        <Fact>
        Public Sub RenameHideAndDeleteFromTheContextMenuGoThroughTheNodesInterfaces()
            Dim folder As MeshCollectionTreeNode = Nothing, mesh As MeshItem = Nothing
            Dim root = NewProject(folder, mesh)
            Using form As New Form(), control As New ProjectTreeControl()
                form.Controls.Add(control)
                ' Shown so the tree is laid out and rows have on-screen positions for the clicks.
                form.Show()
                control.ProjectTree = root

                ' Rename edits the row's text; the text typed becomes the node's Id.
                Item(ContextMenu(control, mesh), "Rename").RaiseClick()
                ' Rename puts exactly one TextBox into the tree for editing.
                Dim box = TreeOf(control).Controls.OfType(Of TextBox)().Single()
                box.Text = "Stope void"
                ' Enter commits the edit: the Id changes at once, the row text only after Idle.
                Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Assert.Equal("Stope void", mesh.Id)
                Application.RaiseIdle(EventArgs.Empty)
                Assert.Equal("Stope void", RowOf(control, mesh).Text)

                ' Toggle Visibility starts checked while the mesh shows, and hides it.
                Dim toggle = Item(ContextMenu(control, mesh), "Toggle Visibility")
                ' Checked mirrors Visible, which starts True.
                Assert.True(toggle.Checked)
                toggle.RaiseClick()
                Assert.False(mesh.Visible)
                ' Display All on the folder shows everything below it again.
                Item(ContextMenu(control, folder), "Display All").RaiseClick()
                Assert.True(mesh.Visible)

                ' Delete deletes the mesh, which leaves its folder and the tree.
                Item(ContextMenu(control, mesh), "Delete").RaiseClick()
                ' Delete went through MeshItem.Delete, which removed the mesh from its folder
                ' immediately.
                Assert.Empty(folder.Children)
                Application.RaiseIdle(EventArgs.Empty)
                Assert.Empty(TreeOf(control).Nodes(0).Nodes)
            End Using
        End Sub

        <Fact>
        Public Sub ActionsOfANodeAndItsDoubleClickReachTheControlsHandlers()
            Dim folder As MeshCollectionTreeNode = Nothing, mesh As MeshItem = Nothing
            Dim root = NewProject(folder, mesh)
            Using form As New Form(), control As New ProjectTreeControl()
                form.Controls.Add(control)
                form.Show()
                control.ProjectTree = root
                Dim invoked As New List(Of ProjectTreeNodeEventArgs)
                Dim popups As New List(Of ProjectTreeBeforeContextPopupEventArgs)
                ' The handlers record the event arguments for the assertions below.
                AddHandler control.NodeActionInvoked, Sub(s, e) invoked.Add(e)
                AddHandler control.BeforeContextPopup, Sub(s, e) popups.Add(e)

                Dim menu = ContextMenu(control, mesh)
                ' The popup event fires once per right-click with the clicked node and the very
                ' menu that is returned.
                Assert.Same(mesh, popups.Single().Node)
                Assert.Same(menu, popups.Single().Menu)
                Item(menu, MeshItem.ExportCommand).RaiseClick()
                Assert.Equal(MeshItem.ExportCommand, invoked.Single().Action)
                ' Nodes holds only the right-clicked mesh.
                Assert.Equal(New AbstractProjectTreeNode() {mesh}, invoked.Single().Nodes)

                ' A double click asks for the node's default action: no command.
                Raise(TreeOf(control), "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 30, RowY(control, mesh), 0))
                ' Last, since the Export invocation is already in the list; the double click's
                ' action is Nothing.
                Assert.Null(invoked.Last().Action)
                Assert.Equal(New AbstractProjectTreeNode() {mesh}, invoked.Last().Nodes)
            End Using
        End Sub

        <Fact>
        Public Sub ReadOnlyTreeOffersDeleteDisabledAndActionsOnlyWhenAllowed()
            Dim folder As MeshCollectionTreeNode = Nothing, mesh As MeshItem = Nothing
            Dim root = NewProject(folder, mesh)
            Using form As New Form(), control As New ProjectTreeControl()
                form.Controls.Add(control)
                form.Show()
                control.ProjectTree = root
                ' Read-only keeps Delete listed but disabled, and AllowActions False drops the
                ' node's own actions from the menu.
                control.ReadOnlyMode = True
                control.AllowActions = False
                Dim menu = ContextMenu(control, mesh)
                Assert.False(Item(menu, "Delete").Enabled)
                Assert.DoesNotContain(menu.SubItems.OfType(Of ButtonItem)(), Function(i) i.Text = MeshItem.ExportCommand)
            End Using
        End Sub

        <Fact>
        Public Sub SelectionOfNodesOfDifferentKindsFallsBackToTheLastRow()
            Dim folder As MeshCollectionTreeNode = Nothing, mesh As MeshItem = Nothing
            Dim root = NewProject(folder, mesh)
            Dim second As New MeshItem("Void 2")
            folder.add(second)
            Using control As New ProjectTreeControl()
                control.ProjectTree = root
                Dim tree = TreeOf(control)
                ' Two meshes may be selected together.
                tree.SelectedNodes.Add(RowOf(control, mesh))
                tree.SelectedNodes.Add(RowOf(control, second))
                ' Both meshes are selected, listed in the order their rows were added, and each
                ' node's Selected flag is set.
                Assert.Equal(New AbstractProjectTreeNode() {mesh, second}, control.SelectedNodes)
                Assert.True(mesh.Selected AndAlso second.Selected)

                ' A mesh and a drill rig may not: the last row selected stays alone.
                Dim rig = root.Children(1).Children(0)
                tree.SelectedNodes.Add(RowOf(control, rig))
                ' Adding a row of another kind leaves only that row selected and clears Selected
                ' on the meshes.
                Assert.Equal(New AbstractProjectTreeNode() {rig}, control.SelectedNodes)
                Assert.False(mesh.Selected)
            End Using
        End Sub

        <Fact>
        Public Sub ARowWithNoEntityShowsJustItsPrefix()
            ' Text joins prefix and entity ID with a dot; with no entity only the prefix shows.
            Assert.Equal("Rig.R1", New GenericProjectTreeNode(Of DrillRig)("Rig", New DrillRig() With {.ID = "R1"}, False).Text)
            Assert.Equal("Rig", New GenericProjectTreeNode(Of DrillRig)("Rig", Nothing, False).Text)
            ' A prefix that is empty (a hidden string) leaves the entity's ID, or nothing.
            Assert.Equal("R1", New GenericProjectTreeNode(Of DrillRig)("", New DrillRig() With {.ID = "R1"}, False).Text)
            Assert.Equal("", New GenericProjectTreeNode(Of DrillRig)("", Nothing, False).Text)
        End Sub

    End Class

End Namespace
