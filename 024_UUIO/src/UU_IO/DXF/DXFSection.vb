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

#Region "Shared Members"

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
