Namespace UU_IO.DXF.Geometry
''' <summary>
''' A path through the vertices in their order, closed back to the first one when IsClosed.
''' </summary>
Public Class Polyline
    Inherits GeometricEntity

    Public Sub New(layer As String, vertices As List(Of Point3D), isClosed As Boolean)
        MyBase.New(layer)
        Me.Vertices = vertices
        Me.IsClosed = isClosed
    End Sub

#Region "Properties"

    Public ReadOnly Property Vertices As List(Of Point3D)
    Public ReadOnly Property IsClosed As Boolean

#End Region

End Class
End Namespace
