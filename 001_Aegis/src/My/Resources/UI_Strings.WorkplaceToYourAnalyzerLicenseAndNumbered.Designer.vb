Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Workplace() As String
            Get
                Return ResourceManager.GetString("str_Workplace", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Would_you_like_to_add_the_diameters_to() As String
            Get
                Return ResourceManager.GetString("str_Would_you_like_to_add_the_diameters_to", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Would_you_like_to_append_an_Ungassed() As String
            Get
                Return ResourceManager.GetString("str_Would_you_like_to_append_an_Ungassed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Would_you_like_to_keep_the_changes() As String
            Get
                Return ResourceManager.GetString("str_Would_you_like_to_keep_the_changes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Yes() As String
            Get
                Return ResourceManager.GetString("str_Yes", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_You_do_not_have_access_to_directory() As String
            Get
                Return ResourceManager.GetString("str_You_do_not_have_access_to_directory", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_You_must_choose_an_explosive_before() As String
            Get
                Return ResourceManager.GetString("str_You_must_choose_an_explosive_before", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_You_must_choose_rock_before() As String
            Get
                Return ResourceManager.GetString("str_You_must_choose_rock_before", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_YouAreNotRegisteredWithTheLicenseServer() As String
            Get
                Return ResourceManager.GetString("str_YouAreNotRegisteredWithTheLicenseServer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_YouHaveBeenMarkedAsBannedFromAccessingTheLicensingServerPleaseContactYourSystemAdministratorToFixThisIssue0() As String
            Get
                Return ResourceManager.GetString("str_YouHaveBeenMarkedAsBannedFromAccessingTheLicensingServerPleaseContactYourSystemAdm" & _
                        "inistratorToFixThisIssue0", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Young_Modulus() As String
            Get
                Return ResourceManager.GetString("str_Young_Modulus", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Your_license_will_expire_in() As String
            Get
                Return ResourceManager.GetString("str_Your_license_will_expire_in", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_YourAnalyzerLicenseHasExpiredWouldYouLikeToProceedWithoutIt() As String
            Get
                Return ResourceManager.GetString("str_YourAnalyzerLicenseHasExpiredWouldYouLikeToProceedWithoutIt", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String1117() As String
            Get
                Return ResourceManager.GetString("String1117", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String1119() As String
            Get
                Return ResourceManager.GetString("String1119", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String1121() As String
            Get
                Return ResourceManager.GetString("String1121", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String1123() As String
            Get
                Return ResourceManager.GetString("String1123", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String1147() As String
            Get
                Return ResourceManager.GetString("String1147", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2039() As String
            Get
                Return ResourceManager.GetString("String2039", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2040() As String
            Get
                Return ResourceManager.GetString("String2040", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2066() As String
            Get
                Return ResourceManager.GetString("String2066", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2067() As String
            Get
                Return ResourceManager.GetString("String2067", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2068() As String
            Get
                Return ResourceManager.GetString("String2068", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2979() As String
            Get
                Return ResourceManager.GetString("String2979", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String2981() As String
            Get
                Return ResourceManager.GetString("String2981", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3009() As String
            Get
                Return ResourceManager.GetString("String3009", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3129() As String
            Get
                Return ResourceManager.GetString("String3129", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3397() As String
            Get
                Return ResourceManager.GetString("String3397", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3398() As String
            Get
                Return ResourceManager.GetString("String3398", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3436() As String
            Get
                Return ResourceManager.GetString("String3436", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3792() As String
            Get
                Return ResourceManager.GetString("String3792", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3794() As String
            Get
                Return ResourceManager.GetString("String3794", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String3796() As String
            Get
                Return ResourceManager.GetString("String3796", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String4162() As String
            Get
                Return ResourceManager.GetString("String4162", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String4205() As String
            Get
                Return ResourceManager.GetString("String4205", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String450() As String
            Get
                Return ResourceManager.GetString("String450", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String859() As String
            Get
                Return ResourceManager.GetString("String859", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String860() As String
            Get
                Return ResourceManager.GetString("String860", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String861() As String
            Get
                Return ResourceManager.GetString("String861", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property String949() As String
            Get
                Return ResourceManager.GetString("String949", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
