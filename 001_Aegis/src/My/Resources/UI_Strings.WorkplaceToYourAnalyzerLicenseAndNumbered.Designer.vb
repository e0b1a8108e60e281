Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_Workplace() As String
            Get
                Return ResourceManager.GetString("str_Workplace", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Would_you_like_to_add_the_diameters_to() As String
            Get
                Return ResourceManager.GetString("str_Would_you_like_to_add_the_diameters_to", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Would_you_like_to_append_an_Ungassed() As String
            Get
                Return ResourceManager.GetString("str_Would_you_like_to_append_an_Ungassed", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Would_you_like_to_keep_the_changes() As String
            Get
                Return ResourceManager.GetString("str_Would_you_like_to_keep_the_changes", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Yes() As String
            Get
                Return ResourceManager.GetString("str_Yes", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_You_do_not_have_access_to_directory() As String
            Get
                Return ResourceManager.GetString("str_You_do_not_have_access_to_directory", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_You_must_choose_an_explosive_before() As String
            Get
                Return ResourceManager.GetString("str_You_must_choose_an_explosive_before", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_You_must_choose_rock_before() As String
            Get
                Return ResourceManager.GetString("str_You_must_choose_rock_before", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_YouAreNotRegisteredWithTheLicenseServer() As String
            Get
                Return ResourceManager.GetString("str_YouAreNotRegisteredWithTheLicenseServer", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_YouHaveBeenMarkedAsBannedFromAccessingTheLicensingServerPleaseContactYourSystemAdministratorToFixThisIssue0() As String
            Get
                Return ResourceManager.GetString("str_YouHaveBeenMarkedAsBannedFromAccessingTheLicensingServerPleaseContactYourSystemAdm" & _
                        "inistratorToFixThisIssue0", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Young_Modulus() As String
            Get
                Return ResourceManager.GetString("str_Young_Modulus", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_Your_license_will_expire_in() As String
            Get
                Return ResourceManager.GetString("str_Your_license_will_expire_in", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property str_YourAnalyzerLicenseHasExpiredWouldYouLikeToProceedWithoutIt() As String
            Get
                Return ResourceManager.GetString("str_YourAnalyzerLicenseHasExpiredWouldYouLikeToProceedWithoutIt", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String1117() As String
            Get
                Return ResourceManager.GetString("String1117", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String1119() As String
            Get
                Return ResourceManager.GetString("String1119", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String1121() As String
            Get
                Return ResourceManager.GetString("String1121", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String1123() As String
            Get
                Return ResourceManager.GetString("String1123", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String1147() As String
            Get
                Return ResourceManager.GetString("String1147", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2039() As String
            Get
                Return ResourceManager.GetString("String2039", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2040() As String
            Get
                Return ResourceManager.GetString("String2040", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2066() As String
            Get
                Return ResourceManager.GetString("String2066", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2067() As String
            Get
                Return ResourceManager.GetString("String2067", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2068() As String
            Get
                Return ResourceManager.GetString("String2068", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2979() As String
            Get
                Return ResourceManager.GetString("String2979", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String2981() As String
            Get
                Return ResourceManager.GetString("String2981", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3009() As String
            Get
                Return ResourceManager.GetString("String3009", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3129() As String
            Get
                Return ResourceManager.GetString("String3129", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3397() As String
            Get
                Return ResourceManager.GetString("String3397", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3398() As String
            Get
                Return ResourceManager.GetString("String3398", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3436() As String
            Get
                Return ResourceManager.GetString("String3436", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3792() As String
            Get
                Return ResourceManager.GetString("String3792", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3794() As String
            Get
                Return ResourceManager.GetString("String3794", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String3796() As String
            Get
                Return ResourceManager.GetString("String3796", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String4162() As String
            Get
                Return ResourceManager.GetString("String4162", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String4205() As String
            Get
                Return ResourceManager.GetString("String4205", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String450() As String
            Get
                Return ResourceManager.GetString("String450", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String859() As String
            Get
                Return ResourceManager.GetString("String859", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String860() As String
            Get
                Return ResourceManager.GetString("String860", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String861() As String
            Get
                Return ResourceManager.GetString("String861", bzz)
            End Get
        End Property

        Public Shared ReadOnly Property String949() As String
            Get
                Return ResourceManager.GetString("String949", bzz)
            End Get
        End Property
    End Class
End Namespace
