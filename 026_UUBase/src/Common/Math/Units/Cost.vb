Namespace Common.Math.Units

    ''' <summary>The units of costs per quantity: per length, per mass or per piece.</summary>
    Public NotInheritable Class Cost

        Private Sub New()
        End Sub

        Public Enum unit
            per_m = 0
            per_ft = 1
            per_in = 2
            per_kg = 3
            per_lb = 4
            per_t = 5
            per_short_ton = 6
            per_det = 7
        End Enum

        ' Size of the unit each cost is per, in its reference unit (m, kg or piece), and the quantity it measures.
        Private Shared ReadOnly Sizes As Double() = {1, 0.3048, 0.0254, 1, 0.45359237, 1000, 907.18474, 1}
        Private Shared ReadOnly Kinds As Integer() = {0, 0, 0, 1, 1, 1, 1, 2}
        Private Shared ReadOnly UnitNames As String() = {"per m", "per ft", "per in", "per kg", "per lb", "per t", "per US ton", "per detonator"}

        ''' <summary>A cost per fromUnit as a cost per toUnit; both must measure the same quantity.</summary>
        Public Shared Function Convert(value As Double, fromUnit As unit, toUnit As unit) As Double
            If Kinds(fromUnit) <> Kinds(toUnit) Then
                Throw New InvalidOperationException(String.Format("A cost {0} cannot be given {1}.", getName(fromUnit), getName(toUnit)))
            End If
            Return value * Sizes(toUnit) / Sizes(fromUnit)
        End Function

        Public Shared Function getName(u As unit) As String
            Return UnitNames(u)
        End Function

    End Class

End Namespace
