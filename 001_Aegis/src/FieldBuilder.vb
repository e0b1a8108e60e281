Imports System.Threading
Imports System.Threading.Tasks
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.FragmentationCalculation

''' <summary>
''' A scalar field of a blast (CreateFieldForm2): one value per node of a voxel rock definition,
''' worked out from the blast's charges given in the same frame as the grid. The values are indexed
''' i + j * XRes + k * XRes * YRes (east, north, up), as ScalarFieldEntity reads them; void nodes
''' (no rock) stay 0. Each charge is cut along its path into elements no longer than half a voxel,
''' each holding its explosive mass (linear charge density times its length) at its middle.
''' Progress reports the share of north slices done.
''' </summary>
Public MustInherit Class FieldBuilder

    ''' <summary>Raised after each north slice, with the share of slices done (0 to 1).</summary>
    Public Event Progress(ratio As Double)

    ''' <summary>A piece of a charge: its middle, explosive mass (kg), charge radius (m) and the unit
    ''' direction the detonation runs through it (zero when the charge has no priming point).</summary>
    Protected Structure ChargeElement
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Mass As Double
        Public Radius As Double
        Public DX As Double
        Public DY As Double
        Public DZ As Double

        ''' <summary>The distance from the element to the point, never less than the charge radius.</summary>
        Public Function DistanceTo(px As Double, py As Double, pz As Double) As Double
            Dim r As Double = System.Math.Sqrt((px - X) * (px - X) + (py - Y) * (py - Y) + (pz - Z) * (pz - Z))
            Return System.Math.Max(r, Radius)
        End Function
    End Structure

    Private ReadOnly _rock As VoxelRockDefinition
    Private ReadOnly _charges As List(Of Charge)

    Protected Sub New(vrd As VoxelRockDefinition, charges As IEnumerable(Of Charge))
        _rock = vrd
        _charges = If(charges, Enumerable.Empty(Of Charge)).Where(Function(c) c IsNot Nothing AndAlso c.Explosive IsNot Nothing AndAlso c.length > 0).ToList()
    End Sub

    Protected ReadOnly Property Rock As VoxelRockDefinition
        Get
            Return _rock
        End Get
    End Property

    ''' <summary>The charges with an explosive and a length.</summary>
    Protected ReadOnly Property Charges As List(Of Charge)
        Get
            Return _charges
        End Get
    End Property

    ''' <summary>
    ''' The value at a node that is not void, rockType being VoxelRockDefinition.OreValue or
    ''' ContactValue; elements holds the elements of each charge, in the order of Charges.
    ''' </summary>
    Protected MustOverride Function ValueAt(x As Double, y As Double, z As Double, rockType As Short, elements As ChargeElement()()) As Double

    ''' <summary>Checks run before the nodes are worked out (the Liu builder refuses some geometries).</summary>
    Protected Overridable Sub Validate()
    End Sub

    ''' <summary>The field over the computed rock definition; cancelling throws OperationCanceledException.</summary>
    Public Function Compute(token As CancellationToken) As Single()
        Validate()
        Dim step_ As Double = _rock.Delta / 2
        Dim elements As ChargeElement()() = _charges.Select(Function(c) GetElements(c, step_)).ToArray()
        Dim xRes As Integer = _rock.XRes, yRes As Integer = _rock.YRes, zRes As Integer = _rock.ZRes
        Dim values(xRes * yRes * zRes - 1) As Single
        Dim done As Integer = 0
        Dim progressLock As New Object()
        ' About two thirds of the processors, as the isosurface computation uses.
        Dim options As New ParallelOptions() With {
            .CancellationToken = token,
            .MaxDegreeOfParallelism = Convert.ToInt32(System.Math.Ceiling(Environment.ProcessorCount * 2 / 3.0))}
        Parallel.For(0, yRes, options,
            Sub(j As Integer)
                Dim slice As Short(,) = _rock.unpackSlice(j)
                Dim y As Double = _rock.Y0 + j * _rock.Delta
                For k As Integer = 0 To zRes - 1
                    If token.IsCancellationRequested Then Return
                    Dim z As Double = _rock.Z0 + k * _rock.Delta
                    For i As Integer = 0 To xRes - 1
                        Dim rockType As Short = slice(i, k)
                        If rockType = VoxelRockDefinition.VoidValue Then Continue For
                        values(i + j * xRes + k * xRes * yRes) = CSng(ValueAt(_rock.X0 + i * _rock.Delta, y, z, rockType, elements))
                    Next
                Next
                SyncLock progressLock
                    done += 1
                    RaiseEvent Progress(done / CDbl(yRes))
                End SyncLock
            End Sub)
        token.ThrowIfCancellationRequested()
        Return values
    End Function

    ''' <summary>
    ''' The elements of a charge, each no longer than maxLength. The detonation runs away from the
    ''' nearest priming point along the charge.
    ''' </summary>
    Private Shared Function GetElements(charge As Charge, maxLength As Double) As ChargeElement()
        Dim q As Double = charge.LinearDensity
        Dim primers As List(Of Double) = charge.primingPoints.Select(Function(p) p.distanceToChargeCollar).ToList()
        Dim result As New List(Of ChargeElement)
        Dim points As List(Of Point3) = charge.chargePolyline.Points
        Dim travelled As Double = 0
        For s As Integer = 0 To points.Count - 2
            Dim a As Point3 = points(s), b As Point3 = points(s + 1)
            Dim segmentLength As Double = a.distanceTo(b)
            If segmentLength <= 0 Then Continue For
            Dim ux As Double = (b.X - a.X) / segmentLength, uy As Double = (b.Y - a.Y) / segmentLength, uz As Double = (b.Z - a.Z) / segmentLength
            Dim count As Integer = System.Math.Max(1, CInt(System.Math.Ceiling(segmentLength / maxLength)))
            Dim ds As Double = segmentLength / count
            For e As Integer = 0 To count - 1
                Dim t As Double = (e + 0.5) * ds
                Dim sign As Double = 0
                If primers.Count > 0 Then
                    Dim along As Double = travelled + t
                    Dim nearest As Double = primers.OrderBy(Function(p) System.Math.Abs(p - along)).First()
                    sign = If(along >= nearest, 1.0, -1.0)
                End If
                result.Add(New ChargeElement With {
                    .X = a.X + ux * t, .Y = a.Y + uy * t, .Z = a.Z + uz * t,
                    .Mass = q * ds, .Radius = charge.Radius,
                    .DX = sign * ux, .DY = sign * uy, .DZ = sign * uz})
            Next
            travelled += segmentLength
        Next
        Return result.ToArray()
    End Function

End Class
