Imports System.ComponentModel
Imports System.Resources

''' <summary>
''' A display name that is the string ResourceManager holds under the given resource name, else
''' the resource name itself.
''' </summary>
Public Class LocalizableDisplayName
    Inherits DisplayNameAttribute

    Private ReadOnly _resource As String

    Public Sub New(resource As String)
        MyBase.New(resource)
        _resource = resource
    End Sub

    Protected Overridable ReadOnly Property ResourceManager As ResourceManager
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return LocalizableDescriptionAttribute.LocalizedText(ResourceManager, _resource)
        End Get
    End Property

End Class
