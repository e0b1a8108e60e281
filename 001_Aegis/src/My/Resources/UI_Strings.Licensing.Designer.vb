Namespace My.Resources

    ' Strings of the licensing managers and the dongle dialog, under plain keys.
    Partial Public Class UI_Strings

        Public Shared ReadOnly Property FiveWarningsBeforeLicenseExpire() As String
            Get
                Return ResourceManager.GetString("FiveWarningsBeforeLicenseExpire", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_AnalyzerAvailableOnServer() As String
            Get
                Return ResourceManager.GetString("str_AnalyzerAvailableOnServer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_CheckingAvailableWebServerLicenses() As String
            Get
                Return ResourceManager.GetString("str_CheckingAvailableWebServerLicenses", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Dongle_Upgrade_Request() As String
            Get
                Return ResourceManager.GetString("str_Dongle_Upgrade_Request", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_FetchingAvailableLicenseDetails() As String
            Get
                Return ResourceManager.GetString("str_FetchingAvailableLicenseDetails", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_GMPSLogIsNotEnabled() As String
            Get
                Return ResourceManager.GetString("str_GMPSLogIsNotEnabled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_IXServiceLogIsNotEnabled() As String
            Get
                Return ResourceManager.GetString("str_IXServiceLogIsNotEnabled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ServerNotAvailable() As String
            Get
                Return ResourceManager.GetString("str_ServerNotAvailable", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
