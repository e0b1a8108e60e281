Imports CalteNor
Namespace Global.IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    Friend Class LicenseKeyChecker
        Public Sub New()
            RuntimeInitializer.Initialize()
        End Sub

        ''' <summary>
        ''' Builds a fresh StromaConsole.RC4 from the password and returns its Transform of the
        ''' data, so no state carries over between calls.
        ''' </summary>
        Public Shared Function Decrypt(ByVal password As String, ByVal data As Byte()) As Byte()
            Dim _rc4 As New StromaConsole.RC4(password)
            Return _rc4.Transform(data)
        End Function

        Friend Shared Function AlwaysTrue() As Boolean
            Return True
        End Function

        Friend Shared Function AlwaysFalse() As Boolean
            Return False
        End Function
    End Class
End Namespace
