Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.Entities.Dongle

    ''' <summary>What a read of the dongle found (see <see cref="IKeyState"/>).</summary>
    Public Class KeyState
        Implements IKeyState

        Public Property IsDonglePresent As Boolean Implements IKeyState.IsDonglePresent
        Public Property SerialNumber As UShort Implements IKeyState.SerialNumber
        Public Property LicenseCode As UShort Implements IKeyState.LicenseCode
        Public Property Version As Integer Implements IKeyState.Version
        Public Property ExpiryDate As Date? Implements IKeyState.ExpiryDate
        Public Property TrialDaysLeft As Integer Implements IKeyState.TrialDaysLeft
        Public Property Features As UInteger Implements IKeyState.Features
        Public ReadOnly Property Exceptions As New List(Of Exception) Implements IKeyState.Exceptions

        Public Function Clone() As KeyState
            Dim copy = DirectCast(MemberwiseClone(), KeyState)
            copy._Exceptions = New List(Of Exception)(_Exceptions)
            Return copy
        End Function

    End Class

End Namespace
