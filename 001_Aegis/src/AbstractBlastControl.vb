' A tree control that lists ring sets as top-level rows and rings as their child rows, with 2D
' ring drawings whose decks and charges light up under the mouse. Setting SelectedRingSet
' subscribes to that set's PropertyChanged, so a change of its SelectedRing expands the matching
' rows and scrolls to them. Setting Scenario calls the subclass's layoutRings, and setting
' CADMeshes restyles the meshes and hands them to every renderer in _2dRings. Mouse moves choose a
' hover target (deck, charge or tree node), and a 500 ms timer then shows a tooltip built by
' getTooltip. The mouse-down point is held only while the base OnMouseDown runs, so the selection
' handlers can limit full-row selection to selectable cells.
Imports DevComponents.AdvTree
Imports System.ComponentModel

Public MustInherit Class AbstractBlastControl
    Inherits DevComponents.AdvTree.AdvTree
    Implements INotifyPropertyChanged

#Region " Constants "
    Public Const MINIMUM_HOLE_ROWS As Integer = 12
#End Region

#Region " Private "
    ''' <summary>
    ''' OnMouseMove hit-tests these renderers in list order and handles only the first whose bounds
    ''' contain the pointer; UpdateMeshes gives each the same mesh list and style map.
    ''' </summary>
    Protected _2dRings As New List(Of RingRenderer2D)
    ''' <summary>
    ''' Ring whose deck or charge is lit at the moment; it is cleared, and its bounds repainted,
    ''' when the pointer leaves every valid target.
    ''' </summary>
    Protected _hoverRing As RingRenderer2D
    Protected _ringColumn As BlastRingColumnHeader
    Protected _holeColumn As DevComponents.AdvTree.ColumnHeader
    ''' <summary>
    ''' Maintain a field for the blast id rather than reading the ring set id
    ''' Because we don't always give the ring set id when calling functions that require it
    ''' </summary>
    Protected _blastId As Integer

    ''' <summary>
    ''' Created on the first mouse move that gets that far, with a 500 ms interval; it starts when
    ''' the hover target changes to a non-null object and stops when it fires or the target changes
    ''' again.
    ''' </summary>
    Private _hoverTimer As Timer
    ''' <summary>
    ''' Identical consecutive positions are dropped in OnMouseMove, and the tooltip is placed 4 px
    ''' right of and below this point.
    ''' </summary>
    Private lastMouseMove As Point
    Private _toolTip As ToolTip
    ''' <summary>
    ''' Object the pending or shown tooltip belongs to; it is compared by reference, so only a
    ''' different object restarts the timer.
    ''' </summary>
    Private _lastTooltipObject As Object
    ''' <summary>
    ''' When true, decks and charges with BlastId -1 can also become hot, besides those whose
    ''' BlastId equals _blastId.
    ''' </summary>
    Private _unspecifiedCanBeHot As Boolean
#End Region

#Region " Methods "
    Protected MustOverride Sub layoutRings()

    ''' <summary>
    ''' Takes the color table from the renderer now installed and puts it on the new one before the
    ''' swap, so colors carry over; both casts need NodeDisplay to be a NodeTreeDisplay and both
    ''' renderers to be TreeRenderer, or an InvalidCastException is thrown.
    ''' </summary>
    Protected Sub SetSystemRenderer(ByVal renderer As DevComponents.AdvTree.Display.NodeSystemRenderer)
        'Figure it out every time because the tables can change
        Dim colorTable As DevComponents.AdvTree.Display.TreeColorTable = DirectCast(CType(NodeDisplay, DevComponents.AdvTree.Display.NodeTreeDisplay).SystemRenderer, DevComponents.AdvTree.Display.TreeRenderer).ColorTable
        DirectCast(renderer, DevComponents.AdvTree.Display.TreeRenderer).ColorTable = colorTable

        CType(NodeDisplay, DevComponents.AdvTree.Display.NodeTreeDisplay).SystemRenderer = renderer
    End Sub

    Protected Property UnspecifiedCanBeHot() As Boolean
        Get
            Return _unspecifiedCanBeHot
        End Get
        Set(ByVal value As Boolean)
            _unspecifiedCanBeHot = value
        End Set
    End Property

