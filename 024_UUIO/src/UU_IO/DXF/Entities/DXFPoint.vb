' Parses DXF POINT, LWPOLYLINE and POLYLINE entities from a DXFTokenReader into properties, then
' turns them into geometry objects through GetGeometry, optionally converting coordinates with a
' unit converter. Each constructor passes the reader to the base DXFEntity first, then reads that
' entity's group-code/value pairs through Contents, ValueOf or PointAt. The shared Is* predicates
' test whether the current token is group code 0 with the entity name, so a caller can pick the
' class to build. A POLYLINE also consumes the VERTEX entities and the SEQEND that follow it, and
' for polygon meshes it builds quad faces from the vertex grid. DXFPolyface only holds a mesh and
' two lists.
Namespace UU_IO.DXF.Entities


#Region "Point"
    ''' <summary>
    ''' Represents a DXF POINT
    ''' </summary>
    Public Class DXFPoint
        Inherits DXFEntity

        ''' <summary>
        ''' Group code 0 value that IsPoint matches to recognise a POINT entity.
        ''' </summary>
        Public Const POINT_START_NAME As String = "POINT"
        Public Const X_NAME As Integer = 10
        Public Const Y_NAME As Integer = 20
        Public Const Z_NAME As Integer = 30
        Public Const LAYER_NAME As Integer = 8
        Public Property X() As Double
        Public Property Y() As Double
        Public Property Z() As Double

        Public Sub New(ByVal reader As DXFTokenReader)
            MyBase.New(reader)
            ' Asks the base entity for the point starting at group code 10 on this layer; when it
            ' returns Nothing, X, Y and Z keep their default of 0.
            Dim point = PointAt(X_NAME, Layer)
            If point IsNot Nothing Then
                X = point.X
                Y = point.Y
                Z = point.Z
            End If
        End Sub

        Public Function ToPoint3D() As UU_IO.DXF.Geometry.Point3D
            Return New UU_IO.DXF.Geometry.Point3D(X, Y, Z, Layer)
        End Function

        ''' <summary>
        ''' Without a converter, point coordinates are returned exactly as stored.
        ''' </summary>
        Public Overrides Function GetGeometry(ByVal unitConverter As UUBase.Common.Math.Units.UnitConverter) As UU_IO.DXF.Geometry.GeometricEntity
            ' ConvertToBase is applied to each coordinate separately, and the layer is carried
            ' into the new Point3D.
            If unitConverter IsNot Nothing Then Return New UU_IO.DXF.Geometry.Point3D(unitConverter.ConvertToBase(X), unitConverter.ConvertToBase(Y), unitConverter.ConvertToBase(Z), Layer)
            Return ToPoint3D()
        End Function

        Public Shared Function IsPoint(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return DXFObject.IsGroupCodeAndValue(0, POINT_START_NAME, token)
        End Function

        Public Shared Function ToPoint3D(ByVal dxf_points As System.Collections.Generic.List(Of DXFPoint)) As System.Collections.Generic.List(Of UU_IO.DXF.Geometry.Point3D)
            ' A null or empty input gives Nothing rather than an empty list, so callers must check
            ' for Nothing.
            If dxf_points Is Nothing OrElse dxf_points.Count = 0 Then Return Nothing
            Dim result As New System.Collections.Generic.List(Of UU_IO.DXF.Geometry.Point3D)
            For Each dxf_point In dxf_points
                Dim point3D = dxf_point.ToPoint3D()
                If point3D IsNot Nothing Then
                    result.Add(point3D)
                End If
            Next
            Return result
        End Function

    End Class
#End Region

#Region "DXFPolyface"
    ''' <summary>
    ''' Meant to represent a DXF POLYFACE
    ''' </summary>
    Public Class DXFPolyface

        Public Property Mesh As UUBase.Common.Math.Geometry.Mesh

        Private vertices As System.Collections.Generic.List(Of UUBase.Common.Math.Geometry.Point3)
        Private triangles As System.Collections.Generic.List(Of UUBase.Common.Math.Geometry.TrianglePointIndexSet)

    End Class

#End Region

