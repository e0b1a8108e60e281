' Eyeshot quad entity built from four corner points that draws nothing in the shadow pass.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Namespace Quads
Friend Class LicensedQuad
    Inherits devDept.Eyeshot.Entities.Quad

    Public Sub New(p0 As Point3D, p1 As Point3D, p2 As Point3D, p3 As Point3D)
        MyBase.New(p0, p1, p2, p3)
    End Sub

    ''' <summary>
    ''' The empty body replaces the base shadow drawing, so this quad adds nothing to that pass.
    ''' </summary>
    Protected Overrides Sub DrawForShadow(parameters As RenderParams)

    End Sub

End Class
End Namespace
