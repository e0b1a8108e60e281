' Fills a hole-layout context menu with commands that act on whatever the user has selected. The
' selection is held in fields (ring entity, hole, charge, priming point, slot, slot deck, point).
' The most specific selection wins: priming point over charge over hole, and deck over slot. The
' command builders create the entries, and the Add* helpers either bind a click handler straight
' onto an entry for a single target or build a submenu of candidate targets. Each target is stored
' in the item's Tag. LockHoleControls disables entries held in fields, so it only has an effect
' once the builders have assigned them.
Imports Aegis.Extensions
Imports DevComponents.DotNetBar
Imports CalteNor.Components
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Partial Public Class HoleLayoutContextMenu
    Inherits ButtonItem

    ''' <summary>
    ''' Owner bar passed to every ContextMenuItem created below.
    ''' </summary>
    Private _holeContextMenu As ContextMenuBar

#Region "Hole Layout Controls Menus Info"
    ''' <summary>
    ''' The builders read these to choose their targets; a field that is Nothing means that level is
    ''' not part of the selection.
    ''' </summary>
    Private _ringEntity As RingEntity
    'Priming Properties
    Dim _primingPoint As PrimingPoint
    Dim _charge As Charge
    'Blast properties
    Dim _hole As Hole
    'Selected Slot Options
    Dim _point3 As Point3
    Dim _slot As Slot
    Dim _slotDeck As SlotDeck
#End Region

#Region "Hole Layout Controls Menus Controls"
    ' Others
    Dim contextMenuControl As ContextMenuItem
    Dim viewProperties As ButtonItem
    'Blast Hole 
    Dim selectHoleLayout As ContextMenuItem
    ''' <summary>
    ''' Several of these fields are assigned by the builders in this class and read again by
    ''' LockHoleControls, which disables them.
    ''' </summary>
    Dim removePrimingPoints As ContextMenuItem

    Dim addPrimingPointCustomNumberMenu As ContextMenuItem
    Dim addPrimingPointSubmenuMenu As ContextMenuItem
    Dim addPrimingPointMenu As ContextMenuItem
    Dim BlastChangePrimerMenu As ContextMenuItem
    Dim BlastChangeDetonatorMenu As ContextMenuItem
    Dim removeObjectMenu As ContextMenuItem
    Dim removeBlastHoleMenus As ContextMenuItem
    'Slot Pattern
    Dim removeSlot As ContextMenuItem
    'Deck
    Dim deleteDeckSlotMenu As ContextMenuItem
    Dim splitDeckSlotMenu As ContextMenuItem
    Dim replaceDeckSlotMenu As ContextMenuItem
    Dim selectDeckSlotMenu As ContextMenuItem
    'Blast hole editing
    Dim editBlastHoleStageItem As ContextMenuItem
    Dim editBlastHoleChargeItem As ContextMenuItem
    Dim editBlastHoleDeckItem As ContextMenuItem
    Dim chargeOptionsMenu As ContextMenuItem
    Dim deckOptionsMenu As ContextMenuItem
    Dim stemmingOptionsMenu As ContextMenuItem
    Dim explosiveOptionsMenu As ContextMenuItem
    'Slot Pattern
    Dim explodeSlotPattern As ContextMenuItem
#End Region


#Region "Context Menu Settings"


    ''' <summary>
    ''' Two exclusive cases, since one needs _hole to be Nothing and the other needs it set. With no
    ''' hole selected but locked holes in the ring, a smaller set of select, edit, remove and
    ''' properties entries is disabled. With a locked hole selected, the charge, deck, stemming and
    ''' explosive options and the deck replace and select entries are disabled as well.
    ''' </summary>
    Public Sub LockHoleControls()
        If _hole Is Nothing AndAlso _ringEntity IsNot Nothing AndAlso _ringEntity.ContainsLockedHoles Then
            Dim itemList As ButtonItem() = {selectHoleLayout, removeSlot, viewProperties,
                                            editBlastHoleChargeItem, editBlastHoleStageItem,
                                            editBlastHoleDeckItem, removeBlastHoleMenus}

            ' Entries not built for the current selection are still Nothing, so they are skipped
            ' rather than dereferenced.
            For Each item As ButtonItem In itemList
                If item IsNot Nothing Then
                    item.Enabled = False
                End If
            Next
        End If

        If _hole IsNot Nothing AndAlso _hole.IsLocked = True Then
            Dim itemButton As ButtonItem() = {contextMenuControl, selectHoleLayout,
                                             removeObjectMenu,
                                             removeSlot,
                    chargeOptionsMenu,
                    deckOptionsMenu,
                    stemmingOptionsMenu,
                    explosiveOptionsMenu,
                    removeBlastHoleMenus,
                    replaceDeckSlotMenu,
                    selectDeckSlotMenu,
                                        viewProperties,
                                        editBlastHoleChargeItem,
                                        editBlastHoleStageItem,
                                        editBlastHoleDeckItem}

            ' Same Nothing guard: which entries exist depends on the selection and on which
            ' builders ran.
            For Each item As ButtonItem In itemButton
                If item IsNot Nothing Then
                    item.Enabled = False
                End If
            Next
        End If

    End Sub


#End Region


#Region "Add Selection Items"
    ''' <summary>
    ''' A selected charge is bound directly onto the item as its Tag. A hole with no charges
    ''' disables the item. Otherwise one submenu per hole charge is added, labelled by the charge's
    ''' id and tagged with the charge. When no charge is selected, _hole must be set.
    ''' </summary>
    Private Sub AddCharges(ByVal item As ContextMenuItem, ByVal handler As EventHandler)
        If _charge IsNot Nothing Then
            item.Tag = _charge
            AddHandler item.Click, handler

        ElseIf _hole.Charges.Count = 0 Then
            item.Enabled = False
        Else
            Dim subItems As New ButtonItem

            For n As Integer = 0 To _hole.Charges.Count - 1

                Dim holeCharge As Charge = _hole.Charges(n)
                ' A Nothing handler (the AddCommands case) gives each entry the charge icon;
                ' otherwise the entries reuse the parent item's image.
                Dim menu As New ContextMenuItem(_holeContextMenu, holeCharge.GetId(False)) With {.Image = If(handler Is Nothing, My.Resources.charge_16x16, item.Image)}
                menu.Tag = holeCharge

                AddHandler menu.Click, handler

                item.SubItems.Add(menu)

            Next
        End If
    End Sub

    ''' <summary>
    ''' A selected deck is tagged onto the item and bound only if a handler is given. A slot with no
    ''' decks disables the item. Otherwise the deck entries go into an intermediate ButtonItem,
    ''' which is added as the item's single child. When no deck is selected, _slot must be set.
    ''' </summary>
    Private Sub AddSlotDeck(ByVal item As ContextMenuItem, ByVal handler As EventHandler)

        If _slotDeck IsNot Nothing Then
            item.Tag = _slotDeck
            If handler IsNot Nothing Then
                AddHandler item.Click, handler
            End If

            Return
        End If

        If _slot.Decks.Count = 0 Then
            item.Enabled = False

            Return
        End If

        Dim deckItem As New ButtonItem

        For index As Integer = 0 To _slot.Decks.Count - 1


            Dim deck As SlotDeck = _slot.Decks(index)
            Dim menu As _
                    New ContextMenuItem(_holeContextMenu, String.Format(My.Resources.UI_Strings.str_Deck1, (index + 1).ToString)) With _
                    {.Image = If(handler Is Nothing, My.Resources.slot_deck_16x16, item.Image)}
            menu.Tag = deck
            AddHandler menu.Click, handler
            deckItem.SubItems.Add(menu)
        Next

        item.SubItems.Add(deckItem)

    End Sub

    ''' <summary>
    ''' Without a handler the item is left untouched and stays enabled. Candidates come from the
    ''' most specific selection: the priming point, then the charge's points, then all points of the
    ''' hole.
    ''' </summary>
    Private Sub AddPrimingPoints(ByVal item As ContextMenuItem, ByVal handler As EventHandler)
        If handler Is Nothing Then
            Return
        End If

        Dim points As New List(Of PrimingPoint)
        If _primingPoint IsNot Nothing Then
            points.Add(_primingPoint)

        ElseIf _charge IsNot Nothing Then
            points.AddRange(_charge.primingPoints)
        ElseIf _hole IsNot Nothing Then
            points.AddRange(_hole.GetPrimingPoints)
        End If


        ' No candidates at all, for example a hole whose charges have no points, disables the
        ' item.
        If Not points.Any Then
            item.Enabled = False
            Return
        End If

        ' A single candidate is bound directly and no submenu is built.
        If points.Count = 1 Then
            item.Tag = points.First
            AddHandler item.Click, handler
            Return
        End If

        ' For n points this builds n entries plus a "select all" entry, so 3 points give 4
        ' sub-items.
        For Each point As PrimingPoint In points
            ' MyBase.Image is this button's own image, not the image of the item being filled.
            Dim selectItem As New ContextMenuItem(_holeContextMenu, point.GetId(True, True)) With {.Image = MyBase.Image}
            selectItem.Tag = point
            AddHandler selectItem.Click, handler
            item.SubItems.Add(selectItem)
        Next

        ' Starts a new group and is tagged with the whole List rather than one PrimingPoint, so
        ' the handler must accept both Tag types.
        Dim selectItems As New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Select_All)
        selectItems.BeginGroup = True
        selectItems.Tag = points
        AddHandler selectItems.Click, handler
        item.SubItems.Add(selectItems)
    End Sub

    ''' <summary>
    ''' A selected priming point is tagged onto the item. A selected charge with points gets one
    ''' submenu per point. Otherwise the charge submenus of the hole are built and then each is
    ''' rewired by its point count. Example: charges A(0 points), B(1) and C(2) give A disabled, B
    ''' clicking straight to its point, and C opening two point entries.
    ''' </summary>
    Private Sub AddCommands(ByVal item As ContextMenuItem, ByVal handler As EventHandler, Optional addAllChargeSubmenus As Boolean = False)

        If _primingPoint IsNot Nothing Then
            item.Tag = _primingPoint
            If handler Is Nothing Then
                Return
            End If
            AddHandler item.Click, handler
            Return
        End If

        If _charge IsNot Nothing Then
            If _charge.primingPoints.Count = 0 Then
                item.Enabled = False
                Return
            End If

            AddPrimingPoints(item, _charge, handler, item.Image)
            Return
        End If

        If _hole.Charges.Count = 0 Then
            item.Enabled = False
            Return
        End If

        ' Passing Nothing builds bare charge entries with the charge icon; the loop below decides
        ' what each one does.
        AddCharges(item, Nothing)

        ' AddCharges may have disabled the item, in which case there are no charge entries to
        ' rewire.
        If Not item.Enabled Then Return

        For Each menu As ContextMenuItem In item.SubItems
            ' Every entry AddCharges added here is tagged with a Charge, so the cast holds.
            Dim menuCharge As Charge = DirectCast(menu.Tag, Charge)

            If menuCharge.primingPoints.Count = 0 Then
                menu.Enabled = False
            ElseIf menuCharge.primingPoints.Count = 1 Then
                ' The Tag is replaced with the point itself, so the handler receives a
                ' PrimingPoint just as on the other paths.
                menu.Tag = menuCharge.primingPoints(0)
                menu.Image = item.Image
                If handler IsNot Nothing Then AddHandler menu.Click, handler
            Else
                AddPrimingPoints(menu, menuCharge, handler, item.Image)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one entry per point of targetCharge, labelled by GetId(False, False) and tagged with
    ''' the point; the handler is bound only when given.
    ''' </summary>
    Private Sub AddPrimingPoints(ByVal submenu As ContextMenuItem, ByVal targetCharge As Charge, ByVal handler As EventHandler,
                                 ByVal menuImage As Image)

        For n As Integer = 0 To targetCharge.primingPoints.Count - 1
            Dim point As PrimingPoint = targetCharge.primingPoints(n)
            Dim selectItem As String = point.GetId(False, False)
            Dim menu As New ContextMenuItem(_holeContextMenu, selectItem) With {.Image = menuImage}
            menu.Tag = point
            If handler IsNot Nothing Then AddHandler menu.Click, handler
            submenu.SubItems.Add(menu)
        Next
    End Sub

