' Builds the charge, primer, detonator and explosive submenus of a hole-layout context menu and
' writes primer and detonator picks back to the ring model. The builders read the selection fields
' (entity, hole, charge, priming point) and the providers reached through
' entity.RingSet.Scenario.Project.GlobalSettings. They add one item per provider entry, store that
' entry in Tag, and tick the entries already in use. The primer and detonator click handlers read
' Tag back, fetch the matching object from the same provider, assign it to the narrowest selection
' that is set, and then call entity.PrimersManuallyChanged. The selection fields must therefore be
' set before the menus are built and stay unchanged until a click is handled.
Imports DevComponents.DotNetBar

Imports UUBase.Common.Core
Imports UUBase.Data.Core
Imports CalteNor.Components

Partial Public Class HoleLayoutContextMenu
  Inherits ButtonItem

  ''' <summary>
  ''' Bar passed to the constructor of every ContextMenuItem created here.
  ''' </summary>
  Private menuBar                       As ContextMenuBar

  ''' <summary>
  ''' Current selection; the click handlers test the priming point first, then the charge, then the
  ''' hole.
  ''' </summary>
  Private entity                        As RingEntity
  Private selectedPrimingPoint          As PrimingPoint
  Private selectedCharge                As Charge
  Private selectedHole                  As Hole

  ''' <summary>
  ''' Items kept as fields after setCharges creates them.
  ''' </summary>
  Private delCharge                     As ContextMenuItem
  Private splitCharge                   As ContextMenuItem
  Private addCharge                     As ContextMenuItem
  Private newExplosive                  As ContextMenuItem

  ''' <summary>
  ''' When the hole already has charges, the Add Charge entry is offered only if this equals
  ''' ContextKind.Charge.
  ''' </summary>
  Private menuKind                      As ContextKind

