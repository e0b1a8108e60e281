' Converts a MeshResults to a flat package and back. The package holds the mesh as an AegisMeshDP
' along with the volume, tonnage, density and attribute values. GetDataPackage and
' LoadFromDataPackage only wrap the constructor and the MeshResults constructor, and loading
' returns Nothing for a Nothing package.
Namespace Serialization
Partial Public Class MeshResultsDP
    Inherits Object

    ''' <summary>An empty package, for the serializer.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A package holding the mesh, its volume, tonnage, density and attributes.</summary>
    Public Sub New(b As MeshResults)
        ' A Nothing source leaves a package with zero numbers and Nothing for the mesh and
        ' attributes.
        If b Is Nothing Then Return
        VolumeMesh = AegisMeshDP.GetDataPackage(b.VolumeMesh)
        Volume = b.Volume
        Tonnage = b.Tonnage
        Density = b.Density
        ' The dictionary reference is shared, so changes to the source's attributes show in the
        ' package until it is serialized.
        Attributes = b.Attributes
    End Sub

#Region "Properties"

    Public Property VolumeMesh As AegisMeshDP
    Public Property Volume As Double
    Public Property Tonnage As Double
    Public Property Density As Double
    Public Property Attributes As Dictionary(Of String, Double)

#End Region 'Properties

#Region "Methods"

    Public Shared Function GetDataPackage(ByVal b As MeshResults) As MeshResultsDP

        Return New MeshResultsDP(b)

    End Function

    Public Shared Function LoadFromDataPackage(ByVal dataPackage As MeshResultsDP) As MeshResults

        Dim result As MeshResults = Nothing
        Dim dp As MeshResultsDP = Nothing

        If dataPackage Is Nothing Then Return Nothing

        dp = dataPackage

        ' The mesh is rebuilt by AegisMeshDP, and its result is passed to MeshResults as it is.
        Dim mesh As AegisMesh = AegisMeshDP.LoadFromDataPackage(dp.VolumeMesh)

        result = New MeshResults(
                mesh,
                dp.Volume,
                dp.Tonnage,
                dp.Density,
                dp.Attributes)

        Return result

    End Function

    Public Shared Function GetAcceptableTypeNames() As String()

        ' A second type name is also accepted, so data stored under that name still maps to this
        ' package.
        Return {
            "Aegis.Serialization.MeshResultsDP",
            "Aegis.WireModeMeshResults"
        }

    End Function

#End Region 'Methods

End Class
End Namespace
