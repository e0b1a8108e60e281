''' <summary>
''' Gives CAD entities a Metric switch and two helpers that turn a stored number into a formatted
''' string. The helpers treat stored lengths as inches and stored masses as kilograms. lengthString
''' converts inches to centimeters only when Metric is True. massString converts kilograms to pounds
''' only when Metric is False. Either way, the format specifier is built from "F" followed by the
''' target unit's name.
''' </summary>
Public MustInherit Class AbstractCADEntity
    Inherits UU_CAD.CADEntity

    Protected Sub New()
        MyBase.New()
    End Sub

    Public Property Metric As Boolean

    Protected Function lengthString(ByVal value As Double) As String
        If Not Metric Then
            Return value.ToString(String.Format("F{0}", UUBase.Common.Math.Units.Length.getName(UUBase.Common.Math.Units.Length.Unit.Inches)))
        Else
            Dim convertedValue As Double = UUBase.Common.Math.Units.Length.Convert(value, UUBase.Common.Math.Units.Length.Unit.Inches, UUBase.Common.Math.Units.Length.Unit.Centimeters)
            Return convertedValue.ToString(String.Format("F{0}", UUBase.Common.Math.Units.Length.getName(UUBase.Common.Math.Units.Length.Unit.Centimeters)))
        End If
    End Function


    Protected Function massString(ByVal value As Double) As String
        If Metric Then
            Return value.ToString(String.Format("F{0}", UUBase.Common.Math.Units.Weight.getName(UUBase.Common.Math.Units.Weight.unit.kg)))
        Else
            Dim convertedValue As Double = UUBase.Common.Math.Units.Weight.Convert(value, UUBase.Common.Math.Units.Weight.unit.kg, UUBase.Common.Math.Units.Weight.unit.lb)
            Return convertedValue.ToString(String.Format("F{0}", UUBase.Common.Math.Units.Weight.getName(UUBase.Common.Math.Units.Weight.unit.lb)))
        End If
    End Function



End Class
