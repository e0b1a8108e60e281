Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Exceptions
Imports UU_IO.DXF.Geometry

Namespace UU_IO.DXF
''' <summary>
''' Holds what one section of a drawing file yields: its tables keyed by table type, its blocks
''' keyed by block name, and the model-space entities sorted into lines, polylines, meshes, faces
''' and points.
''' </summary>
Public Class DXFSection : Inherits DXFObject

#Region "Constants"

    'table names. copied from AutoCAD DXF Reference Ver AutoCAD 2015
    Public Const APPID As String = "APPID"
    Public Const BLOCK_RECORD As String = "BLOCK_RECORD"
    Public Const DIMSTYLE As String = "DIMSTYLE"
    ''' <summary>
    ''' Same text as LAYER_START_NAME in DXFObject, so a layer table and a layer entry carry the
    ''' same keyword.
    ''' </summary>
    Public Const LAYER As String = "LAYER"
    Public Const LTYPE As String = "LTYPE"
    Public Const STYLE As String = "STYLE"
    Public Const UCS As String = "UCS"
    Public Const VIEW As String = "VIEW"
    Public Const VPORT As String = "VPORT"

#End Region

#Region "Properties"

    ''' <summary>
    ''' section contains several tables and the table types are the keys
    ''' </summary>
    ''' <returns>the tables in the section, the items will be stored in the active read order</returns>
    Public Property Tables() As Dictionary(Of String, DXFTable)

    ''' <summary>
    ''' the blocks are in the blocks section
    ''' block names are keys
    ''' </summary>
    ''' <returns>the blocks defined in the drawing used to refer to group of entities and drawn using instance/insert commands</returns>
    Public Property Blocks() As Dictionary(Of String, DXFBLOCK)

    ''' <summary>
    ''' entities in model space. Including blocks and/or insert commands that was fully read by the reader
    ''' </summary>
    ''' <returns>the entities in the model space as defined in the drawing</returns>
    Public Property Entities() As List(Of DXFEntity)

    ''' <summary>
    ''' entties defined as inserts in the model space
    ''' </summary>
    ''' <returns>the inserts in the model space as defined in the drawing</returns>
    Public Property Inserts() As List(Of DXFInsert)

    ''' <summary>
    ''' keywords which are not classified yet (will be added after inspection or classification)
    ''' </summary>
    ''' <returns>unclassified keywords which are not classified yet</returns>
    Public Property UnClassifiedKeyWords() As HashSet(Of String)

    ''' <summary>
    ''' the path list of the entities in the model space which can define polylines
    ''' </summary>
    ''' <returns>the model space polylines</returns>
    Public Property Polylines() As List(Of Polyline)

    ''' <summary>
    ''' lines in the model space
    ''' </summary>
    ''' <returns>the model space lines</returns>
    Public Property Lines() As List(Of Line)

    ''' <summary>
    ''' mesh geometries in the model space
    ''' </summary>
    ''' <returns>the model space polymeshes</returns>
    Public Property Meshes() As List(Of Mesh)

    ''' <summary>
    ''' the path list of the entities in the model space which can define faces
    ''' </summary>
    ''' <returns>the model space faces</returns>
    Public Property Faces() As List(Of ThreeDFace)

    ''' <summary>
    ''' the point lis of the entities in the model space which can define points
    ''' </summary>
    ''' <returns>the model space points</returns>
    Public Property Points() As List(Of Point3D)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Reads the section that starts at the reader's current token, up to its ENDSEC, where the
    ''' reader is left. Entities come out as geometry in the converter's base units.
    ''' </summary>
    Public Sub New(ByVal reader As DXFTokenReader, ByVal unitConverter As UUBase.Common.Math.Units.UnitConverter)
        MyBase.New(reader)
        Me.Tables = New Dictionary(Of String, DXFTable)
        Me.Blocks = New Dictionary(Of String, DXFBLOCK)
        Me.Entities = New List(Of DXFEntity)
        Me.Inserts = New List(Of DXFInsert)
        Me.UnClassifiedKeyWords = New HashSet(Of String)
        Me.Polylines = New List(Of Polyline)
        Me.Lines = New List(Of Line)
        Me.Meshes = New List(Of Mesh)
        Me.Faces = New List(Of ThreeDFace)
        Me.Points = New List(Of Point3D)
        Do Until IsSectionEnd(reader.CurrentToken)
            Dim token As DXFTokenReader.DXFCurrentToken = reader.CurrentToken
            If token Is Nothing Then
                Throw New DXFEndOfFileException(String.Format("The file ended inside section {0}.", Me.Name))
            ElseIf DXFTable.IsTableStart(token) Then
                Dim table As New DXFTable(reader)
                If Not Me.Tables.ContainsKey(table.Name) Then Me.Tables.Add(table.Name, table)
            ElseIf DXFBLOCK.IsBlockStart(token) Then
                Dim block As New DXFBLOCK(reader, unitConverter)
                Me.Blocks(block.Name) = block
            ElseIf DXFInsert.IsInsertStart(token) Then
                Dim insert As New DXFInsert(reader)
                Me.Inserts.Add(insert)
                Me.Entities.Add(insert)
            ElseIf DXFEntity.IsEntityStart(token) Then
                Dim entity As DXFEntity = DXFEntity.CreateEntity(reader)
                Me.Entities.Add(entity)
                AddGeometry(entity.GetGeometry(unitConverter), Me.Polylines, Me.Lines, Me.Meshes, Me.Faces, Me.Points)
            Else
                Me.UnClassifiedKeyWords.Add(token.Value)
                SkipObject(reader)
            End If
        Loop
    End Sub

#End Region

#Region "Shared Members"

    ''' <summary>
    ''' Puts an entity's geometry in the list of its kind; Nothing is left out.
    ''' </summary>
    Friend Shared Sub AddGeometry(ByVal geometry As GeometricEntity, ByVal polylines As List(Of Polyline), ByVal lines As List(Of Line),
                                  ByVal meshes As List(Of Mesh), ByVal faces As List(Of ThreeDFace), ByVal points As List(Of Point3D))
        If TypeOf geometry Is Polyline Then
            polylines.Add(DirectCast(geometry, Polyline))
        ElseIf TypeOf geometry Is Line Then
            lines.Add(DirectCast(geometry, Line))
        ElseIf TypeOf geometry Is Mesh Then
            meshes.Add(DirectCast(geometry, Mesh))
        ElseIf TypeOf geometry Is ThreeDFace Then
            faces.Add(DirectCast(geometry, ThreeDFace))
        ElseIf TypeOf geometry Is Point3D Then
            points.Add(DirectCast(geometry, Point3D))
        End If
    End Sub

    ''' <summary>
    ''' A section opens only on a keyword-group token whose value is exactly SECTION. A null token
    ''' gives False.
    ''' </summary>
    Public Shared Function IsSectionStart(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
        Return IsGroupCodeAndValue(GROUP_CODE.KEY_WORD, SECTION_START_NAME, token)
    End Function

    ''' <summary>
    ''' ENDSEC closes the section under the same keyword-group test. A null token gives False.
    ''' </summary>
    Public Shared Function IsSectionEnd(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
        Return IsGroupCodeAndValue(GROUP_CODE.KEY_WORD, SECTION_END_NAME, token)
    End Function

#End Region

End Class
End Namespace
