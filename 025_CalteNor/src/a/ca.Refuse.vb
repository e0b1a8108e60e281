Imports System.ComponentModel

Namespace Global.a
    ''' <summary>
    ''' The piece of ca, the part's own licence provider, that stands in the build while its other
    ''' pieces stay out (their obfuscated inner types and string table are not among the sources; see
    ''' README): it is written like the parts' own providers, and with no key its check refuses.
    ''' </summary>
    Partial Friend Class ca
        Inherits LicenseProvider

        Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal licenseType As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
            ' At run time the caller gets a placeholder licence at once and the check runs on a
            ' background worker; at design time it runs here. With no key the check refuses.
            If context Is Nothing OrElse context.UsageMode <> LicenseUsageMode.Designtime Then
                Dim worker As New BackgroundWorker()
                AddHandler worker.DoWork, Sub(sender, e) e.Result = Refuse(licenseType, False)
                worker.RunWorkerAsync()
                Return New PlaceholderLicense()
            End If
            Return Refuse(licenseType, allowExceptions)
        End Function

        Private Shared Function Refuse(ByVal licenseType As Type, ByVal allowExceptions As Boolean) As License
            If allowExceptions Then
                Throw New LicenseException(licenseType)
            End If
            Return Nothing
        End Function

        Private NotInheritable Class PlaceholderLicense
            Inherits License

            Public Overrides ReadOnly Property LicenseKey As String
                Get
                    Return ""
                End Get
            End Property

            Public Overrides Sub Dispose()
            End Sub
        End Class
    End Class
End Namespace
