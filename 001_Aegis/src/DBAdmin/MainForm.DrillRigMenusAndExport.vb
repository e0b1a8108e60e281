' Handles the database-admin form's drill-rig menu commands and the export commands for the item
' collections held in RepositoryService. Export, delete and clone act on the rows selected in the
' drill-rig grid. Delete and clone change the repository's drill-rig collection and then refill
' the grid from it, so the grid matches the repository. The export-all handlers ask once for a
' folder, then write every item of one collection there through Export, naming each file with
' ExportFileName. The toolbar export button works on the document in the active dock container,
' and EnableExport sets that button's state for a given document.
Imports Aegis.Common
Imports Aegis.Common.Extensions
Imports UUBase.Common.Classes
Imports UUBase.Common.Core
Imports Aegis.Common.Extensions.Vein
Imports Aegis.Common.Interop
Imports Aegis.ui
Imports Aegis.ui.tool
Imports ProjectTree
Imports UU_CAD
Imports UUBase.Common.Core.Events
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.files
Imports UUBase.Data.Core.Files
Imports UUBase.Common.Extensions
Imports UUBase.Data.Core
Imports UUBase.Data

Namespace DBAdmin
    Partial Public Class MainForm
        Inherits ChildFormSuperClass

        ''' <summary>
        ''' Source of the drill-rig, mine, supplier, explosive, rock, primer and detonator
        ''' collections that the handlers here read, and that delete and clone change.
        ''' </summary>
        Private RepositoryService As CompressedFlatFileRepositoryService

#Region "Events"

#Region "Export"

        ''' <summary>
        ''' Shows one save dialog per selected rig, offering the rig's name as the default file
        ''' name. Cancelling a dialog gives an empty result, which skips only that rig; the loop
        ''' then moves on to the next one.
        ''' </summary>
        Private Sub DrillRigsExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DrillRigsExportToolStripMenuItem.Click
            Dim items = DrillRigsNPGridControl.SelectedElements

            ' The filter text is the resource string with the drill file extension put into its
            ' placeholder. It is built once and shared by all the dialogs in the loop.
            Dim filters = String.Format(My.Resources.UI_Strings.str_Drill_Rig_Data_File, ProjectConstants.DrillFileExtension)
            For Each item As DrillRig In items
                Dim filename = UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Drill_Rig_As, filters, item.Name)
                If Not String.IsNullOrEmpty(filename) Then
                    Export(item, filename)
                End If
            Next
        End Sub

#End Region

#Region "Delete"
        ''' <summary>
        ''' Any open form for a rig is closed before the rig leaves the repository, so no form is
        ''' left showing a removed item.
        ''' </summary>
        Private Sub DrillRigsDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DrillRigsDeleteToolStripMenuItem.Click
            Dim items = DrillRigsNPGridControl.SelectedElements
            For Each rig As DrillRig In items
                CloseItemForm(rig)
                RepositoryService.DrillRigs.Remove(rig)
            Next

            ' The grid is rebuilt from the repository after all removals, rather than row by row,
            ' so it shows exactly what remains.
            Common.EnumerableEx.Grid_Refill(DrillRigsNPGridControl, RepositoryService.DrillRigs)
            DrillRigsNPGridControl.Refresh()
        End Sub

#End Region

#Region "Clone"

        Private Sub CloneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloneToolStripMenuItem.Click
#Region "ATPM"
            ' When the check fails, the handler returns without a message and nothing is cloned.
            If Not IsLicenseAuthorized(ProjectConstants.ModuleIds.AEGIS_DBADMIN) Then Return
#End Region

            Dim selectedDrillRig = DrillRigsNPGridControl.SelectedElements
            For Each rig As DrillRig In selectedDrillRig
                Dim repository = RepositoryService.DrillRigs

                ' The new unique ID is one above the highest in the repository. It is recomputed
                ' on each pass, after the previous clone was added. For example, with IDs 3, 7 and
                ' 5, cloning two rigs gives them 8 and then 9, so the clones never share an ID.
                Dim newDrillRig = CloneWithNewID(rig, repository.Items().Select(Function(c As DrillRig) As Integer
                                                                                     Return c.GetUniqueID()
                                                                                 End Function).Max() + 1)

                ' CloneWithNewID returns Nothing only for a null item, and in that case nothing is
                ' added.
                If newDrillRig IsNot Nothing Then repository.Add(newDrillRig)
            Next

            ' The grid is refilled once, after the loop, so every new clone shows in it.
            Common.EnumerableEx.Grid_Refill(DrillRigsNPGridControl, RepositoryService.DrillRigs)
        End Sub

        ''' <summary>
        ''' True when the licence the program holds allows the module's commands. The database
        ''' commands need a designer licence; without one the program runs read-only.
        ''' </summary>
        Private Function IsLicenseAuthorized(moduleId As ProjectConstants.ModuleIds) As Boolean
            Return _global IsNot Nothing AndAlso Not _global.ReadOnlyMode
        End Function

        ''' <summary>
        ''' Builds the copy through the item's own Clone. The copy's ID is the old ID formatted into
        ''' the str_copy1 resource string, and its unique ID is the id passed in. A Nothing item
        ''' gives Nothing, with no clone attempted.
        ''' </summary>
        Private Function CloneWithNewID(Of T As {ICloneable, ICoreEntity, IUnique, IModifyUnique})(item As T, id As Integer) As T
            If item Is Nothing Then
                Return Nothing
            End If

            ' Make a clone of the object
            Dim copy As T = CType(item.Clone, T)

            ' Modify the ID
            copy.ID = String.Format(My.Resources.UI_Strings.str_copy1, copy.ID)

            ' Change the unique ID
            copy.SetUniqueID(id)

            Return copy
        End Function

