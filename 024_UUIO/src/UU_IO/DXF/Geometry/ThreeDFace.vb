' ThreeDFace holds three or four corner points plus an optional layer. Leaving the fourth point as
' Nothing marks it as a triangle through IsTriangle. Equals and GetHashCode are overridden so
' faces compare by their corner points rather than by reference.
Namespace UU_IO.DXF.Geometry
Public Class ThreeDFace
    Inherits GeometricEntity

    Public Sub New(point1 As Point3D, point2 As Point3D, point3 As Point3D, Optional point4 As Point3D = Nothing, Optional layer As String = Nothing)
        MyBase.New(layer)
        Me.Point1 = point1
        Me.Point2 = point2
        Me.Point3 = point3
        Me.Point4 = point4
    End Sub

#Region "Properties"

    Public Property Point1 As Point3D
    Public Property Point2 As Point3D
    Public Property Point3 As Point3D
    Public Property Point4 As Point3D
    Public ReadOnly Property IsTriangle As Boolean
        Get
            Return Point4 Is Nothing
        End Get
    End Property

#End Region

#Region "Overloaded Methods"

    Public Overrides Function Equals(obj As Object) As Boolean

        If Not TypeOf obj Is ThreeDFace Then
            Return False
        End If

        Dim other As ThreeDFace = DirectCast(obj, ThreeDFace)

        ' Corners are compared position by position, so the same points listed in another order
        ' make two faces unequal.
        If Me.Point1 <> other.Point1 OrElse
           Me.Point2 <> other.Point2 OrElse
           Me.Point3 <> other.Point3 Then

            Return False
        End If

        If Me.Point4 <> other.Point4 Then

            Return False
        End If

        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer

        ' XOR ignores order, so faces with the same corners in any order share a hash code. Equal
        ' faces still hash alike, which is all hashing requires.
        Dim hashCode As Integer = Me.Point1.GetHashCode() Xor Me.Point2.GetHashCode() Xor Me.Point3.GetHashCode()

        If Me.Point4 IsNot Nothing Then
            hashCode = hashCode Xor Me.Point4.GetHashCode()
        End If

        Return hashCode
    End Function

#End Region

End Class
End Namespace
