' Keeps an ordered list of Hole records. Each operation builds and returns a new Holes and leaves
' the list it was called on unchanged.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace IREDES.Core
<LicenseProvider(GetType(Licensing.ActivationLicenseProvider))> Public Class Holes
    Inherits List(Of Hole)

    Public Function transfrom(transformation As Double(,)) As Holes
        Dim result As New Holes
        For Each item As Hole In Me
            result.Add(item.transform(transformation))
        Next
        Return result
    End Function

    Public Function addRandomChangesToCollarAndToe() As Holes
        ' Rnd returns values in [0, 1), so each collar axis shifts by up to 0.5 and each toe axis
        ' by up to 0.2. One offset is drawn per call and shared by every hole, and the pivot moves
        ' with the collar offset.
        Dim changeCollar As New Vector3(Rnd() * 0.5, Rnd() * 0.5, Rnd() * 0.5)
        Dim changeToe As New Vector3(Rnd() * 0.2, Rnd() * 0.2, Rnd() * 0.2)
        Dim newHoles As New Holes

        For Each item As Hole In Me
            newHoles.Add(New Hole(item.HoleID, item.Name, item.Collar + changeCollar, item.Toe + changeToe, item.Diameter, item.Surveyed, If(item.Pivot Is Nothing, Nothing, item.Pivot + changeCollar)))
        Next

        Return newHoles
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(Holes))
    End Sub

End Class
End Namespace
