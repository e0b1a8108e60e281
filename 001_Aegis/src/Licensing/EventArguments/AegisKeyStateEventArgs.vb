Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.EventArguments
''' <summary>
''' KeyState is the state the raiser hands in; Nothing when no key was read.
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

    Public Sub New(keyState As IAegisKeyState)
        mKeyState = keyState
    End Sub


End Class
End Namespace