#Region " initialize "

  ''' <summary>
  ''' Fills target with charge actions for selectedHole. An empty hole gets only Add Charge. A hole
  ''' with charges gets Select Charge (unless isParent), Add Charge (for the Charge menu kind), and,
  ''' while the hole is not in a blast, Delete and Split, plus Change Explosive on a parent menu.
  ''' Example: a hole in a blast with two charges, menuKind Charge and isParent False gets Select
  ''' Charge and Add Charge only.
  ''' </summary>
  Private Sub setCharges(
    ByVal target As ButtonItem,
    ByVal isParent As Boolean)

    If selectedHole.Charges.Count <= 0 Then

      ' add charge
      addCharge = New ContextMenuItem(menuBar, My.Resources.UI_Strings.str_Add_Charge) With {
        .GroupName = cMenuGroupNameHole,
        .Image = My.Resources.charge_new_16x16}
      AddHandler addCharge.Click, AddressOf OnAddCharge
      target.SubItems.Add(addCharge)

    Else

      ' A parent menu leaves out the charge selection submenu.
      If Not isParent Then
        ' select charge
        Dim selectCharge As New ContextMenuItem(menuBar, My.Resources.UI_Strings.str_Select_Charge) With {
          .GroupName = cMenuGroupNameHole}
        AddCharges(selectCharge, AddressOf OnSelectCharge)
        target.SubItems.Add(selectCharge)
      End If

      If menuKind = ContextKind.Charge Then
        ' add charge
        addCharge = New ContextMenuItem(menuBar, My.Resources.UI_Strings.str_Add_Charge) With {
          .GroupName = cMenuGroupNameHole,
          .Image = My.Resources.charge_new_16x16}
        AddHandler addCharge.Click, AddressOf OnAddCharge
        target.SubItems.Add(addCharge)
      End If

      ' Delete, split and explosive changes are withheld once the hole belongs to a blast.
      If Not selectedHole.isInBlast() Then

        ' delete charge
        delCharge = New ContextMenuItem(menuBar, My.Resources.UI_Strings.str_Delete_Charge) With {
          .GroupName = cMenuGroupNameHole,
          .Image = My.Resources.delete_16x16}
        AddCharges(delCharge, AddressOf OnDeleteCharge)

        ' split charge
        splitCharge = New ContextMenuItem(menuBar, My.Resources.UI_Strings.str_Split_Charge) With {
          .GroupName = cMenuGroupNameHole}
        AddCharges(splitCharge, AddressOf sChargeToolStripMenuItem_Click)

        target.SubItems.AddRange(New BaseItem() {delCharge, splitCharge})

        ' The explosive submenu is added on the parent menu only.
        If isParent Then
          ' explosives
          newExplosive = New ContextMenuItem(menuBar, My.Resources.UI_Strings.str_Change_Explosive) With {
            .GroupName = cMenuGroupNameHole,
            .Image = My.Resources.explosive_16x16}
          setExplosive(newExplosive)
          target.SubItems.AddRange(New BaseItem() {newExplosive})
        End If

      End If

    End If

  End Sub

  ''' <summary>
  ''' Lists every primer from the PrimerProvider under item and ticks each one already used by the
  ''' selection. Three separate tests can tick an entry: the selected priming point, all charges of
  ''' the hole when no charge is selected, and all points of the selected charge.
  ''' </summary>
  Private Sub setPrimers(
    ByVal item As ContextMenuItem,
    ByVal locked As Boolean)

    ' If any link of the entity-to-provider chain is missing, item is left without sub-items.
    If entity Is Nothing OrElse entity.RingSet Is Nothing OrElse entity.RingSet.Scenario Is Nothing Then
      Return
    End If

    If entity.RingSet.Scenario.Project Is Nothing OrElse entity.RingSet.Scenario.Project.GlobalSettings Is Nothing OrElse entity.RingSet.Scenario.Project.GlobalSettings.PrimerProvider Is Nothing Then
      Return
    End If

    Dim choices As IEnumerable(Of DisplayProviderIdentification) = entity.RingSet.Scenario.Project.GlobalSettings.PrimerProvider.ItemIDs()

    For Each choice As DisplayProviderIdentification In choices

      Dim primerItem As New ContextMenuItem(menuBar, choice.DisplayName) With {
        .Tag = choice,
        .Enabled = Not locked}
      Dim id = choice.ID
      AddHandler primerItem.Click, AddressOf primer_Click
      item.SubItems.Add(primerItem)

      ' try to check the primer of the priming point
      If selectedPrimingPoint IsNot Nothing AndAlso selectedPrimingPoint.Primer IsNot Nothing AndAlso selectedPrimingPoint.Primer.UniqueID = id Then
        primerItem.Checked = True
      End If

      ' try to check the primer shared by all charges of the hole
      If selectedHole IsNot Nothing AndAlso selectedCharge Is Nothing AndAlso selectedHole.Charges IsNot Nothing AndAlso selectedHole.Charges.Count > 0 AndAlso
        selectedHole.Charges.Where(Function(ch As Charge) ch.primingPoints IsNot Nothing AndAlso ch.primingPoints.Count > 0 AndAlso
                                     ch.primingPoints.All(Function(pp As PrimingPoint) pp.Primer IsNot Nothing AndAlso pp.Primer.UniqueID = id)).Count() = selectedHole.Charges.Count Then
        ' Ticked only if every charge has at least one priming point and all of its points use
        ' this primer. Example: in a hole with two charges, one without priming points, the match
        ' count is 1, not 2, so nothing is ticked.
        primerItem.Checked = True
      End If

      ' try to check the primer shared by all priming points of the charge
      If selectedCharge IsNot Nothing AndAlso selectedCharge.primingPoints IsNot Nothing AndAlso selectedCharge.primingPoints.Count > 0 Then
        ' A selected charge with no priming points never ticks an entry here.
        If selectedCharge.primingPoints.Where(Function(pp As PrimingPoint) pp.Primer IsNot Nothing AndAlso pp.Primer.UniqueID = id).Count() = selectedCharge.primingPoints.Count Then
          primerItem.Checked = True
        End If
      End If

    Next

  End Sub

  ''' <summary>
  ''' Mirrors setPrimers for detonators: one item per DetonatorProvider entry, wired to
  ''' detonator_Click and ticked by the same three tests.
  ''' </summary>
  Private Sub setDetonators(
    ByVal item As ContextMenuItem,
    ByVal locked As Boolean)

    If entity Is Nothing OrElse entity.RingSet Is Nothing OrElse entity.RingSet.Scenario Is Nothing OrElse entity.RingSet.Scenario.Project Is Nothing OrElse entity.RingSet.Scenario.Project.GlobalSettings Is Nothing OrElse entity.RingSet.Scenario.Project.GlobalSettings.PrimerProvider Is Nothing Then
      Return
    End If

    ' The guard above checks PrimerProvider, while the entries are taken from DetonatorProvider.
    Dim choices As IEnumerable(Of DisplayProviderIdentification) = entity.RingSet.Scenario.Project.GlobalSettings.DetonatorProvider.ItemIDs()

    For Each choice As DisplayProviderIdentification In choices

      Dim detonatorItem As New ContextMenuItem(menuBar, choice.DisplayName) With {
        .Tag = choice,
        .Enabled = Not locked}
      AddHandler detonatorItem.Click, AddressOf detonator_Click
      Dim id = choice.ID
      item.SubItems.Add(detonatorItem)

      ' try to check the detonator of the priming point
      If selectedPrimingPoint IsNot Nothing AndAlso selectedPrimingPoint.Detonator IsNot Nothing AndAlso selectedPrimingPoint.Detonator.UniqueID = choice.ID Then
        detonatorItem.Checked = True
      End If

      ' try to check the detonator shared by all charges of the hole
      If selectedHole IsNot Nothing AndAlso selectedCharge Is Nothing AndAlso selectedHole.Charges IsNot Nothing AndAlso selectedHole.Charges.Count > 0 AndAlso
        selectedHole.Charges.Where(Function(ch As Charge) ch.primingPoints IsNot Nothing AndAlso ch.primingPoints.Count > 0 AndAlso
                                     ch.primingPoints.All(Function(pp As PrimingPoint) pp.Detonator IsNot Nothing AndAlso pp.Detonator.UniqueID = id)).Count() = selectedHole.Charges.Count Then
        ' Same all-charges rule as for primers: a charge without priming points keeps the entry
        ' unticked.
        detonatorItem.Checked = True
      End If

      ' try to check the detonator shared by all priming points of the charge
      If selectedCharge IsNot Nothing Then
        If selectedCharge.primingPoints IsNot Nothing AndAlso selectedCharge.primingPoints.Count > 0 AndAlso
          selectedCharge.primingPoints.Where(Function(pp As PrimingPoint) pp.Detonator IsNot Nothing AndAlso pp.Detonator.UniqueID = id).Count() = selectedCharge.primingPoints.Count Then
          detonatorItem.Checked = True
        End If
      End If

    Next

  End Sub

  ''' <summary>
  ''' Lists every explosive from the ExplosiveProvider, wired to OnSetExplosive. Nothing guards the
  ''' entity chain here, so entity through GlobalSettings must already be set.
  ''' </summary>
  Private Sub setExplosive(
    ByVal item As ContextMenuItem)

    Dim choices As IEnumerable(Of DisplayProviderIdentification) = entity.RingSet.Scenario.Project.GlobalSettings.ExplosiveProvider.ItemIDs()

    For Each choice As DisplayProviderIdentification In choices

      Dim explosiveItem As New ContextMenuItem(menuBar, choice.DisplayName) With {
        .Tag = choice}
      AddHandler explosiveItem.Click, AddressOf OnSetExplosive
      item.SubItems.Add(explosiveItem)

      ' try to check the explosive of the charge
      If selectedCharge IsNot Nothing AndAlso selectedCharge.Explosive IsNot Nothing AndAlso selectedCharge.Explosive.UniqueID = choice.ID Then
        explosiveItem.Checked = True
      End If

      Dim id = choice.ID

      ' try to check the explosive shared by all charges of the hole
      If selectedHole IsNot Nothing AndAlso selectedHole.Charges IsNot Nothing AndAlso selectedHole.Charges.Count > 0 Then
        ' Unlike the primer tests, this hole-wide test also runs when a charge is selected, so one
        ' entry can be ticked at several levels.
        If selectedHole.Charges.Where(Function(ch As Charge) ch.Explosive IsNot Nothing AndAlso ch.Explosive.UniqueID = id).Count() = selectedHole.Charges.Count Then
          explosiveItem.Checked = True
        End If
      End If

      ' try to check the explosive shared by all holes of the ring
      If entity IsNot Nothing AndAlso entity.Ring.Holes IsNot Nothing AndAlso entity.Ring.Holes.Count > 0 AndAlso
        entity.Ring.Holes.Where(Function(h As Hole) h.Charges IsNot Nothing AndAlso h.Charges.Count > 0 AndAlso
                                  h.Charges.All(Function(ch As Charge) ch.Explosive IsNot Nothing AndAlso ch.Explosive.UniqueID = id)).Count() = entity.Ring.Holes.Count Then
        ' Ticked when every hole of the ring has charges and they all use this explosive. Example:
        ' a ring of three holes with one empty hole gives two matches against three, so no tick.
        explosiveItem.Checked = True
      End If

    Next

  End Sub

  ''' <summary>
  ''' Variant of setExplosive that ticks from the hole's LoadingParameters rather than from its
  ''' charges, and routes clicks to OnSetHoleExplosive.
  ''' </summary>
  Private Sub setExplosive_Existing(
    ByVal item As ContextMenuItem)

    Dim choices As IEnumerable(Of DisplayProviderIdentification) = entity.RingSet.Scenario.Project.GlobalSettings.ExplosiveProvider.ItemIDs()

    For Each choice As DisplayProviderIdentification In choices

      Dim explosiveItem As New ContextMenuItem(menuBar, choice.DisplayName) With {
        .Tag = choice}
      AddHandler explosiveItem.Click, AddressOf OnSetHoleExplosive
      item.SubItems.Add(explosiveItem)

      ' try to check the explosive loaded in the hole
      If selectedHole IsNot Nothing Then
        If selectedHole.LoadingParameters IsNot Nothing AndAlso selectedHole.LoadingParameters.Explosive IsNot Nothing AndAlso selectedHole.LoadingParameters.Explosive.UniqueID = choice.ID Then
          explosiveItem.Checked = True
        End If
      End If

    Next

  End Sub

