Imports System.IO
Imports UU_CAD
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' A mesh of the project (imported wireframe, void, contact, stope outline, break mesh...): the
''' CAD mesh with its name, where it came from, what kind of mesh it is, its group and tags.
''' </summary>
Public Class AegisMesh
    Inherits CADMesh

    ''' <summary>
    ''' Stored as an Int32 by writeToStream and cast back when read, so the order of these members
    ''' fixes their saved values; inserting or reordering members changes what existing files mean.
    ''' </summary>
    Public Enum MeshType
        Unspecified
        Void
        Contact
        StopeOutline
        BreakMesh
        DistributionSphere
        NotDirectlyReferenceable
    End Enum

    ''' <summary>
    ''' Also saved as its Int32 value, so the same ordering rule applies.
    ''' </summary>
    Public Enum SourceTypeEnum
        Imported
        Extruded
        Created
    End Enum

    ''' <summary>Tags whose lead is 1 or 4 name an origin grouping mesh.</summary>
    Public Const ORIGIN_GROUP_1 As String = "1"
    Public Const ORIGIN_GROUP_4 As String = "4"

    ''' <summary>
    ''' An empty geometry mesh in grey with an empty name; the constructor chain stamps the import
    ''' date with the current time.
    ''' </summary>
    Public Sub New()
        Me.New(New UUBase.Common.Math.Geometry.Mesh(), Drawing.Color.Gray, String.Empty)
    End Sub

    ''' <summary>A copy of the mesh; an AegisMesh keeps its name, kind, source, group and tags.</summary>
    Public Sub New(mesh As UUBase.Common.Math.Geometry.Mesh)
        ' A CADMesh keeps its own colour and any other mesh takes its imported colour. Only an
        ' AegisMesh source carries over the fields below. The tag list is copied into a new list,
        ' so later tag edits on either mesh do not reach the other.
        Me.New(mesh, If(TypeOf mesh Is CADMesh, DirectCast(mesh, CADMesh).Color, mesh.ImportedColor), String.Empty)
        Dim other = TryCast(mesh, AegisMesh)
        If other IsNot Nothing Then
            m_id = other.m_id
            m_sourceFile = other.m_sourceFile
            m_type = other.m_type
            m_sourceType = other.m_sourceType
            m_importDate = other.m_importDate
            m_processed = other.m_processed
            m_groupName = other.m_groupName
            m_descriptiveTags = New List(Of String)(other.m_descriptiveTags)
            Visible = other.Visible
        End If
    End Sub

    Public Sub New(mesh As UUBase.Common.Math.Geometry.Mesh, id As String)
        Me.New(mesh, If(TypeOf mesh Is CADMesh, DirectCast(mesh, CADMesh).Color, mesh.ImportedColor), id)
    End Sub

    Public Sub New(mesh As UUBase.Common.Math.Geometry.Mesh, id As String, type As MeshType)
        Me.New(mesh, id)
        m_type = type
    End Sub

    ''' <summary>
    ''' Every other constructor ends up here or repeats these steps. The import date is the local
    ''' time of the call. The name is assigned to the field directly, so no PropertyChanged is
    ''' raised.
    ''' </summary>
    Public Sub New(mesh As UUBase.Common.Math.Geometry.Mesh, color As Color, id As String)
        MyBase.New(mesh, color)
        m_id = id
        m_importDate = DateTime.Now
    End Sub

    Public Sub New(mesh As UUBase.Common.Math.Geometry.Mesh, color As Color, id As String, sourceFile As String, type As MeshType)
        Me.New(mesh, color, id)
        m_sourceFile = sourceFile
        m_type = type
    End Sub

    ''' <summary>
    ''' Same steps as the constructor above, but the base is built from an Eyeshot entity instead of
    ''' the common geometry mesh.
    ''' </summary>
    Public Sub New(mesh As devDept.Eyeshot.Entities.Mesh, color As Color, id As String, sourceFile As String, type As MeshType)
        MyBase.New(mesh, color)
        m_id = id
        m_importDate = DateTime.Now
        m_sourceFile = sourceFile
        m_type = type
    End Sub

    ''' <summary>The saved form's constructor (AegisMeshDP): the geometry first, then the fields in order.</summary>
    Public Sub New(mesh As CADMesh, id As String, sourceFile As String, type As MeshType, sourceType As SourceTypeEnum,
                   importDate As Date, processed As Boolean, groupName As String, visible As Boolean, descriptiveTags As List(Of String))
        ' The import date set by the chain is overwritten by the saved one. A Nothing group name
        ' or tag list becomes an empty one, so the writer never sees Nothing for them.
        Me.New(mesh, mesh.Color, id, sourceFile, type)
        m_sourceType = sourceType
        m_importDate = importDate
        m_processed = processed
        m_groupName = If(groupName, String.Empty)
        Me.Visible = visible
        m_descriptiveTags = If(descriptiveTags, New List(Of String))
    End Sub

    ''' <summary>Reads a mesh written by writeToStream: the CAD mesh, then this class's versioned block.</summary>
    Public Sub New(inputStream As Stream)
        ' The base mesh is read first because writeToStream writes the base block before this
        ' class's block.
        MyBase.New(inputStream)
        Dim br = New BinaryReader(inputStream)
        Dim version = br.ReadInt32()
        ' VB runs field initializers after MyBase.New, so m_formatVersions is filled by the time
        ' this line runs. CheckVersion compares the stored version with the one looked up for key
        ' 1000.
        VersionHelpers.CheckVersion(DictionaryHelpers.RetrieveValueFromSparseDictionary(m_formatVersions, 1000), version, MyBase.GetType().Name)
        m_id = br.ReadString()
        m_sourceFile = br.ReadString()
        ' A Date built from ticks alone has an unspecified Kind, so whether it was local or UTC is
        ' not kept.
        m_importDate = New Date(br.ReadInt64())
        m_type = CType(br.ReadInt32(), MeshType)
        m_sourceType = CType(br.ReadInt32(), SourceTypeEnum)
        m_processed = br.ReadBoolean()
        m_groupName = br.ReadString()
        Visible = br.ReadBoolean()
        m_descriptiveTags = New List(Of String)
        ' The count is evaluated once. A count of zero skips the loop and leaves an empty list.
        For i = 1 To br.ReadInt32()
            m_descriptiveTags.Add(br.ReadString())
        Next
    End Sub

    ''' <summary>
    ''' Maps a release version, as passed to writeToStream, to the layout version of this class's
    ''' block; key 71 gives layout 1.
    ''' </summary>
    Private ReadOnly m_formatVersions As New Dictionary(Of Integer, Integer) From {{71, 1}}

    ''' <summary>
    ''' The mesh made fit to keep (after a merge): duplicate points joined, triangles without area
    ''' dropped and normals turned outwards, with this mesh's name, colour, source, type and group.
    ''' Nothing when no triangle is left.
    ''' </summary>
    Public Function Process() As AegisMesh
        Dim cleaned = withDuplicatePointsRemoved()
        If cleaned.triangleIndices Is Nothing Then Return Nothing
        Dim kept = Enumerable.Range(0, cleaned.triangleIndices.Length).Where(
            Function(i)
                Dim tri = cleaned.Triangle(i)
                ' The cross product's length is twice the triangle's area. Degenerate triangles
                ' are dropped, for example (0,0,0), (1,0,0), (2,0,0), whose cross product is zero.
                ' The kept index triples still point into cleaned.points.
                Return (tri(1) - tri(0)).crossProduct(tri(2) - tri(0)).magnitude() > 0.000000000001
            End Function).Select(Function(i) cleaned.triangleIndices(i)).ToList()
        If kept.Count = 0 Then Return Nothing
        Dim result As New UUBase.Common.Math.Geometry.Mesh(cleaned.points, kept)
        result.OrientNormalsOutwards()
        ' Only name, colour, source file, type and group carry over. The source type, processed
        ' flag, tags and visibility take their defaults, and the import date is the time of this
        ' call.
        Return New AegisMesh(result, Color, Id, SourceFile, Type) With {.GroupName = GroupName}
    End Function

    ''' <summary>
    ''' Declared Shadows, so a call through a CADMesh reference runs only the base writer and this
    ''' block is not written.
    ''' </summary>
    Public Shadows Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim bw = New BinaryWriter(outputStream)
        Dim version As Integer
        Try
            ' Any failure of the lookup, such as a release the map cannot serve, surfaces as
            ' VersionToWriteNotSupportedException.
            version = DictionaryHelpers.RetrieveValueFromSparseDictionary(m_formatVersions, CInt(saveAsReleaseVersion))
        Catch
            Throw New VersionToWriteNotSupportedException(Me)
        End Try
        ' The field order must match the stream constructor exactly. Nothing strings are written
        ' as empty strings, so a read never yields Nothing. The writer is not disposed, which
        ' would close the caller's stream.
        bw.Write(version)
        bw.Write(If(m_id, String.Empty))
        bw.Write(If(m_sourceFile, String.Empty))
        bw.Write(m_importDate.Ticks)
        bw.Write(CInt(m_type))
        bw.Write(CInt(m_sourceType))
        bw.Write(m_processed)
        bw.Write(If(m_groupName, String.Empty))
        bw.Write(Visible)
        ' A Nothing tag list is written as a zero count and reads back as an empty list.
        bw.Write(If(m_descriptiveTags Is Nothing, 0, m_descriptiveTags.Count))
        If m_descriptiveTags IsNot Nothing Then
            For Each descriptiveTag In m_descriptiveTags
                bw.Write(descriptiveTag)
            Next
        End If
        bw.Flush()
    End Sub

    ''' <summary>Each mesh moved by the transformation, as a new AegisMesh that keeps its name and kind.</summary>
    Public Shared Function TransformMeshCollection(meshes As IEnumerable(Of AegisMesh), transformation As Double(,)) As List(Of AegisMesh)
        Dim result As New List(Of AegisMesh)
        ' A Nothing collection yields an empty list rather than Nothing.
        If meshes Is Nothing Then Return result
        For Each m In meshes
            ' Each result gets a new import date and default source type, processed flag, tags and
            ' visibility; only the group name is copied across.
            Dim moved = New AegisMesh(m.transform(transformation), m.Color, m.Id, m.SourceFile, m.Type)
            moved.GroupName = m.GroupName
            result.Add(moved)
        Next
        Return result
    End Function

