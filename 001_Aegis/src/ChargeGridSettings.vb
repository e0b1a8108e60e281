' Holds the display settings for a charge grid: a unit mode, a display mode, a prompt flag and
' eleven column settings objects, each created once per instance and never replaced. Setters raise
' PropertyChanged only when the value actually changes, and the Units setter also raises
' ColumnSpecificUnitsEnabledChanged when the mode moves into or out of ColumnSpecific. Load copies
' another instance's values into this one through those setters and the column objects' own Load.
' Clone builds a fresh instance and fills it with Load.
Imports System.ComponentModel
Imports CalteNor.AwesomeGridEnumerations
Imports UUBase.Common.Core.Interfaces
Imports UUBase

Public Class ChargeGridSettings
    Implements IBindableObject, IContainListOfColumnSettings

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so outside code can raise a notification; the name passed is used exactly as given.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Read-only auto properties with initializers, so each settings instance owns its column
    ''' objects and Load must update them in place rather than swap references.
    ''' </summary>
    Readonly Property ChargeLengthColumnSettings As New DecimalUnitColumnDisplaySettings
    Readonly Property ChargeCollarColumnSettings As New DecimalUnitColumnDisplaySettings
    Readonly Property ChargeToeColumnSettings As New DecimalUnitColumnDisplaySettings

    Readonly Property ChargeIDColumnSettings As New BasicColumnDisplaySettings
    Readonly Property ChargeOrderIDColumnSettings As New BasicColumnDisplaySettings
    Readonly Property ChargeExplosiveColumnSettings As New BasicColumnDisplaySettings
    Readonly Property ChargeExplosiveIDColumnSettings As New BasicColumnDisplaySettings
    Readonly Property ChargeSlotColumnSettings As New BasicColumnDisplaySettings
    Readonly Property ChargeBlastColumnSettings As New BasicColumnDisplaySettings

    Readonly Property ChargeDiameterColumnSettings As New DecimalUnitColumnDisplaySettings
    Readonly Property ChargeHoleIDColumnSettings As New BasicColumnDisplaySettings

    ''' <summary>
    ''' ColumnSettings hands out this very list, so callers share it rather than getting a copy.
    ''' </summary>
    ReadOnly _listOfColumnSettings As New List(Of BasicColumnDisplaySettings)

#End Region

#Region " PI_UNITS "

    Public Const PI_UNITS As String = "Units"
    Private _units As GridUnits = GridUnits.Project
    Public Property Units As GridUnits Implements IContainListOfColumnSettings.Units
        Set(value As GridUnits)
            ' Read before the assignment so the old mode can be compared afterwards. For example,
            ' Project to ColumnSpecific turns it from False to True and raises both events, while
            ' a change between two values other than ColumnSpecific raises only PropertyChanged.
            Dim previousValue = ColumnSpecificUnitsEnabled
            If _units <> value Then
                _units = value
                OnPropertyChanged(PI_UNITS)

                'UNITS
                If previousValue <> ColumnSpecificUnitsEnabled Then
                    RaiseEvent ColumnSpecificUnitsEnabledChanged(Me)
                End If


            End If
        End Set
        Get
            Return _units
        End Get
    End Property

    ''' <summary>
    ''' Derived from Units with no field of its own, so it changes only through the Units setter.
    ''' </summary>
    ReadOnly Property ColumnSpecificUnitsEnabled As Boolean Implements IContainListOfColumnSettings.ColumnSpecificUnitsEnabled
        Get
            Return Units = GridUnits.ColumnSpecific
        End Get
    End Property

    Public Event ColumnSpecificUnitsEnabledChanged As IContainListOfColumnSettings.ColumnSpecificUnitsEnabledChangedEventHandler Implements IContainListOfColumnSettings.ColumnSpecificUnitsEnabledChanged

#End Region

#Region " Display Mode "

    ''' <summary>
    ''' The attributes link each member to a resource key for its displayed text.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Enum ChargeGridDisplayMode
        <LocalizableDescription("str_Selected_Hole")> SelectedHole
        <LocalizableDescription("str_Selected_Ring")> SelectedRing
    End Enum

    Public Const PI_DISPLAY_MODE As String = "DisplayMode"

    ReadOnly Property ColumnSettings As List(Of BasicColumnDisplaySettings) Implements IContainListOfColumnSettings.ColumnSettings
        Get
            Return _listOfColumnSettings
        End Get
    End Property

    ''' <summary>
    ''' New instances start in SelectedHole mode.
    ''' </summary>
    Private _displayMode As ChargeGridDisplayMode = ChargeGridDisplayMode.SelectedHole
    Property DisplayMode As ChargeGridDisplayMode
        Set(value As ChargeGridDisplayMode)
            If _displayMode <> value Then
                _displayMode = value
                OnPropertyChanged(PI_DISPLAY_MODE)
            End If
        End Set
        Get
            Return _displayMode
        End Get
    End Property

#End Region

#Region " PI_PromptUserAfterChange "

    Public Const PI_PROMPT_USER_AFTER_CHANGES As String = "PromptUserToAcceptEveryChange"
    Private _promptToAcceptChangeAfterEveryEdit As Boolean = False
    Property PromptToKeepManualEdits As Boolean
        Set(value As Boolean)
            If _promptToAcceptChangeAfterEveryEdit <> value Then
                _promptToAcceptChangeAfterEveryEdit = value
                OnPropertyChanged(PI_PROMPT_USER_AFTER_CHANGES)

            End If
        End Set
        Get
            Return _promptToAcceptChangeAfterEveryEdit
        End Get
    End Property

#End Region

#Region "Load"

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        ' TryCast yields Nothing for a null argument or for any other IBindableObject type, so
        ' such input leaves this instance unchanged.
        Dim source = TryCast(settings, ChargeGridSettings)

        If source IsNot Nothing Then
            ' Units is copied first, so any ColumnSpecificUnitsEnabledChanged handlers run before
            ' the column settings below have been copied.
            Units = source.Units
            DisplayMode = source.DisplayMode
            PromptToKeepManualEdits = source.PromptToKeepManualEdits

            ' Each column object keeps its identity; only its content follows the source, through
            ' that object's own Load.
            ChargeOrderIDColumnSettings.Load(source.ChargeOrderIDColumnSettings)

            ChargeBlastColumnSettings.Load(source.ChargeBlastColumnSettings)
            ChargeSlotColumnSettings.Load(source.ChargeSlotColumnSettings)
            ChargeHoleIDColumnSettings.Load(source.ChargeHoleIDColumnSettings)
            ChargeIDColumnSettings.Load(source.ChargeIDColumnSettings)

            ChargeCollarColumnSettings.Load(source.ChargeCollarColumnSettings)
            ChargeToeColumnSettings.Load(source.ChargeToeColumnSettings)
            ChargeLengthColumnSettings.Load(source.ChargeLengthColumnSettings)
            ChargeDiameterColumnSettings.Load(source.ChargeDiameterColumnSettings)

            ChargeExplosiveColumnSettings.Load(source.ChargeExplosiveColumnSettings)
            ChargeExplosiveIDColumnSettings.Load(source.ChargeExplosiveIDColumnSettings)
        End If

    End Sub

#End Region

#Region "IBindableObject"

    ''' <summary>
    ''' Exposes the typed Clone under the interface, so the public Clone can return
    ''' ChargeGridSettings directly.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Function Clone() As ChargeGridSettings

        ' The new instance builds its own column objects, separate from this one's, and Load then
        ' fills them.
        Dim newSettings As New ChargeGridSettings
        newSettings.Load(Me)
        Return newSettings

    End Function


#End Region

End Class
