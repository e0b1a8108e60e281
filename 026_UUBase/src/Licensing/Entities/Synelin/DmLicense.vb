Imports UUBase.Licensing.Exceptions
Imports UUBase.Licensing.Interfaces

Namespace Licensing.Entities.Synelin

    ''' <summary>
    ''' A seat of the Synelin (Datamine) network licence for an AEGIS feature: Find tells whether one
    ''' is free, Lock takes it for the window, Unlock gives it back. Stand-in for the Synelin
    ''' licensing system, which this build cannot have: no seat is ever free and a lock is refused.
    ''' </summary>
    Public Class DmLicense
        Implements IDMLicense

        Public Enum AegisFeature
            Designer
            Analyzer
        End Enum

        Private _lockedFeature As AegisFeature?

        Public ReadOnly Property Locked As Boolean Implements IDMLicense.Locked
            Get
                Return _lockedFeature.HasValue
            End Get
        End Property

        Public Function Find(window_handle As IntPtr, feature As AegisFeature) As Boolean Implements IDMLicense.Find
            Return IsSeatFree(feature)
        End Function

        Public Sub Lock(window_handle As IntPtr, feature As AegisFeature) Implements IDMLicense.Lock
            If Not IsSeatFree(feature) Then
                Throw New LicensingSystemUnavailableException(String.Format("No Synelin {0} licence could be locked: the Synelin licensing system is not available on this machine.", feature))
            End If
            _lockedFeature = feature
        End Sub

        Public Sub Unlock() Implements IDMLicense.Unlock
            _lockedFeature = Nothing
        End Sub

        ''' <summary>Whether the licensing system has a free seat for the feature: never, here.</summary>
        Private Shared Function IsSeatFree(feature As AegisFeature) As Boolean
            Return False
        End Function

    End Class

End Namespace

Namespace Licensing.Entities.Datamine

    ''' <summary>The Synelin licence seat under the name the Datamine licence manager uses.</summary>
    Public Class DmLicense
        Inherits Synelin.DmLicense
    End Class

End Namespace
