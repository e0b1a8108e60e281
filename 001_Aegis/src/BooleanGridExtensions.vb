Imports System.Runtime.CompilerServices
Imports System.Threading
Imports UUBase.Common.Math.Geometry

''' <summary>The surface around the solid cells of a voxel grid, as the comparison and debug windows show it.</summary>
Public Module BooleanGridExtensions
    <Extension>
    Public Function MeshAroundSolid(grid As BooleanGrid, Optional cancellationToken As CancellationToken = Nothing) As Mesh
        Return New BooleanGridMesher(grid).Mesh(BooleanGridMesher.BoundaryMeshingMethod.MarchingTetrahedrons, 0, cancellationToken)
    End Function
End Module
