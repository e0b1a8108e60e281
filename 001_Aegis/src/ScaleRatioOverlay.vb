' Draws a one-line scale label in the bottom-right corner of the viewport, whose number is a fixed
' constant divided by the viewport's current scale. Settings are created on first read, so Draw
' always has a font, margins and a Show flag to read.
Imports Aegis.Base
Imports Aegis.Rendering

Public Class ScaleRatioOverlay
    Inherits Rendering.SceneItem

    Public Const PI_SETTINGS As String = "Settings"
    Private _Settings As ScaleOverlaySettings
    Public Property Settings As ScaleOverlaySettings
        Get
            ' Because a default is created on first read, this getter never returns Nothing, even
            ' after Nothing has been assigned.
            If _Settings Is Nothing Then _Settings = New ScaleOverlaySettings
            Return _Settings
        End Get
        Set(value As ScaleOverlaySettings)
            ' Assigning the same instance again raises no change notification.
            If _Settings Is value Then Exit Property
            _Settings = value
            OnPropertyChanged("Settings")
        End Set
    End Property

    Public Overrides Sub Draw(g As Graphics, viewport As UUBase.Rendering.Viewport, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, base_units As Boolean)
        If viewport Is Nothing OrElse Me.Settings Is Nothing OrElse Not Me.Settings.Show Then Exit Sub
        Dim scale_line As String
        ' The quotient is rounded to two decimals; for example, a scale of 2 gives 3937.007874016
        ' / 2 = 1968.503937008, shown as 1968.5.
        scale_line = String.Format("AutoCAD-Style:  1:120 @ {0}", Math.Round(3937.007874016 / viewport.Scale, 2).ToString)
        Dim text_size As SizeF = g.MeasureString(scale_line, Me.Settings.Font)
        ' The text is measured first so that its right and bottom edges sit OffsetFromRight and
        ' OffsetFromBottom pixels inside the display rectangle.
        g.DrawString(scale_line, Me.Settings.Font, Brushes.Black, viewport.DisplayRectangle.Right - text_size.Width - Me.Settings.OffsetFromRight, viewport.DisplayRectangle.Bottom - text_size.Height - Me.Settings.OffsetFromBottom)
    End Sub
End Class
