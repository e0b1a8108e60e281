' Holds the display settings for hole ID and delay labels: three visibility flags, two text styles
' and two label positions. Each setter stores a value only when it differs from the current one,
' then raises PropertyChanged with the matching PI_ constant, so each real change gives one
' notification and repeated values give none. Both text styles are created on first read. Clone
' builds a separate instance with cloned text styles. Load copies another instance into this one
' in place.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

Public Class RingsetHoleTimingLabelDisplayStyle
    Implements INotifyPropertyChanged
    Implements IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so outside code can raise a notification too. Callers should pass one of the PI_
    ''' constants so listeners get a name that matches a property.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    Private _showAllHoleTimings As Boolean

    Public Const PI_SHOW_ALL_HOLE_TIMINGS As String = "ShowAllHoleTimings"

    Public Property ShowAllHoleTimings() As Boolean
        Get
            Return _showAllHoleTimings
        End Get
        Set(ByVal value As Boolean)
            ' An equal value leaves by Exit Property before the event line, so assigning the same
            ' flag twice notifies only once.
            If _showAllHoleTimings = value Then Exit Property Else _showAllHoleTimings = value
            OnPropertyChanged(PI_SHOW_ALL_HOLE_TIMINGS)
        End Set
    End Property

    Private _holeIDTextStyle As TextStyle

    Public Const PI_HOLE_ID_TEXT_STYLE As String = "HoleIDTextStyle"

    Public Property HoleIDTextStyle() As TextStyle
        Get
            ' The default black 12-point style is assigned through the setter rather than the
            ' field, so the first read also raises PropertyChanged for this property.
            If _holeIDTextStyle Is Nothing Then Me.HoleIDTextStyle = New TextStyle With {.TextColor = Color.Black, .FontSize = 12}
            Return _holeIDTextStyle
        End Get
        Set(ByVal value As TextStyle)
            ' The shared Equals falls back to TextStyle's own equality. If TextStyle does not
            ' override it, this is a reference check, so a different but identical style still
            ' counts as a change.
            If Equals(value, _holeIDTextStyle) Then Exit Property Else _holeIDTextStyle = value
            OnPropertyChanged(PI_HOLE_ID_TEXT_STYLE)
        End Set
    End Property

    Private _holeDelaysTextStyle As TextStyle

    Public Const PI_HOLE_DELAYS_TEXT_STYLE As String = "HoleDelaysTextStyle"

    Public Property HoleDelaysTextStyle() As TextStyle
        Get
            ' The default for delays is 8 points, smaller than the 12-point hole ID default. The
            ' first read notifies, as it does for the hole ID style.
            If _holeDelaysTextStyle Is Nothing Then Me.HoleDelaysTextStyle = New TextStyle With {.TextColor = Color.Black, .FontSize = 8}
            Return _holeDelaysTextStyle
        End Get
        Set(ByVal value As TextStyle)
            If Equals(value, _holeDelaysTextStyle) Then Exit Property Else _holeDelaysTextStyle = value
            OnPropertyChanged(PI_HOLE_DELAYS_TEXT_STYLE)
        End Set
    End Property

    ''' <summary>
    ''' With no initializer, the position starts at the enum's zero value, Inside, and the delay
    ''' position does the same.
    ''' </summary>
    Private _holeLabelPosition As LabelPosition

    Public Const PI_HOLE_LABEL_POSITION As String = "HoleLabelPosition"

    Public Property HoleLabelPosition() As LabelPosition
        Get
            Return _holeLabelPosition
        End Get
        Set(ByVal value As LabelPosition)
            If _holeLabelPosition = value Then Exit Property Else _holeLabelPosition = value
            OnPropertyChanged(PI_HOLE_LABEL_POSITION)
        End Set
    End Property

    Private _delayLabelPosition As LabelPosition

    Public Const PI_DELAY_LABEL_POSITION As String = "DelayLabelPosition"

    Public Property DelayLabelPosition() As LabelPosition
        Get
            Return _delayLabelPosition
        End Get
        Set(ByVal value As LabelPosition)
            If _delayLabelPosition = value Then Exit Property Else _delayLabelPosition = value
            OnPropertyChanged(PI_DELAY_LABEL_POSITION)
        End Set
    End Property

    Private _showTimingLabel As Boolean

    Public Const PI_SHOW_TIMING_LABEL As String = "ShowTimingLabel"

    Public Property ShowTimingLabel() As Boolean
        Get
            Return _showTimingLabel
        End Get
        Set(ByVal value As Boolean)
            If Equals(value, _showTimingLabel) Then Exit Property Else _showTimingLabel = value
            OnPropertyChanged(PI_SHOW_TIMING_LABEL)
        End Set
    End Property

    Private _showHoleIDLabel As Boolean

    Public Const PI_SHOW_HOLE_ID_LABEL As String = "ShowHoleIDLabel"

    Public Property ShowHoleIDLabel() As Boolean
        Get
            Return _showHoleIDLabel
        End Get
        Set(ByVal value As Boolean)
            If Equals(value, _showHoleIDLabel) Then Exit Property Else _showHoleIDLabel = value
            OnPropertyChanged(PI_SHOW_HOLE_ID_LABEL)
        End Set
    End Property

    ''' <summary>
    ''' Each member carries a resource key through LocalizableDescription, and the attribute names
    ''' the converter used for its display text.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum LabelPosition
        <LocalizableDescription("str_Inside_hole")>
        Inside = 0
        <LocalizableDescription("str_Below_hole")>
        Below = 1
        <LocalizableDescription("str_Above_hole")>
        Above = 2
        <LocalizableDescription("str_Right_of_hole")>
        Right = 3
        <LocalizableDescription("str_Left_of_hole")>
        Left = 4
    End Enum

    ''' <summary>
    ''' Reading the getters creates any missing text style before Clone is called on it, so a fresh
    ''' source never passes Nothing here.
    ''' </summary>
    Public Function Clone() As RingsetHoleTimingLabelDisplayStyle
        Return New RingsetHoleTimingLabelDisplayStyle With {
        .HoleDelaysTextStyle = HoleDelaysTextStyle.Clone(), .HoleIDTextStyle = HoleIDTextStyle.Clone(),
        .HoleLabelPosition = HoleLabelPosition, .DelayLabelPosition = DelayLabelPosition, .ShowHoleIDLabel = ShowHoleIDLabel,
        .ShowTimingLabel = ShowTimingLabel, .ShowAllHoleTimings = ShowAllHoleTimings}
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Input of any other type, or Nothing, is ignored without error.
    ''' </summary>
    Public Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, RingsetHoleTimingLabelDisplayStyle)
        If other Is Nothing Then Return
        ' The existing text style objects are loaded in place rather than replaced, so code
        ' holding references to them keeps the same instances.
        HoleDelaysTextStyle.Load(other.HoleDelaysTextStyle)
        HoleIDTextStyle.Load(other.HoleIDTextStyle)
        ' The remaining values go through the setters, so only the ones that actually differ raise
        ' PropertyChanged.
        HoleLabelPosition = other.HoleLabelPosition
        DelayLabelPosition = other.DelayLabelPosition
        ShowHoleIDLabel = other.ShowHoleIDLabel
        ShowTimingLabel = other.ShowTimingLabel
        ShowAllHoleTimings = other.ShowAllHoleTimings
    End Sub

End Class
