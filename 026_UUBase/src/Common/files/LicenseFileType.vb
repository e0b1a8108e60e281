Namespace Common.files

    ''' <summary>
    ''' What a licence file beside the program says of the licence it holds: its type. The file
    ''' grants nothing by itself; the licence checks read the type to choose their provider.
    ''' </summary>
    Public Class LicenseFileType

        Public Enum LicenseType
            None
            Unknown
            Aegis
            PantherwareAegis
            Pantherware
            Datamine
            Milarex
            SelneVia
            Synelin
            Vulcan
            Dongle
            Permanent
            Analyzer
            AnalyzerTemporary
            Server
            ServerTemporary
            ClientServer
            Standalone
            DiscConnected
            ElectronFree
            Basic
            Advanced
            Designer
            SpecificModel
        End Enum

        Public Sub New()
            Me.New(LicenseType.None)
        End Sub

        Public Sub New(userLicenseType As LicenseType)
            Me.UserLicenseType = userLicenseType
        End Sub

        Public Property UserLicenseType As LicenseType

    End Class

End Namespace
