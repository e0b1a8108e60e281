' Draws a cross marker for a 3D point by applying the plane's XZ transform, keeping the
' transformed X and Z as 2D coordinates. The result goes to a PointFOverlay that shares these
' display settings. Nothing is drawn if the point, plane, graphics or matrix is missing.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Math.Geometry


Public Class PointOverlay

    Public Sub New()
    End Sub

    Private _displaySettings As PointOverlayDisplaySettings
    Public Property DisplaySettings As PointOverlayDisplaySettings
        Get
            If _displaySettings Is Nothing Then

                _displaySettings = New PointOverlayDisplaySettings()
            End If
            Return _displaySettings
        End Get
        Set(value As PointOverlayDisplaySettings)
            If (_displaySettings IsNot value) Then
                _displaySettings = value
            End If


        End Set
    End Property

    Private _point As Point3
    Public Property Point As Point3
        Get
            Return _point
        End Get
        Set(value As Point3)
            ' IsNot compares references, so an equal but distinct Point3 still replaces the field.
            If (_point IsNot value) Then
                _point = value
            End If

        End Set
    End Property

    Public Sub Draw(ByVal g As Graphics, ByVal plane As CoordinatePlane3, ByVal currentMatrix As Matrix)
        If (_point IsNot Nothing AndAlso plane IsNot Nothing AndAlso g IsNot Nothing AndAlso Not currentMatrix Is Nothing) Then
            Dim transform As Double(,) = plane.getXZTransform

            Dim transformedPoint = _point.transform(transform)
            ' The transformed y is dropped, and x and z become the 2D coordinates; for example, a
            ' transformed (4, 7, 9) plots at (4, 9) before the matrix maps it to the screen.
            Dim pointToDraw As PointF = New PointF(transformedPoint.x, transformedPoint.z)
            Dim point_f_overlay As PointFOverlay = New PointFOverlay()
            point_f_overlay.DisplaySettings = DisplaySettings
            point_f_overlay.Point = pointToDraw
            point_f_overlay.Draw(g, plane, currentMatrix)
        End If
    End Sub

End Class
