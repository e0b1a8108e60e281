' Builds the hole and slot entries of a ring layout context menu and handles their clicks.
' Handlers read the clicked charge, hole and point kept in fields. They also read the Tag of the
' clicked item, which carries an explosive provider identification, a hole diameter in
' millimetres, a slot deck or priming points. Edits are written straight onto the hole, the
' charges, the slot or the ring's parameters, then reported to menuRingEntity so the ring redraws
' or reloads. Other actions raise events carrying the clicked point, charge or hole for
' subscribers to handle. Whether clickedCharge and clickedHole are set decides if a change reaches
' one charge, one hole or the whole ring.
Imports DevComponents.DotNetBar
Imports CalteNor.Components
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.DotNetBar.ScrollBar
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Parameters
Imports UUBase.Data.Core
Partial Public Class HoleLayoutContextMenu
    Inherits ButtonItem

    ''' <summary>
    ''' Owner bar passed to every ContextMenuItem created in this part of the class.
    ''' </summary>
    Private itemsMenuBar As ContextMenuBar
    ''' <summary>
    ''' Click context read by the handlers; Nothing in clickedCharge or clickedHole widens the scope
    ''' of an edit from a charge to a hole to the whole ring.
    ''' </summary>
    Private clickedCharge As Charge
    Private clickedHole As Hole
    Private clickedPoint As Point3

    ''' <summary>
    ''' Sets the explosive of the clicked hole's loading parameters and of all its charges, and
    ''' stops before any change if no hole was clicked. A hole without its own loading parameters
    ''' first gets a clone of the ring's, so the change does not alter the ring's parameters.
    ''' </summary>
    Private Sub OnSetHoleExplosive(sender As Object, e As EventArgs)
        Dim providerId As DisplayProviderIdentification = DirectCast(DirectCast(sender, ContextMenuItem).Tag, DisplayProviderIdentification)

        Dim selectedExplosive As Explosive = menuRingEntity.RingSet.Scenario.Project.GlobalSettings.ExplosiveProvider.GetItem(providerId)

        If clickedHole Is Nothing Then
            Exit Sub
        End If

        If clickedHole.LoadingParameters Is Nothing Then
            clickedHole.LoadingParameters = menuRingEntity.LoadingParameters.Clone
        End If
        ' The hole's parameters get a clone of the chosen explosive, while each charge below is
        ' given the provider's instance itself.
        clickedHole.LoadingParameters.Explosive = selectedExplosive.Clone
        For Each holeCharge In clickedHole.Charges
            holeCharge.Explosive = selectedExplosive
        Next
        menuRingEntity.notifyGeometryChange()
    End Sub

    ''' <summary>
    ''' Applies the chosen explosive to the narrowest scope available: the clicked charge, else
    ''' every charge of the clicked hole, else every charge in the ring, but only after a Yes in a
    ''' confirmation box.
    ''' </summary>
    Private Sub OnSetExplosive(sender As Object, e As EventArgs)
        Dim providerId As DisplayProviderIdentification = DirectCast(DirectCast(sender, ContextMenuItem).Tag, DisplayProviderIdentification)
        Dim selectedExplosive As Explosive = menuRingEntity.RingSet.Scenario.Project.GlobalSettings.ExplosiveProvider.GetItem(providerId)

        If clickedCharge IsNot Nothing Then
            clickedCharge.Explosive = selectedExplosive
            'redraw the ring
            menuRingEntity.ChargesManuallyChanged(Nothing)
        ElseIf clickedHole IsNot Nothing Then
            For Each holeCharge In clickedHole.Charges
                holeCharge.Explosive = selectedExplosive
            Next
            menuRingEntity.ChargesManuallyChanged(Nothing)
        Else
            If Not MessageBox.Show(My.Resources.UI_Strings.str_Replace_all_explosives, My.Resources.UI_Strings.str_Proceed, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
            For Each ringHole In menuRingEntity.Ring.Holes
                For Each holeCharge In ringHole.Charges
                    holeCharge.Explosive = selectedExplosive
                Next
            Next
            ' The whole-ring path also writes the explosive into the ring's loading parameters so
            ' they agree with the charges; it is skipped when the ring has none.
            If menuRingEntity.LoadingParameters IsNot Nothing Then
                menuRingEntity.LoadingParameters.Explosive = selectedExplosive
            End If
            'redraw the ring
            menuRingEntity.notifyGeometryChange()
        End If
    End Sub

    ''' <summary>
    ''' Adds the hole entries to parent and reads clickedHole.isInBlast, so clickedHole must be set.
    ''' An unselected hole gets Select Hole, plus Delete Hole unless it is in a blast. A selected
    ''' hole in a blast gets nothing. Only a selected hole outside a blast gets Delete Hole and the
    ''' drilling, loading and breakthrough submenus.
    ''' </summary>
    Private Sub AddHoleItems(parent As ButtonItem, holeSelected As Boolean)
        If Not holeSelected Then
            Dim selectHoleItem As New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Select_Hole) With {
                .GroupName = cMenuGroupNameHole
            }
            AddHandler selectHoleItem.Click, AddressOf OnSelectHole
            parent.SubItems.Add(selectHoleItem)
        End If

        If clickedHole.isInBlast Then
            Exit Sub
        End If

        deleteHoleItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Delete_Hole) With {
            .GroupName = cMenuGroupNameHole,
            .Image = My.Resources.delete_16x16
        }
        AddHandler deleteHoleItem.Click, AddressOf OnDeleteHole
        parent.SubItems.AddRange(New BaseItem() {deleteHoleItem})

        If Not holeSelected Then
            Exit Sub
        End If

        holeDiameterItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Hole_Diameter) With {
                .GroupName = cMenuGroupNameHole,
                .Image = My.Resources.hole_diameter_16x16
        }
        AddHoleDiameterItems(holeDiameterItem)

        ignoreContactItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Ignore_Contact) With {
                .GroupName = cMenuGroupNameHole
        }
        AddHandler ignoreContactItem.Click, AddressOf OnToggleIgnoreContacts
        extendToBreakthroughItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Extend_to_Breakthrough) With {
                .GroupName = cMenuGroupNameHole
        }
        AddHandler extendToBreakthroughItem.Click, AddressOf OnToggleExtendToBreakthrough
        moreParametersItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_More_Parameters) With {
                .GroupName = cMenuGroupNameHole,
                .Image = My.Resources.settings_options_16x16
        }

        AddHandler moreParametersItem.Click, AddressOf OnMoreParms
        drillingParametersItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Drilling_Parameters) With {
                .GroupName = cMenuGroupNameHole,
                .Image = My.Resources.drill_settings_16x16
        }
        ' The diameter choices, contact, breakthrough-extension and more-parameters entries are
        ' grouped under one drilling parameters submenu.
        drillingParametersItem.SubItems.AddRange(New BaseItem() {holeDiameterItem, ignoreContactItem, extendToBreakthroughItem, moreParametersItem})

        loadingParametersItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Loading_Parameters) With {
                .GroupName = cMenuGroupNameHole,
                .Image = My.Resources.loading_settings_16x16
        }
        setExplosive_Existing(loadingParametersItem)

        breakthroughItem = New ContextMenuItem(itemsMenuBar, My.Resources.UI_Strings.str_Breakthrough) With {
                .GroupName = cMenuGroupNameHole
        }
        AddHandler breakthroughItem.Click, AddressOf OnToggleBreakthrough

        parent.SubItems.AddRange(New BaseItem() {drillingParametersItem, loadingParametersItem, breakthroughItem})

    End Sub

    ''' <summary>
    ''' Adds one entry per drill diameter, but only when the ring, its ring set, scenario, project
    ''' and drill are all present; otherwise parent stays empty. Each entry's Tag holds the diameter
    ''' in millimetres for OnSetHoleDiameter.
    ''' </summary>
    Private Sub AddHoleDiameterItems(parent As ContextMenuItem)
        If menuRingEntity IsNot Nothing AndAlso menuRingEntity.RingSet IsNot Nothing AndAlso menuRingEntity.RingSet.Scenario IsNot Nothing AndAlso menuRingEntity.RingSet.Scenario.Project IsNot Nothing AndAlso menuRingEntity.RingSet.Drill IsNot Nothing Then
            Dim isMetric As Boolean = menuRingEntity.RingSet.Scenario.Project.Metric
            For Each availableDiameter In menuRingEntity.RingSet.Drill.AvailableHoleDiameters
                Dim caption As String
                If Not isMetric Then
                    ' Non-metric projects show inches with two decimals and no unit suffix; for
                    ' example, 102 mm becomes 4.02.
                    Dim inches As Double = Length.Convert(availableDiameter.HoleDiameter, Length.Unit.Millimeter, Length.Unit.Inch)
                    caption = inches.ToString("0.00")
                Else
                    caption = String.Format("{0}{1}", availableDiameter.HoleDiameter.ToString, My.Resources.UI_Strings.str_mm)
                End If

                Dim diameterItem As New ContextMenuItem(itemsMenuBar, caption) With {
                        .Tag = availableDiameter.HoleDiameter
                    }

                ' The hole radius is compared with the millimetre diameter halved and divided by
                ' 1000, so 102 gives 0.051. A difference below 0.001 counts as a match, so a
                ' radius of 0.0505 checks both the 100 and the 102 entries.
                If clickedHole IsNot Nothing AndAlso Math.Abs(clickedHole.Radius - availableDiameter.HoleDiameter / 2000) < 0.001 Then
                    diameterItem.Checked = True
                End If


                parent.SubItems.Add(diameterItem)
                AddHandler diameterItem.Click, AddressOf OnSetHoleDiameter
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the millimetre diameter from the item's Tag. With no clicked hole, it asks for
    ''' confirmation and resizes every hole and charge in the ring. Otherwise only the clicked hole
    ''' and its charges change.
    ''' </summary>
    Private Sub OnSetHoleDiameter(sender As Object, e As EventArgs)

        Dim diameter As Double = DirectCast(DirectCast(sender, ContextMenuItem).Tag, Double)

        If clickedHole Is Nothing Then
            If Not MessageBox.Show(My.Resources.UI_Strings.str_Change_all_hole_diameters, My.Resources.UI_Strings.str_Proceed, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
            For Each ringHole In menuRingEntity.Ring.Holes
                ringHole.Radius = diameter / 2000
                For Each holeCharge In ringHole.Charges
                    holeCharge.Radius = diameter / 2000
                Next
            Next
            If menuRingEntity.DrillingParameters IsNot Nothing Then
                ' The ring's drilling parameters keep the diameter in millimetres, while hole and
                ' charge radii use diameter / 2000.
                menuRingEntity.DrillingParameters.HoleDiameter = diameter
            End If
            menuRingEntity.notifyGeometryChange()

        Else
            clickedHole.Radius = diameter / 2000
            For Each holeCharge In clickedHole.Charges
                holeCharge.Radius = diameter / 2000
            Next
            ' A single-hole change is reported as a manual hole edit, whereas the whole-ring path
            ' above uses notifyGeometryChange.
            menuRingEntity.HolesManuallyChanged(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' This handler and the next two only forward the click. They raise events whose
    ''' HoleLayoutContextEventArgs carry the clicked point and, where relevant, the clicked charge
    ''' or hole, leaving the edit to subscribers.
    ''' </summary>
    Private Sub OnAddPrimingPoint(sender As Object, e As EventArgs)
        RaiseEvent AddNewPrimingPoint(Me, New HoleLayoutContextEventArgs(clickedPoint, clickedCharge, Nothing))
    End Sub

    Private Sub OnAddCharge(sender As Object, e As EventArgs)
        RaiseEvent AddNewCharge(Me, New HoleLayoutContextEventArgs(clickedPoint, Nothing, clickedHole))
    End Sub

    Private Sub OnNewHole(sender As Object, e As EventArgs)
        RaiseEvent NewHole(Me, New HoleLayoutContextEventArgs(clickedPoint, Nothing, Nothing))
    End Sub

    Private Sub OnSelectHole(sender As Object, e As EventArgs)
        menuRingEntity.SelectedHole = clickedHole
    End Sub

    ''' <summary>
    ''' Returns the priming point in the item's Tag, or the one in its parent's Tag when the item's
    ''' own Tag holds something else, so entries nested under a priming point entry resolve to that
    ''' point.
    ''' </summary>
    Private Function PrimingPointOfItem(sender As Object) As PrimingPoint
        Dim menuItem As ContextMenuItem = CType(sender, ContextMenuItem)

        If TypeOf (menuItem.Tag) Is PrimingPoint Then
            Return DirectCast(menuItem.Tag, PrimingPoint)
        Else
            Return DirectCast(menuItem.Parent.Tag, PrimingPoint)
        End If
    End Function

    ''' <summary>
    ''' Returns the list in the Tag when it holds a sequence of priming points; otherwise it returns
    ''' a one-element list from PrimingPointOfItem. Callers can thus treat single and grouped
    ''' entries alike.
    ''' </summary>
    Private Function PrimingPointsOfItem(sender As Object) As List(Of PrimingPoint)
        Dim menuItem As ContextMenuItem = CType(sender, ContextMenuItem)

        If TypeOf (menuItem.Tag) Is IEnumerable(Of PrimingPoint) Then
            Return CType(menuItem.Tag, List(Of PrimingPoint))
        End If

        Return {PrimingPointOfItem(sender)}.ToList
    End Function

    Private Sub OnSelectSlot(sender As Object, e As EventArgs)
        menuRingEntity.SlotSelected = True
    End Sub

    Private Sub OnDeleteSlot(sender As Object, e As EventArgs)
        menuRingEntity.DeleteSlot(True)
    End Sub

    Private Sub OnReDrillRing(sender As Object, e As EventArgs)
        RaiseEvent ReDrillRing(Me, New EventArgs)
    End Sub

    Private Sub OnSelectSlotDeck(sender As Object, e As EventArgs)
        Dim deck As SlotDeck = CType(CType(sender, ContextMenuItem).Tag, SlotDeck)

        menuRingEntity.SelectedSlotDeck = deck

    End Sub

    ''' <summary>
    ''' Splits a slot deck at its midpoint, leaving an inert gap of MinimumInertDeckLength centred
    ''' there. For example, collar 10, toe 20 and inert 1 leave the original deck spanning 10 to
    ''' 14.5 and a new deck spanning 15.5 to 20.
    ''' </summary>
    Private Sub OnSplitSlotDeck(sender As Object, e As EventArgs)
        Dim deck As SlotDeck = CType(CType(sender, ContextMenuItem).Tag, SlotDeck)
        Dim midPoint As Double = 0.5 * (deck.CollarParameter + deck.ToeParameter)
        Dim inertLength As Double = menuRingEntity.SlotParameters.MinimumInertDeckLength

        ' Each half must still fit the minimum charge length. With a minimum charge of 3 and inert
        ' 1, a deck shorter than 7 is refused with a message and left unchanged.
        If deck.Length < 2 * menuRingEntity.SlotParameters.MinChargeLength + inertLength Then
            MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Change_minimum_charge_length_or, Environment.NewLine), My.Resources.UI_Strings.str_Deck_Is_Not_Large_Enough, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            Dim newDeck As New SlotDeck(midPoint + 0.5 * inertLength, deck.ToeParameter, deck.Slot)
            deck.ToeParameter = midPoint - 0.5 * inertLength
            ' Inserting at the original deck's index places the new toe-side deck before it in the
            ' slot's deck list.
            menuRingEntity.Ring.Slot.Decks.Insert(menuRingEntity.Ring.Slot.Decks.IndexOf(deck), newDeck)

            ' After the split, the slot decks are reloaded, the slot is reprimed and the change is
            ' reported with the original deck's charges, in that order.
            menuRingEntity.RingSet.SlotModule.LoadSlotDecks(menuRingEntity.Ring.Slot, menuRingEntity.SlotParameters)
            menuRingEntity.RingSet.RePrimeSlot(menuRingEntity)
            menuRingEntity.ChargesManuallyChanged(deck.Charges)

        End If
    End Sub

End Class