#End Region

#Region " Blast Ring Set "
    Public Const SELECTED_RING_SET_PROPERTY_IDENTIFIER As String = "SelectedRingSet"
    Protected _selectedRingSet As RingSet

    ''' <summary>
    ''' The selected ring set that the ui control is displaying
    ''' </summary>
    <Browsable(False)>
    Public Property SelectedRingSet() As RingSet
        Get
            Return Me._selectedRingSet
        End Get
        Set(ByVal Value As RingSet)
            ' Select Case True with one case acts as an If: work happens only when a different
            ' instance is assigned, so assigning the same set never adds a second handler.
            Select Case True
                Case _selectedRingSet IsNot Value
                    If _selectedRingSet IsNot Nothing Then
                        ' Detach from the old set so its SelectedRing changes no longer drive this
                        ' control.
                        RemoveHandler _selectedRingSet.PropertyChanged, AddressOf ringSetPropertyHandler
                    End If
                    _selectedRingSet = Value
                    If _selectedRingSet IsNot Nothing Then
                        AddHandler _selectedRingSet.PropertyChanged, AddressOf ringSetPropertyHandler
                        ' Sync the tree right away with the new set's SelectedRing instead of
                        ' waiting for its next change event.
                        updateSelectedRing()
                    Else
                        '(possibly) set to nothing
                        _selectedRing = Nothing
                    End If
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Auto-implemented property despite its field-style name; it mirrors the set's SelectedRing,
    ''' or becomes Nothing when the set is cleared.
    ''' </summary>
    Protected Property _selectedRing() As RingEntity

    ''' <summary>
    ''' Needs _selectedRingSet to be non-null. The For Each loops cast each top-level node to
    ''' BlastRingSetRow and each child of the matching row to BlastRingRow, so other node types
    ''' there throw. Matching is by reference on Tag.
    ''' </summary>
    Private Sub updateSelectedRing()
        Dim ringSetRow As BlastRingSetRow
        Dim ringRow As BlastRingRow

        _selectedRing = _selectedRingSet.SelectedRing

        For Each ringSetRow In Nodes
            If ringSetRow.Tag Is _selectedRingSet Then
                ringSetRow.Expanded = True
                For Each ringRow In ringSetRow.Nodes
                    If ringRow.Tag Is _selectedRing Then
                        ringRow.Expanded = True
                        Dim pos As New Point(0, ringRow.Bounds.Top)

                        ' Scroll so the ring row's top is at the top of the view, with no
                        ' horizontal scroll; if several rows match, the last one wins.
                        AutoScrollPosition = pos
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Only a "SelectedRing" change triggers a resync; all other property names are ignored.
    ''' </summary>
    Protected Sub ringSetPropertyHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "SelectedRing" Then
            updateSelectedRing()
        End If
    End Sub

#End Region

#Region " Meshes "
    Public Const CAD_MESHES_PROPERTY_IDENTIFIER = "CADMeshes"

    Private _CADMeshes As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADMesh)
    <Browsable(False)>
    Public Property CADMeshes() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADMesh)
        Get
            Return _CADMeshes
        End Get
        Set(ByVal value As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADMesh))
            ' Compared by reference, so changes made inside the same collection instance do not
            ' reach UpdateMeshes through this setter.
            If value IsNot _CADMeshes Then
                _CADMeshes = value
                UpdateMeshes()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keeps only AegisMesh items. Visibility sets the outline alpha, and a translucent mesh color
    ''' gives a dashed line. Example: visible, color (200,10,10) with alpha 255 gives outline ARGB
    ''' (255,200,10,10), solid; hidden with alpha 100 gives (128,R,G,B), dashed. A null collection
    ''' yields an empty list and map, which clears the meshes on every renderer.
    ''' </summary>
    Private Sub UpdateMeshes()

        'Reload meshes
        Dim newMeshes As New List(Of UUBase.Common.Math.Geometry.Mesh)
        Dim newMeshStyles As New Dictionary(Of UUBase.Common.Math.Geometry.Mesh, UUBase.Common.ObjectStyles.PolygonStyle)

        If Me._CADMeshes IsNot Nothing Then
            For Each cmesh As UU_CAD.CADMesh In Me._CADMeshes
                If TypeOf cmesh Is AegisMesh Then

                    Dim transparency As Integer = If(cmesh.Visible, 255, 128)
                    Dim meshcolor As Color = Color.FromArgb(
                                transparency, cmesh.Color.R, cmesh.Color.G, cmesh.Color.B)
                    Dim dt As Drawing2D.DashStyle = If(cmesh.Color.A < 255, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Solid)

                    Dim style As New UUBase.Common.ObjectStyles.PolygonStyle With {
                       .OutlineColor = meshcolor,
                       .OutlineStyle = dt,
                       .OutlineThickness = 1.0F
                       }

                    newMeshes.Add(cmesh)
                    ' Dictionary.Add throws ArgumentException if the same mesh instance appears
                    ' twice in the collection.
                    newMeshStyles.Add(cmesh, style)
                End If

            Next
        End If
        Me._meshes = newMeshes
        ' All renderers share the one list and one style map built above.
        For Each ring2d As RingRenderer2D In _2dRings
            ring2d.Meshes = newMeshes
            ring2d.MeshStyles = newMeshStyles
        Next

        Me.Invalidate()

    End Sub

    Protected _meshes As List(Of UUBase.Common.Math.Geometry.Mesh)
#End Region

    <Browsable(False)>
    Public Property Scenario() As Scenario
        Get
            Return _scenario
        End Get
        Set(ByVal Value As Scenario)
            Select Case True
                Case _scenario IsNot Value
                    _scenario = Value
                    ' Only a change of Scenario reference triggers layoutRings, which the subclass
                    ' supplies.
                    layoutRings()
            End Select
        End Set
    End Property
    Protected _scenario As Scenario

#Region " Display units "
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private Property DisplayBaseUnitsValue As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return DisplayBaseUnitsValue
        End Get
        Set(value As Boolean)
            ' PropertyChanged is raised only on a real change.
            If DisplayBaseUnitsValue <> value Then
                DisplayBaseUnitsValue = value
                OnPropertyChanged(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Input is in millimeters. Example for 1234.5: base units give "1234.500mm"; otherwise it is
    ''' converted to 1.2345 m and shown as "1.2m". Numbers use the current culture's format.
    ''' </summary>
    Protected Function LengthString(value As Double) As String
        If DisplayBaseUnitsValue Then
            Return String.Format("{0}{1}", value.ToString("F3"), "mm")
        Else
            Return String.Format("{0}{1}", UUBase.Common.Math.Units.Length.Convert(value, UUBase.Common.Math.Units.Length.Unit.millimeters, UUBase.Common.Math.Units.Length.Unit.meters).ToString("F1"), "m")
        End If
    End Function

    ''' <summary>
    ''' Input is in grams. Example for 2500: base units give "2500.0g"; otherwise it is converted to
    ''' 2.5 kg and shown as "2.5kg".
    ''' </summary>
    Protected Function MassString(value As Double) As String
        If DisplayBaseUnitsValue Then
            Return String.Format("{0}{1}", value.ToString("F1"), "g")
        Else
            Return String.Format("{0}{1}", UUBase.Common.Math.Units.Weight.Convert(value, UUBase.Common.Math.Units.Weight.unit.grams, UUBase.Common.Math.Units.Weight.unit.kilograms).ToString("F1"), "kg")
        End If
    End Function
#End Region

#Region " Overrideable functions "
    Public Overridable Sub refreshLayout()

    End Sub
    ''' <summary>
    ''' Negates the display offset, so an Offset.X of -30 reads as a 30 px horizontal scroll.
    ''' </summary>
    Protected ReadOnly Property HScrollOffset() As Integer
        Get
            Return -MyBase.NodeDisplay.Offset.X
        End Get
    End Property
    Protected ReadOnly Property VScrollOffset() As Integer
        Get
            Return -MyBase.NodeDisplay.Offset.Y
        End Get
    End Property
    ''' <summary>
    ''' Item1 is used as the tooltip title and Item2 as its text; the default Nothing means the
    ''' timer fires but shows nothing.
    ''' </summary>
    Protected Overridable Function getTooltip(ByVal hotObject As Object) As System.Tuple(Of String, String)
        Return Nothing
    End Function
