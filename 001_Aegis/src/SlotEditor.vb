' A WinForms control for editing a slot pattern's holes. It hands drawing to a
' SlotPatternRenderer2D built for the current Slot and adds mouse, keyboard and context-menu
' editing on top. The Mode property decides how clicks are read, while the private mouse state
' tracks a drag in progress (pan, hole move, box selection) from OnMouseDown through OnMouseMove
' and OnMouseClick to OnMouseUp. Edits are first built as cloned ghost holes in the renderer and
' checked for overlap by CheckHoleCollision; they are written into Slot.Holes only when that check
' leaves the placement valid. The renderer's SelectedHoles list is the shared selection:
' OnSelectionChanged derives Radii and Loaded from it, and ChangesMade, SelectionChanged and
' PropertyChanged report edits outward.
Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Partial Public Class SlotEditor
    Inherits Control
    Implements INotifyPropertyChanged

#Region "Properties"
#Region "Data Binding"
    Protected _globalBindings As CalteNor.Common.Databinding.RecursiveDataBindingController

#End Region
#Region "View Control"
    ''These variables are only available when the slot renderer has been initialized, prior to that
    ''their values are undefined and may be 'Nothing'
    Private _slotRenderer As SlotPatternRenderer2D

    ''' <summary>
    ''' Slot Viewport for calcuations with zoom
    ''' </summary>
    Protected _viewport As Viewport2D

    ''' <summary>
    ''' Last known slot viewport for calculations during pan
    ''' </summary>
    Private _prevViewport As Viewport2D

#End Region
#Region "Mouse Event State"
    ''' <summary>
    ''' Defines the state of the mouse in relation with the controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum EMouseState
        ''' <summary>
        ''' No action is taken
        ''' </summary>
        ''' <remarks></remarks>
        None

        ''' <summary>
        ''' Screen is moving
        ''' </summary>
        ''' <remarks></remarks>
        Panning

        ''' <summary>
        ''' Selected holes are being moved
        ''' </summary>
        ''' <remarks></remarks>
        MovingHoles

        ''' <summary>
        ''' Selection box has been specified
        ''' </summary>
        ''' <remarks></remarks>
        BoxedSelection
    End Enum

    ''' <summary>
    ''' Current mouse state
    ''' </summary>
    ''' <remarks></remarks>
    Private _mouseState As EMouseState

    ''' <summary>
    ''' Tells if the mouse has moved far enough to start dragging
    ''' </summary>
    ''' <remarks></remarks>
    Private _hasMouseMoved As Boolean

    ''' <summary>
    ''' Model-space point under the pointer when a left or middle button went down, converted
    ''' through the viewport snapshot taken at the same moment; drags measure their offsets from it,
    ''' and OnMouseUp resets it to the origin.
    ''' </summary>
    Private _mouseDownLocation As PointF

    ''' <summary>
    ''' Current Mouse Location in model coordinates
    ''' </summary>
    ''' <remarks></remarks>
    Private _mouseLocation As PointF
    ''' <summary>
    ''' Set on every mouse move and cleared on leave; OnPaint draws the polyline crosshair, the
    ''' rubber band and the measuring overlay only while it is set.
    ''' </summary>
    Private _isMouseInClient As Boolean

    ''' <summary>
    '''  Radii being added 
    ''' </summary>
    ''' <remarks></remarks>
    Private _addedRadii As Double

    ''' <summary>
    ''' Vertices of the polyline being drawn, in model coordinates; cleared whenever the mode
    ''' changes and after each finished polyline is raised.
    ''' </summary>
    Private _addedPoints As System.Collections.Generic.List(Of PointF)
    ''' <summary>
    ''' Anchor of the measuring tool, set by each left click in Measuring mode; NaN coordinates mean
    ''' no anchor yet, so OnPaint shows plain coordinates instead of a distance and angle.
    ''' </summary>
    Private _lastAddedPoint As PointF

    ''' <summary>
    ''' Last pointer position in client pixels, kept apart from the model-space mouse location; it
    ''' places the info text and the tooltip and gives the live corner of the selection box.
    ''' </summary>
    Private _mouseLocMeasuring As Point

#End Region
#Region "Holes Selection"
    ''' <summary>
    ''' Holes read back by PasteHolesFromClipboard; while Pasting, OnMouseMove offsets clones of
    ''' them so the first hole follows the pointer.
    ''' </summary>
    Private _holesClipboard As List(Of SlotPatternHole)
    ''' <summary>
    ''' Outcome of the last CheckHoleCollision run; placing, moving, pasting and radius changes
    ''' commit ghost holes only while it is True.
    ''' </summary>
    Private _isSelectionVaid As Boolean
#End Region
#Region "Hole Tooltip"
    'Tooltip
    Private _ttHoverTimer As Timer
    ''' <summary>
    ''' Recreated on each tooltip display and hidden whenever a drag, a new hot hole or the context
    ''' menu starts; Nothing until the first tooltip.
    ''' </summary>
    Private _ttHoverWindow As ToolTip

    ''' <summary>
    ''' The hole whose tooltip was last shown; OnMouseMove restarts the hover timer only for a
    ''' different hole, so resting on the same hole does not reshow it.
    ''' </summary>
    Private _hoveredHole As SlotPatternHole

#End Region

    ''' <summary>No hole size picked and no outline begun yet; a hole's tooltip shows once the pointer rests on it.</summary>
    Public Sub New()
        ' NaN marks that no extra diameter is pending from the context menu; the Add Diameter item
        ' is enabled only while this holds a number.
        _addedRadii = Double.NaN
        _addedPoints = New List(Of PointF)
        ' The half-second interval is the rest time before a hole's tooltip appears; OnMouseMove
        ' stops the timer on each move and restarts it only when a new hole is hovered.
        _ttHoverTimer = New Timer() With {.Interval = 500}
        ' Tick goes through _showToolTip, which also stops the timer, so each hover shows the
        ' tooltip once.
        AddHandler _ttHoverTimer.Tick, Sub(sender, e) _showToolTip()
        ' The timer goes with the editor, so a pending tooltip never shows on a disposed editor.
        AddHandler Disposed, Sub(sender, e) _ttHoverTimer.Dispose()
    End Sub

#Region "Events"
    ''' <summary>
    ''' Raised by OnSelectionChanged after Radii and Loaded have been synced to the new selection.
    ''' </summary>
    Public Event SelectionChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Raised with a copy of the vertex list when a polyline is closed on its first point or
    ''' finished with a right click.
    ''' </summary>
    Public Event PolylineSpecified(sender As Object, e As Aegis.SlotEditor.PolylineEventArgs)
    ''' <summary>
    ''' Raised after edits to the slot's holes: adding, deleting, moving, nudging, pasting, radius
    ''' and loaded changes, and sequencing.
    ''' </summary>
    Public Event ChangesMade(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Most properties raise this through OnPropertyChanged, passing their *_PROPERTY_IDENTIFIER
    ''' constant as the name, which binding code can compare against.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region
#Region "Radii"
    ''' <summary>
    ''' Common Radii for the selected holes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CommonRadii As Double()

#End Region
#Region "Context Menu Handling"
    ''' <summary>
    ''' Root item of the context menu; BuildContextMenu takes it from the first item of the bar it
    ''' is given and fills it, and _showCtxMenu pops it up.
    ''' </summary>
    Friend WithEvents SlotContextMenu As DevComponents.DotNetBar.ButtonItem

    ''' <summary>
    ''' Created by BuildContextMenu; _showCtxMenu enables copy, cut, delete and the reamed submenu
    ''' only when holes are selected, and paste only when the clipboard holds hole data.
    ''' </summary>
    Private _defCtxCopy As CalteNor.Components.ContextMenuItem
    Private _defCtxPaste As CalteNor.Components.ContextMenuItem
    Private _defCtxCut As CalteNor.Components.ContextMenuItem
    Private _defCtxDelete As CalteNor.Components.ContextMenuItem
    Private _defCtxAddReamed As CalteNor.Components.ContextMenuItem

    ''' <summary>
    ''' Editable combo in the reamed submenu; typed text is parsed by _ctxUnloadedDiaChanged, and
    ''' picking a listed diameter applies it at once through _ctxHoleDiaIdxChanged.
    ''' </summary>
    Private _defCtxDiameterSelector As CalteNor.Components.EditableComboContextMenuItem
    ''' <summary>
    ''' Shows the millimetre or inch label beside the combo; DisplayBaseUnits updates it without a
    ''' null check, so BuildContextMenu has to run before that property changes.
    ''' </summary>
    Private _defCtxDiaUnitsLabel As CalteNor.Components.ContextLabelItem

    ''' <summary>
    ''' Applies the typed diameter to the selected holes through _ctxHoleDiaChanged; enabled only
    ''' when the typed text parsed to a valid diameter.
    ''' </summary>
    Private _defCtxAddHoleDiameter As CalteNor.Components.ContextMenuItem
#End Region
#Region "Grid"
    ''' <summary>
    ''' Last sequence number handed out in Sequencing mode; a plain click takes the next number,
    ''' while a Ctrl click reuses the current one.
    ''' </summary>
    Private _nextHoleSequence As Integer

    ''' <summary>
    ''' Defines the grid snap for the editor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GridSnap As GridSnap
