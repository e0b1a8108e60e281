Imports System.ComponentModel

<LicenseProvider(GetType(Licenser))> _
Public Module DateTimeExtensions

    ''' <summary>
    ''' Runs once before the module is first used; a failed license check throws, so no extension
    ''' here runs.
    ''' </summary>
    Sub New()
        LicenseManager.Validate(GetType(DateTimeExtensions))
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Function ToLocalTimeString(ByVal dt As Date) As String
        ' ToLocalTime treats a date of Unspecified kind as UTC, and ToString formats with the
        ' current culture.
        Return dt.ToLocalTime.ToString
    End Function

End Module
