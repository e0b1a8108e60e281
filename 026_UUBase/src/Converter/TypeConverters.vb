Imports System.ComponentModel
Imports System.Globalization
Imports UUBase.Common.Math.Geometry

Namespace Converter

    ''' <summary>Shows an angle kept in radians as degrees ("30.00°") and reads degrees back to radians.</summary>
    Public Class AngleTypeConverter
        Inherits TypeConverter

        ''' <summary>
        ''' Double and Single are accepted as sources as well as text, because ConvertFrom also
        ''' turns a radian number into its degree text, which is how ConvertTo produces its string.
        ''' </summary>
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse sourceType Is GetType(Double) OrElse sourceType Is GetType(Single) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        ''' <summary>A text gives its angle in radians; a number (radians) gives its text in degrees.</summary>
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            ' Text goes to radians: every degree sign is removed and the rest is parsed as degrees
            ' in the given culture, or in the current one when culture is Nothing. "30°" gives 30
            ' × π / 180 ≈ 0.5236, and text that is not a number throws from Double.Parse.
            If TypeOf value Is String Then
                Dim text = CStr(value).Replace("°", "").Trim()
                Return Double.Parse(text, If(culture, CultureInfo.CurrentCulture)) * System.Math.PI / 180
            End If
            ' A number goes the other way, to text: 0.5236 radians gives "30.00°", with two
            ' decimals and the culture's decimal separator. A Double passed to ConvertFrom
            ' therefore comes back as a String, not as an angle.
            If TypeOf value Is Double OrElse TypeOf value Is Single Then
                Return (CDbl(value) * 180 / System.Math.PI).ToString("F2", If(culture, CultureInfo.CurrentCulture)) & "°"
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            ' Only a Double or Single bound for String is handled here, through the number branch
            ' of ConvertFrom, so both paths give the same "30.00°" text; anything else goes to the
            ' base converter.
            If destinationType Is GetType(String) AndAlso (TypeOf value Is Double OrElse TypeOf value Is Single) Then
                Return ConvertFrom(context, culture, value)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    ''' <summary>Shows a direction (Vector3) as its azimuth and dump in degrees, and reads that back to a unit vector.</summary>
    Public Class AxisTypeConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            ' A Vector3 is accepted as a source because ConvertFrom turns one into its text, which
            ' ConvertTo relies on.
            Return sourceType Is GetType(String) OrElse sourceType Is GetType(Vector3) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        ''' <summary>A text "azimuth, dump" (degrees) gives its unit vector; a vector gives its text.</summary>
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            ' When culture is Nothing, the current culture is used for both formatting and
            ' parsing.
            Dim c = If(culture, CultureInfo.CurrentCulture)
            ' The vector case comes first; TryCast gives Nothing for any value that is not a
            ' Vector3, including a string, which then falls to the text branch.
            Dim v = TryCast(value, Vector3)
            If v IsNot Nothing Then
                ' azimuth and dump are scaled by 180/π, so they are taken as radians: a vector
                ' with azimuth π/2 and dump 0 is written as "90.00°, 0.00°" in a culture whose
                ' decimal separator is a point.
                Return String.Format(c, "{0:F2}°, {1:F2}°", v.azimuth() * 180 / System.Math.PI, v.dump() * 180 / System.Math.PI)
            End If
            If TypeOf value Is String Then
                ' Degree signs are removed, then the text is split on the culture's list separator
                ' and on ";", with empty pieces dropped, so "90°, 0°", "90;0" and "90;;0" all give
                ' two parts.
                Dim parts = CStr(value).Replace("°", "").Split({c.TextInfo.ListSeparator, ";"}, StringSplitOptions.RemoveEmptyEntries)
                ' Any other count, such as a lone "90" or "90, 0, 5", is rejected before anything
                ' is parsed.
                If parts.Length <> 2 Then Throw New FormatException("An axis is written as azimuth, dump.")
                ' Both parts are parsed as degrees and turned into radians before
                ' CreateNormalVector builds the result, which is a Vector3, not text.
                Return Vector3.CreateNormalVector(Double.Parse(parts(0).Trim(), c) * System.Math.PI / 180, Double.Parse(parts(1).Trim(), c) * System.Math.PI / 180)
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            ' Only a Vector3 bound for String is handled here, through the vector branch of
            ' ConvertFrom.
            If destinationType Is GetType(String) AndAlso TypeOf value Is Vector3 Then Return ConvertFrom(context, culture, value)
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    ''' <summary>Shows a drawing scale as "1:500" and reads "1:500" or "500" back.</summary>
    Public Class ScaleTypeConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            ' Only text is accepted as a source; numbers reach this converter through ConvertTo.
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then
                Dim text = CStr(value).Trim()
                ' The scale is the part after the colon divided by the part before it: "1:500"
                ' gives 500 / 1 = 500 and "2:500" gives 250. Both parts are trimmed, so "1 : 500"
                ' reads too, and a left part of 0 gives Single infinity rather than an exception.
                Dim colon = text.IndexOf(":"c)
                If colon >= 0 Then
                    Dim left = Single.Parse(text.Substring(0, colon).Trim(), If(culture, CultureInfo.CurrentCulture))
                    Return Single.Parse(text.Substring(colon + 1).Trim(), If(culture, CultureInfo.CurrentCulture)) / left
                End If
                ' Without a colon the text is the scale itself, so "500" also gives 500.
                Return Single.Parse(text, If(culture, CultureInfo.CurrentCulture))
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso (TypeOf value Is Single OrElse TypeOf value Is Double) Then
                ' The value follows "1:" with at most two decimals and no trailing zeros: 500
                ' gives "1:500" and 312.5 gives "1:312.5". ConvertFrom reads both back to the same
                ' number.
                Return "1:" & CDbl(value).ToString("0.##", If(culture, CultureInfo.CurrentCulture))
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace

Namespace Converter

    ''' <summary>Shows an angle kept in degrees with its degree sign ("30.00°") and reads it back.</summary>
    Public Class AngleDegreeTypeConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            ' Only text is accepted as a source, since the kept value is already in degrees and
            ' needs no number-to-text step.
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            ' Unlike AngleTypeConverter there is no radian step: "30°" and "30" both give 30.0 as
            ' a Double.
            If TypeOf value Is String Then Return Double.Parse(CStr(value).Replace("°", "").Trim(), If(culture, CultureInfo.CurrentCulture))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso (TypeOf value Is Double OrElse TypeOf value Is Single) Then
                ' The value is written with two decimals and a degree sign, so 30 gives "30.00°",
                ' which ConvertFrom reads back to 30.
                Return CDbl(value).ToString("F2", If(culture, CultureInfo.CurrentCulture)) & "°"
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace

Namespace Converter

    ''' <summary>Shows a point of a drawing as "X; Y" and reads it back.</summary>
    Public Class PointFTypeConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then
                Dim c = If(culture, CultureInfo.CurrentCulture)
                ' Only ";" splits the text, so a decimal comma in either coordinate adds no part:
                ' "1,5; 2" in a culture with a comma separator gives the point (1.5, 2).
                Dim parts = CStr(value).Split(";"c)
                ' Anything but exactly two parts is rejected, including a text with no semicolon.
                If parts.Length <> 2 Then Throw New FormatException("A point is written as X; Y.")
                Return New PointF(Single.Parse(parts(0).Trim(), c), Single.Parse(parts(1).Trim(), c))
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) AndAlso TypeOf value Is PointF Then
                Dim p = DirectCast(value, PointF)
                ' The coordinates use the general format with no fixed decimals, in the same
                ' culture that ConvertFrom parses with, so the "X; Y" text reads back to the same
                ' point.
                Return String.Format(If(culture, CultureInfo.CurrentCulture), "{0}; {1}", p.X, p.Y)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
