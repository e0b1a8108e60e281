' A double input grid editor whose Text getter always reports an empty string.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid

<LicenseProvider(GetType(LocalizedLicenseProvider))>
Public Class EmptyEditor
    Inherits DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl

    Shared Sub New()
        LicenseManager.Validate(GetType(EmptyEditor))
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property Text As String
        Get
            Return String.Empty
        End Get
        Set(value As String)
            ' Assignments still reach the base editor even though reading Text gives back nothing.
            MyBase.Text = value
        End Set
    End Property

End Class
