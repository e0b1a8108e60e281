' Turns the DevComponents AdvTree into a project tree whose ProjectTreeRow rows wrap project
' nodes. It keeps each node's Selected and Expanded flags in step with the control and builds
' right-click menus from what the selected nodes support. Every selection change passes through
' OnSelectionChanged, which may cut a mixed multi-selection down to one row and then rewrites the
' Selected flag of every node from m_selectedNodes; it also sets a flag that tells the next left
' mouse-up whether to clear the selection. A right mouse-up builds OnHandlePopup for one selected
' row or OnHandleMeshGroupPopup for several, and both stack the arrays returned by the Get*
' builders, whose click handlers change the nodes directly or raise NodeActionInvoked. The AllowX
' flags and ReadOnlyMode are read while a menu is built, and a replaced renderer calls
' DrawColorGlyph after each cell's text.
Imports CalteNor.Components
Imports DevComponents.AdvTree.Display
Imports DevComponents.AdvTree
Imports calmeZo.Utilities.Extensions.SystemGraphics.GraphicsExtensions
Imports calmeZo.Utilities.Extensions.SystemDrawing.BitmapExtensions
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports CalteNor.ColourContainer
Imports ResourceAccess

Namespace ProjectTree
    <System.ComponentModel.DesignerCategory("")>
    Public Class CustomTree
        Inherits DevComponents.AdvTree.AdvTree

#Region " Constructor and Components initialisation "

        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Joins the handlers of the tree's own events: renames end in the node's Id, expanding and
        ''' collapsing are kept on the project nodes, and the cells get their colour glyphs.
        ''' </summary>
        Public Sub New()
            ' The set must exist before any handler runs, because OnSelectionChanged and the
            ' IgnoreSelectionChange setter clear and refill it.
            m_selectedNodes = New HashSet(Of NodeClass.AbstractProjectTreeNode)
            ' Every in-place edit ends here, including the one GetRename's menu item starts
            ' through BeginEdit.
            AddHandler AfterCellEdit, AddressOf Rename_AfterCellEdit
            AddHandler AfterExpand, AddressOf OnAfterNodeExpand
            AddHandler AfterCollapse, AddressOf OnAfterNodeCollapse
            ' DrawColorGlyph is passed in as the callback, so it is invoked with the renderer as
            ' sender rather than the tree.
            NodeDisplay.SystemRenderer = New GlyphRenderer(AddressOf DrawColorGlyph)
        End Sub

        ''' <summary>
        ''' Draws the cells as the system renderer does, then hands each drawn cell to the glyph
        ''' handler.
        ''' </summary>
        Private Class GlyphRenderer
            Inherits NodeSystemRenderer

            ''' <summary>
            ''' Callback run once for each drawn cell; it is set only by the constructor and never
            ''' replaced.
            ''' </summary>
            Private ReadOnly _cellRendered As EventHandler(Of NodeCellRendererEventArgs)

            Public Sub New(ByVal cellRendered As EventHandler(Of NodeCellRendererEventArgs))
                _cellRendered = cellRendered
            End Sub

            Public Overrides Sub DrawCellText(ByVal e As NodeCellRendererEventArgs)
                ' The base drawing runs first, so whatever the callback paints lies over the
                ' cell's own text.
                MyBase.DrawCellText(e)
                _cellRendered(Me, e)
            End Sub
        End Class

#End Region

