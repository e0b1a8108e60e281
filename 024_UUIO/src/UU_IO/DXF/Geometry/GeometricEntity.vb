' Abstract base giving every geometry type a layer name and a color code. The layer can be set
' through the protected constructor, and the color only through its property.
Namespace UU_IO.DXF.Geometry
Public MustInherit Class GeometricEntity

    Protected Sub New()
    End Sub

    Protected Sub New(layer As String)
        Me.Layer = layer
    End Sub

#Region "Properties"

    Public Property Layer As String
    Public Property DXFColorCode As Integer

#End Region

End Class
End Namespace
