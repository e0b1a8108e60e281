Imports UUBase.Licensing.Interfaces


Namespace Licensing.EventArguments
    Public Class DatamineLicenseEventArgs

        Inherits EventArgs

#Region "Properties"
        ''' <summary>
        ''' Typed as IDMLicense, so any implementation fits.
        ''' </summary>
        Public Property DatamineLicense As IDMLicense
#End Region

        Public Sub New(datamineLicense As IDMLicense)
            Me.DatamineLicense = datamineLicense
        End Sub

    End Class
End Namespace
