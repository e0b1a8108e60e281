Imports System.ComponentModel
Imports UUBase.Common.Enumerations

''' <summary>
''' BaseGlobalDisplayUnitsControl has a Units property and follows the project's metric setting from the global settings.
''' Derived classes may use the Units property in their properties, but this is not required.
''' </summary>
Partial Public Class BaseGlobalDisplayUnitsControl
    Inherits BaseGlobalUserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Identifies an imperial or metric display unit.
    ''' </summary>
    Private _units As UnitEnumerations.DisplayUnitType


    ''' <summary>
    ''' Notifications pass literal strings, so renaming a property means updating both the constant
    ''' and the literal.
    ''' </summary>
    Public Const PI_UNITS As String = "Units"
    Private _blnIsProjectMetric As Boolean
    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"
    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"

    Public Sub New()
    End Sub

    ''' <summary>A control that shows its values in the units of the settings' active project.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        Me.GlobalSettings = globalSettings
    End Sub

    Public Overrides Property GlobalSettings() As GlobalSettings
        Set(ByVal value As GlobalSettings)
            ' The metric flag is written to the field directly, so no PropertyChanged is raised.
            ' It is left unchanged when _global is Nothing.
            MyBase.GlobalSettings = value
            If _global Is Nothing Then Exit Property
            _blnIsProjectMetric = _global.ActiveProject.Metric
        End Set
        Get
            Return MyBase.GlobalSettings
        End Get
    End Property
    ''' <summary>
    ''' Identifies an imperial or metric display unit.
    ''' </summary>
    Overridable Property Units As UnitEnumerations.DisplayUnitType
        Get
            Return _units
        End Get
        Set(ByVal value As UnitEnumerations.DisplayUnitType)
            ' Notifications fire only on an actual change.
            If Not _units = value Then
                _units = value
                OnPropertyChanged("Units")
                OnPropertyChanged("DisplayBaseUnits")
            End If
        End Set
    End Property

    ''' <summary>
    ''' True if units are metric and not imperial.
    ''' </summary>
    Overridable Property IsProjectMetric() As Boolean
        Get
            Return _blnIsProjectMetric
        End Get
        Set(ByVal value As Boolean)
            If Not _blnIsProjectMetric = value Then
                _blnIsProjectMetric = value
                OnPropertyChanged("IsProjectMetric")
                ' Units is also raised so that bindings to unit-dependent values re-evaluate when
                ' the project system changes.
                OnPropertyChanged("Units")
            End If
        End Set
    End Property


    Private _blnDisplayBaseUnits As Boolean
    ''' <summary>
    ''' Return if the display system is the UU base unit system.
    ''' </summary>
    Public ReadOnly Property DisplayBaseUnits() As Boolean
        Get
            ' Metric_mixture returns the value cached by the last read under another unit type.
            ' The field starts False.
            If Units = UnitEnumerations.DisplayUnitType.Metric_mixture Then
                Return _blnDisplayBaseUnits
            End If

            ' AndAlso binds tighter than OrElse. The result is True for Metric_mm in a metric
            ' project, or for Metric_inches whatever the project's setting.
            _blnDisplayBaseUnits = _blnIsProjectMetric AndAlso Units = UnitEnumerations.DisplayUnitType.Metric_mm OrElse _
                Units = UnitEnumerations.DisplayUnitType.Metric_inches OrElse _
                Units = UnitEnumerations.DisplayUnitType.Metric_mixture AndAlso _blnDisplayBaseUnits

            Return _blnDisplayBaseUnits
        End Get
    End Property

    'INotifyPropertyChanged interface implementation
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
