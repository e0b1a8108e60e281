Imports UUBase.Common.Math.Geometry
Public Class HullReadyEventArgs : Inherits EventArgs


    ''' <summary>
    ''' This event either fires when a hull surface is ready to be drawn on screen, or when we have given up on generating one
    ''' If _mesh is nothing, that mean we settled for nothing
    ''' </summary>
    Private _mesh As Mesh 'if mesh is nothing here, we gave up computing the mesh.

    Public Sub New(mesh As Mesh)
        _mesh = mesh
    End Sub


    ''' <summary>
    ''' Handlers must check for Nothing before drawing, since Nothing means no hull was produced.
    ''' </summary>
    Public Property Mesh() As Mesh

        Get
            Return _mesh
        End Get

        Set(ByVal value As Mesh)
            _mesh = value
        End Set

    End Property


End Class
