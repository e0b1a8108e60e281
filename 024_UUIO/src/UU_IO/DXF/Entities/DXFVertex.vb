Imports System.Collections.Generic
Imports System.Linq
Imports System.Runtime.InteropServices
Imports UU_IO.DXF.Geometry

Namespace UU_IO.DXF.Entities
''' <summary>
''' Two vertices compare equal when each coordinate lies within EPS, regardless of flags or face
''' indices.
''' </summary>
Public Class DXFVertex : Inherits DXFEntity : Implements IEquatable(Of DXFVertex)

#Region "Enums"

    ''' <summary>
    ''' Values that represent CVertex flags [Polyface-Mesh DXF].
    ''' </summary>
    Public Enum VertexFlags As Integer
        ''' <summary>
        ''' This is part of a 3D polyline.
        ''' </summary>
        ThreeDPolylineVertex = 32
        ''' <summary>
        ''' This 3D polygon is ??.
        ''' </summary>
        ThreeDPolyfaceMesh = 64
        ''' <summary>
        ''' This is a polyface mesh vertex.
        ''' </summary>
        PolyfaceMeshVertex = 128
    End Enum

#End Region

#Region "Constants"

    Public Const VERTEX_START_NAME As String = "VERTEX"

    Public Const X_NAME As Integer = 10

    Public Const Y_NAME As Integer = 20

    Public Const Z_NAME As Integer = 30

    ''' <summary>
    ''' The vertex flags.
    ''' </summary>
    Public Const VERTEX_FLAG_GROUP_CODE As Integer = 70

    ''' <summary>
    ''' Face 1 vertex index.
    ''' </summary>
    Public Const FACE_1_NAME As Integer = 71

    ''' <summary>
    ''' Face 2 vertex index.
    ''' </summary>
    Public Const FACE_2_NAME As Integer = 72

    ''' <summary>
    ''' Face 3 vertex index.
    ''' </summary>
    Public Const FACE_3_NAME As Integer = 73

    ''' <summary>
    ''' Face 4 vertex index.
    ''' </summary>
    Public Const FACE_4_NAME As Integer = 74

#End Region

#Region "Properties"

    ''' <summary>
    ''' Vertex X Coordinate.
    ''' </summary>
    ''' <returns>The vertext X coordinate.</returns>
    Public Property X As Double

    ''' <summary>
    ''' Vertex Y Coordinate.
    ''' </summary>
    ''' <returns>The vertext Y coordinate.</returns>
    Public Property Y As Double

    ''' <summary>
    ''' Vertex Z Coordinate.
    ''' </summary>
    ''' <returns>The vertext Z coordinate.</returns>
    Public Property Z As Double

    ''' <summary>
    ''' Face 1 vertex index.
    ''' </summary>
    ''' <returns>The face 1 vertex index.</returns>
    Public Property FaceVertex1 As Integer

    ''' <summary>
    ''' Face 2 vertex index.
    ''' </summary>
    ''' <returns>The face 2 vertex index.</returns>
    Public Property FaceVertex2 As Integer

    ''' <summary>
    ''' Face 3 vertex index.
    ''' </summary>
    ''' <returns>The face 3 vertex index.</returns>
    Public Property FaceVertex3 As Integer

    ''' <summary>
    ''' Face 4 vertex index.
    ''' </summary>
    ''' <returns>The face 4 vertex index.</returns>
    Public Property FaceVertex4 As Integer

    ''' <summary>
    ''' Gets if the vertexis part of a 3D polyline.
    ''' </summary>
    Public ReadOnly Property Is3DPolylineVertex As Boolean

    ''' <summary>
    ''' Gets if the vertex is a generator of a 3D polygon.
    ''' </summary>
    Public ReadOnly Property Is3DPolyfaceMesh As Boolean

    ''' <summary>
    ''' Gets if the vertex is a generator of a 3D polyface mesh.
    ''' </summary>
    Public ReadOnly Property IsPolyfaceMeshVertex As Boolean

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Reads a VERTEX entity. Face indices are read without their sign, which only marks an
    ''' invisible edge.
    ''' </summary>
    Public Sub New(ByVal reader As DXFTokenReader)
        MyBase.New(reader)
        Dim point As Point3D = PointAt(X_NAME, Layer)
        If point IsNot Nothing Then
            Me.X = point.X
            Me.Y = point.Y
            Me.Z = point.Z
        End If
        Dim flags As Integer = 0
        If ValueOf(VERTEX_FLAG_GROUP_CODE) IsNot Nothing Then flags = StringToInteger(ValueOf(VERTEX_FLAG_GROUP_CODE))
        Me._Is3DPolylineVertex = (flags And VertexFlags.ThreeDPolylineVertex) <> 0
        Me._Is3DPolyfaceMesh = (flags And VertexFlags.ThreeDPolyfaceMesh) <> 0
        Me._IsPolyfaceMeshVertex = (flags And VertexFlags.PolyfaceMeshVertex) <> 0
        Me.FaceVertex1 = FaceIndex(FACE_1_NAME)
        Me.FaceVertex2 = FaceIndex(FACE_2_NAME)
        Me.FaceVertex3 = FaceIndex(FACE_3_NAME)
        Me.FaceVertex4 = FaceIndex(FACE_4_NAME)
    End Sub

    ''' <summary>
    ''' A face record (True) or a point of no kind yet.
    ''' </summary>
    Public Sub New(ByVal isFaceRecord As Boolean)
        Me._IsPolyfaceMeshVertex = isFaceRecord
    End Sub

    ''' <summary>
    ''' A point of a 3D polyline.
    ''' </summary>
    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Me.X = x
        Me.Y = y
        Me.Z = z
        Me._Is3DPolylineVertex = True
    End Sub

    Private Function FaceIndex(ByVal group_code As Integer) As Integer
        Dim value As String = ValueOf(group_code)
        Return If(value Is Nothing, 0, Math.Abs(StringToInteger(value)))
    End Function

