Namespace UU_IO.DXF.Geometry
''' <summary>
''' A point of a drawing file, with the layer it lies on. Two points are equal when their
''' coordinates are.
''' </summary>
Public Class Point3D
    Inherits GeometricEntity

    ''' <summary>
    ''' Creates a point on the given layer; X, Y and Z keep their Double default of 0.
    ''' </summary>
    Public Sub New(layer As String)
        MyBase.New(layer)
    End Sub

    Public Sub New(x As Double, y As Double, z As Double, Optional layer As String = "")
        MyBase.New(layer)
        Me.X = x
        Me.Y = y
        Me.Z = z
    End Sub

#Region "Properties"

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double

#End Region

#Region "Methods"

    Public Function ToPoint3() As UUBase.Common.Math.Geometry.Point3
        Return New UUBase.Common.Math.Geometry.Point3(Me.X, Me.Y, Me.Z)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other As Point3D = TryCast(obj, Point3D)
        ' Compares coordinates exactly and ignores Layer, so (1,2,3) on layer "A" equals (1,2,3)
        ' on layer "B".
        Return other IsNot Nothing AndAlso Me.X = other.X AndAlso Me.Y = other.Y AndAlso Me.Z = other.Z
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Combines the hashes of the three coordinates and leaves out Layer, so points that Equals
        ' treats as equal always hash alike.
        Return Me.X.GetHashCode() Xor Me.Y.GetHashCode() Xor Me.Z.GetHashCode()
    End Function

    Public Shared Operator +(a As Point3D, b As Point3D) As Point3D
        ' The sum keeps the layer of the left operand.
        Return New Point3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z, a.Layer)
    End Operator

    Public Shared Operator =(a As Point3D, b As Point3D) As Boolean
        ' Is compares references, so this check cannot call back into this operator; two Nothing
        ' values are equal, and one alone is not.
        If a Is Nothing OrElse b Is Nothing Then Return a Is b
        Return a.Equals(b)
    End Operator

    Public Shared Operator <>(a As Point3D, b As Point3D) As Boolean
        Return Not a = b
    End Operator

#End Region

End Class
End Namespace
