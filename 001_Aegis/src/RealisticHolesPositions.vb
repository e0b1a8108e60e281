' Projects every hole of a ring set, slot holes included, onto a coordinate plane and into a
' viewport, and keeps the results so their world points can be read back later. GetScreenPosition
' rebuilds that cache on each call, and GetCalculatedHolePositions returns Nothing until it has
' run.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Public Class RealisticHolesPositions
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Filled only by GetScreenPosition and Nothing before its first call.
    ''' </summary>
    Private _holesPositions As Dictionary(Of Hole, ScreenHole)

    Public Function GetScreenPosition(ringset As RingSet, plane As CoordinatePlane3, viewport As Viewport) As Dictionary(Of Hole, ScreenHole)

        ' A fresh dictionary replaces the previous one, so entries from an earlier ring set or
        ' viewport never remain.
        _holesPositions = New Dictionary(Of Hole, ScreenHole)

        For Each ring As RingEntity In ringset.RingEntities
            ' Ring entities without a Ring object contribute no holes.
            If Not ring.Ring Is Nothing Then
                For Each hole As Hole In ring.Ring.Holes
                    ' Add throws if the same Hole instance is met twice, for example once in Holes
                    ' and again in Slot.Holes.
                    _holesPositions.Add(hole, GetScreenPositionForHole(hole, plane, viewport))
                Next
                If Not ring.Ring.Slot Is Nothing Then
                    For Each hole As Hole In ring.Ring.Slot.Holes
                        _holesPositions.Add(hole, GetScreenPositionForHole(hole, plane, viewport))
                    Next
                End If
            End If
        Next

        Return _holesPositions
    End Function

    Private Function GetScreenPositionForHole(h As Hole, plane As CoordinatePlane3, viewport As Viewport) As ScreenHole

        Dim intersection = Intersections.PolylineIntersectionPointProjectedEnd(plane, h.Polyline)

        ' A hole whose polyline gives no intersection with the plane gets Nothing as its
        ' dictionary value.
        If intersection.Count = 0 Then Return Nothing

        ' Only the first intersection point is used, and the stored world point is the screen
        ' point converted back rather than the raw intersection.
        Dim p = WorldCoordinates.Project_To_Screen(intersection(0), plane, viewport)
        Dim worldPoint = ScreenCoordinates.To_World(viewport, plane, p)

        Dim scale = 1.0F

        ' Screen radius is the hole radius times the viewport scale; for example, radius 2.5 at
        ' scale 4 gives 10.
        Return New ScreenHole(p, worldPoint, scale * CSng(h.Radius) * viewport.Scale)
    End Function

    Public Function GetCalculatedHolePositions() As List(Of Point3)
        If _holesPositions Is Nothing OrElse _holesPositions.Count = 0 Then Return Nothing

        Dim list = New List(Of Point3)
        ' Points are returned in the dictionary's enumeration order.
        For Each p In _holesPositions.Values
            list.Add(p.WorldPoint)
        Next

        Return list
    End Function

End Class
