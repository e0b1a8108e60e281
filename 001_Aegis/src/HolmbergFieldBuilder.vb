Imports UUBase.Common.Core
Imports UUBase.FragmentationCalculation

''' <summary>
''' The peak particle velocity field of a blast by Holmberg and Persson (CreateFieldForm2's Holmberg
''' field): for each charge, PPV = K·(Σ q·dx / r^(β/α))^α over the charge's elements (q·dx the
''' element's explosive mass in kg, r its distance in m, never less than the charge radius), in the
''' units K is given in. K, α and β are looked up by the charge's explosive id and radius (m); a
''' charge with no coefficients adds nothing. The charges fire at their own delays, so a node takes
''' the largest PPV of any charge.
''' </summary>
Public Class HolmbergFieldBuilder
    Inherits FieldBuilder

    ''' <summary>K, α, β of each charge, in the order of Charges; Nothing where none is given.</summary>
    Private ReadOnly _coefficients As Tuple(Of Double, Double, Double)()

    ''' <param name="coefficients">(explosive id, charge radius in m) to (K, α, β).</param>
    Public Sub New(vrd As VoxelRockDefinition, charges As IEnumerable(Of Charge), coefficients As Dictionary(Of Tuple(Of String, Double), Tuple(Of Double, Double, Double)))
        MyBase.New(vrd, charges)
        _coefficients = Me.Charges.Select(Function(c) FindCoefficients(coefficients, c)).ToArray()
    End Sub

    ''' <summary>The coefficients of the charge's explosive at its radius (radii within 5 µm match: the form keeps diameters to 0.01 mm).</summary>
    Private Shared Function FindCoefficients(coefficients As Dictionary(Of Tuple(Of String, Double), Tuple(Of Double, Double, Double)), charge As Charge) As Tuple(Of Double, Double, Double)
        If coefficients Is Nothing Then Return Nothing
        Dim match = coefficients.FirstOrDefault(Function(kv) kv.Key.Item1 = charge.Explosive.ID AndAlso System.Math.Abs(kv.Key.Item2 - charge.Radius) < 0.000005)
        Return match.Value
    End Function

    Protected Overrides Function ValueAt(x As Double, y As Double, z As Double, rockType As Short, elements As ChargeElement()()) As Double
        Dim largest As Double = 0
        For c As Integer = 0 To elements.Length - 1
            Dim kab As Tuple(Of Double, Double, Double) = _coefficients(c)
            If kab Is Nothing OrElse kab.Item2 = 0 Then Continue For
            Dim exponent As Double = kab.Item3 / kab.Item2
            Dim sum As Double = 0
            For Each e As ChargeElement In elements(c)
                sum += e.Mass / System.Math.Pow(e.DistanceTo(x, y, z), exponent)
            Next
            largest = System.Math.Max(largest, kab.Item1 * System.Math.Pow(sum, kab.Item2))
        Next
        Return largest
    End Function

End Class