#Region "LWPolyline"
    ''' <summary>
    ''' Represents a DXF LWPOLYLINE
    ''' </summary>
    Public Class DXFLWPolyline
        Inherits DXFEntity

        Public Const LWPOLYLINE_START_NAME As String = "LWPOLYLINE"
        Public Const LWPOLYLINE_COLOR_GROUP_CODE As Integer = 62
        Public Const LWPOLYLINE_ELEVATION_CODE As Integer = 38
        ''' <summary>
        ''' Only bit 1 of this flag value is read, as the closed state.
        ''' </summary>
        Public Const LWPOLYLINE_FLAG_GROUP_CODE As Integer = 70
        Public Const VERTEX_COUNT As Integer = 90
        Public Const X_NAME As Integer = 10
        Public Const Y_NAME As Integer = 20

        ''' <summary>
        ''' Each vertex opens at an X value (10) and lies at the elevation (38).
        ''' </summary>
        Public Sub New(ByVal reader As DXFTokenReader)
            MyBase.New(reader)
            Vertices = New System.Collections.Generic.List(Of DXFVertex)
            ' Contents holds this entity's (group code, text) pairs in file order, so vertices are
            ' added in the order their code 10 values appear.
            For Each pair In Contents
                Select Case pair.Item1
                    Case LWPOLYLINE_FLAG_GROUP_CODE
                        _IsClosed = (StringToInteger(pair.Item2) And 1) <> 0
                    Case LWPOLYLINE_COLOR_GROUP_CODE
                        _ColorCode = StringToInteger(pair.Item2)
                    Case LWPOLYLINE_ELEVATION_CODE
                        _Elevation = StringToDouble(pair.Item2)
                    Case VERTEX_COUNT
                        ' Stored as read; the vertex list is built from code 10 entries and is not
                        ' sized from this count.
                        _VertexCount = StringToInteger(pair.Item2)
                    Case X_NAME
                        ' Each 10 opens a new vertex with Y and Z at 0; the next 20 fills Y and
                        ' the loop after this one sets Z.
                        Vertices.Add(New DXFVertex(StringToDouble(pair.Item2), 0, 0))
                    Case Y_NAME
                        ' A 20 sets Y on the most recently opened vertex, and a 20 seen before any
                        ' 10 is dropped. E.g. 10=1, 20=2, 10=3, 20=4 gives (1,2) and (3,4).
                        If Vertices.Count > 0 Then Vertices(Vertices.Count - 1).Y = StringToDouble(pair.Item2)
                End Select
            Next
            ' Z is set after the loop because code 38 may come after the vertices; with no 38,
            ' Elevation is 0 and every vertex lies at Z=0.
            For Each v In Vertices
                v.Z = Elevation
            Next
        End Sub

        ' Properties
        Public Property Vertices() As System.Collections.Generic.List(Of DXFVertex)
        Public ReadOnly Property IsClosed() As Boolean
        Public ReadOnly Property ColorCode() As Integer
        Public ReadOnly Property Elevation() As Double
        Public ReadOnly Property VertexCount() As Integer

        ' Methods
        Public Function ToPoint3List() As System.Collections.Generic.List(Of UUBase.Common.Math.Geometry.Point3)
            ' Copies each vertex's coordinates as read, with no unit conversion, unlike
            ' GetGeometry.
            Dim result As New System.Collections.Generic.List(Of UUBase.Common.Math.Geometry.Point3)
            For Each v In Vertices
                result.Add(New UUBase.Common.Math.Geometry.Point3(v.X, v.Y, v.Z))
            Next
            Return result
        End Function

        Public Overrides Function GetGeometry(ByVal unitConverter As UUBase.Common.Math.Units.UnitConverter) As UU_IO.DXF.Geometry.GeometricEntity
            Dim result As UU_IO.DXF.Geometry.GeometricEntity
            Dim points As System.Collections.Generic.List(Of UU_IO.DXF.Geometry.Point3D)
            ' An LWPOLYLINE with no code 10 entries yields Nothing rather than an empty polyline.
            If Me.Vertices Is Nothing OrElse Me.Vertices.Count = 0 Then
                result = Nothing
            Else
                points = DXFVertex.ToPoint3D(Me.Vertices)
                ' Units are converted on the point list before the polyline is built, and the
                ' color code is copied onto the result.
                If unitConverter IsNot Nothing Then points = DXFEntity.ConvertPointsToProperUnits(points, unitConverter)
                result = New UU_IO.DXF.Geometry.Polyline(Me.Layer, points, Me.IsClosed) With {
                    .DXFColorCode = Me.ColorCode
                }
            End If
            Return result
        End Function


        ''' <summary>
        ''' True only when the current token has group code 0 and value LWPOLYLINE.
        ''' </summary>
        Public Shared Function IsLWPolyline(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return DXFObject.IsGroupCodeAndValue(0, LWPOLYLINE_START_NAME, token)
        End Function

    End Class
#End Region

#Region "Polyline"
    ''' <summary>
    ''' Represents a DXF POLYLINE
    ''' </summary>
    Public Class DXFPolyline
        Inherits DXFEntity

        Public Const POLYLINE_START_NAME As String = "POLYLINE"
        ''' <summary>
        ''' Closes the VERTEX sequence; the constructor skips it so the reader moves past the whole
        ''' polyline.
        ''' </summary>
        Public Const POLYLINE_END_NAME As String = "SEQEND"
        Public Const POLYLINE_FLAG_GROUP_CODE As Integer = 70
        Public Const POLYLINE_COLOR_GROUP_CODE As Integer = 62

        ''' <summary>
        ''' Bit values of group code 70; the constructor tests each with And, so several can be set
        ''' at once, e.g. 16 + 32 = 48 is a polygon mesh whose last column is joined back to its
        ''' first.
        ''' </summary>
        Public Enum PolylineType As Integer
            ' This constant is also called a bit-coded value, which is 
            ' represented in DXF documentation as a '70 Group-Code' value
            [default] = 0
            closed = 1
            CurveFit = 2
            ThreeD = 8
            PolygonMesh = 16
            PolygonMeshClosed = 32
            PolyfaceMesh = 64
        End Enum

        ''' <summary>
        ''' Reads the header, then the VERTEX entities up to SEQEND: face records (flag 128 without
        ''' 64) go to Faces, the others to Vertices. A polygon mesh then gets its faces built.
        ''' </summary>
        Public Sub New(ByVal reader As DXFTokenReader)
            MyBase.New(reader)
            Vertices = New System.Collections.Generic.List(Of DXFVertex)
            Faces = New System.Collections.Generic.List(Of DXFVertex)
            Dim flags As Integer = 0
            ' A POLYLINE without code 70 keeps flags at 0, so every Is* flag below is False.
            If ValueOf(POLYLINE_FLAG_GROUP_CODE) IsNot Nothing Then flags = StringToInteger(ValueOf(POLYLINE_FLAG_GROUP_CODE))
            If ValueOf(POLYLINE_COLOR_GROUP_CODE) IsNot Nothing Then _ColorCode = StringToInteger(ValueOf(POLYLINE_COLOR_GROUP_CODE))
            _IsClosed = (flags And PolylineType.closed) <> 0
            _IsThreeD = (flags And PolylineType.ThreeD) <> 0
            _IsPolygonMesh = (flags And PolylineType.PolygonMesh) <> 0
            _IsPolygonMeshClosed = (flags And PolylineType.PolygonMeshClosed) <> 0
            _IsPolyFaceMesh = (flags And PolylineType.PolyfaceMesh) <> 0
            ' The loop relies on the DXFVertex constructor moving the reader past each vertex; it
            ' stops at the first token that is not a VERTEX.
            Do While DXFVertex.IsVertex(reader.CurrentToken)
                Dim v As New DXFVertex(reader)
                ' Face records hold vertex indices rather than positions, so they are kept apart
                ' from Vertices.
                If v.IsPolyfaceMeshVertex AndAlso Not v.Is3DPolyfaceMesh Then
                    Faces.Add(v)
                Else
                    Vertices.Add(v)
                End If
            Loop
            ' SEQEND is skipped only when present; otherwise the reader stays at the token that
            ' ended the vertex loop.
            If IsPolylineEnd(reader.CurrentToken) Then SkipObject(reader)
            ' Must run after the vertex loop because it lays the collected vertices out as a grid.
            BuildMeshFaces()
        End Sub

        ' Properties
        Public Property Vertices() As System.Collections.Generic.List(Of DXFVertex)
        Public Property Faces() As System.Collections.Generic.List(Of DXFVertex)

        ' Methods
        Public Function ToPoint3List() As System.Collections.Generic.List(Of UUBase.Common.Math.Geometry.Point3)
            Dim result As New System.Collections.Generic.List(Of UUBase.Common.Math.Geometry.Point3)
            For Each v In Vertices
                result.Add(New UUBase.Common.Math.Geometry.Point3(v.X, v.Y, v.Z))
            Next
            Return result
        End Function

        ' Properties
        Public ReadOnly Property IsClosed() As Boolean
        Public ReadOnly Property IsThreeD() As Boolean
        Public ReadOnly Property IsPolygonMesh() As Boolean
        Public ReadOnly Property IsPolygonMeshClosed() As Boolean
        Public ReadOnly Property IsPolyFaceMesh() As Boolean
        Public ReadOnly Property ColorCode() As Integer

        ' Methods
        Public Overrides Function GetGeometry(ByVal unitConverter As UUBase.Common.Math.Units.UnitConverter) As UU_IO.DXF.Geometry.GeometricEntity
            Dim result As UU_IO.DXF.Geometry.GeometricEntity
            Dim points As System.Collections.Generic.List(Of UU_IO.DXF.Geometry.Point3D)
            Dim meshFaces As System.Collections.Generic.List(Of UU_IO.DXF.Geometry.MeshFace)
            ' A polyline with no vertices yields Nothing, even if it has face records.
            If Me.Vertices Is Nothing OrElse Me.Vertices.Count = 0 Then
                Return Nothing
            End If
            points = DXFVertex.ToPoint3D(Me.Vertices)
            If unitConverter IsNot Nothing Then
                points = DXFEntity.ConvertPointsToProperUnits(points, unitConverter)
            End If
            ' Mesh output needs a mesh flag and at least one face; a polygon mesh whose face
            ' building returned early falls through to a plain polyline over its vertices.
            If (Me.IsPolyFaceMesh OrElse Me.IsPolygonMesh) AndAlso Me.Faces.Count <> 0 Then
                result = Nothing
                If Me.IsPolyFaceMesh OrElse Me.IsPolygonMesh Then
                    ' BuildMeshFaces numbers vertices from 1, and 1 is passed along with the
                    ' faces.
                    meshFaces = DXFVertex.ToMeshFace(Me.Faces, 1)
                    ' If there are no points or no faces, the result stays Nothing rather than
                    ' becoming a polyline.
                    If points IsNot Nothing AndAlso points.Count > 0 AndAlso meshFaces IsNot Nothing AndAlso meshFaces.Count > 0 Then
                        result = New UU_IO.DXF.Geometry.Mesh(Me.Layer, points, meshFaces) With {
                            .DXFColorCode = Me.ColorCode
                        }
                    End If
                End If
            Else
                ' Non-mesh polylines become a Polyline that uses the closed bit and the vertices
                ' in file order.
                result = New UU_IO.DXF.Geometry.Polyline(Me.Layer, points, Me.IsClosed) With {
                    .DXFColorCode = Me.ColorCode
                }
            End If
            Return result
        End Function

        ''' <summary>
        ''' Turns a polygon mesh's vertex grid into quad face records and reorders Vertices to
        ''' match; it does nothing for non-meshes or when face records were already read.
        ''' </summary>
        Private Sub BuildMeshFaces()
            If Not (Me.IsPolyFaceMesh OrElse Me.IsPolygonMesh) Then Return
            If Me.Faces.Count > 0 Then Return
            ' -1 marks a count not found and a failed TryParse sets 0; either one fails the size
            ' check below.
            Dim inx As Integer = -1
            Dim iny As Integer = -1
            For Each p As System.Tuple(Of Integer, String) In Contents
                ' 71 gives the row count and 72 the column count; if a code repeats, the last
                ' value wins.
                If p.Item1 = 71 Then
                    Integer.TryParse(p.Item2, iny)
                End If
                If p.Item1 = 72 Then
                    Integer.TryParse(p.Item2, inx)
                End If
            Next
            If inx < 2 OrElse iny < 2 Then Return
            ' The product is taken as Long so large counts cannot overflow; extra vertices beyond
            ' the grid are allowed and ignored.
            If CLng(inx) * CLng(iny) > Me.Vertices.Count Then Return
            Dim vertexPoints(iny - 1, inx - 1) As DXFVertex
            Dim row As Integer = 0
            Dim col As Integer = 0
            ' Fills the grid row by row: with 3 columns and 2 rows, vertices 0 to 2 form row 0 and
            ' 3 to 5 form row 1.
            For Each v In Me.Vertices
                If row >= iny Then Exit For
                vertexPoints(row, col) = v
                col += 1
                If col >= inx Then
                    col = 0
                    row += 1
                End If
            Next
            ' Maps each grid vertex to a 1-based index, in the order a face first uses it.
            Dim t_points As New System.Collections.Generic.Dictionary(Of DXFVertex, Integer)
            Dim t_faces As New System.Collections.Generic.List(Of DXFVertex)
            ' Faces MUST have COUNTERCLOCKWISE winding order,
            ' else they will not be seen from the view point.
            Dim v1, v2, v3, v4 As DXFVertex
            Dim ix, iy As Integer
            ' Each cell gives one quad: (row,col), (row+1,col), (row+1,col+1), (row,col+1). In the
            ' 3x2 example, cell 0 uses vertices 0,3,4,1 as indices 1,2,3,4, and cell 1 uses
            ' 1,4,5,2 as 4,3,5,6.
            For iy = 0 To iny - 2
                For ix = 0 To inx - 2
                    v1 = vertexPoints(iy, ix)
                    v2 = vertexPoints(iy + 1, ix)
                    v3 = vertexPoints(iy + 1, ix + 1)
                    v4 = vertexPoints(iy, ix + 1)
                    If Not t_points.ContainsKey(v1) Then
                        t_points.Add(v1, t_points.Count + 1)
                    End If
                    If Not t_points.ContainsKey(v2) Then
                        t_points.Add(v2, t_points.Count + 1)
                    End If
                    If Not t_points.ContainsKey(v3) Then
                        t_points.Add(v3, t_points.Count + 1)
                    End If
                    If Not t_points.ContainsKey(v4) Then
                        t_points.Add(v4, t_points.Count + 1)
                    End If
                    Dim t1 As New DXFVertex(True) With {
                        .FaceVertex1 = t_points(v1),
                        .FaceVertex2 = t_points(v2),
                        .FaceVertex3 = t_points(v3),
                        .FaceVertex4 = t_points(v4)
                    }
                    t_faces.Add(t1)
                Next
            Next
            ' Joins the last column to the first for each pair of rows; every grid vertex already
            ' has an index from the loop above, so the lookups find it.
            If IsPolygonMeshClosed Then
                Dim ix0 As Integer = 0
                Dim ix1 As Integer = inx - 1
                Dim iy1 As Integer = iny - 2
                For iy = 0 To iy1
                    Dim p1 As DXFVertex = vertexPoints(iy, ix1)
                    Dim p2 As DXFVertex = vertexPoints(iy + 1, ix1)
                    Dim p3 As DXFVertex = vertexPoints(iy + 1, ix0)
                    Dim p4 As DXFVertex = vertexPoints(iy, ix0)
                    Dim f_face1 As New DXFVertex(True) With {
                        .FaceVertex1 = t_points(p1),
                        .FaceVertex2 = t_points(p2),
                        .FaceVertex3 = t_points(p3),
                        .FaceVertex4 = t_points(p4)
                    }
                    t_faces.Add(f_face1)
                Next
            End If
            ' The closed bit joins the last row to the first, one quad per pair of columns.
            If IsClosed Then
                Dim iy0 As Integer = 0
                Dim iy1 As Integer = iny - 1
                Dim ix1 As Integer = inx - 2
                For ix = 0 To ix1
                    Dim p1 As DXFVertex = vertexPoints(iy1, ix)
                    Dim p2 As DXFVertex = vertexPoints(iy0, ix)
                    Dim p3 As DXFVertex = vertexPoints(iy0, ix + 1)
                    Dim p4 As DXFVertex = vertexPoints(iy1, ix + 1)
                    Dim f_face2 As New DXFVertex(True) With {
                        .FaceVertex1 = t_points(p1),
                        .FaceVertex2 = t_points(p2),
                        .FaceVertex3 = t_points(p3),
                        .FaceVertex4 = t_points(p4)
                    }
                    t_faces.Add(f_face2)
                Next
            End If
            If t_faces.Count = 0 Then Return
            ' Replacing the empty Faces list also makes GetGeometry take the mesh path.
            Me.Faces = t_faces
            Me.Vertices.Clear()
            Dim lsV As List(Of KeyValuePair(Of DXFVertex, Integer)) = t_points.ToList()
            ' Sorting by index rebuilds Vertices so entry k-1 holds the vertex with index k; the
            ' 3x2 example becomes 0,3,4,1,5,2, and vertices outside the grid are dropped.
            lsV.Sort(Function(firstPair, nextPair) firstPair.Value.CompareTo(nextPair.Value))
            For Each _pt In lsV
                Me.Vertices.Add(_pt.Key)
            Next
        End Sub

        ''' <summary>
        ''' True only when the current token has group code 0 and value POLYLINE.
        ''' </summary>
        Public Shared Function IsPolylineStart(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return DXFObject.IsGroupCodeAndValue(0, POLYLINE_START_NAME, token)
        End Function

        Public Shared Function IsPolylineEnd(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return DXFObject.IsGroupCodeAndValue(0, POLYLINE_END_NAME, token)
        End Function

    End Class
#End Region


End Namespace