#End Region


#Region "Blast Button Options"
    ''' <summary>
    ''' disabled only suppresses the "select" entry. Remove is offered only when the slot is not in
    ''' a blast, and explode only when a ring entity exists and the accessor reports it explodable.
    ''' _slot must be set.
    ''' </summary>
    Private Sub addSlotPatternCommand(ByVal item As ButtonItem, ByVal disabled As Boolean)
        'Select Slot
        If Not disabled Then
            Dim selectSlotPattern As New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Select_Slot) With {.GroupName = k.agb.awqd(27516), .Image = My.Resources.slot_pattern_16x16}
            AddHandler selectSlotPattern.Click, AddressOf Me.OnSelectSlot
            item.SubItems.Add(selectSlotPattern)
        End If

        'Slot pattern remove
        If Not _slot.IsInBlast Then
            ' Kept in a field so LockHoleControls can disable it later.
            removeSlot = New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Remove_Slot) With {
                .GroupName = k.agb.awqd(27516), .Image = My.Resources.slot_pattern_remove_16x16
                }
            AddHandler removeSlot.Click, AddressOf Me.OnDeleteSlot
            item.SubItems.AddRange({removeSlot})
        End If
        'Slot Explode 
        If _ringEntity IsNot Nothing AndAlso RingEntityAccessors.isRingEntityExplodable(_ringEntity) Then
            explodeSlotPattern = New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Explode_Slot) With {
                .GroupName = k.agb.awqd(27516)
            }
            AddHandler explodeSlotPattern.Click, AddressOf Me.SlotExplode
            item.SubItems.AddRange({explodeSlotPattern})
        End If

    End Sub

    ' Deck

    Private Sub addSlotDeckCommand(ByVal item As ButtonItem, ByVal disabled As Boolean)

        ' Select is added unless disabled; delete and split are added only when a deck is selected
        ' and its slot is not in a blast.
        If Not disabled Then
            Dim submenuItem As New _
                ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Select_Slot_Deck) With
                {.GroupName = k.agb.awqd(47032),
                 .Image = My.Resources.slot_deck_16x16}
            AddSlotDeck(submenuItem, AddressOf Me.OnSelectSlotDeck)
            item.SubItems.Add(submenuItem)
        End If

        If _slotDeck Is Nothing OrElse _slotDeck.Slot.IsInBlast Then
            Exit Sub
        End If

        'Delete deck 
        deleteDeckSlotMenu = New _
              ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Delete_Slot_Deck) _
              With {.GroupName = k.agb.awqd(47032),
              .Image = My.Resources.slot_deck_delete_16x16}
        ' _slotDeck is set at this point, so AddSlotDeck tags the deck and binds directly without
        ' a submenu.
        AddSlotDeck(deleteDeckSlotMenu, AddressOf Me.OnRemoveSlotDeck)

        'Split Deck
        splitDeckSlotMenu = New _
                    ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Split_Slot_Deck) _
                    With {.GroupName = k.agb.awqd(47032), .Image = My.Resources.split_charge_16x16}
        AddSlotDeck(splitDeckSlotMenu, AddressOf Me.OnSplitSlotDeck)

        item.SubItems.AddRange({deleteDeckSlotMenu, splitDeckSlotMenu})

    End Sub


    ' Priming
    Private Sub addPrimingPointCommand(ByVal item As ButtonItem, ByVal disabled As Boolean)

        ' Builds the priming commands; AddCommands resolves the select entry down to priming
        ' points through any charge submenus.
        If Not disabled Then
            Dim selectPrimingPoints As New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Select_Priming_Point) With {
                .GroupName = k.agb.awqd(28292)
                }
            AddCommands(selectPrimingPoints, AddressOf Me.OnSelectPrimingPoint, False)
            item.SubItems.Add(selectPrimingPoints)
        End If


        ' With no point selected and the hole in a blast, only the select entry is offered. _hole
        ' must be set when _point3 is Nothing.
        If _point3 Is Nothing AndAlso _hole.isInBlast Then
            Exit Sub
        End If
        'Delete Priming Point 
        removePrimingPoints = New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Delete_Priming_Point) With {
            .GroupName = k.agb.awqd(28292),
            .Image = My.Resources.delete_16x16}
        AddCommands(removePrimingPoints, AddressOf Me.OnDeletePrimingPoint, False)

        addPrimingPointCustomNumberMenu = New ContextMenuItem(_holeContextMenu, k.agb.awqd(47036)) With {.GroupName = k.agb.awqd(28292)}
        ' The two delay-edit entries use the two-argument overload, which picks candidates from
        ' the most specific selection.
        AddPrimingPoints(addPrimingPointCustomNumberMenu, AddressOf Me.OnEditPrimingPointDelayNumber)

        addPrimingPointSubmenuMenu = New ContextMenuItem(_holeContextMenu, k.agb.awqd(47040)) With {.GroupName = k.agb.awqd(28292)}
        AddPrimingPoints(addPrimingPointSubmenuMenu, AddressOf Me.OnEditPrimingPointDelay)

        'Add Point 
        addPrimingPointMenu = New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Add_Priming_Point) With {
            .GroupName = k.agb.awqd(28292)}
        ' Adding targets charges, not points, so each charge of the hole can receive a new point.
        AddCharges(addPrimingPointMenu, AddressOf Me.OnAddPrimingPoint)

        ' The Blast is resolved from the selected charge and the scenario of the ring entity's
        ' ring set; the null-conditional operators yield Nothing when a link in that chain is
        ' missing.
        Dim chargeBlast As Blast = _charge?.Blast(_ringEntity?.RingSet?.Scenario)
        'Change Primer 
        BlastChangePrimerMenu = New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Change_Primer) With {
            .GroupName = k.agb.awqd(28292),
            .Image = My.Resources.primer_16x16}
        ' Whether the primer lock bit is set is passed on to setPrimers.
        setPrimers(BlastChangePrimerMenu, chargeBlast.IsSafeLocked(Blast.LockedBit.Primer))
        'Change Detonator
        BlastChangeDetonatorMenu = New ContextMenuItem(_holeContextMenu, My.Resources.UI_Strings.str_Change_Detonator) With {
            .GroupName = k.agb.awqd(28292),
                    .Image = My.Resources.detonator_16x16}
        setDetonators(BlastChangeDetonatorMenu, chargeBlast.IsSafeLocked(Blast.LockedBit.Detonator))
        ' Disable rest 
        If chargeBlast.IsSafeLocked(Blast.LockedBit.PrimingRemove) Then
            removePrimingPoints.Enabled = False
        End If

        If chargeBlast.IsSafeLocked(Blast.LockedBit.PrimingAdd) Then
            addPrimingPointMenu.Enabled = False
        End If

        ' True when no charge of the hole has any point, for example two charges with 0 points
        ' each, or when the selected charge has no primers. The change and edit entries are then
        ' disabled but still added, so they show greyed out; the add entry keeps only its lock-bit
        ' state.
        If (_hole IsNot Nothing AndAlso _hole.Charges.Where(Function(c) c.primingPoints.Count > 0).Count = 0) OrElse
           (_charge IsNot Nothing AndAlso _charge.primerCount = 0) Then
            BlastChangePrimerMenu.Enabled = False
            BlastChangeDetonatorMenu.Enabled = False
            removePrimingPoints.Enabled = False
            addPrimingPointCustomNumberMenu.Enabled = False
            addPrimingPointSubmenuMenu.Enabled = False
            item.SubItems.AddRange({removePrimingPoints, addPrimingPointMenu,
                                    BlastChangePrimerMenu,
                    BlastChangeDetonatorMenu, addPrimingPointCustomNumberMenu, addPrimingPointSubmenuMenu})
            Return
        End If

        ' Normal case: the same entries in the same order as the branch above, with their lock-bit
        ' states kept.
        item.SubItems.AddRange({removePrimingPoints, addPrimingPointMenu,
                                BlastChangePrimerMenu,
                BlastChangeDetonatorMenu, addPrimingPointCustomNumberMenu,
                addPrimingPointSubmenuMenu})

    End Sub


#End Region


End Class
