Imports System.ComponentModel
Imports System.Drawing
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The plan view of the timing manager: a horizontal plane cut through the active ring set at an
''' elevation, turned so that the screen's up direction points along an azimuth. The elevation
''' follows the ring set's reference line, its middle, or a value entered; the azimuth puts the
''' reference line upright or across the screen, or follows a value entered.
''' </summary>
Public Class TimingViewController
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

    Private Enum ElevationMode
        ReferenceLine
        Middle
        Custom
    End Enum

    Private Enum AzimuthMode
        Vertical
        Horizontal
        Custom
    End Enum

    Private _elevationMode As ElevationMode = ElevationMode.ReferenceLine
    Private _azimuthMode As AzimuthMode = AzimuthMode.Vertical
    Private _elevation As Double
    Private _azimuthRotation As Double = Double.NaN

    Public Property GlobalSettings As GlobalSettings

    Private _interactionObject As Timing.TimingManagerInteractionObject
    Public Property InteractionObject As Timing.TimingManagerInteractionObject
        Get
            Return _interactionObject
        End Get
        Set(value As Timing.TimingManagerInteractionObject)
            If value Is _interactionObject Then Return
            If _interactionObject IsNot Nothing Then RemoveHandler _interactionObject.ActiveRingSetChanged, AddressOf OnActiveRingSetChanged
            _interactionObject = value
            If _interactionObject IsNot Nothing Then AddHandler _interactionObject.ActiveRingSetChanged, AddressOf OnActiveRingSetChanged
            OnPropertyChanged(NameOf(Ringsets))
            OnActiveRingSetChanged(Me)
        End Set
    End Property

    ''' <summary>The ring sets of the scenario the timing manager works on.</summary>
    Public ReadOnly Property Ringsets As List(Of RingSet)
        Get
            If _interactionObject Is Nothing OrElse _interactionObject.ActiveScenario Is Nothing Then Return New List(Of RingSet)
            Return _interactionObject.ActiveScenario.RingSets.ToList()
        End Get
    End Property

    ''' <summary>The ring set shown: the interaction object's active ring set.</summary>
    Public Property SelectedRingset As RingSet
        Get
            Return If(_interactionObject Is Nothing, Nothing, _interactionObject.ActiveRingSet)
        End Get
        Set(value As RingSet)
            If _interactionObject Is Nothing OrElse value Is _interactionObject.ActiveRingSet Then Return
            _interactionObject.ActiveRingSet = value
        End Set
    End Property

    Private Sub OnActiveRingSetChanged(sender As Object)
        UpdateElevation()
        UpdateAzimuth()
        OnPropertyChanged(NameOf(SelectedRingset))
        OnViewChanged()
    End Sub

