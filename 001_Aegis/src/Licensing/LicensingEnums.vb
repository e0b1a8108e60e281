Namespace Licensing

    Public Class LicensingEnums

#Region "Error Codes"

#End Region

#Region "Connectivity"

        Public Enum Connectivity
            FORMS
            WCF
        End Enum
#End Region

#Region "Operation Modes"
        ''' <summary>
        ''' Values combine as bit flags: Both is Analyzer Or Designer (1 Or 2 = 3).
        ''' </summary>
        Public Enum AegisLicenseModules
            None = 0
            Analyzer = 1
            Designer = 2
            Both = 3
        End Enum
#End Region
    End Class
End Namespace
