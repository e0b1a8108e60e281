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

    Private m_cbrControl As ContextMenuBar
    Private m_ringEntity As RingEntity
    Private m_priminingPoint As PrimingPoint
    Private m_charge As Charge
    Private m_hole As Hole
    Private m_point As Point3
    Private m_slot As Slot
    Private m_slotDeck As SlotDeck
    Private m_Font As Font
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

    Private m_ItemHandler As ItemHandler

#End Region

#Region "Events"

    ''' <summary>
    ''' These events carry the user's choice out to the design screen, whose handlers make the
    ''' layout changes. RaiseEvent with no handler attached does nothing in VB, so a menu choice
    ''' has no effect until the screen subscribes.
    ''' </summary>
    Public Event AddNewPrimingPoint As AddNewPrimingPointEventHandler
    Public Event AddNewCharge As AddNewChargeEventHandler
    Public Event AddNewRingOnTheRight As AddNewRingOnTheRightEventHandler
    Public Event AddNewRingOnTheLeft As AddNewRingOnTheLeftEventHandler
    Public Event DeleteSelectedRings As DeleteSelectedRingsEventHandler
    Public Event NewHole As NewHoleEventHandler
    Public Event CopyHoles As CopyHolesEventHandler
    Public Event AddSlot As AddSlotEventHandler
    Public Event NewOrEditSlotPattern As NewOrEditSlotPatternEventHandler

#End Region

#Region "Static Methods"

    ''' <summary>
    ''' Shared, so one value is held for the whole process and every HoleLayoutContextMenu sees
    ''' the same reference. Assigning it from any instance replaces it for all of them.
    ''' </summary>
    Private Shared _Instance As HoleLayoutContextMenu
    ''' <summary>
    ''' Also shared, so a single SlotGalleryBuilder2 reference serves every menu instance rather
    ''' than one per menu.
    ''' </summary>
    Private Shared _InstanceSlotGallery As SlotGalleryBuilder2

#End Region

End Class
