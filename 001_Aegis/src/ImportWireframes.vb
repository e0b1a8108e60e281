' Collects wireframe mesh files into a bindable list for a later import step: the user adds single
' files, whole folders or dropped files, edits each entry's name, units and colour in a grid, and
' removes selected entries. Every way of adding a file (the file button, the folder button, drag
' and drop, and the constructor that takes a list) goes through AddFileByFileName. That method
' picks an importer type from the file extension and skips entries the list already contains.
' Chosen folders are written back into the shared global settings so the next dialog opens there,
' and the proceed button hands this same list to the progress form.
#Region "Imports"
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports DevComponents.DotNetBar
Imports CalteNor.Common.VisualAid
Imports DevComponents.DotNetBar.Metro
Imports Stroma.Grid
Imports UUBase.Common.Math.Units.Length
Imports System.Xml.Serialization
Imports UU_CAD
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Helpers
Imports Aegis.Common

#End Region

Partial Public Class ImportWireframes
    Inherits ChildFormSuperClass

#Region "Internal Variables"

    ''' <summary>
    ''' The grid's data source: grid edits change these importer objects in place, and this same
    ''' instance is passed on when the user proceeds.
    ''' </summary>
    Private wireframeImporterList As BindingList(Of WireframeFileImporter)

    ''' <summary>
    ''' Length unit given to the Datamine and DXF importers when they are created; it is set once,
    ''' in the constructor, from the active project.
    ''' </summary>
    Private _unit As Unit

    ''' <summary>
    ''' Used only when building SingleFileImporter instances.
    ''' </summary>
    Private _cadViewport As CADViewportControl

    ''' <summary>
    ''' StringMap key that remembers the folder browser's last folder; it is separate from the file
    ''' dialog's key, so each dialog remembers its own place.
    ''' </summary>
    Private Const _folderFindDescriptionKey = "ImportWireframesForm - Folder Path"

    Private Const _filefindDescriptionKey = "ImportWireframesForm - File Selection Path"

#End Region

#Region "Initialize Form - Constructor and Form Load"

    ''' <summary>
    ''' The import list, empty; the files are read in the project's length unit (each file's unit
    ''' may be changed in the list).
    ''' </summary>
    Sub New(ByVal globalSettings As GlobalSettings, cadViewport As UU_CAD.CADViewportControl)
        InitializeComponent()
        _global = globalSettings
        _cadViewport = cadViewport
        ' With no active project this falls back to meters; for example, an active project whose
        ' Metric is False gives feet.
        _unit = If(globalSettings.ActiveProject Is Nothing OrElse globalSettings.ActiveProject.Metric, Unit.Meters, Unit.Feet)
        wireframeImporterList = New BindingList(Of WireframeFileImporter)
        ' NameOf ties each column to a WireframeFileImporter property, so renaming that property
        ' updates the binding instead of silently breaking it.
        wireframesGrid.AddBindingColumn(My.Resources.UI_Strings.str_File_Name, NameOf(WireframeFileImporter.FileName), False, True)
        wireframesGrid.AddBindingColumn(My.Resources.UI_Strings.str_Name, NameOf(WireframeFileImporter.Name), True)
        ' The units column offers only meters and feet, shown as "m" and "ft", and writes the
        ' chosen Unit value into FileUnits.
        wireframesGrid.AddSelectionColumn(My.Resources.UI_Strings.str_Units, NameOf(WireframeFileImporter.FileUnits),
                                          {Tuple.Create(Of String, Object)("m", Unit.Meters), Tuple.Create(Of String, Object)("ft", Unit.Feet)})
        wireframesGrid.AddColorColumn(My.Resources.UI_Strings.str_Color, NameOf(WireframeFileImporter.Color), True)
        ' Bound after all columns exist; later adds and removes on the BindingList refresh the
        ' grid through its change notifications.
        wireframesGrid.DataSource = wireframeImporterList
        SetUpButtonTooptips()
        AllowDrop = True
        ' The drag handlers are attached here rather than with Handles, and only take effect
        ' because AllowDrop was set first.
        AddHandler DragEnter, AddressOf Form_DragEnter
        AddHandler DragDrop, AddressOf Form_DragDrop
        AddHandler HelpButtonClicked, AddressOf ImportWireframes_HelpRequested
    End Sub

    ''' <summary>
    ''' constructor for the Form that also adds the given wireframe files to the import list
    ''' </summary>
    ''' <param name="globalSettings"></param>
    ''' <remarks></remarks>
    Sub New(ByVal globalSettings As GlobalSettings, cadViewport As UU_CAD.CADViewportControl, files_to_import As List(Of String))
        ' Runs the full setup first, so the list and grid exist before any file is added.
        Me.New(globalSettings, cadViewport)
        ' A null or empty list leaves the dialog empty; missing files or unknown extensions are
        ' dropped by AddFileByFileName without a message.
        If files_to_import IsNot Nothing AndAlso files_to_import.Count > 0 Then
            For Each wireframe_file In files_to_import
                AddFileByFileName(wireframe_file)
            Next
        End If
    End Sub

