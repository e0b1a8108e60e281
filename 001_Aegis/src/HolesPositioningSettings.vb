' Holds how holes are laid out (a positioning mode, two scale factors, a uniformity flag and an
' integer spacing ratio) and reports each change through PropertyChanged, using the PI_ constants
' as the property names. Every setter returns early when the value is unchanged, so listeners only
' hear real changes; the two Double scales use a 0.00001 tolerance for that check. Clone and Load
' both copy all five values through the setters, and Equals compares them field by field.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Extensions

''' <summary>
''' Class that holds the position settings of the holes
''' </summary>
Public Class HolesPositioningSettings
    Implements IBindableObject

#Region "Properties"

    ''' <summary>
    ''' Backing field; it holds TruePositions (0) until a value is set.
    ''' </summary>
    Private HolePositionModeValue As PositioningType
    ''' <summary>
    ''' This string is the name sent with PropertyChanged, so listeners that filter by name rely on
    ''' it matching the property name.
    ''' </summary>
    Public Const PI_HOLE_POSITION_MODE As String = "HolePositionMode"
    Public Property HolePositionMode As PositioningType
        Get
            Return HolePositionModeValue
        End Get
        Set(value As PositioningType)
            If HolePositionModeValue = value Then Return
            HolePositionModeValue = value

            OnPropertyChanged(PI_HOLE_POSITION_MODE)
        End Set
    End Property

    Private HoleScaleValue As Double
    Public Const PI_HOLE_SCALE As String = "HoleScale"
    Public Property HoleScale As Double
        Get
            Return HoleScaleValue
        End Get
        Set(value As Double)
            ' If EffectivelyEquals reports the new value within the 0.00001 tolerance of the
            ' stored one, the old value is kept and no event fires.
            If HoleScaleValue.EffectivelyEquals(value, 0.00001) Then Return
            HoleScaleValue = value

            OnPropertyChanged(PI_HOLE_SCALE)
        End Set
    End Property

    Private SlotHoleScaleValue As Double
    Public Const PI_SLOT_HOLE_SCALE As String = "SlotHoleScale"
    Public Property SlotHoleScale As Double
        Get
            Return SlotHoleScaleValue
        End Get
        Set(value As Double)
            ' Same tolerance rule as HoleScale, applied to a value stored separately from
            ' HoleScale.
            If SlotHoleScaleValue.EffectivelyEquals(value, 0.00001) Then Return
            SlotHoleScaleValue = value

            OnPropertyChanged(PI_SLOT_HOLE_SCALE)
        End Set
    End Property

    Private IsUniformValue As Boolean
    Public Const PI_IS_UNIFORM As String = "IsUniform"
    Public Property IsUniform As Boolean
        Get
            Return IsUniformValue
        End Get
        Set(value As Boolean)
            If value = IsUniformValue Then Return
            IsUniformValue = value

            OnPropertyChanged(PI_IS_UNIFORM)
        End Set
    End Property

    Private SpacingRatioValue As Integer
    Public Const PI_SPACING_RATIO As String = "SpacingRatio"
    Public Property SpacingRatio As Integer
        Get
            Return SpacingRatioValue
        End Get
        Set(value As Integer)
            ' Plain integer equality, so assigning an unchanged ratio raises no event.
            If If(value = SpacingRatioValue, True, False) Then Return
            SpacingRatioValue = value

            OnPropertyChanged(PI_SPACING_RATIO)
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Clone this object and return the clone
    ''' </summary>
    Public Function Clone() As HolesPositioningSettings
        ' The object initializer runs each setter on the new instance, so change events fire there
        ' before any handler can be attached; all five values are value types, so the copy shares
        ' no state with this instance.
        Return New HolesPositioningSettings() With {
            .HolePositionMode = Me.HolePositionMode,
            .HoleScale = Me.HoleScale,
            .SlotHoleScale = Me.SlotHoleScale,
            .IsUniform = Me.IsUniform,
            .SpacingRatio = Me.SpacingRatio}
    End Function

    ''' <summary>
    ''' Clone this object and return the clone
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        ' Satisfies IBindableObject.Clone by delegating, so both routes give the same kind of
        ' copy.
        Return Me.Clone()
    End Function

#End Region

#Region "Interface Implementation"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises the event with whatever name is passed; within this class only the PI_ constants are
    ''' passed.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        ' An item that is not a HolesPositioningSettings, including Nothing, leaves this object
        ' unchanged and raises no error.
        Dim data As HolesPositioningSettings = TryCast(item, HolesPositioningSettings)

        If Not data Is Nothing Then
            ' Assigning through the setters means only values that actually differ raise
            ' PropertyChanged, with one event per changed property in this order.
            HolePositionMode = data.HolePositionMode
            HoleScale = data.HoleScale
            SlotHoleScale = data.SlotHoleScale
            IsUniform = data.IsUniform
            SpacingRatio = data.SpacingRatio
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Compares these settings with another instance
    ''' </summary>
    Public Overloads Function Equals(b As HolesPositioningSettings) As Boolean

        ' Because this is Overloads rather than Overrides, it is chosen only when the argument's
        ' static type is HolesPositioningSettings; calls through Object.Equals keep reference
        ' equality.
        If b Is Nothing Then Return False
        If Object.ReferenceEquals(b, Me) Then Return True

        ' The scales are compared exactly here rather than with the setters' 0.00001 tolerance, so
        ' two instances whose stored values differ by less than that still compare unequal.
        If Me.HolePositionMode <> b.HolePositionMode OrElse
            Me.HoleScale <> b.HoleScale OrElse
            Me.SlotHoleScale <> b.SlotHoleScale OrElse
            Me.IsUniform <> b.IsUniform OrElse
            Me.SpacingRatio <> b.SpacingRatio Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Holes positioning type.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum PositioningType

        ''' <summary>
        ''' True individual positions of each hole
        ''' </summary>
        <LocalizableDescriptionAttribute("str_Realistic_to_scale")>
        TruePositions = 0

        ''' <summary>
        ''' Relative positions keeping the distance between slot holes
        ''' </summary>
        <LocalizableDescriptionAttribute("str_Relative_not_to_scale")>
        RelativeWithTrueSlot = 1

        ''' <summary>
        ''' Relative positions of each hole
        ''' </summary>
        <LocalizableDescriptionAttribute("str_Relative_hole_not_to_scale")>
        RelativeHoles = 2

    End Enum

End Class
