Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core

Public Module RingsetCalculations
#Region "NEW SLOTS"
    ''' <summary>
    ''' Calculates the total length remaining starting from the specified ring entity until the collar ring.  
    ''' Includes the total length of non-producible rings (like RBI and OK rings).  
    ''' 
    ''' NOTE: This function DOES NOT work up to "General Ring Sequencing" (04/10/2022)
    ''' </summary>
    ''' <param name="rs">The RingSet or slot to perform the calculation on.</param>
    ''' <param name="re">The specific RingEntity on <paramref name="rs"/> that we want to start our calculation from.</param>
    ''' <returns>The total length remaining for the specified RingEntity on the specified RingSet or slot.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CalculateTotalLengthRemaining(rs As RingSet, re As RingEntity) As Double
        ' Both arguments are required, and NaN marks a missing one rather than a zero length.
        If rs Is Nothing OrElse re Is Nothing Then Return Double.NaN

        ' Start from the full total and subtract every ring listed before re, so re's own length
        ' stays in the result. If re is not in the set, every ring is subtracted.
        Dim lengthRemaining As Double = rs.TotalLengthDrilled
        For Each loop_ring_ent As RingEntity In rs.RingEntities 'go through all the ring entities in the ringset one by one
            If loop_ring_ent Is re Then Exit For

            ' NOTE: Checking the ring is important, as the step ring will have a null ring assigned to it
            ' hence the "Exit For" on the previous line of code is what we will effectively use for the step ring
            lengthRemaining -= If(loop_ring_ent.Ring IsNot Nothing, loop_ring_ent.Ring.CalculateTotalLengthDrilled, 0)
        Next

        Return lengthRemaining
    End Function

    ''' <summary>
    ''' Calculates the total length remaining starting from the specified ring entity until the collar ring.  
    ''' Includes length drilled into holes only, but not the total length of non-producible rings (such as RBI, OKs and half step rings).
    ''' 
    ''' NOTE: This function DOES work up to "General Ring Sequencing" (04/10/2022)
    ''' </summary>
    ''' <param name="rs">The RingSet or slot to perform the calculation on.</param>
    ''' <param name="re">The specific RingEntity on <paramref name="rs"/> that we want to start our calculation from.</param>
    ''' <returns>The total length remaining for the specified RingEntity on the specified RingSet or slot.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CalculateTotalLengthRemaining_NoSlot(rs As RingSet, re As RingEntity) As Double
        If rs Is Nothing OrElse re Is Nothing Then Return Double.NaN

        ' Same walk as above, but it uses hole lengths only, so the subtracted amounts match
        ' TotalLengthDrilled_NoSlot.
        Dim lengthRemaining As Double = rs.TotalLengthDrilled_NoSlot
        For Each loop_ring_ent As RingEntity In rs.RingEntities 'go through all the ring entities in the ringset one by one
            If loop_ring_ent Is re Then Exit For

            ' NOTE: Checking the ring is important, as the step ring will have a null ring assigned to it
            ' hence the "Exit For" on the previous line of code is what we will effectively use for the step ring
            lengthRemaining -= If(loop_ring_ent.Ring IsNot Nothing, loop_ring_ent.Ring.CalculateLengthDrilledInHoles, 0)
        Next

        Return lengthRemaining
    End Function

    ''' <summary>
    ''' Calculates the total length remaining in just the slot region until the specified ring entity.  
    ''' A slot region is defined as <b>up until the ring BEFORE every quarry ring.</b>  
    ''' It is also necessary to find this value when re-sequencing around a quarry region 
    ''' If the specified ringset does not have a slot region (eg if it is already pass the slot region), this will calculate the total length remaining for the slot region of the next slot.  
    ''' </summary>
    ''' <param name="rs">The RingSet or slot to perform the calculation on.</param>
    ''' <param name="re">The specific RingEntity on <paramref name="rs"/> that we want to start our calculation from.</param>
    ''' <returns>The total length remaining for the specified RingEntity on the specified RingSet or slot.</returns>
    ''' <remarks>Includes length drilled into holes only, but not the total length of non-producible rings (such as RBI, OKs and half step rings).</remarks>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CalculateTotalLengthRemaining_Slot(rs As RingSet, re As RingEntity) As Double
        If re Is Nothing OrElse rs Is Nothing Then Return Double.NaN

        ' Only slot lengths are subtracted here, so the result stays on the same basis as
        ' TotalLengthDrilled_Slot.
        Dim lengthRemaining As Double = rs.TotalLengthDrilled_Slot
        For Each loop_ring_ent As RingEntity In rs.RingEntities
            If loop_ring_ent Is re Then Exit For

            ' NOTE: Checking the ring is important, as the step ring will have a null ring assigned to it
            ' hence the "Exit For" on the previous line of code is what we will effectively use for the step ring
            lengthRemaining -= If(loop_ring_ent.Ring IsNot Nothing, loop_ring_ent.Ring.CalculateLengthDrilledInSlot, 0)
        Next

        Return lengthRemaining
    End Function