#End Region

#Region " On(...) "
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        'Get a value for what we are about to hover over
        Dim hoverTarget As Object = Nothing
        ' Repeated events at the same point would otherwise recompute hover state and could
        ' restart the tooltip cycle.
        If lastMouseMove = e.Location Then Exit Sub
        lastMouseMove = e.Location

        If _2dRings Is Nothing Then Exit Sub

        ' Only points within the first BlastRingColumnHeader.RING_WIDTH pixels are tested against
        ' the ring drawings.
        If e.X < BlastRingColumnHeader.RING_WIDTH Then
            Dim loc As New Point(e.X, e.Y)

            ' Only the first ring containing the point is handled; the loop always exits after it.
            For Each ring As RingRenderer2D In Me._2dRings
                If Not ring.Bounds.Contains(loc) Then Continue For
                MyBase.OnMouseLeave(New EventArgs())

                Dim hotDeck As UUBase.Common.Core.SlotDeck = ring.GetDeckContaining(loc.X, loc.Y)
                If hotDeck IsNot Nothing Then
                    ' A deck with no charges ends the whole method: hover state, tooltip handling
                    ' and the base OnMouseMove are all skipped for this move.
                    If hotDeck.Charges Is Nothing OrElse hotDeck.Charges.Count = 0 Then Exit Sub
                End If

                Dim hotCharge As UUBase.Common.Core.Charge = ring.GetChargeNearest(loc.X, loc.Y)

                ' Moving to another ring clears the old ring's highlight and repaints only its
                ' bounds.
                If Not _hoverRing Is ring And _hoverRing IsNot Nothing Then
                    _hoverRing.HotCharge = Nothing
                    _hoverRing.HotDeck = Nothing
                    Me.Invalidate(New Rectangle(Point.Round(_hoverRing.Bounds.Location), Size.Round(_hoverRing.Bounds.Size)))
                End If

                _hoverRing = ring

                If hotDeck IsNot Nothing Then
                    ' Example with _blastId = 7: a deck with BlastId 7 is hot; -1 is hot only when
                    ' UnspecifiedCanBeHot; 3 never is. Lighting a deck clears the ring's hot
                    ' charge.
                    If ((hotDeck.BlastId = -1) And UnspecifiedCanBeHot) Or hotDeck.BlastId = _blastId Then
                        hoverTarget = hotDeck
                        If Not ring.HotDeck Is hotDeck Then
                            ring.HotDeck = hotDeck
                            ring.HotCharge = Nothing
                            Me.Invalidate(New Rectangle(Point.Round(ring.Bounds.Location), Size.Round(ring.Bounds.Size)))
                        End If
                    End If
                    ' Any deck hit ends the search, even a deck that is not hot, so charges are
                    ' not checked; with no target, the block after the loop clears the ring's
                    ' highlight.
                    Exit For
                End If

                ' Same BlastId rule as for decks; with no nearest charge, any highlight on this
                ' ring is cleared.
                If hotCharge IsNot Nothing Then
                    If ((hotCharge.BlastId = -1) And UnspecifiedCanBeHot) Or hotCharge.BlastId = _blastId Then
                        hoverTarget = hotCharge

                        If Not ring.HotCharge Is hotCharge Then
                            ring.HotCharge = hotCharge
                            ring.HotDeck = Nothing
                            Me.Invalidate(New Rectangle(Point.Round(ring.Bounds.Location), Size.Round(ring.Bounds.Size)))
                        End If
                    End If
                Else
                    If ring.HotDeck IsNot Nothing Or ring.HotCharge IsNot Nothing Then
                        ring.HotDeck = Nothing
                        ring.HotCharge = Nothing
                        Me.Invalidate(New Rectangle(Point.Round(ring.Bounds.Location), Size.Round(ring.Bounds.Size)))
                    End If
                End If
                Exit For
            Next
        End If

        ' A ring without a target loses its highlight and is forgotten. With no ring in play, the
        ' tree node under the pointer becomes the tooltip target instead.
        If Not _hoverRing Is Nothing AndAlso hoverTarget Is Nothing Then
            _hoverRing.HotCharge = Nothing
            _hoverRing.HotDeck = Nothing
            Me.Invalidate(New Rectangle(Point.Round(_hoverRing.Bounds.Location), Size.Round(_hoverRing.Bounds.Size)))
            _hoverRing = Nothing
        ElseIf hoverTarget Is Nothing Then
            hoverTarget = MyBase.GetNodeAt(e.Location)
        End If

        If _hoverTimer Is Nothing Then
            _hoverTimer = New Timer
            _hoverTimer.Interval = 500
            AddHandler _hoverTimer.Tick, AddressOf hoverTimerTick
        End If
        ' Only a change of target resets the tooltip: the old one is hidden and disposed, and the
        ' timer restarts for a non-null new target.
        If hoverTarget IsNot _lastTooltipObject Then
            If _lastTooltipObject IsNot Nothing Then
                _hoverTimer.Stop()
                If _toolTip IsNot Nothing Then
                    _toolTip.Hide(Me)
                    _toolTip.Dispose()
                    _toolTip = Nothing
                End If
            End If

            _lastTooltipObject = hoverTarget
            If _lastTooltipObject IsNot Nothing Then _hoverTimer.Start()
        End If
        ' The base handler runs after hover state is settled.
        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Holds a value only while base OnMouseDown runs, so selection events raised by that click see
    ''' its location, and selections from any other source see Nothing.
    ''' </summary>
    Private _mouseDownPosition? As Point
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        _mouseDownPosition = e.Location

        MyBase.OnMouseDown(e)

        _mouseDownPosition = Nothing

    End Sub
    Protected Overrides Sub OnBeforeCellEdit(ByVal e As CellEditEventArgs)

        MyBase.OnBeforeCellEdit(e)


        ' Starting a cell edit hides and disposes any tooltip on screen.
        If _toolTip IsNot Nothing Then
            _toolTip.Hide(Me)
            _toolTip.Dispose()
            _toolTip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' In full-row mode, a mouse selection of a BlastBaseNode is cancelled unless the click landed
    ''' on a selectable cell. It is also cancelled when no click location is held.
    ''' </summary>
    Protected Overrides Sub OnBeforeNodeSelect(e As AdvTreeNodeCancelEventArgs)
        If Me.SelectionBoxStyle = eSelectionStyle.FullRowSelect AndAlso
           e.Action = eTreeAction.Mouse Then
            If TypeOf (e.Node) Is BlastBaseNode Then
                If _mouseDownPosition IsNot Nothing AndAlso _mouseDownPosition.HasValue Then
                    Dim cell = e.Node.GetCellAt(_mouseDownPosition.Value.X, _mouseDownPosition.Value.Y)
                    If cell Is Nothing OrElse Not cell.Selectable Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            End If
        End If
        MyBase.OnBeforeNodeSelect(e)
    End Sub

    ''' <summary>
    ''' In full-row mode the base handler is never called. A mouse selection of a BlastBaseNode
    ''' selects the clicked cell when it is selectable, or otherwise deselects the node again; any
    ''' other full-row selection gets no further handling.
    ''' </summary>
    Protected Overrides Sub OnAfterNodeSelect(ByVal e As AdvTreeNodeEventArgs)
        If Me.SelectionBoxStyle = eSelectionStyle.FullRowSelect Then
            If e.Action = eTreeAction.Mouse AndAlso
                TypeOf e.Node Is BlastBaseNode AndAlso
                (_mouseDownPosition IsNot Nothing AndAlso _mouseDownPosition.HasValue) Then

                Dim cell = e.Node.GetCellAt(_mouseDownPosition.Value.X, _mouseDownPosition.Value.Y)

                If cell IsNot Nothing AndAlso cell.Selectable Then
                    e.Node.SetSelectedCell(cell, eTreeAction.Mouse)
                Else
                    DeselectNode(e.Node, eTreeAction.Code) 'To avoid eSelectionStyle.FullRowSelect, it will possible always has selectedNode
                End If
            End If
        Else
            MyBase.OnAfterNodeSelect(e)
        End If
    End Sub

    ''' <summary>
    ''' When an invalidation misses the first child row under the selected node's parent, that row
    ''' is invalidated as well.
    ''' </summary>
    Protected Overrides Sub OnInvalidated(ByVal e As System.Windows.Forms.InvalidateEventArgs)
        MyBase.OnInvalidated(e)

        'Even though this should work in OnSelectedNodeChanged, for some reason
        'OnSelectedNodeChanged stops working after the scroll bars have been used.
        Dim curNode As BlastBaseNode = TryCast(SelectedNode, BlastBaseNode)

        If curNode IsNot Nothing AndAlso curNode.Parent IsNot Nothing Then
            Dim invalidRect As Rectangle = e.InvalidRect

            If Not invalidRect.IntersectsWith(curNode.Parent.Nodes(0).Bounds) Then
                curNode.Parent.Nodes(0).Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' DirectCast needs every child of a top-level node to be a BlastRingRow.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'This bit of code reserves the painting of the rings to last so
        'scrolling is painted smoothly
        For Each ringSetRows As Node In Me.Nodes
            For Each ringRows As Node In ringSetRows.Nodes
                DirectCast(ringRows, BlastRingRow).DoneRenderer = False
            Next
        Next

        MyBase.OnPaint(e)
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Works once per hover target: it stops the timer and builds a new ToolTip. The title is set
    ''' after Show, and a Nothing from getTooltip leaves the ToolTip unshown until the next target
    ''' change or cell edit disposes it.
    ''' </summary>
    Private Sub hoverTimerTick()
        If IsDisposed OrElse _lastTooltipObject Is Nothing Then Exit Sub
        _toolTip = New ToolTip
        _toolTip.ShowAlways = True
        _toolTip.UseFading = True
        _hoverTimer.Stop()
        Dim tooltip = getTooltip(_lastTooltipObject)
        If tooltip IsNot Nothing Then

            _toolTip.Show(tooltip.Item2, Me, New Point(lastMouseMove.X + 4, lastMouseMove.Y + 4))
            _toolTip.ToolTipTitle = tooltip.Item1
        End If

    End Sub

    ''' <summary>
    ''' Base class for rows. The one-argument setters act on cell 0, and an index at or past the
    ''' cell count is ignored without error.
    ''' </summary>
    Public Class BlastBaseNode
        Inherits Node
        Public Overridable Sub SetTextColor(ByVal c As System.Drawing.Color)
            SetTextColor(0, c)
        End Sub
        Public Overridable Sub SetText(ByVal text As String)
            SetText(0, text)
        End Sub
        Protected Sub SetText(ByVal celIndex As Integer, ByVal text As String)
            If celIndex >= Me.Cells.Count Then Exit Sub

            Me.Cells(celIndex).Text = text
        End Sub
        Protected Sub SetTextColor(ByVal colIndex As Integer, ByVal c As System.Drawing.Color)
            If colIndex >= Me.Cells.Count Then Exit Sub

            ' A cell without its own normal style gets one first, from the node's Style.Copy or a
            ' new ElementStyle, so only this cell's TextColor changes.
            If Me.Cells(colIndex).StyleNormal Is Nothing Then
                If Me.Style IsNot Nothing Then
                    Me.Cells(colIndex).StyleNormal = Me.Style.Copy
                Else
                    Me.Cells(colIndex).StyleNormal = New DevComponents.DotNetBar.ElementStyle
                End If
            End If
            Me.Cells(colIndex).StyleNormal.TextColor = c

        End Sub

        ''' <summary>
        ''' Double-click opens an editor only for the selected cell, and only when that cell is
        ''' editable; the base handler is not called.
        ''' </summary>
        Protected Overrides Sub OnNodeDoubleClick(ByVal e As System.EventArgs)
            If Me.SelectedCell IsNot Nothing Then
                Dim celIndex As Integer = Me.Cells.IndexOf(Me.SelectedCell)
                If celIndex > -1 AndAlso Me.SelectedCell.IsEditable Then
                    Me.BeginEdit(celIndex)
                End If
            End If
        End Sub
    End Class

