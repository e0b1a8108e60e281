Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Serialization

    ''' <summary>The saved form of a PointMarker: the point on the chart, its name and series.</summary>
    Public Class PointMarkerDP

        Public Property X As Double
        Public Property Y As Double
        Public Property Name As String
        Public Property SeriesName As String

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(marker As PointMarker) As PointMarkerDP
            If marker Is Nothing Then Return Nothing
            Return New PointMarkerDP With {.X = marker.Point.X, .Y = marker.Point.Y, .Name = marker.Name, .SeriesName = marker.SeriesName}
        End Function

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As PointMarkerDP) As PointMarker
            If dp Is Nothing Then Return Nothing
            Return New PointMarker(New Point2(dp.X, dp.Y), dp.Name, dp.SeriesName)
        End Function

    End Class

End Namespace