#End Region

    ''' <summary>
    ''' Evaluated tonnage from re to the end of the set, re included. With tonnages 100, 200 and 300
    ''' and re the second, the result is 600 - 100 = 500.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CalculateTonsRemaining(ByVal rs As RingSet, ByVal re As RingEntity) As Double
        If rs IsNot Nothing AndAlso re IsNot Nothing Then
            Dim tonnage As Double = 0.0
            For Each ring_entity As RingEntity In rs.RingEntities
                ' Entities without evaluations add nothing to the total or to the amount
                ' subtracted.
                If ring_entity.HasEvaluations Then
                    tonnage += ring_entity.GetEvaluationTonnage
                End If
            Next

            For Each loop_ring_ent As RingEntity In rs.RingEntities 'go through all the ring entities in the ringset one by one
                If loop_ring_ent Is re Then Exit For
                If loop_ring_ent.HasEvaluations Then tonnage -= loop_ring_ent.GetEvaluationTonnage
            Next

            Return tonnage

        Else
            Return Double.NaN
        End If

    End Function

    ''' <summary>
    ''' Calculates the corresponding reference line parameter on <paramref name="rs"/> for changing the burden distance of <paramref name="re"/> to <paramref name="value"/> (either the next or previous one as specified in <paramref name="next_burden"/>).
    ''' 
    ''' Setting <paramref name="trueBurden"/> to <c>True</c> will take the Ring's geometry into consideration to calculated the burden.
    ''' It will incorrectly consider the decline angle if it's set to <c>False</c>
    ''' </summary>
    ''' <param name="rs">The ringset that specifies the reference line of which the reference line parameter should be calculated.</param>
    ''' <param name="re">The ring entity that represents a hole on the ringset.</param>
    ''' <param name="other_re">The hole either before or after <paramref name="re"/> based on the next/previous burden to calculate the burden corresponding to <paramref name="value"/>.</param>
    ''' <param name="value">The value of the new burden distance in <b>meters</b>.</param>
    ''' <param name="next_burden">Indicates whether <paramref name="value"/> is representing the NEXT burden distance or the PREVIOUS burden distance of <paramref name="re"/>.</param>
    ''' <param name="trueBurden">Indicates whether to use the decline angle of <paramref name="re"/> to calculate the burden or to just use 2 points on the reference line.</param>
    ''' <returns>The corresponding reference line parameter on <paramref name="rs"/> for changing the burden distance to <paramref name="value"/>.</returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function CalculateReferenceLineParameterForNewBurdenDistance(ByVal rs As RingSet, ByVal re As RingEntity, ByVal other_re As RingEntity, ByVal value As Double, ByVal next_burden As Boolean, ByVal trueBurden As Boolean) As Double
        ' A ring with a manual pivoting region always gets NaN, as does a NaN value or a missing
        ' other ring.
        If rs IsNot Nothing AndAlso re IsNot Nothing AndAlso re.PivotingRegionIsManual = False Then
            If Not Double.IsNaN(value) AndAlso other_re IsNot Nothing Then
                If trueBurden Then
                    If re.ReferencePoint Is Nothing OrElse re.getPlane Is Nothing OrElse other_re.getPlane Is Nothing Then Return Double.NaN
                    ' The plane normal has its z set to 0, so the burden is measured horizontally
                    ' from the reference point until it meets the other ring's plane.
                    Dim line1 As New Line(re.ReferencePoint, New Vector3(re.getPlane.normal.x, re.getPlane.normal.y, 0))
                    Dim intersectionPoint As Point3 = Intersections.LineIntersectionPoint(other_re.getPlane, line1)
                    Dim burdenPoint As Point3 = New Line(intersectionPoint, re.ReferencePoint).getPointAt(value)
                    ' The burden plane is parallel to re's plane. Where it crosses the reference
                    ' line gives the new parameter. next_burden is not used in this branch;
                    ' other_re alone sets the side.
                    Dim burdenPlane As New Plane3(burdenPoint, re.getPlane.normal)
                    Dim rlint As Point3 = CType(rs.ReferenceLine, PiecewiseLinearPath3).intersectionPoint(burdenPlane)
                    Return CType(rs.ReferenceLine, PiecewiseLinearPath3).getProjectedComponent(rlint)
                Else
                    ' The flat burden always passes False, so this branch never uses ring
                    ' geometry, only the two reference line parameters.
                    Dim b1 As Double = CalculateBurden(rs, re, other_re, False)
                    ' If the wanted burden already matches the current one within 1e-7 m, nothing
                    ' is returned here and the function falls through to NaN instead of the
                    ' current parameter.
                    If Not (Math.Abs(value - b1) < 0.0000001) Then
                        ' The parameter moves by the burden change divided by the path length.
                        ' With a length of 200 m, a current burden of 3.0 m, a wanted burden of
                        ' 3.5 m and next_burden True, the shift is (3.0 - 3.5) / 200 = -0.0025. A
                        ' previous burden takes the opposite sign.
                        Return re.ReferenceLineParameter + (If(next_burden, b1 - value, value - b1) / CType(rs.ReferenceLine, PiecewiseLinearPath3).length)
                    End If
                End If
            End If
        End If
        Return Double.NaN
    End Function

