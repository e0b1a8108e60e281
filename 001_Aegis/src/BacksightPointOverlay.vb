' Draws a red marker at each hole's backsight point and, optionally, a dashed red line from the
' hole's collar to that point, on top of whatever the base scene item draws. The points come in as
' a dictionary keyed by hole, and the overlay keeps the dictionary it was given. Each world
' position is projected to screen coordinates through the viewing plane and viewport before
' drawing. The display settings decide, for each entry, which of the two elements appear.
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class BacksightPointOverlay
    Inherits Rendering.SceneItem


    Public Const PI_BACKSIGHT_POINT_DISPLAY_SETTINGS As String = "BacksightPointDisplaySettings"


#Region " Members "
    Private _backsight_points As Dictionary(Of Hole, Point3)

    Private _BacksightPointDisplaySettings As RingViewBacksightPointSettings
#End Region

#Region " CTOR "
    Public Sub New(backsight_points As Dictionary(Of Hole, Point3))
        _backsight_points = backsight_points
    End Sub
#End Region

#Region " Properties "
    Public Property BacksightPointDisplaySettings As RingViewBacksightPointSettings
        Get
            ' The settings are created on first read, so Draw can test their flags without a null
            ' check.
            If _BacksightPointDisplaySettings Is Nothing Then
                _BacksightPointDisplaySettings = New RingViewBacksightPointSettings
            End If
            Return _BacksightPointDisplaySettings
        End Get
        Set(value As RingViewBacksightPointSettings)
            ' Assigning the same instance again returns early, so no change notification is
            ' raised.
            If value Is _BacksightPointDisplaySettings Then Return
            _BacksightPointDisplaySettings = value
            OnPropertyChanged("BacksightPointDisplaySettings")
        End Set
    End Property

#End Region

    Public Overrides Sub Draw(g As Graphics, viewport As UUBase.Rendering.Viewport, viewing_plane As UUBase.Common.Math.Geometry.CoordinatePlane3, project_uses_base_units As Boolean)

#If DEBUG Then
        ' In debug builds, drawing is skipped unless the debug setting is on; release builds
        ' always carry on.
        If Not My.Settings.enable_backsight_debug Then Exit Sub
#End If

        MyBase.Draw(g, viewport, viewing_plane, project_uses_base_units)

        ' A missing or empty dictionary leaves only the base drawing.
        If _backsight_points Is Nothing Then Exit Sub
        If _backsight_points.Count = 0 Then Exit Sub

        For Each item In _backsight_points
            If BacksightPointDisplaySettings.DisplayBacksightpPredictionLines Then
                ' Builds a two-point polyline from collar to backsight point, so Points(0) and
                ' Points(1) are its projected ends.
                Dim prediction_line = UUBase.Rendering.WorldCoordinates.Project_To_Screen(New Polyline({item.Key.Collar, item.Value}), viewing_plane, viewport)

                Using linePen As New Pen(Color.Red, 2) With {.DashStyle = Drawing2D.DashStyle.Dash}
                    g.DrawSafeLine(linePen, prediction_line.Points(0), prediction_line.Points(1))
                End Using
            End If

            If BacksightPointDisplaySettings.DisplayBacksightPoints Then
                Dim backsight_point = UUBase.Rendering.WorldCoordinates.Project_To_Screen(item.Value, viewing_plane, viewport)

                Using linePen As New Pen(Color.Red, 2) With {.DashStyle = Drawing2D.DashStyle.Solid}
                    Using markerBrush As New SolidBrush(Color.Red)
                        ' Subtracting 5 from X and Y centres the 10 by 10 circle on the projected
                        ' point.
                        g.FillEllipse(markerBrush, backsight_point.X - 5, backsight_point.Y - 5, 10, 10)
                    End Using
                End Using
            End If
        Next
    End Sub

End Class
