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

Namespace Common.Math.Units

    ''' <summary>Converts a quantity given per length (a time per metre, say), from per base unit to per target unit.</summary>
    <Serializable>
    Public Class FixedUnitPerLengthConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(String.Empty, Length.Unit.Meter, Length.Unit.Foot)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            Me.New(String.Empty, CType(baseIndex, Length.Unit), CType(targetIndex, Length.Unit))
        End Sub

        ''' <param name="name">The name of what is counted per length, as it is written before "/m".</param>
        Public Sub New(name As String, baseUnit As Length.Unit, targetUnit As Length.Unit)
            MyBase.New(PerTable(name, Length.Table), baseUnit, targetUnit)
        End Sub

        Friend Shared Function PerTable(name As String, table As UnitDefinition()) As UnitDefinition()
            Return table.Select(Function(u) New UnitDefinition(name & "/" & u.Name, 1 / u.Factor)).ToArray()
        End Function

    End Class

    ''' <summary>Converts a quantity given per mass (a cost per tonne, say), from per base unit to per target unit.</summary>
    <Serializable>
    Public Class FixedUnitPerWeightUnitConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(String.Empty, Weight.Unit.MetricTons, Weight.Unit.ShortTons)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            Me.New(String.Empty, CType(baseIndex, Weight.Unit), CType(targetIndex, Weight.Unit))
        End Sub

        ''' <param name="name">The name of what is counted per mass, as it is written before "/t".</param>
        Public Sub New(name As String, baseUnit As Weight.Unit, targetUnit As Weight.Unit)
            MyBase.New(FixedUnitPerLengthConverter.PerTable(name, Weight.Table), baseUnit, targetUnit)
        End Sub

    End Class

End Namespace