#Region "HELPER FUNCTIONS"
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Function CalculateBurden(rs As RingSet, re As RingEntity, other_re As RingEntity, trueBurden As Boolean) As Double
        If re Is Nothing OrElse other_re Is Nothing OrElse rs Is Nothing Then Return Double.NaN
        ' Both ring entities must belong to this ringset, otherwise the result is NaN.
        If Not rs.RingEntities.Contains(re) Then Return Double.NaN
        If Not rs.RingEntities.Contains(other_re) Then Return Double.NaN
        If rs.ReferenceLine Is Nothing Then Return Double.NaN

        If trueBurden Then
            If re.ReferencePoint Is Nothing Then Return Double.NaN
            If re.getPlane Is Nothing OrElse other_re.getPlane Is Nothing Then Return Double.NaN
            Dim line1 As New Line(re.ReferencePoint, New Vector3(re.getPlane.normal.x, re.getPlane.normal.y, 0))
            Dim intersectionPoint As Point3 = Intersections.LineIntersectionPoint(other_re.getPlane, line1)
            Return Point3.distanceBetween(re.ReferencePoint, intersectionPoint)
        Else
            ' Parameter differences are scaled by the path length. A difference of 0.015 on a 200
            ' m line gives a 3 m burden.
            Return Math.Abs(other_re.ReferenceLineParameter - re.ReferenceLineParameter) * CType(rs.ReferenceLine, PiecewiseLinearPath3).length
        End If
    End Function

    ''' <summary>
    ''' Returns the previous burden distance of the given Ring Entity in <b>meters</b> 
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <param name="re"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function GetPreviousBurdenDistanceOf(ByVal rs As RingSet, ByVal re As RingEntity, true_burden As Boolean) As Double
        If rs IsNot Nothing Then
            ' If no previous ring is found and Nothing is passed, CalculateBurden returns NaN.
            Return CalculateBurden(rs, re, RingsetActions.GetPreviousRing(rs, re), true_burden)
        Else
            Return Double.NaN
        End If
    End Function

    ''' <summary>
    ''' Returns the next burden distance of the given Ring Entity in <b>meters</b> 
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <param name="re"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function GetNextBurdenDistanceOf(ByVal rs As RingSet, ByVal re As RingEntity, true_burden As Boolean) As Double
        If rs IsNot Nothing Then
            ' If no next ring is found and Nothing is passed, CalculateBurden returns NaN.
            Return CalculateBurden(rs, re, RingsetActions.GetNextRing(rs, re), true_burden)
        Else
            Return Double.NaN
        End If
    End Function

#End Region

End Module
