' Holds one combo box entry: a display text, a typed value and an identification; the shared
' constructor runs a license check before the type is first used.
Imports System.ComponentModel
Imports UUBase.Data.Core

<LicenseProvider(GetType(AegisControlLicenseProviderEx))> _
Public Class ComboBoxDataView(Of T)

    Shared Sub New()
        LicenseManager.Validate(GetType(ComboBoxDataView(Of )))
    End Sub

    Public Sub New()
    End Sub

#Region "Properties"

    Public Property ID As DisplayProviderIdentification

    Public Property Display As String

    Public Property Value As T

#End Region

End Class
