Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The ring view of the blast management window: the active ring's plane, or a plane parallel to
''' it at an offset (metres along its normal). The slider gives the offset as 0 to 1000 across the
''' ring set, from the farthest ring behind the active ring to the farthest one in front (at least
''' a metre each way); 500 is the ring's own plane.
''' </summary>
Public Class BlastRingViewControlViewModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private _interactionObject As BlastManagementFormInteractionObject
    Private _offset As Double

    Public Property GlobalSettings As GlobalSettings

    Public Property InteractionObject As BlastManagementFormInteractionObject
        Get
            Return _interactionObject
        End Get
        Set(value As BlastManagementFormInteractionObject)
            If value Is _interactionObject Then Return
            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
                RemoveHandler _interactionObject.ActiveRingsetChanged, AddressOf OnActiveRingChanged
            End If
            _interactionObject = value
            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
                AddHandler _interactionObject.ActiveRingsetChanged, AddressOf OnActiveRingChanged
            End If
            OnActiveRingChanged(Me)
        End Set
    End Property

    Private Sub OnActiveRingChanged(sender As Object)
        _offset = 0
        OnPropertyChanged(NameOf(Rings))
        OnPropertyChanged(NameOf(ActiveRing))
        OnOffsetChanged()
    End Sub

    Public ReadOnly Property ActiveRing As RingEntity
        Get
            Return _interactionObject?.ActiveRing
        End Get
    End Property

    ''' <summary>The rings of the active ring set, to choose the active ring from.</summary>
    Public ReadOnly Property Rings As List(Of RingEntity)
        Get
            Dim ringSet = _interactionObject?.ActiveRingset
            Return If(ringSet Is Nothing, New List(Of RingEntity), ringSet.RingEntities.ToList())
        End Get
    End Property

    ''' <summary>The offset of the viewing plane from the active ring's plane (metres along its normal).</summary>
    Public Property Offset As Double
        Get
            Return _offset
        End Get
        Set(value As Double)
            If Double.IsNaN(value) OrElse value = _offset Then Return
            _offset = value
            OnOffsetChanged()
        End Set
    End Property

    Public Property OffsetToRing As Boolean
        Get
            Return _offset = 0
        End Get
        Set(value As Boolean)
            If value Then SetOffsetToRingPlane()
        End Set
    End Property

    Public Sub SetOffsetToRingPlane()
        Offset = 0
    End Sub

    ''' <summary>The offset shown beside the slider, in the project's units.</summary>
    Public ReadOnly Property SlicePlaneOffset As String
        Get
            Dim metric = GlobalSettings?.ActiveProject Is Nothing OrElse GlobalSettings.ActiveProject.Metric
            Return If(metric, _offset.ToString("F2") & " m", (_offset / 0.3048).ToString("F2") & " ft")
        End Get
    End Property

    Public Property SlicePlaneOffsetPercentage As Integer
        Get
            Dim r = OffsetRange()
            Return CInt(Math.Round((_offset + r) / (2 * r) * 1000))
        End Get
        Set(value As Integer)
            Dim r = OffsetRange()
            Offset = (Math.Max(0, Math.Min(1000, value)) / 1000.0 * 2 - 1) * r
        End Set
    End Property

    Private Function OffsetRange() As Double
        Dim plane = ActiveRing?.Ring?.plane
        Dim ringSet = _interactionObject?.ActiveRingset
        If plane Is Nothing OrElse ringSet Is Nothing Then Return 1.0
        Dim farthest = ringSet.RingEntities.Where(Function(re) re.ReferencePoint IsNot Nothing).
            Select(Function(re) Math.Abs(plane.signedDistanceTo(re.ReferencePoint))).DefaultIfEmpty(0).Max()
        Return Math.Max(1.0, farthest)
    End Function

    ''' <summary>The active ring's plane moved by the offset; Nothing without an active ring.</summary>
    Public ReadOnly Property ViewingPlane As CoordinatePlane3
        Get
            Dim plane = ActiveRing?.Ring?.plane
            If plane Is Nothing Then Return Nothing
            Dim frame As New CoordinatePlane3(plane)
            Return New CoordinatePlane3(frame.origin + _offset * plane.normal.norm(), frame.uVector, frame.vVector)
        End Get
    End Property

    ''' <summary>The middle of the active ring's holes, in the viewing plane's coordinates.</summary>
    Public Function GetRingCenterOnViewingPlane() As PointF
        Dim plane = ViewingPlane
        Dim ring = ActiveRing?.Ring
        If plane Is Nothing OrElse ring Is Nothing Then Return PointF.Empty
        Dim box = Point3Extensions.boundingBox(ring.GetRingAndSlotHoles().SelectMany(Function(h) {h.Collar, h.Toe}).Where(Function(p) p IsNot Nothing))
        If box Is Nothing Then Return plane.World3d_To_Local2d(ActiveRing.ReferencePoint)
        Return plane.World3d_To_Local2d(Point3.midpoint(box.Item1, box.Item2))
    End Function

    Private Sub OnOffsetChanged()
        OnPropertyChanged(NameOf(Offset))
        OnPropertyChanged(NameOf(OffsetToRing))
        OnPropertyChanged(NameOf(SlicePlaneOffset))
        OnPropertyChanged(NameOf(SlicePlaneOffsetPercentage))
        OnPropertyChanged(NameOf(ViewingPlane))
    End Sub

    Private Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

End Class