#End Region
#Region "Mode Handling"
    Public Const MODE_PROPERTY_IDENTIFIER As String = "Mode"

    ''' <summary>
    ''' The mode decides how left and right clicks, mouse moves and painting behave; Selection is
    ''' the zero value, and Escape or most right clicks return to it.
    ''' </summary>
    Public Enum ModeType
        ''' <summary>
        ''' Selecting components
        ''' </summary>
        Selection = 0
        ''' <summary>
        ''' Adding holes
        ''' </summary>
        AddHole = 1
        ''' <summary>
        ''' Adding polyline
        ''' </summary>
        AddPolyline = 2
        ''' <summary>
        ''' Measuring
        ''' </summary>
        Measuring = 3
        ''' <summary>
        ''' Pasting holes
        ''' </summary>
        Pasting = 4
        ''' <summary>
        ''' Setting the hole sequence
        ''' </summary>
        Sequencing = 5
    End Enum
    Dim _mode As ModeType

    Property Mode As ModeType
        Get
            Return _mode
        End Get
        Set(value As ModeType)
            ' Setting the current mode again does nothing, so the cleanup below runs only on a
            ' real change.
            If Not Me._mode = value Then
                ' Leaving Sequencing drops the selection it used to mark the numbered holes.
                If Me._mode = ModeType.Sequencing Then
                    Me._slotRenderer.SelectedHoles.Clear()
                End If
                ' The cross cursor belongs to Measuring: it is reset when leaving that mode,
                ' before the new value is stored, and set again on entry.
                If Me._mode = ModeType.Measuring Then
                    Cursor = Cursors.Default
                End If

                _mode = value
                If _mode = ModeType.Measuring Then
                    Cursor = Cursors.Cross
                End If

                If Me._slotRenderer IsNot Nothing Then
                    Me._slotRenderer.GhostPreviewError = False
                    Me._slotRenderer.GhostPreviewHoles.Clear()

                    ' Only Selection mode keeps a selection across a mode change; adding, pasting,
                    ' measuring and polyline drawing start with none.
                    If Not Me._mode = ModeType.Selection Then
                        Me._slotRenderer.SelectedHoles.Clear()
                    End If

                    Me._slotRenderer.ShowSequenceLabels = Me._mode = ModeType.Sequencing

                    Me._slotRenderer.AllowSelectUnloaded = Not Me._mode = ModeType.Sequencing


                    If Me._mode = ModeType.Sequencing Then
                        ' Entering Sequencing selects every hole that already has a sequence
                        ' number (anything but -1), so the numbered holes show as selected.
                        Me._slotRenderer.SelectedHoles.AddRange(From h In Me.Slot.Holes Where Not h.Sequence = -1)
                        ' Numbering continues from the highest existing sequence, or from 0 when
                        ' none is positive; with sequences {-1, 2, 3} this is 3, so the next plain
                        ' click assigns 4.
                        _nextHoleSequence = If(Me.Slot.Holes Is Nothing OrElse Me.Slot.Holes.Count <= 0, 0, Math.Max((From h In Me.Slot.Holes Select h.Sequence).Max, 0))
                    End If
                End If

                ' Any unfinished polyline is dropped and the measuring anchor reset to NaN, so
                ' each mode starts fresh.
                _addedPoints.Clear()
                _lastAddedPoint = New PointF(Single.NaN, Single.NaN)
                Me.OnPropertyChanged(MODE_PROPERTY_IDENTIFIER)
                Invalidate()
            End If

        End Set
    End Property

