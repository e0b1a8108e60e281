Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF
    ''' <summary>
    ''' Represents a DXF Block section that can contain entities and metadata.
    ''' </summary>
    ''' <remarks>
    ''' The DXFBLOCK class is used to store reusable drawing elements in DXF files.
    ''' All elements inside a block definition (such as lines, polylines, circles, etc.)
    ''' are grouped and placed inside a BLOCK ... ENDBLK section of the DXF file.
    ''' This class acts as a container for grouping entities related to a specific block definition.
    ''' </remarks>
    <LicenseProvider(GetType(Core.ProductLicenseProvider))>
    Public Class DXFBLOCK
        Inherits DXFObject

        ''' <summary>
        ''' In DXF the Y and Z group codes of a point are its X code plus 10 and plus 20. For
        ''' example, the base point uses codes 10, 20 and 30.
        ''' </summary>
        Public Const X_ORIGIN As Integer = 10
        Public Const Y_ORIGIN As Integer = 20
        Public Const Z_ORIGIN As Integer = 30

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        ''' <summary>
        ''' Gets or sets the collection of <see cref="UU_IO.DXF.DXFLayer"/> entities.
        ''' </summary>
        ''' <remarks>
        ''' This collection is used to store all <see cref="UU_IO.DXF.DXFLayer"/> entities in the DXF document.
        ''' </remarks>
        Public Property Layers As List(Of DXFLayer)

        ''' <summary>
        ''' Gets or sets the geometric entities contained within the block.
        ''' </summary>
        ''' <remarks>
        ''' This collection stores all geometric entities defined in the block.
        ''' Entities are typically added during parsing of the DXF content within a block section.
        ''' The type of entities may include <see cref="Line"/>, <see cref="Polyline"/>, or other drawable elements
        ''' depending on the structure of the block.
        ''' </remarks>
        Public Property Entities As List(Of DXFEntity)
