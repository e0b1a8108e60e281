Imports System.ComponentModel
Imports System.ComponentModel.Design

''' <summary>
''' The property grid's collection editor, listing each item by the text its type converter gives
''' it, so that items shown through LocalizableEnumDescriptionTypeConverter or a localized
''' ToString appear in the user's language.
''' </summary>
Public Class LocalizableCollectionEditor
    Inherits CollectionEditor

    Public Sub New(type As Type)
        MyBase.New(type)
    End Sub

    Protected Overrides Function GetDisplayText(value As Object) As String
        If value Is Nothing Then Return String.Empty
        Dim converter = TypeDescriptor.GetConverter(value)
        If converter IsNot Nothing AndAlso converter.CanConvertTo(GetType(String)) Then
            Dim text = converter.ConvertToString(value)
            If Not String.IsNullOrEmpty(text) Then Return text
        End If
        Return MyBase.GetDisplayText(value)
    End Function

End Class
