' Holds the display settings of a blast plan view and reports their changes through
' PropertyChanged. Each nested settings object is created on first read, and some defaults are
' built through the property's own setter so its side effects run. The grid, compass and scale
' flags hold the user's choice; ShowGridAndCompassAndScale writes them into the nested objects
' masked by the hole positioning mode, so those overlays are only switched on in true-positions
' mode, and it reruns whenever a flag or the positioning settings change. Changes inside the hole
' positioning, multi-blast drawing and hole label settings are forwarded as changes of the owning
' property. Load copies another instance into the existing nested objects between two bracketing
' events, and Clone is built on Load.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core.Interfaces

Partial Public Class BlastManagementPlanViewSettings
    Implements IBindableObject, INotifyPropertyChanged

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given name unchanged, so callers must pass the exact
    ''' property name, either through a PI_ constant, NameOf or a matching literal.
    ''' </summary>
    Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    ''' <summary>
    ''' Raised only by Load, once before and once after it copies every setting, each time with
    ''' Nothing as the event arguments.
    ''' </summary>
    Public Event DisplaySettingsUpdateStarted(sender As Object, e As EventArgs)
    Public Event DisplaySettingsUpdateEnded(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Created on first read, so the getter returns an instance unless Nothing was assigned.
    ''' </summary>
    Private mCompassSettings As CompassOverlaySettings
    Public Const PI_COMPASS_SETTINGS As String = "CompassSettings"
    Public Property CompassSettings As CompassOverlaySettings
        Get
            If mCompassSettings Is Nothing Then
                mCompassSettings = New CompassOverlaySettings
            End If
            Return mCompassSettings
        End Get
        Set(value As CompassOverlaySettings)
            ' Reference check, so assigning the current instance does nothing. Any other value is
            ' dereferenced below and must not be Nothing.
            If value Is mCompassSettings Then
                Return
            End If
            mCompassSettings = value
            ' The incoming Show state is copied straight into the flag field, bypassing
            ' ShowCompassLayer's setter, so overlay visibility is not recomputed here; only the
            ' flag's change is announced.
            mShowCompassLayer = value.Show
            OnPropertyChanged("ShowCompassLayer")
        End Set
    End Property

    Private mScaleSettings As ScaleOverlaySettings
    Public Const PI_SCALE_SETTINGS As String = "ScaleSettings"
    Public Property ScaleSettings As ScaleOverlaySettings
        Get
            If mScaleSettings Is Nothing Then
                mScaleSettings = New ScaleOverlaySettings
            End If
            Return mScaleSettings
        End Get
        Set(value As ScaleOverlaySettings)
            If value Is mScaleSettings Then
                Return
            End If
            mScaleSettings = value
            ' Same direction as the compass: the scale object's Show state becomes the flag,
            ' without a recompute.
            mShowScaleLayer = value.Show
            OnPropertyChanged("ShowScaleLayer")
        End Set
    End Property


    Private mGridDisplaySettings As GridDisplaySettings
    Public Const PI_GRID_DISPLAY_SETTINGS As String = "GridDisplaySettings"
    Public Property GridDisplaySettings As GridDisplaySettings
        Get
            If mGridDisplaySettings Is Nothing Then
                ' The default grid shows both axes with automatic step sizes, and it is assigned
                ' through the setter so mShowGridLayer takes its ShowGridLines value.
                Dim _gridDisplaySettings = New GridDisplaySettings
                _gridDisplaySettings.XAxisDisplaySettings.ShowAxis = True
                _gridDisplaySettings.YAxisDisplaySettings.ShowAxis = True

                _gridDisplaySettings.XAxisDisplaySettings.AutomaticStepSize = True
                _gridDisplaySettings.YAxisDisplaySettings.AutomaticStepSize = True

                Me.GridDisplaySettings = _gridDisplaySettings
            End If
            Return mGridDisplaySettings
        End Get
        Set(value As GridDisplaySettings)
            ' Object.Equals treats two Nothing values as equal; for two distinct instances the
            ' result depends on how GridDisplaySettings defines Equals.
            If Object.Equals(value, mGridDisplaySettings) Then
                Return
            End If
            mGridDisplaySettings = value
            ' The grid's own ShowGridLines becomes the flag, the reverse of what
            ' ShowGridAndCompassAndScale does.
            mShowGridLayer = value.ShowGridLines
            OnPropertyChanged("ShowGridLayer")
        End Set
    End Property

    Private mShowGridLayer As Boolean
    Public Const PI_SHOW_GRID_LAYER As String = "ShowGridLayer"
    ''' <summary>
    ''' User choice for the grid overlay; the grid lines are only switched on when this is True and
    ''' the mode is TruePositions.
    ''' </summary>
    Property ShowGridLayer As Boolean
        Get
            Return mShowGridLayer
        End Get
        Set(value As Boolean)
            ' The default grid is created before the flag is set, so its sync cannot overwrite value.
            Dim _gridDisplaySettings = GridDisplaySettings
            If value = mShowGridLayer Then
                Return
            End If

            ' The field is set before the recompute because ShowGridAndCompassAndScale reads the
            ' flag back through its getter.
            mShowGridLayer = value
            ShowGridAndCompassAndScale()
            OnPropertyChanged("ShowGridLayer")
        End Set
    End Property

    Private mShowCompassLayer As Boolean
    Public Const PI_SHOW_COMPASS_LAYER As String = "ShowCompassLayer"
    Property ShowCompassLayer As Boolean
        Get
            Return mShowCompassLayer
        End Get
        Set(value As Boolean)
            If value = mShowCompassLayer Then
                Return
            End If
            mShowCompassLayer = value
            ShowGridAndCompassAndScale()
            OnPropertyChanged("ShowCompassLayer")
        End Set
    End Property

    Private mShowScaleLayer As Boolean
    Public Const PI_SHOW_SCALE_LAYER As String = "ShowScaleLayer"
    Property ShowScaleLayer As Boolean
        Get
            Return mShowScaleLayer
        End Get
        Set(value As Boolean)
            If value = mShowScaleLayer Then
                Return
            End If
            mShowScaleLayer = value
            ShowGridAndCompassAndScale()
            OnPropertyChanged("ShowScaleLayer")
        End Set
    End Property

    Private mShowHull As Boolean
    Private Const SHOW_HULL As String = "ShowHull"
    Property ShowHull As Boolean
        Get
            Return mShowHull
        End Get
        Set(value As Boolean)
            ' Compared through the getter, which returns the field. Unlike the three layer flags,
            ' this one takes no part in overlay masking.
            If value = ShowHull Then
                Return
            End If
            mShowHull = value
            OnPropertyChanged(SHOW_HULL)
        End Set
    End Property

    ''' <summary>
    ''' Backs RingLabelSettings; the notification uses the property name, not the field name.
    ''' </summary>
    Private mBlastLabelSettings As RingNameDisplaySettings
    Public Const PI_RING_LABEL_SETTINGS As String = "RingLabelSettings"
    Public Property RingLabelSettings As RingNameDisplaySettings
        Get
            If IsNothing(mBlastLabelSettings) Then
                mBlastLabelSettings = New RingNameDisplaySettings
            End If
            Return mBlastLabelSettings
        End Get
        Set(value As RingNameDisplaySettings)
            If value Is mBlastLabelSettings Then
                Return
            End If

            mBlastLabelSettings = value

            OnPropertyChanged("RingLabelSettings")
        End Set
    End Property

    Private mBlastMarkerDisplaySettings As RingMarkersDisplaySettings
    Public Const PI_RING_MARKERS_DISPLAY_SETTINGS As String = "RingMarkerDisplaySettings"
    Public Property RingMarkerDisplaySettings As RingMarkersDisplaySettings
        Get
            If IsNothing(mBlastMarkerDisplaySettings) Then
                mBlastMarkerDisplaySettings = New RingMarkersDisplaySettings
            End If
            Return mBlastMarkerDisplaySettings
        End Get
        Set(value As RingMarkersDisplaySettings)
            ' Object.Equals also treats two Nothing values as equal, so no change is announced in
            ' that case.
            If Object.Equals(mBlastMarkerDisplaySettings, value) Then
                Return
            End If

            mBlastMarkerDisplaySettings = value

            OnPropertyChanged("RingMarkerDisplaySettings")
        End Set
    End Property

    Private mRingMarkerPositionSettings As RingMarkerScreenElementSettings
    Public Const PI_RING_MARKERS_POSITION_SETTINGS As String = "RingMarkerPositionSettings"
    Public Property RingMarkerPositionSettings As RingMarkerScreenElementSettings
        Get
            If mRingMarkerPositionSettings Is Nothing Then
                mRingMarkerPositionSettings = New RingMarkerScreenElementSettings()
            End If
            Return mRingMarkerPositionSettings
        End Get
        Set(value As RingMarkerScreenElementSettings)
            ' Only a new reference is stored and announced. No handler is attached, so changes
            ' inside this object are not forwarded.
            If Not (mRingMarkerPositionSettings Is value) Then
                mRingMarkerPositionSettings = value
                OnPropertyChanged("RingMarkerPositionSettings")
            End If
        End Set
    End Property

    Public Const PI_IS_REALISTIC As String = "isRealisticMode"
    Public Const PI_IS_RELATIVE_COLLAR As String = "isRelativeCollarMode"
    Public Const PI_IS_RELATIVE_HOLE As String = "isRelativeHoleMode"

    ''' <summary>
    ''' Hidden from property browsers. Reading any of these three creates the default
    ''' HolePositionSettings if none exists yet, so the first read reports relative-hole mode.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property isRealisticMode As Boolean
        Get
            Return HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property isRelativeCollarMode As Boolean
        Get
            Return HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property isRelativeHoleMode As Boolean
        Get
            Return HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeHoles
        End Get
    End Property

    Private mHolePositionSettings As HolesPositioningSettings
    Public Const PI_HOLE_POSITION_SETTINGS As String = "HolePositionSettings"
    Public Property HolePositionSettings As HolesPositioningSettings
        Get
            If IsNothing(mHolePositionSettings) Then
                ' The default goes through the setter so the mode-change handler is attached and
                ' overlay visibility is recomputed. RelativeHoles as the default means overlays
                ' start hidden. The hole scale is the plan views' default, as in the timing view's.
                Me.HolePositionSettings = New HolesPositioningSettings With {
                    .HolePositionMode = HolesPositioningSettings.PositioningType.RelativeHoles,
                    .HoleScale = 10
                    }
            End If

            Return mHolePositionSettings
        End Get
        Set(value As HolesPositioningSettings)
            ' The handler moves from the old object to the new one, so only the current
            ' positioning settings can trigger a recompute.
            If Not (mHolePositionSettings Is value) Then
                If mHolePositionSettings IsNot Nothing Then
                    RemoveHandler mHolePositionSettings.PropertyChanged, AddressOf HolePositionModeChanged
                End If
                ' Assigned before the recompute: ShowGridAndCompassAndScale reads
                ' HolePositionSettings, and with the field still Nothing that read would build the
                ' default again and re-enter this setter.
                mHolePositionSettings = value
                ShowGridAndCompassAndScale()
                If (Not IsNothing(mHolePositionSettings)) Then
                    AddHandler mHolePositionSettings.PropertyChanged, AddressOf HolePositionModeChanged
                End If
                OnPropertyChanged("HolePositionSettings")
            End If
        End Set
    End Property

    Private mMultiRingsetBlastHolesDrawingSettings As RingsetHolesColoredByMultiBlastDrawingSettings
    Public Const PI_MULTI_BLAST_HOLE_DRAWING_SETTINGS As String = "MultiBlastHoleDrawingSettings"
    Public Property MultiBlastHoleDrawingSettings As RingsetHolesColoredByMultiBlastDrawingSettings
        Get
            If mMultiRingsetBlastHolesDrawingSettings Is Nothing Then
                ' Assigned through the setter so the forwarding handler is attached to the default
                ' object.
                Me.MultiBlastHoleDrawingSettings = New RingsetHolesColoredByMultiBlastDrawingSettings()
            End If
            Return mMultiRingsetBlastHolesDrawingSettings
        End Get
        Set(value As RingsetHolesColoredByMultiBlastDrawingSettings)
            If Object.Equals(value, mMultiRingsetBlastHolesDrawingSettings) Then
                Return
            End If

            ' Detached first, otherwise a replaced object would keep raising this property's
            ' change.
            If mMultiRingsetBlastHolesDrawingSettings IsNot Nothing Then
                RemoveHandler mMultiRingsetBlastHolesDrawingSettings.PropertyChanged, AddressOf MultiBlastHoleDrawingSettingsChanged
            End If
            mMultiRingsetBlastHolesDrawingSettings = value
            If mMultiRingsetBlastHolesDrawingSettings IsNot Nothing Then
                AddHandler mMultiRingsetBlastHolesDrawingSettings.PropertyChanged, AddressOf MultiBlastHoleDrawingSettingsChanged
            End If

            OnPropertyChanged("MultiBlastHoleDrawingSettings")
        End Set
    End Property

    Private mHolesLabelsStyle As RingsetHoleAndBlastLabelsDisplaySettings
    Public Const PI_HOLE_LABELS_DISPLAY_STYLE As String = "HolesLabelsStyle"
    Public Property HolesLabelsStyle As RingsetHoleAndBlastLabelsDisplaySettings
        Get
            If mHolesLabelsStyle Is Nothing Then
                ' Goes through the setter so the forwarding handler is attached to the default
                ' style.
                Me.HolesLabelsStyle = New RingsetHoleAndBlastLabelsDisplaySettings()
            End If
            Return mHolesLabelsStyle
        End Get
        Set(value As RingsetHoleAndBlastLabelsDisplaySettings)
            If Object.Equals(mHolesLabelsStyle, value) Then
                Return
            End If

            If (Not IsNothing(mHolesLabelsStyle)) Then
                RemoveHandler mHolesLabelsStyle.PropertyChanged, AddressOf HolesLabelsStyleChanged
            End If
            mHolesLabelsStyle = value
            If (Not IsNothing(mHolesLabelsStyle)) Then
                AddHandler mHolesLabelsStyle.PropertyChanged, AddressOf HolesLabelsStyleChanged
            End If

            OnPropertyChanged("HolesLabelsStyle")
        End Set
    End Property


    ''' <summary>
    ''' Interface form of Clone, returning the same copy typed as IBindableObject.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' The fresh instance's getters create its own nested objects, and Load fills them, so the copy
    ''' does not share nested references with this one.
    ''' </summary>
    Public Function Clone() As BlastManagementPlanViewSettings
        Dim _clone = New BlastManagementPlanViewSettings
        _clone.Load(Me)
        Return _clone
    End Function

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        ' Any other type, or Nothing, is ignored without raising the bracketing events.
        Dim _blastPlanSettings = TryCast(settings, BlastManagementPlanViewSettings)

        If _blastPlanSettings Is Nothing Then
            Return
        End If

        RaiseEvent DisplaySettingsUpdateStarted(Me, Nothing)

        ' Each nested object is read through its getter on both sides, so missing ones are created
        ' first, then filled in place. No reference is swapped, so attached change handlers stay
        ' on the same objects.
        CompassSettings.Load(_blastPlanSettings.CompassSettings)
        ScaleSettings.Load(_blastPlanSettings.ScaleSettings)
        GridDisplaySettings.Load(_blastPlanSettings.GridDisplaySettings)
        RingLabelSettings.Load(_blastPlanSettings.RingLabelSettings)
        RingMarkerDisplaySettings.Load(_blastPlanSettings.RingMarkerDisplaySettings)
        RingMarkerPositionSettings.Load(_blastPlanSettings.RingMarkerPositionSettings)
        ' Positioning is loaded before the flags below, so any recompute they trigger masks the
        ' overlays against the copied mode.
        HolePositionSettings.Load(_blastPlanSettings.HolePositionSettings)

        MultiBlastHoleDrawingSettings.Load(_blastPlanSettings.MultiBlastHoleDrawingSettings)
        HolesLabelsStyle.Load(_blastPlanSettings.HolesLabelsStyle)
        ' The flags go through their setters, which skip equal values; a changed flag recomputes
        ' all three overlays and raises its own change.
        ShowGridLayer = _blastPlanSettings.ShowGridLayer
        ShowCompassLayer = _blastPlanSettings.ShowCompassLayer
        ShowScaleLayer = _blastPlanSettings.ShowScaleLayer


        RaiseEvent DisplaySettingsUpdateEnded(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Example: ShowGridLayer True with mode RelativeHoles gives ShowGridLines False; with
    ''' TruePositions it gives True. The flags themselves are left untouched, so the user's choice
    ''' returns when the mode does. The getters used here may create default nested objects.
    ''' </summary>
    Private Sub ShowGridAndCompassAndScale()
        GridDisplaySettings.ShowGridLines = ShowGridLayer AndAlso HolePositionSettings.HolePositionMode =
            HolesPositioningSettings.PositioningType.TruePositions
        CompassSettings.Show = ShowCompassLayer AndAlso HolePositionSettings.HolePositionMode =
            HolesPositioningSettings.PositioningType.TruePositions
        ScaleSettings.Show = ShowScaleLayer AndAlso HolePositionSettings.HolePositionMode =
            HolesPositioningSettings.PositioningType.TruePositions
    End Sub
    ''' <summary>
    ''' Any property change inside the label style is reported as a change of HolesLabelsStyle, and
    ''' the inner property name is dropped.
    ''' </summary>
    Private Sub HolesLabelsStyleChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(NameOf(HolesLabelsStyle))
    End Sub
    ''' <summary>
    ''' Forwards any change inside the multi-blast drawing settings under this class's own property
    ''' name.
    ''' </summary>
    Private Sub MultiBlastHoleDrawingSettingsChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_MULTI_BLAST_HOLE_DRAWING_SETTINGS)
    End Sub
    ''' <summary>
    ''' Runs on every property change of the positioning settings, not only the mode, and recomputes
    ''' overlay visibility before announcing HolePositionSettings.
    ''' </summary>
    Private Sub HolePositionModeChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ShowGridAndCompassAndScale()
        OnPropertyChanged(NameOf(HolePositionSettings))
    End Sub
End Class
