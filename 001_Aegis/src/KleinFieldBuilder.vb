Imports UUBase.Common.Core
Imports UUBase.FragmentationCalculation

''' <summary>
''' The charge concentration field of a blast (CreateFieldForm2's Klein field, a density in g/cm³):
''' at each rock node, the sum over every element of every charge of its explosive mass spread over
''' the sphere that reaches the node, m / (4/3·π·r³), r never less than the charge radius. All the
''' explosive of the blast counts, so the field grows where charges crowd together.
''' </summary>
Public Class KleinFieldBuilder
    Inherits FieldBuilder

    Public Sub New(vrd As VoxelRockDefinition, charges As IEnumerable(Of Charge))
        MyBase.New(vrd, charges)
    End Sub

    Protected Overrides Function ValueAt(x As Double, y As Double, z As Double, rockType As Short, elements As ChargeElement()()) As Double
        Dim sum As Double = 0
        For Each chargeElements As ChargeElement() In elements
            For Each e As ChargeElement In chargeElements
                Dim r As Double = e.DistanceTo(x, y, z)
                sum += e.Mass / (4.0 / 3.0 * System.Math.PI * r * r * r)
            Next
        Next
        ' kg/m³ to g/cm³.
        Return sum / 1000.0
    End Function

End Class
