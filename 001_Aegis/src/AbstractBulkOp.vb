' Runs one bulk operation over several rings. DoProcess takes each ring with its checked holes,
' charges and priming points, and makes that ring's set and the ring itself active in the
' scenario. It then calls BulkOpInRing, which calls the per-ring hook and then the hole, charge
' and priming-point hooks, and sets the ring's edit state from their counts. When every ring is
' done, the ring set and ring that were active before are made active again. Subclasses do the
' actual work by overriding the hooks.
Imports System.Windows.Forms
Imports CalteNor

Public MustInherit Class AbstractBulkOp

    Private _scenario As Scenario

    ''' <summary>An operation on rings of the scenario.</summary>
    Protected Sub New(scenario As Scenario)
        _scenario = scenario
    End Sub

    Sub DoProcess(ByVal targetREs As Dictionary(Of RingEntity, SelectableRingObjectsTree.CheckedItems))

        ' An empty dictionary returns here, so the current selection is never touched.
        If targetREs.Count <= 0 Then Return

        'save original selection
        Dim selected_rs = _scenario?.ActiveRingSet
        ' With no scenario or no active ring set, both saved values are Nothing, and restoring
        ' them later changes nothing because the setters ignore Nothing.
        Dim selected_re As RingEntity = selected_rs?.SelectedRing

        For Each kv In targetREs
            ' The ring set must be made active first, because SetActiveRingEntity assigns
            ' SelectedRing on whichever ring set is currently active.
            SetActiveRingSet(kv.Key.RingSet)
            SetActiveRingEntity(kv.Key)

            BulkOpInRing(kv.Key, kv.Value)
            ' redraw
            If kv.Key.EditState <> RingEntity.EditStates.Unedited Then
                ' Only rings that are no longer Unedited are redrawn.
                kv.Key.notifyGeometryChange()
            End If
        Next

        'restore
        SetActiveRingSet(selected_rs)
        SetActiveRingEntity(selected_re)
    End Sub

    Protected Overridable Function BUlkOpRing(ByVal re As RingEntity) As Integer
        Return 0
    End Function

    Protected Overridable Function BulkOpHoles(ByVal re As RingEntity, ByVal holes() As UUBase.Common.Core.Hole) As Integer
        Throw New NotImplementedException()
    End Function

    Protected Overridable Function BulkOpCharges(ByVal re As RingEntity, ByVal charges() As UUBase.Common.Core.Charge) As Integer
        Throw New NotImplementedException()
    End Function

    Protected Overridable Function BulkOpPrimePoints(ByVal re As RingEntity, ByVal ppoint() As UUBase.Common.Core.PrimingPoint) As Integer
        Throw New NotImplementedException()
    End Function

    Protected Overridable Sub BulkOpInRing(ByVal selected_re As RingEntity, ByVal checkedItem As SelectableRingObjectsTree.CheckedItems)
        ' A Nothing entry still leaves its ring active but runs no hooks.
        If checkedItem Is Nothing Then Return

        BUlkOpRing(selected_re)

        ' A positive count marks the ring as edited. Holes always win, and charges or primers only
        ' set the state if it is still Unedited, so changing both holes and charges leaves the
        ' state at Holes.
        If checkedItem.CheckedHoles.Count > 0 Then
            If BulkOpHoles(selected_re, checkedItem.CheckedHoles.ToArray) > 0 Then
                selected_re.EditState = RingEntity.EditStates.Holes
            End If
        End If
        If checkedItem.CheckedCharges.Count > 0 Then
            If BulkOpCharges(selected_re, checkedItem.CheckedCharges.ToArray) > 0 Then
                If selected_re.EditState = RingEntity.EditStates.Unedited Then
                    selected_re.EditState = RingEntity.EditStates.Charges
                End If
            End If
        End If
        If checkedItem.CheckedPrimingPoints.Count > 0 Then
            If BulkOpPrimePoints(selected_re, checkedItem.CheckedPrimingPoints.ToArray) > 0 Then
                If selected_re.EditState = RingEntity.EditStates.Unedited Then
                    selected_re.EditState = RingEntity.EditStates.Primers
                End If
            End If
        End If
    End Sub

    Private Sub SetActiveRingSet(ByVal target_rs As RingSet)
        ' Nothing, or a missing scenario, leaves the active ring set as it was.
        If target_rs Is Nothing Then
        ElseIf _scenario Is Nothing Then
        Else
            _scenario.ActiveRingSet = target_rs
        End If
    End Sub

    Private Sub SetActiveRingEntity(ByVal target_re As RingEntity)
        If target_re Is Nothing Then
        ElseIf _scenario Is Nothing Then
        Else
            _scenario.ActiveRingSet.SelectedRing = target_re
        End If
    End Sub
End Class
