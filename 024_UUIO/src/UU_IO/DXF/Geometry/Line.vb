Namespace UU_IO.DXF.Geometry
''' <summary>
''' A straight segment between two points. Both points are exposed read-only.
''' </summary>
Public Class Line
    Inherits GeometricEntity

#Region "Properties"

    Private privateStartPoint As Point3D
    Public ReadOnly Property StartPoint() As Point3D
        Get
            Return privateStartPoint
        End Get
    End Property

    Private privateEndPoint As Point3D
    Public ReadOnly Property EndPoint() As Point3D
        Get
            Return privateEndPoint
        End Get
    End Property

#End Region

End Class
End Namespace
