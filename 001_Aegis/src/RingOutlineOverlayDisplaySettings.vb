' Holds the display settings for a ring outline overlay: four offsets, measuring and offset modes,
' slot, mesh-tracing and limit flags, an enabled flag and the outline line style. Each property
' setter ignores a value equal to the current one and otherwise stores it and raises
' PropertyChanged with the property's name. Changes made inside the current LineStyle2 object are
' relayed as an OutlineStyle change through a handler that the style setter moves from the old
' object to the new one. Load copies another instance through these setters, Clone builds a fresh
' instance and loads it, and Equals compares every setting by value.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Math
Imports UUBase.Common.ObjectStyles
Imports UUBase.Extensions

Public Class RingOutlineOverlayDisplaySettings
    Implements IBindableObject
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Every instance whose style has not been set or loaded uses this one object: the OutlineStyle
    ''' getter returns it itself, with no change handler attached, so edits made to it through one
    ''' instance are seen by all such instances.
    ''' </summary>
    Private Shared DefaultOutlineStyle2 As New LineStyle2(Color.Blue, 1, DashStyle.Solid)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed should match one of the PI_ constants, which hold the same text the setters
    ''' raise.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    ''' <summary>
    ''' Attached only by the OutlineStyle setter or by Load; it turns any change inside the style,
    ''' whatever that style's own property name, into a change of OutlineStyle as a whole.
    ''' </summary>
    Private Sub OnOutlineStyleChanged(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(PI_OUTLINE_STYLE)
    End Sub

    Private m_collarOffset As Double

    ''' <summary>
    ''' Each PI_ constant holds the same text as its property name and as the literal its setter
    ''' raises, so listeners can compare against the constants.
    ''' </summary>
    Public Const PI_COLLAR_OFFSET As String = "CollarOffset"

    Public Property CollarOffset As Double
        Get
            Return m_collarOffset
        End Get
        Set(value As Double)
            ' A value that DoubleHelper.DoubleEquals finds equal to the stored one within 0.000001
            ' is dropped: the stored value stays and no event is raised.
            If DoubleHelper.DoubleEquals(value, m_collarOffset, 0.000001) Then Return
            m_collarOffset = value
            OnPropertyChanged("CollarOffset")
        End Set
    End Property

    Private m_toeOffset As Double

    Public Const PI_TOE_OFFSET As String = "ToeOffset"

    Public Property ToeOffset As Double
        Get
            Return m_toeOffset
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_toeOffset, 0.000001) Then Return
            m_toeOffset = value
            OnPropertyChanged("ToeOffset")
        End Set
    End Property

    Private m_leftOffset As Double

    Public Const PI_LEFT_OFFSET As String = "LeftOffset"

    Public Property LeftOffset As Double
        Get
            Return m_leftOffset
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_leftOffset, 0.000001) Then Return
            m_leftOffset = value
            OnPropertyChanged("LeftOffset")
        End Set
    End Property

    Private m_rightOffset As Double

    Public Const PI_RIGHT_OFFSET As String = "RightOffset"

    Public Property RightOffset As Double
        Get
            Return m_rightOffset
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_rightOffset, 0.000001) Then Return
            m_rightOffset = value
            OnPropertyChanged("RightOffset")
        End Set
    End Property

    Private m_measureFrom As RingOutlineGenerator.MeasureFrom

    Public Const PI_MEASURE_FROM As String = "MeasureFrom"

    Public Property MeasureFrom As RingOutlineGenerator.MeasureFrom
        Get
            Return m_measureFrom
        End Get
        Set(value As RingOutlineGenerator.MeasureFrom)
            ' Enum settings compare exactly; any different value, including a number outside the
            ' enum's members, is stored and announced without checks.
            If value = m_measureFrom Then Return
            m_measureFrom = value
            OnPropertyChanged("MeasureFrom")
        End Set
    End Property

    Private m_leftRightOffsetMode As RingOutlineGenerator.OffsetMode

    Public Const PI_LEFT_RIGHT_OFFSET_MODE As String = "LeftRightOffsetMode"

    Public Property LeftRightOffsetMode As RingOutlineGenerator.OffsetMode
        Get
            Return m_leftRightOffsetMode
        End Get
        Set(value As RingOutlineGenerator.OffsetMode)
            If value = m_leftRightOffsetMode Then Return
            m_leftRightOffsetMode = value
            OnPropertyChanged("LeftRightOffsetMode")
        End Set
    End Property

    Private m_includeSlot As Boolean

    Public Const PI_INCLUDE_SLOT As String = "IncludeSlot"

    Public Property IncludeSlot As Boolean
        Get
            Return m_includeSlot
        End Get
        Set(value As Boolean)
            If value = m_includeSlot Then Return
            m_includeSlot = value
            OnPropertyChanged("IncludeSlot")
        End Set
    End Property

    Private m_enabled As Boolean

    Public Const PI_ENABLED As String = "Enabled"

    Public Property Enabled As Boolean
        Get
            Return m_enabled
        End Get
        Set(value As Boolean)
            If value = m_enabled Then Return
            m_enabled = value
            OnPropertyChanged("Enabled")
        End Set
    End Property

    Private m_OutlineStyle2 As LineStyle2

    Public Const PI_OUTLINE_STYLE As String = "OutlineStyle"

    Public Property OutlineStyle As LineStyle2
        Get
            ' Reading never yields Nothing: a field left or set to Nothing falls back to the
            ' shared default, which is then stored without a handler.
            If m_OutlineStyle2 Is Nothing Then
                m_OutlineStyle2 = DefaultOutlineStyle2
            End If

            Return m_OutlineStyle2
        End Get
        Set(value As LineStyle2)
            ' A value that Object.Equals reports equal to the current one is ignored, so handlers
            ' stay put and no event fires; otherwise the handler moves from the old style object
            ' to the new one before the change is announced, so later edits to the old object no
            ' longer reach this instance.
            If Object.Equals(value, m_OutlineStyle2) Then Return
            If Not m_OutlineStyle2 Is Nothing Then RemoveHandler m_OutlineStyle2.PropertyChanged, AddressOf OnOutlineStyleChanged
            m_OutlineStyle2 = value
            If Not m_OutlineStyle2 Is Nothing Then AddHandler m_OutlineStyle2.PropertyChanged, AddressOf OnOutlineStyleChanged
            OnPropertyChanged(PI_OUTLINE_STYLE)
        End Set
    End Property

    Private m_extendToMesh As Boolean

    Public Const PI_EXTEND_TO_MESH As String = "ExtendToMesh"

    Public Property ExtendToMesh As Boolean
        Get
            Return m_extendToMesh
        End Get
        Set(value As Boolean)
            ' Object.Equals on two Booleans gives the same answer as a plain comparison.
            If Object.Equals(value, m_extendToMesh) Then Return
            m_extendToMesh = value
            OnPropertyChanged("ExtendToMesh")
        End Set
    End Property

    Private m_meshTypeToTrace As AegisMesh.MeshType

    Public Const PI_MESH_TYPE_TO_TRACE As String = "MeshTypeToTrace"

    Public Property MeshTypeToTrace As AegisMesh.MeshType
        Get
            Return m_meshTypeToTrace
        End Get
        Set(value As AegisMesh.MeshType)
            If value = m_meshTypeToTrace Then Return
            m_meshTypeToTrace = value
            OnPropertyChanged("MeshTypeToTrace")
        End Set
    End Property

    Private m_intersectionLocation As RingOutlineGenerator.IntersectionPoint

    Public Const PI_INTERSECTION_LOCATION As String = "IntersectionLocation"

    Public Property IntersectionLocation As RingOutlineGenerator.IntersectionPoint
        Get
            Return m_intersectionLocation
        End Get
        Set(value As RingOutlineGenerator.IntersectionPoint)
            If Object.Equals(value, m_intersectionLocation) Then Return
            m_intersectionLocation = value
            OnPropertyChanged("IntersectionLocation")
        End Set
    End Property

    Private m_limitToStopeLimit As Boolean

    Public Const PI_LIMIT_TO_STOPE_LIMIT As String = "LimitToStopeLimit"

    Public Property LimitToStopeLimit As Boolean
        Get
            Return m_limitToStopeLimit
        End Get
        Set(value As Boolean)
            If Object.Equals(value, m_limitToStopeLimit) Then Return
            m_limitToStopeLimit = value
            OnPropertyChanged("LimitToStopeLimit")
        End Set
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        If ReferenceEquals(Me, obj) Then Return True
        ' The exact runtime type must match, so an instance of a derived class never equals a base
        ' instance even with the same settings.
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False

        Dim other = DirectCast(obj, RingOutlineOverlayDisplaySettings)

        ' Offsets use a looser 0.00001 tolerance than the setters' 0.000001; read as absolute
        ' differences, 1.0 and 1.000005 count as equal here, yet assigning one to the other would
        ' still be stored and announced.
        If Not CollarOffset.EffectivelyEquals(other.CollarOffset, 0.00001) Then Return False
        If Not ToeOffset.EffectivelyEquals(other.ToeOffset, 0.00001) Then Return False
        If Not LeftOffset.EffectivelyEquals(other.LeftOffset, 0.00001) Then Return False
        If Not RightOffset.EffectivelyEquals(other.RightOffset, 0.00001) Then Return False
        If MeasureFrom <> other.MeasureFrom Then Return False
        If LeftRightOffsetMode <> other.LeftRightOffsetMode Then Return False
        If IncludeSlot <> other.IncludeSlot Then Return False
        If Enabled <> other.Enabled Then Return False
        ' Two instances still on the shared default are equal by reference; otherwise the result
        ' is whatever equality LineStyle2 defines.
        If Not Object.Equals(OutlineStyle, other.OutlineStyle) Then Return False
        If ExtendToMesh <> other.ExtendToMesh Then Return False
        If MeshTypeToTrace <> other.MeshTypeToTrace Then Return False
        If IntersectionLocation <> other.IntersectionLocation Then Return False
        If LimitToStopeLimit <> other.LimitToStopeLimit Then Return False

        Return True
    End Function

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        ' Nothing or an object of another type leaves every setting unchanged; TryCast also
        ' accepts a derived class.
        Dim other = TryCast(settings, RingOutlineOverlayDisplaySettings)
        If other Is Nothing Then Return

        ' Each value goes through its setter, so only settings that actually differ raise
        ' PropertyChanged, one event per setting, in this order.
        CollarOffset = other.CollarOffset
        ToeOffset = other.ToeOffset
        LeftOffset = other.LeftOffset
        RightOffset = other.RightOffset
        MeasureFrom = other.MeasureFrom
        LeftRightOffsetMode = other.LeftRightOffsetMode
        IncludeSlot = other.IncludeSlot
        Enabled = other.Enabled
        ' The style is loaded into the current style object rather than assigned, so the reference
        ' held here and its handler wiring stay as they are. The shared default is never loaded
        ' into; an own style object is created in its place first.
        If m_OutlineStyle2 Is Nothing OrElse m_OutlineStyle2 Is DefaultOutlineStyle2 Then
            m_OutlineStyle2 = New LineStyle2(Color.Blue, 1, DashStyle.Solid)
            AddHandler m_OutlineStyle2.PropertyChanged, AddressOf OnOutlineStyleChanged
        End If
        ' The getter now returns this instance's own style object, so any change notifications
        ' LineStyle2 raises while loading surface as OutlineStyle changes.
        OutlineStyle.Load(other.OutlineStyle)
        MeshTypeToTrace = other.MeshTypeToTrace
        ExtendToMesh = other.ExtendToMesh
        IntersectionLocation = other.IntersectionLocation
        LimitToStopeLimit = other.LimitToStopeLimit
    End Sub

    ''' <summary>
    ''' Satisfies the interface's Clone while the typed Clone below returns
    ''' RingOutlineOverlayDisplaySettings directly.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As RingOutlineOverlayDisplaySettings
        ' A new instance has no style object of its own, so Load gives it a fresh LineStyle2
        ' filled from this one's style; the copy never shares a style object with the source, and
        ' its events have no listeners yet while Load raises them.
        Dim ret As New RingOutlineOverlayDisplaySettings
        ret.Load(Me)
        Return ret
    End Function
End Class
