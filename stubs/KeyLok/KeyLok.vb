''' <summary>
''' The driver of the AEGIS dongle: it reads what the attached key holds and writes onto it.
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

    ''' <summary>What an attached key holds: its serial number and the words of its memory.</summary>
    Public Class KeyData
        Public Property SerialNumber As UShort
        Public Property LicenseCode As UShort
        Public Property Version As Integer
        Public Property ExpiryDate As Date?
        Public Property TrialDaysLeft As Integer
        Public Property Features As UInteger
    End Class

    Private Sub New()
    End Sub

    ''' <summary>Reads the attached dongle; Nothing when none is attached, as here.</summary>
    Public Shared Function ReadKey() As KeyData
        Return Nothing
    End Function

    ''' <summary>Writes onto the attached dongle: refused, as none is attached.</summary>
    Public Shared Sub WriteKey(data As KeyData)
        If data Is Nothing Then Throw New ArgumentNullException(NameOf(data))
        Throw New DongleException("No dongle is attached.")
    End Sub

    ''' <summary>Ends the connection to the dongle. No connection is ever open here.</summary>
    Public Shared Sub TerminateConnection()
    End Sub

End Class
