Imports UUBase.Licensing.Interfaces

Namespace Licensing.Entities.Milarex

    ''' <summary>
    ''' The AEGIS licences held by the licensing system of the Milarex Vulcan host: InitializeAPI
    ''' connects to it, after which it tells whether a designer or an analyzer licence is free.
    ''' </summary>
    Public Class VulcanLicense
        Implements IVulcanLicense

        Private ReadOnly _system As New Global.VulcanLicensing.LicensingSystem()
        Private _systemValid As Boolean
        Private _designerAvailable As Boolean
        Private _analyzerAvailable As Boolean
        Private _errorMessage As String = String.Empty

        ''' <summary>Why the last connection failed; empty when it succeeded.</summary>
        Public ReadOnly Property ErrorMessage As String Implements IVulcanLicense.ErrorMessage
            Get
                Return _errorMessage
            End Get
        End Property

        Public Sub InitializeAPI() Implements IVulcanLicense.InitializeAPI
            _systemValid = False
            _designerAvailable = False
            _analyzerAvailable = False
            _errorMessage = String.Empty
            Try
                _system.Connect()
                _systemValid = True
                _designerAvailable = _system.IsLicenseFree("Designer")
                _analyzerAvailable = _system.IsLicenseFree("Analyzer")
            Catch ex As Global.VulcanLicensing.LicensingSystemException
                _errorMessage = ex.Message
            End Try
        End Sub

        Public Function IsSystemValid() As Boolean Implements IVulcanLicense.IsSystemValid
            Return _systemValid
        End Function

        Public Function IsValidDesignerLicenseAvailable() As Boolean Implements IVulcanLicense.IsValidDesignerLicenseAvailable
            Return _systemValid AndAlso _designerAvailable
        End Function

        Public Function IsValidAnalyzerLicenseAvailable() As Boolean Implements IVulcanLicense.IsValidAnalyzerLicenseAvailable
            Return _systemValid AndAlso _analyzerAvailable
        End Function

    End Class

    ''' <summary>Connects a <see cref="VulcanLicense"/> to its licensing system; the result is the connection's outcome.</summary>
    Public Class VulcanInitWorker
        Inherits LicenseCheckWorker

        Private ReadOnly _license As IVulcanLicense

        Public Sub New(license As IVulcanLicense)
            _license = license
        End Sub

        Protected Overrides Function Check() As Object
            _license.InitializeAPI()
            Return If(_license.IsSystemValid(), "The licensing system is initialized.", _license.ErrorMessage)
        End Function

        Protected Overrides Function KeepWatching(result As Object) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>
    ''' Watches a <see cref="VulcanLicense"/>: run with a period, it checks again while the designer
    ''' licence stays available and ends when it is lost. The result is whether it was available at
    ''' the last check.
    ''' </summary>
    Public Class VulcanLicenseCheckWorker
        Inherits LicenseCheckWorker

        Private ReadOnly _license As IVulcanLicense

        Public Sub New(license As IVulcanLicense)
            _license = license
        End Sub

        Protected Overrides Function Check() As Object
            Return _license.IsSystemValid() AndAlso _license.IsValidDesignerLicenseAvailable()
        End Function

        Protected Overrides Function KeepWatching(result As Object) As Boolean
            Return CBool(result)
        End Function

    End Class

End Namespace
