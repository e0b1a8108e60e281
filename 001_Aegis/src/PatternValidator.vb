Imports UUBase.Extensions

''' <summary>
''' The rule a pattern's spacing to burden ratio follows, for a given ratio: a ratio of zero or
''' NaN is empty, and a ratio below one is not valid (the spacing should not be less than the
''' burden). The same rule as BasicPatternController's, for the break calculators.
''' </summary>
Public NotInheritable Class PatternValidator

    Private Sub New()
    End Sub

    Public Shared Function isSBRatioEmpty(ratio As Double) As Boolean
        Return ratio.isNanOrZero()
    End Function

    Public Shared Function isSBRatioValid(ratio As Double) As Boolean
        ' NaN compares false, so an empty ratio is not valid.
        Return ratio >= 1.0
    End Function

    Public Shared Function isSBRatioEmptyOrValid(ratio As Double) As Boolean
        Return isSBRatioEmpty(ratio) OrElse isSBRatioValid(ratio)
    End Function

    ''' <summary>The message for a ratio below one; empty otherwise.</summary>
    Public Shared Function getSBRatioError(ratio As Double) As String
        If ratio < 1 Then Return My.Resources.UI_Strings.str_The_spacing_to_burden_ratio_should_not
        Return String.Empty
    End Function

    ''' <summary>The short message for a ratio below one (the calculator's status line); empty otherwise.</summary>
    Public Shared Function getShortSBRatioError(ratio As Double) As String
        If ratio < 1 Then Return My.Resources.UI_Strings.str_The_spacing_to_burden_ratio_cannot_be
        Return String.Empty
    End Function

End Class
