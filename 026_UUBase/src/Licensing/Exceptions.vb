Namespace Licensing.Exceptions

    ''' <summary>A licensing system that a licence lock needs could not be reached, so no seat was locked.</summary>
    <Serializable>
    Public Class LicensingSystemUnavailableException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
