' Holds four numeric error thresholds (toe, collar, length, rotation) as bindable settings that
' raise PropertyChanged when a value really changes. Each setter compares the new value with the
' stored one using DoubleHelper.DoubleEquals at a 0.000001 tolerance and only stores and notifies
' when they differ. Clone and Load copy all four values between instances, and DefaultValue builds
' a fresh instance with the starting values.
Imports System.ComponentModel

Imports UUBase.Common.Math
Imports UUBase.Common.Core.Interfaces
Public Class SurveyedHoleImportGridErrorThreshholdSettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

#Region "Properties"
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter calls this with its matching PI_ constant, so the event's property name equals
    ''' the property's own name, which is what bindings look up.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    ''' <summary>
    ''' The constant text matches the property name, so callers can compare against it instead of a
    ''' literal string.
    ''' </summary>
    Public Const PI_TOE_ERROR_THRESHOLD As String = "ToeErrorThreshold"
    Private m_ToeErrorThreshold As Double
    Public Property ToeErrorThreshold As Double
        Get
            Return m_ToeErrorThreshold
        End Get
        Set(value As Double)
            ' An assignment that DoubleEquals treats as equal at the 0.000001 tolerance exits
            ' here, so the value is kept and no PropertyChanged is raised.
            If DoubleHelper.DoubleEquals(value, m_ToeErrorThreshold, 0.000001) Then Exit Property
            m_ToeErrorThreshold = value
            OnPropertyChanged(PI_TOE_ERROR_THRESHOLD)
        End Set
    End Property


    Public Const PI_COLLAR_ERROR_THRESHOLD As String = "CollarErrorThreshold"
    Private m_CollarErrorThreshold As Double
    Public Property CollarErrorThreshold As Double
        Get
            Return m_CollarErrorThreshold
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_CollarErrorThreshold, 0.000001) Then Exit Property
            m_CollarErrorThreshold = value
            OnPropertyChanged(PI_COLLAR_ERROR_THRESHOLD)
        End Set
    End Property


    Public Const PI_LENGTH_ERROR_THRESHOLD As String = "LengthErrorThreshold"
    Private m_LengthErrorThreshold As Double
    Public Property LengthErrorThreshold As Double
        Get
            Return m_LengthErrorThreshold
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_LengthErrorThreshold, 0.000001) Then Exit Property
            m_LengthErrorThreshold = value
            OnPropertyChanged(PI_LENGTH_ERROR_THRESHOLD)
        End Set
    End Property


    Public Const PI_ROTATION_ERROR_THRESHOLD As String = "RotationErrorThreshold"
    Private m_RotationErrorThreshold As Double
    Public Property RotationErrorThreshold As Double
        Get
            Return m_RotationErrorThreshold
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_RotationErrorThreshold, 0.000001) Then Exit Property
            m_RotationErrorThreshold = value
            OnPropertyChanged(PI_ROTATION_ERROR_THRESHOLD)
        End Set
    End Property

#End Region

#Region "Standard Functions"
    ''' <summary>
    ''' Satisfies IBindableObject.Clone by returning the typed copy from Clone.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As SurveyedHoleImportGridErrorThreshholdSettings
        ' The new instance starts with all four fields at zero, and the initializer then sets each
        ' one through its setter.
        Dim sett As New SurveyedHoleImportGridErrorThreshholdSettings With {
           .ToeErrorThreshold = ToeErrorThreshold,
           .RotationErrorThreshold = RotationErrorThreshold,
           .CollarErrorThreshold = CollarErrorThreshold,
           .LengthErrorThreshold = LengthErrorThreshold
       }
        Return sett
    End Function

    ''' <summary>
    ''' Any argument that is Nothing or another type is ignored. Values are copied through the
    ''' setters, so only thresholds that actually differ raise PropertyChanged on this instance.
    ''' </summary>
    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        Dim setts = TryCast(settings, SurveyedHoleImportGridErrorThreshholdSettings)
        If setts Is Nothing Then Exit Sub

        ToeErrorThreshold = setts.ToeErrorThreshold
        RotationErrorThreshold = setts.RotationErrorThreshold
        CollarErrorThreshold = setts.CollarErrorThreshold
        LengthErrorThreshold = setts.LengthErrorThreshold
    End Sub

    ''' <summary>
    ''' Each call returns a new instance, so changing one caller's defaults cannot affect another's.
    ''' </summary>
    Public Shared Function DefaultValue() As SurveyedHoleImportGridErrorThreshholdSettings
        Return New SurveyedHoleImportGridErrorThreshholdSettings With {
            .ToeErrorThreshold = 2.0,
            .RotationErrorThreshold = 5.0,
            .CollarErrorThreshold = 2.0,
            .LengthErrorThreshold = 2.0
            }
    End Function
#End Region

End Class
