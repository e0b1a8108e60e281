' Holds one mesh edge as a pair of vertex indices. It yields no geometry, so GetGeometry returns
' Nothing and callers must allow for that.
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    Public Class DXFMeshEdge
        Inherits DXFEntity

        Public Const EDGE_INDEX_GROUPCODE As Integer = 90

        Property EdgeStart As Integer
        Property EdgeEnd As Integer

        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity
            Return Nothing
        End Function

    End Class

End Namespace
