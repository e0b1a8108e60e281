Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The plan view of the blast management window: a horizontal plane at an elevation, turned so
''' that the active ring set's reference line runs up the screen (vertical azimuth), across it
''' (horizontal) or at a custom azimuth rotation (degrees clockwise from north).
''' </summary>
Public Class BlastPlanViewControlViewModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private _interactionObject As BlastManagementFormInteractionObject
    Private _azimuth As Double
    Private _azimuthRotation As Double = Double.NaN
    Private _elevation As Double
    Private _viewingPlane As CoordinatePlane3

    Public Property GlobalSettings As GlobalSettings

    ''' <summary>The interaction object; a new one puts the view at the middle of its ring set.</summary>
    Public Property InteractionObject As BlastManagementFormInteractionObject
        Get
            Return _interactionObject
        End Get
        Set(value As BlastManagementFormInteractionObject)
            If value Is _interactionObject Then Return
            If _interactionObject IsNot Nothing Then RemoveHandler _interactionObject.ActiveRingsetChanged, AddressOf OnActiveRingsetChanged
            _interactionObject = value
            If _interactionObject IsNot Nothing Then AddHandler _interactionObject.ActiveRingsetChanged, AddressOf OnActiveRingsetChanged
            SetElevationToMiddleOfRingset()
        End Set
    End Property

    Private Sub OnActiveRingsetChanged(sender As Object)
        SetElevationToMiddleOfRingset()
    End Sub

    Private ReadOnly Property RingSet As RingSet
        Get
            Return _interactionObject?.ActiveRingset
        End Get
    End Property

    ''' <summary>The custom azimuth rotation in degrees; NaN while the view follows the reference line.</summary>
    Public Property AzimuthRotation As Double
        Get
            Return _azimuthRotation
        End Get
        Set(value As Double)
            _azimuthRotation = value
            If Not Double.IsNaN(value) Then _azimuth = value * Math.PI / 180
            OnPropertyChanged(NameOf(AzimuthRotation))
            UpdateViewingPlane()
        End Set
    End Property

    ''' <summary>The elevation of the plane (base units).</summary>
    Public Property Elevation As Double
        Get
            Return _elevation
        End Get
        Set(value As Double)
            _elevation = value
            OnPropertyChanged(NameOf(Elevation))
            UpdateViewingPlane()
        End Set
    End Property

    Public ReadOnly Property ViewingPlane As CoordinatePlane3
        Get
            Return _viewingPlane
        End Get
    End Property

    ''' <summary>The reference line runs up the screen.</summary>
    Public Sub SetAzimuthVertical()
        _azimuthRotation = Double.NaN
        _azimuth = ReferenceLineAzimuth()
        UpdateViewingPlane()
    End Sub

    ''' <summary>The reference line runs across the screen, left to right.</summary>
    Public Sub SetAzimuthHorizontal()
        _azimuthRotation = Double.NaN
        _azimuth = ReferenceLineAzimuth() - Math.PI / 2
        UpdateViewingPlane()
    End Sub

    ''' <summary>The plane at the mean height of the reference line.</summary>
    Public Sub SetElevationToReferenceLine()
        Dim line = RingSet?.ReferenceLine
        If line Is Nothing OrElse line.PointCount = 0 Then Return
        Elevation = line.Points.Average(Function(p) p.Z)
    End Sub

    ''' <summary>The plane half way up the ring set's holes.</summary>
    Public Sub SetElevationToMiddleOfRingset()
        Dim box = RingSetBox()
        If box Is Nothing Then
            UpdateViewingPlane()
            Return
        End If
        Elevation = (box.Item1.Z + box.Item2.Z) / 2
    End Sub

    ''' <summary>The middle of the ring set's holes, in the viewing plane's coordinates.</summary>
    Public Function GetRingsetCenterOnViewingPlane() As PointF
        Dim box = RingSetBox()
        If box Is Nothing OrElse _viewingPlane Is Nothing Then Return PointF.Empty
        Return _viewingPlane.World3d_To_Local2d(Point3.midpoint(box.Item1, box.Item2))
    End Function

    Private Function RingSetBox() As Tuple(Of Point3, Point3)
        If RingSet Is Nothing Then Return Nothing
        Dim points = RingSet.RingEntities.Where(Function(re) re.Ring IsNot Nothing).
            SelectMany(Function(re) re.Ring.GetRingAndSlotHoles()).SelectMany(Function(h) {h.Collar, h.Toe}).Where(Function(p) p IsNot Nothing).ToList()
        Return Point3Extensions.boundingBox(points)
    End Function

    Private Function ReferenceLineAzimuth() As Double
        Dim line = RingSet?.ReferenceLine
        If line Is Nothing OrElse line.PointCount < 2 Then Return 0
        Return line.Direction.azimuth()
    End Function

    Private Sub UpdateViewingPlane()
        Dim box = RingSetBox()
        Dim centre = If(box Is Nothing, New Point3(0, 0, _elevation), Point3.midpoint(box.Item1, box.Item2))
        Dim up As New Vector3(Math.Sin(_azimuth), Math.Cos(_azimuth), 0)
        Dim right As New Vector3(Math.Cos(_azimuth), -Math.Sin(_azimuth), 0)
        _viewingPlane = New CoordinatePlane3(New Point3(centre.X, centre.Y, _elevation), right, up)
        OnPropertyChanged(NameOf(ViewingPlane))
    End Sub

    Private Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

End Class
