' Event data carrying an IAegisKeyState license key; DongleMessageEventArgs extends it with more
' fields.
Imports UUBase.Licensing.Interfaces.Dongle

Namespace Licensing.EventArguments
    Public Class DongleLicenseKeyEventArgs

        Inherits EventArgs

#Region "Accessors"

        Public Property LicenseKey As IAegisKeyState

#End Region

    End Class
End Namespace