#End Region
#Region "Radii Selection"
    ''' <summary>
    '''  Radii being added
    ''' </summary>
    ''' <remarks></remarks>
    Public Const RADII_PROPERTY_IDENTIFIER As String = "Radii"
    Dim _radii As Double()

    Public Property Radii As Double()
        Get
            Return _radii
        End Get
        Set(value As Double())
            ' Only the same array instance counts as unchanged; an equal but new array still goes
            ' through the preview and apply steps.
            If _radii Is value Then
                Return
            End If

            _radii = value

            ' Outside Selection mode, or with nothing selected, the value is only stored; AddHole
            ' later uses it for the ghost hole under the pointer.
            If Me._mode = ModeType.Selection AndAlso Me._slotRenderer IsNot Nothing AndAlso Me._slotRenderer.SelectedHoles.Count > 0 Then
                Me._slotRenderer.GhostPreviewHoles.Clear()
                For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                    ' Each selected hole is previewed as a clone carrying the new radii, leaving
                    ' the real holes untouched until the check passes.
                    Dim ghost As SlotPatternHole = h.Clone()
                    ghost.Radii = _radii
                    Me._slotRenderer.GhostPreviewHoles.Add(ghost)
                Next

                ' Passing True also checks the ghosts against each other, since larger radii can
                ' make neighbouring selected holes overlap.
                Me.CheckHoleCollision(True)

                If Not Me._isSelectionVaid Then
                    ' Refresh paints the error-marked ghosts before the modal message box blocks
                    ' painting.
                    Me.Refresh()
                    MessageBox.Show(My.Resources.UI_Strings.str_Not_enough_space_for_holes,
                                    My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Me._slotRenderer.GhostPreviewHoles.Clear()
                    ' OnSelectionChanged recomputes Radii from the unchanged holes, so the
                    ' rejected value is replaced and bindings see the holes' actual radii.
                    Me.OnSelectionChanged()
                    Return
                End If

                For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                    h.Radii = _radii
                Next

                Me._slotRenderer.GhostPreviewHoles.Clear()
                Me.Invalidate()
            End If

            ' A rejected value returned earlier, so this notification follows only an accepted
            ' change or one made with no selection.
            OnPropertyChanged(RADII_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Adds the pending context-menu radius to each selected hole's radii; holes that already have
    ''' it keep their radii, and the change is committed only if none of the enlarged holes collide.
    ''' </summary>
    Private Sub _ctxHoleDiaChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Does nothing until _ctxUnloadedDiaChanged or _ctxHoleDiaIdxChanged has set a radius.
        If Not Double.IsNaN(Me._addedRadii) Then
            Me._slotRenderer.GhostPreviewHoles.Clear()
            For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                ' Works on a clone so a failed check leaves the real hole as it was; on success
                ' the clone replaces it.
                h = h.Clone()

                ' BinarySearch expects Radii sorted ascending, and the Array.Sort below keeps that
                ' order for radii added here.
                If Array.BinarySearch(h.Radii, Me._addedRadii) < 0 Then


                    ' VB array bounds are inclusive, so rs has one more slot than Radii; for radii
                    ' {0.003, 0.005} and a new 0.004, rs starts as {0.004, 0.003, 0.005} and
                    ' sorting gives {0.003, 0.004, 0.005}.
                    Dim rs(h.Radii.Count) As Double
                    rs(0) = Me._addedRadii
                    Array.ConstrainedCopy(h.Radii, 0, rs, 1, h.Radii.Count)
                    Array.Sort(rs)

                    h.Radii = rs
                End If
                Me._slotRenderer.GhostPreviewHoles.Add(h)
            Next

            Me.CheckHoleCollision(True)
            If Not Me._isSelectionVaid Then

                Me.Refresh()
                MessageBox.Show(My.Resources.UI_Strings.str_Not_enough_space_for_holes,
                                My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Me._slotRenderer.GhostPreviewHoles.Clear()
            Else
                ' Selected originals are removed by reference and the clones added, so both the
                ' slot and the selection now hold the new objects.
                Me.Slot.Holes.RemoveAll(Function(h As SlotPatternHole) Me._slotRenderer.SelectedHoles.Contains(h))
                Me.Slot.Holes.AddRange(Me._slotRenderer.GhostPreviewHoles)

                Me._slotRenderer.SelectedHoles.Clear()
                Me._slotRenderer.SelectedHoles.AddRange(Me._slotRenderer.GhostPreviewHoles)
                Me._slotRenderer.GhostPreviewHoles.Clear()

                ' Radii and Loaded are resynced from the new holes before ChangesMade is raised.
                Me.OnSelectionChanged()
                Me.OnChangesMade()
            End If

            Me.Invalidate()
        End If

    End Sub

#End Region
#Region "Loaded State Handling"
    ''' <summary>
    ''' Allows to quickly change the loaded state of the hole
    ''' </summary>
    ''' <remarks></remarks>
    Public Const LOADED_PROPERTY_IDENTIFIER As String = "Loaded"
    Dim _loaded As Boolean

    Public Property Loaded As Boolean
        Get
            Return _loaded
        End Get
        Set(value As Boolean)
            If _loaded = value Then
                Return
            End If

            _loaded = value

            ' Outside Selection mode the flag is only stored for AddHole to use on new holes; in
            ' Selection mode it is written to every selected hole at once.
            If Me._mode = ModeType.Selection Then
                If Me._slotRenderer IsNot Nothing AndAlso Me._slotRenderer.SelectedHoles.Count > 0 Then
                    For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                        h.Loaded = _loaded
                    Next
                    Me.OnChangesMade()
                    Me.Invalidate()
                End If
            End If

            OnPropertyChanged(LOADED_PROPERTY_IDENTIFIER)
        End Set
    End Property

#End Region
#Region "Slot Pattern"
    Public Const SLOT_PROPERTY_IDENTIFIER As String = "Slot"
    Dim _slot As SlotPattern

    Public Property Slot As SlotPattern
        Get
            Return _slot
        End Get
        Set(value As SlotPattern)
            If _slot Is value Then
                Return
            End If

            ' The Changed subscription moves from the old pattern to the new one, so outside edits
            ' to the current pattern repaint this control and the old pattern no longer does.
            If _slot IsNot Nothing Then
                RemoveHandler _slot.Changed, AddressOf Me._slotChanged
            End If
            _slot = value
            If _slot IsNot Nothing Then
                AddHandler _slot.Changed, AddressOf Me._slotChanged
            End If
            ' A fresh renderer is built for the new pattern, which starts with a new viewport and
            ' selection; a Nothing pattern leaves no renderer.
            Me._initRenderer()

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SLOT_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Private Sub _slotChanged(sender As Object, e As EventArgs)
        ' Refresh repaints at once rather than queuing an Invalidate.
        Me.Refresh()
    End Sub
#End Region
#Region "Units"
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    Dim _displayBaseUnits As Boolean

    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            If _displayBaseUnits = value Then
                Return
            End If

            _displayBaseUnits = value

            If Me._slotRenderer IsNot Nothing Then
                ' Base units show lengths in millimetres; otherwise the renderer's scale
                ' multiplier is the metres-to-feet factor, about 3.281.
                Me._slotRenderer.ScaleMultipler = If(_displayBaseUnits, 1.0, Length.Convert(1.0, Length.Unit.Meter, Length.Unit.Foot))
            End If
            Me._defCtxDiaUnitsLabel.Text = If(_displayBaseUnits, My.Resources.UI_Strings.str_mm, My.Resources.UI_Strings.str_in)

            OnPropertyChanged(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER)
            Invalidate()
        End Set
    End Property

#End Region
#Region "Colors Handling"
    Public Const TOP_COLOR_PROPERTY_IDENTIFIER As String = "TopColor"

    Dim _topColor As Color

    ''' <summary>
    ''' Top and bottom colours are the ends of the vertical gradient OnPaintBackground draws behind
    ''' the renderer.
    ''' </summary>
    Public Property TopColor As Color
        Get
            Return _topColor
        End Get
        Set(value As Color)
            If _topColor = value Then
                Return
            End If

            _topColor = value
            Invalidate()
            OnPropertyChanged(TOP_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Const BOTTOM_COLOR_PROPERTY_IDENTIFIER As String = "BottomColor"

    Dim _bottomColor As Color

    Public Property BottomColor As Color
        Get
            Return _bottomColor
        End Get
        Set(value As Color)
            If _bottomColor = value Then
                Return
            End If

            _bottomColor = value
            Invalidate()
            OnPropertyChanged(BOTTOM_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property


    Public Const VIEWPORT_TEXT_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextColor"
    Dim _viewportTextColor As Color

    Public Property ViewportTextColor As Color
        Get
            Return _viewportTextColor
        End Get
        Set(value As Color)
            If _viewportTextColor = value Then
                Return
            End If

            _viewportTextColor = value
            ' The same colour serves for the renderer's text and grid and for the crosshair,
            ' polyline and info text OnPaint draws; _initRenderer copies it into each new
            ' renderer.
            If Me._slotRenderer IsNot Nothing Then
                Me._slotRenderer.TextColor = _viewportTextColor
                Me._slotRenderer.GridColor = _viewportTextColor
            End If
            Invalidate()

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(VIEWPORT_TEXT_COLOR_PROPERTY_IDENTIFIER))
        End Set
    End Property


#End Region

#End Region
#Region "Renderer Handling"
    ''' <summary>
    ''' Builds the renderer for _slot and copies the editor's size, unit scale and colours into it;
    ''' with no slot the renderer stays Nothing, which most members check for before doing anything.
    ''' </summary>
    Private Sub _initRenderer()
        If Me._slot Is Nothing Then
            Me._slotRenderer = Nothing
            Exit Sub
        End If

        Me._slotRenderer = New SlotPatternRenderer2D(Me._slot)
        Me._slotRenderer.Bounds = New Rectangle(New Point(0, 0), Size)
        Me._slotRenderer.ScaleMultipler = If(Me._displayBaseUnits, 1.0, Length.Convert(1.0, Length.Unit.Meter, Length.Unit.Foot))
        Me._slotRenderer.TextColor = Me._viewportTextColor
        Me._slotRenderer.GridColor = Me._viewportTextColor
        Me._slotRenderer.ShowSlotBoundry = True
        ' _viewport refers to the renderer's viewport; pan, zoom and arrow keys change it and then
        ' assign it back to the renderer so the next draw uses the new view.
        Me._viewport = Me._slotRenderer.Viewport
    End Sub

#End Region
#Region "Methods"
#Region "Events"
    ''' <summary>
    ''' Compares two radius arrays element by element with exact equality, so order matters and both
    ''' arrays must be present; {0.003, 0.005} and {0.005, 0.003} count as different.
    ''' </summary>
    Private Function _radiiEqual(a As Double(), b As Double()) As Boolean
        If Not a.Count = b.Count Then
            Return False
        End If

        For i As Integer = 0 To a.Count - 1
            If Not a(i) = b(i) Then
                Return False
            End If
        Next

        Return True
    End Function

    Private Sub OnChangesMade()
        RaiseEvent ChangesMade(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Syncs Radii and Loaded from the selection: Radii becomes the radii all selected holes share,
    ''' or an empty array when they differ, and Loaded is True only when no scanned hole is
    ''' unloaded. With nothing selected both keep their values and only SelectionChanged is raised.
    ''' </summary>
    Protected Overridable Sub OnSelectionChanged()
        If Me._slotRenderer.SelectedHoles.Count > 0 Then
            Dim selRadii As Double() = Me._slotRenderer.SelectedHoles(0).Radii
            Dim allLoaded As Boolean = True

            For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                If Not h.Loaded Then
                    allLoaded = False
                End If

                If Not _radiiEqual(selRadii, h.Radii) Then
                    selRadii = New Double() {}
                    Exit For
                End If
            Next

            ' The backing fields are written directly so the Radii and Loaded setters don't
            ' reapply the values to the holes; notifications are raised only when a value really
            ' changes.
            If Not _radiiEqual(_radii, selRadii) Then
                _radii = selRadii
                OnPropertyChanged(RADII_PROPERTY_IDENTIFIER)
            End If

            If Not allLoaded = Me._loaded Then
                Me._loaded = allLoaded
                Me.OnPropertyChanged(LOADED_PROPERTY_IDENTIFIER)
            End If

        End If

        RaiseEvent SelectionChanged(Me, New System.EventArgs)
    End Sub

    Protected Overridable Sub OnPolylineAdded()
        ' ToArray hands listeners a copy, so clearing the list right after leaves their points
        ' intact.
        RaiseEvent PolylineSpecified(Me, New PolylineEventArgs(Me._addedPoints.ToArray))
        Me._addedPoints.Clear()
        Invalidate()
    End Sub


    ''' <summary>
    ''' Rebuilds the context menu inside the first item of the given bar: Cut, Copy, Paste, Delete,
    ''' then an Add Reamed Diameter submenu holding a row of label, diameter combo and units label,
    ''' plus an Add Diameter item. It must run before the menu is shown or DisplayBaseUnits is
    ''' changed, since both use the items created here.
    ''' </summary>
    Public Sub BuildContextMenu(ctxBar As DevComponents.DotNetBar.ContextMenuBar)
        Me.SlotContextMenu = DirectCast(ctxBar.Items(0), DevComponents.DotNetBar.ButtonItem)
        Me.SlotContextMenu.SubItems.Clear()

        Me._defCtxCopy = New CalteNor.Components.ContextMenuItem(ctxBar,
                                                                  My.Resources.UI_Strings.str_Copy,
                                                                  My.Resources.clipboard_copy)

        AddHandler Me._defCtxCopy.Click, AddressOf Me._ctxCopy


        Me._defCtxCut = New CalteNor.Components.ContextMenuItem(ctxBar,
                                                                 My.Resources.UI_Strings.str_Cut,
                                                                 My.Resources.clipboard_cut)

        AddHandler Me._defCtxCut.Click, AddressOf Me._ctxCut


        Me._defCtxPaste = New CalteNor.Components.ContextMenuItem(ctxBar,
                                                                   My.Resources.UI_Strings.str_Paste,
                                                                   My.Resources.clipboard_paste_16x16)

        AddHandler Me._defCtxPaste.Click, AddressOf Me._ctxPaste

        Me._defCtxDelete = New CalteNor.Components.ContextMenuItem(ctxBar,
                                                                    My.Resources.UI_Strings.str_Delete,
                                                                    My.Resources.delete_16x16)
        ' BeginGroup starts a new group before Delete and before the reamed submenu, setting them
        ' apart from the clipboard items.
        Me._defCtxDelete.BeginGroup = True
        AddHandler Me._defCtxDelete.Click, AddressOf Me._ctxDelete

        Me._defCtxAddReamed = New CalteNor.Components.ContextMenuItem(ctxBar,
                                                                       My.Resources.UI_Strings.str_Add_Reamed_Diameter,
                                                                       My.Resources.add_hole_16x16)
        Me._defCtxAddReamed.BeginGroup = True


        Me._defCtxAddHoleDiameter = New CalteNor.Components.ContextMenuItem(ctxBar,
                                                                             My.Resources.UI_Strings.str_Add_Diameter,
                                                                             My.Resources.add_hole_16x16)

        AddHandler Me._defCtxAddHoleDiameter.Click, AddressOf Me._ctxHoleDiaChanged

        ' The horizontal container keeps the label, the combo and the units label on one row.
        Dim ctxBarReamedSelector As New DevComponents.DotNetBar.ItemContainer()
        ctxBarReamedSelector.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal

        Dim ctxBarReamedSelectorLabel As New CalteNor.Components.ContextLabelItem(True) With {
                .Text = My.Resources.UI_Strings.str_Diameter
                }

        Me._defCtxDiameterSelector = New CalteNor.Components.EditableComboContextMenuItem() With {.ComboWidth = 50, .ItemHeight = 20, .DropDownWidth = 65, .DropDownHeight = 200}

        AddHandler Me._defCtxDiameterSelector.ComboBoxTextChanged, AddressOf _ctxUnloadedDiaChanged
        AddHandler Me._defCtxDiameterSelector.SelectedIndexChanged, AddressOf _ctxHoleDiaIdxChanged

        Me._defCtxDiameterSelector.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center

        Me._defCtxDiaUnitsLabel = New CalteNor.Components.ContextLabelItem(False) With {
                .Text = If(Me._displayBaseUnits, My.Resources.UI_Strings.str_mm, My.Resources.UI_Strings.str_in)
                }

        ctxBarReamedSelector.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {ctxBarReamedSelectorLabel, Me._defCtxDiameterSelector, Me._defCtxDiaUnitsLabel})


        Me._defCtxAddReamed.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {ctxBarReamedSelector, Me._defCtxAddHoleDiameter})

        Me.SlotContextMenu.SubItems.AddRange(New CalteNor.Components.ContextMenuItem() {Me._defCtxCut, Me._defCtxCopy, Me._defCtxPaste, Me._defCtxDelete, Me._defCtxAddReamed})
    End Sub

    Private Sub _ctxCopy()
        Me.CopySelectedHolesToClipboard()
    End Sub

    ''' <summary>
    ''' Cut is a copy followed by a delete of the same selection.
    ''' </summary>
    Private Sub _ctxCut()
        Me.CopySelectedHolesToClipboard()
        Me.DeleteSelectedHoles()
    End Sub

    Private Sub _ctxPaste()
        Me.PasteHolesFromClipboard()
    End Sub

    Private Sub _ctxDelete()
        Me.DeleteSelectedHoles()
    End Sub
    ''' <summary>
    ''' Handles changes of the diameter text in the context menu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _ctxUnloadedDiaChanged(sender As Object, e As EventArgs)
        ' Parses the typed diameter into a radius in metres. Blank text clears the pending value
        ' and disables Add Diameter without marking an error; otherwise the combo stays pink until
        ' the text parses to a number above 0 and below 2000 in display units. In millimetres 10
        ' gives 10 / 2000 = 0.005 m; in inches 0.5 gives 0.0127 m / 2 = 0.00635 m.
        Dim result As Double = Double.NaN
        ' Reset first so invalid text leaves no stale radius behind.
        Me._addedRadii = Double.NaN
        Dim resultText As String = Me._defCtxDiameterSelector.Text

        If String.IsNullOrWhiteSpace(resultText) Then
            Me._defCtxDiameterSelector.ComboBoxEx.BackColor = Color.White
            Me._defCtxAddHoleDiameter.Enabled = False
            Return
        End If

        Me._defCtxDiameterSelector.ComboBoxEx.BackColor = Color.Pink
        If Double.TryParse(resultText, result) AndAlso result > 0 And result < 2000 Then
            If Me.DisplayBaseUnits Then
                Me._addedRadii = result / 2000
            Else
                Me._addedRadii = Length.Convert(result, Length.Unit.Inch, Length.Unit.Meter) / 2
            End If
            Me._defCtxDiameterSelector.ComboBoxEx.BackColor = Color.White
        End If

        Me._defCtxAddHoleDiameter.Enabled = Not Double.IsNaN(Me._addedRadii)
    End Sub

    Private Sub _ctxHoleDiaIdxChanged(sender As Object, e As EventArgs)
        Dim lab As DevComponents.DotNetBar.LabelItem
        ' Picking a listed diameter applies it immediately: the item's Tag holds the radius in
        ' metres that _showCtxMenu stored, and a cleared selection index does nothing.
        If Me._defCtxDiameterSelector.SelectedIndex > -1 Then
            lab = CType(Me._defCtxDiameterSelector.Items(Me._defCtxDiameterSelector.SelectedIndex), DevComponents.DotNetBar.LabelItem)
        Else
            Return
        End If


        Me._addedRadii = DirectCast(lab.Tag, Double)
        Me._ctxHoleDiaChanged(Nothing, Nothing)

        If Me.SlotContextMenu IsNot Nothing Then
            Me.SlotContextMenu.ClosePopup()
            ' Closing the popup also clears the pending radius, so the next menu opens with none.
            Me._addedRadii = Double.NaN
        End If

    End Sub

#End Region
#Region "Hole Selection"
    ''' <summary>
    ''' Gets a list of Curerntly selected holes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedHoles As List(Of SlotPatternHole)
        Get
            ' Without a renderer a new empty list comes back and additions to it are lost;
            ' otherwise the renderer's own list is returned, and changing it changes the selection
            ' directly.
            If Me._slotRenderer Is Nothing Then
                Return New List(Of SlotPatternHole)
            Else
                Return Me._slotRenderer.SelectedHoles
            End If
        End Get
    End Property

    ''' <summary>
    ''' These display toggles pass straight to the renderer and repaint; without a renderer the
    ''' setter does nothing and the getter reports False.
    ''' </summary>
    Public Property ShowHoleLabels As Boolean
        Get
            If Me._slotRenderer IsNot Nothing Then
                Return Me._slotRenderer.ShowHoleLabels
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me._slotRenderer IsNot Nothing Then
                Me._slotRenderer.ShowHoleLabels = value
                Me.Refresh()
            End If
        End Set
    End Property

    Public Property ShowGrid As Boolean
        Get
            If Me._slotRenderer IsNot Nothing Then
                Return Me._slotRenderer.ShowGrid
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me._slotRenderer IsNot Nothing Then
                Me._slotRenderer.ShowGrid = value
                Me.Refresh()
            End If
        End Set
    End Property

    Public Property ShowSequenceLabels As Boolean
        Get
            If Me._slotRenderer IsNot Nothing Then
                Return Me._slotRenderer.ShowSequenceLabels
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me._slotRenderer IsNot Nothing Then
                Me._slotRenderer.ShowSequenceLabels = value
                Me.Refresh()
            End If
        End Set
    End Property

    Public Property ShowRatio As Boolean
        Get
            If Me._slotRenderer IsNot Nothing Then
                Return Me._slotRenderer.ShowScaleRatio
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me._slotRenderer IsNot Nothing Then
                Me._slotRenderer.ShowScaleRatio = value
                Me.Refresh()
            End If
        End Set
    End Property


    Public Property ShowAxisLabels As Boolean
        Get
            If Me._slotRenderer IsNot Nothing Then
                Return Me._slotRenderer.ShowAxisLabels
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me._slotRenderer IsNot Nothing Then
                Me._slotRenderer.ShowAxisLabels = value
                Me.Refresh()
            End If
        End Set
    End Property

#End Region
#Region "Drawing Routines"
    Protected Overrides Sub OnResize(e As System.EventArgs)
        MyBase.OnResize(e)
        Invalidate()
        If Me._slotRenderer IsNot Nothing Then
            ' The renderer's bounds follow the control size so it draws across the whole client
            ' area.
            Me._slotRenderer.Bounds = New RectangleF(New Point(0, 0), Size)
        End If
    End Sub

    ''' <summary>
    ''' The renderer draws the slot first; this method then overlays the guides for the current
    ''' state and one block of info text beside the pointer. Only one branch applies, chosen by drag
    ''' state before mode.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        If Me._slotRenderer Is Nothing Then
            Exit Sub
        End If

        Me._slotRenderer.Draw(e.Graphics, True)

        Dim infoTxt As String = Nothing

        ' While dragging holes, _mouseLocation holds the hot hole's target position, so a target
        ' at (0.03, 0.04) m shows 30.00mm, 40.00mm and 50.00mm in base units.
        If Me._mouseState = EMouseState.MovingHoles Then
            'Display the location of the moved hole and its distance to the origin
            infoTxt = String.Format("{0}{1}{2}{3}{4}", LengthString(Me._mouseLocation.X), System.Environment.NewLine, LengthString(Me._mouseLocation.Y), System.Environment.NewLine,
                                    LengthString(Math.Sqrt(Math.Pow(Me._mouseLocation.X, 2) + Math.Pow(Me._mouseLocation.Y, 2))))

            ' Dotted lines run from the target to each axis and to the origin.
            Using p As New Pen(Color.Black, 1)
                p.DashStyle = Drawing2D.DashStyle.Dot
                Dim pntS As PointF = Me._viewport.Model2DToScreen(Me._mouseLocation)
                Dim originS As PointF = Me._viewport.Model2DToScreen(New Point(0, 0))
                e.Graphics.DrawLine(p, pntS.X, pntS.Y, pntS.X, originS.Y)
                e.Graphics.DrawLine(p, pntS.X, pntS.Y, originS.X, pntS.Y)
                e.Graphics.DrawLine(p, pntS.X, pntS.Y, originS.X, originS.Y)
            End Using

        ElseIf Me._mouseState = EMouseState.BoxedSelection Then
            'Draw the selection box
            Dim downLocS As PointF = Me._viewport.Model2DToScreen(Me._mouseDownLocation)
            ' The box joins the press point, mapped back to screen, with the live pointer pixel;
            ' min and max normalise it so dragging in any direction gives a positive width and
            ' height.
            Dim minX As Single = Math.Min(downLocS.X, CSng(Me._mouseLocMeasuring.X))
            Dim minY As Single = Math.Min(downLocS.Y, CSng(Me._mouseLocMeasuring.Y))
            Dim maxX As Single = Math.Max(downLocS.X, CSng(Me._mouseLocMeasuring.X))
            Dim maxY As Single = Math.Max(downLocS.Y, CSng(Me._mouseLocMeasuring.Y))
            e.Graphics.DrawRectangle(Pens.Blue, New Rectangle(CInt(minX), CInt(minY), CInt(maxX - minX), CInt(maxY - minY)))

        ElseIf Me.Mode = ModeType.AddPolyline Then
            ' Crosshair and coordinates appear only while the pointer is inside and no drag is
            ' running.
            If Me._isMouseInClient And Me._mouseState = EMouseState.None Then
                infoTxt = String.Format("{0}{1}{2}", LengthString(Me._mouseLocation.X), System.Environment.NewLine, LengthString(Me._mouseLocation.Y))

                'Draw crosshair at the mouse location
                Dim crossLoc As PointF = Me._viewport.Model2DToScreen(Me._mouseLocation)
                Using p As New Pen(Me._viewportTextColor, 2)
                    e.Graphics.DrawLine(p, crossLoc.X, crossLoc.Y - 10, crossLoc.X, crossLoc.Y + 10)
                    e.Graphics.DrawLine(p, crossLoc.X - 10, crossLoc.Y, crossLoc.X + 10, crossLoc.Y)
                End Using
            End If

            Using proj As New Pen(Me._viewportTextColor)
                'Draw added polyline
                If Me._addedPoints.Count > 0 Then
                    Dim prevPntm As PointF = Me._addedPoints(0)
                    Dim prevPnt As PointF = Me._viewport.Model2DToScreen(prevPntm)
                    ' span sums the model lengths of the drawn segments and then adds the
                    ' rubber-band segment to the pointer; vertices (0, 0), (0.03, 0), (0.03, 0.04)
                    ' give 0.07 m before the pointer segment.
                    Dim span As Double = 0
                    For i As Integer = 1 To Me._addedPoints.Count - 1
                        Dim pnt As PointF = Me._addedPoints(i)

                        span += VectorF.FromDifferenceOf(prevPntm, pnt).Length()

                        Dim pntS As PointF = Me._viewport.Model2DToScreen(pnt)
                        e.Graphics.DrawSafeLine(proj, prevPnt, pntS)

                        prevPnt = pntS
                        prevPntm = pnt
                    Next

                    If Me._isMouseInClient And Me._mouseState = EMouseState.None Then
                        'Draw distance display to mouse cursor
                        span += VectorF.FromDifferenceOf(Me._mouseLocation, Me._addedPoints.Last).Length()

                        If infoTxt IsNot Nothing Then
                            infoTxt = infoTxt & System.Environment.NewLine & LengthString(span)
                        End If
                        Dim mouseLocS As PointF = Me._viewport.Model2DToScreen(Me._mouseLocation)

                        e.Graphics.DrawSafeLine(proj, prevPnt, mouseLocS)
                    End If
                End If
            End Using

        ElseIf Me.Mode = ModeType.Measuring And Me._isMouseInClient Then
            Dim measureMouseLoc As PointF = Me._viewport.Model2DToScreen(Me._mouseLocation)
            ' Without an anchor the tool shows pointer coordinates; after a click it shows
            ' distance and bearing from the anchor.
            If Single.IsNaN(Me._lastAddedPoint.X) Then
                infoTxt = String.Format("{0}{1}{2}", LengthString(Me._mouseLocation.X), System.Environment.NewLine, LengthString(Me._mouseLocation.Y))
            Else
                Dim delta As VectorF = VectorF.FromDifferenceOf(Me._mouseLocation, Me._lastAddedPoint)
                infoTxt = LengthString(delta.Length())

                Dim pnt2 As PointF = Me._slotRenderer.Viewport.Model2DToScreen(Me._lastAddedPoint)
                Dim lineDir As VectorF = VectorF.FromDifferenceOf(measureMouseLoc, pnt2)
                Dim lineNorm As VectorF = lineDir.Norm()
                ' The perpendicular is scaled to twice the larger control dimension so the dashed
                ' lines through both ends cross the whole view.
                Dim perp As VectorF = CSng(2 * Math.Max(Me.Width, Me.Height)) * lineNorm.Perp()

                Using p As New Pen(Color.Black, 1)
                    p.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(4, 4, True)
                    e.Graphics.DrawSafeLine(p, pnt2, measureMouseLoc)
                End Using

                delta = delta.Norm()
                ' The angle is measured clockwise from the +Y direction: a pointer straight right
                ' of the anchor gives 90 degrees, straight below 180 and straight left 270.
                Dim agleDeg As Double = Math.Atan2(-delta.X, -delta.Y) + Math.PI
                infoTxt &= String.Format(My.Resources.UI_Strings.str_Angle_deg, System.Environment.NewLine, agleDeg / Math.PI * 180)

                Using p As New Pen(Color.Black, 1)
                    p.DashStyle = Drawing2D.DashStyle.Custom
                    p.DashPattern = New Single() {6, 3}

                    e.Graphics.DrawSafeLine(p, measureMouseLoc.X - perp.X, measureMouseLoc.Y - perp.Y, measureMouseLoc.X + perp.X, measureMouseLoc.Y + perp.Y)
                    e.Graphics.DrawSafeLine(p, pnt2.X - perp.X, pnt2.Y - perp.Y, pnt2.X + perp.X, pnt2.Y + perp.Y)
                End Using
            End If
        End If

        ' An invalid placement during a move, paste or add suppresses the info text, leaving the
        ' error-marked ghosts and the No cursor as feedback.
        If (Me._mouseState = EMouseState.MovingHoles Or Me.Mode = ModeType.Pasting Or Me.Mode = ModeType.AddHole) And Not Me._isSelectionVaid Then
            infoTxt = Nothing
        End If

        If infoTxt IsNot Nothing Then
            ' The text sits 10 pixels right of and below the pointer.
            TextRenderer.DrawText(e.Graphics, infoTxt, Me.Font, New Point(Me._mouseLocMeasuring.X + 10, Me._mouseLocMeasuring.Y + 10), Me._viewportTextColor)
        End If

    End Sub

    ''' <summary>
    '''  Paint the background
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnPaintBackground(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(e)

        ' LinearGradientBrush throws OutOfMemoryException for an empty rectangle, as when the
        ' control has zero width or height; that case skips the gradient and keeps the base
        ' background.
        Try
            Dim rect As New Rectangle(New Point(0, 0), Me.Size)
            Using br As New Drawing2D.LinearGradientBrush(rect, Me._topColor, Me._bottomColor, 90.0F)
                e.Graphics.FillRectangle(br, rect)
            End Using
        Catch ex As OutOfMemoryException
        End Try
    End Sub

#End Region
#Region "Clipboard and Hole Copy/Pasting Routines"
    ''' <summary>
    ''' Serialises the selected holes into a memory stream in the current release's format and puts
    ''' it on the clipboard under the slot-hole format id that paste and the context menu look for.
    ''' With nothing selected the clipboard is left as it was.
    ''' </summary>
    Public Sub CopySelectedHolesToClipboard()
        If _slotRenderer.SelectedHoles.Count = 0 Then
            Exit Sub
        End If

        Dim clpData As New System.IO.MemoryStream()

        SlotPattern.WriteHolesToStream(_slotRenderer.SelectedHoles, clpData, calmeZo.Aegis.Base.Versions.Releases.Current)
        clpData.Flush()

        Clipboard.SetDataObject(New DataObject(GlobalSettings.ClipboardSlotPatternHolesIdentifier, clpData))
    End Sub

    ''' <summary>
    ''' Removes every selected hole from the slot by reference, then empties the selection;
    ''' OnSelectionChanged then only raises SelectionChanged, as nothing is selected.
    ''' </summary>
    Public Sub DeleteSelectedHoles()
        'Delete the holes
        Me.Slot.Holes.RemoveAll(Function(h As SlotPatternHole) Me._slotRenderer.SelectedHoles.Contains(h))

        Me._slotRenderer.SelectedHoles.Clear()
        Me.OnSelectionChanged()
        Me.OnChangesMade()
        Me.Invalidate()
    End Sub

    Public Sub PasteHolesFromClipboard()
        ' Clipboard content not stored under the slot-hole format gives Nothing here, and paste
        ' then does nothing.
        Dim clpData As IO.MemoryStream = DirectCast(Clipboard.GetDataObject.GetData(GlobalSettings.ClipboardSlotPatternHolesIdentifier, False), IO.MemoryStream)

        If clpData Is Nothing Then
            Exit Sub
        End If

        _holesClipboard = SlotPattern.ReadHolesFromStream(clpData)
        ' Switching to Pasting clears ghosts and selection; the pasted holes appear as ghosts on
        ' the next mouse move, and a left click places them.
        Me.Mode = ModeType.Pasting
        Me._slotRenderer.SelectedHoles.Clear()
        Me.Invalidate()
    End Sub
#End Region
#Region "Key Handling"
    ''' <summary>
    ''' Runs before key events reach OnKeyDown, and returning True consumes the key. Arrows pan the
    ''' view unless holes are selected; Delete, Ctrl+C, Ctrl+X, Ctrl+V and Escape run their
    ''' commands; other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        If Me._viewport Is Nothing Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        ' With holes selected, arrow keys go on to OnKeyDown, which nudges the holes.
        If (keyData = Keys.Up OrElse keyData = Keys.Down OrElse keyData = Keys.Left OrElse keyData = Keys.Right) AndAlso
           Me._slotRenderer IsNot Nothing AndAlso Me._slotRenderer.SelectedHoles.Count > 0 Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        If keyData = Keys.Up Then
            ' 10 / Scale turns a 10-pixel step into model units, so at a scale of 200 the center
            ' moves by 0.05. Up lowers the center's Y and Left raises its X.
            Me._viewport.Center = New PointF(Me._viewport.Center.X, CSng(Me._viewport.Center.Y - (10 / Me._viewport.Scale)))
        ElseIf keyData = Keys.Down Then
            Me._viewport.Center = New PointF(Me._viewport.Center.X, CSng(Me._viewport.Center.Y + (10 / Me._viewport.Scale)))
        ElseIf keyData = Keys.Left Then
            Me._viewport.Center = New PointF(CSng(Me._viewport.Center.X + (10 / Me._viewport.Scale)), Me._viewport.Center.Y)
        ElseIf keyData = Keys.Right Then
            Me._viewport.Center = New PointF(CSng(Me._viewport.Center.X - (10 / Me._viewport.Scale)), Me._viewport.Center.Y)
        ElseIf keyData = Keys.Delete Then
            Me.DeleteSelectedHoles()

        ElseIf keyData = (Keys.C Or Keys.Control) Then
            Me.CopySelectedHolesToClipboard()

        ElseIf keyData = (Keys.X Or Keys.Control) Then
            Me.CopySelectedHolesToClipboard()
            Me.DeleteSelectedHoles()

        ElseIf keyData = (Keys.V Or Keys.Control) Then
            Me.PasteHolesFromClipboard()
        ElseIf keyData = Keys.Escape Then
            Me.Mode = ModeType.Selection
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        If Me._slotRenderer IsNot Nothing Then
            ' Handled keys write the viewport back to the renderer and repaint at once.
            Me._slotRenderer.Viewport = Me._viewport
        End If

        Me.Refresh()
        Return True
    End Function

#End Region
#Region "Mouse Handling"
#Region "Zoom & Pan"
    Protected Overrides Sub OnMouseWheel(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseWheel(e)
        Dim delta As Integer = e.Delta

        If Me._viewport IsNot Nothing Then
            If Me._slotRenderer IsNot Nothing AndAlso Me.ClientRectangle.Contains(e.Location) Then
                ' Each wheel unit scales by 1.002, so a 120-unit notch multiplies the scale by
                ' about 1.27 and a backward notch divides by it; zooming in stops once the scale
                ' would pass 500000, while zooming out has no limit here.
                Dim sMod As Single = CSng(Math.Pow(1.002, delta))

                ' Limit the zoom scale
                If (Me._viewport.Scale * sMod) > 500000 Then
                    Return
                End If

                Me._viewport.Scale *= sMod

                ' xy is the offset from the view center to the model point under the pointer,
                ' taken after the new scale is set.
                Dim xy As VectorF = VectorF.FromDifferenceOf(Me._viewport.ScreenTo2DModel(New PointF(CSng(e.X), CSng(e.Y))),
                                                            Me._viewport.Center)

                ' Subtracting (1 - sMod) times xy moves the center toward the pointer when zooming
                ' in (a factor of 1.27 shifts it by 0.27 of xy) and away from it when zooming out.
                Me._viewport.Center = Me._viewport.Center - (1 - sMod) * xy

                Me._slotRenderer.Viewport = Me._viewport
                Refresh()

            End If
        End If
    End Sub
#End Region
#Region "Mouse Text Display"
    ''' <summary>
    ''' Lengths arrive in metres and show with two decimals in millimetres or four significant
    ''' digits in inches, with a double-quote mark as the inch sign, so 0.0127 shows as 12.70mm or
    ''' 0.5".
    ''' </summary>
    Public Function DiameterString(value As Double) As String
        If Me.DisplayBaseUnits Then
            Dim result As Double = Length.Convert(value, Length.Unit.Meter, Length.Unit.Millimeter)
            Return String.Format("{0}{1}", result.ToString("F2"), "mm")
        Else
            Dim result As Double = Length.Convert(value, Length.Unit.Meter, Length.Unit.Inch)
            Return String.Format("{0}{1}", result.ToString("G4"), """")
        End If

    End Function

    Protected Function LengthString(value As Double) As String
        If Me.DisplayBaseUnits Then
            Dim result As Double = Length.Convert(value, Length.Unit.Meter, Length.Unit.Millimeter)
            Return String.Format("{0}{1}", result.ToString("F2"), "mm")
        Else
            Dim result As Double = Length.Convert(value, Length.Unit.Meter, Length.Unit.Inch)
            Return String.Format("{0}{1}", result.ToString("G4"), "in")
        End If
    End Function

#End Region
#Region "Slot rendering events"
    ''' <summary>
    ''' Marks the ghost holes invalid when two circles overlap, meaning their center distance is
    ''' less than the sum of their radii; touching exactly passes, so radii 4 and 6 with centers 10
    ''' apart are fine. Stops at the first overlap, setting _isSelectionVaid, GhostPreviewError and
    ''' the cursor (No on failure, Cross on success).
    ''' </summary>
    Private Sub CheckHoleCollision(useSelection As Boolean)
        ' useSelection also checks ghosts against each other, which radius changes need; moves and
        ' pastes shift all ghosts by one offset, so their spacing cannot change and those callers
        ' pass False.
        If useSelection Then
            'Detect collisions among the ghosts
            For g1 As Integer = 0 To Me._slotRenderer.GhostPreviewHoles.Count - 1
                Dim g1Hole As SlotPatternHole = Me._slotRenderer.GhostPreviewHoles(g1)
                For g2 As Integer = 0 To g1 - 1
                    Dim g2Hole As SlotPatternHole = Me._slotRenderer.GhostPreviewHoles(g2)
                    Dim delta As VectorF = VectorF.FromDifferenceOf(g1Hole.Point, g2Hole.Point)
                    If delta.Length() < g1Hole.Radius + g2Hole.Radius Then
                        Me._isSelectionVaid = False

                        Cursor = Cursors.No

                        Me._slotRenderer.GhostPreviewError = True
                        Exit Sub
                    End If
                Next

            Next
        End If

        'Detect collisions between the ghosts and the unselected holes
        Dim holes As New List(Of SlotPatternHole)(Me.Slot.Holes)
        ' Selected holes are left out because their ghosts stand in for them; in add and paste
        ' modes the selection is empty, so every hole is checked.
        holes.RemoveAll(Function(a As SlotPatternHole) Me._slotRenderer.SelectedHoles.Contains(a))

        For Each h As SlotPatternHole In holes
            For Each g As SlotPatternHole In Me._slotRenderer.GhostPreviewHoles
                Dim delta As VectorF = VectorF.FromDifferenceOf(h.Point, g.Point)
                If delta.Length() < h.Radius + g.Radius Then
                    Me._isSelectionVaid = False

                    Cursor = Cursors.No

                    Me._slotRenderer.GhostPreviewError = True
                    Exit Sub
                End If
            Next
        Next

        Cursor = Cursors.Cross
        Me._slotRenderer.GhostPreviewError = False
        Me._isSelectionVaid = True
    End Sub

    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Every move stops the hover timer, so a tooltip only appears after the pointer rests for
        ' the timer's interval.
        Me._ttHoverTimer.Stop()
        Me._isMouseInClient = True
        Me._mouseLocMeasuring = e.Location
        If Me._slotRenderer Is Nothing Then
            Return
        End If

        ' A drag starts only once the pointer is more than 4 pixels from the press point, measured
        ' through the viewport snapshot; smaller moves stay a click.
        If Not Me._hasMouseMoved AndAlso (Me._mouseState = EMouseState.Panning Or Me._mouseState = EMouseState.MovingHoles) Then
            Dim mouseDelta As VectorF = VectorF.FromDifferenceOf(Me._prevViewport.Model2DToScreen(Me._mouseDownLocation), e.Location)
            If mouseDelta.Length() > 4 Then
                Me._hasMouseMoved = True
            End If
        End If

        If Me._mouseState = EMouseState.Panning Then
            If Not Me._hasMouseMoved Then
                Return
            End If

            If Me._ttHoverWindow IsNot Nothing Then
                Me._ttHoverWindow.Hide(Me)
            End If

            ' Both points are in the snapshot's model space, so their difference is the true drag
            ' distance; shifting the center against it makes the content follow the pointer with
            ' no feedback from the view being changed.
            Dim panLoc As PointF = Me._prevViewport.ScreenTo2DModel(e.Location)
            Me._viewport.Center = Me._prevViewport.Center - VectorF.FromDifferenceOf(panLoc, Me._mouseDownLocation)

            Me._slotRenderer.Viewport = Me._viewport
            Me.Refresh()
            Return
        End If

        If Me._mouseState = EMouseState.MovingHoles Then
            If Not Me._hasMouseMoved Then
                Return
            End If

            If Me._ttHoverWindow IsNot Nothing Then
                Me._ttHoverWindow.Hide(Me)
            End If

            ' Dragging an unselected hole selects it first, replacing the selection unless Ctrl is
            ' held.
            If Not Me._slotRenderer.SelectedHoles.Contains(Me._slotRenderer.HotHole) Then
                If Not Control.ModifierKeys = Keys.Control Then
                    Me._slotRenderer.SelectedHoles.Clear()
                End If
                Me._slotRenderer.SelectedHoles.Add(Me._slotRenderer.HotHole)
                Me.OnSelectionChanged()
                Me.OnChangesMade()
            End If

            ' moveDelta is the pointer's model offset since the press, applied to the hot hole;
            ' with a grid, the hot hole's target is snapped and the delta recomputed from it, so
            ' the hot hole lands on the grid and the other holes keep their offsets to it.
            Dim moveDelta As VectorF = VectorF.FromDifferenceOf(Me._prevViewport.ScreenTo2DModel(e.Location), Me._mouseDownLocation)
            If Me.GridSnap IsNot Nothing Then
                Dim snapped As PointF = Me.GridSnap.Snap(New PointF(CSng(Me._slotRenderer.HotHole.X + moveDelta.X), CSng(Me._slotRenderer.HotHole.Y + moveDelta.Y)))

                ' An unchanged snapped target skips rebuilding the ghosts.
                If Me._mouseLocation.Equals(snapped) Then
                    Return
                End If
                Me._mouseLocation = snapped
                moveDelta = VectorF.FromDifferenceOf(snapped, Me._slotRenderer.HotHole.Point)
            Else
                Me._mouseLocation = New PointF(CSng(Me._slotRenderer.HotHole.X + moveDelta.X), CSng(Me._slotRenderer.HotHole.Y + moveDelta.Y))
            End If

            Me._slotRenderer.GhostPreviewHoles.Clear()
            For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                ' Ghosts are clones shifted by the delta; the real holes stay put until OnMouseUp
                ' commits a valid move.
                Dim ghost As SlotPatternHole = h.Clone
                ghost.X += moveDelta.X
                ghost.Y += moveDelta.Y
                Me._slotRenderer.GhostPreviewHoles.Add(ghost)
            Next

            'Detect Collisions
            Me.CheckHoleCollision(False)
            Me.Refresh()
            Return
        End If

        If Me.Mode = ModeType.Selection Or Me.Mode = ModeType.Sequencing Then

            ' In selection and sequencing the hole near the pointer becomes the renderer's hot
            ' hole, which the next left press uses to start a move.
            Dim hoveredHole As SlotPatternHole = Me._slotRenderer.GetHoleNear(e.Location)

            If hoveredHole IsNot Me._slotRenderer.HotHole Then
                Me._slotRenderer.HotHole = hoveredHole

                If Me._ttHoverWindow IsNot Nothing Then
                    Me._ttHoverWindow.Hide(Me)
                End If

                If hoveredHole IsNot Nothing And Not Me.Mode = ModeType.Sequencing Then
                    Cursor = Cursors.Cross
                Else
                    Cursor = Cursors.Default
                End If
                Me.Invalidate()
            End If

            ' The tooltip timer restarts only for a hole other than the one whose tooltip showed
            ' last.
            If hoveredHole IsNot Nothing And Me._hoveredHole IsNot hoveredHole Then
                Me._ttHoverTimer.Start()
            End If
        End If

        Dim mLoc As PointF
        If Me.GridSnap IsNot Nothing Then
            mLoc = Me.GridSnap.Snap(Me._viewport.ScreenTo2DModel(New PointF(CSng(e.X), CSng(e.Y))))

            ' With a grid, an unchanged snapped location returns early outside Selection, avoiding
            ' needless ghost rebuilds and repaints.
            If mLoc = Me._mouseLocation And Not Me.Mode = ModeType.Selection Then
                Return
            End If
            Me._mouseLocation = mLoc
        Else
            Me._mouseLocation = Me._viewport.ScreenTo2DModel(New PointF(CSng(e.X), CSng(e.Y)))
        End If
        If Me.Mode = ModeType.AddHole Then
            Me._slotRenderer.GhostPreviewHoles.Clear()
            ' AddHole previews one hole at the pointer with the current Radii and Loaded values.
            Me._slotRenderer.GhostPreviewHoles.Add(New SlotPatternHole(Me._mouseLocation.X, Me._mouseLocation.Y, Me._radii, Me._loaded))
            Me.CheckHoleCollision(False)
        ElseIf Me.Mode = ModeType.Pasting Then
            Me._slotRenderer.GhostPreviewHoles.Clear()
            ' The offset puts the first clipboard hole on the pointer and moves every other hole
            ' by the same amount, keeping the group's shape.
            Dim o As VectorF = VectorF.FromDifferenceOf(Me._mouseLocation, Me._holesClipboard(0).Point)
            For Each h As SlotPatternHole In Me._holesClipboard
                Dim newH As SlotPatternHole = h.Clone
                newH.X += o.X
                newH.Y += o.Y
                Me._slotRenderer.GhostPreviewHoles.Add(newH)
            Next

            'Detect Collisions
            Me.CheckHoleCollision(False)
        End If
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        Me._isMouseInClient = False
        ' A NaN location hides pointer-based drawing until the next move.
        Me._mouseLocation = New PointF(Single.NaN, Single.NaN)
        Cursor = Cursors.Default

        If Me._slotRenderer IsNot Nothing Then
            Me._slotRenderer.HotHole = Nothing
            Me._slotRenderer.GhostPreviewHoles.Clear()
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)
        If Me._slotRenderer Is Nothing Then
            Return
        End If

        ' WinForms raises MouseClick before MouseUp, so the drag state set by OnMouseDown is still
        ' present here.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' A release that ends a pan or hole drag past the threshold is not treated as a click.
            If (Me._mouseState = EMouseState.Panning OrElse Me._mouseState = EMouseState.MovingHoles) AndAlso Me._hasMouseMoved Then
                'Ignore, transforming
                Return
            End If

            If Me.Mode = ModeType.Selection Then
                Dim clickedHole As SlotPatternHole = Me._slotRenderer.GetHoleNear(e.Location)
                ' Without Ctrl, a click on empty space clears the selection and a click on a hole
                ' selects only that hole; with Ctrl a hole is toggled and an empty click leaves
                ' the selection as is.
                If clickedHole Is Nothing Then
                    If Not Control.ModifierKeys = Keys.Control Then
                        Me._slotRenderer.SelectedHoles.Clear()
                    End If
                ElseIf Not Control.ModifierKeys = Keys.Control Then
                    Me._slotRenderer.SelectedHoles.Clear()
                    Me._slotRenderer.SelectedHoles.Add(clickedHole)
                ElseIf Not Me._slotRenderer.SelectedHoles.Contains(clickedHole) Then
                    Me._slotRenderer.SelectedHoles.Add(clickedHole)
                Else
                    Me._slotRenderer.SelectedHoles.Remove(clickedHole)
                End If
                Me.OnSelectionChanged()

            ElseIf Me.Mode = ModeType.Sequencing Then
                Dim seqHole As SlotPatternHole = Me._slotRenderer.GetHoleNear(e.Location)
                If seqHole IsNot Nothing Then
                    If seqHole.Sequence = -1 Then
                        ' A plain click advances the number, while a Ctrl click gives the hole the
                        ' same number as the previous one, unless no number has been handed out
                        ' yet.
                        If Not Control.ModifierKeys = Keys.Control Or Me._nextHoleSequence = 0 Then
                            Me._nextHoleSequence += 1
                        End If
                        seqHole.Sequence = Me._nextHoleSequence
                        Me._slotRenderer.SelectedHoles.Add(seqHole)
                    Else
                        ' Unnumbering a hole renumbers the rest so the gap closes.
                        seqHole.Sequence = -1
                        Me._slotRenderer.SelectedHoles.Remove(seqHole)
                        Me._resetHoleSequence()
                    End If
                    Me.OnChangesMade()
                End If

            ElseIf Me.Mode = ModeType.AddHole Then
                ' The ghost is committed only when the last collision check passed; clicking on an
                ' invalid spot does nothing.
                If Me._isSelectionVaid Then
                    Me.Slot.Holes.AddRange(Me._slotRenderer.GhostPreviewHoles)
                    Me._slotRenderer.GhostPreviewHoles.Clear()
                    Me.OnChangesMade()
                End If

            ElseIf Me.Mode = ModeType.AddPolyline Then
                ' Clicking on the first vertex closes the polyline; the comparison is exact, so
                ' the click must land on the same model point, and repeating the last vertex is
                ' ignored.
                If Me._addedPoints.Count > 0 AndAlso Me._addedPoints(0).Equals(Me._mouseLocation) Then
                    Me.OnPolylineAdded()
                    Me.OnChangesMade()
                ElseIf Me._addedPoints.Count = 0 OrElse Not Me._mouseLocation.Equals(Me._addedPoints.Last) Then
                    Me._addedPoints.Add(Me._mouseLocation)
                End If

            ElseIf Me.Mode = ModeType.Measuring Then
                Me._lastAddedPoint = Me._mouseLocation

            ElseIf Me.Mode = ModeType.Pasting Then
                If Me._isSelectionVaid Then
                    ' The ghosts are copied before Mode changes because leaving Pasting clears the
                    ' ghost list; the pasted holes then become the selection.
                    Dim pastedHoles As SlotPatternHole() = Me._slotRenderer.GhostPreviewHoles.ToArray()
                    Me.Mode = ModeType.Selection
                    Me.Slot.Holes.AddRange(pastedHoles)
                    Me._slotRenderer.SelectedHoles.AddRange(pastedHoles)
                    Me.OnChangesMade()
                Else
                    Me.Mode = ModeType.Selection
                End If

            Else
                MyBase.OnMouseClick(e)
            End If

        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' A right click during a drag cancels it: the ghosts go, the real holes stay where
            ' they were, and the state returns to None.
            If Not Me._mouseState = EMouseState.None Then
                Me._slotRenderer.GhostPreviewError = False
                Me._slotRenderer.GhostPreviewHoles.Clear()

                If Not Me.Mode = ModeType.Selection Then
                    Me._slotRenderer.SelectedHoles.Clear()
                End If

                Me._mouseState = EMouseState.None

            ElseIf Me.Mode = ModeType.AddPolyline Then
                ' With more than two points the polyline is finished and raised; otherwise it is
                ' dropped and the mode returns to Selection.
                If Me._addedPoints.Count > 2 Then
                    Me.OnPolylineAdded()
                    Me.OnChangesMade()
                Else
                    Me._addedPoints.Clear()
                    Me.Mode = ModeType.Selection
                End If


            ElseIf Me.Mode = ModeType.Selection Then
                Me._showCtxMenu(e.Location)

            ElseIf Me.Mode = ModeType.Sequencing Then
                Me.Mode = ModeType.Selection
            Else
                Me.Mode = ModeType.Selection
            End If
        End If

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' A right-clicked hot hole that isn't selected becomes selected first (replacing the selection
    ''' unless Ctrl is held); then each item is enabled to match the selection, the clipboard and
    ''' the pending diameter before the menu pops up at the click.
    ''' </summary>
    Private Sub _showCtxMenu(ClientLocation As Point)

        If Me._slotRenderer Is Nothing Then
            Exit Sub
        End If
        Me._ttHoverTimer.Stop()

        If Me._ttHoverWindow IsNot Nothing Then
            Me._ttHoverWindow.Hide(Me)
        End If
        If Me._slotRenderer.HotHole IsNot Nothing And Not Me._slotRenderer.SelectedHoles.Contains(Me._slotRenderer.HotHole) Then
            If Not Control.ModifierKeys = Keys.Control Then
                Me._slotRenderer.SelectedHoles.Clear()
            End If
            Me._slotRenderer.SelectedHoles.Add(Me._slotRenderer.HotHole)

            Me.OnSelectionChanged()
            Me.Invalidate()

        End If

        Dim hasHole As Boolean = DirectCast(Clipboard.GetDataObject.GetData(GlobalSettings.ClipboardSlotPatternHolesIdentifier, False), IO.MemoryStream) IsNot Nothing

        Me._defCtxPaste.Enabled = hasHole
        Dim hasSelectedHoles As Boolean = Me._slotRenderer.SelectedHoles.Count > 0

        Me._defCtxCopy.Enabled = hasSelectedHoles
        Me._defCtxCut.Enabled = hasSelectedHoles

        Me._defCtxDelete.Enabled = hasSelectedHoles

        Me._defCtxAddReamed.Enabled = hasSelectedHoles

        ' A pending radius keeps its text; otherwise the combo opens blank.
        If Double.IsNaN(Me._addedRadii) Then
            Me._defCtxDiameterSelector.Text = String.Empty
        End If

        'Get common radii for all selected holes
        If Me.CommonRadii IsNot Nothing Then

            'Add all possible radii as values here
            Me._defCtxDiameterSelector.Items.Clear()
            ' CommonRadii, set from outside, fills the list sorted ascending, each item showing
            ' the diameter and keeping the radius in its Tag for _ctxHoleDiaIdxChanged; while
            ' CommonRadii is Nothing the previous items stay.
            Dim rads As New List(Of Double)(Me.CommonRadii)
            rads.Sort()

            For Each rad As Double In rads

                Dim holeDiameterItem As New DevComponents.DotNetBar.LabelItem() With {.Text = DiameterString(rad * 2), .Stretch = True, .Tag = rad}
                Me._defCtxDiameterSelector.Items.Add(holeDiameterItem)
            Next
        End If

        Me._defCtxAddHoleDiameter.Enabled = Not Double.IsNaN(Me._addedRadii)
        Me.SlotContextMenu.Popup(PointToScreen(ClientLocation))
    End Sub

    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        ' Focus is taken so key handling reaches this control after a click.
        Focus()
        MyBase.OnMouseDown(e)
        If Me._slotRenderer Is Nothing Then
            Return
        End If

        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            Me._mouseState = EMouseState.Panning

            ' The viewport is cloned at the press so drag arithmetic uses a fixed view while the
            ' live one changes.
            Me._prevViewport = Me._viewport.Clone
            Me._mouseDownLocation = Me._prevViewport.ScreenTo2DModel(e.Location)
            Return
        End If

        If e.Button = System.Windows.Forms.MouseButtons.Left Then

            ' Pressing on a hot hole starts a hole move unless in Sequencing; in Selection,
            ' pressing elsewhere starts a box selection; otherwise the state stays None and
            ' OnMouseClick handles the press.
            If Me._slotRenderer.HotHole IsNot Nothing And Not Me.Mode = ModeType.Sequencing Then
                Me._mouseState = EMouseState.MovingHoles
            ElseIf Me.Mode = ModeType.Selection Then
                Me._mouseState = EMouseState.BoxedSelection
            End If
            Me._hasMouseMoved = False

            Me._prevViewport = Me._viewport.Clone
            Me._mouseDownLocation = Me._prevViewport.ScreenTo2DModel(e.Location)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)

        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            Me._mouseState = EMouseState.None
            Me._mouseDownLocation = New PointF()
            Return
        End If

        If Not e.Button = System.Windows.Forms.MouseButtons.Left Then
            Return
        End If

        ' A press that never passed the drag threshold leaves the holes untouched.
        If Me._mouseState = EMouseState.MovingHoles And Me._hasMouseMoved Then
            If Me._isSelectionVaid Then
                ' Ghosts are added before the originals are removed; being clones outside the
                ' selection, they survive the removal and then become the selection. An invalid
                ' move only drops the ghosts.
                Me.Slot.Holes.AddRange(Me._slotRenderer.GhostPreviewHoles)
                Me.Slot.Holes.RemoveAll(Function(h As SlotPatternHole) Me._slotRenderer.SelectedHoles.Contains(h))

                Me._slotRenderer.SelectedHoles.Clear()
                Me._slotRenderer.SelectedHoles.AddRange(Me._slotRenderer.GhostPreviewHoles)

                Me.OnChangesMade()
            End If

            Me._slotRenderer.GhostPreviewHoles.Clear()

        ElseIf Me._mouseState = EMouseState.BoxedSelection Then
            If Not Control.ModifierKeys = Keys.Control Then
                Me._slotRenderer.SelectedHoles.Clear()
            End If

            'Select all holes in the region
            Dim selLoc As PointF = Me._viewport.ScreenTo2DModel(Me._mouseLocMeasuring)
            ' The press point is already in model space and the release corner is converted with
            ' the current view; a hole counts only when its center lies strictly inside the box,
            ' and Ctrl adds to the selection instead of replacing it.
            Dim minX As Single = Math.Min(Me._mouseDownLocation.X, selLoc.X)
            Dim minY As Single = Math.Min(Me._mouseDownLocation.Y, selLoc.Y)
            Dim maxX As Single = Math.Max(Me._mouseDownLocation.X, selLoc.X)
            Dim maxY As Single = Math.Max(Me._mouseDownLocation.Y, selLoc.Y)

            For Each h As SlotPatternHole In Me.Slot.Holes
                If h.X > minX AndAlso
                   h.X < maxX AndAlso
                   h.Y > minY AndAlso
                   h.Y < maxY AndAlso
                   Not Me._slotRenderer.SelectedHoles.Contains(h) Then
                    Me._slotRenderer.SelectedHoles.Add(h)
                End If
            Next
            Me.OnSelectionChanged()

        End If

        ' Any left release ends the drag state.
        Me._mouseState = EMouseState.None
        Me._mouseDownLocation = New PointF()
    End Sub
#End Region
#End Region

#Region "Sequencing"
    ''' <summary>
    ''' Renumbers the sequenced holes so their values become consecutive while holes that shared a
    ''' number still share one: {1, 1, 3, 4} becomes {1, 1, 2, 3} and the next number is set to 3.
    ''' Then raises ChangesMade.
    ''' </summary>
    Private Sub _resetHoleSequence()
        Dim holes As New List(Of SlotPatternHole)((From h In Me.Slot.Holes Where Not h.Sequence = -1))
        holes.Sort(Function(h1, h2) h1.Sequence.CompareTo(h2.Sequence))

        'Renumber
        Dim nextVal As Integer = 0
        Dim currVal As Integer = 0
        For Each p As SlotPatternHole In holes
            If p.Sequence = currVal Then
                p.Sequence = nextVal
            Else
                nextVal += 1
                currVal = p.Sequence
                p.Sequence = nextVal
            End If
        Next

        Me.OnChangesMade()
        Me._nextHoleSequence = nextVal
    End Sub

#End Region
#Region "Tooltip Handling"

    ''' <summary>
    ''' Builds a fresh tooltip for the hot hole listing each of its diameters on its own line,
    ''' placed 4 pixels off the pointer and titled by loaded state; the previous tooltip is disposed
    ''' first.
    ''' </summary>
    Private Sub _showToolTip()
        If Me._slotRenderer Is Nothing OrElse Me._slotRenderer.HotHole Is Nothing Then
            Exit Sub
        End If

        If Me._ttHoverWindow IsNot Nothing Then
            Me._ttHoverWindow.Dispose()
        End If
        Me._ttHoverWindow = New ToolTip()
        Me._ttHoverWindow.ShowAlways = True
        Me._ttHoverWindow.UseFading = True

        Me._hoveredHole = Me._slotRenderer.HotHole
        Me._ttHoverTimer.Stop()
        Dim tipText As New System.Text.StringBuilder


        For Each r As Double In Me._hoveredHole.Radii
            tipText.AppendLine(Me.DiameterString(2 * r))
        Next
        Me._ttHoverWindow.Show(tipText.ToString, Me, New Point(Me._mouseLocMeasuring.X + 4, Me._mouseLocMeasuring.Y + 4))

        Me._ttHoverWindow.ToolTipTitle = If(Me._hoveredHole.Loaded, My.Resources.UI_Strings.str_Loaded_Hole, My.Resources.UI_Strings.str_Unloaded_Hole)
    End Sub



#End Region
#Region "Key Handling"
    ''' <summary>
    ''' Arrow keys are marked as input keys so they reach OnKeyDown rather than moving focus to
    ''' another control.
    ''' </summary>
    Protected Overrides Sub OnPreviewKeyDown(ByVal e As PreviewKeyDownEventArgs)
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True
        End Select
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        ' Each arrow press nudges every selected hole by 0.01 model units, or by the grid's Delta
        ' when a grid is set, then snaps it. Up raises Y and Down lowers it, so without a grid
        ' Right moves X from 0.120 to 0.130.
        Dim delta As Single = 0.01F

        If Me._slotRenderer IsNot Nothing AndAlso Me._slotRenderer.SelectedHoles.Count > 0 AndAlso
           (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right) Then

            If Me.GridSnap IsNot Nothing Then
                delta = CSng(Me.GridSnap.Delta)
            End If

            For Each h As SlotPatternHole In Me._slotRenderer.SelectedHoles
                Dim p As PointF = h.Point

                Select Case e.KeyCode
                    Case Keys.Up
                        p.Y += delta

                    Case Keys.Left
                        p.X -= delta

                    Case Keys.Right
                        p.X += delta

                    Case Keys.Down
                        p.Y -= delta
                End Select

                If Me.GridSnap IsNot Nothing Then
                    p = Me.GridSnap.Snap(p)
                End If

                h.X = p.X
                h.Y = p.Y
            Next
            Me.OnChangesMade()
            Me.Invalidate()
        End If

        MyBase.OnKeyDown(e)

    End Sub

#End Region

#Region "INotifyPropertyChanged"
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

#End Region

#Region "Polyline Event Arguments"
    Partial Public Class PolylineEventArgs
        Inherits EventArgs

        Private _points As PointF()

        ''' <summary>
        ''' The array is kept as passed; OnPolylineAdded supplies a fresh copy each time.
        ''' </summary>
        Public Sub New(points As PointF())
            _points = points
        End Sub

        Public ReadOnly Property Points As PointF()
            Get
                Return _points
            End Get
        End Property
    End Class
#End Region
End Class
