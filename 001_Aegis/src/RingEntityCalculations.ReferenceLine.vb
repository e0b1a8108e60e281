Imports UUBase.Common.Math.Geometry

''' <summary>
''' Where a ring stands along its ring set's reference line (the ring table's reference-line
''' distances).
''' </summary>
Partial Public Module RingEntityCalculations

    ''' <summary>
    ''' The distance along the ring set's reference line, from its first point, of the line's point
    ''' nearest the ring's reference point; NaN without a reference line or reference point.
    ''' </summary>
    Public Function GetDistanceFromBeginningOfReferenceLine(re As RingEntity, rs As RingSet) As Double
        Dim line As PiecewiseLinearPath3 = If(rs Is Nothing, Nothing, CType(rs.ReferenceLine, PiecewiseLinearPath3))
        If re Is Nothing OrElse line Is Nothing OrElse re.ReferencePoint Is Nothing OrElse line.PointCount = 0 Then Return Double.NaN
        Return line.getProjectionComponent(re.ReferencePoint)
    End Function

    ''' <summary>The rest of the reference line beyond the ring: its length less the distance from its beginning.</summary>
    Public Function GetDistanceFromEndOfReferenceLine(re As RingEntity, rs As RingSet) As Double
        Dim fromBeginning As Double = GetDistanceFromBeginningOfReferenceLine(re, rs)
        If Double.IsNaN(fromBeginning) Then Return Double.NaN
        Return CType(rs.ReferenceLine, PiecewiseLinearPath3).length() - fromBeginning
    End Function

End Module
