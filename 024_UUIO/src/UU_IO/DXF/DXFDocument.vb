' Reads DXF content into a dictionary of sections keyed by upper-cased section name. It then
' expands each INSERT by rotating its referenced block's geometry into world coordinates and
' appending the result to the ENTITIES section. It also writes minimal DXF files: empty HEADER,
' TABLES and BLOCKS sections, then an ENTITIES section built from polylines, points, point lists
' or polyface meshes. The optional unit converter is shared by both directions. Each section
' receives it when reading, and written vertex and point coordinates are converted from base units
' with it. Reading must finish parsing every section before insert expansion, because expansion
' needs both the ENTITIES and the BLOCKS sections.
Imports UUBase.Common.Math.Units
Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports System.IO
Imports UUBase.Common.Math.Geometry
Imports Line = UU_IO.DXF.Geometry.Line
Imports Mesh = UU_IO.DXF.Geometry.Mesh
Imports Polyline = UU_IO.DXF.Geometry.Polyline
Imports System.ComponentModel
Imports System.Text

Namespace UU_IO.DXF
  ''' <summary>
  ''' The attribute ties the class to its license provider, which the shared constructor checks.
  ''' </summary>
  <LicenseProvider(GetType(EntitiesLicenseProvider))>
  Public Class DXFDocument

    ''' <summary>
    ''' Re-raised from the token reader while a file or stream is being parsed.
    ''' </summary>
    Public Event ReportProgress(percent As Integer)
    ''' <summary>
    ''' Keys are section names upper-cased during parsing; when a name repeats, the first section
    ''' read is kept.
    ''' </summary>
    Public Property Sections As Dictionary(Of String, DXFSection)

#Region "Member Variables"
    Public Const FILE_EOF_NAME As String = "EOF"
    ''' <summary>
    ''' Group code 0 starts a section or entity; the file ends with a group 0 token whose value is
    ''' FILE_EOF_NAME.
    ''' </summary>
    Public Const EOF_GROUP_CODE As Integer = 0
    Public Const HEADER As String = "HEADER"
    Public Const CLASSES As String = "CLASSES"
    Public Const TABLES As String = "TABLES"
    Public Const BLOCKS As String = "BLOCKS"
    Public Const ENTITIES As String = "ENTITIES"
    Public Const OBJECTS As String = "OBJECTS"
    Public Const Entities_Section As String = ENTITIES

    ''' <summary>
    ''' When Nothing, reading and writing use coordinates unchanged.
    ''' </summary>
    Private _unit_converter As UnitConverter
#End Region

    ''' <summary>
    ''' Runs once, before the first instance is created; LicenseManager.Validate throws when no
    ''' valid license is granted, so no instance can be made.
    ''' </summary>
    Shared Sub New()
      LicenseManager.Validate(GetType(DXFDocument))
    End Sub

    ''' <summary>
    ''' Without a converter, coordinates are read and written as they stand.
    ''' </summary>
    Public Sub New(Optional unit_converter As UnitConverter = Nothing)
      _unit_converter = unit_converter
      Sections = New Dictionary(Of String, DXFSection)
    End Sub

