''' <summary>
''' Holds the display settings of a priming-points grid: a shared unit choice, a row mode, whether
''' to prompt about keeping manual edits, and one settings object per column. Each scalar setter
''' stores a value only when it differs, then raises PropertyChanged with the property's name, so
''' bound code hears only real changes. Load copies another instance through those same setters and
''' has each column's settings load the matching column. Clone builds a fresh instance and fills it
''' through Load, and the interface Clone returns that copy.
''' </summary>
Public Class PrimingPointsGridSettings
    Implements IContainListOfColumnSettings, UUBase.Common.Core.Interfaces.IBindableObject

    Public ReadOnly Property PrimingPointPositionColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property ChargeIDColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property OrderIDColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property DetonatorColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property DetonatorIDColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property PrimerColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property PrimerIDColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property SlotColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property BlastColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property HoleIDColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property DelayColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property DelayNumberColumnSettings As BasicColumnDisplaySettings

#Region "Persistent Constants"
    Public Const PI_UNITS = "Units"

#End Region

    Public ReadOnly Property ColumnSettings As List(Of BasicColumnDisplaySettings) Implements IContainListOfColumnSettings.ColumnSettings

    Public Property Units As CalteNor.AwesomeGridEnumerations.GridUnits Implements IContainListOfColumnSettings.Units
        Get
            Return mUnits
        End Get
        Set(value As CalteNor.AwesomeGridEnumerations.GridUnits)
            ' Returning on an unchanged value keeps both events from firing when nothing changed.
            If mUnits = value Then Return
            ' Captured before the assignment so the check below can tell whether the value crossed
            ' into or out of ColumnSpecific.
            Dim wasSpecific = ColumnSpecificUnitsEnabled
            mUnits = value
            OnPropertyChanged("Units")
            ' The second event fires only on that crossing. Going from another unit to
            ' ColumnSpecific raises both events, while moving between two non-ColumnSpecific units
            ' raises only PropertyChanged.
            If wasSpecific = ColumnSpecificUnitsEnabled Then Return
            RaiseEvent ColumnSpecificUnitsEnabledChanged(Me)
        End Set
    End Property
    Private mUnits As CalteNor.AwesomeGridEnumerations.GridUnits

    ''' <summary>
    ''' True only when Units is ColumnSpecific; it has no storage of its own, so its change is
    ''' signalled from the Units setter.
    ''' </summary>
    Public ReadOnly Property ColumnSpecificUnitsEnabled As Boolean Implements IContainListOfColumnSettings.ColumnSpecificUnitsEnabled
        Get
            Return (Units = CalteNor.AwesomeGridEnumerations.GridUnits.ColumnSpecific)
        End Get
    End Property

    ''' <summary>
    ''' Event for when the column specific units enabled status changes.
    ''' </summary>
    Public Event ColumnSpecificUnitsEnabledChanged As IContainListOfColumnSettings.ColumnSpecificUnitsEnabledChangedEventHandler Implements IContainListOfColumnSettings.ColumnSpecificUnitsEnabledChanged

#Region "Persistent Constants"
    Public Const PI_DISPLAY_MODE = "DisplayMode"
#End Region

    ''' <summary>
    ''' Row mode for how to display the priming point data
    ''' </summary>
    Public Property DisplayMode As PrimingPointGridDisplayMode
        Get
            Return mRowMode
        End Get
        Set(value As PrimingPointGridDisplayMode)
            If mRowMode = value Then Return
            mRowMode = value
            OnPropertyChanged("DisplayMode")
        End Set
    End Property
    Private mRowMode As PrimingPointGridDisplayMode

    <System.ComponentModel.TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum PrimingPointGridDisplayMode

        <LocalizableDescriptionAttribute("str_Priming_Points_in_Charge")>
        SelectedCharge = 0

        <LocalizableDescriptionAttribute("str_Priming_Points_in_Hole")>
        SelectedHole = 1

        <LocalizableDescriptionAttribute("str_Priming_Points_in_Ring")>
        SelectedRing = 2
    End Enum

#Region "Persistent Constants"
    ''' <summary>
    ''' The stored key string differs from the name of the property it labels,
    ''' PromptToKeepManualEdits.
    ''' </summary>
    Public Const PI_PROMPT_USER_AFTER_CHANGES = "PromptUserToAcceptEveryChange"
#End Region

    Public Property PromptToKeepManualEdits As Boolean
        Get
            Return mPromptToKeepManualEdits
        End Get
        Set(value As Boolean)
            If mPromptToKeepManualEdits = value Then Return
            mPromptToKeepManualEdits = value
            OnPropertyChanged("PromptToKeepManualEdits")
        End Set
    End Property
    Private mPromptToKeepManualEdits As Boolean

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements UUBase.Common.Core.Interfaces.IBindableObject.PropertyChanged


    ''' <summary>
    ''' Setters pass their property name as a literal string, so renaming a property means changing
    ''' that string too.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub
    Public Sub Load(settings As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        ' Anything that is not a PrimingPointsGridSettings, including Nothing, is ignored and
        ' leaves this instance unchanged.
        Dim other = TryCast(settings, PrimingPointsGridSettings)
        If other Is Nothing Then Return
        ' Going through the setters means only differing values raise PropertyChanged, and Units
        ' may also raise ColumnSpecificUnitsEnabledChanged.
        Units = other.Units
        DisplayMode = other.DisplayMode
        PromptToKeepManualEdits = other.PromptToKeepManualEdits
        ' The column objects are not replaced; each existing one loads from its counterpart on the
        ' other instance.
        OrderIDColumnSettings.Load(other.OrderIDColumnSettings)
        BlastColumnSettings.Load(other.BlastColumnSettings)
        SlotColumnSettings.Load(other.SlotColumnSettings)
        HoleIDColumnSettings.Load(other.HoleIDColumnSettings)
        ChargeIDColumnSettings.Load(other.ChargeIDColumnSettings)
        PrimingPointPositionColumnSettings.Load(other.PrimingPointPositionColumnSettings)
        DetonatorColumnSettings.Load(other.DetonatorColumnSettings)
        PrimerColumnSettings.Load(other.PrimerColumnSettings)
        DetonatorIDColumnSettings.Load(other.DetonatorIDColumnSettings)
        PrimerIDColumnSettings.Load(other.PrimerIDColumnSettings)
        DelayColumnSettings.Load(other.DelayColumnSettings)
        DelayNumberColumnSettings.Load(other.DelayNumberColumnSettings)
    End Sub

    Public Function Clone() As PrimingPointsGridSettings
        Dim obj As New PrimingPointsGridSettings
        ' The new instance starts from default values and then takes every setting from this one.
        obj.Load(Me)
        Return obj
    End Function

    ''' <summary>
    ''' Serves the interface's Clone by returning the typed copy.
    ''' </summary>
    Public Function BindableObjectClone() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        Return Clone()
    End Function
End Class
