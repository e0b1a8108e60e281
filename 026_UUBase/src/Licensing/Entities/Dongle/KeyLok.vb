Namespace Licensing.Entities.Dongle

    ''' <summary>
    ''' The connection to the AEGIS dongle: it reads the key's state and writes a new one onto it.
    ''' Stand-in for the dongle's device driver, which this build cannot have: no dongle is ever
    ''' attached, so a read finds none and a write is refused. It makes no key and lets no check pass.
    ''' </summary>
    Public NotInheritable Class KeyLok

        ''' <summary>The dongle could not be used.</summary>
        <Serializable>
        Public Class DongleException
            Inherits Exception

            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        ''' <summary>The dates held by the dongle are wrong or cannot be read.</summary>
        <Serializable>
        Public Class DongleDateException
            Inherits DongleException

            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        ''' <summary>The licence held by the dongle has expired.</summary>
        <Serializable>
        Public Class DongleDateExpiredException
            Inherits DongleDateException

            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Looks for an attached dongle and reads it. The state says whether one was found; what
        ''' went wrong on the way is in its Exceptions. Here none is ever found.
        ''' </summary>
        Public Shared Function ReadKey() As KeyState
            Return New KeyState With {.IsDonglePresent = False}
        End Function

        ''' <summary>Writes a licence state onto the attached dongle: refused, as none is attached.</summary>
        Public Shared Sub WriteKey(state As KeyState)
            If state Is Nothing Then Throw New ArgumentNullException(NameOf(state))
            Throw New DongleException("No dongle is attached.")
        End Sub

        ''' <summary>Ends the connection to the dongle. No connection is ever open here.</summary>
        Public Shared Sub TerminateConnection()
        End Sub

    End Class

End Namespace