#Region "Input Methods"
    Public Sub Read(dxf_file_name As String)
      ' The reader is disposed before insert expansion, which works only on the already parsed
      ' sections.
      Using token_reader As New DXFTokenReader(dxf_file_name)
        ProcessFile(token_reader)
      End Using
      CopyBLOCKEntities()
    End Sub

    Public Sub Read(stream As Stream)
      Using token_reader As New DXFTokenReader(stream)
        ProcessFile(token_reader)
      End Using
      CopyBLOCKEntities()
    End Sub

    Private Sub ProcessFile(token_reader As DXFTokenReader)
      Dim p_section As DXFSection
      ' Forwards reader progress through this document's own ReportProgress event.
      AddHandler token_reader.ReportProgress, AddressOf ReportProgressUpdate
      Do While token_reader.ReadNext
        If DXFSection.IsSectionStart(token_reader.CurrentToken) Then
          ' The section is built from the reader at its current token, with the shared unit
          ' converter.
          p_section = New DXFSection(token_reader, _unit_converter)
          ' Upper-casing makes the duplicate check case-insensitive, so "entities" and "ENTITIES"
          ' count as the same section.
          If Not Sections.ContainsKey(p_section.Name.ToUpper) Then
            Sections(p_section.Name.ToUpper) = p_section
          End If
        ElseIf IsEOF(token_reader.CurrentToken) Then
          ' Any tokens after the EOF marker are ignored.
          Exit Do
        End If
      Loop

    End Sub

    Private Sub CopyBLOCKEntities()
      If Sections.ContainsKey(ENTITIES) Then
        ' Despite its name, this is the ENTITIES section; expanded block geometry is appended to
        ' it, next to the file's own entities.
        Dim block_section As DXFSection = Sections(ENTITIES)
        Dim inserts As List(Of DXFInsert) = Sections(ENTITIES).Inserts
        If inserts.Count > 0 Then
          ' Whenever ENTITIES contains inserts, this reads the BLOCKS section to resolve block
          ' names.
          Dim blocks As Dictionary(Of String, DXFBLOCK) = Sections(DXFDocument.BLOCKS).Blocks
          ' Fills each insert's Lines, Polylines, Meshes and Faces with transformed copies of its
          ' block's geometry.
          TransformCoordinatesByNormal(inserts, blocks, _unit_converter)
          For Each insert_item As DXFInsert In inserts
            ' An insert's lists stay Nothing when its block name is unknown or the block has no
            ' geometry of that kind, so each list is checked before appending.
            If Not IsNothing(insert_item.Lines) AndAlso insert_item.Lines.Count > 0 Then
              block_section.Lines.AddRange(insert_item.Lines)
            End If
            If insert_item.Polylines IsNot Nothing AndAlso insert_item.Polylines.Count > 0 Then
              block_section.Polylines.AddRange(insert_item.Polylines)
            End If
            If Not IsNothing(insert_item.Meshes) AndAlso insert_item.Meshes.Count > 0 Then
              block_section.Meshes.AddRange(insert_item.Meshes)
            End If
            If Not IsNothing(insert_item.Faces) AndAlso insert_item.Faces.Count > 0 Then
              block_section.Faces.AddRange(insert_item.Faces)
            End If
          Next
        End If
      End If
    End Sub

    ''' <summary>
    ''' Builds an orthonormal frame from each insert's normal and maps every block point through it.
    ''' The insert origin is added to each point before the rotation, so the origin is rotated as
    ''' well.
    ''' </summary>
    Private Sub TransformCoordinatesByNormal(inserts As List(Of DXFInsert), blocks As Dictionary(Of String, DXFBLOCK), unit_converter As UnitConverter)
      'Because insert rotation not work with OCS, Calculate position by each coordinate directly
      If inserts Is Nothing OrElse inserts.Count = 0 OrElse blocks Is Nothing OrElse blocks.Count = 0 Then
        Exit Sub
      End If
      Dim v_origin, v_normal As Point3D
      Dim v_normal_x, v_normal_y, v_normal_z As Vector3
      For Each insert_item As DXFInsert In inserts
        ' Origin and normal are converted with the same converter as the block geometry, so the
        ' offset and the points share units.
        v_origin = DXFEntity.ConvertPointToProperUnit(insert_item.Origin, unit_converter)
        v_normal = DXFEntity.ConvertPointToProperUnit(insert_item.Normal, unit_converter)
        ' A missing normal defaults to (0, 0, 1).
        If v_normal Is Nothing Then
          v_normal = New Point3D(0, 0, 1, "")
        End If
        v_normal_x = New Vector3(v_normal.X, v_normal.Y, v_normal.Z).norm
        v_normal_y = Nothing
        ' 0.015625 is 1/64. When both the x and y components of the unit normal are below it,
        ' North is the reference for the cross product; otherwise Up is. For example, the normal
        ' (0, 0, 1) has x = y = 0, so it takes the North branch.
        If Math.Abs(v_normal_x.x) < 0.015625 AndAlso Math.Abs(v_normal_x.y) < 0.015625 Then
          v_normal_y = Vector3.North.crossProduct(v_normal_x).norm
        Else
          v_normal_y = Vector3.Up.crossProduct(v_normal_x).norm
        End If
        ' The third axis is perpendicular to both the normal and the second axis, which completes
        ' a right-handed frame.
        v_normal_z = v_normal_x.crossProduct(v_normal_y).norm
        If blocks.ContainsKey(insert_item.BlockName) Then
          Dim db As DXFBLOCK = blocks(insert_item.BlockName)
          If db.Polylines.Count > 0 Then
            Dim pls As New List(Of Polyline)
            For Each pl As Polyline In db.Polylines
              Dim vts As New List(Of Point3D)
              For Each vt As Point3D In pl.Vertices
                ' Arguments are passed as (second axis, third axis, normal). Local X therefore
                ' runs along v_normal_y, local Y along v_normal_z and local Z along the normal.
                ' For example, (1, 2, 3) maps to 1·v_normal_y + 2·v_normal_z + 3·v_normal_x.
                vts.Add(TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, vt + v_origin))
              Next
              ' A new polyline keeps the block polyline's layer and closed flag with the
              ' transformed vertices.
              pls.Add(New Polyline(pl.Layer, vts, pl.IsClosed))
            Next
            insert_item.Polylines = pls
          End If
          If db.Lines.Count > 0 Then
            Dim lns As New List(Of Line)
            For Each ln As Line In db.Lines
              lns.Add(New Line(ln.Layer, TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, ln.StartPoint + v_origin), TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, ln.EndPoint + v_origin)))
            Next
            insert_item.Lines = lns
          End If
          If db.Meshes.Count > 0 Then
            Dim ms As New List(Of Mesh)
            For Each m As Mesh In db.Meshes
              Dim pts As New List(Of Point3D)
              For Each pt As Point3D In m.Points
                pts.Add(TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, pt + v_origin))
              Next
              ' The face list is reused unchanged, which is valid because the transformed points
              ' keep their original order and indices.
              ms.Add(New Mesh(m.Layer, pts, m.Faces))
            Next
            insert_item.Meshes = ms
          End If
          If db.Faces.Count > 0 Then
            Dim fcs As New List(Of ThreeDFace)
            For Each m As ThreeDFace In db.Faces
              ' A missing fourth point selects the three-point face constructor.
              If m.Point4 Is Nothing Then
                fcs.Add(New ThreeDFace(TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point1 + v_origin),
                                       TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point2 + v_origin),
                                       TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point3 + v_origin)))
              Else
                fcs.Add(New ThreeDFace(TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point1 + v_origin),
                                       TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point2 + v_origin),
                                       TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point3 + v_origin),
                                       TranformPointByNormal(v_normal_y, v_normal_z, v_normal_x, m.Point4 + v_origin),
                                       m.Layer))
              End If
            Next
            insert_item.Faces = fcs
          End If
        End If
      Next
    End Sub

    ''' <summary>
    ''' Treats the three vectors as matrix columns: the result is pt.X·vector_x + pt.Y·vector_y +
    ''' pt.Z·vector_z.
    ''' </summary>
    Private Function TranformPointByNormal(vector_x As Vector3, vector_y As Vector3, vector_z As Vector3, pt As Point3D) As Point3D
      Return New Point3D(vector_x.x * pt.X + vector_y.x * pt.Y + vector_z.x * pt.Z, vector_x.y * pt.X + vector_y.y * pt.Y + vector_z.y * pt.Z, vector_x.z * pt.X + vector_y.z * pt.Y + vector_z.z * pt.Z, "")
    End Function

    Private Function IsEOF(ByVal currentToken As DXFTokenReader.DXFCurrentToken) As Boolean
      Return IsEOF(currentToken.GroupCode, currentToken.Value)
    End Function

    Private Function IsEOF(ByVal groupCode As Integer, ByVal value As String) As Boolean
      ' String.Compare here is case-sensitive, so a lower-case "eof" value does not end parsing.
      Return groupCode = EOF_GROUP_CODE AndAlso String.Compare(FILE_EOF_NAME, value) = 0
    End Function

#End Region

    Private Sub ReportProgressUpdate(percent As Integer)
      RaiseEvent ReportProgress(percent)
    End Sub

#Region "Output Methods"
    'Just for lines.
    Public Sub Write(dxf_file_name As String, polylines As List(Of Polyline))
      ' FileMode.Create overwrites an existing file; the UTF8Encoding(False) writer emits no
      ' byte-order mark.
      Using sm As New FileStream(dxf_file_name, FileMode.Create)
        Dim encoding As New UTF8Encoding(False)
        Using sw As New StreamWriter(sm, encoding)
          sw.WriteLine(DXFTokenReader.DXF_SECTION_INDICATOR)
          ' The timestamp uses UTC and invariant culture, so the text does not depend on the
          ' machine's locale or time zone.
          sw.WriteLine(String.Format("999 {0}", DateTime.UtcNow.ToString("dd-MMM-yyy hh:mm:ss UTC", System.Globalization.CultureInfo.InvariantCulture)))
          WriteHeaderSection(sw)
          WriteTableSection(sw)
          WriteBlockSection(sw)
          WriteEntitySection(sw, polylines)
          ' The group code 0 and EOF value pair ends the file, matching what IsEOF looks for on
          ' reading.
          sw.WriteLine("0")
          sw.WriteLine(FILE_EOF_NAME)
        End Using
      End Using
    End Sub

    Public Sub Write(dxf_file_name As String, points As List(Of Point3D))
      Using sm As New FileStream(dxf_file_name, FileMode.Create)
        Dim encoding As New UTF8Encoding(False)
        Using sw As New StreamWriter(sm, encoding)
          sw.WriteLine(DXFTokenReader.DXF_SECTION_INDICATOR)
          sw.WriteLine(String.Format("999 {0}", DateTime.UtcNow.ToString("dd-MMM-yyy hh:mm:ss UTC", System.Globalization.CultureInfo.InvariantCulture)))
          WriteHeaderSection(sw)
          WriteTableSection(sw)
          WriteBlockSection(sw)
          WriteEntitySection(sw, points)
          sw.WriteLine("0")
          sw.WriteLine(FILE_EOF_NAME)
        End Using
      End Using
    End Sub

    ''' <summary>
    ''' Disposing the StreamWriter also closes the stream passed in, including a caller-supplied
    ''' one.
    ''' </summary>
    Private Sub WritePoints(stream As Stream, points As List(Of List(Of Point3D)))
      Dim encoding As New UTF8Encoding(False)
      Using sw As New StreamWriter(stream, encoding)
        sw.WriteLine(DXFTokenReader.DXF_SECTION_INDICATOR)
        sw.WriteLine(String.Format("999 {0}", DateTime.UtcNow.ToString("dd-MMM-yyy hh:mm:ss UTC", System.Globalization.CultureInfo.InvariantCulture)))
        WriteHeaderSection(sw)
        WriteTableSection(sw)
        WriteBlockSection(sw)
        WriteEntitySection(sw, points)
        sw.WriteLine("0")
        sw.WriteLine(FILE_EOF_NAME)
      End Using
    End Sub

    ''' <summary>
    ''' When a stream is given, the file name is not used and output goes to that stream, which is
    ''' closed afterwards.
    ''' </summary>
    Public Sub Write(dxf_file_name As String, points As List(Of List(Of Point3D)), Optional stream As Stream = Nothing)
      If stream Is Nothing Then
        Using sm As New FileStream(dxf_file_name, FileMode.Create)
          WritePoints(sm, points)
        End Using
      Else
        WritePoints(stream, points)
      End If

    End Sub

    Public Sub Write(dxf_file_name As String, meshes As List(Of Mesh))
      Using sm As New FileStream(dxf_file_name, FileMode.Create)
        Dim encoding As New UTF8Encoding(False)
        Using sw As New StreamWriter(sm, encoding)
          sw.WriteLine(DXFTokenReader.DXF_SECTION_INDICATOR)
          sw.WriteLine(String.Format("999 {0}", DateTime.UtcNow.ToString("dd-MMM-yyy hh:mm:ss UTC", System.Globalization.CultureInfo.InvariantCulture)))
          WriteHeaderSection(sw)
          WriteTableSection(sw)
          WriteBlockSection(sw)
          ' Meshes without a layer of their own are written on layer "0".
          WriteEntitySection(sw, meshes, "0")
          sw.WriteLine("0")
          sw.WriteLine(FILE_EOF_NAME)
        End Using
      End Using
    End Sub

    Private Sub WriteHeaderSection(sw As StreamWriter)
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(HEADER)
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    Private Sub WriteBlockSection(sw As StreamWriter)
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(BLOCKS)
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    Private Sub WriteTableSection(sw As StreamWriter, polylines As List(Of Polyline))
      Dim layers As New HashSet(Of String)()
      For Each pl As Polyline In polylines
        If Not String.IsNullOrEmpty(pl.Layer) Then
          layers.Add(pl.Layer)
        End If
      Next
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(TABLES)
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    Private Sub WriteTableSection(sw As StreamWriter)
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(TABLES)
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    ''' <summary>
    ''' Writes X, Y and Z under group codes 10, 20 and 30, converted from base units when a
    ''' converter is set. Invariant culture keeps a dot as the decimal separator, so 1.5 is written
    ''' as "1.5" on any machine.
    ''' </summary>
    Private Sub WriteVertex(sw As StreamWriter, pt As Point3D, layer As String)
      sw.WriteLine("0")
      sw.WriteLine("VERTEX")
      sw.WriteLine("8")
      sw.WriteLine(layer)
      Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
      Dim value As Double
      sw.WriteLine("10")
      value = If(_unit_converter Is Nothing, pt.X, _unit_converter.ConvertFromBase(pt.X))
      sw.WriteLine(String.Format(culture, "{0}", value))
      sw.WriteLine("20")
      value = If(_unit_converter Is Nothing, pt.Y, _unit_converter.ConvertFromBase(pt.Y))
      sw.WriteLine(String.Format(culture, "{0}", value))
      sw.WriteLine("30")
      value = If(_unit_converter Is Nothing, pt.Z, _unit_converter.ConvertFromBase(pt.Z))
      sw.WriteLine(String.Format(culture, "{0}", value))
    End Sub

    ''' <summary>
    ''' Same coordinate output as WriteVertex, but as a standalone POINT entity.
    ''' </summary>
    Private Sub WriteSinglePVT(sw As StreamWriter, pt As Point3D, layer As String)
      sw.WriteLine("0")
      sw.WriteLine("POINT")
      sw.WriteLine("8")
      sw.WriteLine(layer)
      Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
      Dim value As Double
      sw.WriteLine("10")
      value = If(_unit_converter Is Nothing, pt.X, _unit_converter.ConvertFromBase(pt.X))
      sw.WriteLine(String.Format(culture, "{0}", value))
      sw.WriteLine("20")
      value = If(_unit_converter Is Nothing, pt.Y, _unit_converter.ConvertFromBase(pt.Y))
      sw.WriteLine(String.Format(culture, "{0}", value))
      sw.WriteLine("30")
      value = If(_unit_converter Is Nothing, pt.Z, _unit_converter.ConvertFromBase(pt.Z))
      sw.WriteLine(String.Format(culture, "{0}", value))
    End Sub

    Private Sub WriteEntitySection(sw As StreamWriter, polylines As List(Of Polyline))
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(ENTITIES)
      For Each pl As Polyline In polylines
        sw.WriteLine("0")
        sw.WriteLine("POLYLINE")
        Dim o_layer As String = If(String.IsNullOrEmpty(pl.Layer), "0", pl.Layer)
        sw.WriteLine("8")
        sw.WriteLine(o_layer)
        sw.WriteLine("62")
        ' Group 62 carries the entity color number.
        sw.WriteLine(pl.DXFColorCode)
        sw.WriteLine("70")
        ' Bit 1 marks a closed polyline and bit 8 a 3D polyline. A closed polyline writes 1 Or 8 =
        ' 9 and an open one writes 8.
        Dim flags As Integer = If(pl.IsClosed, 1, 0)
        flags = flags Or 8
        sw.WriteLine(flags.ToString())
        sw.WriteLine("66")
        ' Group 66 tells readers that VERTEX entities follow; it is 0 for an empty polyline.
        sw.WriteLine(If(pl.Vertices.Count > 0, "1", "0"))
        For Each vtx As Point3D In pl.Vertices
          WriteVertex(sw, vtx, o_layer)
          ' Vertex flag 32 marks each vertex as belonging to a 3D polyline.
          sw.WriteLine("70")
          sw.WriteLine("32")
        Next
        sw.WriteLine("0")
        ' SEQEND closes the vertex sequence of the current polyline.
        sw.WriteLine("SEQEND")
      Next
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    Private Sub WriteEntitySection(sw As StreamWriter, points As List(Of Point3D))
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(ENTITIES)
      For Each pt As Point3D In points
        ' Points with no layer fall back to layer "0".
        Dim layer As String = If(String.IsNullOrEmpty(pt.Layer), "0", pt.Layer)
        WriteSinglePVT(sw, pt, layer)
      Next
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    ''' <summary>
    ''' Each inner list's points are written as separate POINT entities, so the grouping of points
    ''' into lists is not kept in the output.
    ''' </summary>
    Private Sub WriteEntitySection(sw As StreamWriter, polylines As List(Of List(Of Point3D)))
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(ENTITIES)
      For Each polyline As List(Of Point3D) In polylines
        For Each pt As Point3D In polyline
          Dim layer As String = If(String.IsNullOrEmpty(pt.Layer), "0", pt.Layer)
          WriteSinglePVT(sw, pt, layer)
        Next
      Next
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

    Private Sub WriteEntitySection(sw As StreamWriter, meshes As List(Of Mesh), layer As String)
      sw.WriteLine("0")
      sw.WriteLine("SECTION")
      sw.WriteLine("2")
      sw.WriteLine(ENTITIES)
      For Each ms As Mesh In meshes
        sw.WriteLine("0")
        sw.WriteLine("POLYLINE")
        Dim o_layer As String = If(String.IsNullOrEmpty(ms.Layer), layer, ms.Layer)
        sw.WriteLine("8")
        sw.WriteLine(o_layer)
        sw.WriteLine("62")
        sw.WriteLine(ms.DXFColorCode)
        sw.WriteLine("70")
        ' Flag 64 marks the POLYLINE as a polyface mesh, whose vertices are followed by face
        ' records.
        Dim mesh_flag As Integer = 64
        sw.WriteLine(mesh_flag.ToString())
        sw.WriteLine("66")
        sw.WriteLine(If(ms.Points.Count > 0, "1", "0"))
        For Each vtx As Point3D In ms.Points
          WriteVertex(sw, vtx, o_layer)
          sw.WriteLine("70")
          ' Vertex flag 192 is 128 + 64, which marks a polyface mesh vertex that carries
          ' coordinates.
          sw.WriteLine("192")
        Next
        ' Each face is a VERTEX with zero coordinates and flag 128, with its corner indices under
        ' groups 71 to 74. A face needs at least three indices, because indices 0 to 2 are read
        ' unconditionally.
        For Each fc As MeshFace In ms.Faces
          sw.WriteLine("0")
          sw.WriteLine("VERTEX")
          sw.WriteLine("8")
          sw.WriteLine(o_layer)
          sw.WriteLine("10")
          sw.WriteLine("0")
          sw.WriteLine("20")
          sw.WriteLine("0")
          sw.WriteLine("30")
          sw.WriteLine("0")
          sw.WriteLine("70")
          sw.WriteLine("128")
          sw.WriteLine("71")
          ' Mesh indices are zero-based and DXF face indices are one-based, so a face (0, 1, 2) is
          ' written as 1, 2, 3.
          sw.WriteLine(String.Format("{0}", fc.FaceIndexList(0) + 1))
          sw.WriteLine("72")
          sw.WriteLine(String.Format("{0}", fc.FaceIndexList(1) + 1))
          sw.WriteLine("73")
          sw.WriteLine(String.Format("{0}", fc.FaceIndexList(2) + 1))
          sw.WriteLine("74")
          ' A triangle writes 0 under group 74 to mean there is no fourth corner.
          If fc.FaceIndexList.Count < 4 Then
            sw.WriteLine("0")
          Else
            sw.WriteLine(String.Format("{0}", fc.FaceIndexList(3) + 1))
          End If
        Next
        sw.WriteLine("0")
        ' SEQEND closes the mesh's vertex and face sequence before the next mesh or ENDSEC.
        sw.WriteLine("SEQEND")
      Next
      sw.WriteLine("0")
      sw.WriteLine("ENDSEC")
    End Sub

#End Region

  End Class

End Namespace
