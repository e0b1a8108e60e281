' Records the blast id of every charge and the prime time of every priming point reachable through
' a scenario's ring sets, ring entities and their ring and slot holes, keyed by the charge and
' priming point objects themselves. BlastChanged walks the same hierarchy again and compares the
' current values with that record. RevertFormChanges writes the recorded values back. Both work on
' the scenario held since construction, so the snapshot must be taken before the edits it is meant
' to detect or undo.
Imports UUBase.Common.Core
Imports UUBase.Extensions


Public Class ScenarioBlastsBackup
    ''' <summary>
    ''' Blast id of each charge as it was at construction, looked up by the charge object.
    ''' </summary>
    Dim chargeBlastIds As Dictionary(Of Charge, Integer)
    ''' <summary>
    ''' Prime time of each priming point at construction; NaN values are stored as they are and
    ''' treated as a distinct state when compared.
    ''' </summary>
    Dim primeTimes As Dictionary(Of UUBase.Common.Core.PrimingPoint, Double)
    ''' <summary>
    ''' The same scenario reference is kept, so later edits to its charges are seen when it is
    ''' walked again.
    ''' </summary>
    Dim backedUpScenario As Scenario

    ''' <summary>Each charge's blast and each priming point's prime time in the scenario, as they are now.</summary>
    Public Sub New(scenario As Scenario)
        backedUpScenario = scenario
        chargeBlastIds = New Dictionary(Of Charge, Integer)
        primeTimes = New Dictionary(Of UUBase.Common.Core.PrimingPoint, Double)
        ' With no scenario both dictionaries stay empty, and the other members return early.
        If scenario Is Nothing Then Return
        For Each ringSet In scenario.RingSets
            For Each ringEntity In ringSet.RingEntities
                If ringEntity.Ring Is Nothing Then Continue For
                For Each hole In ringEntity.Ring.GetRingAndSlotHoles()
                    For Each charge In hole.Charges
                        ' The indexer is used rather than Add, so a charge reached twice
                        ' overwrites its entry instead of throwing.
                        chargeBlastIds(charge) = charge.BlastId
                        For Each pp In charge.primingPoints
                            primeTimes(pp) = pp.PrimeTime
                        Next
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns True at the first difference found, so the walk stops early; only a full walk with
    ''' no difference gives False.
    ''' </summary>
    Public ReadOnly Property BlastChanged() As Boolean
        Get
            If backedUpScenario Is Nothing Then Return False
            If chargeBlastIds Is Nothing OrElse primeTimes Is Nothing Then Return False

            For Each ringSet In backedUpScenario.RingSets
                If ringSet Is Nothing OrElse ringSet.RingEntities Is Nothing Then Continue For
                For Each ringEntity In ringSet.RingEntities
                    If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing Then Continue For
                    Dim holes = ringEntity.Ring.GetRingAndSlotHoles()
                    For Each hole In holes
                        If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                        For Each charge In hole.Charges
                            If charge Is Nothing OrElse charge.primingPoints Is Nothing Then Continue For
                            If charge.BlastId <> chargeBlastIds(charge) Then Return True

                            For Each pp In charge.primingPoints
                                If pp Is Nothing Then Continue For
                                ' A priming point missing from the snapshot, such as one added
                                ' after construction, counts as a change.
                                If Not Me.primeTimes.ContainsKey(pp) Then Return True
                                ' NaN compared with <> is always unequal, so NaN is handled apart:
                                ' stored NaN and current NaN means unchanged, while stored 25 and
                                ' current NaN, or the reverse, means changed.
                                If Not Double.IsNaN(pp.PrimeTime) Then
                                    If Double.IsNaN(Me.primeTimes(pp)) OrElse pp.PrimeTime <> Me.primeTimes(pp) Then
                                        Return True
                                    End If
                                ElseIf Not Double.IsNaN(Me.primeTimes(pp)) Then
                                    Return True
                                End If
                            Next
                        Next
                    Next
                Next
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The two flags let blast ids and prime times be restored independently; both default to
    ''' restoring.
    ''' </summary>
    Public Sub RevertFormChanges(Optional revert_blastIDs As Boolean = True, Optional revert_delays As Boolean = True)
        If backedUpScenario Is Nothing Then Exit Sub
        If chargeBlastIds Is Nothing OrElse primeTimes Is Nothing Then Return

        For Each ringSet In backedUpScenario.RingSets
            If ringSet Is Nothing OrElse ringSet.RingEntities Is Nothing Then Continue For
            For Each ringEntity In ringSet.RingEntities
                If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing Then Continue For
                Dim holes = ringEntity.Ring.GetRingAndSlotHoles()
                For Each hole In holes
                    If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                    For Each charge In hole.Charges
                        If charge Is Nothing OrElse charge.primingPoints Is Nothing Then Continue For

                        If revert_blastIDs Then
                            charge.BlastId = Me.chargeBlastIds(charge)
                        End If

                        If revert_delays Then
                            For Each primingPoint In charge.primingPoints
                                If primingPoint Is Nothing Then Continue For
                                If Me.primeTimes.ContainsKey(primingPoint) Then
                                    primingPoint.PrimeTime = Me.primeTimes(primingPoint)
                                Else
                                    ' A priming point not in the snapshot is matched by relative
                                    ' position within 0.00001, and its time is restored only when
                                    ' exactly one recorded point matches, so ambiguous positions
                                    ' are left unchanged.
                                    Dim matches = Me.primeTimes.Keys.Where(Function(x) x.relativePosition.EffectivelyEquals(primingPoint.relativePosition, 0.00001))
                                    If matches.Count() = 1 Then
                                        primingPoint.PrimeTime = Me.primeTimes(matches.First())
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            Next
        Next
    End Sub
End Class
