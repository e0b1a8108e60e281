Namespace Licensing.EventArguments
    ''' <summary>
    ''' Also inherits LicenseKey, so one event carries key state and text.
    ''' </summary>
    Public Class DongleMessageEventArgs

        Inherits DongleLicenseKeyEventArgs

#Region "Accessors"

        Public Property Message As String

        Public Property SaveProject As Boolean

#End Region

    End Class
End Namespace
