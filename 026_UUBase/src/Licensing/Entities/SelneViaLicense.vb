Imports UUBase.Licensing.Exceptions
Imports UUBase.Licensing.Interfaces

Namespace Licensing.Entities

    ''' <summary>
    ''' A seat of the SelneVia network licence for an AEGIS feature, taken by Lock. Stand-in for the
    ''' SelneVia licensing system, which this build cannot have: a lock is refused and no feature is
    ''' ever locked.
    ''' </summary>
    Public Class SelneViaLicense
        Implements ISelneViaLicense

        Public Enum AegisFeature
            Designer
            Analyzer
        End Enum

        Private _lockedFeature As AegisFeature?

        Public ReadOnly Property IsFeatureLocked As Boolean Implements ISelneViaLicense.IsFeatureLocked
            Get
                Return _lockedFeature.HasValue
            End Get
        End Property

        Public Sub Lock(feature As AegisFeature) Implements ISelneViaLicense.Lock
            If Not IsSeatFree(feature) Then
                Throw New LicensingSystemUnavailableException(String.Format("No SelneVia {0} licence could be locked: the SelneVia licensing system is not available on this machine.", feature))
            End If
            _lockedFeature = feature
        End Sub

        ''' <summary>Whether the licensing system has a free seat for the feature: never, here.</summary>
        Private Shared Function IsSeatFree(feature As AegisFeature) As Boolean
            Return False
        End Function

    End Class

End Namespace
