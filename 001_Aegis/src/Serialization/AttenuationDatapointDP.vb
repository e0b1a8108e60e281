' Converts attenuation data points to and from a flat package holding the hole, explosive and
' sensor readings, an exclusion flag and comments. GetDataPackage copies a point field by field,
' and LoadFromDataPackage rebuilds one through its constructor. Both return Nothing when given
' Nothing. GetAcceptableTypeNames names the single package type involved.
Namespace Serialization

    Public Class AttenuationDatapointDP

        Public Property ExcludeValue As Boolean
        Public Property HoleId As String
        Public Property HoleDiameter As Double
        Public Property HoleDepth As Double
        Public Property HoleCollar As Double
        Public Property ExplosiveName As String
        Public Property ExplosiveDensity As Double
        Public Property ExplosiveDetonationVelocity As Double
        Public Property SensorPPV As Double
        Public Property SensorPressure As Double
        Public Property SensorDistance As Double
        ''' <summary>
        ''' Filled from the point's CustomSD when packaging, and passed back to the constructor in
        ''' the same position when loading.
        ''' </summary>
        Public Property ScaledDistance As Double
        Public Property Comments As String

#Disable Warning IDE0090 ' Use 'new(...)'
        Public Shared Function GetDataPackage(item As Attenuation.AttenuationDataPoint) As AttenuationDatapointDP
            If item Is Nothing Then
                Return Nothing
            Else
                Return New AttenuationDatapointDP With {
                    .ExcludeValue = item.ExcludeValue,
                    .HoleId = item.HoleId,
                    .HoleDiameter = item.HoleDiameter,
                    .HoleDepth = item.HoleDepth,
                    .HoleCollar = item.HoleCollar,
                    .ExplosiveName = item.ExplosiveName,
                    .ExplosiveDensity = item.ExplosiveDensity,
                    .ExplosiveDetonationVelocity = item.ExplosiveDetonationVelocity,
                    .SensorPPV = item.SensorPPV,
                    .SensorPressure = item.SensorPressure,
                    .SensorDistance = item.SensorDistance,
                    .ScaledDistance = item.CustomSD,
                    .Comments = item.Comments
       }

            End If
        End Function

        Public Shared Function LoadFromDataPackage(dp As AttenuationDatapointDP) As Attenuation.AttenuationDataPoint
            If dp Is Nothing Then
                Return Nothing
            Else
                ' The arguments are positional and many share the Double type, so their order must
                ' match the constructor's parameter list exactly. Swapping two of them would still
                ' compile but would mix up the readings.
                Return New Attenuation.AttenuationDataPoint(dp.ExcludeValue, dp.HoleId, dp.HoleDiameter, dp.HoleDepth, dp.HoleCollar, dp.ExplosiveName, dp.ExplosiveDensity, dp.ExplosiveDetonationVelocity, dp.SensorPPV, dp.SensorPressure, dp.SensorDistance, dp.ScaledDistance, dp.Comments)
            End If
        End Function
#Enable Warning IDE0090 ' Use 'new(...)'

        ''' <summary>
        ''' Returns a one-element array holding the full name of this package type.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(AttenuationDatapointDP).FullName}
        End Function
    End Class
End Namespace