#Region " Node Collapse and Expand Control "

        ''' <summary>
        ''' Raised with the target nodes and a command: by a double-click with command Nothing, and
        ''' by each action item from GetActions with that action's Command.
        ''' </summary>
        Public Event NodeActionInvoked(ByVal sender As Object, ByVal e As ProjectTreeNodeEventArgs)

        ''' <summary>
        ''' Raised only by OnHandlePopup, after all of its sections are added and before OnMouseUp
        ''' shows the menu, so handlers can still change the popup's items; the multi-selection
        ''' popup never raises it.
        ''' </summary>
        Public Event BeforeContextPopup(ByVal sender As Object, ByVal e As ProjectTreeBeforeContextPopupEventArgs)

#End Region

#Region " Properties "

        ''' <summary>
        ''' Size of the colour glyph drawn in the cells.
        ''' </summary>
        ''' <remarks></remarks>
        Private Const GlyphSize As Integer = 4

        ''' <summary>
        ''' Track the nodes which are to be selected.
        ''' </summary>
        ''' <remarks></remarks>
        Private m_selectedNodes As HashSet(Of NodeClass.AbstractProjectTreeNode)
        ''' <summary>
        ''' Toggles whether mouse up events should unselect the selected nodes.
        ''' </summary>
        ''' <remarks></remarks>
        Private m_ignoreSelectionChange As Boolean

        ''' <summary>
        ''' Specifies whether node commands are allowed.
        ''' </summary>
        ''' <remarks></remarks>
        Private _AllowActions As Boolean

        ''' <summary>
        ''' Specifies whether right-click events on containers are enabled.
        ''' </summary>
        ''' <remarks></remarks>
        Private _ShowContextMenus As Boolean

        ''' <summary>
        ''' Specifies whether renames are allowed.
        ''' </summary>
        ''' <remarks></remarks>
        Private _AllowRename As Boolean

        ''' <summary>
        ''' Specifies whether this tree will support assignment of meshes
        ''' </summary>
        ''' <remarks></remarks>
        Private _AllowMeshAssignment As Boolean

        ''' <summary>
        ''' Specifies whether the tree will be in read only mode
        ''' </summary>
        ''' <remarks></remarks>
        Private _ReadOnlyMode As Boolean
        ''' <summary>
        ''' Backing value of AllowAnalyzer; the setter also pushes it to the top-level nodes.
        ''' </summary>
        Private _AllowAnalyzer As Boolean

        ''' <summary>
        ''' Specifies whether selection changes are currently being suppressed.
        ''' </summary>
        ''' <remarks></remarks>
        Private _IgnoreSelectionChange As Boolean

        ''' <summary>
        ''' Toggles whether actions are allowed to be invoked.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllowActions() As Boolean
            Get
                Return _AllowActions
            End Get
            Set(ByVal newValue As Boolean)
                _AllowActions = newValue
            End Set
        End Property

        ''' <summary>
        ''' Toggles whether context menus are shown
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ShowContextMenus() As Boolean
            Get
                ' Read only when a right mouse-up arrives; when False, OnMouseUp returns before it
                ' disposes the old menu items or touches the selection.
                Return _ShowContextMenus
            End Get
            Set(ByVal Value As Boolean)
                _ShowContextMenus = Value
            End Set
        End Property

        ''' <summary>
        ''' Toggles whether renames are allowed
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Any nodes which do not implement IRenameable will ignore this property</remarks>
        Public Property AllowRename() As Boolean
            Get
                ' Read only by OnHandlePopup to add the rename entry; Rename_AfterCellEdit still
                ' writes the Id for any edit that does take place.
                Return _AllowRename
            End Get
            Set(ByVal value As Boolean)
                _AllowRename = value
            End Set
        End Property

        ''' <summary>
        ''' Specifies whether the tree view will support mesh assignment
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllowMeshAssignment() As Boolean
            Get
                ' Read by both popups: the single-node menu then classifies the selected
                ' IClassifyMesh nodes, and the multi-node menu the selected MeshProjectTreeNode
                ' nodes.
                Return _AllowMeshAssignment
            End Get
            Set(ByVal value As Boolean)
                _AllowMeshAssignment = value
            End Set
        End Property

        ''' <summary>
        ''' Read while a menu is built: it disables and greys the delete, rename and mesh type
        ''' entries of menus built after it changes, not those of a menu already open.
        ''' </summary>
        Public Property ReadOnlyMode As Boolean
            Get
                Return _ReadOnlyMode
            End Get
            Set(ByVal value As Boolean)
                _ReadOnlyMode = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other flags, setting this one acts at once on the nodes already in the tree.
        ''' </summary>
        Public Property AllowAnalyzer As Boolean
            Get
                Return _AllowAnalyzer
            End Get
            Set(ByVal value As Boolean)
                _AllowAnalyzer = value

                ' Only the top-level rows are visited, not their children; each root node is cast
                ' to ProjectTreeRow, so the root collection must hold only such rows, and rows
                ' whose node lacks IContainsAnalyzerOptions are skipped.
                For Each row As ProjectTreeRow In Nodes
                    Dim analyzerOptionsNode As NodeClass.IContainsAnalyzerOptions
                    analyzerOptionsNode = TryCast(row.ProjectNode, NodeClass.IContainsAnalyzerOptions)
                    If analyzerOptionsNode Is Nothing Then Continue For
                    analyzerOptionsNode.EnableAnalyzer = _AllowAnalyzer
                Next
            End Set
        End Property

#End Region

#Region " ContextMenu "

        ''' <summary>
        ''' Invokes the default action of the node that was double clicked.
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnMouseDoubleClick(ByVal e As System.Windows.Forms.MouseEventArgs)
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A double-click on empty space gets Nothing from GetNodeAt, so the TypeOf test
                ' below is False and no event is raised.
                Dim row As ProjectTreeRow = TryCast(Me.GetNodeAt(e.Location), ProjectTreeRow)
                If TypeOf row Is ProjectTreeRow Then
                    ' A command of Nothing marks the node's default action, as opposed to a
                    ' command picked from the actions menu.
                    RaiseEvent NodeActionInvoked(Me, New ProjectTreeNodeEventArgs(New NodeClass.AbstractProjectTreeNode() {row.ProjectNode}, Nothing))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Shows the context menu on right click and deselects the nodes on left click
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            Dim row As ProjectTreeRow
            Dim popup As ButtonItem
            Dim screenPoint As Point

            ' The base handler runs first, so any selection change it makes is finished before a
            ' menu is built or the selection is cleared.
            MyBase.OnMouseUp(e)

            ' The right button builds and shows a menu; the left button clears the selection
            ' unless m_ignoreSelectionChange shows that OnSelectionChanged ran since the last
            ' mouse down.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If Not ShowContextMenus Then Return

                row = TryCast(Me.GetNodeAt(e.Location), ProjectTreeRow)
                If row Is Nothing Then Return

                ' Right-clicking a row whose node refuses selection clears the whole selection and
                ' shows no menu.
                If Not row.ProjectNode.AllowSelect Then
                    SelectedNodes.Clear()
                    Return
                End If

                ' A right click inside the current selection keeps it, so the menu acts on every
                ' selected row; outside it, setting SelectedNode replaces the selection with this
                ' row and runs OnSelectionChanged again.
                If Not SelectedNodes.Contains(row) Then
                    Me.SelectedNode = row ' Reselect the item if clicked
                End If

                ' Build the menu for a single node or for the whole selection
                popup = Nothing
                ' One selected row gets a menu built around the clicked row, several get the group
                ' menu over the whole selection, and a count of zero leaves popup as Nothing.
                If SelectedNodes.Count = 1 Then
                    popup = OnHandlePopup(row)
                ElseIf SelectedNodes.Count > 1 Then
                    popup = OnHandleMeshGroupPopup()
                End If

                ' Remove the previous menu
                For Each item As BaseItem In Me.ContextMenuBar.Items
                    item.Dispose()
                Next
                Me.ContextMenuBar.Items.Clear()

                ' A popup whose builders all returned empty arrays is never shown.
                If popup Is Nothing OrElse popup.SubItems.Count <= 0 Then Return

                Me.ContextMenuBar.Items.Add(popup)
                screenPoint = Me.PointToScreen(New Point(e.X, e.Y))
                ' The popup is tied to this tree before it opens at the cursor's screen position.
                popup.SetSourceControl(Me)
                popup.Popup(screenPoint)
            ElseIf e.Button = Windows.Forms.MouseButtons.Left AndAlso Not m_ignoreSelectionChange Then
                ' Automatically deselect any selected nodes
                SelectedNodes.Clear()
            End If
        End Sub

        ''' <summary>
        ''' Prevent the mouse down event from causing inadvertent programmatic selection.
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            ' Reset before the base handler can select anything, so a set flag at mouse-up means
            ' this very click changed the selection, which the left mouse-up then keeps.
            m_ignoreSelectionChange = False
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' Applies the edited text to the Id of renameable nodes and cancels the cell edit
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub Rename_AfterCellEdit(ByVal sender As Object, ByVal e As CellEditEventArgs)
            ' The row is taken as the cell's parent and cast directly to ProjectTreeRow; whatever
            ' the node, the edit is then cancelled, so the node's Id is the only place the typed
            ' text goes.
            If Not e.Cell Is Nothing And Not e.Cell.Parent Is Nothing Then
                Dim treeRow As ProjectTreeRow = DirectCast(e.Cell.Parent, ProjectTreeRow)
                ' Only IRenameable nodes take the new text as their Id; for other nodes the typed
                ' text is dropped.
                If TypeOf treeRow.ProjectNode Is NodeClass.IRenameable Then
                    DirectCast(treeRow.ProjectNode, NodeClass.IRenameable).Id = e.NewText
                End If
            End If

            ' Cancel editing
            e.Cancel = True
        End Sub

        ''' <summary>
        ''' Suppresses selection handling while set; when cleared the tracked nodes are rebuilt from the selection.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IgnoreSelectionChange As Boolean
            Get
                Return _IgnoreSelectionChange
            End Get
            Set(ByVal value As Boolean)
                ' Assigning the current value does nothing, and assigning True only raises the
                ' flag.
                If _IgnoreSelectionChange = value Then Return
                _IgnoreSelectionChange = value
                If _IgnoreSelectionChange Then Return

                ' Clearing the flag rebuilds m_selectedNodes from the rows now selected whose
                ' nodes already report Selected, so nodes marked while the flag was up are tracked
                ' again; Selected flags elsewhere in the tree are not rewritten here.
                m_selectedNodes.Clear()
                For Each oRow In SelectedNodes
                    Dim treeRow As ProjectTreeRow = TryCast(oRow, ProjectTreeRow)
                    If treeRow IsNot Nothing AndAlso TypeOf treeRow.ProjectNode Is NodeClass.AbstractProjectTreeNode Then
                        Dim selectedNode As NodeClass.AbstractProjectTreeNode = treeRow.ProjectNode
                        If selectedNode.Selected Then m_selectedNodes.Add(selectedNode)
                    End If
                Next
            End Set
        End Property

        ''' <summary>
        ''' Handles what happens when the node selection is changed.
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnSelectionChanged(ByVal e As System.EventArgs)
            ' This flag doubles as a reentry guard: the Clear and SelectedNode calls below raise
            ' selection changes again, and those nested calls do nothing, not even the base
            ' handler; the same holds while a caller keeps IgnoreSelectionChange True.
            If Not _IgnoreSelectionChange Then
                ' Don't trigger selection changes
                ' as we are moving through the stack with node selection changes
                _IgnoreSelectionChange = True
                ' The base handler sees the selection as the user made it, before any correction
                ' below.
                MyBase.OnSelectionChanged(e)
                ' Tells the next left mouse-up in OnMouseUp to keep this selection; OnMouseDown
                ' resets it.
                m_ignoreSelectionChange = True
                ' The tracker is rebuilt from scratch on each change, never patched.
                m_selectedNodes.Clear()

                If SelectedNodes.Count > 1 Then
                    ' The last entry of SelectedNodes decides which type a multi-selection may
                    ' hold.
                    Dim parentRow As ProjectTreeRow = TryCast(SelectedNodes(SelectedNodes.Count - 1), ProjectTreeRow)

                    If parentRow IsNot Nothing Then
                        Dim selectionType As Type = parentRow.ProjectNode.GetType()
                        ' Only these node families may be multi-selected, and every other
                        ' selectable row must then have exactly the same runtime type as the last
                        ' one. Example: a CAD plane row and then a mesh row make the mesh the
                        ' reference; the plane's type differs, so the selection falls back to the
                        ' mesh row alone. A last row of any other family always falls back to
                        ' itself.
                        Dim selectionTypeMatches As Boolean = ((GetType(NodeClass.CADPlaneTreeNode).IsAssignableFrom(selectionType)) Or
                                                              (GetType(NodeClass.MeshProjectTreeNode).IsAssignableFrom(selectionType)) Or
                                                              (GetType(NodeClass.PointAssetTreeNode).IsAssignableFrom(selectionType)) Or
                                                              (GetType(NodeClass.GenericProjectTreeNode(Of Blast)).IsAssignableFrom(selectionType)) Or
                                                              (GetType(NodeClass.GenericProjectTreeNode(Of Ring)).IsAssignableFrom(selectionType)) Or
                                                              (GetType(NodeClass.CADPathTreeNode).IsAssignableFrom(selectionType)))
                        If selectionTypeMatches Then
                            For Each otherrow In SelectedNodes
                                Dim otherTreeRow As ProjectTreeRow = TryCast(otherrow, ProjectTreeRow)
                                ' Rows whose node refuses selection are not compared, so they
                                ' never break a match.
                                If otherTreeRow IsNot Nothing AndAlso otherTreeRow.ProjectNode.AllowSelect AndAlso otherTreeRow.ProjectNode.GetType() <> selectionType Then
                                    selectionTypeMatches = False
                                    Exit For
                                End If
                            Next
                        End If

                        If Not selectionTypeMatches Then
                            ' Clearing and reselecting re-enter this method, which the guard turns
                            ' into no-ops; the loop below then reads the reduced selection.
                            SelectedNodes.Clear()
                            Me.SelectedNode = parentRow
                        End If
                    End If
                End If

                ' Only nodes that allow selection are marked and tracked; any others in
                ' SelectedNodes stay unmarked and are cleared by RefreshSelectionTracker.
                For Each oRow In SelectedNodes
                    Dim otherTreeRow As ProjectTreeRow = TryCast(oRow, ProjectTreeRow)
                    If otherTreeRow IsNot Nothing AndAlso TypeOf otherTreeRow.ProjectNode Is NodeClass.AbstractProjectTreeNode Then
                        Dim otherNode As NodeClass.AbstractProjectTreeNode = otherTreeRow.ProjectNode
                        If otherNode.AllowSelect Then
                            otherNode.Selected = True
                            m_selectedNodes.Add(otherNode)
                        End If
                    End If
                Next

                ' Keep a track of the selected nodes this is done to avoid the recursive selection on nodes
                RefreshSelectionTracker(Nodes)

                ' Dropped last, so every selection change raised by the work above was ignored.
                _IgnoreSelectionChange = False
            End If
        End Sub

        ''' <summary>
        ''' Walks the whole tree depth-first and sets each node's Selected to its membership in
        ''' m_selectedNodes, which clears the flag on nodes selected earlier; every row at every
        ''' level is cast to ProjectTreeRow.
        ''' </summary>
        Private Sub RefreshSelectionTracker(ByVal coll As NodeCollection)
            For Each rRow As ProjectTreeRow In coll
                rRow.ProjectNode.Selected = m_selectedNodes.Contains(rRow.ProjectNode)
                If rRow.Nodes IsNot Nothing Then
                    'Recursive calls
                    RefreshSelectionTracker(rRow.Nodes)
                End If
            Next
        End Sub

