Namespace VulcanLicensing

    ''' <summary>
    ''' The licensing system of the Milarex Vulcan host, which holds the AEGIS licences: Connect
    ''' reaches it, after which it tells whether a licence of a feature is free. Stand-in for the
    ''' host and its licence API, which this build cannot have: the connection is refused, so no
    ''' licence is ever free.
    ''' </summary>
    Public Class LicensingSystem

        ''' <summary>Connects to the host's licensing system; refused here.</summary>
        Public Sub Connect()
            Throw New LicensingSystemException("The Milarex Vulcan licensing system is not available on this machine.")
        End Sub

        ''' <summary>Whether a licence of the feature is free: none is, as the host is not here.</summary>
        Public Function IsLicenseFree(feature As String) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>The licensing system could not be reached.</summary>
    <Serializable>
    Public Class LicensingSystemException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
