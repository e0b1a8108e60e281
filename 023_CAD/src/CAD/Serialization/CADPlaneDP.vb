' Converts a CADPlane into a serializable package and back, storing the viewing rectangle as
' width, height, midpoint and rotation rather than as corner points.
Imports System.Drawing

Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Geometry.Point3Extensions
Imports UUBase.Common.Math.Geometry.Plane3Extensions
Imports UUBase.Serialization
Imports UUBase.Common.Math.Geometry.Line3Extensions
Imports UU_CAD.Serialization
Imports System.Runtime.CompilerServices
Imports devDept.Eyeshot.Entities


Namespace UU_CAD.Serialization
Public Class CADPlaneDP
    Public Property Color As Color
    Public Property Plane As Plane3DP
    Public Property ViewingWidth As Double
    Public Property ViewingHeight As Double
    Public Property ViewingMidpoint As Point3DP
    Public Property Visible As Boolean
    Public Property ViewingRotation As Double

    ''' <summary>
    ''' Reads ViewingRectangle without a check, so the plane must already have one.
    ''' </summary>
    Public Shared Function GetDataPackage(cp As CADPlane) As CADPlaneDP
        Dim dp As New CADPlaneDP With {
            .Color = cp.Color,
            .Plane = Plane3DP.GetDataPackage(cp.Plane),
            .ViewingWidth = cp.ViewingRectangle.Width,
            .ViewingHeight = cp.ViewingRectangle.Height,
            .Visible = cp.Visible,
            .ViewingMidpoint = Point3DP.GetDataPackage(cp.ViewingRectangle.Midpoint),
            .ViewingRotation = cp.ViewingRectangle.Rotation
        }

        Return dp
    End Function

    Public Shared Function LoadFromDataPackage(dp As CADPlaneDP) As CADPlane
        ' A Nothing package yields Nothing instead of throwing.
        If dp IsNot Nothing Then
            Dim loadedPlane As Plane3 = Plane3DP.LoadFromDataPackage(dp.Plane)
            Dim midpoint = Point3DP.LoadFromDataPackage(dp.ViewingMidpoint)
            ' The constructor recomputes the four corners from these values. Selected is not
            ' stored, so a loaded plane starts unselected.
            Return New CADPlane(loadedPlane, dp.Color, dp.Visible, dp.ViewingWidth, dp.ViewingHeight, midpoint, dp.ViewingRotation)
        End If

        Return Nothing
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(CADPlaneDP).FullName}
    End Function
End Class
End Namespace
