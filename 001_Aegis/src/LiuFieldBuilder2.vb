Imports UUBase.Common.Core
Imports UUBase.FragmentationCalculation

''' <summary>
''' The peak pressure field of a blast by the Liu method (CreateFieldForm2's Liu field, in MPa),
''' with the detonation running along each charge: for each charge,
''' P = A·(Σ γ·q·dx / r^B)^C over its elements (q·dx the element's explosive mass in kg, r its
''' distance in m, never less than the charge radius), where γ = 1 / (1 − (VOD / Vp)·cos θ) weighs
''' each element by how much the detonation, running at the charge's VOD towards the node (θ the
''' angle between its direction and the node), crowds the arrivals of its waves travelling at the
''' ore's P-wave velocity Vp. A1, B1, C1 apply at ore nodes, A2, B2, C2 at contact nodes (the
''' rock definition's values 1 and 2). The charges fire at their own delays, so a node takes the
''' largest pressure of any charge. The arrivals pile up without bound once a charge's VOD reaches
''' the ore's VOD (its P-wave velocity): such a geometry throws LiuFieldBuilderVODException. A charge
''' whose explosive has no VOD curve, or an ore with no P-wave velocity, counts with γ = 1.
''' </summary>
Public Class LiuFieldBuilder2
    Inherits FieldBuilder

    ''' <summary>A charge detonates at or above the ore's VOD; the message names the explosive and both VODs.</summary>
    <Serializable>
    Public Class LiuFieldBuilderVODException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Private ReadOnly _a1, _a2, _b1, _b2, _c1, _c2 As Double
    Private ReadOnly _ore As Rock
    ''' <summary>VOD / Vp of each charge, in the order of Charges (0 where not known).</summary>
    Private ReadOnly _vodRatios As Double()

    Public Sub New(vrd As VoxelRockDefinition, charges As IEnumerable(Of Charge), a1 As Double, a2 As Double, b1 As Double, b2 As Double, c1 As Double, c2 As Double, ore As Rock)
        MyBase.New(vrd, charges)
        _a1 = a1 : _a2 = a2 : _b1 = b1 : _b2 = b2 : _c1 = c1 : _c2 = c2
        _ore = ore
        _vodRatios = Me.Charges.Select(Function(c) VODOf(c) / OreVOD).Select(Function(r) If(Double.IsNaN(r) OrElse Double.IsInfinity(r), 0.0, r)).ToArray()
    End Sub

    ''' <summary>The ore's P-wave velocity (m/s); NaN without an ore.</summary>
    Private ReadOnly Property OreVOD As Double
        Get
            Return If(_ore Is Nothing, Double.NaN, _ore.PWaveVelocity)
        End Get
    End Property

    ''' <summary>The charge's VOD at its diameter (m/s); NaN when its explosive has no VOD curve.</summary>
    Private Shared Function VODOf(charge As Charge) As Double
        If charge.Explosive.VODParameters Is Nothing Then Return Double.NaN
        Return charge.Explosive.GetVOD(2 * charge.Radius)
    End Function

    Protected Overrides Sub Validate()
        For c As Integer = 0 To Charges.Count - 1
            If _vodRatios(c) >= 1 Then
                Throw New LiuFieldBuilderVODException(String.Format("{0}: VOD {1:0} m/s, ore VOD {2:0} m/s", Charges(c).Explosive.Name, VODOf(Charges(c)), OreVOD))
            End If
        Next
    End Sub

    Protected Overrides Function ValueAt(x As Double, y As Double, z As Double, rockType As Short, elements As ChargeElement()()) As Double
        Dim isOre As Boolean = rockType = VoxelRockDefinition.OreValue
        Dim a As Double = If(isOre, _a1, _a2), b As Double = If(isOre, _b1, _b2), cExponent As Double = If(isOre, _c1, _c2)
        Dim largest As Double = 0
        For c As Integer = 0 To elements.Length - 1
            Dim sum As Double = 0
            For Each e As ChargeElement In elements(c)
                Dim r As Double = e.DistanceTo(x, y, z)
                Dim cosTheta As Double = ((x - e.X) * e.DX + (y - e.Y) * e.DY + (z - e.Z) * e.DZ) / r
                sum += e.Mass / (1 - _vodRatios(c) * cosTheta) / System.Math.Pow(r, b)
            Next
            largest = System.Math.Max(largest, a * System.Math.Pow(sum, cExponent))
        Next
        Return largest
    End Function

End Class
