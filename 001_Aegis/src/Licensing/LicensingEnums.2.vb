' Collects the enums behind the licensing options. Most members carry a LocalizableDescription
' resource key that names their display string. AegisLicenseModules is a bit-flag set, so modules
' combine with Or: Designer Or Developer gives 5. WarningStart members are day counts.
Namespace Licensing
''' <summary>
''' Enum members to be used as key to get correct string for combobox
''' </summary>
Partial Public Module LicensingEnums

    ''' <summary>
    ''' Each module has its own bit, so None = 0 means no module at all.
    ''' </summary>
    <Flags>
    Public Enum AegisLicenseModules
        None = 0
        Designer = 1
        Analyzer = 2
        Developer = 4
    End Enum

    Public Enum ServerType
        <LocalizableDescription("str_LocalServer")>
        Local
        <LocalizableDescription("str_ServerIP")>
        IP
        <LocalizableDescription("str_ServerName")>
        Name
    End Enum

    Public Enum Result
        None = 0
        ReadOnlyAegis = 1
        OpenConnectionForm = 2
        Success = 3
        ForceClosed = 4
        CloseAegis = 5
        Ok = 6
    End Enum

    Public Enum CheckInOptions
        None = 0
        <LocalizableDescription("str_Application_Closed")>
        OnExit = 1
        <LocalizableDescription("str_License_Expiration")>
        Expiry = 2
    End Enum

    Public Enum WarningStart
        <LocalizableDescription("str_90_days")>
        ThreeMonth = 90
        <LocalizableDescription("str_30_days")>
        OneMonth = 30
        <LocalizableDescription("str_1_Week")>
        OneWeek = 7
    End Enum

    Public Enum CheckoutLength
        <LocalizableDescription("str_10_Minutes")>
        TenMin = 10
        <LocalizableDescription("str_20_Minutes")>
        TwentyMin = 20
        <LocalizableDescription("str_1_Hour")>
        SixtyMin = 60
        ''' <summary>
        ''' Built from SixtyMin: 24 × 60 = 1440. FortyEightHours is then 2880 and SeventyTwoHours is
        ''' 4320, all in the same unit as TenMin = 10.
        ''' </summary>
        <LocalizableDescription("str_24_Hours")>
        TwentyFourHours = 24 * SixtyMin
        <LocalizableDescription("str_2_Days")>
        FortyEightHours = TwentyFourHours * 2
        <LocalizableDescription("str_3_Days")>
        SeventyTwoHours = TwentyFourHours * 3

    End Enum

    Public Enum WarningFrequency
        <LocalizableDescription("str_Daily")>
        Daily
        <LocalizableDescription("str_At_Startup")>
        AtStartup
    End Enum

End Module

End Namespace
