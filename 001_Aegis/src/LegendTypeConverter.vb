' Lets a property grid or designer show a Legend as text: a missing legend becomes the localized
' "none set" string, and any other value is shown by its Id. Targets other than String go to the
' base converter.
Option Strict On
Option Explicit On

Imports System.ComponentModel

Imports UUBase.Common.Core

Public Class LegendTypeConverter
    Inherits TypeConverter

    Public Sub New()
    End Sub

    Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean

        If destinationType Is GetType(String) Then
            Return True
        End If

        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object, destinationType As Type) As Object

        If destinationType Is GetType(String) Then
            If value Is Nothing Then
                Return My.Resources.UI_Strings.str_None_Set
            Else
                ' Any value that is not Nothing must be a Legend, or this cast throws.
                Return CType(value, Legend).Id
            End If
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class
