Imports UUBase.Licensing.Exceptions
Imports UUBase.Licensing.Interfaces

Namespace Licensing.Entities

    ''' <summary>
    ''' A seat of the SelneVia network licence for an AEGIS feature, taken by Lock through the
    ''' SelneVia licence API.
    ''' </summary>
    Public Class SelneViaLicense
        Implements ISelneViaLicense

        Public Enum AegisFeature
            Designer
            Analyzer
        End Enum

        ''' <summary>
        ''' One API object per instance, created with it; every Lock goes through this same object.
        ''' </summary>
        Private ReadOnly _network As New Global.SelneViaLicensing.NetworkLicense()
        ''' <summary>
        ''' Nothing until a Lock succeeds, then the feature locked last.
        ''' </summary>
        Private _lockedFeature As AegisFeature?

        Public ReadOnly Property IsFeatureLocked As Boolean Implements ISelneViaLicense.IsFeatureLocked
            Get
                Return _lockedFeature.HasValue
            End Get
        End Property

        Public Sub Lock(feature As AegisFeature) Implements ISelneViaLicense.Lock
            Try
                ' The feature's enumeration name, Designer or Analyzer, is the name handed to the
                ' API.
                _network.Lock(feature.ToString())
            Catch ex As Global.SelneViaLicensing.NetworkLicenseException
                ' The API's failure is rethrown with its message, and the next line is skipped, so
                ' IsFeatureLocked keeps its earlier value.
                Throw New LicensingSystemUnavailableException(ex.Message)
            End Try
            _lockedFeature = feature
        End Sub

    End Class

End Namespace
