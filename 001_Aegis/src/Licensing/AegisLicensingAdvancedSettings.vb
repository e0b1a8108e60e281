' Holds the advanced licensing options as seven bindable properties and announces each change
' through PropertyChanged. Every setter compares the incoming value with the stored one and only
' assigns and raises the event when they differ, passing the matching PI_ constant as the property
' name. DefaultModules also forwards a changed value to the shared
' AegisLicenseManager.ClientServerLicenseManager before notifying. Load copies another instance
' through these same setters, and Clone builds a fresh instance and loads it, so both go through
' the setters' change checks and side effects.
Imports UUBase.Common.Configuration
Imports UUBase.Common.Core.Interfaces
Imports Aegis.Licensing.Managers

Namespace Licensing
Public Class AegisLicensingAdvancedSettings
    Implements IBindableObject

#Region "*** Properties ***"

#Region "*** CheckInOptions ***"
    Private mCheckInOptions As LicensingEnums.CheckInOptions
    Public Const PI_CHECK_IN_OPTIONS = "CheckInOptions"

    Public Property CheckInOptions() As LicensingEnums.CheckInOptions
        Get
            Return Me.mCheckInOptions
        End Get
        Set(ByVal value As LicensingEnums.CheckInOptions)
            ' Assigning the value already held raises no event, so rebinding or reloading
            ' identical settings stays silent.
            If value <> Me.mCheckInOptions Then
                Me.mCheckInOptions = value
                OnPropertyChanged(PI_CHECK_IN_OPTIONS)
            End If
        End Set
    End Property
#End Region

#Region "*** WarningFrequency ***"
    Private mWarningRequency As LicensingEnums.WarningFrequency
    Public Const PI_WARNING_FREQUENCY = "WarningFrequency"

    Public Property WarningFrequency() As LicensingEnums.WarningFrequency
        Get
            Return mWarningRequency
        End Get
        Set(ByVal value As LicensingEnums.WarningFrequency)
            If mWarningRequency <> value Then
                mWarningRequency = value
                OnPropertyChanged(PI_WARNING_FREQUENCY)
            End If
        End Set
    End Property
#End Region

#Region "*** WarningStart ***"
    Private mWarningStart As LicensingEnums.WarningStart
    Public Const PI_WARNING_START = "WarningStart"

    Public Property WarningStart() As LicensingEnums.WarningStart
        Get
            Return mWarningStart
        End Get
        Set(ByVal value As LicensingEnums.WarningStart)
            If mWarningStart <> value Then
                mWarningStart = value
                OnPropertyChanged(PI_WARNING_START)
            End If
        End Set
    End Property
#End Region

#Region "*** LastWarningMesage ***"
    ''' <summary>
    ''' Starts at DateTime.MinValue until set or loaded.
    ''' </summary>
    Private mLastWarningMessage As DateTime
    Public Const PI_LAST_WARNING_MESSAGE = "LastWarningMessage"

    Public Property LastWarningMessage() As DateTime
        Get
            Return mLastWarningMessage
        End Get
        Set(ByVal value As DateTime)
            ' DateTime equality compares ticks only, so a value that differs only in Kind counts
            ' as unchanged and raises nothing.
            If mLastWarningMessage <> value Then
                mLastWarningMessage = value
                OnPropertyChanged(PI_LAST_WARNING_MESSAGE)
            End If
        End Set
    End Property
#End Region

#Region "*** DefaultModules ***"
    Private mDefaultModules As LicensingEnums.AegisLicenseModules
    Public Const PI_DEFAULT_MODULES = "DefaultModules"

    Public Property DefaultModules() As LicensingEnums.AegisLicenseModules
        Get
            Return mDefaultModules
        End Get
        Set(ByVal value As LicensingEnums.AegisLicenseModules)
            If value <> Me.mDefaultModules Then
                Me.mDefaultModules = value
                ' The manager is updated only when it exists; when it is Nothing the new value is
                ' stored here alone.
                If AegisLicenseManager.ClientServerLicenseManager IsNot Nothing Then
                    AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain = value
                End If
                ' Raised after the manager update, so handlers already see ModulesToMaintain
                ' holding the new value.
                OnPropertyChanged(PI_DEFAULT_MODULES)
            End If
        End Set
    End Property
#End Region

#Region "*** ServerType ***"
    Private mServerType As LicensingEnums.ServerType
    Public Const PI_SERVER_TYPE = "ServerType"

    Public Property ServerType() As LicensingEnums.ServerType
        Get
            Return mServerType
        End Get
        Set(ByVal value As LicensingEnums.ServerType)
            If mServerType <> value Then
                mServerType = value
                OnPropertyChanged(PI_SERVER_TYPE)
            End If
        End Set
    End Property
#End Region

#Region "*** ReadOnlyModeOnStartup ***"
    Private mReadOnlyModeOnStartup As Boolean
    Public Const PI_READ_ONLY_MODE_ON_STARTUP = "ReadOnlyModeOnStartup"

    Public Property ReadOnlyModeOnStartup() As Boolean
        Get
            Return mReadOnlyModeOnStartup
        End Get
        Set(ByVal value As Boolean)
            If value <> mReadOnlyModeOnStartup Then
                mReadOnlyModeOnStartup = value
                OnPropertyChanged(PI_READ_ONLY_MODE_ON_STARTUP)
            End If
        End Set
    End Property
#End Region

#End Region

#Region "*** Implementation of IBindableObject ***"

    ''' <summary>
    ''' Implementing INotifyPropertyChanged.PropertyChanged here compiles only because
    ''' IBindableObject inherits that interface.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' With no subscribers RaiseEvent does nothing.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub Load(ByVal item As IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        ' TryCast yields Nothing for Nothing or any other type, and Load then leaves every
        ' property untouched.
        Dim settings As AegisLicensingAdvancedSettings = TryCast(item, AegisLicensingAdvancedSettings)
        If Not settings Is Nothing Then
            ' Copying through the setters means only differing properties fire, e.g. if just
            ' ServerType differs a single PropertyChanged("ServerType") is raised.
            Me.CheckInOptions = settings.CheckInOptions
            Me.WarningStart = settings.WarningStart
            Me.WarningFrequency = settings.WarningFrequency
            Me.LastWarningMessage = settings.LastWarningMessage
            Me.DefaultModules = settings.DefaultModules
            Me.ServerType = settings.ServerType
            Me.ReadOnlyModeOnStartup = settings.ReadOnlyModeOnStartup
        End If
    End Sub

    Public Function Clone() As IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        ' A new instance starts with default enum values, False and DateTime.MinValue.
        Dim clonedSettings As New AegisLicensingAdvancedSettings
        ' No one has subscribed yet, so the events go nowhere, but a non-default DefaultModules
        ' still reaches ClientServerLicenseManager.ModulesToMaintain through its setter.
        clonedSettings.Load(Me)
        Return clonedSettings
    End Function

#End Region
End Class
End Namespace
