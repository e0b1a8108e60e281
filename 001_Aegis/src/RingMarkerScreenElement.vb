' Builds a short marker segment for each ring of a ring set along the line where the ring's plane
' crosses the current drawing plane, in both world and screen coordinates. UpdateScreenPosition
' rebuilds three ring-keyed dictionaries, NeedRecalculating asks for a rebuild whenever any of
' them is Nothing, and CleanScreenCoordinates sets them to Nothing to force that. Marker length is
' either a fixed width from the settings class or derived from hole positions held by the holes
' element. The settings class raises PropertyChanged only on real value changes, and the element
' listens to it so it can drop its cached geometry.
Imports System.ComponentModel
Imports System.Drawing
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering
Imports Aegis.Rendering

Public Class RingMarkerScreenElement
    Inherits ScreenPositionObject
    Private _settings As RingMarkerScreenElementSettings
    Public Const PI_SETTINGS As String = "Settings"

    ''' <summary>
    ''' The getter creates and subscribes a default settings object on first use, so it never
    ''' returns Nothing. The setter moves the PropertyChanged subscription to the new object, so
    ''' only the current settings can invalidate the caches.
    ''' </summary>
    Public Property Settings As RingMarkerScreenElementSettings
        Get
            If _settings Is Nothing Then
                _settings = New RingMarkerScreenElementSettings
                AddHandler _settings.PropertyChanged, AddressOf OnSettingChanged
            End If

            Return _settings
        End Get
        Set(value As RingMarkerScreenElementSettings)
            If Not value Is _settings Then
                If Not _settings Is Nothing Then RemoveHandler _settings.PropertyChanged, AddressOf OnSettingChanged
                _settings = value
                If Not _settings Is Nothing Then AddHandler _settings.PropertyChanged, AddressOf OnSettingChanged

                OnPropertyChanged(PI_SETTINGS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also handles changes raised by the holes element. Setting the caches to Nothing makes the
    ''' next NeedRecalculating return True.
    ''' </summary>
    Private Sub OnSettingChanged(sender As Object, e As EventArgs)
        CleanScreenCoordinates()
        OnPropertyChanged(PI_SETTINGS)
    End Sub

    Private _ringset As RingSet
    Public Property Ringset As RingSet
        Get
            Return _ringset
        End Get
        Set(value As RingSet)
            ' The caches are dropped only when a different ring set reference is assigned.
            ' Reassigning the same instance keeps the current geometry.
            If Not value Is _ringset Then
                CleanScreenCoordinates()
                _ringset = value
            End If
        End Set
    End Property

    Private _HolesScreenElement As HolesScreenElement

    Public Property RingsetHolesScreenElement As HolesScreenElement
        Get
            ' A holes element created lazily here is not subscribed. Only one assigned through the
            ' setter forwards its PropertyChanged to OnSettingChanged.
            If _HolesScreenElement Is Nothing Then _HolesScreenElement = New HolesScreenElement
            Return _HolesScreenElement
        End Get
        Set(ByVal value As HolesScreenElement)
            If _HolesScreenElement IsNot Nothing Then
                RemoveHandler _HolesScreenElement.PropertyChanged, AddressOf OnSettingChanged
            End If
            _HolesScreenElement = value
            If _HolesScreenElement IsNot Nothing Then
                AddHandler _HolesScreenElement.PropertyChanged, AddressOf OnSettingChanged
            End If
        End Set
    End Property

    Private _ringLines As Dictionary(Of RingEntity, LineSegmentF)
    ''' <summary>
    ''' Reading this property while the cache is cleared returns a new empty dictionary. A rebuild
    ''' is still triggered, because _ringLinie stays Nothing.
    ''' </summary>
    Public ReadOnly Property RingLines As Dictionary(Of RingEntity, LineSegmentF)
        Get
            If _ringLines Is Nothing Then
                _ringLines = New Dictionary(Of RingEntity, LineSegmentF)
            End If

            Return _ringLines
        End Get
    End Property

    Private _RingLinesWorld As Dictionary(Of RingEntity, LineSegment)
    Public ReadOnly Property RingLinesWorld As Dictionary(Of RingEntity, LineSegment)
        Get
            If _RingLinesWorld Is Nothing Then
                _RingLinesWorld = New Dictionary(Of RingEntity, LineSegment)
            End If

            Return _RingLinesWorld
        End Get
    End Property

    ''' <summary>
    ''' Holds the full intersection line per ring, which can be Nothing. It serves as the third
    ''' cache-presence check in NeedRecalculating.
    ''' </summary>
    Private _ringLinie As Dictionary(Of RingEntity, Line)

    ''' <summary>
    ''' Returns True if any cache is missing or the plane changed; otherwise it returns the
    ''' viewport-change result.
    ''' </summary>
    Protected Overrides Function NeedRecalculating(ByVal viewport As UUBase.Rendering.Viewport, ByVal plane As CoordinatePlane3) As Boolean
        Dim vPlanChanged As Boolean = isPlaneChanged(plane)
        Dim vRet As Boolean = isViewportChanged(viewport)

        If _ringLines Is Nothing OrElse _ringLinie Is Nothing OrElse _RingLinesWorld Is Nothing OrElse vPlanChanged Then Return True

        Return vRet
    End Function

    ''' <summary>
    ''' Each rebuild starts from fresh dictionaries, so the Add calls below cannot hit keys left
    ''' over from an earlier pass.
    ''' </summary>
    Protected Overrides Sub UpdateScreenPosition()
        _ringLines = New Dictionary(Of RingEntity, LineSegmentF)
        _ringLinie = New Dictionary(Of RingEntity, Line) 'RingMarker Line on PlaneX
        _RingLinesWorld = New Dictionary(Of RingEntity, LineSegment) 'Ringmarker in Worldcordinates

        If Not _ringset Is Nothing Then
            For Each ring As RingEntity In _ringset.RingEntities
                ' Rings without ring geometry get no entry in any dictionary.
                If ring.Ring Is Nothing Then Continue For

                Dim vRingLine As Line = Intersections.LineIntersectionBetweenPlanes(ring.Ring.plane, _plane)
                _ringLinie.Add(ring, vRingLine)

                ' The relative-hole path is taken only when the hole mode is RelativeHoles and the
                ' length type is Auto. Every other combination measures along the line in
                ' addWorldRingLine.
                If RingsetHolesScreenElement.Settings.HolePositionMode <> HolesPositioningSettings.PositioningType.RelativeHoles OrElse Me.Settings.HowToCalculateRingMarker <> RingMarkerScreenElementSettings.RingMarkerLengthType.Auto Then
                    addWorldRingLine(ring, vRingLine)
                Else
                    Dim vSegment As LineSegment = RingsetHolesScreenElement.RelativeHoleScreenPosition.ObtainRingLineSegment(ring, _plane, vRingLine, RingsetHolesScreenElement.Settings)
                    ' The fallback is a segment of length 2 centred on the reference point's
                    ' projection; a projection of 5 gives parameters 4 to 6. A ring whose plane
                    ' line is Nothing is skipped here, yet it keeps its _ringLinie entry.
                    If vSegment Is Nothing Then
                        If vRingLine Is Nothing Then Continue For
                        Dim vCenter As Double = vRingLine.getProjectionComponentOf(ring.ReferencePoint)
                        vSegment = New LineSegment(vRingLine.getPointAt(vCenter - 1.0), vRingLine.getPointAt(vCenter + 1.0))
                    End If
                    _RingLinesWorld.Add(ring, vSegment)

                    Dim vLineUp As System.Drawing.PointF = WorldCoordinates.Project_To_Screen(vSegment.Point, _plane, _viewport)
                    Dim vLineDown As System.Drawing.PointF = WorldCoordinates.Project_To_Screen(vSegment.SecondPoint, _plane, _viewport)
                    _ringLines.Add(ring, New LineSegmentF(vLineUp, vLineDown))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works in parameters along ringLine. It starts at the projection of the reference point and
    ''' widens the range to the projection of each hole center listed in HoleCenters. Holes without
    ''' a screen entry are ignored.
    ''' </summary>
    Private Sub addWorldRingLine(ByVal ring As RingEntity, ByVal ringLine As Line)
        Dim min As Double = Double.PositiveInfinity
        Dim max As Double = Double.NegativeInfinity
        If ringLine IsNot Nothing Then
            min = ringLine.getProjectionComponentOf(ring.ReferencePoint)
            max = min
        End If

        For Each ringHole In ring.Ring.Holes
            If ringLine IsNot Nothing Then
                If Me.Settings.HowToCalculateRingMarker = RingMarkerScreenElementSettings.RingMarkerLengthType.Auto Then
                    Dim p As Double
                    Dim sp As ScreenHole = If(RingsetHolesScreenElement.HoleCenters.ContainsKey(ringHole), RingsetHolesScreenElement.HoleCenters(ringHole), Nothing)
                    If sp IsNot Nothing Then
                        p = ringLine.getProjectionComponentOf(sp.WorldPoint)

                        min = Math.Min(min, p)
                        max = Math.Max(max, p)
                    End If
                End If
            End If
        Next
        ' In Auto mode a span under 1 is widened to 2 around its middle. For example, a reference
        ' at 3 with holes at 3.2 and 3.5 gives 3 to 3.5, which becomes 2.25 to 4.25.
        If Me.Settings.HowToCalculateRingMarker = RingMarkerScreenElementSettings.RingMarkerLengthType.Auto Then
            If max - min < 1 Then
                Dim mid As Double = 0.5 * (min + max)
                max = mid + 1.0
                min = mid - 1.0
            End If
        Else '  not auto
            ' In Fixed mode the loop leaves min equal to max, so the marker is centred on the
            ' reference point. A width of 4 around 3 gives 1 to 5.
            Dim center As Double = 0.5 * (min + max)
            Dim halfWidth As Double = Me.Settings.FixedRingMarkerWidth / 2.0
            max = center + halfWidth
            min = center - halfWidth
        End If

        ' A Nothing line leaves min and max at the infinities, so the method returns here without
        ' adding entries.
        If ringLine Is Nothing Then Return

        ' the world points
        Dim min_p As Point3 = ringLine.getPointAt(min)
        Dim max_p As Point3 = ringLine.getPointAt(max)

        ' The segment always runs from the lower parameter to the higher one, and the screen
        ' segment keeps that order.
        Dim worldLine As New LineSegment(min_p, max_p)
        RingLinesWorld.Add(ring, worldLine)

        ' the screen points
        Dim p1 As System.Drawing.PointF = WorldCoordinates.Project_To_Screen(min_p, _plane, _viewport)
        Dim p2 As System.Drawing.PointF = WorldCoordinates.Project_To_Screen(max_p, _plane, _viewport)
        RingLines.Add(ring, New LineSegmentF(p1, p2))
    End Sub

    ''' <summary>
    ''' Lets NeedRecalculating detect stale geometry by checking for Nothing rather than tracking a
    ''' separate flag.
    ''' </summary>
    Private Sub CleanScreenCoordinates()
        _ringLines = Nothing
        _ringLinie = Nothing
        _RingLinesWorld = Nothing
    End Sub

