Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

''' <summary>
''' How the plan and long-section views draw a ring as a marker line: shown or not, its length
''' (automatic from the holes, fixed, or by line thickness), and its line style by the ring's
''' state (default, edited, surveyed, automatic).
''' </summary>
Public Class RingMarkerLineDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    ''' <summary>
    ''' Values are 0, 1 and 2 in declaration order. Automatic is the starting value below.
    ''' </summary>
    Public Enum FixedRingMarkerWidthType
        Automatic
        Fixed
        VariableLineThickness
    End Enum

    ''' <summary>
    ''' DefaultOption has value 0 and is the starting value. RingStatus is the choice under which
    ''' the four state styles below apply.
    ''' </summary>
    Public Enum StyleRingMarkers
        DefaultOption
        RingStatus
    End Enum

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Each setter below returns early on an unchanged value, so listeners hear only real changes.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _showRingMarkerLines As Boolean = True
    Public Property ShowRingMarkerLines As Boolean
        Get
            Return _showRingMarkerLines
        End Get
        Set(value As Boolean)
            If value = _showRingMarkerLines Then Return
            _showRingMarkerLines = value
            OnPropertyChanged(NameOf(ShowRingMarkerLines))
        End Set
    End Property

    ''' <summary>
    ''' Compared as enum values, so only a different member counts as a change.
    ''' </summary>
    Private _markerLineType As FixedRingMarkerWidthType = FixedRingMarkerWidthType.Automatic
    Public Property MarkerLineType As FixedRingMarkerWidthType
        Get
            Return _markerLineType
        End Get
        Set(value As FixedRingMarkerWidthType)
            If value = _markerLineType Then Return
            _markerLineType = value
            OnPropertyChanged(NameOf(MarkerLineType))
        End Set
    End Property

    ''' <summary>
    ''' The setter compares Singles exactly: going from 10 to 10.0001 counts as a change and raises
    ''' the event.
    ''' </summary>
    Private _fixedRingMarkerLineLength As Single = 10
    Public Property FixedRingMarkerLineLength As Single
        Get
            Return _fixedRingMarkerLineLength
        End Get
        Set(value As Single)
            If value = _fixedRingMarkerLineLength Then Return
            _fixedRingMarkerLineLength = value
            OnPropertyChanged(NameOf(FixedRingMarkerLineLength))
        End Set
    End Property

    Private _styleRingMarker As StyleRingMarkers = StyleRingMarkers.DefaultOption
    Public Property StyleRingMarker As StyleRingMarkers
        Get
            Return _styleRingMarker
        End Get
        Set(value As StyleRingMarkers)
            If value = _styleRingMarker Then Return
            _styleRingMarker = value
            OnPropertyChanged(NameOf(StyleRingMarker))
        End Set
    End Property

    ''' <summary>
    ''' Each state starts with its own style instance, 1 wide and solid, differing only in colour.
    ''' Because each field gets a separate instance, changing one style's values never changes
    ''' another's.
    ''' </summary>
    Private _defaultRingStyle As New LineStyle2(Color.Blue, 1.0!, DashStyle.Solid)
    Public Property DefaultRingStyle As LineStyle2
        Get
            Return _defaultRingStyle
        End Get
        Set(value As LineStyle2)
            ' A reference comparison: replacing a style with an equal copy still notifies, while
            ' changing values inside the current instance raises nothing from this class.
            If value Is _defaultRingStyle Then Return
            _defaultRingStyle = value
            OnPropertyChanged(NameOf(DefaultRingStyle))
        End Set
    End Property

    Private _editedRingStyle As New LineStyle2(Color.Red, 1.0!, DashStyle.Solid)
    Public Property EditedRingStyle As LineStyle2
        Get
            Return _editedRingStyle
        End Get
        Set(value As LineStyle2)
            If value Is _editedRingStyle Then Return
            _editedRingStyle = value
            OnPropertyChanged(NameOf(EditedRingStyle))
        End Set
    End Property

    Private _surveyedRingStyle As New LineStyle2(Color.Green, 1.0!, DashStyle.Solid)
    Public Property SurveyedRingStyle As LineStyle2
        Get
            Return _surveyedRingStyle
        End Get
        Set(value As LineStyle2)
            If value Is _surveyedRingStyle Then Return
            _surveyedRingStyle = value
            OnPropertyChanged(NameOf(SurveyedRingStyle))
        End Set
    End Property

    Private _automaticRingStyle As New LineStyle2(Color.Gray, 1.0!, DashStyle.Solid)
    Public Property AutomaticRingStyle As LineStyle2
        Get
            Return _automaticRingStyle
        End Get
        Set(value As LineStyle2)
            If value Is _automaticRingStyle Then Return
            _automaticRingStyle = value
            OnPropertyChanged(NameOf(AutomaticRingStyle))
        End Set
    End Property

    ''' <summary>
    ''' New settings filled by Load, so the copy's styles are clones of this object's and are not
    ''' shared with it.
    ''' </summary>
    Public Function Clone() As RingMarkerLineDisplaySettings
        Dim copy As New RingMarkerLineDisplaySettings
        copy.Load(Me)
        Return copy
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    ''' <summary>Items of any other type are ignored; the line styles are copied, not shared.</summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        ' Anything that is not a RingMarkerLineDisplaySettings, Nothing included, leaves this
        ' object untouched.
        Dim other = TryCast(item, RingMarkerLineDisplaySettings)
        If other Is Nothing Then Return
        ' Assigned through the setters, so each property that differs raises its own
        ' PropertyChanged, in this order.
        ShowRingMarkerLines = other.ShowRingMarkerLines
        MarkerLineType = other.MarkerLineType
        FixedRingMarkerLineLength = other.FixedRingMarkerLineLength
        StyleRingMarker = other.StyleRingMarker
        ' A Nothing style on the other object becomes Nothing here as well, because ?. skips Clone
        ' and assigns Nothing.
        DefaultRingStyle = other.DefaultRingStyle?.Clone()
        EditedRingStyle = other.EditedRingStyle?.Clone()
        SurveyedRingStyle = other.SurveyedRingStyle?.Clone()
        AutomaticRingStyle = other.AutomaticRingStyle?.Clone()
    End Sub

End Class
