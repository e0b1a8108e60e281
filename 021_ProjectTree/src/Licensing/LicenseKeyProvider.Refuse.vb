Imports System.ComponentModel

Namespace Licensing
    ''' <summary>
    ''' The piece of LicenseKeyProvider that stands in the build while its other pieces stay out
    ''' (their core check, host, string table and resources are missing; see README): it is written
    ''' like the parts' own providers, and with no key its check refuses.
    ''' </summary>
    Partial Friend Class LicenseKeyProvider
        Inherits LicenseProvider

        Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
            ' Written like the parts' own providers: at run time the caller gets a placeholder
            ' licence at once and the check runs on a background worker; at design time it runs
            ' here. With no key the check refuses.
            If context Is Nothing OrElse context.UsageMode <> LicenseUsageMode.Designtime Then
                Dim worker As New BackgroundWorker()
                AddHandler worker.DoWork, Sub(sender, e) e.Result = Refuse(type, False)
                worker.RunWorkerAsync()
                Return New PlaceholderLicense()
            End If
            Return Refuse(type, allowExceptions)
        End Function

        Private Shared Function Refuse(ByVal type As Type, ByVal allowExceptions As Boolean) As License
            If allowExceptions Then
                Throw New LicenseException(type)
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
