Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry

Namespace Extensions
Public Module ChargeExtensions

    ''' <summary>
    ''' Deletes previous priming points and creates new ones, based on the provided rules
    ''' </summary>
    ''' <param name="c">The Charge</param>
    ''' <param name="rules">The list of rules to apply</param>
    ''' <returns>True if at least one point is added</returns>
    <Extension()>
    Public Function ApplyPrimingRulesToCharge(c As Charge,
                                                  re As RingEntity,
                                                  rules As List(Of PrimingRule)
                                             ) As Boolean

        ' A missing charge or rule list returns True and leaves existing primers untouched.
        If c Is Nothing OrElse rules Is Nothing Then Return True

        'Delete old primers
        If c.primingPoints IsNot Nothing Then
            ' Clearing first makes a rerun replace primers instead of piling them up.
            c.primingPoints.Clear()
        End If

        'Apply rules
        For Each rule In rules
            If Not rule.Enabled Then Continue For
            ' Rules run in list order and each can add at most one point.
            If c.RuleAppliesToCharge(rule) Then
                ApplyRuleToCharge(c, rule, re)
            End If
        Next

        If c.primingPoints.Count = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' for each priming point defined along the charge within the charge, update its position,
    ''' given the charge request to move its begin at the new provided value. New positions are normalized
    ''' to respect the distance from old begin, old end and the new one re-adjusted respecting the length.
    ''' </summary>
    ''' <param name="charge">this charge to update</param>
    ''' <param name="newCollar">the collar to apply</param>
    <Extension>
    Public Sub UpdateCollar(ByVal charge As Charge, ByVal newCollar As Double)
        ' From is set before the loop so the clamp uses the length read after the change;
        ' positions are only clamped, not shifted, so a point at 3 on a charge now 2 long moves to
        ' 2.
        charge.From = newCollar
        If charge.primingPoints IsNot Nothing Then
            For Each pp As PrimingPoint In charge.primingPoints
                If pp Is Nothing Then Continue For
                pp.relativePosition = Math.Min(pp.relativePosition, charge.length)
            Next
        End If
    End Sub

    ''' <summary>
    ''' for each priming point defined along the charge within the charge, update its position,
    ''' given the charge request to move its end at the new provided value. New positions are normalized
    ''' to respect the distance from old begin, old end and the new one re-adjusted respecting the length
    ''' </summary>
    ''' <param name="charge">this charge to update</param>
    ''' <param name="newToe">the toe to apply</param>
    <Extension>
    Public Sub UpdateToe(ByVal charge As Charge, ByVal newToe As Double)
        Dim deltaToe As Double
        ' The delta is taken against the toe before To changes; moving the toe from 20 to 22
        ' shifts a point at 5 to 7, and shrinking clamps points at 0.
        deltaToe = newToe - charge.Hole.Polyline.getProjectionComponent(charge.toe)
        If charge.primingPoints IsNot Nothing Then
            For Each pp As PrimingPoint In charge.primingPoints
                If pp Is Nothing Then Continue For
                pp.relativePosition = Math.Max(pp.relativePosition + deltaToe, 0)
            Next
        End If
        charge.To = newToe
    End Sub

    ''' <summary>
    ''' Get the Blast id for display purposes. If the charge is not assigned to a valid blast, or the blast id is invalid it will return string.Empty
    ''' </summary>
    ''' <param name="c">Charge</param>
    ''' <param name="s">Scenario which the charge belongs</param>
    ''' <returns>Blast Id or String.Empty</returns>
    <Extension()>
    Public Function GetBlastIDString(c As Charge, s As Scenario) As String
        ' A BlastId of -1 or beyond the blast list yields an empty string.
        If c Is Nothing OrElse c.BlastId = -1 OrElse s.Blasts.Count <= 0 OrElse c.BlastId >= s.Blasts.Count OrElse s.Blasts(c.BlastId) Is Nothing Then
            Return String.Empty
        End If
        Return s.Blasts(c.BlastId).Id
    End Function

    ''' <summary>
    ''' Checks if a priming rule is applicable to a charge
    ''' </summary>
    ''' <returns>True if the rule can be applied to the Charge otherwith false</returns>
    <Extension()>
    Public Function RuleAppliesToCharge(c As Charge,
                                          rule As PrimingRule
                                     ) As Boolean
        If rule Is Nothing Then Return False
        If c Is Nothing Then Return False
        'We might want to add more filtering options in the future
        'i.e. rock type, deviation range, TWR type etc.
        If Double.IsNaN(rule.Distance) Then Return False
        If rule.Detonator Is Nothing OrElse rule.Primer Is Nothing Then Return False
        ' Both length bounds are inclusive; with limits 2 and 6, charges of exactly 2 and 6
        ' qualify.
        If c.length >= rule.MinChargeLength AndAlso c.length <= rule.MaxChargeLength Then
            Return True
        Else Return False
        End If
    End Function

    <Extension()>
    Public Function Blast(c As Charge, s As Scenario) As Blast
        ' A blast is returned only for a charge with primers, detonators and an in-range blast id.
        If c Is Nothing OrElse s Is Nothing OrElse c.BlastId <= -1 OrElse c.primerCount <= 0 Then Return Nothing
        Return If(c.detonatorCount > 0 AndAlso c.blastId < s.Blasts.Count, s.Blasts(c.blastId), Nothing)
    End Function

    <Extension()>
    Private Sub ApplyRuleToCharge(charge As Charge,
                                      rule As PrimingRule,
                                      re As RingEntity
                                 )

        If rule IsNot Nothing AndAlso charge IsNot Nothing Then
            ' Applicability is checked again so this can be called without the public entry point.
            If charge.RuleAppliesToCharge(rule) Then
                Dim newPoint As PrimingPoint
                Dim distance As Double
                If rule.MeasurementType = PrimingRule.MeasurementTypes.Relative Then
                    Dim l As Double = charge.length
                    If rule.ReferencePoint = PrimingRule.ReferencePoints.FromHole OrElse
                        rule.ReferencePoint = PrimingRule.ReferencePoints.ToHole Then
                        ' Hole-referenced relative distances scale with the hole length rather
                        ' than the charge length.
                        l = charge.Hole.length
                    End If
                    If rule.Unit.GetType = GetType(Units.Percent.Unit) AndAlso
                    rule.Unit = Units.Percent.Unit.PERC Then
                        ' For example, 25 percent of an 8 m charge is 2 m; other relative units
                        ' treat Distance as a fraction, so 0.25 also gives 2 m.
                        distance = (rule.Distance / 100) * l
                    Else
                        distance = rule.Distance * l
                    End If
                Else
                    If rule.Unit.GetType = GetType(Units.Length.Unit) AndAlso rule.Unit = Units.Length.Unit.METER Then
                        distance = rule.Distance
                    Else
                        ' Any absolute unit other than meters is converted as feet, so 10 gives
                        ' 3.048 m.
                        distance = Units.Length.Convert(rule.Distance, Units.Length.Unit.FOOT, Units.Length.Unit.METER)
                    End If
                End If

                ' Negative distances place no primer.
                If distance >= 0 Then
                    Dim pos As Double = 0
                    Select Case rule.ReferencePoint
                        Case PrimingRule.ReferencePoints.FromCharge
                            ' Positions are measured from the start of the charge.
                            pos = distance
                        Case PrimingRule.ReferencePoints.ToCharge
                            pos = charge.length - distance
                        Case PrimingRule.ReferencePoints.FromHole
                            ' With a 30 m hole, a charge ending at 25 and distance 7, FromHole
                            ' gives 7 - 5 = 2 and ToHole gives 30 - 12 = 18.
                            pos = distance - (charge.Hole.length - charge.To)
                        Case PrimingRule.ReferencePoints.ToHole
                            pos = (charge.Hole.length - (distance + (charge.Hole.length - charge.To)))
                    End Select
                    ' Positions falling outside the charge are dropped without notice.
                    If pos <= charge.length AndAlso pos >= 0 Then
                        newPoint = New PrimingPoint(pos, charge, rule.Primer, rule.Detonator, 1, 1)
                        charge.primingPoints.Add(newPoint)
                        ' Every added point notifies the ring entity that primers changed.
                        re.PrimersManuallyChanged()
                    End If
                End If
            End If
        End If

    End Sub

End Module
End Namespace
