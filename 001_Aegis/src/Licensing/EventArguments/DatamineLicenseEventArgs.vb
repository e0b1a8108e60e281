Imports UUBase.Licensing.Interfaces


Namespace Licensing.EventArguments
    Public Class DatamineLicenseEventArgs

        Inherits EventArgs

#Region "Properties"
        ''' <summary>
        ''' Typed as IDMLicense, so any implementation fits; Nothing unless set.
        ''' </summary>
        Public Property DatamineLicense As IDMLicense
#End Region

    End Class
End Namespace
