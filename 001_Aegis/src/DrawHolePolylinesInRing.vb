' Draws the hole polylines of a ScreenElementHoleLines as black lines and reports a 2D bounding
' box for this scene item. The box is taken from the element's active ring, not from the
' polylines, and is projected onto the viewing plane.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering
Imports UUBase
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class DrawHolePolylinesInRing
    Inherits Rendering.SceneItem

#Region "Hole Polylines Screen Element"
    Private _holePolylinesScreenElement As ScreenElementHoleLines

    Public Property HolePolylinesScreenElement As ScreenElementHoleLines
        Get
            If _holePolylinesScreenElement Is Nothing Then
                _holePolylinesScreenElement = New ScreenElementHoleLines
            End If

            Return _holePolylinesScreenElement
        End Get
        Set(value As ScreenElementHoleLines)
            ' Unlike the charge renderer, replacing the element raises no property change and no
            ' invalidation.
            If value Is _holePolylinesScreenElement Then Return

            _holePolylinesScreenElement = value
        End Set
    End Property
#End Region

#Region "Drawing"
    Public Overrides Sub Draw(g As Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)
        If Security.VerifySystem() = False Then Exit Sub
        If g Is Nothing OrElse viewport Is Nothing Then Exit Sub
        If HolePolylinesScreenElement Is Nothing Then Exit Sub

        For Each hp In HolePolylinesScreenElement.HolePolylines
            Dim polyline = hp.Value
            Dim segments = polyline.Segments

            ' One black pen of default width per polyline, disposed once its segments are drawn.
            Using blackPen As New Pen(Brushes.Black)
                For Each seg In segments
                    g.DrawSafeLine(blackPen, seg.P1, seg.P2)
                Next
            End Using
        Next
    End Sub
#End Region

#Region "Bounding Box"
    ''' <summary>
    ''' Takes the points of the active ring's 3D axis-aligned box, converts each into the viewing
    ''' plane's 2D local coordinates, and fits a 2D box around them.
    ''' </summary>
    Protected Overrides Function CalculateBoundingBox(viewing_plane As CoordinatePlane3) As AxisAlignedBoundingBoxF
        Dim res As AxisAlignedBoundingBoxF
        ' Without a plane there is nothing to project onto, so no box is reported.
        If viewing_plane Is Nothing Then Return Nothing

        'bbox is invalid if there are no active rings
        If _holePolylinesScreenElement?.ActiveRing Is Nothing Then Return Nothing

        Dim vert_list As New List(Of PointF)
        Dim PointsList As List(Of Point3)
        PointsList = RingEntityCalculations.CalculateAxisAlignedBoundingBox(_holePolylinesScreenElement.ActiveRing).Points
        For Each p In PointsList
            WorldCoordinates.To_ViewingCoordinateSystem(viewing_plane, p)

            vert_list.Add(viewing_plane.World3d_To_Local2d(p))
        Next

        If vert_list IsNot Nothing AndAlso vert_list.Count > 0 Then
            res = New AxisAlignedBoundingBoxF(vert_list)
        End If

        ' A box with infinite or NaN extents counts as no box, so callers only receive finite
        ' bounds.
        If res Is Nothing OrElse
            res.isInfinity() OrElse
            res.isNaN() Then

            Return Nothing
        End If

        Return res
    End Function

#End Region
End Class
