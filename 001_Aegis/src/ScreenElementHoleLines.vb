' Projects the holes of the active ring onto the screen as 2D polylines, one per hole, and
' publishes them as a fresh dictionary. Changing ActiveRing sets a one-shot flag.
' NeedRecalculating combines that flag with the plane and viewport checks and then clears it.
' UpdateScreenPosition rebuilds the dictionary, or empties it when there is no ring, plane or
' viewport.
Imports Aegis.Rendering
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Partial Public Class ScreenElementHoleLines
    Inherits ScreenPositionObject

    Private _activeRing As RingEntity
    ''' <summary>
    ''' Set only when the ring reference actually changes, and consumed by NeedRecalculating.
    ''' </summary>
    Private _ringChanged As Boolean

    Public Property ActiveRing As RingEntity
        Get
            Return _activeRing
        End Get
        Set(value As RingEntity)
            If _activeRing Is value Then
                Exit Property
            End If

            _activeRing = value
            _ringChanged = True
        End Set
    End Property

    Protected _holePolylines As Dictionary(Of Hole, PolylineF)
    Public Property HolePolylines As Dictionary(Of Hole, PolylineF)
        Get
            ' Created on first read, so the getter never returns Nothing. Reading it early also
            ' means NeedRecalculating no longer forces a first rebuild on its own.
            If _holePolylines Is Nothing Then _holePolylines = New Dictionary(Of Hole, PolylineF)
            Return _holePolylines
        End Get
        Private Set(value As Dictionary(Of Hole, PolylineF))
            _holePolylines = value
            OnPropertyChanged(NameOf(HolePolylines))
        End Set
    End Property
    ''' <summary>
    ''' Lets listeners compare PropertyChanged names against "HolePolylines".
    ''' </summary>
    Public Const PI_HOLE_POLYLINES As String = NameOf(HolePolylines)

    Protected Overrides Function NeedRecalculating(viewport As Viewport, plane As CoordinatePlane3) As Boolean
        If _holePolylines Is Nothing Then Return True

        ' All three checks run before the OrElse, so none of them is skipped by short-circuiting.
        Dim planeChanged = isPlaneChanged(plane)
        Dim viewportChanged = isViewportChanged(viewport)
        Dim ringChanged = isRingChanged()
        ' Cleared after reading, so one ring change triggers a single recalculation.
        _ringChanged = False

        If planeChanged _
            OrElse viewportChanged _
            OrElse ringChanged Then
            Return True
        End If

        Return False
    End Function

    Protected Overrides Sub UpdateScreenPosition()
        ' Clear empties the existing dictionary in place rather than going through the setter.
        If _activeRing Is Nothing Then
            HolePolylines.Clear()
            Return
        End If

        If _plane Is Nothing OrElse _viewport Is Nothing Then
            HolePolylines.Clear()
            Return
        End If

        Dim polylines As New Dictionary(Of Hole, PolylineF)

        ' Every hole gets a key, even one whose polyline comes back as Nothing.
        For Each currentHole In _activeRing.GetHoles
            polylines.Add(currentHole, getHolePolyline(currentHole, _plane, _viewport))
        Next

        ' Assigned through the property, so PropertyChanged is raised for the new dictionary.
        Me.HolePolylines = polylines
    End Sub

    Protected Function isRingChanged() As Boolean
        Return _ringChanged
    End Function

    Private Function getHolePolyline(sourceHole As Hole, plane As CoordinatePlane3, targetViewport As Viewport) As PolylineF
        Dim points As New List(Of PointF)

        For Each iPoint As Point3 In sourceHole.Polyline.Points
            points.Add(WorldCoordinates.Project_To_Screen(iPoint, plane, targetViewport))
        Next

        ' Fewer than two projected points cannot form a line. A hole with a single point maps to
        ' Nothing.
        If points.Count <= 1 Then Return Nothing

        Return New PolylineF(points, sourceHole)
    End Function

End Class