#Region " Subclasses for BlastModel.vb "
    Public Class BlastRingSetRow
        Inherits BlastBaseNode

        ''' <summary>A ring set's row: its name and icon, with a check box where rings are picked for the blast.</summary>
        Public Sub New(text As String, image As System.Drawing.Image, checkBoxVisible As Boolean)
            Me.Text = text
            Me.Image = image
            Me.CheckBoxVisible = checkBoxVisible
        End Sub
    End Class

    Public Class BlastRingRow
        Inherits BlastBaseNode
        'A ring renderer for painting the screen so the selected ring and set will come to the fore
        Private _r2D As RingRenderer2D

        ''' <summary>A ring's row: its name and icon; the renderer paints the ring beside the row's children.</summary>
        Public Sub New(text As String, image As System.Drawing.Image, ringRenderer As RingRenderer2D, checkBoxVisible As Boolean)
            Me.Text = text
            Me.Image = image
            _r2D = ringRenderer
            Me.CheckBoxVisible = checkBoxVisible
        End Sub

        Public ReadOnly Property RingRenderer() As RingRenderer2D
            Get
                Return _r2D
            End Get
        End Property

        Private _doneRenderer As Boolean
        Public Property DoneRenderer() As Boolean
            Get
                Return _doneRenderer
            End Get
            Set(ByVal Value As Boolean)
                _doneRenderer = Value
            End Set
        End Property
    End Class

    Public Class BlastSpacerRow
        Inherits Node

        ''' <summary>An empty row padding a ring's rows, with an empty cell under each of the control's columns.</summary>
        Public Sub New(control As AbstractBlastControl)
            ' Adds Columns.Count - 1 cells, e.g. 3 cells for a control with 4 columns; a control
            ' with no columns adds none.
            For i As Integer = 1 To control.Columns.Count - 1
                Cells.Add(New Cell())
            Next
        End Sub
    End Class

    Public Class BlastRingColumnHeader
        Inherits DevComponents.AdvTree.ColumnHeader
        ''' <summary>
        ''' OnMouseMove hit-tests ring drawings only where the pointer's x is below this width.
        ''' </summary>
        Public Const RING_WIDTH As Integer = 210

    End Class

    Public Class BlastHoleColumnHeader
        Inherits DevComponents.AdvTree.ColumnHeader
        Public Const HOLE_WIDTH As Integer = 40
    End Class

#End Region

End Class
