Imports System.ComponentModel

Public Class SurveyedHolesManualImportGridSettings
    Implements UUBase.Common.Core.Interfaces.IBindableObject

    ''' <summary>
    ''' Raised through OnPropertyChanged by every setter below, and only when the stored value
    ''' actually changes, so bound listeners never see redundant notifications.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Callers pass one of the PI_ constants so the event name matches the public property name
    ''' that binding looks up.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    ''' <summary>
    ''' Protected, so a derived class can write the field directly, which skips the change check and
    ''' the PropertyChanged notification.
    ''' </summary>
    Protected _numDecimalDigits As Integer
    Public Const PI_DECIMAL_DIGITS As String = "NumDecimalDigits"
    Public Property NumDecimalDigits As Integer
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Integer)

            ' Equal values exit before assignment; the same early exit guards every setter in the
            ' class.
            If _numDecimalDigits = value Then Exit Property

            _numDecimalDigits = value

            OnPropertyChanged(PI_DECIMAL_DIGITS)
        End Set
    End Property


    Private _showTrailingZeros As Boolean
    Public Const PI_TRAILING_ZEROS As String = "ShowTrailingZeros"

    Public Property ShowTrailingZeros As Boolean
        Get
            Return _showTrailingZeros
        End Get
        Set(value As Boolean)
            If _showTrailingZeros = value Then Exit Property
            _showTrailingZeros = value
            OnPropertyChanged(PI_TRAILING_ZEROS)
        End Set
    End Property

    Private _units As CalteNor.AwesomeGridEnumerations.GridUnits
    Public Const PI_UNITS As String = "Units"
    Public Property Units As CalteNor.AwesomeGridEnumerations.GridUnits
        Get
            Return _units
        End Get
        Set(value As CalteNor.AwesomeGridEnumerations.GridUnits)
            If _units = value Then Exit Property

            _units = value
            OnPropertyChanged(PI_UNITS)
        End Set
    End Property

    Private _is_project_metric As Boolean
    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"
    Public Property IsProjectMetric As Boolean
        Get
            Return _is_project_metric
        End Get
        Set(value As Boolean)
            If _is_project_metric = value Then Exit Property

            _is_project_metric = value
            OnPropertyChanged(PI_IS_PROJECT_METRIC)
        End Set
    End Property

    Private _errorThresholdSettings As SurveyedHoleImportGridErrorThreshholdSettings
    Public Const PI_ERROR_THRESHOLD_SETTINGS As String = "ErrorThresholdSettings"
    Public Property ErrorThresholdSettings As SurveyedHoleImportGridErrorThreshholdSettings
        Get
            ' Lazy creation goes through the property setter, so the first read of this property
            ' on a fresh object raises PropertyChanged for ErrorThresholdSettings.
            If _errorThresholdSettings Is Nothing Then
                Me.ErrorThresholdSettings = New SurveyedHoleImportGridErrorThreshholdSettings()
            End If

            Return _errorThresholdSettings
        End Get
        Set(value As SurveyedHoleImportGridErrorThreshholdSettings)
            ' Comparison is by reference, so assigning a different instance holding identical
            ' thresholds still replaces the object and raises the event.
            If value Is _errorThresholdSettings Then Exit Property
            _errorThresholdSettings = value
            OnPropertyChanged(PI_ERROR_THRESHOLD_SETTINGS)
        End Set
    End Property

    ''' <summary>
    ''' Satisfies the interface's Clone by delegating to the strongly typed Clone below.
    ''' </summary>
    Public Function BindableObjectClone() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone

        Return Me.Clone()
    End Function

    Public Function Clone() As SurveyedHolesManualImportGridSettings
        ' The object initializer runs each setter in turn on the new instance, so each non-default
        ' value raises PropertyChanged on the clone, which has no listeners yet.
        Dim return_val As New SurveyedHolesManualImportGridSettings With {
            .ShowTrailingZeros = Me.ShowTrailingZeros,
            .Units = Me.Units,
            .IsProjectMetric = Me.IsProjectMetric,
            .NumDecimalDigits = Me.NumDecimalDigits
            }


        ' Reading ErrorThresholdSettings on the clone creates its own instance, and Load fills it
        ' from this object's thresholds, so the clone is not handed this object's instance.
        return_val.ErrorThresholdSettings.Load(Me.ErrorThresholdSettings)

        Return return_val
    End Function

    Public Sub Load(settings As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load

        ' TryCast yields Nothing both for a Nothing argument and for another IBindableObject type,
        ' and either case leaves this object unchanged.
        Dim cast_settings As SurveyedHolesManualImportGridSettings = TryCast(settings, SurveyedHolesManualImportGridSettings)

        If cast_settings Is Nothing Then Exit Sub

        Me.ShowTrailingZeros = cast_settings.ShowTrailingZeros
        Me.Units = cast_settings.Units
        Me.NumDecimalDigits = cast_settings.NumDecimalDigits
        ' Loads into the existing or lazily created thresholds object instead of replacing the
        ' reference.
        Me.ErrorThresholdSettings.Load(cast_settings.ErrorThresholdSettings)

    End Sub

    ''' <summary>
    ''' Produces one decimal digit with trailing zeros shown, in Project units, for example a value
    ''' displayed as 2.0 rather than 2; IsProjectMetric keeps its Boolean default of False.
    ''' </summary>
    Public Shared Function DefaultValue() As SurveyedHolesManualImportGridSettings
        Dim return_val As New SurveyedHolesManualImportGridSettings()
        return_val.NumDecimalDigits = 1
        return_val.ShowTrailingZeros = True
        return_val.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        return_val.ErrorThresholdSettings = SurveyedHoleImportGridErrorThreshholdSettings.DefaultValue()

        Return return_val
    End Function
End Class
