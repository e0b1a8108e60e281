' Draws each hole's Id as a label near the end of its screen polyline, using the font and color
' from Settings. Both the settings and the hole polyline element are created lazily. Nothing is
' drawn when there is no active ring or Show is false.
#Region " Imports "

Imports System.Diagnostics.Contracts
Imports System.Drawing
Imports System.Windows.Forms
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

#End Region

Public Class RingHoleNamesLayer
    Inherits Rendering.SceneItem

#Region " Settings "

    Private _settings As RingHoleNameDisplaySettings
    Public Const PI_SETTINGS As String = "Settings"
    Public Property Settings() As RingHoleNameDisplaySettings
        Get
            If Me._settings Is Nothing Then
                Me._settings = New RingHoleNameDisplaySettings
            End If
            Return Me._settings
        End Get
        Set(ByVal value As RingHoleNameDisplaySettings)
            ' Assigning the same instance raises no PropertyChanged.
            If value Is Me._settings Then Return
            Me._settings = value
            OnPropertyChanged(PI_SETTINGS)
        End Set
    End Property
#End Region

    Private _hole_polylines As ScreenElementHoleLines
    Public Const PI_HOLE_POLYLINES_SCREEN_ELEMENT As String = "HolePolylinesScreenElement"
    Public Property HolePolylinesScreenElement() As ScreenElementHoleLines
        Get
            If Me._hole_polylines Is Nothing Then Me._hole_polylines = New ScreenElementHoleLines
            Return Me._hole_polylines
        End Get
        Set(ByVal value As ScreenElementHoleLines)
            If value Is Me._hole_polylines Then Return
            Me._hole_polylines = value
            OnPropertyChanged(PI_HOLE_POLYLINES_SCREEN_ELEMENT)
        End Set
    End Property

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal viewport As UUBase.Rendering.Viewport, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal base_units As Boolean)
        If g Is Nothing OrElse viewport Is Nothing OrElse Me.HolePolylinesScreenElement Is Nothing Then Return
        ' This reads the field, not the property, so labels appear only once Settings has been
        ' read or assigned.
        If Me.HolePolylinesScreenElement.ActiveRing Is Nothing OrElse Me._settings Is Nothing OrElse Not Me._settings.Show Then Return

        For Each _kvp As KeyValuePair(Of UUBase.Common.Core.Hole, PolylineF) In Me.HolePolylinesScreenElement.HolePolylines
            Dim _polyline As PolylineF = _kvp.Value
            Dim _hole As UUBase.Common.Core.Hole = _kvp.Key
            Dim _font As Font = Me._settings.TextStyle.TextFont
            ' A new brush is made for each hole and disposed after its label is drawn.
            Dim _brush As New SolidBrush(Me._settings.TextStyle.TextColor)
            Dim _text_size As SizeF = g.MeasureString(_hole.Id, _font)
            ' The distance passed is the polyline length plus the label width. For a length of 40
            ' and a width of 12, the point is taken at 52.
            Dim _text_position As PointF = _polyline.getProjectionPoint(_polyline.Length + _text_size.Width)

            ' Offsetting by half the width and half the height centers the text on that point.
            g.DrawString(_hole.Id, _font, _brush, New PointF(_text_position.X - _text_size.Width / 2,
                                                             _text_position.Y - _text_size.Height / 2))
            _brush.Dispose()
        Next
    End Sub
End Class
