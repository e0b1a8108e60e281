Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.EventArguments
''' <summary>
''' KeyState stays Nothing until assigned; the constructor never sets it.
''' </summary>
Public Class AegisKeyStateEventArgs
    Inherits EventArgs
    
    Public Property KeyState() As IAegisKeyState
        Get
            Return mKeyState
        End Get
        Set(ByVal value As IAegisKeyState)
            mKeyState = value
        End Set
    End Property

    Private mKeyState As IAegisKeyState


End Class
End Namespace