#End Region

#Region "Methods"

    Public Function ToPoint3D() As Point3D

        ' Only vertices flagged as 3D polyline or 3D polyface mesh give a point. Face-record
        ' vertices return Nothing, and the list overload skips them.
        If Me.Is3DPolylineVertex OrElse Me.Is3DPolyfaceMesh Then
            Return New Point3D(Me.X, Me.Y, Me.Z, "")
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Transforms a vertex to its corresponding face.
    ''' </summary>
    ''' <param name="index_offset"></param>
    ''' <returns></returns>
    Public Function ToMeshFace(Optional ByVal index_offset As Integer = 0) As MeshFace

        If Me.IsPolyfaceMeshVertex Then
            ' Builds a fourth index only when one was read (non-zero), so a triangle keeps three.
            ' With indices 1, 2, 3, 4 and offset 1, the face is 0, 1, 2, 3.
            Dim indices As New List(Of Integer)(New Integer() {Me.FaceVertex1 - index_offset, Me.FaceVertex2 - index_offset, Me.FaceVertex3 - index_offset})
            If Me.FaceVertex4 <> 0 Then indices.Add(Me.FaceVertex4 - index_offset)
            Return New MeshFace(indices)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns Nothing for vertices that ToPoint3D rejects, so callers must check the result.
    ''' </summary>
    Public Overrides Function GetGeometry(unitConverter As UUBase.Common.Math.Units.UnitConverter) As GeometricEntity
        Return ToPoint3D()
    End Function

#End Region

#Region "Shared Methods"

    Public Shared Function IsVertex(token As DXFTokenReader.DXFCurrentToken) As Boolean
        Return DXFObject.IsGroupCodeAndValue(GROUP_CODE.KEY_WORD, VERTEX_START_NAME, token)
    End Function

    ''' <summary>
    ''' Transforms a list of vertices to a list of 3D points.
    ''' </summary>
    ''' <returns>The list of 3D points representing the vertices.</returns>
    Public Shared Function ToPoint3D(ByVal vertices As List(Of DXFVertex)) As List(Of Point3D)

        ' Null or empty input returns Nothing rather than an empty list. A non-empty list with no
        ' qualifying vertices returns an empty list.
        If vertices Is Nothing OrElse vertices.Count = 0 Then Return Nothing

        Dim points As New List(Of Point3D)()
        For Each v As DXFVertex In vertices
            Dim pt As Point3D = v.ToPoint3D()
            If pt Is Nothing Then Continue For
            points.Add(pt)
        Next v
        Return points

    End Function

    ''' <summary>
    ''' Transforms a list of vertices that represent faces to a list of meshfaces.
    ''' </summary>
    ''' <param name="index_offset"></param>
    ''' <returns></returns>
    Public Shared Function ToMeshFace(ByVal faces As List(Of DXFVertex), Optional ByVal index_offset As Integer = 0) As List(Of MeshFace)

        ' Null or empty input returns Nothing. A list holding only non-face vertices returns an
        ' empty list.
        If faces Is Nothing OrElse faces.Count = 0 Then Return Nothing

        Dim meshes As New List(Of MeshFace)()
        For Each v As DXFVertex In faces
            Dim mf As MeshFace = v.ToMeshFace(index_offset)
            If mf Is Nothing Then Continue For
            meshes.Add(mf)
        Next v
        Return meshes

    End Function


#End Region

#Region "IEquatable(Of CVertex) Implementation"

    ''' <summary>
    ''' Absolute per-axis tolerance. (1, 2, 3) equals (1.00005, 2, 3), but (1, 2, 3) does not equal
    ''' (1.0002, 2, 3).
    ''' </summary>
    Private Const EPS As Double = 0.0001

    Public Overloads Function Equals(ByVal other As DXFVertex) As Boolean Implements IEquatable(Of DXFVertex).Equals

        If other Is Nothing Then
            Return False
        End If

        If Me Is other Then
            Return True
        End If

        ' Each axis is tested on its own, so the tolerance region is a box, not a sphere.
        Return Math.Abs(Me.X - other.X) <= EPS AndAlso Math.Abs(Me.Y - other.Y) <= EPS AndAlso Math.Abs(Me.Z - other.Z) <= EPS

    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing Then
            Return False
        End If

        ' If parameter is of incorrect type.
        Dim v As DXFVertex = TryCast(obj, DXFVertex)
        If v Is Nothing Then
            Return False
        Else
            Return Me.Equals(v)
        End If

    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Equality uses a tolerance, so only a constant hash stays consistent with Equals.
        Return 0
    End Function

#End Region

End Class
End Namespace
