' Draws a diagonal cross marker at a 2D point after mapping it through the current transform
' matrix. The point is expected in plane coordinates, such as the X and Z that PointOverlay
' supplies. The display settings give the pen colour, thickness, dash style and the cross arm
' length.
Imports System.Drawing
Imports UUBase.Rendering
Imports System.Drawing.Drawing2D
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Math.Geometry

Public Class PointFOverlay

    Public Sub New()
    End Sub

    Private _displaySettings As PointOverlayDisplaySettings
    Public Property DisplaySettings As PointOverlayDisplaySettings
        Get
            ' Lazily creates default settings so Draw never reads Nothing; assigning Nothing
            ' causes a fresh default on the next read.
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

    Private _point As PointF
    Public Property Point As PointF
        Get
            Return _point
        End Get
        Set(value As PointF)
            If (_point <> value) Then
                _point = value
            End If

        End Set
    End Property


    Public Sub Draw(ByVal g As Graphics, ByVal plane As CoordinatePlane3, ByVal currentMatrix As Matrix)

        If Not g Is Nothing AndAlso Not (currentMatrix Is Nothing) Then
            ' Points that fail IsValid with the 1000000000.0 argument are not drawn, and a plane
            ' is also required.
            If (_point.IsValid(1000000000.0) AndAlso Not plane Is Nothing) Then
                Dim transform As Double(,) = plane.getXZTransform
                Using crossStyle As Pen = New Pen(DisplaySettings.CrossLineStyle.Color, DisplaySettings.CrossLineStyle.Thickness)

                    crossStyle.DashStyle = DisplaySettings.CrossLineStyle.DashStyle
                    Dim points() As PointF = {_point}
                    ' TransformPoints rewrites the array in place, so copying into a one-element
                    ' array leaves _point unchanged.
                    currentMatrix.TransformPoints(points)

                    ' The arm length is added after the transform, so the cross keeps the same
                    ' pixel size at any zoom. For example, length 5 at (100,50) draws
                    ' (95,45)-(105,55) and (105,45)-(95,55).
                    Dim crossLineLength As Single = DisplaySettings.CrossLineLength
                    g.DrawSafeLine(crossStyle, points(0).X - crossLineLength, points(0).Y - crossLineLength, points(0).X + crossLineLength, points(0).Y + crossLineLength)
                    g.DrawSafeLine(crossStyle, points(0).X + crossLineLength, points(0).Y - crossLineLength, points(0).X - crossLineLength, points(0).Y + crossLineLength)

                End Using
            End If
        End If

    End Sub

End Class
