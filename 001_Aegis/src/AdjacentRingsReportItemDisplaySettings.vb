Imports System.ComponentModel
Imports UUBase.Common.ObjectStyles

''' <summary>
''' The adjacent rings settings of a report item (ring view, plan view, long section): the
''' adjacent rings' settings plus the adjacent ring's name (shown or not, and where), the style of
''' the adjacent holes' labels and the adjacent reference line.
''' </summary>
<TypeConverter(GetType(UUBase.Common.TypeConversion.GenericTypeConverter(Of AdjacentRingsReportItemDisplaySettings)))>
Public Class AdjacentRingsReportItemDisplaySettings
    Inherits AdjacentRingsDisplaySettings

    ''' <summary>Where the adjacent ring's name is drawn beside the ring.</summary>
    Public Enum RingIdPosition
        <LocalizableDescription("str_Left")> Left = 0
        <LocalizableDescription("str_Right")> Right = 1
        <LocalizableDescription("str_Center")> Center = 2
    End Enum

    Public Const PI_SHOW_ADJACENT_RING_ID As String = NameOf(ShowAdjacentRingId)
    Public Const PI_POSITION_ADJACENT_RING_ID As String = NameOf(PositionAdjacentRingId)
    Public Const PI_ADJACENT_RING_HOLE_LABEL_STYLE As String = NameOf(AdjacentRingHoleLabelStyle)
    Public Const PI_SHOW_ADJACENT_REFERENCE_LINE As String = NameOf(ShowAdjacentReferenceLine)
    Public Const PI_ADJACENT_RING_REFERENCE_LINE_STYLE As String = NameOf(AdjacentRingReferenceLineStyle)
    Public Const PI_USE_PATH_REPORT_LINE_STYLE As String = NameOf(UsePathReportLineStyle)

    Private _showAdjacentRingId As Boolean
    Private _positionAdjacentRingId As RingIdPosition
    Private _adjacentRingHoleLabelStyle As TextStyle

    ''' <summary>
    ''' The adjacent rings' defaults, the ring name hidden (on the left when shown) and the hole
    ''' labels in black <see cref="AdjacentRingsDisplaySettings.HOLE_LABEL_FONT"/>.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _showAdjacentRingId = False
        _positionAdjacentRingId = RingIdPosition.Left
        _adjacentRingHoleLabelStyle = New TextStyle(Drawing.Color.Black, HOLE_LABEL_FONT, Drawing.Color.Empty)
    End Sub

    ''' <summary>
    ''' Settings read from the binary layout of <see cref="AdjacentRingsDisplaySettings"/>; the
    ''' ring name's visibility and position come from the ring-name position that layout keeps.
    ''' </summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        Read(inputStream)
        Select Case _ShowAdjacentRingNames_deprecated
            Case UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter.LeftSide
                _showAdjacentRingId = True : _positionAdjacentRingId = RingIdPosition.Left
            Case UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter.RightSide
                _showAdjacentRingId = True : _positionAdjacentRingId = RingIdPosition.Right
            Case UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter.Centered
                _showAdjacentRingId = True : _positionAdjacentRingId = RingIdPosition.Center
            Case UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter.NotDisplayed
                _showAdjacentRingId = False
            Case Else
                ' Alternating sides and before-elevation have no place of their own here: left.
                _showAdjacentRingId = True : _positionAdjacentRingId = RingIdPosition.Left
        End Select
    End Sub

    ''' <summary>Whether the adjacent ring's name is drawn.</summary>
    Public Property ShowAdjacentRingId As Boolean
        Get
            Return _showAdjacentRingId
        End Get
        Set(value As Boolean)
            If _showAdjacentRingId = value Then Return
            _showAdjacentRingId = value
            OnPropertyChanged(PI_SHOW_ADJACENT_RING_ID)
        End Set
    End Property

    ''' <summary>Where the adjacent ring's name is drawn.</summary>
    Public Property PositionAdjacentRingId As RingIdPosition
        Get
            Return _positionAdjacentRingId
        End Get
        Set(value As RingIdPosition)
            If _positionAdjacentRingId = value Then Return
            _positionAdjacentRingId = value
            OnPropertyChanged(PI_POSITION_ADJACENT_RING_ID)
        End Set
    End Property

    ''' <summary>The text style of the adjacent holes' labels.</summary>
    Public Property AdjacentRingHoleLabelStyle As TextStyle
        Get
            Return _adjacentRingHoleLabelStyle
        End Get
        Set(value As TextStyle)
            If Object.Equals(_adjacentRingHoleLabelStyle, value) Then Return
            _adjacentRingHoleLabelStyle = value
            OnPropertyChanged(PI_ADJACENT_RING_HOLE_LABEL_STYLE)
        End Set
    End Property

    ''' <summary>Whether the adjacent rings' reference lines are drawn.</summary>
    Public Property ShowAdjacentReferenceLine As Boolean
        Get
            Return _ShowAdjacentReferenceLine
        End Get
        Set(value As Boolean)
            If _ShowAdjacentReferenceLine = value Then Return
            _ShowAdjacentReferenceLine = value
            OnPropertyChanged(PI_SHOW_ADJACENT_REFERENCE_LINE)
        End Set
    End Property

    ''' <summary>The line style of the adjacent rings' reference lines.</summary>
    Public Property AdjacentRingReferenceLineStyle As LineStyle2
        Get
            Return _AdjacentRingReferenceLineStyle
        End Get
        Set(value As LineStyle2)
            If Object.Equals(_AdjacentRingReferenceLineStyle, value) Then Return
            _AdjacentRingReferenceLineStyle = value
            OnPropertyChanged(PI_ADJACENT_RING_REFERENCE_LINE_STYLE)
        End Set
    End Property

    ''' <summary>Whether the reference lines take the report's path line style instead of their own.</summary>
    Public Property UsePathReportLineStyle As Boolean
        Get
            Return _UsePathReportLineStyle
        End Get
        Set(value As Boolean)
            If _UsePathReportLineStyle = value Then Return
            _UsePathReportLineStyle = value
            OnPropertyChanged(PI_USE_PATH_REPORT_LINE_STYLE)
        End Set
    End Property

    ''' <summary>
    ''' Loads the adjacent rings' settings and, from report-item settings, the ring name and the
    ''' hole label style (copied into this object's own style).
    ''' </summary>
    Public Overrides Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject)
        MyBase.Load(item)
        Dim source = TryCast(item, AdjacentRingsReportItemDisplaySettings)
        If source Is Nothing OrElse source Is Me Then Return
        ShowAdjacentRingId = source.ShowAdjacentRingId
        PositionAdjacentRingId = source.PositionAdjacentRingId
        If source.AdjacentRingHoleLabelStyle IsNot Nothing Then
            If _adjacentRingHoleLabelStyle Is Nothing Then _adjacentRingHoleLabelStyle = New TextStyle()
            _adjacentRingHoleLabelStyle.Load(source.AdjacentRingHoleLabelStyle)
            OnPropertyChanged(PI_ADJACENT_RING_HOLE_LABEL_STYLE)
        End If
    End Sub

    ''' <summary>A copy sharing no style objects with this one.</summary>
    Public Shadows Function Clone() As AdjacentRingsReportItemDisplaySettings
        Dim copy As New AdjacentRingsReportItemDisplaySettings()
        copy.Load(Me)
        Return copy
    End Function
End Class