#End Region ' initialize

  ''' <summary>
  ''' Applies the clicked detonator. Sender must be an item from setDetonators, whose Tag holds the
  ''' DisplayProviderIdentification that the provider resolves back to a Detonator.
  ''' </summary>
  Private Sub detonator_Click(
    ByVal sender As Object,
    ByVal e As EventArgs)

    Dim choice As DisplayProviderIdentification = DirectCast(DirectCast(sender, ContextMenuItem).Tag, DisplayProviderIdentification)
    Dim newDetonator As Detonator = entity.RingSet.Scenario.Project.GlobalSettings.DetonatorProvider.GetItem(choice)

    ' A selected priming point takes precedence. Otherwise every point of the selected charge is
    ' updated, or else every point of every charge in the hole.
    If selectedPrimingPoint IsNot Nothing Then
      selectedPrimingPoint.Detonator = newDetonator
      ' Each branch reports the change to the entity after the assignment.
      entity.PrimersManuallyChanged()
    ElseIf selectedCharge IsNot Nothing Then
      For Each point As PrimingPoint In selectedCharge.primingPoints
        point.Detonator = newDetonator
      Next
      entity.PrimersManuallyChanged()
    ElseIf selectedHole IsNot Nothing AndAlso selectedCharge Is Nothing Then
      For Each holeCharge As Charge In selectedHole.Charges
        For Each point As PrimingPoint In holeCharge.primingPoints
          point.Detonator = newDetonator
        Next
      Next
      entity.PrimersManuallyChanged()
    End If

  End Sub

  ''' <summary>
  ''' Same flow as detonator_Click, but the Primer is resolved through PrimerProvider and assigned
  ''' to the selected scope.
  ''' </summary>
  Private Sub primer_Click(
    ByVal sender As Object,
    ByVal e As EventArgs)

    Dim choice As DisplayProviderIdentification = DirectCast(DirectCast(sender, ContextMenuItem).Tag, DisplayProviderIdentification)
    Dim newPrimer As Primer = entity.RingSet.Scenario.Project.GlobalSettings.PrimerProvider.GetItem(choice)

    ' Same precedence as for detonators: priming point, then charge, then the whole hole.
    If selectedPrimingPoint IsNot Nothing Then
      selectedPrimingPoint.Primer = newPrimer
      entity.PrimersManuallyChanged()
    ElseIf selectedCharge IsNot Nothing Then
      For Each point As PrimingPoint In selectedCharge.primingPoints
        point.Primer = newPrimer
      Next
      entity.PrimersManuallyChanged()
    ElseIf selectedHole IsNot Nothing AndAlso selectedCharge Is Nothing Then
      For Each holeCharge As Charge In selectedHole.Charges
        For Each point As PrimingPoint In holeCharge.primingPoints
          point.Primer = newPrimer
        Next
      Next
      entity.PrimersManuallyChanged()
    End If

  End Sub

End Class