''' <summary>
        ''' Gets or sets the collection of unclassified keywords encountered during parsing.
        ''' </summary>
        ''' <remarks>
        ''' This collection is intended to store keywords that were recognized in the DXF structure
        ''' but do not yet have a dedicated mapping or processing implementation.
        ''' It can be used for debugging, diagnostics, or deferred processing.
        ''' </remarks>
        Public Property UnClassifiedKeyWords As HashSet(Of String)

        ''' <summary>
        ''' Gets or sets the collection of polylines contained within the DXF block.
        ''' </summary>
        ''' <remarks>
        ''' This collection stores all polylines defined in the block.
        ''' </remarks>
        Public Property Polylines As List(Of Polyline)
        ''' <summary>
        ''' Gets or sets the list of <see cref="Line"/> segments.
        ''' </summary>
        ''' <remarks>
        ''' This collection stores all line segments. Each item of type <see cref="Line"/> represents a basic straight segment.
        ''' </remarks>
        Public Property Lines As List(Of Line)

        ''' <summary>
        ''' Gets or sets the collection of 3D mesh shapes contained within the block.
        ''' </summary>
        ''' <remarks>
        ''' This collection stores all 3D mesh geometries defined in the block.
        ''' Meshes are typically parsed from the DXF file under <c>POLYLINE</c> or <c>MESH</c> section tags.
        ''' Each entry in the list represents a distinct mesh object and may contain multiple faces.
        ''' </remarks>
        Public Property Meshes As List(Of Mesh)

        ''' <summary>
        ''' Gets or sets the collection of 3D face entities contained within the block.
        ''' </summary>
        ''' <remarks>
        ''' This collection holds all <see cref="ThreeDFace"/> surface elements created from triangles or quadrilaterals.
        ''' Faces are typically defined using four points, where the fourth point may be used to represent triangles as well.
        ''' This structure is commonly used for rendering 3D surfaces and visual modeling.
        ''' </remarks>
        Public Property Faces As List(Of ThreeDFace)

        ''' <summary>
        ''' Gets or sets the collection of point entities defined in the block.
        ''' </summary>
        ''' <remarks>
        ''' This collection contains individual spatial points parsed from the block content.
        ''' Points are usually represented using the <see cref="Point3D"/> structure and may be part
        ''' of the block outline or a list of reference points for other geometry.
        ''' </remarks>
        Public Property Points As List(Of Point3D)

        ''' <summary>
        ''' Reads the block that starts at the reader's current token, with its entities as
        ''' geometry in the converter's base units, up to the group code 0 after its ENDBLK.
        ''' </summary>
        Public Sub New(ByVal reader As DXFTokenReader, ByVal unitConverter As UnitConverter)
            MyBase.New(reader)
            Dim basePoint As Point3D = PointAt(X_ORIGIN, Nothing)
            If basePoint IsNot Nothing Then
                Me.X = basePoint.X
                Me.Y = basePoint.Y
                Me.Z = basePoint.Z
            End If
            Me.Layers = New List(Of DXFLayer)
            Me.Entities = New List(Of DXFEntity)
            Me.UnClassifiedKeyWords = New HashSet(Of String)
            Me.Polylines = New List(Of Polyline)
            Me.Lines = New List(Of Line)
            Me.Meshes = New List(Of Mesh)
            Me.Faces = New List(Of ThreeDFace)
            Me.Points = New List(Of Point3D)
            Do Until IsBlockEnd(reader.CurrentToken)
                If reader.CurrentToken Is Nothing Then
                    Throw New Exceptions.DXFEndOfFileException(String.Format("The file ended inside block {0}.", Me.Name))
                ElseIf DXFEntity.IsEntityStart(reader.CurrentToken) Then
                    Dim entity As DXFEntity = DXFEntity.CreateEntity(reader)
                    Me.Entities.Add(entity)
                    DXFSection.AddGeometry(entity.GetGeometry(unitConverter), Me.Polylines, Me.Lines, Me.Meshes, Me.Faces, Me.Points)
                Else
                    Me.UnClassifiedKeyWords.Add(reader.CurrentToken.Value)
                    SkipObject(reader)
                End If
            Loop
            SkipObject(reader)
        End Sub


        ''' <summary>
        ''' Determines wheter the current <see cref="DXFCurrentToken"/> contains the start of a BLOCK section
        ''' </summary>
        ''' <remarks>Since the BLOCK section has no end or start variables or functions to indicate its start/end. So we have to take it that this is how we check
        ''' for the start of a BLOCK Section
        ''' </remarks>
        ''' <param name="token"></param>
        ''' <returns></returns>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Public Shared Function IsBlockStart(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return IsGroupCodeAndValue(DXFTokenReader.DXFGroupCodes.Type_Text, BLOCK_START_NAME, token)
        End Function

        Public Shared Function IsBlockEnd(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return IsGroupCodeAndValue(DXFTokenReader.DXFGroupCodes.Type_Text, BLOCK_END_NAME, token)
        End Function

        ''' <summary>
        ''' A shared constructor runs once per type, before its first use. LicenseManager.Validate
        ''' throws when no valid licence is found. The exception then surfaces as a
        ''' TypeInitializationException, and the type stays unusable for the rest of the application
        ''' domain.
        ''' </summary>
        Shared Sub New()
            LicenseManager.Validate(GetType(DXFBLOCK))
        End Sub
    End Class

End Namespace

Namespace UU_IO.DXF.Entities

    ''' <summary>
    ''' The base entity class.
    ''' </summary>
    <LicenseProvider(GetType(Core.ProductLicenseProvider))>
    Public MustInherit Class DXFEntity
        Inherits DXFObject


        ''' <summary>
        ''' This is the AutoCAD layer that the entity resides on.
        ''' </summary>
        Public Property Layer As String

        Protected Sub New()
        End Sub

        ''' <summary>
        ''' Reads the entity that starts at the reader's current token, up to the next group code 0.
        ''' </summary>
        Protected Sub New(ByVal reader As DXFTokenReader)
            MyBase.New(reader)
            Me.Layer = ValueOf(LAYER_GROUP_CODE)
        End Sub

        ''' <summary>
        ''' Converts all points to the proper base units.
        ''' </summary>
        ''' <param name="points">The points.</param>
        ''' <param name="unitConverter">The unit converter.</param>
        ''' <returns>Returns the converted points.</returns>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Public Shared Function ConvertPointsToProperUnits(ByVal points As List(Of Point3D), unitConverter As UnitConverter) As List(Of Point3D)
            ' A null or empty input returns Nothing rather than an empty list, so callers must
            ' test for Nothing before enumerating.
            If points Is Nothing OrElse points.Count = 0 Then
                Return Nothing

            ElseIf unitConverter Is Nothing Then
                ' Without a converter the caller's own list instance comes back unconverted, so
                ' changing the result also changes the input.
                Return points

            Else

                ' The result keeps the input order and has one entry per input point.
                Dim arr As New List(Of Point3D)

                For Each p As Point3D In points
                    arr.Add(ConvertPointToProperUnit(p, unitConverter))
                Next

                Return arr

            End If

        End Function

        ''' <summary>
        ''' Converts a point to the proper base unit.
        ''' </summary>
        ''' <param name="point">The source point.</param>
        ''' <param name="unitConverter">The unit converter.</param>
        ''' <returns>Returns the converted point.</returns>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Public Shared Function ConvertPointToProperUnit(point As Point3D, unitConverter As UnitConverter) As Point3D

            ' Debug.Assert only fires in Debug builds. In Release a null point silently returns
            ' Nothing.
            If point Is Nothing Then
                Debug.Assert(point IsNot Nothing)
                Return Nothing

            ElseIf unitConverter Is Nothing Then
                ' In Release this hands back the original instance without conversion, so the
                ' result may still be in source units.
                Debug.Assert(unitConverter IsNot Nothing)
                Return point

            Else

                ' Each axis is converted separately through ConvertToBase. A new point is returned
                ' and the source point is not modified.
                Return New Point3D(unitConverter.ConvertToBase(point.X), unitConverter.ConvertToBase(point.Y), unitConverter.ConvertToBase(point.Z), "")

            End If

        End Function

        ''' <summary>
        ''' Gets the geometric entity for the specific DXF entity.
        ''' </summary>
        ''' <param name="unitConverter">The unit converter.</param>
        ''' <returns>Returns the geometric entity.</returns>
        Public MustOverride Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity

        ''' <summary>
        ''' This must list the same tests as CreateEntity. If a type is added to only one of them,
        ''' its tokens are either never treated as an entity start or are accepted and then produce
        ''' Nothing.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Public Shared Function IsEntityStart(token As DXFTokenReader.DXFCurrentToken) As Boolean
            If DXFPolyline.IsPolylineStart(token) OrElse DXFLine.IsLineStart(token) OrElse DXF3DFace.Is3DFaceStart(token) OrElse DXFMesh.IsMeshStart(token) OrElse DXFPoint.IsPoint(token) OrElse DXFLWPolyline.IsLWPolyline(token) Then

                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' The first matching test wins, so the order of these checks decides the type when a token
        ''' could satisfy more than one. An unrecognised token yields Nothing, so callers must check
        ''' the result before using it.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Public Shared Function CreateEntity(dxf_token_reader As DXFTokenReader) As DXFEntity

            If DXFPolyline.IsPolylineStart(dxf_token_reader.CurrentToken) Then
                Return New DXFPolyline(dxf_token_reader)
            ElseIf DXFLine.IsLineStart(dxf_token_reader.CurrentToken) Then
                Return New DXFLine(dxf_token_reader)
            ElseIf DXF3DFace.Is3DFaceStart(dxf_token_reader.CurrentToken) Then
                Return New DXF3DFace(dxf_token_reader)
            ElseIf DXFMesh.IsMeshStart(dxf_token_reader.CurrentToken) Then
                Return New DXFMesh(dxf_token_reader)
            ElseIf DXFPoint.IsPoint(dxf_token_reader.CurrentToken) Then
                Return New DXFPoint(dxf_token_reader)
            ElseIf DXFLWPolyline.IsLWPolyline(dxf_token_reader.CurrentToken) Then
                Return New DXFLWPolyline(dxf_token_reader)

            Else
                Return Nothing
            End If

        End Function

        Shared Sub New()
            LicenseManager.Validate(GetType(DXFEntity))
        End Sub

    End Class


    <LicenseProvider(GetType(Core.ProductLicenseProvider))>
    Public Class DXF3DFace
        Inherits DXFEntity

        ''' <summary>
        ''' This is compared with the value of the entity-type group code, and it must match
        ''' exactly.
        ''' </summary>
        Public Const THREEDFACE_START_NAME As String = "3DFACE"

        Public POINT1_COORDINATES() As Double
        Public POINT2_COORDINATES() As Double
        Public POINT3_COORDINATES() As Double
        Public POINT4_COORDINATES() As Double

        Public Property Point1 As Point3D
        Public Property Point2 As Point3D
        Public Property Point3 As Point3D
        Public Property Point4 As Point3D

        ''' <summary>
        ''' A triangle repeats its third corner as the fourth; it is read with Point4 Nothing.
        ''' </summary>
        Public Sub New(ByVal reader As DXFTokenReader)
            MyBase.New(reader)
            Me.Point1 = PointAt(10, Layer)
            Me.Point2 = PointAt(11, Layer)
            Me.Point3 = PointAt(12, Layer)
            Me.Point4 = PointAt(13, Layer)
            If Me.Point4 = Me.Point3 Then Me.Point4 = Nothing
            Me.POINT1_COORDINATES = ToCoordinates(Me.Point1)
            Me.POINT2_COORDINATES = ToCoordinates(Me.Point2)
            Me.POINT3_COORDINATES = ToCoordinates(Me.Point3)
            Me.POINT4_COORDINATES = ToCoordinates(Me.Point4)
        End Sub

        Private Shared Function ToCoordinates(ByVal point As Point3D) As Double()
            If point Is Nothing Then Return Nothing
            Return New Double() {point.X, point.Y, point.Z}
        End Function


        Public ReadOnly Property IsTriangle As Boolean
            Get
                Return (Point4 IsNot Nothing)
            End Get
        End Property

        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity

            Dim p1 As Point3D = Point1
            Dim p2 As Point3D
            Dim p3 As Point3D
            Dim p4 As Point3D

            p2 = Point2
            p3 = Point3

            p4 = Point4

            ' With no converter, all four points reach ThreeDFace as the same instances held by
            ' this entity, still in file units.
            If unitConverter IsNot Nothing Then
                p1 = DXFEntity.ConvertPointToProperUnit(p1, unitConverter)
                p2 = DXFEntity.ConvertPointToProperUnit(p2, unitConverter)
                p3 = DXFEntity.ConvertPointToProperUnit(p3, unitConverter)
                ' The fourth point is optional and may be Nothing. Skipping it here avoids the
                ' debug assertion in ConvertPointToProperUnit, and the null is passed on
                ' unchanged.
                If p4 IsNot Nothing Then
                    p4 = DXFEntity.ConvertPointToProperUnit(p4, unitConverter)
                End If
            End If

            ' The layer name is passed by value as read. It is not checked against the block's
            ' Layers collection.
            Return New ThreeDFace(p1, p2, p3, p4, Layer)

        End Function

        ''' <summary>
        ''' Indicates if the given token is the start of a 3DFace. It checks that the token contains the GroupCode 0 and the value 3DFACE
        ''' that is all.
        ''' </summary>
        ''' <param name="token"></param>
        ''' <returns></returns>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Public Shared Function Is3DFaceStart(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
            ' Only the group-code type and the value are checked. No further tokens are read, so
            ' the reader stays on the current token.
            Return IsGroupCodeAndValue(DXFTokenReader.DXFGroupCodes.Type_Text, THREEDFACE_START_NAME, token)
        End Function

        Shared Sub New()
            LicenseManager.Validate(GetType(DXF3DFace))
        End Sub
    End Class

End Namespace
