' Lets designers and property grids edit a DoubleMinMaxComparer both as one line of text and as
' expandable properties. GetPropertiesSupported and GetProperties expose the comparer's own
' properties, sorted by _propertyOrder. ConvertFrom parses "min, max" text into a new comparer,
' and ConvertTo writes a comparer back in the same form. Both use the invariant culture, so the
' text round-trips whatever the user's locale.
Imports System.ComponentModel
Imports System.Globalization
Namespace Common.BindingComponents
<Global.System.ComponentModel.LicenseProvider(GetType(Global.CalteNor.My.Licensing.CustomLicenseProvider))> _
Public Class DoubleMinMaxComparerConverter
    Inherits TypeConverter

    ''' <summary>
    ''' the order in which the properties are shown
    ''' </summary>
    Private _propertyOrder As String()

    Shared Sub New()
        LicenseManager.Validate(GetType(DoubleMinMaxComparerConverter))
    End Sub

    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As PropertyDescriptorCollection
        ' Describes the comparer type rather than the passed instance, so the same properties are
        ' listed whatever value is given.
        Return TypeDescriptor.GetProperties(GetType(DoubleMinMaxComparer), attributes).Sort(_propertyOrder)
    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    ''' <summary>
    ''' Converts a text of two comma separated values into a comparer. The lower value becomes the minimum.
    ''' </summary>
    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        Dim minimum As Double
        Dim maximum As Double

        ' Input that is not a string, including Nothing, goes to the base converter, which throws
        ' for types it cannot convert.
        If value IsNot Nothing AndAlso TypeOf value Is String Then
            ' The text is split on commas only, and TryParse below uses the invariant culture.
            Dim parts() As String = CStr(value).Split(","c)
            ' Commas are the only separator, so a locale decimal comma gives two numbers: "1,5"
            ' yields minimum 1 and maximum 5, and "1,5,9" throws.
            If parts.Length <> 2 Then
                Throw New ArgumentException("Two comma separated values are expected.")
            End If
            ' NumberStyles.Float allows leading and trailing blanks, so the space after the comma
            ' that ConvertTo writes still parses.
            If Not Double.TryParse(parts(0), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, minimum) Then
                Throw New ArgumentException("The minimum value is not a number.")
            End If
            If Not Double.TryParse(parts(1), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, maximum) Then
                Throw New ArgumentException("The maximum value is not a number.")
            End If
            ' Keeps minimum <= maximum: "10,2" becomes minimum 2 and maximum 10, while equal
            ' values are kept as given.
            If minimum > maximum Then
                Dim swap As Double = maximum
                maximum = minimum
                minimum = swap
            End If
            Return New DoubleMinMaxComparer With {.MinimumValue = minimum, .MaximumValue = maximum}
        End If

        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If value IsNot Nothing Then
            If destinationType Is GetType(String) Then
                ' The value must be a DoubleMinMaxComparer; one with minimum 2 and maximum 10
                ' becomes "2, 10".
                Dim comparer As DoubleMinMaxComparer = CType(value, DoubleMinMaxComparer)
                Return String.Format(CultureInfo.InvariantCulture, "{0}, {1}", comparer.MinimumValue.ToString(CultureInfo.InvariantCulture), comparer.MaximumValue.ToString(CultureInfo.InvariantCulture))
            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class
End Namespace
