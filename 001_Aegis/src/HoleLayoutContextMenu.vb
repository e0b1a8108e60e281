' Builds the right-click menu of a ring in a hole layout as a ButtonItem whose sub-items are the
' commands, with one constructor for each kind of thing clicked: a ring, slot, slot deck, hole,
' charge or priming point. Every constructor first calls SetContext, which stores the ring,
' clicked point, menu bar, global settings, menu kind and the ring's slot in several fields and
' starts the slot gallery. The constructor then sets its own hole, charge, priming point or slot
' over those values, adds its items, and sets AllowEdit last. Ring commands are created through
' RingItem, and slot items raise AddSlot or NewOrEditSlotPattern with the clicked point.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.UI.Controls
Imports CalteNor.Components
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports CalteNor.Extensions
Imports UUBase.Common.Macros
Imports CalteNor

Partial Public Class HoleLayoutContextMenu
    Inherits ButtonItem

#Region "Private Variables"

    ''' <summary>
    ''' Only the ring constructor passes a bar; every other constructor leaves this Nothing, and
    ''' RingItem hands it to each item it creates.
    ''' </summary>
    Private m_cbrControl As ContextMenuBar
    Private m_ringEntity As RingEntity
    Private m_priminingPoint As PrimingPoint
    Private m_charge As Charge
    Private m_hole As Hole
    Private m_point As Point3
    ''' <summary>
    ''' Starts as the ring's own slot from SetContext; the slot and slot deck constructors then
    ''' replace it with the clicked slot.
    ''' </summary>
    Private m_slot As Slot
    Private m_slotDeck As SlotDeck
    Private m_Font As Font
    ''' <summary>
    ''' Nothing when the ring, its ring set, scenario or project is missing, because of the
    ''' null-conditional chain in SetContext.
    ''' </summary>
    Private m_GlobalSettings As GlobalSettings

#End Region

#Region "Controls"

    Private _PlaceLastItem As ContextMenuItem
    Private _InsertHolesItem As ContextMenuItem
    Private _InsertChargesItem As ButtonItem
    Private _DeleteHolesItem As ContextMenuItem
    Private _CrpHolesItem As ContextMenuItem
    Private _CopyHolesItem As ContextMenuItem
    Private _ExratTopToEolRim As ContextMenuItem
    Private _DeleteMultipleItem As ContextMenuItem
    Private _DeleteChargeItem As ContextMenuItem
    Private _CalculateHoleBackFillItem As ContextMenuItem
    Private _RingToolSettingsItem As ContextMenuItem

    Private _AddRingMenuItem As ContextMenuItem
    Private _AddRingOnTheLeft As ContextMenuItem
    Private _DeleteRingItem As ContextMenuItem
    Private _RotateHoleLayoutItem As ContextMenuItem
    Private _SwapRingItem As ContextMenuItem
    Private _ShiftSelectedRingsItem As ContextMenuItem
    Private _AlignRingsAtEdgeItem As ContextMenuItem
    Private _MoreParametersItem As ContextMenuItem
    Private _SplitChargeItem As ContextMenuItem
    Private _DesignSurfaceItem As ContextMenuItem
    Private _MoveRingsItem As ContextMenuItem
    Private _ReDrillRingItem As ContextMenuItem
    Private _SlotPatternsItem As ContextMenuItem
    Private _AddSlotItem As ContextMenuItem
    Private _NewOrEditSlotPatternItem As ContextMenuItem
    Private _ExplodeSlotItem As ContextMenuItem
    Private _ShowHistoryItem As ContextMenuItem
    Private _StratigraphyAnalysisItem As ContextMenuItem
    Private _UpdateSelectedHolesItem As ContextMenuItem
    Private _ExtraMenuItem1 As ContextMenuItem
    Private _ExtraMenuItem2 As ContextMenuItem
    Private _ExtraMenuItem3 As ContextMenuItem
    Private _ExtraMenuItem4 As ContextMenuItem
    Private _ExtraMenuItem5 As ContextMenuItem
    Private _ExtraMenuItem6 As ContextMenuItem
    Private _ExtraMenuItem7 As ContextMenuItem
    Private _ExtraMenuItem8 As ContextMenuItem


