' Draws a small compass arrow over the view of a 3D scene, showing which way north points on
' screen. Draw projects the world origin and a point one unit north into screen space and
' normalizes the difference into an on-screen north direction. It then anchors the compass near an
' edge or corner of the viewport chosen by the settings. It draws an arrowed line along that
' direction and a short crossbar across it.
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports System.Drawing
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Public Class CompassOverlay
    Inherits Rendering.SceneItem

#Region "Constants"

    Public Const PI_SETTINGS As String = "Settings"

#End Region

#Region "Fields"

    Private m_settings As CompassOverlaySettings

#End Region

#Region "Properties"

    ''' <summary>
    ''' The setter raises the change notification only when a different settings object is assigned,
    ''' and the getter creates default settings on first read.
    ''' </summary>
    Public Property Settings As CompassOverlaySettings
        Set(value As CompassOverlaySettings)
            If value Is m_settings Then Return
            m_settings = value
            OnPropertyChanged(PI_SETTINGS)
        End Set
        Get
            If m_settings Is Nothing Then m_settings = New CompassOverlaySettings()
            Return m_settings
        End Get
    End Property

#End Region

#Region "Methods"

    Public Overrides Sub Draw(g As Graphics, viewport As UUBase.Rendering.Viewport, plane As CoordinatePlane3, base_units As Boolean)
        If viewport Is Nothing OrElse g Is Nothing OrElse Settings Is Nothing OrElse Not Settings.Show Then Exit Sub

        Dim li_origin As Point3 = Point3.Origin
        ' Only the direction of the projected step matters, not its length, because it is
        ' normalized below.
        Dim li_target As Point3 = Point3.Origin + Vector3.North
        Dim lp_origin As PointF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(li_origin, plane, viewport)
        Dim lv_dir As VectorF = VectorF.FromDifferenceOf(WorldCoordinates.Project_To_Screen(li_target, plane, viewport), lp_origin)
        Dim lv_normal As VectorF = lv_dir.Norm

        Dim lr_rec As RectangleF = viewport.DisplayRectangle
        Dim lp_center As PointF
        Select Case Settings.Location
            Case CompassOverlaySettings.CompassLocation.BottomLeft
                ' The offset of 4 + Scale * 12 keeps the 12 * Scale arrow inside a 4-pixel margin;
                ' for example, Scale 2 with X = 0 and Bottom = 300 gives a center of (28, 276).
                lp_center = New PointF(lr_rec.X + 4 + Settings.Scale * 12, lr_rec.Bottom - 4 - Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.BottomCenter
                lp_center = New PointF(lr_rec.X + lr_rec.Width / 2, lr_rec.Bottom - 4 - Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.BottomRight
                lp_center = New PointF(lr_rec.X + lr_rec.Width - 4 - Settings.Scale * 12, lr_rec.Bottom - 4 - Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.TopLeft
                lp_center = New PointF(lr_rec.X + 4 + Settings.Scale * 12, lr_rec.Top + 4 + Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.TopCenter
                lp_center = New PointF(lr_rec.X + lr_rec.Width / 2, lr_rec.Top + 4 + Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.TopRight
                lp_center = New PointF(lr_rec.X + lr_rec.Width - 4 - Settings.Scale * 12, lr_rec.Top + 4 + Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.LeftCenter
                ' The same offset is subtracted from the vertical middle, so the center sits above
                ' it; for example, Top 0, Height 300 and Scale 1 give 150 - 16 = 134.
                lp_center = New PointF(lr_rec.X + 4 + Settings.Scale * 12, lr_rec.Top + lr_rec.Height / 2 - 4 - Settings.Scale * 12)
            Case CompassOverlaySettings.CompassLocation.RightCenter
                lp_center = New PointF(lr_rec.X + lr_rec.Width - 4 - Settings.Scale * 12, lr_rec.Top + lr_rec.Height / 2 - 4 - Settings.Scale * 12)
            ' Any other location value falls back to the bottom-left placement.
            Case Else
                lp_center = New PointF(lr_rec.X + 4 + Settings.Scale * 12, lr_rec.Bottom - 4 - Settings.Scale * 12)
        End Select
        Using lp_n As New Pen(Settings.Color, Settings.Scale * 2)
            lp_n.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(3, 3, True)
            ' The arrow runs from 8 * Scale behind the center to 12 * Scale ahead of it, with the
            ' filled arrowhead at the north end.
            g.DrawSafeLine(lp_n, lp_center - (Settings.Scale * 8) * lv_normal, lp_center + (Settings.Scale * 12) * lv_normal)
        End Using
        Using lp_n2 As New Pen(Settings.Color, Settings.Scale * 2)
            ' A crossbar 8 * Scale long, perpendicular to north and centered on the anchor, marks
            ' the compass center.
            g.DrawSafeLine(lp_n2, lp_center - Settings.Scale * 4 * lv_normal.Perp, lp_center + Settings.Scale * 4 * lv_normal.Perp)
        End Using

    End Sub


#End Region
End Class