End Class

''' <summary>
''' Holds the marker length mode and the fixed width, and reports changes to bound listeners.
''' </summary>
Public Class RingMarkerScreenElementSettings
    Implements IBindableObject

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum RingMarkerLengthType
        <LocalizableDescription("str_Fixed")> Fixed = 0
        <LocalizableDescription("str_Auto")> Auto = 1
    End Enum

    Private _RingMarkerLength As RingMarkerLengthType
    ''' <summary>
    ''' Each constant matches its property name, so listeners can compare PropertyName against it.
    ''' </summary>
    Public Const PI_HOW_TO_CALC_RING_MARKER = "HowToCalculateRingMarker"
    Public Property HowToCalculateRingMarker As RingMarkerLengthType
        Get
            Return _RingMarkerLength
        End Get
        Set(value As RingMarkerLengthType)
            If Not _RingMarkerLength = value Then
                _RingMarkerLength = value
                OnPropertyChanged(PI_HOW_TO_CALC_RING_MARKER)
            End If
        End Set
    End Property

    Private _fixedRingMarkerLength As Double
    Public Const PI_FIXED_RING_MARKER_LENGTH = "FixedRingMarkerWidth"
    Public Property FixedRingMarkerWidth As Double
        Get
            Return _fixedRingMarkerLength
        End Get
        Set(value As Double)
            ' Differences of 0.00001 or less count as equal, so they neither update the value nor
            ' raise PropertyChanged.
            If Not UUBase.Common.Math.DoubleHelper.DoubleEquals(value, _fixedRingMarkerLength, 0.00001) Then
                _fixedRingMarkerLength = value
                OnPropertyChanged(PI_FIXED_RING_MARKER_LENGTH)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns a new object with the same two values. Handlers attached to this instance are not
    ''' carried over.
    ''' </summary>
    Public Function Clone() As RingMarkerScreenElementSettings
        Return New RingMarkerScreenElementSettings With {
             .FixedRingMarkerWidth = FixedRingMarkerWidth,
             .HowToCalculateRingMarker = Me.HowToCalculateRingMarker
         }
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Copies through the setters, so only values that really differ raise PropertyChanged. An item
    ''' of another type is ignored.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim source As RingMarkerScreenElementSettings = TryCast(item, RingMarkerScreenElementSettings)
        If Not source Is Nothing Then
            Me.FixedRingMarkerWidth = source.FixedRingMarkerWidth
            Me.HowToCalculateRingMarker = source.HowToCalculateRingMarker
        End If
    End Sub
End Class
