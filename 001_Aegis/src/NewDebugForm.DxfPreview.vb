' Backs the debug form's DXF tools. Two buttons show previews: one passes the active ring set to
' PreviewDXFFile, and the other opens a user-picked file in a separate DatamineForm child. A third
' button reads a user-picked DXF file and writes its structure as dot-indented text into a debug
' output control. The two file pickers share one dialog filter built from the DXF and mesh
' extensions, and the block-file picker remembers its last folder in the global string map. A
' converter turns a DXF mesh into the application's triangle mesh by splitting polygon faces into
' triangles. Throughout, Select Case 0 with a single Case 0 acts as a block that Exit Select can
' leave early.
Option Explicit On
Option Strict On
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.UI.Controls
Imports calmeZo.Aegis
Imports UU_CAD.Entities
Imports UU_CAD.SQL

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements ComponentModel.INotifyPropertyChanged

#Region "Dxf Preview"

    ''' <summary>
    ''' Replaces whatever the preview panel holds with a preview built from the active project's
    ''' active scenario's ring set.
    ''' </summary>
    Private Sub bi1_preview_dxf_file_Click(sender As Object, e As EventArgs)
        Select Case 0
            Case 0
                qtz(CType(sender, ButtonItem))

                ' The panel is emptied first so the new preview does not stack on top of an
                ' earlier one.
                Me.panel_preview.Controls.Clear()
                PreviewDXFFile(_global.ActiveProject.ActiveScenario.ActiveRingSet, True)
        End Select
    End Sub

    ''' <summary>
    ''' Opens a picked drawing or mesh file in its own DatamineForm child rather than in the preview
    ''' panel.
    ''' </summary>
    Private Sub bi1_show_preview_with_block_Click(sender As Object, e As EventArgs)

        Select Case 0
            Case 0
                qtz(CType(sender, ButtonItem))
                ' The panel is cleared before the dialog runs, so even a cancelled pick leaves it
                ' empty.
                Me.panel_preview.Controls.Clear()
                Dim dxfFileName As String = SelectDXFFile()
                ' A Nothing or empty result is treated as a cancelled dialog.
                If Not String.IsNullOrEmpty(dxfFileName) Then
                    HideAndShowNewChild(New DatamineForm(Me._global, dxfFileName))
                End If
        End Select
    End Sub

    ' The DXF tools' dialog texts, filter (formatted with a second mesh extension) and the
    ' string-map key of the folder the block file was last picked from.
    Private Const KEY_CHOOSE_FILE_TO_PREVIEW As String = "Choose a file to preview"
    Private Const KEY_CHOOSE_BLOCK_DATA As String = "Choose the block data file"
    Private Const KEY_DXF_FILES_FILTER As String = "Drawing files (*.dxf;*{0})|*.dxf;*{0}"
    Private Const KEY_USER_MASTER_DEFINE_BLOCK_DXF_FOLDER As String = "UserMasterDefineBlockDxfFolder"

    ''' <summary>
    ''' Returns the path the user picked, or whatever the prompt returns on cancel. The caller
    ''' treats Nothing and an empty string alike as a cancel. The filter string puts the mesh
    ''' extension into both {0} slots, so the shown description and the match pattern list the same
    ''' two extensions.
    ''' </summary>
    Private Function SelectDXFFile() As String
        Return Common.UserPrompts.OpenFileDialogPrompt(Me,
                                                KEY_CHOOSE_FILE_TO_PREVIEW,
                                                String.Format(KEY_DXF_FILES_FILTER,
                                                              ProjectConstants.Mesh_DatamineFileExtension))
    End Function

    ''' <summary>
    ''' Picks the block data file and opens the dialog in the folder the last pick came from. It
    ''' returns String.Empty when the user cancels.
    ''' </summary>
    Private Function SelectDXF_Block_File() As String

        Dim dxfFileName As String
        Dim initialDirectory As String

        ' My Documents is the fallback whenever no usable remembered folder exists.
        initialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).ToString()
        ' Both checks are needed: the key is absent until a first successful pick, and a stored
        ' folder may since have been moved or deleted.
        If _global.StringMap.ContainsKey(KEY_USER_MASTER_DEFINE_BLOCK_DXF_FOLDER) AndAlso
                            Directory.Exists(_global.StringMap(KEY_USER_MASTER_DEFINE_BLOCK_DXF_FOLDER)) Then

            initialDirectory = _global.StringMap(KEY_USER_MASTER_DEFINE_BLOCK_DXF_FOLDER)
        End If

        dxfFileName = Common.UserPrompts.OpenFileDialogPrompt(Me, KEY_CHOOSE_BLOCK_DATA,
                                                       String.Format(KEY_DXF_FILES_FILTER,
                                                                     ProjectConstants.Mesh_DatamineFileExtension), initialDirectory)
        ' On cancel the remembered folder is left as it was.
        If String.IsNullOrEmpty(dxfFileName) Then Return String.Empty
        ' Only the directory part is stored, and that is what seeds the next call's initial
        ' folder.
        _global.StringMap(KEY_USER_MASTER_DEFINE_BLOCK_DXF_FOLDER) = Path.GetDirectoryName(dxfFileName)
        Return dxfFileName

    End Function

    ''' <summary>
    ''' Builds an application mesh with the same points and every DXF face turned into triangles. A
    ''' Nothing input gives Nothing back.
    ''' </summary>
    Private Function ConvertToMesh(ByVal dxfMesh As UU_IO.DXF.Geometry.Mesh) As UUBase.Common.Math.Geometry.Mesh

        Select Case 0
            Case 0
                ' Exit Select skips the Return below, so only a Nothing mesh returns early.
                If Not dxfMesh Is Nothing Then Exit Select
                Return Nothing

        End Select

        '==================================================================================================================

        Dim ps As New List(Of UUBase.Common.Math.Geometry.Point3)
        ' Points are copied in their original order, so the face indices below still refer to the
        ' same points in the new list.
        For Each p As UU_IO.DXF.Geometry.Point3D In dxfMesh.Points
            ps.Add(p.ToPoint3)
        Next

        Dim fs As New List(Of UUBase.Common.Math.Geometry.TrianglePointIndexSet)
        For Each f As UU_IO.DXF.Geometry.MeshFace In dxfMesh.Faces
            Dim G_Index1, G_Index2, G_Index4 As Integer
            Select Case 0
                Case 0
                    ' Faces with fewer than three indices cannot form a triangle and are dropped
                    ' without any triangle being added.
                    If f.FaceIndexList.Count < 3 Then Exit Select
                    If f.FaceIndexList.Count = 3 Then
                        fs.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(1), f.FaceIndexList(2)))
                        Exit Select
                    End If
                    ' A quad is split along its 0–2 diagonal. For indices (a,b,c,d) this gives
                    ' triangles (a,b,c) and (a,c,d).
                    If f.FaceIndexList.Count = 4 Then
                        fs.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(1), f.FaceIndexList(2)))
                        fs.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(2), f.FaceIndexList(3)))
                        Exit Select
                    End If
                    ' Faces with five or more indices are fanned from the first index. Each
                    ' triangle pairs the first index with the previous and the current index. For
                    ' (a,b,c,d,e) the loop adds (a,b,c), (a,c,d) and (a,d,e).
                    G_Index1 = f.FaceIndexList(0)
                    G_Index2 = f.FaceIndexList(1)
                    Dim Last_i As Integer = f.FaceIndexList.Count - 1
                    For G_Index4 = 2 To Last_i
                        fs.Add(New UUBase.Common.Math.Geometry.TrianglePointIndexSet(G_Index1, G_Index2, f.FaceIndexList(G_Index4)))
                        ' The current index becomes the previous one, so consecutive triangles
                        ' share an edge with the first vertex.
                        G_Index2 = f.FaceIndexList(G_Index4)
                    Next
            End Select
        Next

        ' The new mesh is built from the converted point list and triangle list.
        Return New UUBase.Common.Math.Geometry.Mesh(ps, fs)

    End Function 'Use DXF mesh to generate UU mesh

    ''' <summary>
    ''' Reads a user-picked DXF file and dumps its sections, tables, layers, blocks, entities and
    ''' unclassified keywords as an indented text report. The report goes into a fresh output
    ''' control in the preview panel.
    ''' </summary>
    Private Sub bi2_debug_output_dxf_Click(sender As Object, e As EventArgs)
        Dim BasicDebugOutputControl As BasicDebugOutputControl

        Select Case 0
            Case 0
                qtz(CType(sender, ButtonItem))

                panel_preview.Controls.Clear()
                ' The output control is placed before the file is chosen, so a cancelled or
                ' missing file leaves an empty control in the panel.
                BasicDebugOutputControl = New BasicDebugOutputControl()
                panel_preview.Controls.Add(BasicDebugOutputControl)

                Dim dxfFileName As String = SelectDXF_Block_File()
                If String.IsNullOrEmpty(dxfFileName) Then Exit Select
                ' The existence check guards against a path that no longer points to a file by the
                ' time it is read.
                If Not File.Exists(dxfFileName) Then Exit Select

                Dim FileData As New UU_IO.DXF.DXFDocument()

                FileData.Read(dxfFileName)

                ' New String(DecimalLabel, n) produces n dots, which serve as the indent. 15 marks
                ' items under a section, 25 marks entity details, 30 marks polyface vertices,
                ' faces and layers, and 40 marks unclassified keywords.
                Dim DecimalLabel As Char = "."c

                Dim sb As New System.Text.StringBuilder
                ' The report opens with the section count, then each section's name and its
                ' content count.
                sb.AppendFormat("Sections : {0}", FileData.Sections.Count).AppendLine()
                For Each EachSection As KeyValuePair(Of String, UU_IO.DXF.DXFSection) In FileData.Sections
                    sb.AppendFormat("  Section : {0} , KeyWords : {1}", EachSection.Value.Name, EachSection.Value.Contents.Count).AppendLine()

                    '==============================================================================
                    ' Tables (Layer , Block, Object, ...etc)
                    '==============================================================================
                    Select Case 0
                        Case 0
                            ' Sections without tables skip this block; both Nothing and an empty
                            ' collection count as none.
                            If EachSection.Value.Tables Is Nothing OrElse EachSection.Value.Tables.Count <= 0 Then Exit Select

                            For Each EachTable As KeyValuePair(Of String, UU_IO.DXF.DXFTable) In EachSection.Value.Tables
                                sb.AppendFormat("{0}Table : {1} , KeyWords : {2}", New String(DecimalLabel, 15), EachTable.Value.Name, EachTable.Value.Contents.Count).AppendLine()

                                Select Case 0
                                    Case 0
                                        ' Layers appear under their table at the deeper 30-dot
                                        ' indent, using the same "Table" label format.
                                        If EachTable.Value.Layers Is Nothing OrElse EachTable.Value.Layers.Count <= 0 Then Exit Select
                                        For Each EachLayer As UU_IO.DXF.DXFLayer In EachTable.Value.Layers
                                            sb.AppendFormat("{0}Table : {1} , KeyWords : {2}", New String(DecimalLabel, 30), EachLayer.Name, EachLayer.Contents.Count).AppendLine()
                                        Next
                                End Select
                            Next
                    End Select

                    '==============================================================================
                    ' Blocks
                    '==============================================================================
                    Select Case 0
                        Case 0
                            If EachSection.Value.Blocks Is Nothing OrElse EachSection.Value.Blocks.Count <= 0 Then Exit Select
                            ' Blocks are listed by their dictionary key rather than by a name
                            ' property.
                            For Each EachBlock As KeyValuePair(Of String, UU_IO.DXF.DXFBLOCK) In EachSection.Value.Blocks
                                sb.AppendFormat("{0}Table : {1} , KeyWords : {2}", New String(DecimalLabel, 15), EachBlock.Key, EachBlock.Value.Contents.Count).AppendLine()
                            Next
                    End Select

                    '==============================================================================
                    ' Entities 
                    '============================================================================== 
                    Select Case 0
                        Case 0
                            If EachSection.Value.Entities Is Nothing OrElse EachSection.Value.Entities.Count <= 0 Then Exit Select 'If Count of entity is Zero

                            ' Each entity is tested by TryCast in a fixed order: polyline, line,
                            ' 3D face, mesh, then lightweight polyline. Only the first type that
                            ' matches is reported in detail. Anything else gets a one-line name
                            ' and content count.
                            For Each EachDXFEntity As UU_IO.DXF.Entities.DXFEntity In EachSection.Value.Entities
                                Dim Pl As UU_IO.DXF.Entities.DXFPolyline = TryCast(EachDXFEntity, UU_IO.DXF.Entities.DXFPolyline)
                                If Not Pl Is Nothing Then
                                    sb.AppendFormat("{0}Polyline : {1} , Layer : {2}, CoordCount : {3}", New String(DecimalLabel, 15), Pl.Name, Pl.Layer, Pl.Vertices.Count)
                                    sb.AppendLine()
                                    sb.AppendFormat("{0}Subclass : {1}", New String(DecimalLabel, 25), Pl.Subclass)
                                    sb.AppendLine()
                                    sb.AppendFormat("{0}IsClosed : {1}", New String(DecimalLabel, 25), Pl.IsClosed.ToString)
                                    sb.AppendLine()
                                    sb.AppendFormat("{0}IsThreeD : {1}", New String(DecimalLabel, 25), Pl.IsThreeD.ToString)
                                    sb.AppendLine()
                                    sb.AppendFormat("{0}IsPolygonMesh : {1}", New String(DecimalLabel, 25), Pl.IsPolygonMesh.ToString)
                                    sb.AppendLine()
                                    sb.AppendFormat("{0}IsPolygonMeshClosed : {1}", New String(DecimalLabel, 25), Pl.IsPolygonMeshClosed.ToString)
                                    sb.AppendLine()
                                    sb.AppendFormat("{0}IsPolyFaceMesh : {1}", New String(DecimalLabel, 25), Pl.IsPolyFaceMesh.ToString)
                                    sb.AppendLine()

                                    ' Polyface meshes list their vertex coordinates and then their
                                    ' faces. Other polylines list only their vertices, at the
                                    ' shallower 25-dot indent.
                                    If Pl.IsPolyFaceMesh = True Then
                                        sb.AppendFormat("{0}Vertices : {1}", New String(DecimalLabel, 25), Pl.Vertices.Count)
                                        sb.AppendLine()
                                        For Each ThisVertices As UU_IO.DXF.Entities.DXFVertex In Pl.Vertices
                                            sb.AppendFormat("{0}Vertx(X,Y,Z) : {1} , {2} , {3}", New String(DecimalLabel, 30), ThisVertices.X, ThisVertices.Y, ThisVertices.Z)
                                            sb.AppendLine()
                                        Next
                                        sb.AppendFormat("{0}Faces(F1,F2,F3,F4) : {1}", New String(DecimalLabel, 25), Pl.Faces.Count)
                                        sb.AppendLine()
                                        ' Faces are held as vertex records, and each record prints
                                        ' its four face vertex references.
                                        For Each ThisFace As UU_IO.DXF.Entities.DXFVertex In Pl.Faces
                                            sb.AppendFormat("{0}Faces : {1} , {2} , {3} , {4}", New String(DecimalLabel, 30), ThisFace.FaceVertex1, ThisFace.FaceVertex2, ThisFace.FaceVertex3, ThisFace.FaceVertex4)
                                            sb.AppendLine()
                                        Next
                                    Else
                                        For Each ThisVertices As UU_IO.DXF.Entities.DXFVertex In Pl.Vertices
                                            sb.AppendFormat("{0}Vertx(X,Y,Z) : {1} , {2} , {3}", New String(DecimalLabel, 25), ThisVertices.X, ThisVertices.Y, ThisVertices.Z)
                                            sb.AppendLine()
                                        Next
                                    End If

                                Else
                                    Dim L As UU_IO.DXF.Entities.DXFLine = TryCast(EachDXFEntity, UU_IO.DXF.Entities.DXFLine)
                                    If Not L Is Nothing Then
                                        sb.AppendFormat("{0}Line : {1} , Layer : {2}", New String(DecimalLabel, 15), L.Name, L.Layer)
                                        sb.AppendLine()
                                        sb.AppendFormat("{0}StartPoint : {1}, {2}, {3}", New String(DecimalLabel, 25), L.StartPoint.X, L.StartPoint.Y, L.StartPoint.Z)
                                        sb.AppendLine()
                                        sb.AppendFormat("{0}EndPoint   : {1}, {2}, {3}", New String(DecimalLabel, 25), L.EndPoint.X, L.EndPoint.Y, L.EndPoint.Z)
                                        sb.AppendLine()
                                    Else
                                        Dim _3DFace As UU_IO.DXF.Entities.DXF3DFace = TryCast(EachDXFEntity, UU_IO.DXF.Entities.DXF3DFace)
                                        If Not _3DFace Is Nothing Then
                                            sb.AppendFormat("{0}Line : {1} , Layer : {2}", New String(DecimalLabel, 15), _3DFace.Name, _3DFace.Layer)
                                            sb.AppendLine()
                                            sb.AppendFormat("{0}Point1  : {1}, {2}, {3}", New String(DecimalLabel, 25), _3DFace.Point1.X, _3DFace.Point1.Y, _3DFace.Point1.Z)
                                            sb.AppendLine()
                                            sb.AppendFormat("{0}Point2  : {1}, {2}, {3}", New String(DecimalLabel, 25), _3DFace.Point2.X, _3DFace.Point2.Y, _3DFace.Point2.Z)
                                            sb.AppendLine()
                                            sb.AppendFormat("{0}Point3  : {1}, {2}, {3}", New String(DecimalLabel, 25), _3DFace.Point3.X, _3DFace.Point3.Y, _3DFace.Point3.Z)
                                            sb.AppendLine()
                                            ' A fourth corner is written only when the face is not
                                            ' a triangle and a Point4 object exists, so
                                            ' three-sided faces print three points.
                                            If _3DFace.IsTriangle = False AndAlso Not _3DFace.Point4 Is Nothing Then
                                                sb.AppendFormat("{0}Point4  : {1}, {2}, {3}", New String(DecimalLabel, 25), _3DFace.Point4.X, _3DFace.Point4.Y, _3DFace.Point4.Z)
                                                sb.AppendLine()
                                            End If
                                        Else
                                            Dim DxfMesh As UU_IO.DXF.Entities.DXFMesh = TryCast(EachDXFEntity, UU_IO.DXF.Entities.DXFMesh)
                                            If Not DxfMesh Is Nothing Then
                                                ' Only counts are reported for a mesh entity, not
                                                ' its coordinates.
                                                sb.AppendFormat("{0}Line : {1} , Layer : {2}", New String(DecimalLabel, 15), DxfMesh.Name, DxfMesh.Layer)
                                                sb.AppendLine()
                                                sb.AppendFormat("{0}Vertices : {1}", New String(DecimalLabel, 25), DxfMesh.Vertices.Count)
                                                sb.AppendLine()
                                                sb.AppendFormat("{0}Faces : {1}", New String(DecimalLabel, 25), DxfMesh.Faces.Count)
                                                sb.AppendLine()
                                                sb.AppendFormat("{0}Edges : {1}", New String(DecimalLabel, 25), DxfMesh.Edges.Count)
                                                sb.AppendLine()

                                            Else
                                                Dim DxfLWPoly As UU_IO.DXF.Entities.DXFLWPolyline = TryCast(EachDXFEntity, UU_IO.DXF.Entities.DXFLWPolyline)
                                                If Not DxfLWPoly Is Nothing Then
                                                    sb.AppendFormat("{0}Polyline : {1} , Layer : {2}, CoordCount : {3}", New String(DecimalLabel, 15), DxfLWPoly.Name, DxfLWPoly.Layer, DxfLWPoly.Vertices.Count)
                                                    sb.AppendLine()
                                                    sb.AppendFormat("{0}Subclass : {1}", New String(DecimalLabel, 25), DxfLWPoly.Subclass)
                                                    sb.AppendLine()
                                                    sb.AppendFormat("{0}IsClosed : {1}", New String(DecimalLabel, 25), DxfLWPoly.IsClosed.ToString)
                                                    sb.AppendLine()

                                                    For Each ThisVertices As UU_IO.DXF.Entities.DXFVertex In DxfLWPoly.Vertices
                                                        sb.AppendFormat("{0}Vertx(X,Y,Z) : {1} , {2} , {3}", New String(DecimalLabel, 25), ThisVertices.X, ThisVertices.Y, ThisVertices.Z)
                                                        sb.AppendLine()
                                                    Next
                                                Else
                                                    ' This fallback covers every entity type not matched
                                                    ' above.
                                                    sb.AppendFormat("{0}Table : {1} , KeyWords : {2}", New String(DecimalLabel, 15), EachDXFEntity.Name, EachDXFEntity.Contents.Count).AppendLine()

                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            Next
                    End Select

                    '==============================================================================
                    ' Unclassified Keywords
                    '==============================================================================
                    Select Case 0
                        Case 0
                            If EachSection.Value.UnClassifiedKeyWords Is Nothing OrElse EachSection.Value.UnClassifiedKeyWords.Count <= 0 Then Exit Select
                            ' A dashed separator and a blank line set unclassified keywords apart
                            ' from the structured parts of the section.
                            sb.AppendLine("--------------------------------------------------------------------------------------------------")
                            sb.AppendLine()
                            For Each EachKeyWord As String In EachSection.Value.UnClassifiedKeyWords
                                sb.AppendFormat("{0}{1}", New String(DecimalLabel, 40), EachKeyWord).AppendLine()
                            Next
                    End Select
                Next

                ' The finished report replaces the control's whole text in one assignment.
                BasicDebugOutputControl.RichTextBox1.Text = sb.ToString

        End Select

    End Sub

#End Region 'Dxf Preview

End Class
