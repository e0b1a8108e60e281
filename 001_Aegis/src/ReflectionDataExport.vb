Imports System.Globalization
Imports System.Text
Imports UUBase.Common.Core.Break

''' <summary>
''' A stress distribution (reflection) model as delimited text, one "name, value" line a value,
''' for the calculators' copy and export commands (ReflectionCalculatorView, ReflectionViewControl).
''' Values are the model's own (base units), written with the invariant culture.
''' </summary>
Public Module ReflectionDataExport

    ''' <summary>
    ''' Each value goes on its own line as name, separator, value, in a fixed order: scaling, scale,
    ''' rock, then the line and hyperbola values.
    ''' </summary>
    Public Function CompileReflectionDataToExportFormat(model As AttenuationReflectionModel2, separator As Char) As StringBuilder
        Dim sb As New StringBuilder()
        ' With no model the result is an empty builder, so a copy or save writes empty text
        ' instead of failing.
        If model Is Nothing Then Return sb

        ' The label depends only on the model's IsWeightScaled flag: True gives "Charge weight"
        ' and False gives "Charge energy".
        AddRow(sb, separator, "Scaling", If(model.IsWeightScaled, "Charge weight", "Charge energy"))
        AddRow(sb, separator, "Scale", model.Scale)
        ' When no rock is set, this row is left out, so every later row moves up by one line.
        If model.CurrentRock IsNot Nothing Then AddRow(sb, separator, "Rock", model.CurrentRock.Name)

        Dim line As AttenuationReflectionLine = model.ReflectionLine
        ' Without a reflection line, all 15 attenuation, reflection, intercept and ratio rows are
        ' skipped together.
        If line IsNot Nothing Then
            AddRow(sb, separator, "Attenuation K", line.DefaultCurve.KValue)
            AddRow(sb, separator, "Attenuation slope", line.DefaultCurve.BValue)
            AddRow(sb, separator, "Scaled distance at borehole wall", line.DefaultCurve.SDBoreholeWall)
            AddRow(sb, separator, "Scaled distance to free face", line.DefaultCurve.FreeFace)
            AddRow(sb, separator, "Reflection K", line.ReflectionCurve.KValue)
            AddRow(sb, separator, "Reflection slope", line.ReflectionCurve.BValue)
            AddRow(sb, separator, "Intercept STS", line.STSIntersect)
            AddRow(sb, separator, "Intercept SCS", line.SCSIntersect)
            AddRow(sb, separator, "Intercept DTS", line.DTSIntersect)
            AddRow(sb, separator, "Intercept DCS", line.DCSIntersect)
            AddRow(sb, separator, "Intercept STS from free face", line.STSIntersectFromFreeFace)
            AddRow(sb, separator, "Intercept SCS from free face", line.SCSIntersectFromFreeFace)
            AddRow(sb, separator, "Intercept DTS from free face", line.DTSIntersectFromFreeFace)
            AddRow(sb, separator, "Intercept DCS from free face", line.DCSIntersectFromFreeface)
            AddRow(sb, separator, "CSB to TSB ratio", line.CSBToTSBRatio)
        End If

        Dim hyperbola As HyperbolicBreakModel = model.HyperbolicBreak
        ' The three break rows appear only when a hyperbolic model exists, so they are always the
        ' last rows written.
        If hyperbola IsNot Nothing Then
            AddRow(sb, separator, "Breakout angle", hyperbola.BreakoutAngle)
            AddRow(sb, separator, "Break area", hyperbola.BreakArea)
            AddRow(sb, separator, "Break volume", hyperbola.BreakVolume)
        End If
        Return sb
    End Function

    Private Sub AddRow(sb As StringBuilder, separator As Char, name As String, value As Double)
        ' The invariant culture always writes a dot as the decimal mark, so 2.5 stays "2.5" on any
        ' system and does not clash with the ";" separator.
        AddRow(sb, separator, name, value.ToString(CultureInfo.InvariantCulture))
    End Sub

    Private Sub AddRow(sb As StringBuilder, separator As Char, name As String, value As String)
        ' For example, name "Scale", value "2.5" and separator ";" give the line "Scale;2.5"
        ' followed by a line break.
        sb.Append(name).Append(separator).AppendLine(value)
    End Sub

End Module
