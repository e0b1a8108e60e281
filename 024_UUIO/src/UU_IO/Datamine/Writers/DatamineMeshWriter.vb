' Writes triangle meshes and polylines as Datamine binary tables. Each writer subclasses
' DatamineWriter by supplying a field list, a record count and a per-record routine that writes
' every column as a Double. DatamineMeshWriter merges all meshes into one point table and one
' triangle table, shifting each mesh's zero-based point indices into a shared 1-based numbering
' that matches the PTNUM column of the point table. Each writer opens its enumerator in the
' constructor and advances it inside writeNextRecord; the enumerator is never reset. Coordinates
' are multiplied by the scale factor, while index and code columns are not.
Imports System.IO
Imports UUBase.Common.Math.Geometry

Namespace UU_IO.Datamine.Writers
    ''' <summary>
    ''' Holds the meshes and a file-name prefix; nothing is written until write is called.
    ''' </summary>
    Public Class DatamineMeshWriter
        Private ReadOnly fileName As String
        Private ReadOnly meshes As IEnumerable(Of Mesh)
        Private ReadOnly scaleFactor As Double

        Public Property TriangleIDFieldName As String = NameOf(TriangleIDFieldName)     'arbitrarily uses property name as datamine field name
        Public ReadOnly Property TriangleFileName() As String = String.Empty
        Public ReadOnly Property PointFileName() As String = String.Empty

        ''' <summary>
        ''' The prefix is used as given, with "pt.dm" or "tr.dm" appended directly, so any separator
        ''' must already be part of it.
        ''' </summary>
        Public Sub New(ByVal fileNamePrefix As String, ByVal meshes As IEnumerable(Of Mesh), ByVal scaleFactor As Double)
            fileName = fileNamePrefix
            Me.meshes = meshes
            Me.scaleFactor = scaleFactor
        End Sub

        ''' <summary>
        ''' One output row of the triangle table: point numbers already shifted into the merged
        ''' 1-based numbering, the zero-based position of the source mesh, and the palette index
        ''' chosen for that mesh's color.
        ''' </summary>
        Private Structure TriangleDataSet
            Public P1 As Integer
            Public P2 As Integer
            Public P3 As Integer
            Public TriangleID As Integer
            Public ColorIndex As Integer

            Public Sub New(ByVal p1 As Integer, ByVal p2 As Integer, ByVal p3 As Integer, ByVal triangleID As Integer, ByVal colorIndex As Integer)
                Me.P1 = p1
                Me.P2 = p2
                Me.P3 = p3
                Me.TriangleID = triangleID
                Me.ColorIndex = colorIndex
            End Sub
        End Structure

        Public Sub write()
            Dim points As New List(Of Point3)
            Dim triangleData As New List(Of TriangleDataSet)
            ' Starts at 1 because mesh triangle indices are zero-based while PTNUM starts at 1.
            ' For example, a first mesh with 4 points turns triangle (0,1,2) into (1,2,3); the
            ' offset then becomes 5, so the second mesh's (0,1,2) becomes (5,6,7), its own first
            ' points in the combined list.
            Dim pointIndexOffset = 1
            ' Counts meshes, not triangles: every triangle of the first mesh gets 0, of the second
            ' mesh 1, and so on.
            Dim currentTriangleID = 0
            Dim polygonColorMap As New DatamineColorPaletteMap
            For Each mesh In meshes
                ' One palette lookup per mesh, shared by all of its triangles.
                Dim colorIndex = polygonColorMap.GetNearestIndex(mesh.ImportedColor)
                points.AddRange(mesh.points)
                For Each triangle In mesh.triangleIndices
                    triangleData.Add(New TriangleDataSet(triangle.P1 + pointIndexOffset, triangle.P2 + pointIndexOffset, triangle.P3 + pointIndexOffset, currentTriangleID, colorIndex))
                Next
                currentTriangleID = currentTriangleID + 1
                ' Must come after the triangle loop so that the current mesh's triangles use the
                ' offset of its own first point.
                pointIndexOffset = pointIndexOffset + mesh.points.Count
            Next
            ' Both file name properties stay empty until write has run. The pair is named as the
            ' wireframe import looks for it: the prefix with "pt.dm" and with "tr.dm".
            _PointFileName = String.Format("{0}pt.dm", fileName)
            ' Points are passed in the order they were appended, which is what keeps the shifted
            ' triangle indices pointing at the right rows.
            Dim pointWriter As New DataminePointWriter(PointFileName, points, scaleFactor)
            pointWriter.write()
            _TriangleFileName = String.Format("{0}tr.dm", fileName)
            Dim triangleWriter As New TriangleInteriorValueWriter(TriangleFileName, triangleData)
            ' The field name is copied before writing so the value column carries the caller's
            ' chosen name rather than the default.
            With triangleWriter
                .ValueFieldName = TriangleIDFieldName
                .write()
            End With
        End Sub

        ''' <summary>
        ''' Writes the merged triangle rows with three columns beyond the node indices: a running
        ''' triangle number, the mesh number under ValueFieldName, and the color index under ICODE.
        ''' </summary>
        Private Class TriangleInteriorValueWriter
            Inherits DatamineWriter

            Private ReadOnly triangleData As IEnumerator(Of TriangleDataSet)
            Private currentTriangleID As Integer
            Private recordCountValue As Integer
            Public Property ValueFieldName As String = NameOf(DatamineMeshWriter.TriangleIDFieldName)     'defaults to the same field name as TriangleIDFieldName

            Public Sub New(ByVal fileName As String, ByVal triangleData As IEnumerable(Of TriangleDataSet))
                MyBase.New(fileName)
                Me.triangleData = triangleData.GetEnumerator
                ' The row count is taken once, here, from the sequence passed in.
                recordCountValue = triangleData.Count
            End Sub

            Protected Overrides ReadOnly Property Fields As DMField()
                Get
                    Return New DMField() {
                    New DMField(True, "INODE1", 1, 0, 0),
                    New DMField(True, "INODE2", 2, 0, 0),
                    New DMField(True, "INODE3", 3, 0, 0),
                    New DMField(True, "ITRIANG", 4, 0, 0),
                    New DMField(True, Me.ValueFieldName, 5, 0, 0),
                    New DMField(True, "ICODE", 6, 0, 0)
                }
                End Get
            End Property

            Protected Overrides Sub writeNextRecord(ByVal writer As BinaryWriter)
                ' ITRIANG is 1-based and runs across all meshes, unlike the per-mesh TriangleID
                ' written two columns later.
                currentTriangleID = currentTriangleID + 1
                ' Each call consumes the next triangle in list order.
                triangleData.MoveNext()
                writer.Write(CDbl(triangleData.Current.P1))
                writer.Write(CDbl(triangleData.Current.P2))
                writer.Write(CDbl(triangleData.Current.P3))
                writer.Write(CDbl(currentTriangleID))
                writer.Write(CDbl(triangleData.Current.TriangleID))
                writer.Write(CDbl(triangleData.Current.ColorIndex))
            End Sub

            Protected Overrides ReadOnly Property RecordCount As Integer
                Get
                    Return recordCountValue
                End Get
            End Property
        End Class
    End Class

    ''' <summary>
    ''' Writes one row per point with scaled XC, YC and ZC, plus a PTNUM that counts up from 1 in
    ''' enumeration order; the triangle tables refer to points by this number.
    ''' </summary>
    Public Class DataminePointWriter
        Inherits DatamineWriter

        Private ReadOnly points As IEnumerator(Of Point3)
        Private currentPointID As Integer
        Private recordCountValue As Integer
        Private ReadOnly scaleFactor As Double

        Public Sub New(ByVal fileName As String, ByVal points As IEnumerable(Of Point3), ByVal scaleFactor As Double)
            MyBase.New(fileName)
            Me.points = points.GetEnumerator
            Me.scaleFactor = scaleFactor
            Me.recordCountValue = points.Count
        End Sub

        Protected Overrides ReadOnly Property Fields As DMField()
            Get
                Return New DMField() {
                    New DMField(True, "XC", 1, 0, 0),
                    New DMField(True, "YC", 2, 0, 0),
                    New DMField(True, "ZC", 3, 0, 0),
                    New DMField(True, "PTNUM", 4, 0, 0)
                }
            End Get
        End Property

        Protected Overrides Sub writeNextRecord(ByVal writer As BinaryWriter)
            points.MoveNext()
            writer.Write(scaleFactor * points.Current.x)
            writer.Write(scaleFactor * points.Current.y)
            writer.Write(scaleFactor * points.Current.z)
            ' Incremented before it is written, so the first point gets PTNUM 1.
            currentPointID = currentPointID + 1
            writer.Write(CDbl(currentPointID))
        End Sub

        Protected Overrides ReadOnly Property RecordCount As Integer
            Get
                Return recordCountValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Writes polylines as one row per vertex, tagging each vertex with its position in the path, a
    ''' path number and a color code.
    ''' </summary>
    Public Class DatamineStringWriter
        Inherits DatamineWriter

        Private ReadOnly scaleFactor As Double
        Private ReadOnly pathEnumerator As IEnumerator(Of PiecewiseLinearPath3)
        Private pointEnumerator As IEnumerator(Of Point3)
        Private recordCountValue As Integer
        Private currentIndex As Integer
        Private currentLength As Integer
        Private currentColorIndex As Integer

        Public Sub New(ByVal fileName As String, ByVal paths As IEnumerable(Of PiecewiseLinearPath3), ByVal scaleFactor As Double)
            MyBase.New(fileName)
            For Each path In paths
                ' The record count is the sum of PointCount over all paths, taken before the path
                ' enumerator is opened.
                recordCountValue += path.PointCount
            Next
            pathEnumerator = paths.GetEnumerator()
            Me.scaleFactor = scaleFactor
        End Sub

        Protected Overrides ReadOnly Property Fields As DMField()
            Get
                Return New DMField() {
                    New DMField(True, "XC", 1, 0, 0),
                    New DMField(True, "YC", 2, 0, 0),
                    New DMField(True, "ZC", 3, 0, 0),
                    New DMField(True, "LENGTH", 4, 0, 0),
                    New DMField(True, "IPATH", 5, 0, 0),
                    New DMField(True, "ICODE", 6, 0, 0)
                }
            End Get
        End Property

        Protected Overrides Sub writeNextRecord(ByVal writer As BinaryWriter)
            ' Nothing means this is the first call or the previous call finished a path, so the
            ' next path with at least one point is opened here.
            If pointEnumerator Is Nothing Then
                currentIndex = currentIndex + 1
                ' Paths whose points enumerate empty are skipped inside this loop without
                ' advancing currentIndex, so IPATH numbers from 1 only the paths that produce
                ' rows.
                Do
                    pathEnumerator.MoveNext()
                    pointEnumerator = pathEnumerator.Current.points.GetEnumerator()
                Loop Until pointEnumerator.MoveNext()
                Dim colorMap As New DatamineColorPaletteMap
                ' The color is looked up once per path and reused for all of its remaining
                ' vertices.
                currentColorIndex = colorMap.GetNearestIndex(pathEnumerator.Current.ImportedColor)
            End If
            ' LENGTH is the vertex's 1-based position within its path: a 3-point path gives 1, 2,
            ' 3, all with the same IPATH.
            currentLength = currentLength + 1
            writer.Write(scaleFactor * pointEnumerator.Current.x)
            writer.Write(scaleFactor * pointEnumerator.Current.y)
            writer.Write(scaleFactor * pointEnumerator.Current.z)
            writer.Write(CDbl(currentLength))
            writer.Write(CDbl(currentIndex))
            writer.Write(CDbl(currentColorIndex))
            ' Looks ahead one point. When the path has ended, clearing the enumerator and
            ' resetting LENGTH makes the next call start a new path.
            If Not pointEnumerator.MoveNext() Then
                pointEnumerator = Nothing
                currentLength = 0
            End If
        End Sub

        Protected Overrides ReadOnly Property RecordCount As Integer
            Get
                Return recordCountValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Writes triangles with their indices exactly as given and a 1-based ITRIANG, with no offset
    ''' and no color column. The caller must supply indices already in the numbering of the matching
    ''' point table.
    ''' </summary>
    Public Class DatamineTriangleWriter
        Inherits DatamineWriter
        Private ReadOnly triangles As IEnumerator(Of TrianglePointIndexSet)
        Private currentTriangleID As Integer
        Private recordCountValue As Integer

        Public Sub New(ByVal fileName As String, ByVal triangles As IEnumerable(Of TrianglePointIndexSet))
            MyBase.New(fileName)
            Me.triangles = triangles.GetEnumerator
            Me.recordCountValue = triangles.Count
        End Sub

        Protected Overrides ReadOnly Property Fields As DMField()
            Get
                Return New DMField() {
                    New DMField(True, "INODE1", 1, 0, 0),
                    New DMField(True, "INODE2", 2, 0, 0),
                    New DMField(True, "INODE3", 3, 0, 0),
                    New DMField(True, "ITRIANG", 4, 0, 0)
                }
            End Get
        End Property

        Protected Overrides Sub writeNextRecord(ByVal writer As BinaryWriter)
            triangles.MoveNext()
            currentTriangleID = currentTriangleID + 1
            ' No offset is added here, unlike DatamineMeshWriter, which shifts zero-based indices
            ' by at least 1.
            writer.Write(CDbl(triangles.Current.P1))
            writer.Write(CDbl(triangles.Current.P2))
            writer.Write(CDbl(triangles.Current.P3))
            writer.Write(CDbl(currentTriangleID))
        End Sub

        Protected Overrides ReadOnly Property RecordCount As Integer
            Get
                Return recordCountValue
            End Get
        End Property

    End Class
End Namespace
