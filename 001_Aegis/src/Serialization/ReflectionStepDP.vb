' Converts a ReflectionViewController to a serializable package and back. The package carries the
' weight-scaling flag, the comments and two marker lists: the current point markers and the
' original reflection points. Each marker passes through PointMarkerDP in both directions, and
' list order is kept.
Imports UUBase
Imports UUBase.Serialization

Namespace Serialization


Public Class ReflectionStepDP

    Public Property Markers As List(Of PointMarkerDP)
    Public Property isWeightScaled As Boolean
    Public Property OriginalReflectionPointList As List(Of PointMarkerDP)
    Public Property Comments As String

    ''' <summary>
    ''' There is no null check here, unlike LoadFromDataPackage, so item must be non-null.
    ''' </summary>
    Public Shared Function GetDataPackage(item As ReflectionViewController) As ReflectionStepDP
        Dim dp As ReflectionStepDP
        Dim markers As List(Of PointMarkerDP)
        Dim originalMarkerList As List(Of PointMarkerDP)

        dp = New ReflectionStepDP
        markers = New List(Of PointMarkerDP)
        For Each marker As UUBase.Common.Core.PointMarker In item.PointMarkers
            markers.Add(PointMarkerDP.GetDataPackage(marker))
        Next
        ' The original points are packaged independently of the current markers, so a round trip
        ' restores each list as it was.
        originalMarkerList = New List(Of PointMarkerDP)
        For Each marker As UUBase.Common.Core.PointMarker In item.OriginalReflectionPointList
            originalMarkerList.Add(PointMarkerDP.GetDataPackage(marker))
        Next
        dp.isWeightScaled = item.IsWeightScaled
        dp.Markers = markers
        dp.OriginalReflectionPointList = originalMarkerList
        dp.Comments = item.Comments

        Return dp
    End Function

    Public Shared Function LoadFromDataPackage(dp As ReflectionStepDP) As ReflectionViewController
        Dim result As ReflectionViewController

        Dim markers As List(Of UUBase.Common.Core.PointMarker)
        Dim originalMarkerList As List(Of UUBase.Common.Core.PointMarker)

        ' A null package gives Nothing rather than an empty controller.
        If dp Is Nothing Then
            result = Nothing
            Return result
        End If

        markers = New List(Of UUBase.Common.Core.PointMarker)
        ' Both Markers and OriginalReflectionPointList are looped over directly, so both must be
        ' non-null.
        For Each marker As PointMarkerDP In dp.Markers
            markers.Add(PointMarkerDP.LoadFromDataPackage(marker))
        Next
        originalMarkerList = New List(Of UUBase.Common.Core.PointMarker)
        For Each marker As PointMarkerDP In dp.OriginalReflectionPointList
            originalMarkerList.Add(PointMarkerDP.LoadFromDataPackage(marker))
        Next
        ' The constructor arguments are positional: the flag, the comments, the current markers,
        ' then the original markers.
        result = New ReflectionViewController(dp.isWeightScaled, dp.Comments, markers, originalMarkerList)

        Return result
    End Function

    ''' <summary>
    ''' Only one stored type name is accepted for this package.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()

        Return New String() {
            "Aegis.Serialization.ReflectionStepDP"
            }

    End Function

End Class

End Namespace
