' Decides when two cost rules count as the same, for use wherever an EqualityComparer of CostRule
' is accepted. Equals sends explosive pairs and detonator pairs to helpers. Each helper splits
' both names at a separator taken from resources and compares the leading parts without regard to
' case. It then pulls a number out of the rest with a pattern from CostRule and compares it after
' unit normalisation. Other pairs compare by name. Each helper builds its own converter, rounding
' and regex on every call, so comparisons share no state.
Imports calmeZo.Utilities

Public Class CompareCostRules
    Inherits EqualityComparer(Of CostRule)

    Public Overrides Function Equals(x As CostRule, y As CostRule) As Boolean
        ' The same reference, including both being Nothing, is equal before any type check.
        If x Is y Then Return True
        ' Only instances whose exact runtime type is CostRule are compared; a derived type on
        ' either side makes the pair unequal.
        If x Is Nothing OrElse y Is Nothing OrElse x.GetType IsNot GetType(CostRule) OrElse y.GetType IsNot GetType(CostRule) Then Return False

        If x.Product = CostRule.ProductType.Explosive AndAlso y.Product = CostRule.ProductType.Explosive Then
            Return CompareCostRulesOfExplosive(x, y)
        Else
            If x.Product = CostRule.ProductType.Detonator AndAlso y.Product = CostRule.ProductType.Detonator Then
                Return CompareCostRulesOfDetonatorMagLift(x, y)
            Else
                ' Reached when the products differ or are neither explosive nor detonator, so an
                ' explosive and a detonator with the same name text compare equal here.
                Return String.Equals(x.Name, y.Name, StringComparison.CurrentCultureIgnoreCase)
            End If
        End If
    End Function

    Private Function CompareCostRulesOfExplosive(a As CostRule, b As CostRule) As Boolean
        ' An empty or missing name never matches, even against another empty name.
        If a Is Nothing OrElse b Is Nothing OrElse String.IsNullOrEmpty(a.Name) OrElse String.IsNullOrEmpty(b.Name) Then Return False


        Dim nameLine1PositionA As Integer = a.Name.IndexOf(My.Resources.CostRule_Description_Separate_NameAndDescriptions)
        Dim nameLine1PositionB As Integer = b.Name.IndexOf(My.Resources.CostRule_Description_Separate_NameAndDescriptions)

        ' If only one name contains the separator the rules differ; if neither does, the full
        ' names must match exactly, with case, by ordinal comparison.
        If nameLine1PositionA >= 0 OrElse nameLine1PositionB >= 0 Then
            If nameLine1PositionA < 0 OrElse nameLine1PositionB < 0 Then Return False
            Dim nameLine1A As String = a.Name.Substring(0, nameLine1PositionA).Trim
            Dim nameLine1B As String = b.Name.Substring(0, nameLine1PositionB).Trim

            ' Remove keeps the separator itself, so the remainder starts at it and the regex
            ' searches from there.
            Dim nameLine2A As String = a.Name.Remove(0, nameLine1PositionA)
            Dim nameLine2B As String = b.Name.Remove(0, nameLine1PositionB)

            If Not String.Equals(nameLine1A, nameLine1B, StringComparison.InvariantCultureIgnoreCase) Then
                Return False
            Else
                Dim lengthConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Decimeter)
                Dim r As New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.ToLevel, 0.01)

                Dim diameterRegex As New Text.RegularExpressions.Regex(CostRule.DiameterPattern)
                Dim dA As Text.RegularExpressions.Match = diameterRegex.Match(nameLine2A)
                Dim diameterA As Double = 0.0
                If dA.Success Then
                    ' An unmatched pattern and a failed parse both leave the diameter at 0.
                    Double.TryParse(dA.Value, diameterA)
                End If
                Dim dB As Text.RegularExpressions.Match = diameterRegex.Match(nameLine2B)
                Dim diameterB As Double = 0.0
                If dB.Success Then
                    Double.TryParse(dB.Value, diameterB)
                End If
                ' Unit detection scans the whole name, not only the remainder, for the converter's
                ' BaseUnit text.
                Dim amountA As Boolean = a.Name.IndexOf(lengthConverter.BaseUnit) >= 0
                Dim amountB As Boolean = b.Name.IndexOf(lengthConverter.BaseUnit) >= 0
                ' When both names carry the base unit, only the parsed numbers matter, so
                ' diameters written 32 and 32.0 both format as 32 and compare equal.
                If amountA = True AndAlso amountB = True Then
                    Dim nameLine2AFix As String = String.Format("{0} {1}{2}", nameLine1A, diameterA, lengthConverter.BaseUnit)
                    Dim nameLine2BFix As String = String.Format("{0} {1}{2}", nameLine1B, diameterB, lengthConverter.BaseUnit)

                    Return String.Equals(nameLine2AFix, nameLine2BFix, StringComparison.InvariantCultureIgnoreCase)
                Else
                    ' Otherwise a name containing the base unit is converted to the target unit
                    ' and rounded to 0.01, while the other is taken as already in the target unit,
                    ' so the same size written in either unit can compare equal.
                    Dim nameLine2AFix As String = String.Format("{0} {1}{2}", nameLine1A, If(amountA, r.Round(lengthConverter.ConvertFromBase(diameterA)), diameterA), lengthConverter.TargetUnit)
                    Dim nameLine2BFix As String = String.Format("{0} {1}{2}", nameLine1B, If(amountB, r.Round(lengthConverter.ConvertFromBase(diameterB)), diameterB), lengthConverter.TargetUnit)

                    Return String.Equals(nameLine2AFix, nameLine2BFix, StringComparison.InvariantCultureIgnoreCase)
                End If
            End If
        Else
            Return String.Equals(a.Name, b.Name)
        End If
    End Function

    Private Function CompareCostRulesOfDetonatorMagLift(a As CostRule, b As CostRule) As Boolean
        ' Same preconditions as the explosive helper; the separator is missing on both sides means
        ' exact ordinal name comparison, missing on one side means unequal.
        If a Is Nothing OrElse b Is Nothing OrElse String.IsNullOrEmpty(a.Name) Then Return False
        If String.IsNullOrEmpty(b.Name) Then Return False
        Dim nameLine1PositionA As Integer = a.Name.IndexOf(My.Resources.CostRule_Description_Separate_NameAndDescriptions)
        Dim nameLine1PositionB As Integer = b.Name.IndexOf(My.Resources.CostRule_Description_Separate_NameAndDescriptions)
        If nameLine1PositionA < 0 AndAlso nameLine1PositionB < 0 Then Return String.Equals(a.Name, b.Name)
        If nameLine1PositionA < 0 OrElse nameLine1PositionB < 0 Then Return False
        Dim nameLine1A As String = a.Name.Substring(0, nameLine1PositionA).Trim
        Dim nameLine1B As String = b.Name.Substring(0, nameLine1PositionB).Trim
        Dim nameLine2A As String = a.Name.Remove(0, nameLine1PositionA)
        Dim nameLine2B As String = b.Name.Remove(0, nameLine1PositionB)
        If Not String.Equals(nameLine1A, nameLine1B, StringComparison.InvariantCultureIgnoreCase) Then Return False

        Dim lengthConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Centimeter, UUBase.Common.Math.Units.Length.Unit.Meter)
        Dim r As New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.ToLevel, 0.01)

        Dim lengthRegex As New Text.RegularExpressions.Regex(CostRule.LengthPattern)
        Dim dA As Text.RegularExpressions.Match = lengthRegex.Match(nameLine2A)
        ' NaN marks that the pattern did not match; a match whose text fails to parse becomes 0,
        ' because TryParse writes 0 on failure.
        Dim lengthA As Double = Double.NaN
        If dA.Success Then
            Double.TryParse(dA.Value, lengthA)
        End If
        Dim dB As Text.RegularExpressions.Match = lengthRegex.Match(nameLine2B)
        Dim lengthB As Double = Double.NaN
        If dB.Success Then
            Double.TryParse(dB.Value, lengthB)
        End If
        ' With no length on either side the full names decide exactly; a length on only one side
        ' leaves NaN there, which formats differently from any number, so the pair ends unequal.
        If Double.IsNaN(lengthA) AndAlso Double.IsNaN(lengthB) Then
            Return String.Equals(a.Name, b.Name)
        End If

        Dim amountA As Boolean = a.Name.IndexOf(lengthConverter.BaseUnit) >= 0
        Dim amountB As Boolean = b.Name.IndexOf(lengthConverter.BaseUnit) >= 0
        ' Both names carry the centimetre-based unit text, so the parsed lengths are compared as
        ' written, without conversion.
        If amountA AndAlso amountB Then
            Dim nameLine2AFix As String = String.Format("{0} {1}{2}", nameLine1A, lengthA, lengthConverter.BaseUnit)
            Dim nameLine2BFix As String = String.Format("{0} {1}{2}", nameLine1B, lengthB, lengthConverter.BaseUnit)

            Return String.Equals(nameLine2AFix, nameLine2BFix, StringComparison.InvariantCultureIgnoreCase)
        End If

        ' Mixed or absent base unit: the base-unit side is converted to the target unit and
        ' rounded to 0.01, as in the explosive case.
        Dim nameLine2AFixNoB As String = String.Format("{0} {1}{2}", nameLine1A, If(amountA, r.Round(lengthConverter.ConvertFromBase(lengthA)), lengthA), lengthConverter.TargetUnit)
        Dim nameLine2BFixNoB As String = String.Format("{0} {1}{2}", nameLine1B, If(amountB, r.Round(lengthConverter.ConvertFromBase(lengthB)), lengthB), lengthConverter.TargetUnit)

        Return String.Equals(nameLine2AFixNoB, nameLine2BFixNoB, StringComparison.InvariantCultureIgnoreCase)
    End Function

    Public Overloads Overrides Function GetHashCode(obj As CostRule) As Integer
        ' The hash is produced without reading obj, so it does not come from the name or product
        ' that Equals compares.
        Return HashCodes.CreateHashCode()
    End Function

End Class
