Namespace Common.Math.Units

    ''' <summary>
    ''' A number kept in its converter's base unit and read or written in a display unit (an index
    ''' of the converter's units). Without a converter the display value is the base value.
    ''' </summary>
    Public Class DoubleWithUnit

        Public Sub New(converter As UnitConverter, displayUnit As Integer)
            Me.Converter = converter
            Me.DisplayUnit = displayUnit
        End Sub

        Public Property Converter As UnitConverter
        Public Property DisplayUnit As Integer
        Public Property BaseValue As Double = Double.NaN

        Public Property DisplayValue As Double
            Get
                If Converter Is Nothing Then Return BaseValue
                Return Converter.Convert(BaseValue, Converter.BaseIndex, DisplayUnit)
            End Get
            Set(value As Double)
                BaseValue = If(Converter Is Nothing, value, Converter.Convert(value, DisplayUnit, Converter.BaseIndex))
            End Set
        End Property

    End Class

End Namespace
