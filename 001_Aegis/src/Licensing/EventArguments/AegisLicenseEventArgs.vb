' Event data carrying one AegisLicense object for handlers to read.
Imports UUBase.Licensing.Entities

Namespace Licensing.EventArguments

    Public Class AegisLicenseEventArgs

        Inherits EventArgs

#Region "Accessors"

        Public Property License As AegisLicense

#End Region

    End Class

End Namespace
