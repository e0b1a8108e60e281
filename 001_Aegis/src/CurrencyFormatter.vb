''' <summary>
''' Formats amounts of money for the cost tables and grids: two decimals with the culture's group
''' separators, with or without the cost model's currency symbol in front.
''' </summary>
Public Class CurrencyFormatter

    Public Sub New(currencySymbol As String)
        Me.CurrencySymbol = If(currencySymbol, String.Empty)
    End Sub

    Public ReadOnly Property CurrencySymbol As String

    Public Function Format(value As Double) As String
        Return CurrencySymbol & FormatWithoutSymbol(value)
    End Function

    Public Function FormatWithoutSymbol(value As Double) As String
        Return value.ToString("N2", Globalization.CultureInfo.CurrentCulture)
    End Function

End Class
