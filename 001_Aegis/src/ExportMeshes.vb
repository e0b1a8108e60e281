' Writes a set of meshes to a file the user picks, and chooses the writer from the file's
' extension: a Datamine writer, a DXF document, or, for any other extension, the viewport's own
' exporter. The save dialog opens when the form is shown and again on Browse. A chosen path goes
' into a field that OK reads later, and its folder and the dialog's filter index go into the
' shared global string map so that the next dialog starts from them. Output units follow the
' Metric/Imperial radio buttons. If no path was ever chosen, OK closes the form without writing
' anything.
Imports DevComponents.DotNetBar

Imports calmeZo.Aegis.UI
Imports calmeZo.Utilities.Helpers

Imports Aegis.Common

Imports UU_CAD
Imports UU_IO.DXF

Imports UU_IO.Datamine.Writers

Public Class ExportMeshes
    Inherits ChildFormSuperClass

#Region " Data Members "

    Private _meshes As IEnumerable(Of AegisMesh)
    Private _view_port As CADViewportControl
    ''' <summary>
    ''' Set only when the dialog returns a non-empty name, so cancelling keeps any earlier choice.
    ''' </summary>
    Private _folderPathName As String

    ''' <summary>
    ''' Keys into the global string map that keep the last export folder and filter index between
    ''' openings of this form.
    ''' </summary>
    Private Const c_DefaultExportPath As String = "ExportMeshForm - Default Export Path"
    Private Const c_SaveFilter As String = "ExportMeshForm - SaveFilter"

#End Region

    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal view_port As CADViewportControl, ByVal meshes As IEnumerable(Of AegisMesh))
        MyBase.New(globalSettings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _meshes = meshes
        _view_port = view_port

        ' This only sets the default choice. At export time the radio button decides the units,
        ' not the project flag.
        If _global.ActiveProject.Metric = False Then
            ImperialRadioButton.Checked = True
        End If


    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Asks for the target file straight away, before the user can press OK.
    ''' </summary>
    Private Sub ExportMeshForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        UpdateFilePathTextbox()
    End Sub

    ''' <summary>
    ''' The form closes whether or not a file was written.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ExportMeshes(_meshes)
        Me.Close()
    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub


    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        UpdateFilePathTextbox()
    End Sub

    Private Sub UpdateFilePathTextbox()
        Dim metric As Boolean = _global.ActiveProject.Metric
        Dim measurement_type_string As String
        Dim default_export_path As String

        Dim metric_string As String = My.Resources.UI_Strings.str_Exported_Meshes


        ' Builds the suggested file name from the project's metric flag, not from the radio
        ' button.
        measurement_type_string = GetMeasurementTypeString(metric_string, metric)

        default_export_path = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, c_DefaultExportPath, String.Empty)

        Dim selected_path As String = GetExportFileName(My.Resources.UI_Strings.str_Export_Meshes, measurement_type_string, default_export_path)

        If String.IsNullOrEmpty(selected_path) = False Then
            _folderPathName = selected_path
            FilePathTextbox.Text = _folderPathName
            SuperTooltip1.SetSuperTooltip(FilePathTextbox, New DevComponents.DotNetBar.SuperTooltipInfo(String.Empty, String.Empty, _folderPathName, Nothing, Nothing, eTooltipColor.Gray))
            ' Only the folder is stored, so the next dialog opens there with the suggested name
            ' again.
            _global.StringMap(c_DefaultExportPath) = IO.Path.GetDirectoryName(_folderPathName)
        End If

    End Sub

    Private Sub ExportMeshForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPORT_WIREFRAMES_WINDOW)
    End Sub

#End Region