#Region "Tree Building"

        ''' <summary>
        ''' Show/hide command for containers
        ''' </summary>
        ''' <param name="containerNode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetShowAll(ByVal containerNode As NodeClass.AbstractProjectTreeNode) As ButtonItem()
            Dim collectionNode As NodeClass.CollectionTreeNode

            ' Only collection nodes that allow a visibility change get Display All and Hide All,
            ' and this works on the right-clicked node, not on the selection.
            If Not TypeOf containerNode Is NodeClass.CollectionTreeNode Then
                Return {}
            End If

            collectionNode = DirectCast(containerNode, NodeClass.CollectionTreeNode)
            If Not collectionNode.AllowSetVisible Then
                Return {}
            End If

            Dim showAllButton As New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Display_All) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_SHOWHIDE,
                .Image = ResourceImages.item_show_16x16
            }

            ' The lambdas capture collectionNode, so each button acts on the node its menu was
            ' built for.
            AddHandler showAllButton.Click, Sub() collectionNode.ShowAllNodes()

            Dim hideAllButton As New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Hide_All) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_SHOWHIDE,
                .Image = ResourceImages.item_hide_16x16
            }

            AddHandler hideAllButton.Click, Sub() collectionNode.HideAllNodes()

            ' Both items share GROUP_SHOWHIDE with GetShowHide's toggle, so OnSubItemsChanged puts
            ' no separator between them.
            Return {showAllButton, hideAllButton}
        End Function

        ''' <summary>
        ''' Show/hide command for individual items
        ''' </summary>
        ''' <param name="containerNodes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetShowHide(ByVal containerNodes() As NodeClass.IVisibleChangeable) As ButtonItem()
            Dim ToggleButton As ContextMenuItem

            If containerNodes.Count = 0 Then 'if there are not items, no button
                Return {}
            End If

            'Create the visible menu item
            ToggleButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Toggle_Visibility) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_SHOWHIDE,
                .Image = ResourceImages.visible_16x16
            }

            ' The handler treats every node alike, hiding all of them when Checked is True and
            ' showing all of them when it is False.
            AddHandler ToggleButton.Click,
                Sub()
                    For Each visibleNode In containerNodes
                        visibleNode.Visible = Not ToggleButton.Checked
                    Next
                End Sub

            ' Starts Checked only when no node is hidden; two visible nodes and one hidden node
            ' leave it unchecked.
            ToggleButton.Checked = (From c In containerNodes Where (Not c.Visible)).Count = 0   'Checked when all are visible
            Return {ToggleButton}
        End Function

        ''' <summary>
        ''' Colour and transparency commands for colourizable items
        ''' </summary>
        ''' <param name="containerNodes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetColourSet(ByVal containerNodes() As NodeClass.IColorizable) As ButtonItem()
            Dim transparencyButton As ContextMenuItem

            If containerNodes.Count = 0 Then
                Return {}
            End If

            ' Create the transparency checkbox
            transparencyButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Toggle_Transparency) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_COLOUR,
                .Image = ResourceImages.transparency_16x16
            }

            ' Only nodes with AllowTransparent are changed. Mesh and plane group collections pass
            ' Checked to their bulk setters; any other node keeps its RGB and gets alpha 255 when
            ' Checked or 72 otherwise. Example: an opaque red node with Checked False becomes
            ' FromArgb(72, red), about 28 percent opaque.
            AddHandler transparencyButton.Click,
                Sub()
                    For Each colourNode In containerNodes
                        If colourNode.AllowTransparent Then
                            If TypeOf colourNode Is NodeClass.MeshGroupCollectionTreeNode Then
                                DirectCast(colourNode, NodeClass.MeshGroupCollectionTreeNode).SetTransparencyOfAllMeshes(transparencyButton.Checked)
                            ElseIf TypeOf colourNode Is NodeClass.PlaneGroupCollectionTreeNode Then
                                DirectCast(colourNode, NodeClass.PlaneGroupCollectionTreeNode).SetTransparencyOfAllPlanes(transparencyButton.Checked)
                            Else
                                colourNode.Color = If(transparencyButton.Checked,
                                                      System.Drawing.Color.FromArgb(255, colourNode.Color),
                                                      System.Drawing.Color.FromArgb(72, colourNode.Color))
                            End If
                        End If
                    Next

                    ' Clear the selection
                    Me.SelectedNodes.Clear()
                End Sub

            ' Starts Checked only when no node is fully opaque; a single node at alpha 255 among
            ' several at 72 leaves it unchecked.
            transparencyButton.Checked = (From c In containerNodes Where c.Color.A = 255).Count = 0

            Dim swatchImage As Bitmap = ResourceImages.color_swatch_16x16

            If TypeOf containerNodes(0) Is NodeClass.CADPathTreeNode Then
                swatchImage = ResourceImages.color_swatch_16x16
            End If

            ' Create the colour button
            Dim swatchButton As New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Change_Colour) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_COLOUR,
                .Image = swatchImage
            }

            ' The dialog opens on the first node's colour. On OK every node takes the picked RGB
            ' but keeps its own alpha, so a node at alpha 72 given blue becomes FromArgb(72,
            ' blue); Cancel changes nothing and keeps the selection.
            AddHandler swatchButton.Click,
                Sub()
                    Dim selectedColor As System.Drawing.Color

                    ' Check if coloursable items
                    If containerNodes.Count = 0 Then Return

                    ' Get the current color in ARGB format
                    selectedColor = containerNodes.First().Color

                    ' The picker button exists only to show its colour dialog and is disposed when
                    ' the Using block ends.
                    Using colourButton As New DevComponents.DotNetBar.ColorPickerButton
                        ' Set the current colours
                        colourButton.SelectedColor = selectedColor

                        ' Show the colour wheel
                        If colourButton.DisplayMoreColorsDialog() = Windows.Forms.DialogResult.OK Then
                            selectedColor = colourButton.SelectedColor

                            ' Set the colour of all the colour items selected
                            For Each itm In containerNodes
                                'Set the selected colours of the items with the original alpha
                                Dim originalAlpha As Color = itm.Color
                                itm.Color = System.Drawing.Color.FromArgb(originalAlpha.A, selectedColor)
                            Next

                            ' Clear the selection
                            Me.SelectedNodes.Clear()
                        End If
                    End Using
                End Sub

            ' The transparency toggle is offered only when at least one node can be transparent;
            ' the colour button is always returned.
            Return If((From c In containerNodes Where c.AllowTransparent).Count > 0,
                      {transparencyButton, swatchButton},
                      {swatchButton})
        End Function

        ''' <summary>
        ''' Show/hide command for meshes
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetMeshSet(ByVal containerNodes() As NodeClass.ISecondaryMeshDisplay, ByVal inGroup As Boolean) As ButtonItem()
            Dim changeVisibilityButton As ContextMenuItem
            Dim changeTransparencyButton As ContextMenuItem
            Dim deleteButton As ContextMenuItem
            Dim colorButton As ContextMenuItem

            ' If there are no containers then we are done
            If containerNodes.Count = 0 Then
                Return {}
            End If

            ' If any of the containers has nothing to display there are no mesh commands
            For Each meshNode In containerNodes
                ' A single display with nothing to show suppresses the whole mesh section, even
                ' within a multi-selection.
                If meshNode.NothingToDisplay Then
                    Return {}
                End If
            Next

            ' Change Visibilty command
            changeVisibilityButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Toggle_Mesh_Visibility) With {
                .GroupName = NodeClass.MeshProjectTreeNode.GROUP_MESHSUB,
                .Image = ResourceImages.visible_16x16
            }

            ' Same rule as GetShowHide but on the secondary mesh display: Checked True hides every
            ' display, False shows them, and Checked starts True only when all are visible.
            AddHandler changeVisibilityButton.Click,
                Sub()
                    For Each mesh In containerNodes
                        mesh.Visible = Not changeVisibilityButton.Checked
                    Next
                End Sub
            changeVisibilityButton.Checked = (From c In containerNodes Where (Not c.Visible)).Count = 0

            changeTransparencyButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Toggle_Mesh_Transparency) With {
                .GroupName = NodeClass.MeshProjectTreeNode.GROUP_MESHSUB,
                .Image = ResourceImages.transparency_16x16
            }

            ' Same alpha rule as GetColourSet, 255 when Checked and 72 otherwise, applied to mesh
            ' displays with AllowTransparent; there is no group-collection branch here.
            AddHandler changeTransparencyButton.Click,
                Sub()
                    For Each mesh In containerNodes
                        If mesh.AllowTransparent Then
                            mesh.Color = If(changeTransparencyButton.Checked,
                                            System.Drawing.Color.FromArgb(255, mesh.Color),
                                            System.Drawing.Color.FromArgb(72, mesh.Color))
                        End If
                    Next

                    ' Clear the selection
                    Me.SelectedNodes.Clear()
                End Sub
            changeTransparencyButton.Checked = (From c In containerNodes Where (c.Color.A = 255)).Count = 0

            ' Delete command
            deleteButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Delete_Mesh) With {
                .GroupName = NodeClass.MeshProjectTreeNode.GROUP_MESHSUB,
                .Image = ResourceImages.delete_16x16.GetMenuImage(Not ReadOnlyMode)
            }

            ' The prompt uses the plural text for more than one display, and with OKCancel and
            ' Button2 as default, pressing Enter cancels.
            AddHandler deleteButton.Click,
                Sub()
                    Dim warningStr As String = ResourceStrings.str_Are_you_sure_you_want_to_delete_the1

                    If containerNodes.Count > 1 Then
                        warningStr = ResourceStrings.str_Are_you_sure_you_want_to_delete_the
                    End If

                    If MessageBox.Show(warningStr, ResourceStrings.str_Delete_entities, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                        Return
                    End If

                    ' Delete mesh from view
                    For Each mesh In containerNodes
                        mesh.DeleteMesh()
                        mesh.ToString()
                    Next
                End Sub
            ' Enabled when any display allows deletion and the tree is not read-only.
            deleteButton.Enabled = (From c In containerNodes Where (
                   (c.AllowDelete) AndAlso (
                   Not ReadOnlyMode))).Count > 0

            ' OnHandlePopup passes True and OnHandleMeshGroupPopup passes False, so only the
            ' single-node menu gets a mesh colour entry.
            If inGroup Then
                ' Add the change colour
                Dim colourImage As Bitmap = ResourceImages.color_swatch_16x16
                colorButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Change_Mesh_Colour) With {
                    .GroupName = NodeClass.MeshProjectTreeNode.GROUP_MESHSUB,
                    .Image = colourImage
                }

                ' Same picker flow as GetColourSet's swatch: it starts from the first display's
                ' colour and on OK gives each display the picked RGB with its own alpha.
                AddHandler colorButton.Click,
                    Sub()
                        Dim selectedColor As System.Drawing.Color

                        ' Check if coloursable items
                        If containerNodes.Count = 0 Then Return

                        ' Get the current color in ARGB format
                        selectedColor = containerNodes.First().Color

                        Using colourButton As New DevComponents.DotNetBar.ColorPickerButton
                            ' Set the current colours
                            colourButton.SelectedColor = selectedColor

                            ' Show the colour wheel
                            If colourButton.DisplayMoreColorsDialog() = Windows.Forms.DialogResult.OK Then
                                selectedColor = colourButton.SelectedColor

                                ' Set the colour of all the colour items selected
                                For Each itm In containerNodes
                                    'Set the selected colours of the items with the original alpha
                                    Dim originalAlpha As Color = itm.Color
                                    itm.Color = System.Drawing.Color.FromArgb(originalAlpha.A, selectedColor)
                                Next

                                ' Clear the selection
                                Me.SelectedNodes.Clear()
                            End If
                        End Using
                    End Sub

                ' Every item here shares GROUP_MESHSUB, so in the single-node menu no separator
                ' falls between visibility, transparency, colour and delete.
                Return If((From c In containerNodes Where c.AllowTransparent).Count > 0,
                          {changeVisibilityButton, changeTransparencyButton, colorButton, deleteButton},
                          {changeVisibilityButton, colorButton, deleteButton})
            Else
                Return If((From c In containerNodes Where c.AllowTransparent).Count > 0,
                          {changeVisibilityButton, changeTransparencyButton, deleteButton},
                          {changeVisibilityButton, deleteButton})
            End If
        End Function

        ''' <summary>
        ''' Mesh assignment
        ''' </summary>
        ''' <param name="containerNodes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetMeshGroupSet(ByVal containerNodes() As NodeClass.IClassifyMesh) As ButtonItem()
            Dim meshTypeButton As ContextMenuItem
            Dim menuVoid As ContextMenuItem
            Dim menuOreContacts As ContextMenuItem
            Dim menuMeshGroup As ContextMenuItem
            Dim menuUnspecified As ContextMenuItem

            If containerNodes.Count = 0 Then
                Return {}
            End If

            'Create our master mesh assignment button
            meshTypeButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Mesh_Type) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_COLOUR,
                .Image = ResourceImages.mesh_category_16x16.GetMenuImage(Not ReadOnlyMode),
                .Enabled = Not ReadOnlyMode
            }

            ' With several nodes the header text is replaced by str_Assign_meshes formatted with
            ' the node count.
            If containerNodes.Count > 1 Then
                meshTypeButton.Text = String.Format(ResourceStrings.str_Assign_meshes, containerNodes.Count().ToString())
            End If

            ' Mesh type commands
            menuVoid = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Void) With {
                .OptionGroup = NodeClass.MeshProjectTreeNode.GROUP_MESHTYPE_OPTION,
                .Enabled = Not ReadOnlyMode,
                .Image = GetMenuImage(Nothing, Not ReadOnlyMode)
            }
            ' The void, ore contact and stope limit items share one option group; each handler
            ' sets its own type on every node when its item is Checked and Unspecified otherwise.
            AddHandler menuVoid.Click,
                Sub()
                    For Each mesh In containerNodes
                        mesh.MeshType = If(menuVoid.Checked,
                                           NodeClass.MeshProjectTreeNode.MeshTypeValues.Voids,
                                           NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified)
                    Next
                End Sub

            menuOreContacts = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Ore_Contacts_or_Stope_Shapes) With {
                .OptionGroup = NodeClass.MeshProjectTreeNode.GROUP_MESHTYPE_OPTION,
                .Enabled = Not ReadOnlyMode,
                .Image = GetMenuImage(Nothing, Not ReadOnlyMode)
            }
            AddHandler menuOreContacts.Click,
                Sub()
                    For Each mesh In containerNodes
                        mesh.MeshType = If(menuOreContacts.Checked,
                                           NodeClass.MeshProjectTreeNode.MeshTypeValues.OreContacts,
                                           NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified)
                    Next
                End Sub

            menuMeshGroup = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Stope_Limits) With {
                .OptionGroup = NodeClass.MeshProjectTreeNode.GROUP_MESHTYPE_OPTION,
                .Enabled = Not ReadOnlyMode,
                .Image = GetMenuImage(Nothing, Not ReadOnlyMode)
            }
            AddHandler menuMeshGroup.Click,
                Sub()
                    For Each mesh In containerNodes
                        mesh.MeshType = If(menuMeshGroup.Checked,
                                           NodeClass.MeshProjectTreeNode.MeshTypeValues.StopeOutlines,
                                           NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified)
                    Next
                End Sub

            menuUnspecified = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_None) With {
                .GroupName = NodeClass.MeshProjectTreeNode.GROUP_MESHTYPE,
                .OptionGroup = NodeClass.MeshProjectTreeNode.GROUP_MESHTYPE_OPTION,
                .Enabled = Not ReadOnlyMode,
                .Image = GetMenuImage(Nothing, Not ReadOnlyMode)
            }

            ' None starts a group of its own and always sets Unspecified, whatever its Checked
            ' state.
            With menuUnspecified
                ' Define the start of the group
                .BeginGroup = True
                .GroupName = NodeClass.MeshProjectTreeNode.GROUP_MESHTYPE
                AddHandler .Click,
                    Sub()
                        For Each mesh In containerNodes
                            mesh.MeshType = NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified
                        Next
                    End Sub
            End With

            ' Check the type shared by all the meshes
            Select Case containerNodes(0).MeshType
                ' An item is pre-checked only when every node shares the first node's type; a mix
                ' such as Voids, Voids, OreContacts checks none.
                Case NodeClass.MeshProjectTreeNode.MeshTypeValues.OreContacts
                    If (From c In containerNodes Where (c.MeshType = NodeClass.MeshProjectTreeNode.MeshTypeValues.OreContacts)).Count = containerNodes.Count Then
                        menuOreContacts.Checked = True
                    End If

                Case NodeClass.MeshProjectTreeNode.MeshTypeValues.StopeOutlines
                    If (From c In containerNodes Where (c.MeshType = NodeClass.MeshProjectTreeNode.MeshTypeValues.StopeOutlines)).Count = containerNodes.Count Then
                        menuMeshGroup.Checked = True
                    End If

                Case NodeClass.MeshProjectTreeNode.MeshTypeValues.Voids
                    If (From c In containerNodes Where (c.MeshType = NodeClass.MeshProjectTreeNode.MeshTypeValues.Voids)).Count = containerNodes.Count Then
                        menuVoid.Checked = True
                    End If

                Case NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified
                    If (From c In containerNodes Where (c.MeshType = NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified)).Count = containerNodes.Count Then
                        menuUnspecified.Checked = True
                    End If

            End Select

            ' Add all the child menu items
            meshTypeButton.SubItems.AddRange(
                {
                    menuVoid,
                    menuMeshGroup,
                    menuOreContacts,
                    menuUnspecified
                })

            ' Return the toptions
            Return {meshTypeButton}
        End Function

        ''' <summary>
        ''' Rename action
        ''' </summary>
        ''' <param name="container"></param>
        ''' <param name="parentNode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetRename(ByVal container As DevComponents.AdvTree.Node, ByVal parentNode As NodeClass.AbstractProjectTreeNode) As ButtonItem()
            Dim renameButton As ContextMenuItem

            ' The test is on the right-clicked node, not on the selection, and nodes without
            ' IRenameable get no entry.
            If TypeOf parentNode IsNot NodeClass.IRenameable Then Return {}

            ' Set up Rename action node command. The read-only setting alone decides whether it is
            ' enabled; the node's AllowRename does not change it.
            renameButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Rename) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_COLOUR,
                .Image = ResourceImages.rename_16x16.GetMenuImage(Not ReadOnlyMode),
                .Enabled = Not ReadOnlyMode
            }

            With renameButton
                .BeginGroup = True
                .Image = ResourceImages.rename_16x16.GetMenuImage(Not ReadOnlyMode)
            End With

            ' BeginEdit opens the in-place editor on the clicked row; the typed text then reaches
            ' the node through Rename_AfterCellEdit.
            AddHandler renameButton.Click, Sub() container.BeginEdit()

            Return {renameButton}
        End Function

        ''' <summary>
        ''' Delete
        ''' </summary>
        ''' <param name="containerNodes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetDelete(ByVal containerNodes() As NodeClass.IDeleteable) As ButtonItem()
            Dim deleteButton As ContextMenuItem

            ' If there are no containers then we are done
            If containerNodes.Count = 0 Then
                Return {}
            End If

            ' Set up the delete command
            deleteButton = New ContextMenuItem(Me.ContextMenuBar, ResourceStrings.str_Delete) With {
                .GroupName = NodeClass.CollectionTreeNode.GROUP_DELETE,
                .Image = ResourceImages.delete_16x16.GetMenuImage(Not ReadOnlyMode)
            }

            ' A separator is always drawn above Delete, in either popup.
            deleteButton.BeginGroup = True

            ' Use the delete all text if more than 1 item can be deleted
            If containerNodes.Count > 1 Then
                deleteButton.Text = ResourceStrings.str_Delete_All
            End If

            AddHandler deleteButton.Click,
                Sub()
                    'Use this flag to bypass the deletion confirmation if we are deleting only one item
                    Dim isSilent As Boolean = True

                    'Check if multiple items are being deleted, then confirm
                    If containerNodes.Count > 1 Then
                        If MessageBox.Show(ResourceStrings.str_Are_you_sure_you_want_to_delete_the, ResourceStrings.str_Delete_entities, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                            Return   'if no then exit
                        End If

                        isSilent = False
                    End If

                    'Delete only those items that will allow the delete
                    For Each deleteableNode In containerNodes
                        ' Nodes refusing deletion are skipped while the rest go. A single node is
                        ' deleted with isSilent True and no prompt here; several are confirmed
                        ' once, with Cancel as default, and then get False.
                        If deleteableNode.AllowDelete Then
                            deleteableNode.Delete(isSilent)
                        End If
                    Next
                End Sub

            ' Enabled when any node allows deletion and the tree is not read-only; with two nodes
            ' of which one allows it, the item is enabled and a click deletes only that one.
            deleteButton.Enabled = (From c In containerNodes Where (
                                   c.AllowDelete AndAlso Not ReadOnlyMode)).Count > 0
            Return {deleteButton}
        End Function

        ''' <summary>
        ''' Actions
        ''' </summary>
        ''' <param name="containerNodes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetActions(ByVal containerNodes() As NodeClass.ISupportsActions) As ButtonItem()
            Dim menus As List(Of ButtonItem)
            Dim menuDescriptions As List(Of String)
            Dim menuMapping As Dictionary(Of String, ButtonItem)
            Dim actions As List(Of NodeClass.ISupportsActions.Action)

            ' Base case
            If containerNodes.Count = 0 Then Return {}

            ' Get a list of menus to construct
            menus = New List(Of ButtonItem)
            ' menuDescriptions records descriptions seen so far, and menuMapping gets a parent
            ' item for each description that occurs at least twice.
            menuDescriptions = New List(Of String)
            menuMapping = New Dictionary(Of String, ButtonItem)

            ' Extract the actions from the first container node
            actions = containerNodes(0).Actions.ToList()

            ' Meshes of different types can not be grouped together
            If (From c In containerNodes Where TypeOf c Is NodeClass.MeshProjectTreeNode).Count = containerNodes.Count Then
                ' Reached only when every node is a MeshProjectTreeNode; the first node's mesh
                ' type is the reference.
                Dim meshType As NodeClass.MeshProjectTreeNode.MeshTypeValues = DirectCast(containerNodes.First(), NodeClass.MeshProjectTreeNode).MeshType

                If containerNodes.Where(Function(c) DirectCast(c, NodeClass.MeshProjectTreeNode).MeshType = meshType).Count <> containerNodes.Count Then
                    ' A mix of mesh types drops the GROUP_MESHES_COMMAND action, while identical
                    ' types keep it; all other actions come from the first node only and are
                    ' offered for every node.
                    actions.Remove((From a In actions Where a.Command = NodeClass.MeshProjectTreeNode.GROUP_MESHES_COMMAND).ElementAtOrDefault(0))
                End If
            End If

            ' Construct menu descriptions list
            For Each action In actions
                ' A description becomes a submenu on its second occurrence. Example: actions
                ' described Export, Export and Edit create one Export parent; both Export actions
                ' then go under it and Edit stays at top level.
                If menuDescriptions.Contains(action.Description) AndAlso Not menuMapping.ContainsKey(action.Description) Then
                    Dim descriptionItem As New ContextMenuItem(Me.ContextMenuBar, action.Description)
                    menuMapping.Add(action.Description, descriptionItem)
                Else
                    menuDescriptions.Add(action.Description)
                End If
            Next

            ' Construct actions
            For Each action In actions
                Dim actionNodes As List(Of NodeClass.AbstractProjectTreeNode)
                Dim command As String
                Dim menuItem As ContextMenuItem
                Dim menuButton As ButtonItem
                Dim nextSibling As ContextMenuItem

                ' Single node actions are left out when several nodes are selected
                If Not action.AllowMultiple And containerNodes.Count > 1 Then Continue For

                ' Construct the context menu items
                menuItem = New ContextMenuItem(Me.ContextMenuBar, action.Command) With {
                    .Image = action.Image,
                    .Checked = action.Checked,
                    .Enabled = action.Enabled
                }
                ' The command text is both the item's caption and the value sent with
                ' NodeActionInvoked.
                command = action.Command

                ' Each item gets its own node list, captured with command by the click handler;
                ' each entry came from a row's ProjectNode through GetAll, so the cast holds.
                actionNodes = New List(Of NodeClass.AbstractProjectTreeNode)
                For Each actionNode In containerNodes
                    actionNodes.Add(DirectCast(actionNode, NodeClass.AbstractProjectTreeNode))
                Next

                AddHandler menuItem.Click,
                    Sub()
                        RaiseEvent NodeActionInvoked(Me, New ProjectTreeNodeEventArgs(actionNodes.ToArray(), command))
                    End Sub

                If Not String.IsNullOrEmpty(action.GroupName) Then
                    menuItem.GroupName = action.GroupName
                End If

                ' Items whose description has a parent go into its submenu; the parent joins menus
                ' once, at the position of its first child.
                If menuMapping.ContainsKey(action.Description) Then
                    menuButton = menuMapping(action.Description)

                    ' Set up the grouping
                    If Not String.IsNullOrEmpty(action.GroupName) Then
                        menuItem.GroupName = action.GroupName
                    End If

                    ' Within a submenu, a GroupName different from the previous child's starts a
                    ' separator.
                    If menuButton.SubItems.Count > 0 Then
                        ' Compare the last child of the button to hook on to.
                        nextSibling = TryCast(menuButton.SubItems(menuButton.SubItems.Count - 1), ContextMenuItem)

                        ' If the groups differ put a line between them
                        If nextSibling IsNot Nothing AndAlso Not String.Equals(nextSibling.GroupName, menuItem.GroupName) Then
                            menuItem.BeginGroup = True
                        End If
                    End If

                    menuButton.SubItems.Add(menuItem)

                    If Not menus.Contains(menuButton) Then
                        menus.Add(menuButton)
                    End If
                Else
                    ' Actions with a description seen only once stay at top level, in action
                    ' order.
                    menus.Add(menuItem)
                End If
            Next

            ' Update the begin group flag for the last level buttons from each group
            Dim currentGroupName = String.Empty
            ' Top-level items get a separator wherever GroupName changes, compared
            ' case-insensitively and starting from an empty name.
            For Each lastLevelButton As ContextMenuItem In menus
                If String.Compare(currentGroupName, lastLevelButton.GroupName, True) <> 0 Then
                    lastLevelButton.BeginGroup = True
                    currentGroupName = lastLevelButton.GroupName
                End If

                If lastLevelButton.SubItems.Count > 0 Then
                    ' Stays True only if every child is disabled, in which case the parent item is
                    ' disabled as well.
                    Dim lastLevelChild As Boolean = True

                    For Each item As ContextMenuItem In lastLevelButton.SubItems
                        If item.Enabled Then
                            lastLevelChild = False
                            Exit For
                        End If
                    Next

                    ' If all of the sub items are disabled then
                    ' disable the parent too
                    If lastLevelChild Then lastLevelButton.Enabled = False
                End If
            Next

            Return menus.ToArray()
        End Function

#End Region

        Private Sub OnAfterNodeExpand(ByVal sender As Object, ByVal e As AdvTreeNodeEventArgs)
            Dim pr As ProjectTreeRow

            ' The row's state is copied into its node after both expand and collapse, so the node
            ' always ends with the row's Expanded value.
            pr = TryCast(e.Node, ProjectTreeRow)

            If pr IsNot Nothing Then
                pr.ProjectNode.Expanded = pr.Expanded
            End If
            Invalidate()
        End Sub

        Private Sub OnAfterNodeCollapse(ByVal sender As Object, ByVal e As AdvTreeNodeEventArgs)
            Dim pr As ProjectTreeRow

            pr = TryCast(e.Node, ProjectTreeRow)

            If pr IsNot Nothing Then
                pr.ProjectNode.Expanded = pr.Expanded
            End If
            ' Repainted whether or not the row is a ProjectTreeRow.
            Invalidate()
        End Sub

        ''' <summary>
        ''' Builds the context menu for a single selected node
        ''' </summary>
        ''' <param name="mousePosition"></param>
        ''' <remarks></remarks>
        Private Function OnHandlePopup(ByVal mousePosition As ProjectTreeRow) As ButtonItem
            Dim contextPopup As ButtonItem

            If mousePosition Is Nothing Then
                Return Nothing
            End If

            ' Create the base node for the Context menu
            contextPopup = New ButtonItem(ResourceStrings.strContextMenuTitle)

            ' Add the context menu setup
            contextPopup.PopupFont = Me.ContextMenuBar.Font

            ' Attached before any section is added, so OnSubItemsChanged can put a separator
            ' wherever GroupName changes between neighbours; the multi-selection popup has no such
            ' handler.
            AddHandler contextPopup.SubItemsChanged, AddressOf OnSubItemsChanged

            ' Sections follow a fixed order: show and hide all for the clicked node, then
            ' visibility, colour, mesh display, rename, mesh type, delete and actions for the
            ' selected nodes that implement each interface. Builders return empty arrays when
            ' nothing applies, so sections simply drop out.
            contextPopup.SubItems.AddRange(GetShowAll(mousePosition.ProjectNode))
            contextPopup.SubItems.AddRange(GetShowHide(GetAll(Of NodeClass.IVisibleChangeable)()))
            contextPopup.SubItems.AddRange(GetColourSet(GetAll(Of NodeClass.IColorizable)()))

            ' Add the meshes for display and rename
            contextPopup.SubItems.AddRange(GetMeshSet(GetAll(Of NodeClass.ISecondaryMeshDisplay)(), True))
            If AllowRename Then
                contextPopup.SubItems.AddRange(GetRename(mousePosition, mousePosition.ProjectNode))
            End If

            'Mesh information
            If AllowMeshAssignment Then
                contextPopup.SubItems.AddRange(GetMeshGroupSet(GetAll(Of NodeClass.IClassifyMesh)()))
            End If

            contextPopup.SubItems.AddRange(GetDelete(GetAll(Of NodeClass.IDeleteable)()))

            If AllowActions Then
                contextPopup.SubItems.AddRange(GetActions(GetAll(Of NodeClass.ISupportsActions)()))
            End If

            ' Handlers receive the clicked node, the finished popup and the menu bar.
            RaiseEvent BeforeContextPopup(Me, New ProjectTreeBeforeContextPopupEventArgs(mousePosition.ProjectNode, contextPopup, Me.ContextMenuBar))

            ' Return the menu
            Return contextPopup
        End Function

        ''' <summary>
        ''' Get the items of the provided type.
        ''' </summary>
        ''' <typeparam name="T"></typeparam>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetAll(Of T As Class)() As T()
            Dim list = New List(Of T)

            ' The result follows SelectedNodes order and is empty when no selectable row holds a
            ' T; rows whose node refuses selection are left out.
            For Each oRow In SelectedNodes
                Dim tRow As ProjectTreeRow = TryCast(oRow, ProjectTreeRow)

                ' Pass on if the object is not of the specified type
                If tRow IsNot Nothing AndAlso tRow.ProjectNode.AllowSelect Then
                    Dim tNode = TryCast(tRow.ProjectNode, T)
                    If tNode IsNot Nothing Then list.Add(tNode)
                End If
            Next

            Return list.ToArray()
        End Function

        ''' <summary>
        ''' Special popup for multiple selected nodes
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function OnHandleMeshGroupPopup() As ButtonItem
            ' Header for the multi-selection menu; the label below shows the count of selected
            ' rows through str_Selected.
            Dim selectedItemsLabel = New ButtonItem(ResourceStrings.strContextMenuTitle)

            ' Selected items message
            Dim selectedItemsTitle As New LabelItem(String.Empty, String.Format(ResourceStrings.str_Selected, SelectedNodes.Count.ToString)) With {
                .Stretch = True,
                .ForeColor = Color.FromArgb(255, 0, 21, 110),
                .BackColor = SystemColors.ControlLight,
                .PaddingLeft = 10,
                .BorderType = eBorderType.SingleLine,
                .BorderSide = eBorderSide.Bottom
            }

            'Add the sub-menu
            selectedItemsLabel.SubItems.Add(selectedItemsTitle)

            'Show/Hide
            selectedItemsLabel.SubItems.AddRange(GetShowHide(GetAll(Of NodeClass.IVisibleChangeable)()))

            'Colourise
            Dim colourItems = GetColourSet(GetAll(Of NodeClass.IColorizable)())
            ' With no SubItemsChanged handler on this popup, the separator before the colour
            ' section is set here by hand.
            If colourItems.Count > 0 Then colourItems(0).BeginGroup = True
            selectedItemsLabel.SubItems.AddRange(colourItems)

            selectedItemsLabel.SubItems.AddRange(GetMeshSet(GetAll(Of NodeClass.ISecondaryMeshDisplay)(), False))
            ' Mesh type assignment here works on MeshProjectTreeNode selections, where the
            ' single-node menu uses IClassifyMesh.
            If AllowMeshAssignment Then selectedItemsLabel.SubItems.AddRange(GetMeshGroupSet(GetAll(Of NodeClass.MeshProjectTreeNode)()))
            selectedItemsLabel.SubItems.AddRange(GetDelete(GetAll(Of NodeClass.IDeleteable)()))
            ' Actions are added here without checking AllowActions, and neither show and hide all
            ' nor rename appears in this menu.
            selectedItemsLabel.SubItems.AddRange(GetActions(GetAll(Of NodeClass.ISupportsActions)()))

            ' Return the toptions
            Return selectedItemsLabel
        End Function

        Private Sub OnSubItemsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
            Dim lkTemplateBtn As ButtonItem
            Dim contextMenuItem As ContextMenuItem
            Dim newItem As ContextMenuItem
            Dim addedButton As ButtonItem

            ' Only additions are handled; removals and refreshes are ignored.
            If e.Action = System.ComponentModel.CollectionChangeAction.Add Then
                lkTemplateBtn = CType(sender, ButtonItem)

                contextMenuItem = TryCast(e.Element, ContextMenuItem)

                ' A count above one means an item precedes the one just added, at index Count - 2;
                ' the first item never gets a separator.
                If contextMenuItem IsNot Nothing AndAlso lkTemplateBtn.SubItems.Count > 1 Then
                    ' if the grouping of the previous item does not match
                    ' the group of the current item, begin a new group
                    newItem = TryCast(lkTemplateBtn.SubItems(lkTemplateBtn.SubItems.Count - 2), ContextMenuItem)
                    If newItem IsNot Nothing AndAlso Not String.Equals(newItem.GroupName, contextMenuItem.GroupName) Then
                        contextMenuItem.BeginGroup = True
                    End If
                Else
                    ' Apply the menu style to the added item and its children
                    addedButton = TryCast(e.Element, ButtonItem)
                    ' Reached when the element is not a ContextMenuItem or is the first item; a
                    ' ButtonItem with children then takes the menu bar's style, as do its direct
                    ' labels, buttons and galleries.
                    If addedButton IsNot Nothing AndAlso addedButton.SubItems.Count > 0 Then
                        ApplyMenuStyle(addedButton)

                        For Each subItem As BaseItem In addedButton.SubItems
                            If TypeOf subItem Is LabelItem Then
                                ApplyMenuStyle(DirectCast(subItem, LabelItem))
                            ElseIf TypeOf subItem Is ButtonItem Then
                                ApplyMenuStyle(DirectCast(subItem, ButtonItem))
                            ElseIf TypeOf subItem Is GalleryContainer Then
                                ApplyMenuStyle(DirectCast(subItem, GalleryContainer))
                            End If
                        Next
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Labels take the bar's style and item text colour, but no hot text colour.
        ''' </summary>
        Private Sub ApplyMenuStyle(ByVal label As LabelItem)
            label.Style = Me.ContextMenuBar.Style
            label.ForeColor = Me.ContextMenuBar.ColorScheme.ItemText
        End Sub

        ''' <summary>
        ''' Styles each gallery button and, one level below it, its buttons and any ItemContainer
        ''' holding exactly one label.
        ''' </summary>
        Private Sub ApplyMenuStyle(ByVal gallery As GalleryContainer)
            For Each galleryItem In gallery.SubItems
                If TypeOf galleryItem Is ButtonItem Then
                    Dim galleryButton As ButtonItem = DirectCast(galleryItem, ButtonItem)
                    ApplyMenuStyle(galleryButton)

                    For Each subItem In galleryButton.SubItems
                        If TypeOf subItem Is ItemContainer Then
                            Dim container As ItemContainer = DirectCast(subItem, ItemContainer)
                            If container.SubItems.Count = 1 Then
                                Dim containerLabel As LabelItem = TryCast(container.SubItems(0), LabelItem)
                                If containerLabel IsNot Nothing Then
                                    ApplyMenuStyle(containerLabel)
                                End If
                            End If
                        ElseIf TypeOf subItem Is ButtonItem Then
                            ApplyMenuStyle(DirectCast(subItem, ButtonItem))
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Buttons also take the hot text colour, which labels do not.
        ''' </summary>
        Private Sub ApplyMenuStyle(ByVal button As ButtonItem)
            button.Style = Me.ContextMenuBar.Style
            button.ForeColor = Me.ContextMenuBar.ColorScheme.ItemText
            button.HotForeColor = Me.ContextMenuBar.ColorScheme.ItemHotText
        End Sub

        ''' <summary>
        ''' Draws the colour glyph in the bottom left corner of the node
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub DrawColorGlyph(ByVal sender As Object, ByVal e As NodeCellRendererEventArgs)
            Dim glyphCell As ColorGlyphAndActiveCell
            Dim g As Graphics
            Dim oldSmoothingMode As System.Drawing.Drawing2D.SmoothingMode
            Dim bounds As Rectangle
            Dim linePen As Pen

            glyphCell = TryCast(e.Cell, ColorGlyphAndActiveCell)
            ' Only ColorGlyphAndActiveCell cells with drawing enabled and a colour other than
            ' FromArgb(0, 0, 0, 0) get a glyph; all others are left as the base renderer drew
            ' them.
            If glyphCell IsNot Nothing AndAlso glyphCell.IsDrawEnable AndAlso glyphCell.GlyphColor <> Color.FromArgb(0, 0, 0, 0) Then
                g = e.Graphics
                oldSmoothingMode = g.SmoothingMode

                ' Antialiasing is off so the one-pixel lines fall on whole pixels, and the earlier
                ' mode is restored at the end for the rest of the drawing.
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
                ' The glyph is placed in the row's bounds, taken from the cell's parent, not in
                ' the cell's own bounds.
                bounds = e.Cell.Parent.Bounds
                linePen = Pens.DarkGray

                ' With GlyphSize 4 the four lines frame a square: bottom at y = Bottom - 2 and top
                ' at Bottom - 7 across x = Left + 1 to Left + 4, left at x = Left and right at
                ' Left + 5 across y = Bottom - 6 to Bottom - 3. Each line stops one pixel short,
                ' so the corners stay open.
                g.DrawSafeLine(linePen, bounds.Left + 1, bounds.Bottom - 2, bounds.Left + GlyphSize, bounds.Bottom - 2)
                g.DrawSafeLine(linePen, bounds.Left, bounds.Bottom - 3, bounds.Left, bounds.Bottom - 2 - GlyphSize)
                g.DrawSafeLine(linePen, bounds.Left + 1 + GlyphSize, bounds.Bottom - 3, bounds.Left + 1 + GlyphSize, bounds.Bottom - 2 - GlyphSize)
                g.DrawSafeLine(linePen, bounds.Left + 1, bounds.Bottom - 3 - GlyphSize, bounds.Left + GlyphSize, bounds.Bottom - 3 - GlyphSize)

                Using glyphBrush As New SolidBrush(glyphCell.GlyphColor)
                    ' The fill covers x = Left + 1 to Left + 4 and y = Bottom - 6 to Bottom - 3,
                    ' exactly the inside of that frame.
                    g.FillRectangle(glyphBrush, bounds.X + 1, bounds.Bottom - GlyphSize - 2, GlyphSize, GlyphSize)
                End Using

                g.SmoothingMode = oldSmoothingMode
            End If
        End Sub

#End Region
    End Class
End Namespace
