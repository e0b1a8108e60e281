Imports System.ComponentModel

Namespace License

    ''' <summary>
    ''' The licence provider of the UU controls (<c>LicenseProvider(GetType(MyLicenseProvider))</c>),
    ''' written like the parts' own providers: at run time the caller gets a placeholder licence at
    ''' once and the check runs on a background worker; at design time it runs on the calling
    ''' thread. No key is held, so the check refuses: it throws a LicenseException when exceptions
    ''' are allowed, else returns Nothing.
    ''' </summary>
    Public Class MyLicenseProvider
        Inherits LicenseProvider

        Public Overrides Function GetLicense(context As LicenseContext, type As Type, instance As Object, allowExceptions As Boolean) As System.ComponentModel.License
            If context Is Nothing OrElse context.UsageMode <> LicenseUsageMode.Designtime Then
                Dim worker As New BackgroundWorker()
                AddHandler worker.DoWork, Sub(sender, e) e.Result = Refuse(type, False)
                worker.RunWorkerAsync()
                Return New PlaceholderLicense()
            End If
            Return Refuse(type, allowExceptions)
        End Function

        Private Shared Function Refuse(type As Type, allowExceptions As Boolean) As System.ComponentModel.License
            If allowExceptions Then
                Throw New LicenseException(type)
            End If
            Return Nothing
        End Function

        Private NotInheritable Class PlaceholderLicense
            Inherits System.ComponentModel.License

            Public Overrides ReadOnly Property LicenseKey As String
                Get
                    Return ""
                End Get
            End Property

            Public Overrides Sub Dispose()
            End Sub
        End Class

    End Class

    ''' <summary>The same provider under the name the Stroma grid control asks for.</summary>
    Public Class UUControlsLicenseProvider
        Inherits MyLicenseProvider
    End Class

End Namespace
