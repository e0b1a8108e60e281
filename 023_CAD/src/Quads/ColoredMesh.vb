' Mesh that stores its own colour, applies it as the current OpenGL colour before the base class
' draws edges, and draws nothing in the silhouette and shadow passes.
Imports System.Drawing
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports OpenGL

Namespace Quads
''' <summary>
''' Extended Eyeshot <see cref="devDept.Eyeshot.Entities.Mesh" /> for our implementation
''' </summary>
Friend Class ColoredMesh
    Inherits Mesh

    Private meshColorValue As Color

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetMeshColor() As Color
        Return meshColorValue
    End Function

    Public Sub SetMeshColor(value As Color)
        meshColorValue = value
    End Sub

    Protected Overrides Sub DrawEdges(ByVal renderParams As DrawParams)

        ' Set before MyBase.DrawEdges so the edges use this colour, alpha included.
        Gl.Color4ub(
        GetMeshColor().R,
         GetMeshColor().G,
        GetMeshColor().B,
        GetMeshColor().A)
        MyBase.DrawEdges(renderParams)

    End Sub

    ''' <summary>
    ''' Empty, so no silhouette is drawn for this mesh.
    ''' </summary>
    Protected Overrides Sub DrawSilhouettes(ByVal renderParams As DrawSilhouettesParams)
    End Sub

    Protected Overrides Sub DrawForShadow(ByVal renderParams As RenderParams)
    End Sub


End Class
End Namespace