#Region "Properties"

    Private m_id As String = String.Empty
    Public Property Id As String
        Get
            Return m_id
        End Get
        Set(value As String)
            ' A Nothing name and an empty one count as different, so replacing one with the other
            ' raises PropertyChanged.
            If Not String.Equals(m_id, value) Then
                m_id = value
                OnPropertyChanged(NameOf(Id))
            End If
        End Set
    End Property

    Private m_sourceFile As String = String.Empty
    ''' <summary>
    ''' Set only through the constructors.
    ''' </summary>
    Public ReadOnly Property SourceFile As String
        Get
            Return m_sourceFile
        End Get
    End Property

    Private m_importDate As Date
    Public ReadOnly Property ImportDate As Date
        Get
            Return m_importDate
        End Get
    End Property

    Private m_type As MeshType = MeshType.Unspecified
    Public Property Type As MeshType
        Get
            Return m_type
        End Get
        Set(value As MeshType)
            If m_type <> value Then
                m_type = value
                OnPropertyChanged(NameOf(Type))
            End If
        End Set
    End Property

    Private m_sourceType As SourceTypeEnum = SourceTypeEnum.Imported
    Public Property SourceType As SourceTypeEnum
        Get
            Return m_sourceType
        End Get
        Set(value As SourceTypeEnum)
            If m_sourceType <> value Then
                m_sourceType = value
                OnPropertyChanged(NameOf(SourceType))
            End If
        End Set
    End Property

    Private m_processed As Boolean
    Public Property Processed As Boolean
        Get
            Return m_processed
        End Get
        Set(value As Boolean)
            If m_processed <> value Then
                m_processed = value
                OnPropertyChanged(NameOf(Processed))
            End If
        End Set
    End Property

    Private m_groupName As String = String.Empty
    Public Property GroupName As String
        Get
            Return m_groupName
        End Get
        Set(value As String)
            If Not String.Equals(m_groupName, value) Then
                m_groupName = value
                OnPropertyChanged(NameOf(GroupName))
            End If
        End Set
    End Property

    Private m_descriptiveTags As New List(Of String)
    Public Property DescriptiveTags As List(Of String)
        Get
            Return m_descriptiveTags
        End Get
        Set(value As List(Of String))
            ' The lists are compared by reference, so changes made inside the current list raise
            ' nothing.
            If m_descriptiveTags IsNot value Then
                m_descriptiveTags = value
                OnPropertyChanged(NameOf(DescriptiveTags))
            End If
        End Set
    End Property

    Public ReadOnly Property PointCount As Integer
        Get
            Return If(points Is Nothing, 0, points.Length)
        End Get
    End Property

    Public ReadOnly Property TriangleCount As Integer
        Get
            Return If(triangleIndices Is Nothing, 0, triangleIndices.Length)
        End Get
    End Property

#End Region

    Public Overrides Function ToString() As String
        ' The name may be Nothing if a constructor was given a Nothing id.
        Return m_id
    End Function

End Class
