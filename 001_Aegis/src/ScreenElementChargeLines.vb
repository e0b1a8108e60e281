Imports Aegis.Rendering
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

''' <summary>
''' Where the charges of the active ring (its holes' and its slot's) are drawn on the screen: each
''' charge's polyline projected through the viewing plane and viewport. Recalculated when the plane,
''' the viewport or the ring changes. Charges drawn as unavailable are kept apart, by derived elements.
''' </summary>
Public Class ScreenElementChargeLines
    Inherits ScreenPositionObject

    Private _activeRing As RingEntity
    Private _ringChanged As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Compared by reference, so assigning the same ring again marks nothing changed.</summary>
    Public Property ActiveRing As RingEntity
        Get
            Return _activeRing
        End Get
        Set(value As RingEntity)
            If _activeRing Is value Then Exit Property
            _activeRing = value
            _ringChanged = True
        End Set
    End Property

    ''' <summary>Values can be Nothing for charges whose polyline projects to fewer than two points.</summary>
    Private _chargePolylines As Dictionary(Of Charge, PolylineF)
    Public Property ChargePolylines As Dictionary(Of Charge, PolylineF)
        Get
            If _chargePolylines Is Nothing Then _chargePolylines = New Dictionary(Of Charge, PolylineF)
            Return _chargePolylines
        End Get
        Protected Set(value As Dictionary(Of Charge, PolylineF))
            _chargePolylines = value
            OnPropertyChanged(NameOf(ChargePolylines))
        End Set
    End Property
    Public Const PI_CHARGE_POLYLINES As String = NameOf(ChargePolylines)

    Private _unavailableChargePolylines As Dictionary(Of Charge, PolylineF)
    Public Property UnavailableChargePolylines As Dictionary(Of Charge, PolylineF)
        Get
            If _unavailableChargePolylines Is Nothing Then _unavailableChargePolylines = New Dictionary(Of Charge, PolylineF)
            Return _unavailableChargePolylines
        End Get
        Protected Set(value As Dictionary(Of Charge, PolylineF))
            _unavailableChargePolylines = value
            OnPropertyChanged(NameOf(UnavailableChargePolylines))
        End Set
    End Property

    Protected Overrides Function NeedRecalculating(viewport As Viewport, plane As CoordinatePlane3) As Boolean
        Dim ringChanged = _ringChanged
        ' The flag is read before being cleared, so a ring change triggers exactly one recalculation.
        _ringChanged = False
        Return _chargePolylines Is Nothing OrElse ringChanged OrElse isPlaneChanged(plane) OrElse isViewportChanged(viewport)
    End Function

    Protected Overrides Sub UpdateScreenPosition()
        If _activeRing Is Nothing OrElse _plane Is Nothing OrElse _viewport Is Nothing Then
            ChargePolylines.Clear()
            UnavailableChargePolylines.Clear()
            Return
        End If
        ChargePolylines = GetChargeScreenPositions()
        UnavailableChargePolylines.Clear()
    End Sub

    ''' <summary>The active ring's charges projected on the cached plane and viewport, in a new dictionary.</summary>
    Protected Function GetChargeScreenPositions() As Dictionary(Of Charge, PolylineF)
        Dim polylines As New Dictionary(Of Charge, PolylineF)
        If _activeRing Is Nothing OrElse _plane Is Nothing OrElse _viewport Is Nothing Then Return polylines
        For Each currentHole As Hole In _activeRing.GetHoles()
            For Each currentCharge As Charge In currentHole.Charges
                If Not polylines.ContainsKey(currentCharge) Then
                    polylines.Add(currentCharge, getChargePolyline(currentCharge, _plane, _viewport))
                End If
            Next
        Next
        Return polylines
    End Function

    Private Function getChargePolyline(sourceCharge As Charge, plane As CoordinatePlane3, targetViewport As Viewport) As PolylineF
        Dim line As Polyline = sourceCharge.chargePolyline
        If line Is Nothing Then Return Nothing
        Dim points As New List(Of PointF)
        For Each iPoint As Point3 In line.Points
            points.Add(WorldCoordinates.Project_To_Screen(iPoint, plane, targetViewport))
        Next
        ' Zero or one projected point cannot form a line.
        If points.Count <= 1 Then Return Nothing
        Return New PolylineF(points, sourceCharge)
    End Function

End Class
