Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' Shows the members of an enumeration by their localized descriptions and reads them back from
''' those descriptions or from the member names.
''' </summary>
Public Class LocalizableEnumDescriptionTypeConverter
    Inherits EnumConverter

    Public Sub New(type As Type)
        MyBase.New(type)
    End Sub

    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
        If TypeOf value Is String Then
            Dim result = LocalizableDescriptionAttribute.GetEnumeration(CStr(value), EnumType)
            If result IsNot Nothing Then Return result
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is [Enum] Then
            Return LocalizableDescriptionAttribute.GetEnumDescription(CType(value, [Enum]), 0)
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class
