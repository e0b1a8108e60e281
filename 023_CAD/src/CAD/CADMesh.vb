' CADMesh keeps its geometry as the base mesh's points and triangle index triples, and builds a
' cached Eyeshot mesh from them whenever it needs display, volume, sectioning, splitting or
' welding. Editing operations clone that Eyeshot mesh, change the clone, and copy its vertices and
' triangles back through GetUpdatedFromDevDeptMesh, which also clears the cache. Colour, intensity
' and visibility are held in fields and pushed by UpdateVisual to the cached mesh, to the block
' reference and to the block's entities. devDeptEntity must run with a viewport before a block
' reference exists. The stream constructor and writeToStream share one byte layout.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.IO
Imports calmeZo.Aegis.Base
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Namespace UU_CAD
''' <summary>
''' this is a basic implementation of a mesh. It is not linked to the database. It has no identifier.
''' </summary>
Partial Public Class CADMesh
    Inherits UUBase.Common.Math.Geometry.Mesh
    Implements ILocalCADEntity
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The logger is shared by all instances and is created on the first read of the log property,
    ''' not when the type is initialized.
    ''' </summary>
    Private Shared _log As Serilog.ILogger

    Private Shared ReadOnly Property log As Serilog.ILogger
        Get
            If _log Is Nothing Then
                _log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of CADMesh)()
            End If
            Return _log
        End Get
    End Property

    Partial Public Class CleaningResults
        ''' <summary>
        ''' Holds what Clean reports. The triangle and vertex counts are before-minus-after
        ''' differences caused by welding. The fixed-normal count is the value FixNormals returned.
        ''' The flag tells whether the whole mesh was flipped because its signed volume was
        ''' negative.
        ''' </summary>
        Public Sub New(removedTriangles As Integer, removedVertices As Integer, fixedNormals As Integer, normalsFlipped As Boolean)
            NumberOfRemovedTriangles = removedTriangles
            NumberOfRemovedVertices = removedVertices
            NumberOfFixedNormals = fixedNormals
            MeshNormalsFlipped = normalsFlipped
        End Sub

        Public Property NumberOfRemovedTriangles As Integer
        Public Property NumberOfRemovedVertices As Integer
        Public Property NumberOfFixedNormals As Integer
        Public Property MeshNormalsFlipped As Boolean

    End Class

    ''' <summary>
    ''' Cached Eyeshot copy of the base geometry. getDevDeptEntity builds it, and it is set to
    ''' Nothing whenever the base points are replaced, so the next use rebuilds it. transform and
    ''' translate assign a transformed clone to it directly.
    ''' </summary>
    Protected _devMesh As devDept.Eyeshot.Entities.Mesh
    Protected _color As Drawing.Color
    ''' <summary>
    ''' Selects the colour scheme that UpdateVisual applies.
    ''' </summary>
    Protected _intensity As Intensity

    ''' <summary>
    ''' Offset subtracted from every point when the Eyeshot vertices are built. Initialize sets it
    ''' to the origin.
    ''' </summary>
    Private dd_origin As Point3
    ''' <summary>
    ''' Only the stream constructor assigns this, and writeToStream writes it back. A mesh that was
    ''' not read from a stream therefore writes the integer default, zero.
    ''' </summary>
    Private CLASS_CONSTANT As Integer

    Public Sub New(ByVal mesh As UUBase.Common.Math.Geometry.Mesh, ByVal color As Drawing.Color)
        MyBase.New(mesh)
        Initialize(color)
    End Sub

    ''' <summary>
    ''' The base default constructor runs implicitly here, and the geometry is then copied from the
    ''' argument. _devMesh stays Nothing, so the display entity is later rebuilt from the copied
    ''' points instead of reusing the argument.
    ''' </summary>
    Public Sub New(ByVal mesh As devDept.Eyeshot.Entities.Mesh, ByVal color As Drawing.Color)
        GetUpdatedFromDevDeptMesh(mesh)
        Initialize(color)
    End Sub

    ''' <summary>
    ''' Reads a mesh written by writeToStream.
    ''' </summary>
    Public Sub New(ByVal inputStream As IO.Stream)
        ' The base class reads its own data first, matching the order in which writeToStream
        ' writes it.
        MyBase.New(inputStream)
        ' The reader is never disposed, because disposing a BinaryReader closes the caller's
        ' stream.
        Dim reader = New BinaryReader(inputStream)
        CLASS_CONSTANT = reader.ReadInt32()
        ' The four bytes are read as alpha, red, green and blue, the same order writeToStream uses
        ' and the argument order of FromArgb. Initialize also resets intensity, visibility and the
        ' cached volume.
        Initialize(Drawing.Color.FromArgb(reader.ReadByte(), reader.ReadByte(), reader.ReadByte(), reader.ReadByte()))
        ' A boolean flag tells whether a PolygonStyle follows. When it is False, the ReportStyle
        ' getter creates a default style on first read.
        If reader.ReadBoolean() Then _reportStyle = New PolygonStyle(inputStream)
    End Sub

    ''' <summary>
    ''' A new mesh is shown, at normal intensity, in its colour, with its vertices at their own
    ''' coordinates.
    ''' </summary>
    Private Sub Initialize(ByVal color As Drawing.Color)
        dd_origin = Point3.Origin
        _color = color
        MyBase.ImportedColor = color
        _intensity = Intensity.Normal
        _visible = True
        _volume = Double.NaN
    End Sub

#Region "Properties"
    ''' <summary>
    ''' These identifier constants equal the names passed with PropertyChanged, so listeners can
    ''' compare against them.
    ''' </summary>
    Public Const SELECTED_PROPERTY_IDENTIFIER As String = "Selected"

    Private _Selected As Boolean

    Public Property Selected As Boolean
        Get
            Return _Selected
        End Get
        Set(value As Boolean)
            If _Selected = value Then Exit Property
            _Selected = value
            ' Selection is shown through brightness. Selecting sets Bright, and deselecting always
            ' returns to Normal, even if the mesh was Dark or Darker before it was selected.
            Me.brightness = If(Me._Selected, Intensity.Bright, Intensity.Normal)
            OnPropertyChanged("Selected")
        End Set
    End Property


    Public Const VISIBLE_PROPERTY_IDENTIFIER As String = "Visible"
    Protected _visible As Boolean

    Public Property Visible As Boolean Implements ICADEntity.Visible
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If value = _visible Then Exit Property
            _visible = value
            ' UpdateVisual returns at once while no Eyeshot entity exists, so setting Visible
            ' before display only stores the flag.
            UpdateVisual()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Visible"))
        End Set
    End Property
    Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"

    Public Property Color As Drawing.Color
        Get
            Return _color
        End Get
        Set(value As Drawing.Color)
            If _color = value Then Exit Property
            _color = value
            ' The base ImportedColor is kept equal to this colour, as in Initialize.
            MyBase.ImportedColor = value
            If _devMesh IsNot Nothing Then UpdateVisual()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Color"))
        End Set
    End Property

    Public Const REPORT_STYLE_PROPERTY_IDENTIFIER As String = "ReportStyle"
    Protected _reportStyle As PolygonStyle
    Public Property ReportStyle As PolygonStyle
        Get
            ' The default style is built lazily from the RGB channels only, so its outline is
            ' opaque even for a transparent mesh. Reading this property also makes writeToStream
            ' include the style from then on.
            If _reportStyle Is Nothing Then _reportStyle = New PolygonStyle With {.OutlineColor = Drawing.Color.FromArgb(Color.R, Color.G, Color.B)}
            Return _reportStyle
        End Get
        Set(value As PolygonStyle)
            ' This compares references, so assigning an equal but distinct instance still raises
            ' the event.
            If _reportStyle Is value Then
                Exit Property
            Else
                _reportStyle = value
            End If
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ReportStyle"))
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other setters, this one raises no PropertyChanged event.
    ''' </summary>
    Public Property brightness As Intensity
        Get
            Return _intensity
        End Get
        Set(value As Intensity)
            If _intensity = value Then Exit Property
            _intensity = value
            If _devMesh IsNot Nothing Then UpdateVisual()

        End Set
    End Property

    ''' <summary>
    ''' Returns the BlockReference of the devDepartment entity after it has been added to the corresponding CADViewport via the method devDeptEntity(...).
    ''' </summary>
    Public ReadOnly Property BlockReference As devDept.Eyeshot.Entities.BlockReference
        Get
            ' This is Nothing until devDeptEntity has run.
            Return dd_block_reference
        End Get
    End Property


    Public Const VOLUME_PROPERTY_IDENTIFIER As String = "Volume"
    Private _volume As Double
    Public ReadOnly Property Volume As Double
        Get
            ' The volume is computed on first read from a clone of the Eyeshot entity, building
            ' that entity if needed. It stays cached until GetUpdatedFromDevDeptMesh resets it to
            ' NaN. Because getDevDeptEntity flips inward normals, the value is normally
            ' non-negative.
            If Double.IsNaN(_volume) Then
                Dim dummyMesh As devDept.Eyeshot.Entities.Mesh = CType(getDevDeptEntity.Clone(), devDept.Eyeshot.Entities.Mesh)
                Dim vp As New VolumeProperties(dummyMesh.Vertices, dummyMesh.Triangles)
                _volume = vp.Volume
            End If
            Return _volume
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Maps the visibility and intensity fields onto the cached entity, then copies the resulting
    ''' colour, material and visibility to the block reference and the block's entities.
    ''' </summary>
    Private Sub UpdateVisual()
        If _devMesh Is Nothing Then Return

        _devMesh.Visible = _visible

        Select Case _intensity
            Case Intensity.Normal
                _devMesh.Color = _color
                _devMesh.MaterialName = Nothing

            Case Intensity.Bright
                'Mesh becomes (nearly) invisible: I show it in a transparent color and no material.
                _devMesh.Visible = True
                ' In Bright mode the entity always stays visible. A visible mesh is drawn white
                ' with the "Selected" material. A hidden one keeps its RGB but gets alpha zero, so
                ' it is drawn fully transparent.
                _devMesh.Color = If(_visible, Drawing.Color.White, Drawing.Color.FromArgb(0, _color.R, _color.G, _color.B))
                _devMesh.MaterialName = If(_visible, "Selected", Nothing)

            Case Intensity.Dark
                ' For example, colour (255, 90, 150, 30) becomes (255, 60, 100, 20); alpha is
                ' kept, and each channel is rounded by CInt.
                Dim darkFactor As Double = 2 / 3
                _devMesh.Color = System.Drawing.Color.FromArgb(_color.A, CInt(darkFactor * _color.R), CInt(darkFactor * _color.G), CInt(darkFactor * _color.B))
                _devMesh.MaterialName = Nothing

            Case Intensity.Darker
                ' Darker ignores the stored colour completely.
                _devMesh.Color = System.Drawing.Color.Black
                _devMesh.MaterialName = Nothing
        End Select

        If dd_block_reference IsNot Nothing Then
            dd_block_reference.ColorMethod = colorMethodType.byEntity
            dd_block_reference.MaterialName = _devMesh.MaterialName
            dd_block_reference.Visible = _devMesh.Visible
        End If

        ' The block holds the translated clone that devDeptEntity added to the viewport, and that
        ' clone is what gets drawn. Its settings must therefore be copied here, or changes to
        ' _devMesh would not show.
        If newBlock IsNot Nothing Then

            For Each ddEntity In newBlock.Entities
                ddEntity.ColorMethod = colorMethodType.byEntity
                ddEntity.Color = _devMesh.Color
                ddEntity.MaterialName = _devMesh.MaterialName
                ddEntity.Visible = _devMesh.Visible
            Next

        End If
    End Sub

    Public Sub SetMeshTransparency(ByVal transparency As Boolean)
        If transparency Then
            ' Alpha 72 means transparent and 255 means opaque. Going through the Color setter
            ' refreshes the visual and raises PropertyChanged.
            Me.Color = System.Drawing.Color.FromArgb(72, Me.Color)
        Else
            Me.Color = System.Drawing.Color.FromArgb(255, Me.Color)
        End If
    End Sub

    ''' <summary>
    ''' Returns true if the object is transparent
    ''' </summary>
    Public ReadOnly Property IsTransparent As Boolean
        Get
            ' Any alpha other than 255 counts, including 72 and 0.
            Return Not Color.A = 255
        End Get
    End Property

    Public ReadOnly Property IsClosed As Boolean
        Get
            ' Calling this builds and caches the Eyeshot entity if it does not exist yet.
            Return getDevDeptEntity().IsClosed()
        End Get
    End Property

    ''' <summary>
    ''' The counter is shared by all instances, so block names are unique within the process:
    ''' MESH_0, then MESH_1, and so on.
    ''' </summary>
    Private Shared _nextgen_name_id As Integer
    Private nextGen_NewBlockName As String

    ''' <summary>
    ''' Each call replaces newBlock with a fresh, empty block. A previously created block stays in
    ''' whatever viewport it was added to.
    ''' </summary>
    Private Sub generate_unique_block_name()
        nextGen_NewBlockName = String.Format("MESH_{0}", _nextgen_name_id.ToString())
        _nextgen_name_id += 1
        newBlock = New devDept.Eyeshot.Block(nextGen_NewBlockName)
    End Sub

    Private dd_block_reference As devDept.Eyeshot.Entities.BlockReference
    Private newBlock As devDept.Eyeshot.Block
    Private viewport As CADViewportWithOverlay

    ''' <summary>
    ''' If this viewport already holds the reference, that reference is returned as it is. Otherwise
    ''' a clone of the mesh is centred on its bounding box, put into a new block registered with the
    ''' viewport, and referenced at the centre, so it is drawn in its own place.
    ''' </summary>
    Friend Function devDeptEntity(ByVal viewport As CADViewportWithOverlay) As devDept.Eyeshot.Entities.Entity
        If dd_block_reference IsNot Nothing AndAlso viewport.Entities.Contains(dd_block_reference) Then
            Return dd_block_reference
        End If

        'This code is used when the mesh is loaded into a cad-viewport a second time
        generate_unique_block_name()
        Dim dummy_mesh As devDept.Eyeshot.Entities.Mesh = CType(getDevDeptEntity.Clone(), devDept.Eyeshot.Entities.Mesh)

        Dim meshBox = MyBase.BoundingBox
        ' For example, a box from (0,0,0) to (10,4,2) gives centre (5,2,1). The clone is shifted
        ' by (-5,-2,-1), and the reference is inserted at (5,2,1).
        Dim meshCenter As Point3D = New Point3D(meshBox.Item1.x + meshBox.Item2.x, meshBox.Item1.y + meshBox.Item2.y, meshBox.Item1.z + meshBox.Item2.z) / 2

        dummy_mesh.Translate(-meshCenter.X, -meshCenter.Y, -meshCenter.Z)

        newBlock.Entities.Add(dummy_mesh)
        viewport.Blocks.Add(newBlock)
        ' The reference finds its block through the generated name, so the name and the block
        ' registered just above must match.
        dd_block_reference = New devDept.Eyeshot.Entities.BlockReference(New Point3D(meshCenter.X, meshCenter.Y, meshCenter.Z), nextGen_NewBlockName, 0)

        dd_block_reference.Visible = _visible
        ' EntityData points back to this object, so code that gets the reference from the viewport
        ' can reach this CADMesh.
        dd_block_reference.EntityData = Me

        Me.viewport = viewport
        Return dd_block_reference
    End Function

    Private Function ILocalCADEntity_devDeptEntity(ByVal viewport As CADViewportWithOverlay) As devDept.Eyeshot.Entities.Entity Implements ILocalCADEntity.devDeptEntity
        Return Me.devDeptEntity(viewport)
    End Function

    ''' <summary>
    ''' Sections with tolerance 0.1 and turns each curve into a planar region meshed as a cap.
    ''' Regions whose meshing throws ArgumentException, and invalid meshes, are skipped, so the list
    ''' can be shorter than the curve count or empty.
    ''' </summary>
    Public Function GetSectionMeshes(ByVal plane As devDept.Geometry.Plane) As List(Of devDept.Eyeshot.Entities.Mesh)


        Dim tol = 0.1
        Dim sections = New List(Of devDept.Eyeshot.Entities.Mesh)

        Dim curves = getDevDeptEntity.Section(plane, tol)

        If curves.Length < 1 Then Return sections
        For Each curve In curves
            Dim region As New devDept.Eyeshot.Entities.Region(curve, plane, True)
            If region IsNot Nothing Then
                Dim sectionMesh As devDept.Eyeshot.Entities.Mesh
                Try
                    sectionMesh = region.ConvertToMesh(tol, devDept.Geometry.Entities.GMesh.natureType.Plain)
                Catch ex As ArgumentException
                    sectionMesh = Nothing
                End Try
                If sectionMesh IsNot Nothing AndAlso sectionMesh.IsValid Then
                    sections.Add(sectionMesh)
                End If
            End If

        Next
        Return sections
    End Function


    ''' <summary>
    ''' Each cap from GetSectionMeshes becomes a separate purple CADMesh.
    ''' </summary>
    Public Function GetClosers(ByVal plane As Plane3) As List(Of CADMesh)
        Dim dd_plane = getCutPlane(plane)
        Dim sectioning_meshes As List(Of devDept.Eyeshot.Entities.Mesh) = GetSectionMeshes(dd_plane)
        Dim closers = New List(Of CADMesh)

        If sectioning_meshes Is Nothing Then Return closers

        For Each dev_mesh In sectioning_meshes
            If dev_mesh Is Nothing Then Continue For

            ' ADD CLOSERS
            Dim closer = New CADMesh(dev_mesh, Drawing.Color.Purple)

            closers.Add(closer)
        Next
        Return closers
    End Function

    ''' <summary>
    ''' Rebuilds the plane in Eyeshot types from one point on it and its normal.
    ''' </summary>
    Private Function getCutPlane(ByVal plane As Plane3) As devDept.Geometry.Plane

        Dim arbitraryPoint As Point3 = plane.arbitraryPoint()
        Dim planeNormal As Vector3 = plane.normal
        Dim normal As New Vector3D(planeNormal.x, planeNormal.y, planeNormal.z)

        Return New devDept.Geometry.Plane(New Point3D(arbitraryPoint.x, arbitraryPoint.y, arbitraryPoint.z), normal)
    End Function

    ''' <summary>
    ''' Split the current mesh into top and bottom meshes
    ''' </summary>
    Public Function SplitMesh(ByVal plane As Plane3) As List(Of CADMesh)
        ' Returns a list containing only this instance, not a copy, when the plane produces no
        ' cap. It does the same when SplitBy reports any failure other than zero or
        ' NotIntersecting.
        Dim dd_plane = getCutPlane(plane)
        ' Get the intersection of the mesh with the plane
        Dim sectioning_meshes() As devDept.Eyeshot.Entities.Mesh = {}
        Dim splitObjects = New List(Of CADMesh)

        Dim closers = GetSectionMeshes(dd_plane)

        If closers Is Nothing OrElse closers.Count = 0 Then
            ' the UUBase intersection algorithm missed this
            Return New List(Of CADMesh) From {Me}
        End If

        ' Split object meshes

        Try


            Dim clone As devDept.Eyeshot.Entities.Mesh = CType(getDevDeptEntity.Clone, devDept.Eyeshot.Entities.Mesh)
            ' The clone's normals are made consistent and then turned outward using the sign of
            ' the volume, before SplitBy cuts it.
            clone.FixNormals()
            ' make sure the normals are outward in order to do the cut
            Dim vp = New VolumeProperties(clone.Vertices, clone.Triangles.ToArray)
            If vp.Volume < 0 Then
                clone.FlipNormal()
            End If
            Dim failureType As booleanFailureType = clone.SplitBy(dd_plane, False, sectioning_meshes)
            If failureType = 0 OrElse failureType = booleanFailureType.NotIntersecting Then
                ' continue with the split meshes
            ElseIf failureType = booleanFailureType.NonManifoldEdge Then
                Return New List(Of CADMesh) From {Me}
            Else
                Return New List(Of CADMesh) From {Me}
            End If


        Catch e As NullReferenceException

            'Continue
        End Try
        ' If SplitBy throws NullReferenceException, the loop uses whatever array remains. If that
        ' is still the empty initial array, an empty list is returned.
        For i = 0 To sectioning_meshes.Length - 1
            For Each mesh In closers
                sectioning_meshes(i).MergeWith(mesh, True, True)
                ' Every cap is flipped after each merge, so successive pieces get the caps in
                ' alternating orientation. With two pieces, the first piece gets the caps as
                ' sectioned and the second gets them reversed.
                mesh.FlipNormal()
            Next
            sectioning_meshes(i).FixNormals()
            ' A piece that is closed after capping keeps this mesh's colour, and an open one is
            ' marked yellow.
            Dim meshColor As System.Drawing.Color = If(sectioning_meshes(i).IsClosed, Color, Drawing.Color.Yellow)

            Dim newMesh As New CADMesh(sectioning_meshes(i), meshColor)
            splitObjects.Add(newMesh)
        Next
        Return splitObjects

    End Function

    ''' <summary>
    ''' translates local points to devdept points using dd_origin as the origin
    ''' </summary>
    Private Function getDevDeptEntity() As devDept.Eyeshot.Entities.Mesh
        ' The entity is built once and cached. Its vertices are the points minus dd_origin, and
        ' its triangles come from the index triples. When both lists are non-empty, normals are
        ' made consistent and flipped if the signed volume is negative. An exception there is
        ' logged and leaves the entity as built.
        If _devMesh Is Nothing Then

            _devMesh = New devDept.Eyeshot.Entities.Mesh

            _devMesh.NormalAveragingMode = devDept.Geometry.Entities.GMesh.normalAveragingType.AveragedByAngle

            Dim dd_points As New List(Of Point3D)
            For i As Integer = 0 To _points.Length - 1
                Dim p = _points(i) - dd_origin
                dd_points.Add(New Point3D(p.toDoubles()))

            Next

            Dim dd_triangles = New List(Of SmoothTriangle)
            For Each triple In _triangleIndices
                dd_triangles.Add(New SmoothTriangle(triple.p1, triple.p2, triple.p3))
            Next
            _devMesh.Vertices = dd_points.ToArray()
            _devMesh.Triangles = dd_triangles.ToArray()

            _devMesh.ColorMethod = colorMethodType.byEntity
            _devMesh.Color = _color


            ' Pi/3 radians is a 60 degree smoothing angle.
            _devMesh.SmoothingAngle = Math.PI / 3
            _devMesh.EntityData = Me
            If _devMesh.Vertices.Count > 0 AndAlso _devMesh.Triangles.Count > 0 Then
                Try
                    _devMesh.FixNormals()
                    Dim volProps = New devDept.Geometry.VolumeProperties(_devMesh.Vertices, _devMesh.Triangles)
                    If volProps.Volume < 0 Then
                        _devMesh.FlipNormal()
                    End If
                Catch ex As Exception
                    log.Error(String.Format("", ex.Message))
                End Try
            End If
        End If
        Return _devMesh


    End Function

    Public Function section(ByVal plane As devDept.Geometry.Plane) As List(Of LinearPath)
        Dim result = New List(Of LinearPath)
        ' The tolerance 0.001 is much finer than the 0.1 used by GetSectionMeshes. Each curve is
        ' cast to LinearPath, so a curve of any other type throws InvalidCastException.
        Dim curves = getDevDeptEntity.Section(plane, 0.001)
        For Each curve In curves
            Dim lp = CType(curve, LinearPath)
            lp.Color = Me._color
            lp.ColorMethod = colorMethodType.byEntity
            ' _devMesh is set at this point because getDevDeptEntity ran above.
            lp.LayerName = _devMesh.LayerName
            lp.EntityData = Me
            lp.Selected = _devMesh.Selected
            result.Add(lp)
        Next

        Return result
    End Function

    ''' <summary>
    ''' The base returns a clipped copy or Nothing. Colour and intensity are carried over, while
    ''' visibility, selection and report style start at their defaults.
    ''' </summary>
    Public Function getMeshInFrontOf(ByVal cutPlane As UUBase.Common.Math.Geometry.Plane3) As CADMesh
        Dim clonedMesh = MyBase.getMeshInFrontOf(cutPlane)
        If clonedMesh Is Nothing Then
            Return Nothing
        Else
            Dim toreturn = New CADMesh(clonedMesh, Me._color)
            toreturn._intensity = Me._intensity
            Return toreturn
        End If
    End Function

    Public Shared Function createConcaveSuface(ByVal points As ICollection(Of UUBase.Common.Math.Geometry.Point3), ByVal color As Drawing.Color) As CADMesh
        ' Nothing or fewer than three points yields Nothing.
        If (points IsNot Nothing) AndAlso (points.Count >= 3) Then
            Dim mesh As UUBase.Common.Math.Geometry.Mesh = UUBase.Common.Math.Geometry.Mesh.createConcaveSuface(points)
            Return New CADMesh(mesh, color)


        End If
        Return Nothing

    End Function
    Public Overloads Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' The order must match the stream constructor: base data, the integer, the A, R, G and B
        ' bytes, a flag, then an optional style. Flush is used instead of disposing the writer, so
        ' the caller's stream stays open.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim writer = New BinaryWriter(outputStream)
        writer.Write(CLASS_CONSTANT)
        writer.Write(_color.A)
        writer.Write(_color.R)
        writer.Write(_color.G)
        writer.Write(_color.B)
        writer.Write(_reportStyle IsNot Nothing)
        If _reportStyle IsNot Nothing Then
            _reportStyle.Write(outputStream, saveAsReleaseVersion)
        End If
        writer.Flush()
    End Sub

    ''' <summary>
    ''' this event fires when a property in the CADmesh instance is modified
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' this function is used to fire the PropertyChanged event
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Function transform(ByVal transformation As Double(,)) As CADMesh
        Dim transformed_mesh = MyBase.transform(transformation)
        ' Only the colour is carried to the result. If this mesh has a cached entity, the result
        ' gets a clone transformed by the same matrix instead of one rebuilt from its points.
        Dim result = New CADMesh(transformed_mesh, Me.Color)
        Dim devDeptTransformation = New devDept.Geometry.Transformation(transformation)
        If _devMesh IsNot Nothing Then
            result._devMesh = CType(_devMesh.Clone, devDept.Eyeshot.Entities.Mesh)
            result._devMesh.TransformBy(devDeptTransformation)
        End If
        Return result
    End Function

    Public Overloads Function translate(ByVal translation As UUBase.Common.Math.Geometry.Vector3) As CADMesh
        Dim translated_mesh = MyBase.translate(translation)

        ' Works like transform: only the colour is copied, and an existing cached entity is cloned
        ' and moved by the same vector.
        Dim result = New CADMesh(translated_mesh, Me.Color)
        Dim dd_translation = New devDept.Geometry.Vector3D(translation.x, translation.y, translation.z)
        If _devMesh IsNot Nothing Then
            result._devMesh = CType(_devMesh.Clone, devDept.Eyeshot.Entities.Mesh)
            result._devMesh.Translate(dd_translation)

        End If
        Return result
    End Function

    Public Sub disposeDevDeptEntity(ByVal viewport As CADViewportWithOverlay) Implements ILocalCADEntity.disposeDevDeptEntity
        ' Only the cached entity is dropped; the block, block reference and viewport stay. Until
        ' getDevDeptEntity runs again, UpdateVisual does nothing.
        _devMesh = Nothing
    End Sub

    ''' <summary>
    ''' Builds a local frame at the first path point whose x axis is the first segment's direction
    ''' crossed with Up. It moves the path into that frame, sweeps a fixed profile along it with
    ''' tolerance 0.1, and transforms the black result back. A vertical first segment gives a zero
    ''' cross product; only the other overload handles that case.
    ''' </summary>
    Public Shared Function Extrude(ByVal path As PiecewiseLinearPath3) As CADMesh
        ' create the plane for the shape of the section.
        Dim orientationVector As Vector3 = (path.points(1) - path.points(0)).norm().crossProduct(Vector3.Up)
        Dim my_LCS As New CoordinatePlane3(path.points(0), orientationVector, Vector3.Up)

        path = path.transform(my_LCS.getXZTransform())

        Dim shape As List(Of devDept.Geometry.Point3D) = DevDeptHelpers.Point3ListToPoint3DList(path.points)
        Dim my_linearPath = New LinearPath(shape)

        ' section shape: a half circle of radius 3 closed by a rectangle
        shape = New List(Of devDept.Geometry.Point3D)
        For angle As Double = 0 To Math.PI Step Math.PI / 10
            shape.Add(New devDept.Geometry.Point3D(3 * Math.Cos(angle), 0.0, 3 * Math.Sin(angle)))
        Next
        shape.Add(New devDept.Geometry.Point3D(-3.0, 0.0, -3.0))
        shape.Add(New devDept.Geometry.Point3D(3.0, 0.0, -3.0))
        shape.Add(New devDept.Geometry.Point3D(3.0, 0.0, 0.0))

        Dim polyline As New LinearPath(shape)

        Dim region As New devDept.Eyeshot.Entities.Region(polyline)

        Dim dd_solid = region.SweepAsMesh(my_linearPath, 0.1, devDept.Geometry.Entities.sweepMethodType.Cornered, devDept.Geometry.Entities.GMesh.natureType.Plain)

        Dim extrudedMesh = New CADMesh(dd_solid, Drawing.Color.Black).transform(my_LCS.getInverseXZTransform())
        Return extrudedMesh

    End Function
    ''' <summary>
    ''' A path or shape that is Nothing yields Nothing, a NaN coordinate throws, and the path needs
    ''' at least two points. The shape goes through the same frame transform as the path, so it must
    ''' be given in the same world coordinates, as ExtrudeCircle does.
    ''' </summary>
    Public Shared Function Extrude(ByVal path As PiecewiseLinearPath3, ByVal shape As PiecewiseLinearPath3) As CADMesh
        ' create the plane for the shape of the section.

        If path Is Nothing Then Return Nothing
        If shape Is Nothing Then Return Nothing

        For Each point As Point3 In path.points
            If Double.IsNaN(point.x) Then Throw New Exception("???A NaN Just showed up.")
            If Double.IsNaN(point.y) Then Throw New Exception("???A NaN Just showed up.")
            If Double.IsNaN(point.z) Then Throw New Exception("???A NaN Just showed up.")
        Next

        Dim AlongVector As Vector3 = (path.points(1) - path.points(0)).norm

        Dim OrientationVector As Vector3 = AlongVector.crossProduct(Vector3.Up)
        Dim OrientedSpace As CoordinatePlane3 = New CoordinatePlane3(path.points(0), OrientationVector, Vector3.Up)


        ' When the first segment is parallel to Up, the cross product is zero, so East is used as
        ' the second axis instead.
        If OrientationVector = Vector3.Zero Then

            OrientationVector = AlongVector.crossProduct(Vector3.East)
            OrientedSpace = New CoordinatePlane3(path.points(0), OrientationVector, Vector3.East)
        End If

        path = path.transform(OrientedSpace.getXZTransform())

        Dim my_path As List(Of devDept.Geometry.Point3D) = DevDeptHelpers.Point3ListToPoint3DList(path.points)
        Dim my_linearPath = New LinearPath(my_path)

        shape = shape.transform(OrientedSpace.getXZTransform())
        Dim new_shape As List(Of devDept.Geometry.Point3D) = DevDeptHelpers.Point3ListToPoint3DList(shape.points)

        Dim line = New LinearPath(new_shape)

        Dim region As New devDept.Eyeshot.Entities.Region(line)

        Dim dd_solid = region.SweepAsMesh(my_linearPath, 0.1, devDept.Geometry.Entities.sweepMethodType.Cornered, devDept.Geometry.Entities.GMesh.natureType.Plain)

        Dim extrudedMesh = New CADMesh(dd_solid, Drawing.Color.Black).transform(OrientedSpace.getInverseXZTransform)
        Return extrudedMesh


    End Function

    ''' <summary>
    ''' A radius that is NaN or below 0.01 yields Nothing. The circle lies in the plane
    ''' perpendicular to the first segment, set 0.00001 back from its start, and is sampled every
    ''' 0.01 of length. A radius of 1, for example, gives roughly 628 profile points. The result is
    ''' a CADMesh returned as the base type.
    ''' </summary>
    Public Shared Function ExtrudeCircle(ByVal path As PiecewiseLinearPath3, ByVal radius As Double) As UUBase.Common.Math.Geometry.Mesh
        If path Is Nothing Then Return Nothing

        If Double.IsNaN(radius) OrElse radius < 0.01 Then Return Nothing
        ' make sure that the tangent is valid at the start 
        Dim tangentAsPoint As Point3D
        Dim tangent As devDept.Geometry.Vector3D
        Dim segment = path.GetSegments().ElementAtOrDefault(0)
        ' Two equal leading points would give no direction for the circle's plane.
        If segment.Point = segment.SecondPoint Then Throw New Exception("invalid path for ExtrudeCircle: First 2 points are equal")
        tangentAsPoint = New Point3D(segment.Point.x, segment.Point.y, segment.Point.z)
        tangent = New devDept.Geometry.Vector3D(segment.Direction.x, segment.Direction.y, segment.Direction.z)
        Dim tangentAsPlane As New devDept.Geometry.Plane(tangentAsPoint - 0.00001 * tangent, tangent)
        Dim planeTangentPerp = New Plane3(segment.Point - 0.00001 * segment.Direction, segment.Direction)


        Dim circle As New devDept.Eyeshot.Entities.Circle(tangentAsPlane, radius)
        Dim circlePointPts As Point3D() = circle.GetPointsByLength(0.01)

        Dim points As New List(Of Point3)
        For Each circlePointPt In circlePointPts

            points.Add(planeTangentPerp.project(New Point3(circlePointPt.X, circlePointPt.Y, circlePointPt.Z)))


        Next
        Dim shapePath = New PiecewiseLinearPath3(points)
        Return Extrude(path, shapePath)

    End Function

    Private Function generateDevDeptMesh() As devDept.Eyeshot.Entities.Mesh
        ' Returns a clone, so edits made by callers do not touch the cached entity before it is
        ' replaced.
        Return CType(getDevDeptEntity.Clone, devDept.Eyeshot.Entities.Mesh)

    End Function
    Private Sub GetUpdatedFromDevDeptMesh(devMesh As devDept.Eyeshot.Entities.Mesh)
        ' Clearing the cache forces a rebuild from the new points. Vertices are copied without
        ' adding dd_origin back, which gives consistent coordinates while dd_origin is the origin
        ' that Initialize sets.
        _devMesh = Nothing
        Dim upp_points As New List(Of Point3)
        Dim upp_triangles As New List(Of TrianglePointIndexSet)
        For Each v In devMesh.Vertices
            upp_points.Add(New Point3(v.ToArray))
        Next
        For Each tri In devMesh.Triangles
            upp_triangles.Add(New TrianglePointIndexSet(tri.V1, tri.V2, tri.V3))
        Next
        _points = upp_points.ToArray
        _triangleIndices = upp_triangles.ToArray

        ' The bounding box and the cached volume both depend on the points, so both are refreshed
        ' here.
        _boundingBox = _points.boundingBox()

        _volume = Double.NaN


    End Sub
    ''' <summary>
    ''' Applies the same fix-then-flip-if-negative-volume steps as getDevDeptEntity, but writes the
    ''' result back into the stored geometry.
    ''' </summary>
    Public Sub OrientNormalsOutwards()
        Dim dev_mesh As devDept.Eyeshot.Entities.Mesh = generateDevDeptMesh()

        dev_mesh.FixNormals()
        Dim volProps = New devDept.Geometry.VolumeProperties(dev_mesh.Vertices, dev_mesh.Triangles)
        If volProps.Volume < 0 Then
            dev_mesh.FlipNormal()
        End If
        GetUpdatedFromDevDeptMesh(dev_mesh)
    End Sub

    Public Sub Weld()

        Dim dev_mesh As devDept.Eyeshot.Entities.Mesh = generateDevDeptMesh()
        ' Welding merges coincident vertices, and the result then replaces the stored points and
        ' triangles.
        dev_mesh.Weld()

        GetUpdatedFromDevDeptMesh(dev_mesh)
    End Sub


    Public Sub Weld(max_gap As Double)

        Dim dev_mesh As devDept.Eyeshot.Entities.Mesh = generateDevDeptMesh()
        dev_mesh.Weld(max_gap)

        GetUpdatedFromDevDeptMesh(dev_mesh)

    End Sub
    Public Overrides Sub closeBoundaries()
        ' The cache is cleared before the base changes the points, so later calls rebuild from the
        ' closed geometry.
        _devMesh = Nothing
        MyBase.closeBoundaries()

    End Sub

    Public Sub FlipOutward()
        Dim dev_mesh As devDept.Eyeshot.Entities.Mesh = generateDevDeptMesh()
        dev_mesh.FlipOutward()

        GetUpdatedFromDevDeptMesh(dev_mesh)

    End Sub
    ''' <summary>
    ''' For example, 1200 triangles and 602 vertices before welding and 1200 and 600 after give 0
    ''' removed triangles and 2 removed vertices. The normal steps then match OrientNormalsOutwards,
    ''' and the result is copied back into this mesh.
    ''' </summary>
    Public Function Clean() As CleaningResults

        Dim trianglesBefore As Integer = 0
        Dim trianglesAfter As Integer = 0
        Dim verticesBefore As Integer = 0
        Dim verticesAfter As Integer = 0
        Dim normalMadeConsistent As Integer
        Dim flipNormals As Boolean = False

        Dim mesh As devDept.Eyeshot.Entities.Mesh = generateDevDeptMesh()

        Dim closed = mesh.IsClosed()

        trianglesBefore = mesh.Triangles.Count()
        verticesBefore = mesh.Vertices.Count()

        mesh.Weld()
        trianglesAfter = mesh.Triangles.Count()
        verticesAfter = mesh.Vertices.Count()

        normalMadeConsistent = mesh.FixNormals()

        Dim volProps = New devDept.Geometry.VolumeProperties(mesh.Vertices, mesh.Triangles)
        If volProps.Volume < 0 Then
            mesh.FlipNormal()
            flipNormals = True
        End If

        GetUpdatedFromDevDeptMesh(mesh)

        Return New CleaningResults(trianglesBefore - trianglesAfter, verticesBefore - verticesAfter, normalMadeConsistent, flipNormals)

    End Function

    Public Overrides Function Clone() As UUBase.Common.Math.Geometry.Mesh
        ' The properties are applied in order, so when Selected is True its setter sets brightness
        ' to Bright after the copied brightness. Reading ReportStyle creates a default if none
        ' exists, so the clone always gets a style.
        Return New CADMesh(MyBase.Clone(), Color) With {.Visible = Me.Visible, .brightness = Me.brightness, .ReportStyle = Me.ReportStyle.Clone, .Selected = Selected}
    End Function

End Class

End Namespace
