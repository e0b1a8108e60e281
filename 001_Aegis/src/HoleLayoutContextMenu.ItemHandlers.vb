' Handles the clicks of a hole-layout context menu for one ring entity. Handlers find their target
' in one of two ways: from the clicked item's Tag or priming-point helpers, or from the fields
' m_ring, m_selectedHole and m_selectedPoint, which must be set before an item is clicked. After
' changing the model, each handler calls a ring notification such as ChargesManuallyChanged,
' PrimersManuallyChanged, HolesManuallyChanged, ReDrillSelectedHole or notifyGeometryChange so
' that dependent state is refreshed. Several items only raise events and leave the work to the
' menu's owner.
Imports DevComponents.DotNetBar
Imports CalteNor.Components
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Partial Public Class HoleLayoutContextMenu
    Inherits ButtonItem

#Region "Fields"

    ''' <summary>
    ''' Ring the menu acts on; most handlers dereference it without a null check, so it must be
    ''' assigned before any item is clicked.
    ''' </summary>
    Private m_ring As RingEntity
    ''' <summary>
    ''' Hole removed by OnDeleteHole; the toggle handlers use m_ring.SelectedHole instead.
    ''' </summary>
    Private m_selectedHole As Hole
    ''' <summary>
    ''' Point carried in HoleLayoutContextEventArgs by the extend/contract and multiple-delete
    ''' events.
    ''' </summary>
    Private m_selectedPoint As Point3
    Private m_ignoreContacts As ContextMenuItem
    Private m_extendToBreakthrough As ContextMenuItem
    Private m_breakthrough As ContextMenuItem
#End Region

#Region "Public Events"

#End Region

    ''' <summary>
    ''' The deck comes from the item's Tag and is removed from the slot first; every hole's charges
    ''' that refer to that same deck instance are then dropped.
    ''' </summary>
    Private Sub OnRemoveSlotDeck(ByVal sender As Object, ByVal e As EventArgs)

        Dim deck As SlotDeck = CType(CType(sender, ContextMenuItem).Tag, SlotDeck)
        m_ring.Ring.Slot.Decks.Remove(deck)

        For Each hole In m_ring.Ring.Slot.Holes
            hole.Charges.RemoveAll(Function(c) c.SlotDeck Is deck)
        Next

        ' deck.Charges is passed after the deck has left the slot, so the ring is told which
        ' charges went away.
        m_ring.ChargesManuallyChanged(deck.Charges)

        ' With the last deck gone, the slot itself becomes the selection.
        If m_ring.Ring.Slot IsNot Nothing AndAlso m_ring.Ring.Slot.Decks IsNot Nothing AndAlso m_ring.Ring.Slot.Decks.Count = 0 Then
            m_ring.SlotSelected = True
        End If

    End Sub

    ''' <summary>
    ''' Selection is refused with the same message as deletion when the charge is in a blast and has
    ''' exactly one primer.
    ''' </summary>
    Private Sub OnSelectPrimingPoint(ByVal sender As Object, ByVal e As EventArgs)
        Dim primer As PrimingPoint = PrimingPointOfItem(sender)

        If primer.Charge.isInBlast() AndAlso primer.Charge.primerCount = 1 Then
            MessageBox.Show(My.Resources.UI_Strings.str_Error_ChargeInBlastNeedsAtLeaveOnePrimingPoint, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        m_ring.SelectedPrimer = primer
    End Sub

    Private Sub OnDeletePrimingPoint(ByVal sender As Object, ByVal e As EventArgs)

        Dim primer As PrimingPoint = PrimingPointOfItem(sender)

        ' A charge in a blast keeps its only priming point.
        If primer.Charge.isInBlast() AndAlso primer.Charge.primerCount = 1 Then
            MessageBox.Show(My.Resources.UI_Strings.str_Error_ChargeInBlastNeedsAtLeaveOnePrimingPoint, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        ' The primer is removed from its charge's list before notifying, so the ring sees the
        ' reduced primer set.
        primer.Charge.primingPoints.Remove(primer)
        m_ring.PrimersManuallyChanged()

    End Sub

    ''' <summary>
    ''' Nothing happens for a null or empty primer list, or when settings or its Actions are
    ''' missing. The settings chain is read before those checks, so m_ring and its RingSet, Scenario
    ''' and Project must not be null.
    ''' </summary>
    Private Sub OnEditPrimingPointDelay(ByVal sender As Object, ByVal e As EventArgs)

        Dim primers As List(Of PrimingPoint) = PrimingPointsOfItem(sender)
        Dim settings As GlobalSettings = m_ring.RingSet.Scenario.Project.GlobalSettings
        If primers Is Nothing Then
            Exit Sub
        End If
        If Not primers.Any() Then
            Exit Sub
        End If
        If settings IsNot Nothing AndAlso settings.Actions IsNot Nothing Then
            ' The delay edit is delegated to the project's actions, passing Nothing and False as
            ' the remaining arguments.
            settings.Actions.UpdatePrimingPointDelay(primers, Nothing, False)
        End If

    End Sub

    ''' <summary>
    ''' Same guards and delegation as OnEditPrimingPointDelay, combined into one condition, but it
    ''' edits the delay number.
    ''' </summary>
    Private Sub OnEditPrimingPointDelayNumber(ByVal sender As Object, ByVal e As EventArgs)

        Dim primers As List(Of PrimingPoint) = PrimingPointsOfItem(sender)
        Dim settings As GlobalSettings = m_ring.RingSet.Scenario.Project.GlobalSettings
        If primers Is Nothing OrElse Not primers.Any OrElse settings Is Nothing OrElse settings.Actions Is Nothing Then
            Exit Sub
        End If

        settings.Actions.UpdatePrimingPointDelayNumber(primers, Nothing, False)


    End Sub

    Private Sub OnDeleteCharge(ByVal sender As Object, ByVal e As EventArgs)

        Dim charges As Charge
        charges = CType(CType(sender, ContextMenuItem).Tag, Charge)
        ' The hole is captured before removal so that the empty-hole check below uses the charge's
        ' original hole.
        Dim hole = charges.Hole
        charges.Hole.Charges.Remove(charges)
        ' A hole left with no charges is marked unloaded. For example, deleting the only charge
        ' makes the count 0, so Load becomes False.
        If hole.Charges.Count = 0 Then
            hole.Load = False
        End If

        ' Unlike OnRemoveSlotDeck, no charge list is passed here.
        m_ring.ChargesManuallyChanged(Nothing)


    End Sub

    Private Sub OnSelectCharge(ByVal sender As Object, ByVal e As EventArgs)

        Dim charge As Charge = CType(CType(sender, ContextMenuItem).Tag, Charge)
        m_ring.SelectedCharge = charge

    End Sub

    ''' <summary>
    ''' Split handling is left to whoever subscribes to SplitChargeActivated.
    ''' </summary>
    Private Sub sChargeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)

        RaiseEvent SplitChargeActivated(sender, e)

    End Sub

    Private Sub OnDeleteHole(ByVal sender As Object, ByVal e As EventArgs)

        ' After the hole is removed, pivots that no remaining hole uses are pruned before holes
        ' are reported as changed.
        m_ring.Ring.Holes.Remove(m_selectedHole)
        RingEntityActions.RemoveUnusedPivots(m_ring)
        m_ring.HolesManuallyChanged(Nothing)

    End Sub

    Private Sub OnToggleBreakthrough(ByVal sender As Object, ByVal e As EventArgs)

        ' Requires a selected hole, and drilling parameters on either the ring or that hole.
        If m_ring Is Nothing OrElse m_ring.SelectedHole Is Nothing Then
            Exit Sub
        End If
        If m_ring.DrillingParameters Is Nothing AndAlso m_ring.SelectedHole.DrillingParameters Is Nothing Then
            Exit Sub
        End If

        ' Update the selected hole
        Dim hole As Hole = m_ring.SelectedHole
        If hole IsNot Nothing Then
            ' The new value is the opposite of the item's current check state.
            hole.Breakthrough = Not breakthroughItem.Checked
        End If
        ' Hole-change notification is skipped while charges or primers are being edited.
        If m_ring.EditState <> RingEntity.EditStates.Charges AndAlso m_ring.EditState <> RingEntity.EditStates.Primers Then
            m_ring.HolesManuallyChanged(New Hole() {hole})
        End If

    End Sub

    Private Sub OnMoreParms(sender As Object, e As EventArgs)

        RaiseEvent MoreParametersActivated(sender, e)

    End Sub

    Private Sub OnToggleIgnoreContacts(sender As Object, e As EventArgs)

        If m_ring Is Nothing Then
            Exit Sub
        End If

        ' Update the drill template of the selected hole
        If m_ring.SelectedHole Is Nothing OrElse (m_ring.DrillingParameters Is Nothing AndAlso m_ring.SelectedHole.DrillingParameters Is Nothing) Then
            Exit Sub
        End If
        Dim hole As Hole = m_ring.SelectedHole
        If hole.DrillingParameters Is Nothing Then
            ' The hole is given its own parameters from the ring template, so the flag is set on
            ' the hole rather than on the ring template.
            hole.DrillingParameters = m_ring.DrillingParameters.Clone
        End If
        ' Inverts the item's current check state, then re-drills only the selected hole.
        hole.DrillingParameters.IgnoreContacts = Not ignoreContactItem.Checked

        If m_ring IsNot Nothing Then
            m_ring.ReDrillSelectedHole()
        End If

    End Sub

    Private Sub OnToggleExtendToBreakthrough(sender As Object, e As EventArgs)

        If m_ring Is Nothing Then
            Exit Sub
        End If

        ' Update the drill template of the selected hole
        If m_ring.SelectedHole Is Nothing OrElse (m_ring.DrillingParameters Is Nothing AndAlso m_ring.SelectedHole.DrillingParameters Is Nothing) Then
            Exit Sub
        End If
        Dim hole As Hole = m_ring.SelectedHole
        If hole.DrillingParameters Is Nothing Then
            hole.DrillingParameters = m_ring.DrillingParameters.Clone
        End If
        ' Inverts the item's current check state and re-drills the selected hole.
        hole.DrillingParameters.ExtendToBreakthrough = Not extendToBreakthroughItem.Checked

        If m_ring IsNot Nothing Then
            m_ring.ReDrillSelectedHole()
        End If

    End Sub

    Private Sub OnExtendContractHoles(sender As Object, e As EventArgs)

        ' The selected point is passed along; the other two event arguments are Nothing.
        RaiseEvent ExtendContractHoles(Me, New HoleLayoutContextEventArgs(m_selectedPoint, Nothing, Nothing))

    End Sub

    Private Sub OnDeleteMultipleHoles(sender As Object, e As EventArgs)

        RaiseEvent DeleteMultipleHoles(Me, New HoleLayoutContextEventArgs(m_selectedPoint, Nothing, Nothing))

    End Sub

    Private Sub OnDeleteMultipleCharge(sender As Object, e As EventArgs)

        RaiseEvent DeleteMultipleCharges(Me, New HoleLayoutContextEventArgs(m_selectedPoint, Nothing, Nothing))

    End Sub

    Private Sub OnDeleteRing(sender As Object, e As EventArgs)

        ' The event is raised with no arguments; the owner decides which rings are selected.
        RaiseEvent DeleteSelectedRings(Me, Nothing)

    End Sub

    Private Sub OnFlipRing(sender As Object, e As EventArgs)

        ' The ring is flipped within its own ring set.
        RingsetActions.FlipRing(m_ring.RingSet, m_ring)

    End Sub

    Private Sub OnSetColDrive(sender As Object, e As EventArgs)

        ' The dialog is modal and is disposed when it closes.
        Using f As New AdjustManualCollarToeSpacing(m_ring.RingSet.Scenario.Project.GlobalSettings, m_ring)
            f.ShowDialog()
        End Using

    End Sub

    Private Sub OnToggleDrillRegion(sender As Object, e As EventArgs)

        ' Flips whether the pivoting region is used as the drift, then re-drills the ring and
        ' reports the geometry change.
        m_ring.UsePivotingRegionAsDrift = Not m_ring.UsePivotingRegionAsDrift
        m_ring.RingSet.ReDrill(m_ring, Nothing, True, False)
        m_ring.notifyGeometryChange()

    End Sub

    Private Sub OnSetDrillRegion(sender As Object, e As EventArgs)

        ' Switches the drill region between manual and automatic according to the current
        ' PivotingRegionIsManual flag.
        If Not m_ring.PivotingRegionIsManual Then

            ' Make the drill region manual
            Try
                ' Starts from the automatically placed region, with both offsets at 0.0, and then
                ' marks it manual.
                m_ring.PivotingRegion = m_ring.RingSet.DrillPlacementModule.SetupDrill(m_ring.getPlane,
                                                                                       0.0,
                                                                                       0.0,
                                                                                       m_ring.ReferencePoint,
                                                                                       m_ring.Azimuth,
                                                                                       m_ring.DrillingParameters.IsDrillRegionAlignedReferencePoint)
                ' A nonzero Dump triggers an information message after the switch.
                If m_ring.Dump <> 0.0 Then
                    MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Drilling_range_set_to_manual_Ring_must, Environment.NewLine), My.Resources.UI_Strings.str_Manual_Drilling_Range, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As DrillingException

                MessageBox.Show(
                        String.Format(My.Resources.UI_Strings.str_Unable_to_setup_drill_automatically, Environment.NewLine),
                        My.Resources.UI_Strings.str_Manual_Drilling_Range,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                ' Fallback: builds a region from the rig's boundary at the reference point and
                ' azimuth, its wall offsets, mast outline and size. Without a rig, the region is
                ' left as it was.
                Dim rig = m_ring.RingSet.Drill
                If rig IsNot Nothing Then
                    m_ring.PivotingRegion = New PivotingRegion2(
                        rig.RetrieveDrillRigBoundary(m_ring.ReferencePoint, m_ring.Azimuth),
                        rig.LeftWallOffset,
                        rig.RightWallOffset,
                        rig.ConstructMastOutline(),
                        rig.Width,
                        rig.Height)

                    m_ring.RingSet.ReDrill(m_ring, Nothing, True, False)
                End If
            End Try
            ' Reached after both success and the fallback, so the ring is marked manual even when
            ' no rig was available.
            m_ring.PivotingRegionIsManual = True


        Else

            ' Restore automatic drill region
            If (m_ring.EditState <> RingEntity.EditStates.Unedited) Then
                ' Editing an existing ring, tell user there will be a major change
                If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Restoring_Automatic_Drill_Region,
                               Environment.NewLine),
                               My.Resources.UI_Strings.str_Warning,
                               MessageBoxButtons.OKCancel,
                               MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            ' Both flags are cleared before placement, so they stay automatic even if SetupDrill
            ' fails.
            m_ring.UsePivotingRegionAsDrift = False
            m_ring.PivotingRegionIsManual = False

            Try
                m_ring.PivotingRegion = m_ring.RingSet.DrillPlacementModule.SetupDrill(m_ring.getPlane,
                                                                                       0.0,
                                                                                       0.0,
                                                                                       m_ring.ReferencePoint,
                                                                                       m_ring.Azimuth,
                                                                                       m_ring.DrillingParameters.IsDrillRegionAlignedReferencePoint)
                m_ring.RingSet.ReDrill(m_ring, Nothing, True, False)
            Catch ex As DrillingException
                ' On failure the exception is kept in ErrorData, and the ring is replaced by an
                ' empty Ring on the same plane.
                m_ring.ErrorData = ex
                m_ring.Ring = New Ring With {.plane = m_ring.getPlane}
            End Try

        End If

        ' Runs for both branches; the only path that skips it is Cancel.
        m_ring.notifyGeometryChange()

    End Sub


    Private Sub OnAddNewRingOnTheLeft(sender As Object, e As EventArgs)

        ' Creating the ring is left to the event's subscriber; OnAddNewRingOnTheRight works the
        ' same way.
        RaiseEvent AddNewRingOnTheLeft(Me, Nothing)

    End Sub

    Private Sub OnAddNewRingOnTheRight(sender As Object, e As EventArgs)

        RaiseEvent AddNewRingOnTheRight(Me, Nothing)

    End Sub

End Class
