Imports UUBase.Licensing.Exceptions
Imports UUBase.Licensing.Interfaces

Namespace Licensing.Entities.Synelin

    ''' <summary>
    ''' A seat of the Synelin (Datamine) network licence for an AEGIS feature: Find tells whether one
    ''' is free, Lock takes it for the window, Unlock gives it back, through the Datamine licence API.
    ''' </summary>
    Public Class DmLicense
        Implements IDMLicense

        Public Enum AegisFeature
            Designer
            Analyzer
        End Enum

        Private ReadOnly _network As New Global.DatamineLicensing.NetworkLicense()
        Private _lockedFeature As AegisFeature?

        Public ReadOnly Property Locked As Boolean Implements IDMLicense.Locked
            Get
                Return _lockedFeature.HasValue
            End Get
        End Property

        Public Function Find(window_handle As IntPtr, feature As AegisFeature) As Boolean Implements IDMLicense.Find
            Return _network.IsSeatFree(window_handle, feature.ToString())
        End Function

        Public Sub Lock(window_handle As IntPtr, feature As AegisFeature) Implements IDMLicense.Lock
            Try
                _network.Lock(window_handle, feature.ToString())
            Catch ex As Global.DatamineLicensing.NetworkLicenseException
                Throw New LicensingSystemUnavailableException(ex.Message)
            End Try
            _lockedFeature = feature
        End Sub

        Public Sub Unlock() Implements IDMLicense.Unlock
            If _lockedFeature.HasValue Then _network.Unlock()
            _lockedFeature = Nothing
        End Sub

    End Class

End Namespace

Namespace Licensing.Entities.Datamine

    ''' <summary>The Synelin licence seat under the name the Datamine licence manager uses.</summary>
    Public Class DmLicense
        Inherits Synelin.DmLicense
    End Class

End Namespace
