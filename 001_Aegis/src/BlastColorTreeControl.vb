' Shows a scenario as a tree: a root row for the scenario, then one row per blast (editable name,
' colour picker, visibility check box, index) and one row per ring set, and turns user gestures on
' those rows into request events for the host. Blast rows raise their own events from cell edits,
' check boxes and a context menu, and the control re-raises each one with itself as sender. The
' host applies the change to the blast, and the row catches up through that blast's
' PropertyChanged. Initialize must run with a scenario before any rows exist, and any change to
' the bound Blasts collection rebuilds the whole tree. The selection is kept as a blast and
' published as an index through PropertyChanged so a form can bind to it.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports System.Runtime.CompilerServices
Imports CalteNor

''' <summary>
''' The control implements INotifyPropertyChanged so SelectedIndex and SelectedChargesAvailable can
''' be bound, and so each blast row can follow SelectedChargesAvailable.
''' </summary>
Public Class BlastColorTreeControl
    Implements INotifyPropertyChanged

#Region "Nested types"

#Region "Data node classes"
    Partial Private Class ScenarioNode
        Inherits Node

        ''' <summary>
        ''' The node's first cell, which the base constructor fills with the scenario's ID.
        ''' </summary>
        Protected ScenarioCell As Cell

        ''' <summary>
        ''' The root row is labelled with the scenario ID and cannot be edited in place.
        ''' </summary>
        Public Sub New(scenario As Scenario)
            MyBase.New(scenario.ID)
            ScenarioCell = Cells(0)
            Editable = False
        End Sub
    End Class

    Partial Private Class RingSetNode
        Inherits Node

        ''' <summary>
        ''' The node's first cell, which holds the ring set's ID as filled in by the base
        ''' constructor.
        ''' </summary>
        Protected RingSetCell As Cell

        ''' <summary>
        ''' Shadows the base DoubleClick so listeners get the ring set in the arguments;
        ''' BuildRingsets wires it to ringsetNode_DoubleClick, which asks the host to make that ring
        ''' set active.
        ''' </summary>
        Public Shadows event DoubleClick As RingsetChangeEventHandler

        Public ReadOnly Property RingSet As RingSet

        ''' <summary>A ring set's node; only the active ring set's node is enabled.</summary>
        Public Sub New(ringSet As RingSet, isActive As Boolean)
            MyBase.New(ringSet.ID)
            Me.RingSet = ringSet
            RingSetCell = Cells(0)
            Editable = False
            ' Enabled marks the active ring set; the ActiveRingSet setter later recomputes this
            ' flag on every ring set node.
            Enabled = isActive
        End Sub

        ''' <summary>
        ''' The base handler runs first so the tree's own double-click handling is kept, and then
        ''' the shadowed event carries this node's ring set.
        ''' </summary>
        Protected Overrides Sub OnNodeDoubleClick(e As EventArgs)
            MyBase.OnNodeDoubleClick(e)
            RaiseEvent DoubleClick(Me, New RingsetChangeEventArgs(RingSet))
        End Sub

        Public Delegate Sub RingsetChangeEventHandler(sender As Object, e As RingsetChangeEventArgs)
    End Class

    Partial Private Class BlastNode
        Inherits Node

        ''' <summary>
        ''' Cell references are kept so later updates can reach each cell directly instead of by
        ''' position.
        ''' </summary>
        Protected BlastCell As Cell
        Protected BlastNameCell As BlastNameCell
        Protected BlastColorCell As BlastColorCell
        Protected BlastVisibleCell As Cell
        Protected PopupMenuItem As TreeNodeMenuPopup

        Private _blast As Blast

        ''' <summary>
        ''' Every event only carries the blast (plus a colour or name) and leaves the blast itself
        ''' unchanged; the tree re-raises them and the host decides what to do.
        ''' </summary>
        Public event ColorChanged As ColorChangeEventHandler
        Public event AssignRequested As AssignRequestedEventHandler
        Public event RemoveRequested As RemoveRequestedEventHandler
        Public event ShowRequested As ShowRequestedEventHandler
        Public event HideRequested As HideRequestedEventHandler
        Public event HideOthersRequested As HideOthersRequestedEventHandler
        Public event MergeRequested As MergeRequestedEventHandler
        Public event NameChanged As NameChangedEventHandler
        Public event ClearRequested As ClearRequestedEventHandler

        Public ReadOnly Property Blast As Blast
            Get
                Return _blast
            End Get
        End Property

        ''' <summary>
        ''' A blast's row: its name (editable), colour, visibility and index, and its context menu,
        ''' whose Assign item follows the tree's SelectedChargesAvailable.
        ''' </summary>
        Public Sub New(blast As Blast, owner As BlastColorTreeControl)
            _blast = blast
            ' Clears the cell the base constructor created, so the four cells added below line up
            ' with the columns from BuildColumns, in the same order: name, colour, visibility,
            ' index.
            Cells.Clear()
            BlastNameCell = New BlastNameCell(blast.Id)
            BlastColorCell = New BlastColorCell(blast.Color)
            BlastVisibleCell = New Cell(String.Empty) With {.CheckBoxVisible = True, .Checked = blast.Visible}
            ' The index is shown as text, fixed when the row is built, and cannot be edited.
            BlastCell = New Cell(blast.Index.ToString()) With {.Editable = False}
            Cells.AddRange({BlastNameCell, BlastColorCell, BlastVisibleCell, BlastCell})
            ' User edits go out as requests; changes made to the blast itself come back through
            ' Blast_PropertyChanged to refresh the cells.
            AddHandler BlastNameCell.TextChanged, AddressOf blastNameCell_TextChanged
            AddHandler BlastColorCell.SelectedColorChanged, AddressOf BlastColorCell_SelectedColorChanged
            AddHandler blast.PropertyChanged, AddressOf Blast_PropertyChanged

            PopupMenuItem = New TreeNodeMenuPopup()
            AddHandler PopupMenuItem.MenuItemVisible.Click, AddressOf MenuItemActions_ShowHide
            AddHandler PopupMenuItem.MenuItemClear.Click, AddressOf MenuItemActions_Clear
            AddHandler PopupMenuItem.MenuItemAssign.Click, AddressOf MenuItemActions_Assign
            AddHandler PopupMenuItem.MenuItemRemove.Click, AddressOf MenuItemActions_Remove
            AddHandler PopupMenuItem.MenuItemHideOthers.Click, AddressOf MenuItemActions_HideOthers
            AddHandler PopupMenuItem.MenuItemMerge.Click, AddressOf MenuItemActions_Merge
            ' The popup becomes the node's ContextMenu; the tree's NodeMouseUp handler reads it
            ' back from there on a right click.
            ContextMenu = PopupMenuItem
            ' With no owner, the Assign item stays as the popup constructor left it, which is
            ' disabled.
            If owner IsNot Nothing Then
                PopupMenuItem.SelectedChargesAvailable = owner.SelectedChargesAvailable
                ' Example: when the host sets owner.SelectedChargesAvailable to True, SetProperty
                ' raises PropertyChanged with "SelectedChargesAvailable", this lambda matches the
                ' constant, and every row's Assign item becomes enabled.
                AddHandler owner.PropertyChanged, Sub(sender, e)
                                                      If e.PropertyName = PI_SELECTED_CHARGES_AVAILABLE Then PopupMenuItem.SelectedChargesAvailable = owner.SelectedChargesAvailable
                                                  End Sub
            End If
            ' Brings the name cell and the check box in line with the blast's Visible before the
            ' row is shown.
            UpdateNameAndVisibleCellState()
        End Sub

        ''' <summary>
        ''' Runs before the check box toggles. A request is raised only when the new check state
        ''' differs from the blast's Visible; for example, Visible True with a new state of
        ''' Unchecked raises HideRequested. Nothing here cancels the check.
        ''' </summary>
        Protected Overrides Sub OnBeforeCellCheck(cell As Cell, e As AdvTreeCellBeforeCheckEventArgs)
            MyBase.OnBeforeCellCheck(cell, e)
            If cell Is BlastVisibleCell
                If Me.Blast.Visible <> (e.NewCheckState = CheckState.Checked) Then
                    If Me.Blast.Visible
                        RaiseEvent HideRequested(Me, New BlastChangeEventArgs(Me.Blast))
                    Else
                        RaiseEvent ShowRequested(Me, New BlastChangeEventArgs(Me.Blast))
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Double-clicking a blast row starts editing its name instead of doing the base action
        ''' alone.
        ''' </summary>
        Protected Overrides Sub OnNodeDoubleClick(e As EventArgs)
            MyBase.OnNodeDoubleClick(e)
            StartNameEdit()
        End Sub

        ''' <summary>
        ''' A hidden blast's name cell is disabled as well as unchecked, so the name's look follows
        ''' visibility.
        ''' </summary>
        Private Sub UpdateNameAndVisibleCellState()
            BlastNameCell.Enabled = Me.Blast.Visible
            BlastVisibleCell.Checked = Me.Blast.Visible
        End Sub

        ''' <summary>
        ''' Looks up the name cell's position instead of assuming 0, so it still finds the cell if
        ''' the order built in the constructor changes.
        ''' </summary>
        Private Sub StartNameEdit()

            BeginEdit(Cells.IndexOf(Me.BlastNameCell))
        End Sub

        ''' <summary>
        ''' Pushes model changes into the row. Only Visible, Color and Id are handled, and other
        ''' property names are ignored.
        ''' </summary>
        Private Sub Blast_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
            Select Case e.PropertyName
                Case NameOf(Blast.Visible)
                    UpdateNameAndVisibleCellState()
                Case NameOf(Blast.Color)
                    BlastColorCell.SetColor(Me.Blast.Color)
                Case NameOf(Blast.Id)
                    BlastNameCell.Text = Me.Blast.Id
            End Select
        End Sub

        ''' <summary>
        ''' Colours are compared by ARGB value, so picking Color.Red for a blast whose colour is an
        ''' ARGB red of FFFF0000 raises nothing.
        ''' </summary>
        Private Sub BlastColorCell_SelectedColorChanged(sender As Object, e As BlastColorTreeControl.BlastColorCell.BlastColorCellEventArgs)
            If Me.Blast.Color.ToArgb() <> e.SelectedColor.ToArgb()
                RaiseEvent ColorChanged(Me, New BlastColorChangedEventArgs(Me.Blast, e.SelectedColor))
            End If
            ' The picker is reset to the blast's current colour either way, so it shows the
            ' model's value until the host changes the blast and the Color branch of
            ' Blast_PropertyChanged sets the new one.
            BlastColorCell.SetColor(Me.Blast.Color)
        End Sub

        Private Sub BlastNameCell_EditCompleted(sender As Object, e As EventArgs)
        End Sub

        Private Sub MenuItemActions_Clear(sender As Object, e As EventArgs)
            RaiseEvent ClearRequested(Me, New BlastChangeEventArgs(Me.Blast))
        End Sub

        Private Sub MenuItemActions_Assign(sender As Object, e As EventArgs)
            RaiseEvent AssignRequested(Me, New BlastChangeEventArgs(Me.Blast))
        End Sub

        Private Sub MenuItemActions_Remove(sender As Object, e As EventArgs)
            RaiseEvent RemoveRequested(Me, New BlastChangeEventArgs(Me.Blast))
        End Sub

        ''' <summary>
        ''' The single Visible menu item toggles: it asks to hide a visible blast and to show a
        ''' hidden one.
        ''' </summary>
        Private Sub MenuItemActions_ShowHide(sender As Object, e As EventArgs)
            If Me.Blast.Visible Then
                RaiseEvent HideRequested(Me, New BlastChangeEventArgs(Me.Blast))
            Else
                RaiseEvent ShowRequested(Me, New BlastChangeEventArgs(Me.Blast))
            End If
        End Sub

        Private Sub MenuItemActions_Merge(sender As Object, e As EventArgs)
            RaiseEvent MergeRequested(Me, New BlastChangeEventArgs(Me.Blast))
        End Sub

        Private Sub MenuItemActions_HideOthers(sender As Object, e As EventArgs)
            RaiseEvent HideOthersRequested(Me, New BlastChangeEventArgs(Me.Blast))
        End Sub

        ''' <summary>
        ''' Sends the cell's current text as the requested name; Blast.Id is not changed here.
        ''' </summary>
        Private Sub blastNameCell_TextChanged(sender As Object, e As EventArgs)
            RaiseEvent NameChanged(Me, New BlastNameChangeEventArgs(Me.Blast, BlastNameCell.Text))
        End Sub

        ''' <summary>
        ''' Handler signatures for the node events above; the tree's relay methods match them.
        ''' </summary>
        Public delegate Sub ColorChangeEventHandler(sender As Object, e As BlastColorChangedEventArgs)
        Public delegate Sub AssignRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub ClearRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub RemoveRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub ShowRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub HideRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub HideOthersRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub MergeRequestedEventHandler(sender As Object, e As BlastChangeEventArgs)
        Public delegate Sub NameChangedEventHandler(sender As Object, e As BlastNameChangeEventArgs)
    End Class

    ''' <summary>
    ''' A parent ButtonItem whose sub-items form a blast row's context menu; the tree's NodeMouseUp
    ''' puts it on the context menu bar and pops it up.
    ''' </summary>
    Private Class TreeNodeMenuPopup
        Inherits ButtonItem

        Private _selectedChargesAvailable As Boolean

        ''' <summary>
        ''' Tracks whether charges are selected and enables or disables the Assign item to match.
        ''' </summary>
        Public Property SelectedChargesAvailable As Boolean
            Get
                Return _selectedChargesAvailable
            End Get
            Set(value As Boolean)
                _selectedChargesAvailable = value
                Me.MenuItemAssign.Enabled = value
            End Set
        End Property

        Public Property ItemSelect As ButtonItem

        Public Property MenuItemVisible As ButtonItem

        Public Property MenuItemClear As ButtonItem

        Public Property MenuItemAssign As ButtonItem

        Public Property MenuItemRemove As ButtonItem

        Public Property MenuItemHideOthers As ButtonItem

        Public Property MenuItemMerge As ButtonItem

        ''' <summary>The blast's menu: show or hide, hide the others, assign, clear, remove, merge.</summary>
        Public Sub New()
            MenuItemVisible = New ButtonItem("MenuItemVisible", My.Resources.UI_Strings.str_Visible)
            MenuItemHideOthers = New ButtonItem("MenuItemHideOthers", My.Resources.UI_Strings.str_Hide_Other_Blasts)
            ' BeginGroup draws a separator before Assign and again before Merge, so the menu falls
            ' into visibility, charge and merge groups.
            MenuItemAssign = New ButtonItem("MenuItemAssign", My.Resources.UI_Strings.str_Assign_Selected_Charges_to_Blast) With {.BeginGroup = True}
            MenuItemClear = New ButtonItem("MenuItemClear", My.Resources.UI_Strings.str_Clear)
            MenuItemRemove = New ButtonItem("MenuItemRemove", My.Resources.UI_Strings.str_Remove)
            MenuItemMerge = New ButtonItem("MenuItemMerge", My.Resources.UI_Strings.str_Merge) With {.BeginGroup = True}
            SubItems.AddRange({MenuItemVisible, MenuItemHideOthers, MenuItemAssign, MenuItemClear, MenuItemRemove, MenuItemMerge})
            ' Set through the property so that the Assign item starts disabled.
            SelectedChargesAvailable = False
        End Sub
    End Class

    ''' <summary>
    ''' A cell that turns its OnTextChanged override into a public TextChanged event, which
    ''' BlastNode uses to report renames.
    ''' </summary>
    Private Class BlastNameCell
        Inherits Cell

        Public Shadows Event TextChanged(sender As Object, e As EventArgs)

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub

        ''' <summary>
        ''' The base handler runs first and the public event is raised after it.
        ''' </summary>
        Protected Overrides Sub OnTextChanged()
            MyBase.OnTextChanged()
            RaiseEvent TextChanged(Me, New EventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' A cell that hosts a colour picker control; it shows no text and is not editable itself, so
    ''' all colour input goes through the picker.
    ''' </summary>
    Private Class BlastColorCell
        Inherits Cell

        Public Event SelectedColorChanged As BlastColorCellEventHandler
        Private WithEvents _colorPicker As CustomColorPickerButton

        Public Sub New(color As Drawing.Color)
            MyBase.New(String.Empty)
            Editable = False
            _colorPicker = New CustomColorPickerButton()
            _colorPicker.SelectedColor = color
            HostedControl = _colorPicker
            AddHandler _colorPicker.SelectedColorChanged, AddressOf _colorPicker_SelectedColorChanged
        End Sub

        ''' <summary>
        ''' Sets the picker from code; BlastNode uses it to keep the picker on the blast's colour.
        ''' </summary>
        Public Sub SetColor(value As Drawing.Color)
            _colorPicker.SelectedColor = value
        End Sub

        ''' <summary>
        ''' The colour is read from the picker because the picker's plain EventArgs carry no data;
        ''' the picker stays as the sender.
        ''' </summary>
        Private Sub _colorPicker_SelectedColorChanged(sender As Object, e As EventArgs)
            RaiseEvent SelectedColorChanged(sender, New BlastColorCellEventArgs(_colorPicker.SelectedColor))
        End Sub

        Partial Public Class BlastColorCellEventArgs
            Inherits EventArgs

            Public ReadOnly Property SelectedColor As Drawing.Color

            Public Sub New(selectedColor As Drawing.Color)
                Me.SelectedColor = selectedColor
            End Sub
        End Class

        Public Delegate Sub BlastColorCellEventHandler(sender As Object, e As BlastColorCellEventArgs)
    End Class

#End Region

#Region "EventArgs"

    Partial Public Class RingsetChangeEventArgs
        Inherits EventArgs

        Public ReadOnly Property RingSet As RingSet

        Public Sub New(ringSet As RingSet)
            Me.RingSet = ringSet
        End Sub
    End Class

    Partial Public Class BlastChangeEventArgs
        Inherits EventArgs

        Public ReadOnly Property Blast As Blast

        Public Sub New(blast As Blast)
            Me.Blast = blast
        End Sub
    End Class

    Partial Public Class BlastNameChangeEventArgs
        Inherits EventArgs

        Public ReadOnly Property Blast As Blast
        ''' <summary>
        ''' The name cell's text when the event fired; the blast's Id can still hold the old name at
        ''' that moment.
        ''' </summary>
        Public ReadOnly Property NewName As String

        Public Sub New(blast As Blast, newName As String)
            Me.Blast = blast
            Me.NewName = newName
        End Sub

    End Class

    Partial Public Class BlastColorChangedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The colour the user chose; when the event is raised, Blast.Color still holds a colour
        ''' with a different ARGB value.
        ''' </summary>
        Public ReadOnly Property Color As Color

        Public ReadOnly Property Blast As Blast

        Public Sub New(blast As Blast, color As Color)
            Me.Blast = blast
            Me.Color = color
        End Sub
    End Class

#End Region

#End Region

#Region "Fields"

    ''' <summary>
    ''' The column headers are kept as fields so BuildTree can autosize the name and index columns
    ''' after the rows are added.
    ''' </summary>
    Private _indexColumn As DevComponents.AdvTree.ColumnHeader

    Private _nameColumn As DevComponents.AdvTree.ColumnHeader

    Private _colorColumn As DevComponents.AdvTree.ColumnHeader

    Private _visibleColumn As DevComponents.AdvTree.ColumnHeader

    ''' <summary>
    ''' Set by Initialize. BuildScenario reads it, so BuildTree depends on Initialize having run.
    ''' </summary>
    Private _scenario As Scenario

    ''' <summary>
    ''' After Initialize this is the scenario's own Blasts collection, and its CollectionChanged
    ''' rebuilds the tree.
    ''' </summary>
    Private _blasts As Collections.ObjectModel.ObservableCollection(Of Blast)

    ''' <summary>
    ''' Updated by BeforeNodeSelect and by the SelectedBlast setter; SelectedIndex is derived from
    ''' it.
    ''' </summary>
    Private _selectedBlast As Blast

    Private _activeRingSet As RingSet

    Private _selectedChargesAvailable As Boolean

    ''' <summary>
    ''' The property name raised for SelectedChargesAvailable. It equals
    ''' NameOf(SelectedChargesAvailable), which the setter passes, and each BlastNode compares
    ''' against it.
    ''' </summary>
    Public Const PI_SELECTED_CHARGES_AVAILABLE As String = "SelectedChargesAvailable"

    ''' <summary>
    ''' Stays Nothing until BuildRingsets runs with a ring set list, and the ActiveRingSet setter
    ''' skips the node update while it is Nothing.
    ''' </summary>
    Private _ringsetNodes As List(Of RingSetNode)

#End Region

#Region "Events"

    ''' <summary>
    ''' The public counterparts of BlastNode's events, so hosts never deal with the private node
    ''' types.
    ''' </summary>
    Public Event BlastNodeColorChanged(sender As Object, e As BlastColorChangedEventArgs)
    Public Event SelectionChanged(sender As Object, e As EventArgs)
    Public Event BlastClearRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastAssignRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastRemoveRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastShowRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastHideRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastHideOthersRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastMergeRequested(sender As Object, e As BlastChangeEventArgs)
    Public Event BlastNameChanged(sender As Object, e As BlastNameChangeEventArgs)
    Public Event ActiveRingSetChangeRequested(sender As Object, e As RingsetChangeEventArgs)

    ''' <summary>
    ''' Each relay swaps the node for this control as sender and passes the node's arguments on
    ''' unchanged.
    ''' </summary>
    Private Sub blastNode_ColorChanged(sender As Object, e As BlastColorChangedEventArgs)
        RaiseEvent BlastNodeColorChanged(Me, e)
    End Sub

    Private Sub blastNode_ClearRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastClearRequested(Me, e)
    End Sub

    Private Sub blastNode_AssignRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastAssignRequested(Me, e)
    End Sub

    Private Sub blastNode_RemoveRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastRemoveRequested(Me, e)
    End Sub

    Private Sub blastNode_ShowRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastShowRequested(Me, e)
    End Sub

    Private Sub blastNode_HideRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastHideRequested(Me, e)
    End Sub

    Private Sub blastNode_HideOthersRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastHideOthersRequested(Me, e)
    End Sub

    Private Sub blastNode_MergeRequested(sender As Object, e As BlastChangeEventArgs)
        RaiseEvent BlastMergeRequested(Me, e)
    End Sub

    Private Sub blastNode_NameChanged(sender As Object, e As BlastNameChangeEventArgs)
        RaiseEvent BlastNameChanged(Me, e)
    End Sub

    ''' <summary>
    ''' A double-click on a ring set row only asks the host for a change; ActiveRingSet must be set
    ''' by the host for the enabled row to move.
    ''' </summary>
    Private Sub ringsetNode_DoubleClick(sender As Object, e As RingsetChangeEventArgs)
        RaiseEvent ActiveRingSetChangeRequested(Me, e)
    End Sub

#End Region

#Region "Properties"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property Blasts As Collections.ObjectModel.ObservableCollection(Of Blast)
        Get
            ' Created on first read so callers never get Nothing; the new empty collection is also
            ' hooked up to rebuild the tree.
            If _blasts Is Nothing Then
                _blasts = New Collections.ObjectModel.ObservableCollection(Of Blast)
                AddHandler _blasts.CollectionChanged, AddressOf _sets_CollectionChanged
            End If
            Return _blasts
        End Get
        Set
            ' The reference check keeps the same collection from being hooked twice, and the
            ' handler moves off the old collection so its changes stop rebuilding this tree.
            ' Assigning does not rebuild on its own, so Initialize calls BuildTree right after.
            If Not _blasts Is Value Then
                If Not _blasts Is Nothing Then
                    RemoveHandler _blasts.CollectionChanged, AddressOf _sets_CollectionChanged
                End If
                _blasts = Value
                If Not _blasts Is Nothing Then
                    AddHandler _blasts.CollectionChanged, AddressOf _sets_CollectionChanged
                End If
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property SelectedBlast As Blast
        Get
            Return _selectedBlast
        End Get
        Set
            ' Blasts that are not in Blasts are ignored, and so are calls made before the root row
            ' exists; the next check also needs the root to have child rows.
            If Not Blasts.Contains(Value) OrElse tree_blast_color.Nodes.Count = 0 Then
                Exit Property
            End If
            If (tree_blast_color.Nodes(0).Nodes.Count() = 0)
                Return
            End If
            ' The field is set before the search, so it changes even if no row holds this blast.
            _selectedBlast = Value
            For Each item As Object In tree_blast_color.Nodes(0).Nodes
                ' Ring set rows are children of the root as well, so TryCast skips them, and rows
                ' are matched by reference, not by Id.
                Dim node = TryCast(item, BlastNode)
                If node Is Nothing OrElse node.Blast IsNot Value Then
                    Continue For
                End If
                tree_blast_color.SelectedNode = node
                Exit Property
            Next
        End Set
    End Property

    ''' <summary>The index of the selected blast in Blasts; -1 for none (the form binds its view model's to it).</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property SelectedIndex As Integer
        Get
            ' For example, with three blasts and the second one selected this returns 1. With no
            ' selection or no collection it returns -1, and a selected blast that has since left
            ' the collection also gives -1 through IndexOf.
            Return If(_selectedBlast Is Nothing OrElse _blasts Is Nothing, -1, _blasts.IndexOf(_selectedBlast))
        End Get
        Set
            ' Values out of range, including -1, are ignored, so setting -1 leaves the current
            ' selection in place.
            If _blasts IsNot Nothing AndAlso Value >= 0 AndAlso Value < _blasts.Count Then SelectedBlast = _blasts(Value)
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property ActiveRingSet As RingSet
        Get
            Return _activeRingSet
        End Get
        Set
            ' Compared by reference; assigning the same ring set again does nothing.
            If _activeRingSet Is Value Then
                Return
            End If
            _activeRingSet = Value
            If _ringsetNodes Is Nothing Then
                Return
            End If

            ' Exactly the nodes whose ring set is the new active one become enabled; if the value
            ' is Nothing, every node is disabled.
            For Each node In _ringsetNodes
                node.Enabled = node.RingSet Is _activeRingSet
            Next
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property SelectedChargesAvailable As Boolean
        Get
            Return _selectedChargesAvailable
        End Get
        Set
            ' SetProperty raises PropertyChanged only when the value really changes, and this is
            ' what updates the Assign item on every blast row.
            SetProperty(_selectedChargesAvailable, Value, NameOf(SelectedChargesAvailable))
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Columns are built once, after InitializeComponent has created the tree; later rebuilds only
    ''' replace the rows.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BuildColumns()
    End Sub

    ''' <summary>
    ''' A Nothing scenario is ignored entirely and keeps whatever was shown before.
    ''' </summary>
    Public Sub Initialize(scenario As Scenario, active_ring_set As RingSet)
        If scenario IsNot Nothing
            _scenario = scenario
            ' Binding the scenario's collection means any later addition or removal of a blast
            ' rebuilds the tree.
            Blasts = scenario.Blasts
            BuildTree()
            ' The order matters: BuildTree enables ring set rows from the previous ActiveRingSet
            ' (Nothing on the first call, so all rows start disabled), and this setter then
            ' enables the row for active_ring_set.
            Me.ActiveRingSet = active_ring_set
        End If
    End Sub

    Private Sub BuildColumns()
        ' The columns are added as name, colour, visible, index, which must match the cell order
        ' in BlastNode's constructor; the index header is created first but added last.
        tree_blast_color.Columns.Clear()
        _indexColumn = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Index) With {.Editable = False}
        _nameColumn = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Name1) With {.Editable = True}
        _colorColumn = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Color) With {.Editable = False}
        _visibleColumn = New DevComponents.AdvTree.ColumnHeader(My.Resources.UI_Strings.str_Visible) With {.Editable = True}
        tree_blast_color.Columns.Add(_nameColumn)
        tree_blast_color.Columns.Add(_colorColumn)
        tree_blast_color.Columns.Add(_visibleColumn)
        tree_blast_color.Columns.Add(_indexColumn)
        For Each column As DevComponents.AdvTree.ColumnHeader In tree_blast_color.Columns
            ' Every column sizes to its content, but never narrower than its header.
            column.Width.AutoSize = True
            column.Width.AutoSizeMinHeader = True
        Next
    End Sub

    ''' <summary>
    ''' Discards every row and rebuilds from _scenario. It is called by Initialize and on every
    ''' change to Blasts.
    ''' </summary>
    Public Sub BuildTree()
        tree_blast_color.Nodes.Clear()
        Dim rootnode = BuildScenario()
        tree_blast_color.Nodes.Add(rootnode)
        ' Autosizing happens after the rows are added, so the widths fit the actual names and
        ' indexes.
        _nameColumn.AutoSize()
        _indexColumn.AutoSize()
    End Sub

    ''' <summary>
    ''' Blast rows are added before ring set rows under the single root, and SelectedBlast's search
    ''' depends on every blast row being a child of Nodes(0).
    ''' </summary>
    Private Function BuildScenario() As ScenarioNode
        Dim node = New ScenarioNode(_scenario)
        BuildBlasts(_scenario.Blasts, node.Nodes)
        BuildRingsets(_scenario.RingSets, node.Nodes)
        node.Expand()
        Return node

    End Function

    ''' <summary>
    ''' Nothing entries are skipped, so the row count can be lower than Blasts.Count and row
    ''' positions can differ from collection indexes. Each row gets all nine relay handlers before
    ''' the rows are added in one AddRange.
    ''' </summary>
    Private Sub BuildBlasts(blasts As IEnumerable(Of Blast), nodes As NodeCollection)
        If Not blasts Is Nothing Then
            Dim blastNodes As New List(Of BlastNode)
            For Each blast In blasts
                If Not blast Is Nothing Then
                    Dim node = New BlastNode(blast, Me)
                    AddHandler node.ColorChanged, AddressOf blastNode_ColorChanged
                    AddHandler node.ClearRequested, AddressOf blastNode_ClearRequested
                    AddHandler node.AssignRequested, AddressOf blastNode_AssignRequested
                    AddHandler node.RemoveRequested, AddressOf blastNode_RemoveRequested
                    AddHandler node.ShowRequested, AddressOf blastNode_ShowRequested
                    AddHandler node.HideRequested, AddressOf blastNode_HideRequested
                    AddHandler node.HideOthersRequested, AddressOf blastNode_HideOthersRequested
                    AddHandler node.MergeRequested, AddressOf blastNode_MergeRequested
                    AddHandler node.NameChanged, AddressOf blastNode_NameChanged
                    blastNodes.Add(node)
                End If


            Next
            nodes.AddRange(blastNodes.ToArray())
        End If
    End Sub

    ''' <summary>
    ''' The node list is replaced on each build that has ring sets, so ActiveRingSet always works on
    ''' the nodes currently in the tree.
    ''' </summary>
    Private Sub BuildRingsets(ringsets As IEnumerable(Of RingSet), nodes As NodeCollection)
        If Not ringsets Is Nothing Then
            _ringsetNodes = New List(Of RingSetNode)
            For Each ringset In ringsets
                ' The initial Enabled state comes from whatever ActiveRingSet holds at build time.
                Dim node As New RingSetNode(ringset, ringset Is ActiveRingSet)
                _ringsetNodes.Add(node)
                AddHandler node.DoubleClick, AddressOf ringsetNode_DoubleClick
            Next
            nodes.AddRange(_ringsetNodes.ToArray())
        End If
    End Sub

#Region "Events handlers"

    ''' <summary>
    ''' Only right clicks show a menu, and only on nodes whose ContextMenu is a TreeNodeMenuPopup
    ''' with items, which means blast rows; scenario and ring set rows show nothing.
    ''' </summary>
    Private Sub tree_blast_color_NodeMouseUp(sender As Object, e As TreeNodeMouseEventArgs) Handles tree_blast_color.NodeMouseUp
        If e.Button = MouseButtons.Right Then
            ' The bar is emptied first so it holds only the popup for the node that was clicked.
            tree_blast_color.ContextMenuBar.Items.Clear()
            Dim popup = TryCast(e.Node.ContextMenu, TreeNodeMenuPopup)

            If Not popup Is Nothing AndAlso popup.SubItems.Count > 0 Then
                tree_blast_color.ContextMenuBar.Items.Add(popup)

                Dim screen_point = PointToScreen(New Point(e.X, e.Y))
                ' The popup's source control is set to this control before it opens.
                popup.SetSourceControl(Me)

                popup.Popup(screen_point)

            End If

        End If
    End Sub

    ''' <summary>
    ''' The tree's selection event is passed on with this control as sender.
    ''' </summary>
    Private Sub tree_blast_color_SelectionChanged(sender As Object, e As EventArgs) Handles tree_blast_color.SelectionChanged
        RaiseEvent SelectionChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Runs before a node is selected. Selecting the root or a ring set row clears _selectedBlast,
    ''' so SelectedIndex becomes -1.
    ''' </summary>
    Private Sub tree_blast_color_BeforeNodeSelect(sender As Object, e As AdvTreeNodeCancelEventArgs) Handles tree_blast_color.BeforeNodeSelect
        Dim node As BlastNode = TryCast(e.Node, BlastNode)
        If node Is Nothing
            _selectedBlast = Nothing
        Else
            _selectedBlast = node.Blast

        End If
        ' PropertyChanged for SelectedIndex is raised on every selection, even when the same blast
        ' is selected again.
        OnPropertyChanged(NameOf(SelectedIndex))


    End Sub

    ''' <summary>
    ''' Any kind of change, whether add, remove, move or replace, leads to a full rebuild of the
    ''' tree.
    ''' </summary>
    Private Sub _sets_CollectionChanged(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
        BuildTree()
    End Sub

#End Region

#End Region

#Region "Implementation of INotifyPropertyChanged"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Values are compared with Object.Equals. For example, setting True over True returns False
    ''' and raises nothing, while a real change stores the value, raises PropertyChanged and returns
    ''' True. CallerMemberName fills in the property name when the caller does not pass one.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T,
        <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        Else
            storage = value
            Me.OnPropertyChanged(propertyName)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Raises PropertyChanged with this control as sender; CallerMemberName supplies the name when
    ''' it is called from inside a property.
    ''' </summary>
    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

End Class
