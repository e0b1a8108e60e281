Imports System.ComponentModel
Imports System.Globalization

Namespace Common.TypeConversion

    ''' <summary>Lets a property grid open an object of type T and edit its properties; the object shows as its text.</summary>
    Public Class GenericTypeConverter(Of T)
        Inherits ExpandableObjectConverter

        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return destinationType Is GetType(T) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf value Is T Then Return value.ToString()
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    ''' <summary>As GenericTypeConverter, but the object's line in the grid stays empty: only its properties show.</summary>
    Public Class GenericTypeConverter2(Of T)
        Inherits GenericTypeConverter(Of T)

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf value Is T Then Return String.Empty
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
