Imports System.ComponentModel
Imports System.Resources

''' <summary>
''' A property grid category whose name is the string that ResourceManager holds under the given
''' resource name, else the resource name itself.
''' </summary>
Public Class LocalizableCategoryAttribute
    Inherits CategoryAttribute

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(resource As String)
        MyBase.New(resource)
    End Sub

    Protected Overridable ReadOnly Property ResourceManager As ResourceManager
        Get
            Return Nothing
        End Get
    End Property

    Protected Overrides Function GetLocalizedString(value As String) As String
        Return LocalizableDescriptionAttribute.LocalizedText(ResourceManager, value)
    End Function

End Class
