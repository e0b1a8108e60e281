Imports System.ComponentModel

Namespace Common.BindingComponents
''' <summary>
''' Lets a property grid show the comparer as "min,max" text, expand it into its two bounds, and
''' build a comparer back from such text.
''' </summary>
Public Class DoubleDelimitedMinMaxComparerConverter
    Inherits TypeConverter

    ''' <summary>
    ''' Empty, so Sort gives no property a fixed place by name.
    ''' </summary>
    Private Property SORT_ORDER As String() = {}

    Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    'Sorts the order of the additional input fields to display in ascending order.
    Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        Dim propertyDescriptor As System.ComponentModel.PropertyDescriptorCollection
        ' Descriptors come from the comparer type, not from value, so the listing is the same for
        ' every instance.
        propertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(GetType(DoubleDelimitedMinMaxComparer), attributes)
        Return propertyDescriptor.Sort(SORT_ORDER)
    End Function

    'Can Convert To/From string/Text
    Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        Else
            Return MyBase.CanConvertFrom(context, sourceType)
        End If
    End Function

    Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        ' Expects "min,max" in invariant culture, e.g. "1.5,10". Because the text is split on
        ' commas, neither part can contain a comma, and anything but exactly two parts throws.
        If Not value Is Nothing AndAlso TypeOf value Is String Then
            Dim text As String = CType(value, String)
            Dim values As String() = text.Split(New Char() {","c})
            If values.Length <> 2 Then
                Throw New ArgumentException("Invalid MinMax value")
            End If
            Dim val1 As Double
            Dim val2 As Double
            ' Each part must parse or an ArgumentException names which bound was wrong.
            If Not Double.TryParse(values(0), System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, val1) Then
                Throw New ArgumentException("the minimum value must be a number")
            End If

            If Not Double.TryParse(values(1), System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, val2) Then
                Throw New ArgumentException("the maximum value must be a number")
            End If

            ' make adjustments if val1 is greater than val2.
            If val1 > val2 Then
                Dim swap As Double = val2
                val2 = val1
                val1 = swap
            End If
            Return New DoubleDelimitedMinMaxComparer(val1, val2)
        End If
        ' Null or non-string values are handed to the base converter.
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        ' Writes the same invariant "min,max" form that ConvertFrom reads, so a value round-trips:
        ' minimum 0.5 and maximum 3 give "0.5,3".
        If destinationType Is GetType(String) AndAlso Not value Is Nothing Then
            Dim valuesFilter As DoubleDelimitedMinMaxComparer = CType(value, DoubleDelimitedMinMaxComparer)
            Return String.Format("{0},{1}", valuesFilter.MinimumValue.ToString(System.Globalization.CultureInfo.InvariantCulture), valuesFilter.MaximumValue.ToString(System.Globalization.CultureInfo.InvariantCulture))
        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
End Namespace