#Region "Elevation"

    ''' <summary>The height of the plane the ring set is cut by (base units).</summary>
    Public Property Elevation As Double
        Get
            Return _elevation
        End Get
        Set(value As Double)
            _elevationMode = ElevationMode.Custom
            _elevation = value
            OnViewChanged()
        End Set
    End Property

    Public ReadOnly Property ElevationToReferenceLine As Boolean
        Get
            Return _elevationMode = ElevationMode.ReferenceLine
        End Get
    End Property

    Public ReadOnly Property ElevationToMiddleOfRingset As Boolean
        Get
            Return _elevationMode = ElevationMode.Middle
        End Get
    End Property

    Public Sub SetElevationToReferenceLine()
        _elevationMode = ElevationMode.ReferenceLine
        UpdateElevation()
        OnViewChanged()
    End Sub

    Public Sub SetElevationToMiddleOfRingset()
        _elevationMode = ElevationMode.Middle
        UpdateElevation()
        OnViewChanged()
    End Sub

    ''' <summary>Where the elevation stands between the lowest and highest point of the ring set's holes, in percent.</summary>
    Public Property SlicePlaneOffsetPercentage As Integer
        Get
            Dim range = GetElevationRange()
            If range Is Nothing OrElse range.Item2 - range.Item1 <= 0 Then Return 50
            Return CInt(System.Math.Max(0, System.Math.Min(100, System.Math.Round((_elevation - range.Item1) / (range.Item2 - range.Item1) * 100))))
        End Get
        Set(value As Integer)
            Dim range = GetElevationRange()
            If range Is Nothing Then Return
            Elevation = range.Item1 + (range.Item2 - range.Item1) * System.Math.Max(0, System.Math.Min(100, value)) / 100.0
        End Set
    End Property

    Public ReadOnly Property SlicePlaneOffsetText As String
        Get
            Return String.Format("{0} %", SlicePlaneOffsetPercentage)
        End Get
    End Property

    Private Sub UpdateElevation()
        Select Case _elevationMode
            Case ElevationMode.ReferenceLine
                Dim rs = SelectedRingset
                If rs IsNot Nothing AndAlso rs.ReferenceLine IsNot Nothing AndAlso rs.ReferenceLine.Points.Count > 0 Then
                    _elevation = rs.ReferenceLine.Points.Average(Function(p) p.Z)
                Else
                    _elevationMode = ElevationMode.Middle
                    UpdateElevation()
                End If
            Case ElevationMode.Middle
                Dim range = GetElevationRange()
                If range IsNot Nothing Then _elevation = (range.Item1 + range.Item2) / 2
        End Select
    End Sub

    ''' <summary>The lowest and highest height of the collars and toes of the ring set's holes; Nothing without holes.</summary>
    Private Function GetElevationRange() As Tuple(Of Double, Double)
        Dim points = GetHolePoints()
        If points.Count = 0 Then Return Nothing
        Return Tuple.Create(points.Min(Function(p) p.Z), points.Max(Function(p) p.Z))
    End Function

    Private Function GetHolePoints() As List(Of Point3)
        Dim points As New List(Of Point3)
        Dim rs = SelectedRingset
        If rs Is Nothing Then Return points
        For Each re As RingEntity In rs.RingEntities
            If re.Ring Is Nothing Then Continue For
            For Each h As Hole In re.Ring.Holes
                If h.Collar IsNot Nothing Then points.Add(h.Collar)
                If h.Toe IsNot Nothing Then points.Add(h.Toe)
            Next
        Next
        Return points
    End Function

#End Region

#Region "Azimuth"

    ''' <summary>
    ''' The azimuth (degrees clockwise from north) the screen's up direction points along when
    ''' entered; NaN while the view follows the reference line.
    ''' </summary>
    Public Property AzimuthRotation As Double
        Get
            Return If(_azimuthMode = AzimuthMode.Custom, _azimuthRotation, Double.NaN)
        End Get
        Set(value As Double)
            _azimuthMode = AzimuthMode.Custom
            _azimuthRotation = value
            OnViewChanged()
        End Set
    End Property

    Public ReadOnly Property AzimuthVertical As Boolean
        Get
            Return _azimuthMode = AzimuthMode.Vertical
        End Get
    End Property

    Public ReadOnly Property AzimuthHorizontal As Boolean
        Get
            Return _azimuthMode = AzimuthMode.Horizontal
        End Get
    End Property

    ''' <summary>The reference line runs up the screen.</summary>
    Public Sub SetAzimuthVertical()
        _azimuthMode = AzimuthMode.Vertical
        UpdateAzimuth()
        OnViewChanged()
    End Sub

    ''' <summary>The reference line runs across the screen.</summary>
    Public Sub SetAzimuthHorizontal()
        _azimuthMode = AzimuthMode.Horizontal
        UpdateAzimuth()
        OnViewChanged()
    End Sub

    Private _screenUpAzimuth As Double

    Private Sub UpdateAzimuth()
        Dim lineAzimuth As Double = 0
        Dim rs = SelectedRingset
        If rs IsNot Nothing AndAlso rs.ReferenceLine IsNot Nothing AndAlso rs.ReferenceLine.Points.Count > 1 Then
            Dim a = rs.ReferenceLine.FirstPoint, b = rs.ReferenceLine.LastPoint
            If a.X <> b.X OrElse a.Y <> b.Y Then lineAzimuth = System.Math.Atan2(b.X - a.X, b.Y - a.Y) * 180 / System.Math.PI
        End If
        Select Case _azimuthMode
            Case AzimuthMode.Vertical
                _screenUpAzimuth = lineAzimuth
            Case AzimuthMode.Horizontal
                _screenUpAzimuth = lineAzimuth - 90
            Case AzimuthMode.Custom
                _screenUpAzimuth = _azimuthRotation
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' The plane the view draws on: horizontal, at the elevation, through the middle of the ring
    ''' set, its v axis (screen up) along the azimuth and its u axis 90° clockwise from it.
    ''' </summary>
    Public ReadOnly Property ViewingPlane As CoordinatePlane3
        Get
            If _azimuthMode = AzimuthMode.Custom Then _screenUpAzimuth = _azimuthRotation
            Dim a = _screenUpAzimuth * System.Math.PI / 180
            Dim v As New Vector3(System.Math.Sin(a), System.Math.Cos(a), 0)
            Dim u As New Vector3(System.Math.Cos(a), -System.Math.Sin(a), 0)
            Return New CoordinatePlane3(GetRingsetCenter(), u, v)
        End Get
    End Property

    ''' <summary>Where the middle of the ring set lies on the viewing plane.</summary>
    Public Function GetRingsetCenterOnViewingPlane() As PointF
        Return ViewingPlane.World3d_To_Local2d(GetRingsetCenter())
    End Function

    Private Function GetRingsetCenter() As Point3
        Dim points = GetHolePoints()
        If points.Count = 0 Then Return New Point3(0, 0, _elevation)
        Return New Point3((points.Min(Function(p) p.X) + points.Max(Function(p) p.X)) / 2,
                          (points.Min(Function(p) p.Y) + points.Max(Function(p) p.Y)) / 2,
                          _elevation)
    End Function

    Private Sub OnViewChanged()
        OnPropertyChanged(NameOf(Elevation))
        OnPropertyChanged(NameOf(ElevationToReferenceLine))
        OnPropertyChanged(NameOf(ElevationToMiddleOfRingset))
        OnPropertyChanged(NameOf(SlicePlaneOffsetPercentage))
        OnPropertyChanged(NameOf(SlicePlaneOffsetText))
        OnPropertyChanged(NameOf(AzimuthRotation))
        OnPropertyChanged(NameOf(AzimuthVertical))
        OnPropertyChanged(NameOf(AzimuthHorizontal))
        OnPropertyChanged(NameOf(ViewingPlane))
    End Sub

End Class
