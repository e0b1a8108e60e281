Imports System.ComponentModel

<LicenseProvider(GetType(Licensing.ComponentLicenseProvider))> Public Class LocalizableDescriptionAttribute
    Inherits UUBase.LocalizableDescriptionAttribute

    ''' <summary>
    ''' Validates the license once per type, before the first attribute instance is created.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(LocalizableDescriptionAttribute))
    End Sub

    Public Sub New(ByVal resource As String)
        MyBase.New(resource)
    End Sub

    ''' <summary>
    ''' Gets a <see cref="T:System.Resources.ResourceManager"/> for CalteNor
    ''' </summary>
    Protected Overrides ReadOnly Property ResourceManager As System.Resources.ResourceManager
        Get
            ' Resource keys given to the constructor are resolved against the part's resources.
            Return My.Resources.ResourceManager
        End Get
    End Property

End Class
