' Holds the selection and display state of a section control that shows a ring's holes, charges,
' slot decks, priming points and drilling range. Each selected-item setter first switches
' SelectionMode to the item's level, then stores the item, raises its change notification and
' calls RefreshSelection. Changing SelectionMode maps the current selection onto the new level,
' for example a hole to its only charge or a charge to its hole. It also syncs the three selection
' buttons and clears hot items. DrillingRangeSelected and item selection exclude each other, and
' equality guards on every setter end the mutual recursion between these properties.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Windows.Forms
Imports Aegis.HoleLayoutControl
Imports Aegis.Orientation2D
Imports calmeZo.GlobalResources.UI
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.UserInterface.Graphics
Imports UUBase.RingGeneration

<DesignerCategory("")>
Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

    Private Const HitTolerance As Single = 10.0!
    ''' <summary>
    ''' The hot hole and hot charge are kept in step with the renderer's HotHole and HotCharge.
    ''' SelectionMode clears the field and the renderer copy together when it drops them.
    ''' </summary>
    Private hotHole As Hole
    Private hotCharge As Charge
    Private hotPrimer As PrimingPoint
    Private holesButton As DevComponents.DotNetBar.ButtonItem
    Private chargesButton As DevComponents.DotNetBar.ButtonItem
    Private primersButton As DevComponents.DotNetBar.ButtonItem
    Private contextMenuShown As Boolean
    Private selectionButtonsContainer As DevComponents.DotNetBar.ItemContainer
    ''' <summary>
    ''' Written only through CurrentAction, so that leaving the hole-end drag state always fires the
    ''' finish handler.
    ''' </summary>
    Private _currentAction As ActionType
    Private isPanning As Boolean

    Private Const Epsilon As Double = 0.000001
    ''' <summary>
    ''' Nullable, so "no previous point" stays distinct from a real point at the origin.
    ''' </summary>
    Private lastMousePoint As Nullable(Of PointF)
    Private dragStartValue As Nullable(Of Single)
    Private optionsButton As DevComponents.DotNetBar.ButtonItem

    ''' <summary>
    ''' Each identifier constant is the public name of the backing field declared beside it.
    ''' </summary>
    Public Const PIVOT_POINT_COLOR_PROPERTY_IDENTIFIER As String = "PivotPointColor"
    Private _pivotPointColor As Color
    Public Const DRILL_MAST_COLOR_PROPERTY_IDENTIFIER As String = "DrillMastColor"
    Private _drillMastColor As Color
    Public Const HOLE_COLOR_PROPERTY_IDENTIFIER As String = "HoleColor"
    Private _holeColor As Color
    Public Const SURVEYED_HOLE_COLOR_PROPERTY_IDENTIFIER As String = "Surveyedholecolor"
    Private _surveyedHoleColor As Color
    Public Const DRILL_DIRECTION_INDICATOR_COLOR_PROPERTY_IDENTIFIER As String = "DrillDirectionIndicatorColor"
    Private _drillDirectionIndicatorColor As Color
    Public Const CACHE_VIEWPORT_PROPERTY_IDENTIFIER As String = "CacheViewport"
    Private _cacheViewport As Boolean
    Private _showPlannedHoles As Boolean
    Public Const PI_SHOWPLANNEDHOLES As String = "ShowPlannedHoles"
    Private _plannedHoleThickness As Single
    Public Const PI_PLANNED_HOLE_THICKNESS As String = "PlannedHoleThickness"
    Private _plannedHoleDash As DashStyle
    Public Const PI_PLANNED_HOLE_DASH As String = "PlannedHoleDash"
    Private _plannedHoleColor As Color
    Public Const PI_PLANNED_HOLE_COLOR As String = "PlannedHoleColor"
    Private _showLightTableHoles As Boolean
    Public Const PI_SHOWLIGHTTABLEHOLES As String = "ShowLightTableHoles"
    Private _lightTableRingsAhead As Integer
    Public Const PI_LIGHTTABLERINGSAHEAD As String = "LightTableRingsAhead"
    Private _lightTableRingsAheadLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSAHEADLINESTYLE As String = "LightTableRingsAheadLineStyle"
    Private _lightTableRingsBehind As Integer
    Public Const PI_LIGHTTABLERINGSBEHIND As String = "LightTableRingsBehind"
    Private _lightTableRingsBehindLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSBEHINDLINESTYLE As String = "LightTableRingsBehindLineStyle"
    Private _lightTableRingsAheadCharges As Integer
    Public Const PI_LIGHTTABLERINGSAHEAD_CHARGES As String = "LightTableRingsAheadCharges"
    Private _lightTableRingsAheadChargesLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSAHEADLINESTYLE_CHARGES As String = "LightTableRingsAheadChargesLineStyle"
    Private _lightTableRingsBehindCharges As Integer
    Public Const PI_LIGHTTABLERINGSBEHIND_CHARGES As String = "LightTableRingsBehindCharges"
    Private _lightTableRingsBehindChargesLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSBEHINDLINESTYLE_CHARGES As String = "LightTableRingsBehindChargesLineStyle"
    Public Const SHOW_SLOT_BG_PROPERTY_IDENTIFIER As String = "ShowSlotBackground"
    Private _showSlotBackground As Boolean
    Public Const SLOT_HOLE_OUT_OF_PLANE_STYLE_PROPERTY_IDENTIFIER As String = "SlotHoleOutOfPlaneStyle"
    Private _slotHoleOutOfPlaneStyle As DashStyle
    Public Const HOLESCALE_PROPERTY_IDENTIFIER As String = "HoleScale"
    Private _holeScale As Single
    Public Const SURVEYED_HOLESCALE_PROPERTY_IDENTIFIER As String = "Surveyedholescale"
    Private _surveyedHoleScale As Single
    Public Const HOLE_LINE_STYLE_PROPERTY_IDENTIFIER As String = "HoleLineStyle"
    Private _holeLineStyle As DashStyle
    Public Const SURVEYED_HOLE_LINE_STYLE_PROPERTY_IDENTIFIER As String = "Surveyedholelinestyle"
    Private _surveyedHoleLineStyle As DashStyle
    Public Const SHOW_HOLE_COLLAR_PIVOT_LINE_PROPERTY_IDENTIFIER As String = "ShowHoleCollarPivotLines"
    Private _showHoleCollarPivotLines As Boolean
    Public Const HOLE_COLLAR_PIVOT_LINE_COLOR_PROPERTY_IDENTIFIER As String = "HoleCollarPivotLineColor"
    Private _holeCollarPivotLineColor As Color
    Public Const HOLE_COLLAR_PIVOT_LINE_STYLE_PROPERTY_IDENTIFIER As String = "HoleCollarPivotLineStyle"
    Private _holeCollarPivotLineStyle As DashStyle
    Private _showHoleLabels As Boolean
    Public Const PI_SHOW_HOLE_LABELS As String = "ShowHoleLabels"
    Private _referencePoint As Point3
    Private actionButton1 As DevComponents.DotNetBar.ButtonItem
    Private actionButton2 As DevComponents.DotNetBar.ButtonItem
    Private actionButton3 As DevComponents.DotNetBar.ButtonItem
    Private actionButton4 As DevComponents.DotNetBar.ButtonItem
    Private actionButton5 As DevComponents.DotNetBar.ButtonItem
    Private actionButton6 As DevComponents.DotNetBar.ButtonItem
    Private actionButton7 As DevComponents.DotNetBar.ButtonItem
    Private adjacentRingEntities As List(Of RingEntity)
    Private _adjacentRingsSettings As AdjacentRingsDisplaySettings
    Public Const PI_ADJACENT_RINGS_SETTINGS As String = "AdjacentRingsSettings"
    Private _showCharges As Boolean
    Public Const PI_Show_CHARGES As String = "ShowCharges"
    ''' <summary>
    ''' Shared, so one value is seen by every instance of the control.
    ''' </summary>
    Private Shared sharedStateFlag As Boolean

    ''' <summary>
    ''' No equality guard is needed here. OnHoleEndDragFinished fires only on the move from
    ''' DraggingHoleEnd to another action. Setting DraggingHoleEnd twice, or moving between two
    ''' other actions, fires nothing.
    ''' </summary>
    Private Property CurrentAction As ActionType
        Get
            Return _currentAction
        End Get
        Set(value As ActionType)
            Dim previousAction As ActionType = _currentAction
            _currentAction = value
            If previousAction = ActionType.DraggingHoleEnd AndAlso _currentAction <> ActionType.DraggingHoleEnd Then
                OnHoleEndDragFinished()
            End If
        End Set
    End Property

    Public Event MouseClicked3D As MouseClicked3DEventHandler
    ''' <summary>
    ''' The base setter runs first. The coordinator is then built once, the first time this setter
    ''' finds _global non-null, and its handler is attached at that moment. Later assignments
    ''' neither rebuild the coordinator nor add the handler again.
    ''' </summary>
    Public Overrides Property ControlGlobalSettings() As GlobalSettings
        Get
            Return MyBase.ControlGlobalSettings
        End Get
        Set(value As GlobalSettings)
            MyBase.ControlGlobalSettings = value
            If _displaySettingsCoordinator Is Nothing AndAlso _global IsNot Nothing _
            Then
                _displaySettingsCoordinator = New RingRendererDisplaySettingsCoordinator(_global)
                AddHandler _displaySettingsCoordinator.
                    RingRendererDisplaySettingsUpdated,
                    AddressOf DisplaySettingsUpdatedHandler
            End If
        End Set
    End Property

    Public Const SHOW_SELECTION_BUTTONS_PROPERTY_IDENTIFIER =
        "ShowSelectionButtons"
    Private _showSelectionButtons As Boolean
    ''' <summary>
    ''' The three selection buttons must exist before a changed value arrives, since the setter
    ''' writes their Visible flags directly. Assigning the current value returns before touching
    ''' them.
    ''' </summary>
    Public Property ShowSelectionButtons As Boolean
        Get
            Return _showSelectionButtons
        End Get
        Set(value As Boolean)
            If _showSelectionButtons = value Then Exit Property
            _showSelectionButtons = value
            holesButton.Visible = value
            chargesButton.Visible = value
            primersButton.Visible = value
            OnPropertyChanged("ShowSelectionButtons")
        End Set
    End Property

    Public Const SELECTED_HOLE_PROPERTY_IDENTIFIER = "SelectedHole"
    Private _selectedHole As Hole

    ''' <summary>
    ''' The order matters here. The SelectionMode switch to Holes may itself assign SelectedHole,
    ''' for example to the hole of a selected charge. This setter then overwrites that with the
    ''' requested hole. Assigning Nothing leaves the mode unchanged, and a non-null hole clears the
    ''' drilling-range flag without raising its notification.
    ''' </summary>
    Public Property SelectedHole As Hole
        Get
            Return _selectedHole
        End Get
        Set(value As Hole)
            ' This reference comparison is what ends nested re-entry from the SelectionMode
            ' setter.
            If _selectedHole Is value Then Exit Property
            If value IsNot Nothing Then SelectionMode = SelectionType.Holes
            _selectedHole = value
            If _selectedHole IsNot Nothing Then _drillingRangeSelected = False
            OnPropertyChanged("SelectedHole")
            RefreshSelection()
        End Set
    End Property

    Public Const SELECTED_CHARGE_PROPERTY_IDENTIFIER = "SelectedCharge"
    Private _selectedCharge As Charge

    ''' <summary>
    ''' Mirrors SelectedHole at charge level. A non-null charge first forces Charges mode, which may
    ''' pre-select a charge that this assignment then replaces.
    ''' </summary>
    Public Property SelectedCharge As UUBase.Common.Core.Charge
        Get
            Return _selectedCharge
        End Get
        Set(value As UUBase.Common.Core.Charge)
            If _selectedCharge Is value Then Exit Property
            If value IsNot Nothing Then SelectionMode = SelectionType.Charges
            _selectedCharge = value
            If _selectedCharge IsNot Nothing Then _drillingRangeSelected = False
            OnPropertyChanged("SelectedCharge")
            RefreshSelection()
        End Set
    End Property

    Public Const SELECTED_SLOT_DECK_PROPERTY_IDENTIFIER =
        "SelectedSlotDeck"
    Private _selectedSlotDeck As SlotDeck
    ''' <summary>
    ''' A slot deck shares Charges mode with ordinary charges, so selecting a deck runs the same
    ''' Charges conversion before the deck is stored.
    ''' </summary>
    Public Property SelectedSlotDeck As UUBase.Common.Core.SlotDeck
        Get
            Return _selectedSlotDeck
        End Get
        Set(value As UUBase.Common.Core.SlotDeck)
            If _selectedSlotDeck Is value Then Exit Property
            If value IsNot Nothing Then SelectionMode = SelectionType.Charges
            _selectedSlotDeck = value
            If _selectedSlotDeck IsNot Nothing Then _drillingRangeSelected = False
            OnPropertyChanged("SelectedSlotDeck")
            RefreshSelection()
        End Set
    End Property

    Public Const SELECTED_PRIMER_PROPERTY_IDENTIFIER = "SelectedPrimer"
    Private _selectedPrimer As PrimingPoint
    ''' <summary>
    ''' Clearing the primer only drops the field. Only a non-null primer forces Primers mode and
    ''' clears the drilling-range flag.
    ''' </summary>
    Public Property SelectedPrimer As PrimingPoint
        Get
            Return _selectedPrimer
        End Get
        Set(value As PrimingPoint)
            If _selectedPrimer Is value Then Exit Property
            If value Is Nothing Then
                _selectedPrimer = value
            Else
                SelectionMode = SelectionType.Primers
                _selectedPrimer = value
                If _selectedPrimer IsNot Nothing Then _drillingRangeSelected = False
            End If

            OnPropertyChanged("SelectedPrimer")
            RefreshSelection()
        End Set
    End Property

    Public Const SLOT_SELECTED_PROPERTY_IDENTIFIER = "SlotSelected"
    Private _slotSelected As Boolean
    ''' <summary>
    ''' Only true switches to Holes mode. False just clears the flag. In Holes mode with a slot deck
    ''' selected, the mode switch re-enters this setter with True, so SlotSelected can be notified
    ''' twice for one assignment.
    ''' </summary>
    Public Property SlotSelected As Boolean
        Get
            Return _slotSelected
        End Get
        Set(value As Boolean)
            If _slotSelected = value Then Exit Property
            If value Then
                SelectionMode = SelectionType.Holes
                _slotSelected = value
                If _slotSelected Then _drillingRangeSelected = False
            Else
                _slotSelected = value
            End If
            OnPropertyChanged("SlotSelected")
            RefreshSelection()
        End Set
    End Property


    Public Const DRILLING_RANGE_SELECTED_PROPERTY_IDENTIFIER =
       "DrillingRangeSelected"
    Private _drillingRangeSelected As Boolean
    ''' <summary>
    ''' Set to true if the drilling range is selected.
    ''' </summary>
    Public Property DrillingRangeSelected As Boolean
        Get
            Return _drillingRangeSelected
        End Get
        Set(value As Boolean)
            ' The first Case compares against the current flag, so an unchanged value leaves
            ' through Exit Property.
            Select Case value
                Case _drillingRangeSelected
                    Exit Property
                Case Else
                    _drillingRangeSelected = value
                    ' Selecting the range clears the five item fields directly. This raises no
                    ' notifications for them and leaves SelectionMode as it was. Setting false
                    ' leaves any item fields untouched.
                    If _drillingRangeSelected Then
                        _selectedHole = Nothing
                        _selectedCharge = Nothing
                        _selectedPrimer = Nothing
                        _slotSelected = False
                        _selectedSlotDeck = Nothing
                    End If
                    OnPropertyChanged("DrillingRangeSelected")
                    RefreshSelection()
            End Select
        End Set
    End Property

    Public Const SELECTION_MODE_PROPERTY_IDENTIFIER =
       "SelectionMode"
    Private _selectionMode As SelectionType

    Public Property SelectionMode As SelectionType
        Get
            Return _selectionMode
        End Get
        Set(value As SelectionType)
            If value = _selectionMode Then Exit Property

            ' Leaving Primers mode makes the renderer drop its selection and hot items. Leaving
            ' the other modes leaves the renderer as it is.
            Select Case _selectionMode
                Case SelectionType.Primers
                    'clear selection and hot of ring renderer
                    If Not _renderer Is Nothing Then _
                    _renderer.ClearSelectionAndHot()

                Case Else
            End Select

            ' The new mode is stored before the conversion below. Nested setters that set
            ' SelectionMode to this same type therefore exit at the guard above instead of
            ' recursing.
            _selectionMode = value
            ' Exactly one of the three buttons ends up checked for the three known modes.
            holesButton.Checked = _selectionMode = SelectionType.Holes
            chargesButton.Checked = _selectionMode = SelectionType.Charges
            primersButton.Checked = _selectionMode = SelectionType.Primers

            Select Case _selectionMode
                ' In Holes mode, a charge maps to its hole, a slot deck to slot selection, and a
                ' primer to its charge's hole. With none of these, everything is cleared,
                ' including a hole that was already selected on its own. In the charge and primer
                ' branches the old charge or primer field is left as it was.
                Case SelectionType.Holes
                    'Reset hot charge just in case slot is selected at the moment
                    hotCharge = Nothing
                    If Not _renderer Is Nothing Then
                        _renderer.HotCharge = Nothing
                        _renderer.HotDeck = Nothing
                    End If

                    If _selectedCharge IsNot Nothing Then
                        SelectedHole = _selectedCharge.Hole
                    ElseIf _selectedSlotDeck IsNot Nothing Then
                        SlotSelected = True
                    ElseIf _selectedPrimer IsNot Nothing Then
                        SelectedHole = _selectedPrimer.Charge.Hole
                    Else
                        SelectedCharge = Nothing
                        SelectedHole = Nothing
                        SelectedPrimer = Nothing
                        SelectedSlotDeck = Nothing
                    End If

                ' Leaving hot holes set would keep them highlighted in the renderer while charges
                ' are being picked.
                Case SelectionType.Charges
                    'Reset hot hole just in case slot is selected at the moment
                    hotHole = Nothing
                    If Not _renderer Is Nothing Then
                        _renderer.HotHole = Nothing
                        _renderer.SlotHot = False
                    End If

                    'If a hole is selected
                    If SelectedHole IsNot Nothing AndAlso _selectedHole.Charges.Count = 1 Then
                        SelectedCharge = SelectedHole.Charges(0)

                    ElseIf SlotSelected AndAlso _ringEntity.Ring.Slot.Decks.Count = 1 Then
                        SelectedSlotDeck = _ringEntity.Ring.Slot.Decks(0)

                    ElseIf _selectedPrimer IsNot Nothing Then
                        SelectedCharge = _selectedPrimer.Charge
                    Else
                        SelectedCharge = Nothing
                        SelectedHole = Nothing
                        SelectedPrimer = Nothing
                        SelectedSlotDeck = Nothing
                    End If
                    ' Charges mode never keeps the slot itself selected, whichever branch ran.
                    SlotSelected = False

                ' Primers mode clears slot selection and both hot items before converting.
                Case SelectionType.Primers
                    SlotSelected = False
                    hotHole = Nothing
                    hotCharge = Nothing
                    If Not _renderer Is Nothing Then
                        _renderer.HotCharge = Nothing
                        _renderer.HotHole = Nothing
                    End If

                    ' The chain must be unambiguous at each level. For example, a hole with one
                    ' charge and two priming points fails this test. It falls to the next test,
                    ' and if no charge is selected either, the selection is cleared.
                    If _selectedHole IsNot Nothing AndAlso _selectedHole.Charges.Count = 1 AndAlso
                        _selectedHole.Charges(0).primingPoints.Count = 1 Then
                        SelectedPrimer = _selectedHole.Charges(0).primingPoints(0)
                    ElseIf _selectedCharge IsNot Nothing AndAlso _selectedCharge.primingPoints.Count = 1 Then
                        SelectedPrimer = _selectedCharge.primingPoints(0)
                    Else
                        SelectedHole = Nothing
                        SelectedCharge = Nothing
                        SelectedPrimer = Nothing
                        SelectedSlotDeck = Nothing
                    End If

            End Select

            ' Glyphs are rebuilt and the control repainted only after the conversion, so they
            ' reflect the final selection. The mode notification is raised last.
            Me.setupGlyphs()
            Me.Invalidate()
            OnPropertyChanged("SelectionMode")
        End Set
    End Property

    Public Const PIVOTING_REGION_COLOR_PROPERTY_IDENTIFIER =
        "PivotingRegionColor"
    Private _pivotingRegionColor As Color

    ''' <summary>
    ''' The Case compares with Color equality, which also checks named-colour state. Color.Red and
    ''' an ARGB colour with the same value count as different, so they still repaint and notify.
    ''' </summary>
    Public Property PivotingRegionColor As Color
        Get
            Return _pivotingRegionColor
        End Get
        Set(value As Color)
            Select Case value
                Case _pivotingRegionColor
                    Exit Property
                Case Else
                    _pivotingRegionColor = value
                    Me.Invalidate()

                    OnPropertyChanged("PivotingRegionColor")
            End Select
        End Set
    End Property

End Class
