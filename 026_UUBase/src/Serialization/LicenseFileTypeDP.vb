Imports UUBase.Common.files

Namespace Serialization

    ''' <summary>The saved form of a LicenseFileType: the licence file beside the program names its type.</summary>
    Public Class LicenseFileTypeDP

        Public Property UserLicenseType As LicenseFileType.LicenseType

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As LicenseFileTypeDP) As LicenseFileType
            If dp Is Nothing Then Return Nothing
            Return New LicenseFileType(dp.UserLicenseType)
        End Function

    End Class

End Namespace
