' Walks a loaded project's hierarchy (scenarios, ring sets, ring entities and their rings, holes,
' charges, priming points) looking for missing references. The two check functions return an
' OperationResult that starts as passing, turns failing on the first finding, and carries one
' formatted line per finding in its Description. The four counting functions walk the same
' hierarchy, silently skip whatever is missing, and return plain totals. The functions share only
' the message constants, keep no state between calls, and need no particular call order.
Imports System.Text
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core

Namespace Debugging
    ''' <summary>
    '''
    ''' This class contains functions which are used to detect and correct data consistency problems
    '''
    ''' </summary>
    Public Module ProjectHealthChecks

        ' The checks' names and the lines they report (String.Format placeholders in the order
        ' the checks pass them: positions are one-based, "n of m").
        Private Const ConsistencyCheckName As String = "Database products check"
        Private Const EmptyObjectsCheckName As String = "Empty objects check"
        Private Const ProjectMustBeLoadedMessage As String = "A project must be loaded."
        Private Const ScenariosMustBeLoadedMessage As String = "The project's scenarios must be loaded."
        ''' <summary>
        ''' Example: the second of three charges in a hole with no explosive yields "Charge 2 of 3
        ''' in hole …", because the position comes from IndexOf plus one and the total from Count.
        ''' </summary>
        Private Const NullExplosivesMessage As String = "Charge {0} of {1} in hole {2}, ring {3}, ring set {4}, scenario {5} has no explosive."
        ''' <summary>
        ''' The primer line below takes the same eight arguments in the same order, so the two
        ''' templates must keep matching placeholders.
        ''' </summary>
        Private Const NullDetonatorMessage As String = "Priming point {0} of {1} of charge {2} of {3} in hole {4}, ring {5}, ring set {6}, scenario {7} has no detonator."
        Private Const NullPrimerMessage As String = "Priming point {0} of {1} of charge {2} of {3} in hole {4}, ring {5}, ring set {6}, scenario {7} has no primer."
        Private Const EmptyScenarioMessage As String = "Scenario {0} of {1} is empty."
        Private Const EmptyRingSetCollectionMessage As String = "Scenario {0} has no ring set list."
        Private Const EmptyRingSetMessage As String = "Scenario {0} holds an empty ring set."
        Private Const EmptyRingEntityCollectionMessage As String = "Ring set {0}, scenario {1} has no ring list."
        Private Const EmptyRingEntityMessage As String = "Ring set {0}, scenario {1} holds an empty ring."
        Private Const EmptyRingMessage As String = "Ring set {0}, scenario {1} holds a ring without its ring data."
        Private Const EmptyHoleCollectionMessage As String = "Ring {0}, ring set {1}, scenario {2} has no hole list."
        Private Const EmptyHoleMessage As String = "Ring {0}, ring set {1}, scenario {2} holds an empty hole."
        Private Const EmptyChargeCollectionMessage As String = "Hole {0}, ring {1}, ring set {2}, scenario {3} has no charge list."
        Private Const EmptyChargeMessage As String = "Hole {0}, ring {1}, ring set {2}, scenario {3} holds an empty charge."
        Private Const EmptyPrimingPointCollectionMessage As String = "Charge {0} of {1} in hole {2}, ring {3}, ring set {4}, scenario {5} has no priming point list."
        Private Const EmptyPrimingPointMessage As String = "Charge {0} of {1} in hole {2}, ring {3}, ring set {4}, scenario {5} holds an empty priming point."

        ''' <summary>
        ''' Returns a list of errors if any null database products are present in the input
        ''' </summary>
        ''' <returns>
        ''' Returns a result that passes if no null database products are present
        ''' </returns>
        Public Function CheckForNullDatabaseProducts(p As Project) As OperationResult
            ' Pass starts True and is only ever set to False, so the result fails once at least
            ' one finding is appended, and nothing later can make it pass again.
            Dim result As New OperationResult(ConsistencyCheckName) With {.Pass = True}
            Dim sbResult As New StringBuilder
            ' A missing project or scenario list ends the check at once with a single fixed
            ' description instead of the per-object report.
            If p Is Nothing Then
                result.Pass = False
                result.Description = ProjectMustBeLoadedMessage
                Return result
            End If
            If p.Scenarios Is Nothing Then
                result.Description = ScenariosMustBeLoadedMessage
                result.Pass = False
                Return result
            End If

            ' The report always starts with a blank line, so the findings begin on their own line;
            ' a project with no findings gets a Description made of just that line break.
            sbResult.AppendLine()
            For Each scenario In p.Scenarios
                ' This check reports only missing database products; missing containers along the
                ' way are skipped silently here and are reported by
                ' CheckForEmptyObjectsAndCollections instead.
                If scenario Is Nothing OrElse scenario.RingSets Is Nothing Then Continue For
                For Each ringset In scenario.RingSets
                    If ringset Is Nothing OrElse ringset.RingEntities Is Nothing Then Continue For
                    For Each ringEntity In ringset.RingEntities
                        ' A ring entity is only descended into when it, its Ring and the Ring's
                        ' hole list are all present, because holes are reached through
                        ' ringEntity.Ring.Holes.
                        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each hole In ringEntity.Ring.Holes
                            If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                            For Each charge In hole.Charges
                                If charge Is Nothing Then Continue For
                                ' A missing explosive does not stop the walk into this charge's
                                ' priming points, so one charge can contribute several lines to
                                ' the report.
                                If charge.Explosive Is Nothing Then
                                    ' IndexOf finds the charge by lookup in the list, so the
                                    ' reported position is that of the first matching entry in
                                    ' hole.Charges.
                                    sbResult.AppendLine(String.Format(NullExplosivesMessage, hole.Charges.IndexOf(charge) + 1, hole.Charges.Count, hole.Id, ringEntity.Id, ringset.ID, scenario.ID))
                                    result.Pass = False
                                End If
                                ' A charge without a priming-point list still has its explosive
                                ' checked above; only the priming-point checks are skipped.
                                If charge.primingPoints Is Nothing Then Continue For
                                For Each pp In charge.primingPoints
                                    If pp Is Nothing Then Continue For
                                    ' Detonator and primer are tested independently, so a priming
                                    ' point missing both produces two lines, one from each
                                    ' template.
                                    If pp.Detonator Is Nothing Then
                                        sbResult.AppendLine(String.Format(NullDetonatorMessage,
                                                                     charge.primingPoints.IndexOf(pp) + 1,
                                                                     charge.primingPoints.Count,
                                                                     hole.Charges.IndexOf(charge) + 1,
                                                                     hole.Charges.Count,
                                                                     hole.Id,
                                                                     ringEntity.Id,
                                                                     ringset.ID,
                                                                     scenario.ID))
                                        result.Pass = False
                                    End If
                                    If pp.Primer Is Nothing Then
                                        sbResult.AppendLine(String.Format(NullPrimerMessage,
                                                                     charge.primingPoints.IndexOf(pp) + 1,
                                                                     charge.primingPoints.Count,
                                                                     hole.Charges.IndexOf(charge) + 1,
                                                                     hole.Charges.Count,
                                                                     hole.Id,
                                                                     ringEntity.Id,
                                                                     ringset.ID,
                                                                     scenario.ID))
                                        result.Pass = False
                                        Continue For
                                    End If
                                Next
                            Next
                        Next
                    Next
                Next
            Next
            ' The Description is set even when the check passes, so callers always get the built
            ' text rather than an empty value.
            result.Description = sbResult.ToString()
            Return result
        End Function

        ''' <summary>
        ''' Unlike the database-product check, this reports every missing container or null entry it
        ''' meets, then stops descending below that point, so each missing branch yields exactly one
        ''' line and its contents are never inspected. It treats only Nothing as empty; a list that
        ''' exists but has no items produces no finding.
        ''' </summary>
        Public Function CheckForEmptyObjectsAndCollections(p As Project) As OperationResult
            Dim result As New OperationResult(EmptyObjectsCheckName) With {.Pass = True}
            Dim sbResult As New StringBuilder
            If p Is Nothing Then
                result.Pass = False
                result.Description = ProjectMustBeLoadedMessage
                Return result
            End If
            If p.Scenarios Is Nothing Then
                result.Description = ScenariosMustBeLoadedMessage
                result.Pass = False
                Return result
            End If

            ' This produces the same leading blank line as the other check, so both reports have
            ' the same layout.
            sbResult.AppendLine()
            For Each scenario In p.Scenarios
                If scenario Is Nothing Then
                    ' Scenarios have no ID to show once the entry is Nothing, so the position is
                    ' found with IndexOf(Nothing) on the scenario list and reported as "n of m".
                    sbResult.AppendLine(String.Format(EmptyScenarioMessage, p.Scenarios.IndexOf(scenario) + 1, p.Scenarios.Count))
                    result.Pass = False
                    Continue For
                End If
                ' From here on, messages identify objects by the IDs of their enclosing scenario,
                ' ring set, ring entity and hole; a null entry is named only by its container,
                ' since it has no ID of its own.
                If scenario.RingSets Is Nothing Then
                    sbResult.AppendLine(String.Format(EmptyRingSetCollectionMessage, scenario.ID))
                    result.Pass = False
                    Continue For
                End If
                For Each ringset In scenario.RingSets
                    If ringset Is Nothing Then
                        sbResult.AppendLine(String.Format(EmptyRingSetMessage, scenario.ID))
                        result.Pass = False
                        Continue For
                    End If
                    If ringset.RingEntities Is Nothing Then
                        sbResult.AppendLine(String.Format(EmptyRingEntityCollectionMessage, ringset.ID, scenario.ID))
                        result.Pass = False
                        Continue For
                    End If
                    For Each ringEntity In ringset.RingEntities
                        If ringEntity Is Nothing Then
                            sbResult.AppendLine(String.Format(EmptyRingEntityMessage, ringset.ID, scenario.ID))
                            result.Pass = False
                            Continue For
                        End If
                        ' A ring entity whose Ring is missing and a ring whose hole list is
                        ' missing are reported with different templates, so the two cases can be
                        ' told apart in the report.
                        If ringEntity.Ring Is Nothing Then
                            sbResult.AppendLine(String.Format(EmptyRingMessage, ringset.ID, scenario.ID))
                            result.Pass = False
                            Continue For
                        End If
                        If ringEntity.Ring.Holes Is Nothing Then
                            sbResult.AppendLine(String.Format(EmptyHoleCollectionMessage, ringEntity.Id, ringset.ID, scenario.ID))
                            result.Pass = False
                            Continue For
                        End If
                        For Each hole In ringEntity.Ring.Holes
                            If hole Is Nothing Then
                                sbResult.AppendLine(String.Format(EmptyHoleMessage, ringEntity.Id, ringset.ID, scenario.ID))
                                result.Pass = False
                                Continue For
                            End If
                            If hole.Charges Is Nothing Then
                                sbResult.AppendLine(String.Format(EmptyChargeCollectionMessage, hole.Id, ringEntity.Id, ringset.ID, scenario.ID))
                                result.Pass = False
                                Continue For
                            End If
                            For Each charge In hole.Charges
                                If charge Is Nothing Then
                                    sbResult.AppendLine(String.Format(EmptyChargeMessage, hole.Id, ringEntity.Id, ringset.ID, scenario.ID))
                                    result.Pass = False
                                    Continue For
                                End If
                                ' Charges have no ID in these messages, so they are located by
                                ' position and count within their hole, as in the database-product
                                ' check.
                                If charge.primingPoints Is Nothing Then
                                    sbResult.AppendLine(String.Format(EmptyPrimingPointCollectionMessage, hole.Charges.IndexOf(charge) + 1, hole.Charges.Count, hole.Id, ringEntity.Id, ringset.ID, scenario.ID))
                                    result.Pass = False
                                    Continue For
                                End If
                                ' A null priming point is reported with its charge's position
                                ' only; the priming point's own index is not included in this
                                ' message.
                                For Each pp In charge.primingPoints
                                    If pp Is Nothing Then
                                        sbResult.AppendLine(String.Format(EmptyPrimingPointMessage, hole.Charges.IndexOf(charge) + 1, hole.Charges.Count, hole.Id, ringEntity.Id, ringset.ID, scenario.ID))
                                        result.Pass = False
                                        Continue For
                                    End If
                                Next
                            Next
                        Next
                    Next
                Next
            Next

            result.Description = sbResult.ToString()
            Return result
        End Function

        ''' <summary>
        ''' It uses exactly the same skip rules as the detonator test in
        ''' CheckForNullDatabaseProducts, so the total equals the number of "has no detonator" lines
        ''' that check would write for the same project. It returns 0 for a missing project or
        ''' scenario list, and likewise when nothing is found.
        ''' </summary>
        Public Function GetNumberOfNullDetonators(p As Project) As Integer
            Dim total As Integer = 0
            If p Is Nothing OrElse p.Scenarios Is Nothing Then Return 0
            For Each scenario In p.Scenarios
                If scenario Is Nothing OrElse scenario.RingSets Is Nothing Then Continue For
                For Each ringset In scenario.RingSets
                    If ringset Is Nothing OrElse ringset.RingEntities Is Nothing Then Continue For
                    For Each ringEntity In ringset.RingEntities
                        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each hole In ringEntity.Ring.Holes
                            If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                            For Each charge In hole.Charges
                                If charge Is Nothing OrElse charge.primingPoints Is Nothing Then Continue For
                                For Each pp In charge.primingPoints
                                    If pp Is Nothing Then Continue For
                                    ' Primers are not considered here; a priming point missing
                                    ' both items counts once toward this total and once toward
                                    ' GetNumberOfNullPrimers.
                                    If pp.Detonator Is Nothing Then total += 1
                                Next
                            Next
                        Next
                    Next
                Next
            Next
            Return total
        End Function

        ''' <summary>
        ''' It mirrors GetNumberOfNullDetonators with the primer test instead, and matches the
        ''' number of "has no primer" lines from CheckForNullDatabaseProducts.
        ''' </summary>
        Public Function GetNumberOfNullPrimers(p As Project) As Integer
            Dim total As Integer = 0
            If p Is Nothing OrElse p.Scenarios Is Nothing Then Return 0
            For Each scenario In p.Scenarios
                If scenario Is Nothing OrElse scenario.RingSets Is Nothing Then Continue For
                For Each ringset In scenario.RingSets
                    If ringset Is Nothing OrElse ringset.RingEntities Is Nothing Then Continue For
                    For Each ringEntity In ringset.RingEntities
                        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each hole In ringEntity.Ring.Holes
                            If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                            For Each charge In hole.Charges
                                If charge Is Nothing OrElse charge.primingPoints Is Nothing Then Continue For
                                For Each pp In charge.primingPoints
                                    ' The combined condition skips null priming points and those
                                    ' with a primer, so only present priming points whose Primer
                                    ' is Nothing reach the increment.
                                    If pp Is Nothing OrElse pp.Primer IsNot Nothing Then Continue For
                                    total += 1
                                Next
                            Next
                        Next
                    Next
                Next
            Next
            Return total
        End Function

        ''' <summary>
        ''' It counts charges, not priming points, so it needs no check of primingPoints. Its total
        ''' matches the "has no explosive" lines from CheckForNullDatabaseProducts.
        ''' </summary>
        Public Function GetNumberOfNullExplosives(p As Project) As Integer
            Dim total As Integer = 0
            If p Is Nothing OrElse p.Scenarios Is Nothing Then Return 0
            For Each scenario In p.Scenarios
                If scenario Is Nothing OrElse scenario.RingSets Is Nothing Then Continue For
                For Each ringset In scenario.RingSets
                    If ringset Is Nothing OrElse ringset.RingEntities Is Nothing Then Continue For
                    For Each ringEntity In ringset.RingEntities
                        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each hole In ringEntity.Ring.Holes
                            If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                            For Each charge In hole.Charges
                                ' A null charge is skipped by the first operand; AndAlso
                                ' short-circuits, so Explosive is never read on Nothing.
                                If charge IsNot Nothing AndAlso charge.Explosive Is Nothing Then total += 1
                            Next
                        Next
                    Next
                Next
            Next
            Return total
        End Function

        ''' <summary>
        ''' It counts charges whose BlastId points past the end of their own scenario's blast list.
        ''' Each scenario is measured against its own Blasts count, so the same ID can be valid in
        ''' one scenario and counted in another.
        ''' </summary>
        Public Function GetNumberOfInvalidBlastIDs(p As Project) As Integer
            Dim total As Integer = 0
            If p Is Nothing OrElse p.Scenarios Is Nothing Then Return 0
            For Each scenario In p.Scenarios
                If scenario Is Nothing OrElse scenario.RingSets Is Nothing Then Continue For
                ' The blast count is read once per scenario, before the ring sets are walked, and
                ' all charges in that scenario's holes are compared against it.
                Dim numBlasts As Integer = scenario.Blasts.Count
                For Each ringset In scenario.RingSets
                    If ringset Is Nothing OrElse ringset.RingEntities Is Nothing Then Continue For
                    For Each ringEntity In ringset.RingEntities
                        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Holes Is Nothing Then
                            Continue For
                        End If
                        For Each hole In ringEntity.Ring.Holes
                            If hole Is Nothing OrElse hole.Charges Is Nothing Then Continue For
                            For Each charge In hole.Charges
                                ' A BlastId of -1 is skipped outright, so it is never counted
                                ' regardless of how many blasts exist.
                                If charge Is Nothing OrElse charge.BlastId = -1 Then Continue For
                                ' Only IDs at or above the count are counted. Example: with 3
                                ' blasts, IDs 0 to 2 pass and 3 or more add one each; other
                                ' negative values such as -2 are below 3 and are not counted.
                                If charge.BlastId >= numBlasts Then total += 1
                            Next
                        Next
                    Next
                Next
            Next
            Return total
        End Function

    End Module

End Namespace
