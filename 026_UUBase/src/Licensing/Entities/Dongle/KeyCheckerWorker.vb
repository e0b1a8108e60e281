Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.Entities.Dongle

    ''' <summary>
    ''' Reads the dongle on a background worker. FIND_DONGLE and Init read it once; VERIFY_STATE
    ''' watches the key of a known state and ends when that dongle is gone or another is attached.
    ''' The result is the <see cref="KeyState"/> read last.
    ''' </summary>
    Public Class KeyCheckerWorker
        Inherits LicenseCheckWorker
        Implements IKeyCheckerWorker

        Public Enum KeyCheckType
            FIND_DONGLE
            VERIFY_STATE
            Init
        End Enum

        Private ReadOnly _checkType As KeyCheckType
        Private ReadOnly _knownState As IAegisKeyState

        Public Sub New(check_type As KeyCheckType, Optional known_state As IAegisKeyState = Nothing)
            _checkType = check_type
            _knownState = known_state
        End Sub

        ''' <summary>Reads the dongle now, on the calling thread; errors of the read go into the state.</summary>
        Public Function PerformFullCheck() As KeyState
            Try
                Return KeyLok.ReadKey()
            Catch ex As KeyLok.DongleException
                Dim state As New KeyState With {.IsDonglePresent = False}
                state.Exceptions.Add(ex)
                Return state
            End Try
        End Function

        Protected Overrides Function Check() As Object
            Return PerformFullCheck()
        End Function

        ''' <summary>Only a verify check watches, and only while the known dongle is still the one attached.</summary>
        Protected Overrides Function KeepWatching(result As Object) As Boolean
            Dim state = DirectCast(result, KeyState)
            Return _checkType = KeyCheckType.VERIFY_STATE AndAlso _knownState IsNot Nothing AndAlso
                state.IsDonglePresent AndAlso state.SerialNumber = _knownState.SerialNumber
        End Function

    End Class

End Namespace