#Region " Exporting "

    Private Sub ExportMeshes(ByVal meshes As IEnumerable(Of AegisMesh))
        ' Covers OK pressed before any path was chosen.
        If String.IsNullOrEmpty(_folderPathName) Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try

        'get the extension on the mesh
        'and export according to the extension
        If _folderPathName.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then

            ' The Datamine writer is given the chosen path without its extension: it writes the
            ' pair of files that name takes, "...pt.dm" and "...tr.dm".
            Dim mesh_filename As String = IO.Path.Combine(IO.Path.GetDirectoryName(_folderPathName), IO.Path.GetFileNameWithoutExtension(_folderPathName))
            'write the mesh to a wireframe
            Dim mesh_writer As New DatamineMeshWriter(mesh_filename, meshes, (If(MetricRadioButton.Checked, 1.0, UUBase.Common.Math.Units.Length.Convert(1.0, UUBase.Common.Math.Units.Length.Unit.m, UUBase.Common.Math.Units.Length.Unit.ft))))
            ' The scale passed to the writer is 1.0 for metric; for imperial it is the
            ' metres-to-feet factor of about 3.28.
            mesh_writer.write()

        ElseIf _folderPathName.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then

            Dim dxf_meshes As New List(Of UU_IO.DXF.Geometry.Mesh)
            For Each mesh As AegisMesh In meshes
                Dim vertices As New List(Of UU_IO.DXF.Geometry.Point3D)
                For Each point As UUBase.Common.Math.Geometry.Point3 In mesh.points
                    ' Vertices are copied in their original order with an empty label, so the face
                    ' indices below still refer to the right points.
                    vertices.Add(New UU_IO.DXF.Geometry.Point3D(point.x, point.y, point.z, ""))
                Next point

                Dim facets As New List(Of UU_IO.DXF.Geometry.MeshFace)
                ' Each triangle becomes a three-index face, keeping the P1, P2, P3 order.
                For Each face As UUBase.Common.Math.Geometry.TrianglePointIndexSet In mesh.triangleIndices
                    Dim vertex_list As New List(Of Integer)
                    vertex_list.Add(face.P1)
                    vertex_list.Add(face.P2)
                    vertex_list.Add(face.P3)
                    facets.Add(New UU_IO.DXF.Geometry.MeshFace(vertex_list))
                Next face

                Dim dxf_mesh As New UU_IO.DXF.Geometry.Mesh(mesh.Id, vertices, facets)
                Dim color_map As New DXFColorPaletteMap
                ' DXF stores colours as palette indices, so the mesh colour is mapped to the
                ' nearest one.
                dxf_mesh.DXFColorCode = color_map.GetNearestIndex(mesh.Color)

                dxf_meshes.Add(dxf_mesh)

            Next mesh

            ' Metric passes no converter. Imperial passes a metres-to-feet converter, matching the
            ' scaling used for Datamine output.
            Dim dxf_doc As New UU_IO.DXF.DXFDocument(If(MetricRadioButton.Checked, Nothing, New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.m, UUBase.Common.Math.Units.Length.Unit.ft)))
            dxf_doc.Write(_folderPathName, dxf_meshes)

        Else 'whatever the extension - export as a cadmesh

            ' This branch also handles unrecognised extensions; the viewport exporter receives the
            ' full path unchanged.
            Dim cadmeshes As New List(Of UU_CAD.CADMesh)
            For Each mesh As AegisMesh In meshes
                cadmeshes.Add(mesh)
            Next

            _view_port.Export(_folderPathName, cadmeshes)

        End If

        Finally
        ' Restores the cursor even if a writer throws.
        Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function GetExportFileName(ByVal title As String, ByVal filePrefix As String, ByVal defaultPathName As String) As String
        Dim exportFilename As String
        Dim saveFileDialog1 As SaveFileDialog
        saveFileDialog1 = UserPrompts.SaveFileDialogObject(Me, title, ProjectConstants.Mesh_ValidMeshExportExtensionsFileDialogString, filePrefix, defaultPathName)
        ' The map holds the index as a string and falls back to 1. The index is written back in
        ' invariant culture so it reads the same under any locale.
        saveFileDialog1.FilterIndex = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, c_SaveFilter, 1)
        If saveFileDialog1.ShowDialog(Me.Parent) = Windows.Forms.DialogResult.OK Then
            _global.StringMap(c_SaveFilter) = saveFileDialog1.FilterIndex.ToString(System.Globalization.CultureInfo.InvariantCulture())
            exportFilename = saveFileDialog1.FileName
        Else
            ' An empty result tells the caller to leave the current path untouched.
            exportFilename = String.Empty
        End If

        Return exportFilename
    End Function

    Private Function GetMeasurementTypeString(ByVal name As String, ByVal metric As Boolean) As String
        ' Produces "name - unit word", with any characters not allowed in a file name replaced by
        ' underscores.
        Return UUBase.Common.files.Paths.MakeSafeFilename(String.Format("{0} - {1}", name, If(metric, My.Resources.UI_Strings.str_metric1, My.Resources.UI_Strings.str_imperial1)), "_"c)
    End Function

#End Region

End Class