#End Region

#Region "Construction"

    ''' <summary>The group the hole, charge and loading items are shown in.</summary>
    Private Const cMenuGroupNameHole As String = "Hole"

    ''' <summary>What the menu was opened on.</summary>
    Private Enum ContextKind
        Ring
        Hole
        Charge
        PrimingPoint
        Slot
        SlotDeck
    End Enum

    ''' <summary>The ring's menu at the clicked point: holes, charges and ring commands.</summary>
    Public Sub New(ByVal ringEntity As RingEntity, ByVal point As Point3, ByVal bar As ContextMenuBar, ByVal allowEdit As Boolean)
        ' SetContext must run first, because the constructors below overwrite the hole, charge and
        ' slot fields that it fills in.
        SetContext(ringEntity, point, bar, ContextKind.Ring)
        AddRingItems()
        ' AllowEdit is assigned after every item has been added, in this and every other
        ' constructor.
        Me.AllowEdit = allowEdit
    End Sub

    ''' <summary>The menu of the ring's slot; selected leaves out its select item.</summary>
    Public Sub New(ByVal ringEntity As RingEntity, ByVal slot As Slot, ByVal point As Point3, ByVal selected As Boolean, ByVal allowEdit As Boolean)
        SetContext(ringEntity, point, Nothing, ContextKind.Slot)
        m_slot = slot
        ' The clicked slot replaces the ring's slot that SetContext stored; it is passed in
        ' separately from the ring, so the two are not compared.
        _slot = slot
        addSlotPatternCommand(Me, selected)
        addSlotDeckCommand(Me, False)
        Me.AllowEdit = allowEdit
    End Sub

    ''' <summary>The menu of a deck of the ring's slot.</summary>
    Public Sub New(ByVal ringEntity As RingEntity, ByVal slotDeck As SlotDeck, ByVal point As Point3, ByVal selected As Boolean, ByVal allowEdit As Boolean)
        SetContext(ringEntity, point, Nothing, ContextKind.SlotDeck)
        m_slotDeck = slotDeck
        _slotDeck = slotDeck
        ' The deck's slot takes the place of the ring's slot; if slotDeck is Nothing, both slot
        ' fields end up Nothing.
        m_slot = slotDeck?.Slot
        _slot = slotDeck?.Slot
        addSlotDeckCommand(Me, selected)
        Me.AllowEdit = allowEdit
    End Sub

    ''' <summary>The menu of a hole: selecting, deleting, its drilling and loading parameters and its charges.</summary>
    Public Sub New(ByVal ringEntity As RingEntity, ByVal hole As Hole, ByVal point As Point3, ByVal selected As Boolean, ByVal allowEdit As Boolean)
        SetContext(ringEntity, point, Nothing, ContextKind.Hole)
        SetHole(hole)
        AddHoleItems(Me, selected)
        ' A hole menu also lists the hole's charges, with False meaning that no charge is treated
        ' as selected.
        setCharges(Me, False)
        Me.AllowEdit = allowEdit
    End Sub

    ''' <summary>The menu of a charge: its hole's charges, its explosive and its priming.</summary>
    Public Sub New(ByVal ringEntity As RingEntity, ByVal charge As Charge, ByVal point As Point3, ByVal selected As Boolean, ByVal allowEdit As Boolean)
        SetContext(ringEntity, point, Nothing, ContextKind.Charge)
        ' With a Nothing charge, the null-conditional gives SetHole a Nothing hole rather than
        ' throwing.
        SetHole(charge?.Hole)
        m_charge = charge
        _charge = charge
        clickedCharge = charge
        selectedCharge = charge
        setCharges(Me, selected)
        addPrimingPointCommand(Me, False)
        Me.AllowEdit = allowEdit
    End Sub

    ''' <summary>The menu of a priming point: selecting, deleting, its delay, primer and detonator.</summary>
    Public Sub New(ByVal ringEntity As RingEntity, ByVal primingPoint As PrimingPoint, ByVal point As Point3, ByVal selected As Boolean, ByVal allowEdit As Boolean)
        SetContext(ringEntity, point, Nothing, ContextKind.PrimingPoint)
        ' The hole is reached through the priming point's charge, so a missing priming point or
        ' charge leaves the hole Nothing.
        SetHole(primingPoint?.Charge?.Hole)
        m_charge = primingPoint?.Charge
        _charge = primingPoint?.Charge
        clickedCharge = primingPoint?.Charge
        selectedCharge = primingPoint?.Charge
        m_priminingPoint = primingPoint
        _primingPoint = primingPoint
        selectedPrimingPoint = primingPoint
        addPrimingPointCommand(Me, selected)
        Me.AllowEdit = allowEdit
    End Sub

    ''' <summary>The pieces of this menu name the ring, the clicked point and the menu bar each their own way.</summary>
    Private Sub SetContext(ByVal ringEntity As RingEntity, ByVal point As Point3, ByVal bar As ContextMenuBar, ByVal kind As ContextKind)
        m_ringEntity = ringEntity
        _ringEntity = ringEntity
        menuRingEntity = ringEntity
        entity = ringEntity
        m_ring = ringEntity
        m_point = point
        _point3 = point
        clickedPoint = point
        m_selectedPoint = point
        contextPoint = point
        m_cbrControl = bar
        _holeContextMenu = bar
        itemsMenuBar = bar
        menuBar = bar
        ' Each link is null-conditional, so a ring detached from its set, scenario or project
        ' yields Nothing settings instead of an exception.
        m_GlobalSettings = ringEntity?.RingSet?.Scenario?.Project?.GlobalSettings
        menuGlobalSettings = m_GlobalSettings
        menuKind = kind
        ' This is the default slot for every menu kind, and InitSlotGallery below runs before the
        ' slot and deck constructors assign their own slot.
        m_slot = ringEntity?.Ring?.Slot
        _slot = m_slot
        InitSlotGallery()
    End Sub

    ''' <summary>
    ''' Stores one hole in every hole field, so the clicked hole and the selected hole start out
    ''' equal.
    ''' </summary>
    Private Sub SetHole(ByVal hole As Hole)
        m_hole = hole
        _hole = hole
        clickedHole = hole
        selectedHole = hole
        m_selectedHole = hole
    End Sub

    ''' <summary>The ring's own commands: new and copied holes, several holes or charges at once, the ring's neighbours, drilling range and iso-surface.</summary>
    Private Sub AddRingItems()
        _InsertHolesItem = RingItem(My.Resources.UI_Strings.str_Add_Hole, AddressOf OnNewHole)
        _CopyHolesItem = RingItem(My.Resources.UI_Strings.str_Copy, AddressOf HandleCopyHoles)
        _CrpHolesItem = RingItem(My.Resources.UI_Strings.str_Extend_Contract_Holes, AddressOf OnExtendContractHoles)
        _DeleteHolesItem = RingItem(My.Resources.UI_Strings.str_Delete_Multiple_Holes, AddressOf OnDeleteMultipleHoles)
        _DeleteMultipleItem = RingItem(My.Resources.UI_Strings.str_Delete_Charges, AddressOf OnDeleteMultipleCharge)
        _AddRingOnTheLeft = RingItem(My.Resources.UI_Strings.str_Add_Ring_Before, AddressOf OnAddNewRingOnTheLeft)
        _AddRingMenuItem = RingItem(My.Resources.UI_Strings.str_Add_Ring_After, AddressOf OnAddNewRingOnTheRight)
        _DeleteRingItem = RingItem(My.Resources.UI_Strings.str_Delete_Ring, AddressOf OnDeleteRing)
        _SwapRingItem = RingItem(My.Resources.UI_Strings.str_Flip_Ring, AddressOf OnFlipRing)
        _MoveRingsItem = RingItem(My.Resources.UI_Strings.str_Move_Rings, AddressOf MoveExistingRings)
        _ReDrillRingItem = RingItem(My.Resources.UI_Strings.str_Re_Drill, AddressOf OnReDrillRing)
        _RingToolSettingsItem = RingItem(My.Resources.UI_Strings.str_Collar_Spacing, AddressOf OnSetColDrive)
        _DesignSurfaceItem = RingItem(My.Resources.UI_Strings.str_Manual_Drilling_Range, AddressOf OnSetDrillRegion)
        ' The item is shown as checked only while the ring's pivoting region is manual; a Nothing
        ' ring leaves it unchecked.
        _DesignSurfaceItem.Checked = m_ringEntity IsNot Nothing AndAlso m_ringEntity.PivotingRegionIsManual
        _StratigraphyAnalysisItem = RingItem(My.Resources.UI_Strings.str_Isosurface_Ring, AddressOf IsoSurface)
        ' BeginGroup starts a new group before the item. This splits the items, in the order they
        ' were added, into holes and charges, neighbouring rings, re-drill and drilling range, and
        ' the iso-surface; the slot items follow.
        _AddRingOnTheLeft.BeginGroup = True
        _ReDrillRingItem.BeginGroup = True
        _StratigraphyAnalysisItem.BeginGroup = True
        ' A ring without a slot takes one of the saved slot patterns, or a new pattern from the editor.
        If m_ringEntity?.Ring Is Nothing OrElse m_ringEntity.Ring.Slot IsNot Nothing Then Return
        ' Nothing is passed as the handler because the item only opens its sub-menu; the pattern
        ' items under it carry the clicks.
        _AddSlotItem = RingItem(My.Resources.UI_Strings.str_Add_Slot, Nothing)
        _AddSlotItem.BeginGroup = True
        ' If the loader returns Nothing, the If falls back to an empty sequence, so the sub-menu
        ' is built with no pattern entries instead of failing.
        For Each pattern In If(ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews(), Enumerable.Empty(Of SlotPattern)())
            ' Each lambda captures its own copy of the pattern, so every item raises AddSlot with
            ' the pattern it shows.
            Dim picked = pattern
            ' The item's text is the pattern's Id and its image is the pattern's thumbnail; it
            ' goes under the Add Slot item, not straight into this menu.
            Dim patternItem As New ContextMenuItem(m_cbrControl, pattern.Id) With {.Image = pattern.Thumbnail}
            AddHandler patternItem.Click, Sub() RaiseEvent AddSlot(Me, New NewSlotHoleLayoutContextEventArgs(contextPoint, picked))
            _AddSlotItem.SubItems.Add(patternItem)
        Next
        ' No pattern is passed in the event arguments, which leaves the choice of pattern to the
        ' handler. Without BeginGroup this item stays in the same group as Add Slot.
        _NewOrEditSlotPatternItem = RingItem(My.Resources.UI_Strings.str_Slot_Pattern, Sub() RaiseEvent NewOrEditSlotPattern(Me, New NewSlotHoleLayoutContextEventArgs(contextPoint, Nothing)))
    End Sub

    ''' <summary>
    ''' Creates an item on the stored menu bar, wires its click, appends it to this menu's own list
    ''' so that order of calls sets order on screen, and returns it for further setup such as
    ''' BeginGroup or Checked.
    ''' </summary>
    Private Function RingItem(ByVal text As String, ByVal handler As EventHandler) As ContextMenuItem
        Dim item As New ContextMenuItem(m_cbrControl, text)
        AddHandler item.Click, handler
        SubItems.Add(item)
        Return item
    End Function

#End Region

#Region "Events"

    Public Event AddNewPrimingPoint As AddNewPrimingPointEventHandler
    Public Event AddNewCharge As AddNewChargeEventHandler
    Public Event AddNewRingOnTheRight As AddNewRingOnTheRightEventHandler
    Public Event AddNewRingOnTheLeft As AddNewRingOnTheLeftEventHandler
    Public Event DeleteSelectedRings As DeleteSelectedRingsEventHandler
    Public Event NewHole As NewHoleEventHandler
    Public Event CopyHoles As CopyHolesEventHandler
    ''' <summary>
    ''' Raised from the pattern items' lambdas with the clicked point and the chosen pattern.
    ''' </summary>
    Public Event AddSlot As AddSlotEventHandler
    Public Event NewOrEditSlotPattern As NewOrEditSlotPatternEventHandler

#End Region

#Region "Static Methods"

    ''' <summary>
    ''' Shared fields are held once for the whole class, not once for each menu.
    ''' </summary>
    Private Shared _Instance As HoleLayoutContextMenu
    Private Shared _InstanceSlotGallery As SlotGalleryBuilder2

#End Region

End Class
