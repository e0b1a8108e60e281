' Holds the state of a hole-layout context menu: the ring entity and global settings it acts on,
' its menu items, and the events it exposes. It also sets up the slot gallery and controls
' editing. InitSlotGallery only goes ahead when the ring entity reaches a project through its ring
' set and scenario. It then stores this menu and a builder obtained on first use in shared fields,
' so every instance sees the last initialized menu. AllowEdit can only turn items off, refreshes
' each item's image according to read-only mode, sets xyf from the ring entity's pivoting flag and
' finally calls LockHoleControls.
Imports System.Drawing
Imports Aegis.ContextMenus
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI
Imports calmeZo.Utilities
Imports CalteNor.Components

Partial Public Class HoleLayoutContextMenu
    Inherits ButtonItem
    ''' <summary>
    ''' Ring entity the menu acts on. InitSlotGallery tolerates Nothing here, but AllowEdit reads
    ''' PivotingRegionIsManual from it when Value is True and xyf exists.
    ''' </summary>
    Private menuRingEntity As RingEntity
    ''' <summary>
    ''' When Nothing, every item's image is requested with False, the same as in read-only mode.
    ''' </summary>
    Private menuGlobalSettings As GlobalSettings
    Private xxc As ContextMenuItem
    Private xxd As ContextMenuItem
    Private xxe As ButtonItem
    Private xxf As ContextMenuItem
    Private xxg As ContextMenuItem
    Private xxh As ContextMenuItem
    Private xxi As ContextMenuItem
    Private xxj As ContextMenuItem
    Private xxk As ContextMenuItem
    Private xxl As ContextMenuItem
    Private xxm As ContextMenuItem
    Private xxn As ContextMenuItem
    Private xxo As ContextMenuItem
    Private xxp As ContextMenuItem
    Private xxq As ContextMenuItem
    Private xxr As ContextMenuItem
    Private xxs As ContextMenuItem
    Private xxt As ContextMenuItem
    Private xxu As ContextMenuItem
    Private deleteHoleItem As ContextMenuItem
    Private holeDiameterItem As ContextMenuItem
    Private xxx As ContextMenuItem
    Private xxy As ContextMenuItem
    Private xxz As ContextMenuItem
    Private xya As ContextMenuItem
    Private xyb As ContextMenuItem
    Private xyc As ContextMenuItem
    Private xyd As ContextMenuItem
    Private xye As ContextMenuItem
    Private xyf As ContextMenuItem
    Private ignoreContactItem As ContextMenuItem
    Private extendToBreakthroughItem As ContextMenuItem
    Private moreParametersItem As ContextMenuItem
    Private drillingParametersItem As ContextMenuItem
    Private breakthroughItem As ContextMenuItem
    Private xyl As ContextMenuItem
    Private loadingParametersItem As ContextMenuItem
    Private xyn As ContextMenuItem

    Public Event ExtendContractHoles As ExtendContractHolesEventHandler

    Public Event DeleteMultipleHoles As DeleteMultipleHolesEventHandler

    Public Event DeleteMultipleCharges As DeleteMultipleChargesEventHandler

    Public Event MoveRings As MoveRingsEventHandler

    Public Event ReDrillRing As ReDrillRingEventHandler

    Public Event MoreParametersActivated As MoreParametersActivatedEventHandler

    Public Event SplitChargeActivated As SplitChargeActivatedEventHandler

    Public Event IsoSurfaceRing As IsoSurfaceRingEventHandler

    Public Event SlotExploded As SlotExplodedEventHandler

    ''' <summary>
    ''' Shared by all instances and overwritten by each InitSlotGallery that passes its checks, so
    ''' it holds only the most recent such menu.
    ''' </summary>
    Private Shared s_lastGalleryMenu As HoleLayoutContextMenu
    Private Shared s_slotGalleryBuilder As SlotGalleryBuilder2

    Private Sub InitSlotGallery()
        ' The null-conditional makes a missing ring entity count as a missing ring set, so any
        ' break in the chain to the project leaves both shared fields untouched.
        If menuRingEntity?.RingSet Is Nothing OrElse menuRingEntity.RingSet.Scenario Is Nothing OrElse menuRingEntity.RingSet.Scenario.Project Is Nothing Then
            Exit Sub
        End If
        ' Obtained only while the shared field is still Nothing, then reused by every later call
        ' from any instance.
        If s_slotGalleryBuilder Is Nothing Then s_slotGalleryBuilder = SlotGalleryBuilder2.GetInstance()
        s_lastGalleryMenu = Me
    End Sub

    Public WriteOnly Property AllowEdit As Boolean
        Set
            ' Typed as ButtonItem so that xxe fits alongside the ContextMenuItem entries. Any
            ' entry may be Nothing, and the loop skips such entries.
            Dim mnuSet As ButtonItem() = {xxe,
                                        xxq,
                                        xya,
                                        xyb,
                                        xxs,
                                        xxn,
                                        xxd,
                                        xxu,
                                        xxr,
                                        holeDiameterItem,
                                        xxt,
                                        xxf,
                                        xxh,
                                        xxi,
                                        deleteHoleItem,
                                        xxk,
                                        xxo,
                                        xxy,
                                        xxx,
                                        extendToBreakthroughItem,
                                        xyn,
                                        xxg,
                                        xxj,
                                        breakthroughItem,
                                        drillingParametersItem,
                                        loadingParametersItem,
                                        ignoreContactItem,
                                        xyl,
                                        xye,
                                        moreParametersItem,
                                        xyc,
                                        xxc,
                                        xxl,
                                        xxm,
                                        xyd,
                                        xxp,
                                        xxz,
                                        xyf}

            For i As Integer = 0 To mnuSet.Length - 1
                Dim b As ButtonItem = mnuSet(i)
                ' Combining with And can disable an item but never enable it: an enabled item
                ' given False becomes disabled, while a disabled item given True stays disabled.
                If b IsNot Nothing Then b.Enabled = Value And b.Enabled

                ' TryCast gives Nothing for an image that is not a Bitmap, so such an image is
                ' passed to GetMenuImage as Nothing.
                Dim img As Bitmap = If(b?.Image Is Nothing, Nothing, TryCast(b.Image, Bitmap))
                ' The flag depends only on the global settings, not on Value, so images are
                ' refreshed the same way whether editing is being allowed or forbidden.
                If b IsNot Nothing Then b.Image = BitmapExtensions.GetMenuImage(img, menuGlobalSettings IsNot Nothing AndAlso Not menuGlobalSettings.ReadOnlyMode)
            Next

            ' xyf is set directly here, overriding the loop: with Value True it follows the
            ' pivoting flag even if it was disabled before.
            If Value Then
                If xyf IsNot Nothing Then xyf.Enabled = menuRingEntity.PivotingRegionIsManual
            Else
                If xyf IsNot Nothing Then xyf.Enabled = False
            End If
            ' Runs only after every listed item's enabled state and image have been settled.
            LockHoleControls()
        End Set
    End Property
End Class
