Namespace UU_IO.DXF.Geometry
''' <summary>
''' A straight segment between two points. Both points are exposed read-only.
''' </summary>
Public Class Line
    Inherits GeometricEntity

    ''' <summary>
    ''' Stores both points exactly as passed, without checking them, so identical start and end
    ''' points give a zero-length line.
    ''' </summary>
    Public Sub New(layer As String, startPoint As Point3D, endPoint As Point3D)
        MyBase.New(layer)
        Me.privateStartPoint = startPoint
        Me.privateEndPoint = endPoint
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Assigned only in the constructor, so the start point cannot be reassigned through this
    ''' read-only property.
    ''' </summary>
    Private privateStartPoint As Point3D
    Public ReadOnly Property StartPoint() As Point3D
        Get
            Return privateStartPoint
        End Get
    End Property

    ''' <summary>
    ''' Set once in the constructor, like the start point.
    ''' </summary>
    Private privateEndPoint As Point3D
    Public ReadOnly Property EndPoint() As Point3D
        Get
            Return privateEndPoint
        End Get
    End Property

#End Region

End Class
End Namespace
