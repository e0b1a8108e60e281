' Renders charge polylines onto a Graphics surface as a scene item. It takes the
' charge-to-polyline pairs from a ScreenElementChargeLines and the style, colors and width from a
' ChargePolylineDisplaySettings. Draw walks the available pairs and then the unavailable ones.
' Each pair gets its color from the overridable DetermineChargeColor, then goes down the flat or
' shaded path chosen by the settings. The screen element and the settings are both created on
' first read, and the settings' PropertyChanged is wired to invalidate this item so any option
' change forces a redraw.
Imports UUBase.Rendering
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase

Public Class DrawChargePolylinesInRing
    Inherits Rendering.SceneItem

#Region "Polyline Screen Element"
    Public Const PI_CHARGE_POLYLINE_SCREEN_ELEMENT = "ChargePolylinesScreenElement"
    Private _chargePolylinesScreenElement As ScreenElementChargeLines
    Public Property ChargePolylinesScreenElement As ScreenElementChargeLines
        Get
            ' Created on demand, so Draw always finds an element even if none was assigned; this
            ' lazy creation raises no property change.
            If _chargePolylinesScreenElement Is Nothing Then
                _chargePolylinesScreenElement = New ScreenElementChargeLines
            End If

            Return _chargePolylinesScreenElement
        End Get
        Set(value As ScreenElementChargeLines)
            If value Is _chargePolylinesScreenElement Then Return

            _chargePolylinesScreenElement = value
            OnPropertyChanged(PI_CHARGE_POLYLINE_SCREEN_ELEMENT)
        End Set
    End Property
#End Region

#Region "Settings"
    Public Const PI_SETTINGS = "Settings"
    Private _settings As ChargePolylineDisplaySettings

    Public Property Settings As ChargePolylineDisplaySettings
        Get
            If _settings Is Nothing Then
                ' Assigns through the property, not the field, so the default settings get the
                ' ReRender handler attached.
                Me.Settings = New ChargePolylineDisplaySettings
            End If

            Return _settings
        End Get
        Set(value As ChargePolylineDisplaySettings)
            If value Is _settings Then Return

            ' Detaches from the old settings so they can no longer invalidate this item once
            ' replaced.
            If _settings IsNot Nothing Then
                RemoveHandler _settings.PropertyChanged, AddressOf ReRender
            End If

            _settings = value
            If _settings IsNot Nothing Then
                AddHandler _settings.PropertyChanged, AddressOf ReRender
            Else
                ' Clearing the settings invalidates at once, since no handler remains to do it;
                ' the next read of Settings then creates defaults.
                OnSceneItemInvalidated()
            End If

            OnPropertyChanged(PI_SETTINGS)
        End Set
    End Property
#End Region

    Public Overrides Sub Draw(g As Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)
        If Security.VerifySystem() = False Then
            If g Is Nothing Then Exit Sub
            If viewport Is Nothing OrElse ChargePolylinesScreenElement Is Nothing Then Exit Sub

            For Each cpl In ChargePolylinesScreenElement.ChargePolylines
                DrawChargePolylineInGraphicsProvider(g, cpl, viewport)
            Next

            ' Unavailable polylines are drawn after the available ones, so they paint over them
            ' where they overlap.
            For Each cpl In ChargePolylinesScreenElement.UnavailableChargePolylines
                DrawChargePolylineInGraphicsProvider(g, cpl, viewport)
            Next
        End If
    End Sub

    Private Sub DrawChargePolylineInGraphicsProvider(g As Graphics, c_p As KeyValuePair(Of Charge, PolylineF), vp As Viewport)
        Dim chg = c_p.Key
        Dim segments = c_p.Value.Segments
        ' A polyline with no segments is skipped before any color lookup.
        If segments?.Count = 0 Then Exit Sub

        Dim col As Color = DetermineChargeColor(chg)

        Dim poly As New PolylineF(segments, Nothing)
        If Settings.ColoringStyle = ChargePolylineDisplaySettings.ColoringType.Shaded Then
            DrawChargePolylineShaded(g, poly, col)
        Else
            DrawChargePolylineFlat(g, poly, col)
        End If
    End Sub

    Private Sub DrawChargePolylineFlat(g As Graphics, poly As PolylineF, col As Color)
        ' The same color fills both color arguments, giving a single-color line.
        BasicObjectDrawer.DrawPolyline(g, poly, Settings.ChargeDrawingWidth, col, col, False)
    End Sub

    Private Sub DrawChargePolylineShaded(g As Graphics, poly As PolylineF, col As Color)
        ' ControlPaint.Dark with 0.1 gives a slightly darker shade, and FromArgb reapplies the
        ' original alpha to it; the darker shade goes first and the base color second.
        Dim darkcol = Color.FromArgb(col.A, ControlPaint.Dark(col, 0.1F))

        BasicObjectDrawer.DrawPolyline(g, poly, Settings.ChargeDrawingWidth, darkcol, col, False)
    End Sub

    ''' <summary>
    ''' By default a charge is drawn in its explosive's color; subclasses replace this rule.
    ''' </summary>
    Protected Overridable Function DetermineChargeColor(c As Charge) As Color
        Return c.Explosive.Color
    End Function

    ''' <summary>
    ''' Has no parameters but still serves as the PropertyChanged handler through Visual Basic's
    ''' relaxed delegate conversion, which drops the sender and arguments.
    ''' </summary>
    Private Sub ReRender()
        OnSceneItemInvalidated()
    End Sub
End Class
