' Event data pairing a message text and a SaveProject flag with the inherited dongle license key.
Namespace Licensing.EventArguments
    Public Class DongleMessageEventArgs

        Inherits DongleLicenseKeyEventArgs

#Region "Accessors"

        Public Property Message As String

        Public Property SaveProject As Boolean

#End Region

        Public Sub New(message As String, saveProject As Boolean, licenseKey As UUBase.Licensing.Interfaces.Dongle.IAegisKeyState)
            Me.Message = message
            Me.SaveProject = saveProject
            ' LicenseKey is inherited from DongleLicenseKeyEventArgs, which has no constructor
            ' that takes a key.
            Me.LicenseKey = licenseKey
        End Sub

    End Class
End Namespace