#End Region

#Region "Form Event Handlers"

    ''' <summary>
    ''' Sets the hints for the various buttons
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetUpButtonTooptips()

        SuperTooltip1.SetSuperTooltip(Me.AddFileButton, New SuperTooltipInfo(My.Resources.UI_Strings.str_Add_File, String.Empty, My.Resources.UI_Strings.str_Select_supported_mesh_file_to_be_added, Nothing, Nothing, eTooltipColor.Default))

        SuperTooltip1.SetSuperTooltip(Me.AddFolderButton, New SuperTooltipInfo(My.Resources.UI_Strings.str_Add_Folder, String.Empty, My.Resources.UI_Strings.str_Add_all_the_supported_wireframe_files, Nothing, Nothing, eTooltipColor.Default))

        SuperTooltip1.SetSuperTooltip(Me.RemoveFileButton, New SuperTooltipInfo(My.Resources.UI_Strings.str_Remove_Files, String.Empty, My.Resources.UI_Strings.str_Remove_the_selected_files_from_the, Nothing, Nothing, eTooltipColor.Default))

    End Sub

#End Region
#Region "Form Event Handlers"

    Private Sub AddFolderButton_Click(sender As Object, e As EventArgs) Handles AddFolderButton.Click
        Dim folder_path As String
        Dim default_folder As String
        ' Fallback order is the remembered folder, then the global WireframeFolder, then My
        ' Documents, each used only if it exists on disk.
        default_folder = DictionaryHelpers.RetrieveValueFromDictionary(Of String)(_global.StringMap, _folderFindDescriptionKey, String.Empty)
        If Not Directory.Exists(default_folder) Then
            If Directory.Exists(_global.WireframeFolder) Then
                default_folder = _global.WireframeFolder
            Else
                default_folder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
        End If
        folder_path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_that_contians_the, default_folder)
        ' A cancelled browse gives no path, so nothing is added and neither setting is
        ' overwritten.
        If Not String.IsNullOrEmpty(folder_path) Then
            AddWireframesInFolder(folder_path)
            _global.StringMap(_folderFindDescriptionKey) = folder_path
            _global.WireframeFolder = folder_path
        End If
    End Sub

    Private Sub AddFileButton_Click(sender As Object, e As EventArgs) Handles AddFileButton.Click
        Dim selected_file_array() As String
        Dim default_folder As String
        default_folder = DictionaryHelpers.RetrieveValueFromDictionary(Of String)(_global.StringMap, _filefindDescriptionKey, String.Empty)
        selected_file_array = UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Import_Entities, ProjectConstants.Mesh_ValidMeshImportExtensionsFileDialogString, default_folder, True)
        ' Lets the form repaint after the dialog closes, before the files are processed.
        System.Windows.Forms.Application.DoEvents()
        If selected_file_array Is Nothing OrElse selected_file_array.Length = 0 Then
            Exit Sub
        End If
        For file_index = 0 To selected_file_array.Length - 1
            Dim filename As String = selected_file_array(file_index)
            AddFileByFileName(filename)
        Next
        ' Only the directory of the first selected file is remembered for the next file dialog.
        _global.StringMap(_filefindDescriptionKey) = System.IO.Path.GetDirectoryName(selected_file_array(0))
    End Sub

    ''' <summary>
    ''' adds the absolute path of the file to the list of wireframe files to be added to the project
    ''' </summary>
    ''' <param name="filename"></param>
    Private Sub AddFileByFileName(filename As String)
        Dim dxf_file_importer As DXFMeshFileImporter
        Dim triangle_file_importer As SingleFileImporter

        ' Paths that do not exist are ignored silently; this also covers folder-scan and
        ' drag-and-drop entries.
        If Not File.Exists(filename) Then
            Exit Sub
        End If
        Dim extension_of_selected_file As String = Path.GetExtension(filename).ToLower()
        If String.Compare(extension_of_selected_file, ProjectConstants.Mesh_DatamineFileExtension, True) = 0 Then
            ' Datamine wireframes come in pairs, a triangle file and a point file whose names
            ' differ by suffix. Whichever half is picked, the partner path is built by swapping
            ' the suffix, and the importer always receives the triangle file first and the point
            ' file second.
            If Regex.IsMatch(filename, ProjectConstants.Mesh_DatamineTriangleFilePattern, RegexOptions.IgnoreCase) Then
                ' Replace runs on the lowercased path, so it matches only lowercase suffix text,
                ' and it replaces every occurrence in the path, not just the one at the end.
                Dim expected_point_file As String = filename.ToLower().Replace(ProjectConstants.Mesh_DatamineTriangleFileSuffix, ProjectConstants.Mesh_DatamineFileSuffix)
                If File.Exists(expected_point_file) Then
                    Dim datamine_file_importer As New DatamineMeshFileImporter(filename.ToLower(), expected_point_file, _unit)
                    ' Contains uses the importer's own equality, so whether a pair is detected as
                    ' a duplicate depends on how DatamineMeshFileImporter compares instances.
                    If Not wireframeImporterList.Contains(datamine_file_importer) Then
                        wireframeImporterList.Add(datamine_file_importer)
                    End If
                Else
                    MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Could_not_find_matching_triangle_File, filename), My.Resources.UI_Strings.str_Missing_Triangle_File)
                End If
                ' The global wireframe folder is updated only in the triangle-file branch, and it
                ' happens even when the point file is missing.
                _global.WireframeFolder = Path.GetDirectoryName(filename)
            ElseIf Regex.IsMatch(filename, ProjectConstants.Mesh_DatamineFileNamePattern, RegexOptions.IgnoreCase) Then
                Dim expected_triangle_file As String = filename.ToLower().Replace(ProjectConstants.Mesh_DatamineFileSuffix, ProjectConstants.Mesh_DatamineTriangleFileSuffix)
                If File.Exists(expected_triangle_file) Then
                    Dim datamine_file_importer As New DatamineMeshFileImporter(expected_triangle_file, filename.ToLower(), _unit)
                    If wireframeImporterList.Contains(datamine_file_importer) Then
                        Exit Sub
                    Else
                        wireframeImporterList.Add(datamine_file_importer)
                    End If
                Else
                    MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Could_not_find_matching_point_File_to, filename), My.Resources.UI_Strings.str_Missing_Point_File)
                End If
            Else
                ' Reached when the extension is the Datamine one but the name matches neither the
                ' triangle pattern nor the point pattern.
                Dim error_description As String = String.Format(My.Resources.UI_Strings.str_The_selected_file_is_not_wireframe, Path.GetFileName(filename))
                MessageBox.Show(Me, error_description, My.Resources.UI_Strings.str_Aegis_Import_Not_Point_or_Triangle)
            End If

        ElseIf (String.Compare(extension_of_selected_file, ProjectConstants.Mesh_DXFFileExtension, True) = 0) Then
            ' Unlike the Datamine paths, the DXF path keeps its original casing.
            dxf_file_importer = New DXFMeshFileImporter(filename, _unit)
            If wireframeImporterList.Contains(dxf_file_importer) Then
                Exit Sub
            Else
                wireframeImporterList.Add(dxf_file_importer)
            End If
        ElseIf {ProjectConstants.Mesh_WaveObjectFileExtension, ProjectConstants.Mesh_STLFileExtension}.Contains(extension_of_selected_file) Then
            ' Built with Unit.Foot and the CAD viewport rather than with the form's _unit.
            triangle_file_importer = New SingleFileImporter(filename, Unit.Foot, _cadViewport)
            If wireframeImporterList.Contains(triangle_file_importer) Then
                Exit Sub
            Else
                wireframeImporterList.Add(triangle_file_importer)
            End If
        End If
    End Sub

    Private Sub AddWireframesInFolder(folderName As String)
        If Not Directory.Exists(folderName) Then
            Exit Sub
        End If
        ' Lists only the folder's top level. Unsupported files are skipped silently, but each
        ' Datamine-extension file matching neither pattern shows its own message box. Both halves
        ' of a Datamine pair are visited, so the pair is added once only if Contains treats the
        ' two importers as equal.
        Dim file_list() As String = Directory.GetFiles(folderName, "*.*")
        For each_file = 0 To file_list.Length - 1
            Dim file_name As String = file_list(each_file)
            AddFileByFileName(file_name)
        Next
    End Sub

    Private Sub RemoveFileButton_Click(sender As Object, e As EventArgs) Handles RemoveFileButton.Click
        If wireframesGrid.SelectedElementsCount = 0 Then
            Exit Sub
        End If
        For Each element_elem In wireframesGrid.SelectedElements
            ' Selected items that are not importers are skipped.
            Dim wireframe As WireframeFileImporter = TryCast(element_elem, WireframeFileImporter)
            If wireframe IsNot Nothing Then
                wireframeImporterList.Remove(wireframe)
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' proceed button click. Hands the list of files over to the import progress screen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        System.Windows.Forms.Application.DoEvents()
        ' Passes the live list, including any grid edits, to the progress form.
        HideAndShowNewChild(New WireframeInputProgress(wireframeImporterList, _global))
    End Sub

    ''' <summary>
    ''' close the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub abortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' handles drag enter events
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_DragEnter(sender As Object, e As DragEventArgs)
        ' Check for the file drop DataFormat
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' The drop is offered as a link if at least one file has a supported extension; the
            ' drop handler filters again file by file, so unsupported files in a mixed drop are
            ' ignored.
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim any_file_is_valid As Boolean = False
            For file_index = 0 To files.Length - 1
                Dim file As String = files(file_index)
                If (ProjectConstants.Mesh_ValidMeshExtensions.Contains(System.IO.Path.GetExtension(file).ToLower())) Then
                    any_file_is_valid = True
                    Exit For
                End If
            Next
            If any_file_is_valid Then
                e.Effect = DragDropEffects.Link
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' drop operation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Form_DragDrop(sender As Object, e As DragEventArgs)
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Exit Sub
        End If
        ' Get the files
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim wireframe_file_list As New List(Of String)
        For file_index = 0 To files.Length - 1
            Dim file As String = files(file_index)
            ' This extension filter comes before AddFileByFileName's own checks, so a file must
            ' pass both to be added.
            If (ProjectConstants.Mesh_ValidMeshExtensions.Contains(System.IO.Path.GetExtension(file).ToLower())) Then
                AddFileByFileName(file)
            End If
        Next
    End Sub

    Private Sub ImportWireframes_HelpRequested(sender As Object, e As CancelEventArgs)
        ' Shows the help topic for this window when the title-bar help button is clicked.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_IMPORT_WIREFRAMES_WINDOW)
    End Sub
#End Region
End Class