#End Region


        ''' <summary>
        ''' The export button is enabled only for a document whose displayed item is IStreamable,
        ''' and it is disabled when there is no document. The help button always takes the same
        ''' state as the export button.
        ''' </summary>
        Private Sub EnableExport(tabbedDocument As ITabbedDocument)
            If tabbedDocument IsNot Nothing Then
                ExportButton.Enabled = TypeOf tabbedDocument.DisplayItem Is IStreamable
            Else
                ExportButton.Enabled = False
            End If
            btn_help.Enabled = ExportButton.Enabled
        End Sub


        ''' <summary>
        ''' Works only when the active dock container carries an ITabbedDocument in its Tag;
        ''' otherwise it returns without doing anything.
        ''' </summary>
        Private Sub ExportButton_Click(sender As Object, e As EventArgs) Handles ExportButton.Click
            Dim btnTool = DotNetBarManager1.ActiveDockContainerItem

            Dim doc As ITabbedDocument

            If btnTool IsNot Nothing AndAlso btnTool.Tag IsNot Nothing AndAlso TypeOf btnTool.Tag Is ITabbedDocument Then
                doc = CType(btnTool.Tag, ITabbedDocument)
            Else
                Return
            End If

            ' Only an ICoreEntity item is passed on to ExportItem. A displayed item of any other
            ' type is not exported.
            If TypeOf (doc.DisplayItem) Is ICoreEntity Then
                Dim streamItem As ICoreEntity = doc.DisplayItem
                ExportItem(streamItem)
            End If

        End Sub

        ''' <summary>
        ''' A cancelled folder dialog gives an empty path, and then nothing is exported or shown.
        ''' Otherwise every mine is written, and a completion message follows the loop.
        ''' </summary>
        Private Sub ExportAllMinesMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllMinesMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the_mines, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As UUBase.Common.Core.Mine In RepositoryService.Mines.Items()
                    ' The file name is the item's name, passed through MakeSafeFilename, plus the
                    ' extension. Two items with the same name map to one path, so the later export
                    ' writes to the file the earlier one wrote.
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.MineFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next

                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If
        End Sub

        ''' <summary>
        ''' Follows the same flow as the mine export, for suppliers with the supplier file
        ''' extension.
        ''' </summary>
        Private Sub ExportAllSuppliersMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllSuppliersMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As Supplier In RepositoryService.Suppliers.Items()
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.SupplierFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If
        End Sub

        ''' <summary>
        ''' Follows the same folder-then-loop flow, with the explosive file extension.
        ''' </summary>
        Private Sub ExportAllExplosivesMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllExplosivesMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the1, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As UUBase.Common.Core.Explosive In RepositoryService.Explosives.Items()
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.ExplosiveFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If

        End Sub


        ''' <summary>
        ''' Follows the same flow for rocks. A cancelled dialog ends the handler before any file is
        ''' written.
        ''' </summary>
        Private Sub ExportAllRocksMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllRocksMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the_rocks, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As Rock In RepositoryService.Rocks.Items()
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.RockFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If

        End Sub


        ''' <summary>
        ''' Follows the same flow for primers, with the primer file extension.
        ''' </summary>
        Private Sub ExportAllPrimersMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllPrimersMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the2, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As UUBase.Common.Core.Primer In RepositoryService.Primers.Items()
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.PrimerFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If
        End Sub


        ''' <summary>
        ''' Follows the same flow for detonators, with the detonator file extension.
        ''' </summary>
        Private Sub ExportAllDetonatorsMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllDetonatorsMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the3, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As UUBase.Common.Core.Detonator In RepositoryService.Detonators.Items()
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.DetonatorFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If
        End Sub

        Private Sub ExportAllDrillRigsMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllDrillRigsMenuItem.Click
            Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_the_folder_to_export_the_drill, String.Empty)
            If Not String.IsNullOrEmpty(path) Then
                For Each item As DrillRig In RepositoryService.DrillRigs.Items()
                    ' Uses the same extension as the single-rig export, so files from either path
                    ' are of one type.
                    Dim filename As String = ExportFileName(item.Name, ProjectConstants.DrillFileExtension)
                    Export(item, IO.Path.Combine(path, filename))
                Next
                System.Windows.Forms.MessageBox.Show(Me, My.Resources.UI_Strings.str_Export_complete, "Aegis")
            End If
        End Sub

        Private Sub ExportAllRotationConventionsMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllRotationConventionsMenuItem.Click
            ' Rotation conventions come from _global, not from the repository, and are written
            ' through ExportAllConverters.
            ExportAllConverters(My.Resources.UI_Strings.str_Select_the_folder_to_export_all, _global.RotationConventions)
        End Sub

        Private Sub ExportAllDumpConventionsMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAllDumpConventionsMenuItem.Click
            ' Dump conventions are also read from _global and share the converter export path with
            ' rotation conventions.
            ExportAllConverters(My.Resources.UI_Strings.str_Select_the_folder_to_export_all_dump, _global.DumpConventions)
        End Sub

        ''' <summary>
        ''' Does nothing, not even prompting for a folder, when the list is Nothing. Files are named
        ''' from each converter's Id rather than a name. No completion message is shown after the
        ''' loop.
        ''' </summary>
        Private Sub ExportAllConverters(title As String, converters As List(Of AngularConverter))
            If converters IsNot Nothing Then
                Dim path = UserPrompts.BrowseFolderDialogPrompt(Me, title, String.Empty)
                If Not String.IsNullOrEmpty(path) Then
                    For Each item In converters
                        Dim filename As String = ExportFileName(item.Id, ProjectConstants.ConverterFileExtension)
                        Export(item, IO.Path.Combine(path, filename))
                    Next

                End If
            End If
        End Sub

        ''' <summary>The file an export-all writes an item to: its name made safe for a file name, plus the extension.</summary>
        Private Shared Function ExportFileName(name As String, extension As String) As String
            ' The extension is appended directly after the cleaned name, with no separator added,
            ' so any dot must already be part of the extension string.
            Return String.Format("{0}{1}", UUBase.Common.files.Paths.MakeSafeFilename(name, CChar(String.Empty)), extension)
        End Function
#End Region
    End Class
End Namespace
