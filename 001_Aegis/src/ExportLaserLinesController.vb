' Holds the settings of a laser-line export window as bindable properties and derives two flags
' from them. Each setter ignores an unchanged value and stores the new one. Most setters then call
' Update before raising PropertyChanged, so notifications for the derived EnableOk and
' EnableRingPivotOffsetDistance fire ahead of the property that caused them. EnableOk and
' ApplyDumpCorrectionFactor also raise their own Changed events after PropertyChanged.
' GetSuggestedFileName builds an .xlsx name from DefaultFileNameBase and a unit word.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Class ExportLaserLinesController
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Each PI_ constant spells the same name that NameOf yields for its property, so listeners can
    ''' compare PropertyChangedEventArgs.PropertyName against it.
    ''' </summary>
    Public Const PI_FIXED_DEFAULT_FILE_NAME_BASE As String = "DefaultFileNameBase"
    Private m_defaultFileNameBase As String
    Public Property DefaultFileNameBase As String
        Get
            Return m_defaultFileNameBase
        End Get
        Set(value As String)
            ' The comparison ignores case, so a change of case alone (e.g. "a" to "A") is dropped
            ' and the old text is kept; Nothing and an empty string are not equal here, so
            ' switching between them goes through.
            If String.Equals(value, m_defaultFileNameBase, StringComparison.InvariantCultureIgnoreCase) Then Exit Property
            m_defaultFileNameBase = value
            Update()
            OnPropertyChanged(NameOf(DefaultFileNameBase))
        End Set
    End Property

    Public Const PI_FIXED_EXPORT_FILE_NAME As String = "ExportFileName"
    Private m_exportFileName As String
    Public Property ExportFileName As String
        Get
            Return m_exportFileName
        End Get
        Set(value As String)
            If String.Equals(value, m_exportFileName, StringComparison.InvariantCultureIgnoreCase) Then Exit Property
            m_exportFileName = value
            ' Update runs before this property's own notification, so a listener sees EnableOk
            ' change first; e.g. setting "out.xlsx" on an empty name turns EnableOk from False to
            ' True.
            Update()
            OnPropertyChanged(NameOf(ExportFileName))
        End Set
    End Property

    Public Const PI_FIXED_ENABLE_OK As String = "EnableOk"
    Private m_enableOk As Boolean
    Public Property EnableOk As Boolean
        Get
            Return m_enableOk
        End Get
        Set(value As Boolean)
            ' This guard also ends the recursion: the setter calls Update, which assigns EnableOk
            ' again with the derived value, and the nested call stops here once the stored value
            ' matches.
            If value = m_enableOk Then Exit Property
            m_enableOk = value
            Update()
            OnPropertyChanged(NameOf(EnableOk))
            RaiseEvent EnableOkChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Raised with PropertyChanged, as is ApplyDumpCorrectionFactorChanged: the window's OK button and pivot
    ''' distance follow these (Mono's bindings follow a property's own Changed event, not PropertyChanged).
    ''' </summary>
    Public Event EnableOkChanged As EventHandler

    Public Const PI_PROJECT_TO_LOWEST_ELEVATION As String = "ProjectToLowestElevation"
    Private m_projectToLowestElevation As Boolean
    Public Property ProjectToLowestElevation As Boolean
        Get
            Return m_projectToLowestElevation
        End Get
        Set(value As Boolean)
            ' Unlike most setters, this one does not call Update, because neither derived flag
            ' reads it.
            If value = m_projectToLowestElevation Then Exit Property
            m_projectToLowestElevation = value
            OnPropertyChanged(NameOf(ProjectToLowestElevation))
        End Set
    End Property

    Public Const PI_FIXED_LASER_LINE_HORIZONTAL_OFFSET As String = "LaserLineHorizontalOffset"
    Private m_laserLineHorizontalOffset As Double
    Public Property LaserLineHorizontalOffset As Double
        Get
            Return m_laserLineHorizontalOffset
        End Get
        Set(value As Double)
            ' With Double equality, NaN never matches the stored value, so assigning NaN is always
            ' stored and announced.
            If value = m_laserLineHorizontalOffset Then Exit Property
            m_laserLineHorizontalOffset = value
            Update()
            OnPropertyChanged(NameOf(LaserLineHorizontalOffset))
        End Set
    End Property

    Public Const PI_FIXED_LASER_LINE_VERTICAL_OFFSET As String = "LaserLineVerticalOffset"
    Private m_laserLineVerticalOffset As Double
    Public Property LaserLineVerticalOffset As Double
        Get
            Return m_laserLineVerticalOffset
        End Get
        Set(value As Double)
            If value = m_laserLineVerticalOffset Then Exit Property
            m_laserLineVerticalOffset = value
            Update()
            OnPropertyChanged(NameOf(LaserLineVerticalOffset))
        End Set
    End Property

    Public Const PI_FIXED_APPLY_DUMP_CORRECTION_FACTOR As String = "ApplyDumpCorrectionFactor"
    Private m_applyDumpCorrectionFactor As Boolean
    Public Property ApplyDumpCorrectionFactor As Boolean
        Get
            Return m_applyDumpCorrectionFactor
        End Get
        Set(value As Boolean)
            If value = m_applyDumpCorrectionFactor Then Exit Property
            m_applyDumpCorrectionFactor = value
            ' Update copies this flag into EnableRingPivotOffsetDistance, so turning it on enables
            ' the pivot distance before this property's own notifications fire.
            Update()
            OnPropertyChanged(NameOf(ApplyDumpCorrectionFactor))
            RaiseEvent ApplyDumpCorrectionFactorChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Event ApplyDumpCorrectionFactorChanged As EventHandler

    Public Const PI_FIXED_RING_PIVOT_DISTANCE As String = "RingPivotDistance"
    Private m_ringPivotDistance As Double
    Public Property RingPivotDistance As Double
        Get
            Return m_ringPivotDistance
        End Get
        Set(value As Double)
            If value = m_ringPivotDistance Then Exit Property
            m_ringPivotDistance = value
            OnPropertyChanged(NameOf(RingPivotDistance))
        End Set
    End Property

    Public Const PI_FIXED_ENABLE_RING_PIVOT_OFFSET_DISTANCE As String = "EnableRingPivotOffsetDistance"
    Private m_enableRingPivotOffsetDistance As Boolean
    Public Property EnableRingPivotOffsetDistance As Boolean
        Get
            Return m_enableRingPivotOffsetDistance
        End Get
        Set(value As Boolean)
            If value = m_enableRingPivotOffsetDistance Then Exit Property
            m_enableRingPivotOffsetDistance = value
            OnPropertyChanged(NameOf(EnableRingPivotOffsetDistance))
        End Set
    End Property

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function GetSuggestedFileName(is_metric As Boolean) As String
        ' The resource string is a format pattern whose placeholder receives DefaultFileNameBase.
        ' The result is joined by an underscore to the metric or imperial resource word and given
        ' the .xlsx extension, then passed to MakeSafeFilename with '_' as its second argument.
        Dim base_file_name As String = String.Format(My.Resources.UI_Strings.str_Laser_Lines, DefaultFileNameBase)
        Return UUBase.Common.files.Paths.MakeSafeFilename($"{base_file_name}_{If(is_metric, My.Resources.UI_Strings.str_metric1, My.Resources.UI_Strings.str_imperial1)}.xlsx", "_"c)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub Update()
        ' Nothing or an empty name disables OK, but whitespace such as " " counts as a name.
        ' Fields start False and nothing runs Update until a setter does, so EnableOk stays False
        ' before the first change.
        EnableOk = Not String.IsNullOrEmpty(ExportFileName)
        EnableRingPivotOffsetDistance = ApplyDumpCorrectionFactor
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
End Class
