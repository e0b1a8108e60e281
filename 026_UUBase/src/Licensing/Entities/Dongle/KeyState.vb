Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.Entities.Dongle

    ''' <summary>What a read of the dongle found (see <see cref="IKeyState"/>).</summary>
    Public Class KeyState
        Implements IKeyState

        ''' <summary>
        ''' Only this flag is set when a read fails; the other properties then keep their defaults
        ''' (zero, Nothing), so read them only when it is True.
        ''' </summary>
        Public Property IsDonglePresent As Boolean Implements IKeyState.IsDonglePresent
        Public Property SerialNumber As UShort Implements IKeyState.SerialNumber
        Public Property LicenseCode As UShort Implements IKeyState.LicenseCode
        Public Property Version As Integer Implements IKeyState.Version
        Public Property ExpiryDate As Date? Implements IKeyState.ExpiryDate
        Public Property TrialDaysLeft As Integer Implements IKeyState.TrialDaysLeft
        Public Property Features As UInteger Implements IKeyState.Features
        ''' <summary>
        ''' The list is created with the instance and cannot be replaced, only filled;
        ''' PerformFullCheck adds a driver error here, which is then the only sign of why the dongle
        ''' was not found.
        ''' </summary>
        Public ReadOnly Property Exceptions As New List(Of Exception) Implements IKeyState.Exceptions

        ''' <summary>The state of what the dongle's driver read; no data means no dongle attached.</summary>
        Public Shared Widening Operator CType(data As KeyLok.KeyData) As KeyState
            ' No data from the driver gives an absent-dongle state whose other fields stay at
            ' their defaults and whose Exceptions list is empty.
            If data Is Nothing Then Return New KeyState With {.IsDonglePresent = False}
            Return New KeyState With {.IsDonglePresent = True, .SerialNumber = data.SerialNumber, .LicenseCode = data.LicenseCode,
                .Version = data.Version, .ExpiryDate = data.ExpiryDate, .TrialDaysLeft = data.TrialDaysLeft, .Features = data.Features}
        End Operator

        ''' <summary>What the dongle's driver writes onto the key for this state.</summary>
        Public Shared Widening Operator CType(state As KeyState) As KeyLok.KeyData
            ' Nothing converts back to Nothing, so a missing state writes no data.
            If state Is Nothing Then Return Nothing
            ' IsDonglePresent and Exceptions are not carried over, since the key's data has no
            ' place for them.
            Return New KeyLok.KeyData With {.SerialNumber = state.SerialNumber, .LicenseCode = state.LicenseCode, .Version = state.Version,
                .ExpiryDate = state.ExpiryDate, .TrialDaysLeft = state.TrialDaysLeft, .Features = state.Features}
        End Operator

        Public Function Clone() As KeyState
            Dim copy = DirectCast(MemberwiseClone(), KeyState)
            ' MemberwiseClone would leave both states sharing one list; a new list holding the
            ' same exception objects lets errors be added to the copy without reaching the
            ' original.
            copy._Exceptions = New List(Of Exception)(_Exceptions)
            Return copy
        End Function

    End Class

End Namespace
