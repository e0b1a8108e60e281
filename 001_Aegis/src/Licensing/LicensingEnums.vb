Namespace Licensing

    Partial Public Module LicensingEnums

#Region "Error Codes"

#End Region

#Region "Connectivity"

        ''' <summary>
        ''' Values default to Integer, so FORMS is 0, WCF is 1, and an unset Connectivity reads as
        ''' FORMS.
        ''' </summary>
        Public Enum Connectivity
            FORMS
            WCF
        End Enum
#End Region

    End Module
End Namespace
