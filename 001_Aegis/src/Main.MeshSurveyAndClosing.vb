' Runs the main form's ribbon actions for meshes, settings backups, ring-set locking,
' surveyed-hole imports and overlays, and cleans up when the form closes. Merging two meshes and
' closing the holes in one mesh share a single SelectMeshState instance. Each button click clears
' and configures that instance, pushes it onto StateManager and subscribes a StateEnded handler.
' That handler unsubscribes itself, reads the SelectionSet back and replaces the chosen meshes in
' the active project's CADMeshes. Backup names are built from a resource template, an invariant
' timestamp and the application version, and the resulting path feeds ZipSettingsFolder.
Imports DevComponents.DotNetBar
Imports calmeZo
Imports calmeZo.Aegis
Imports calmeZo.Aegis.Base
Imports calmeZo.Api.AegisIntegration
Imports calmeZo.Common
Imports calmeZo.Forms
Imports calmeZo.IO.Aegis
Imports calmeZo.ProjectTree
Imports calmeZo.UI
Imports calmeZo.UI.Controls
Imports calmeZo.Utilities.Geometry.Math
Imports calmeZo.Utilities.Data
Imports calmeZo.Utilities.IO
Imports calmeZo.Utilities.Windows.Forms
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Extensions.Configuration
Imports Microsoft.VisualBasic.FileIO
Imports Lansaren.Data
Imports Lansaren.Services
Imports UU_CAD.Imaging
Imports UU_CAD.WPF
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Geometry.Layout
Imports UUBase.Common.Math.Geometry.RingSets
Imports UUBase.Common.Settings
Imports Mesh = UUBase.Common.Math.Geometry.Mesh
Imports UUBase.Common.Grid
Imports UUBase.Common.files
Imports UUBase.Common
Imports UUBase.Common.System
Imports CalteNor.Visualization
Imports calmeZo.Aegis.UI.UIState
Imports UU_CAD.Utilities
Imports UUBase
Imports Aegis.Common

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

#Region "Mesh vectors"

    ''' <summary>
    ''' A toggle. An unchecked button starts a merge, and a click on the checked button cancels by
    ''' popping the selection state.
    ''' </summary>
    Private Sub MeshMergeButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MeshMergeButton.Click
        If Not MeshMergeButton.Checked Then
            ' The same SelectMeshState instance also serves the close-holes tool, so a selection
            ' that is still current is popped before the instance is reconfigured.
            If StateManager.GetCurrentState() Is SelectMeshState.getInstance() Then
                StateManager.PopState(SelectMeshState.getInstance())
            End If
            MeshMergeButton.Checked = True

            ' Leftover picks from an earlier use of the shared instance are cleared, so the ended
            ' handler sees only meshes chosen in this run.
            SelectMeshState.getInstance.SelectionSet.Clear()
            SelectMeshState.getInstance.Message = String.Format(String.Format(My.Resources.UI_Strings.str_Select_two_wireframes_to_merge_Press, Environment.NewLine), Environment.NewLine)
            ' Two meshes are requested, matching the two that FaceMerge takes in the ended
            ' handler.
            SelectMeshState.getInstance.DesiredNumberOfMeshes = 2
            StateManager.PushState(SelectMeshState.getInstance())
            ' Subscribed after the push, and the handler removes itself on its first call, so each
            ' merge run is handled once.
            AddHandler StateManager.StateEnded, AddressOf StateManager_StateEnded
        Else
            ' Cancel
            StateManager.PopState(SelectMeshState.getInstance())
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the selection state ends, whether confirmed or cancelled. The button and form
    ''' visibility are restored and the handler is detached before the selection is checked.
    ''' </summary>
    Private Sub StateManager_StateEnded(endedState As UIState)
        MeshMergeButton.Checked = False
        Visible = True
        RemoveHandler StateManager.StateEnded, AddressOf StateManager_StateEnded
        Dim selection As List(Of AegisMesh) = SelectMeshState.getInstance.SelectionSet
        Dim combinedMesh As AegisMesh = Nothing
        ' A cancelled or short selection returns here, leaving the project unchanged.
        If selection.Count < 2 Then Return
        ' Lets the UI repaint before a possibly long merge.
        Application.DoEvents()
        ' FaceMerge is tried on the first two selected meshes. A Nothing result sends control to
        ' the combine-and-process branch below.
        Dim newcadmesh As Mesh = Mesh.FaceMerge(selection(0), selection(1))

        ' make sure we didn't get nothing
        If Not newcadmesh Is Nothing Then
            Application.DoEvents()
            ' The merged mesh takes the first selected mesh's colour and the Merged resource
            ' string as its name.
            combinedMesh = New AegisMesh(newcadmesh, selection(0).Color, My.Resources.UI_Strings.str_Merged)

            If combinedMesh Is Nothing Then Return
            ' The merged mesh is added before the source meshes are removed, so the project is
            ' never without the geometry.
            myu.ActiveProject.CADMeshes.Add(combinedMesh)
            For Each m As AegisMesh In selection
                myu.ActiveProject.CADMeshes.Remove(m)
            Next
            Return
        Else
            ' do the old way
            Application.DoEvents()
            ' Fallback path: CombineMeshes joins the whole selection, duplicate points are
            ' dropped, and the wrapped result is passed through Process.
            Dim mergedMesh As Mesh = Nothing
            mergedMesh = Mesh.CombineMeshes(selection)
            mergedMesh = mergedMesh.withDuplicatePointsRemoved()
            combinedMesh = New AegisMesh(mergedMesh, selection(0).Color, My.Resources.UI_Strings.str_Merged)
            combinedMesh = combinedMesh.Process()
        End If

        ' Process can yield Nothing. In that case the sources stay in the project.
        If combinedMesh Is Nothing Then Return
        myu.ActiveProject.CADMeshes.Add(combinedMesh)
        For Each m As AegisMesh In selection
            myu.ActiveProject.CADMeshes.Remove(m)
        Next
    End Sub

    ''' <summary>
    ''' Same toggle pattern as the merge button, but it asks for one mesh and uses its own ended
    ''' handler.
    ''' </summary>
    Private Sub MeshCloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MeshCloseButton.Click
        If Not MeshCloseButton.Checked Then
            ' Start
            If StateManager.GetCurrentState() Is SelectMeshState.getInstance() Then
                StateManager.PopState(SelectMeshState.getInstance())
            End If
            MeshCloseButton.Checked = True
            SelectMeshState.getInstance.SelectionSet.Clear()
            ' The prompt has one newline substitution, unlike the merge prompt.
            SelectMeshState.getInstance.Message = String.Format(My.Resources.UI_Strings.str_Select_wireframe_to_close_any_holes, Environment.NewLine)
            SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
            StateManager.PushState(SelectMeshState.getInstance())
            ' A separate handler, so the merge and close flows never run each other's completion
            ' logic.
            AddHandler StateManager.StateEnded, AddressOf StateManager_StateEnded_ClosedBoundaries
        Else
            ' Cancel
            StateManager.PopState(SelectMeshState.getInstance())
        End If
    End Sub

    ''' <summary>
    ''' Runs once per close-holes run, after detaching itself. Work is done only when exactly one
    ''' mesh was picked, so a cancelled selection changes nothing.
    ''' </summary>
    Private Sub StateManager_StateEnded_ClosedBoundaries(endedState As UIState)
        Dim closedMesh As AegisMesh
        MeshCloseButton.Checked = False
        Visible = True
        RemoveHandler StateManager.StateEnded, AddressOf StateManager_StateEnded_ClosedBoundaries
        Dim selectedMeshes As List(Of AegisMesh) = SelectMeshState.getInstance.SelectionSet
        ' TypeOf ... Is gives False for Nothing, so this test also rules out a null entry in the
        ' selection.
        If selectedMeshes.Count = 1 AndAlso TypeOf selectedMeshes(0) Is AegisMesh Then
            Dim m As AegisMesh = selectedMeshes(0)
            ' Boundaries are closed on a new AegisMesh built from the selected mesh. That new mesh
            ' then takes the selected mesh's place in CADMeshes.
            closedMesh = New AegisMesh(m)
            closedMesh.closeBoundaries()
            myu.ActiveProject.CADMeshes.Remove(m)
            myu.ActiveProject.CADMeshes.Add(closedMesh)
        End If
    End Sub

    ''' <summary>
    ''' Both the mesh ribbon button and the ring-plane split item open the same form for the active
    ''' scenario.
    ''' </summary>
    Private Sub MeshSplitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MeshSplitButton.Click, bi_split_ring_plane.Click
        ShowChildForm(New SplitMeshForm(myu, myu.ActiveProject.ActiveScenario))
    End Sub

#End Region


#Region "Misc methods"

    ''' <summary>Settings backups: a zip archive named after the time it was made.</summary>
    Private Const SettingsBackupFileExtension As String = ".zip"
    ''' <summary>
    ''' The invariant culture and a pattern with no slashes or colons keep the timestamp the same on
    ''' every locale and usable in a file name.
    ''' </summary>
    Private Const FileDateStringFormat As String = "yyyy-MM-dd_HH-mm-ss"
    ''' <summary>
    ''' Plain concatenation, so a name plus ".zip" gives name.zip.
    ''' </summary>
    Private Const ext As String = "{0}{1}"

    ''' <summary>
    ''' The fallback name handed to GenerateNewFileName: the timestamped settings name with the
    ''' given extension appended.
    ''' </summary>
    Private Function Default_backup_file_name(ByVal file_extension As String) As String
        Return String.Format(ext, Settings_File_Name_With_Timestamp(), file_extension)
    End Function

    Private Function Settings_File_Name_With_Timestamp() As String
        ' The resource template receives the timestamp as argument 0 and the application version
        ' as argument 1.
        Return String.Format(My.Resources.UI_Strings.str_Aegis_Settings,
                             DateTime.Now.ToString(FileDateStringFormat, CultureInfo.InvariantCulture),
                             My.Application.Info.Version)
    End Function

    ''' <summary>
    ''' Creates the backup folder first, because Full_backup_file_path returns String.Empty for a
    ''' folder that does not exist.
    ''' </summary>
    Private Function Get_default_backup_file_name() As String
        Dim defaultDirectory = ProjectConstants.SettingsBackupFolderName
        If Not System.IO.Directory.Exists(defaultDirectory) Then
            System.IO.Directory.CreateDirectory(defaultDirectory)
        End If
        Return Full_backup_file_path(defaultDirectory)
    End Function

    ''' <summary>
    ''' Returns String.Empty when the folder is missing. Otherwise the timestamped name goes through
    ''' GenerateNewFileName for that folder and then MakeSafeFilename with '_' before being joined
    ''' to the folder.
    ''' </summary>
    Private Function Full_backup_file_path(ByVal folder As String) As String
        Dim fullFilePath As String = String.Empty
        If Directory.Exists(folder) Then
            Dim defaultFileName As String = Default_backup_file_name(SettingsBackupFileExtension)
            Dim file_name As String = Settings_File_Name_With_Timestamp()
            file_name = UUBase.Common.files.Paths.GenerateNewFileName(folder, file_name, defaultFileName)
            fullFilePath = Path.Combine(folder, Paths.MakeSafeFilename(file_name, "_"c))
        End If
        Return fullFilePath
    End Function

    ''' <summary>
    ''' Builds the same proposed name as Full_backup_file_path, then lets the user confirm or change
    ''' it in a save dialog. The dialog's return value is passed straight back to the caller.
    ''' </summary>
    Private Function GetNewFileNameForZipFile(ByVal defaultDirectory As String) As String
        Dim defaultFileName As String = Default_backup_file_name(SettingsBackupFileExtension)
        Dim proposed_file_name As String = String.Format(My.Resources.UI_Strings.str_Aegis_Settings,
                                                         DateTime.Now.ToString(FileDateStringFormat, CultureInfo.InvariantCulture),
                                                         My.Application.Info.Version)
        proposed_file_name = UUBase.Common.files.Paths.GenerateNewFileName(defaultDirectory, proposed_file_name, defaultFileName)
        proposed_file_name = Paths.MakeSafeFilename(proposed_file_name, "_"c)
        ' The folder is created before the dialog opens in it.
        If Not Directory.Exists(defaultDirectory) Then
            Directory.CreateDirectory(defaultDirectory)
        End If
        Return UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Save_As, My.Resources.UI_Strings.str_Settings_Backup_File_zip_zip, proposed_file_name, defaultDirectory)
    End Function

    ''' <summary>
    ''' A null or empty path, such as the empty result from Full_backup_file_path, makes this a
    ''' no-op.
    ''' </summary>
    Private Sub ZipSettingsFolder(ByVal outputFile As String, ByVal openDirectory As Boolean)
        If Not String.IsNullOrEmpty(outputFile) Then
            Dim strTempPath As String
            ' A fixed staging folder under the system temp path is deleted recursively first, so
            ' each run starts from an empty folder.
            strTempPath = Path.Combine(Path.GetTempPath(), "aeg-settings")
            If Directory.Exists(strTempPath) Then Directory.Delete(strTempPath, True)

            'Zip Settings folder prior to backup up user settings
            Dim zipBackup = New BackupSettings(myu) With {
                .FlatFileRepository = myu.ActiveRepository
            }
            ' The temp folder is the staging area and outputFile is the zip that gets written.
            zipBackup.CreateZipFileOfSettingFiles(strTempPath, outputFile)
            ' Explorer is opened on the output file only when the caller asks for it.
            If openDirectory Then
                Paths.OpenFilePathInExplorer(outputFile)
            End If
        End If
    End Sub

#End Region


#Region "properties and methods related to ringsets"


    ''' <summary>
    ''' One click locks every hole when any is unlocked, and unlocks them all when all are locked.
    ''' The views are refreshed even when there is no active ring set.
    ''' </summary>
    Private Sub LockRingSet_Button_Click(sender As Object, e As EventArgs) Handles LockRingSet_Button.Click
        ' The null-conditional chain yields Nothing if the project, scenario or ring set is
        ' missing, and the toggle is then skipped.
        Dim ringSet As RingSet = myu?.ActiveProject?.ActiveScenario?.ActiveRingSet
        If ringSet IsNot Nothing Then
            ringSet.ManuallyUpdateHoleLocked(Not ringSet.AllHolesAreLocked)
        End If

        If Not CadViewport Is Nothing Then CadViewport.Invalidate()
        If Not StopeLayoutControl_other Is Nothing Then StopeLayoutControl_other.UpdateView()
        If Not HoleLayoutControl Is Nothing Then HoleLayoutControl.UpdateView()
    End Sub

    ''' <summary>
    ''' Without myu the form is treated as read-only, so the button cannot be enabled.
    ''' </summary>
    Sub UpdateLockRibbonButton(ringSet As RingSet)
        Dim userHasDesignOnlyMode As Boolean

        If myu IsNot Nothing Then
            userHasDesignOnlyMode = myu.ReadOnlyMode
        Else
            userHasDesignOnlyMode = True
        End If

        If ringSet IsNot Nothing Then

            ' The caption names the action the next click performs: Lock while any hole is
            ' unlocked, Un-Lock once all are locked.
            LockRingSet_Button.Text = If(Not ringSet.AllHolesAreLocked, My.Resources.UI_Strings.str_Lock, My.Resources.UI_Strings.str_Un_Lock)
            ' Enabled only in writable mode and only when the ring set has holes that can be
            ' unlocked.
            LockRingSet_Button.Enabled = Not userHasDesignOnlyMode AndAlso ringSet.ContainsHolesThatCanBeUnlocked
            LockRingSet_Button.Image = If(userHasDesignOnlyMode, My.Resources.ringset_lock_key_32x32, My.Resources.ringset_lock_32x32)
        End If
        ' Refreshed even when ringSet is Nothing. In that case the text, enabled state and image
        ' keep their previous values.
        ItemContainer15.Refresh()
    End Sub

    Sub UpdateSurveyButtons(ByVal ringSet As RingSet)
        ' AndAlso keeps a Nothing ring set from being dereferenced. Each survey button needs at
        ' least one hole of its kind.
        SurveyedInfo_UndrilledHolesButton.Enabled = Not ringSet Is Nothing AndAlso
            ringSet.UndrilledHoleCount > 0

        SurveyedInfo_ImportedFilesButton.Enabled = Not ringSet Is Nothing AndAlso
            ringSet.SurveyedHoleCount > 0
    End Sub

#End Region


#Region "import related methods"

    Private Sub FromRingsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FromRingsMenuItem.Click
        Dim f = New BuildLines(myu)
        ' A modal dialog owned by the main form, unlike the ShowChildForm calls below.
        f.ShowDialog(Me)
    End Sub

    Private Sub FromPolylineProjectedToMesh_Click(sender As Object, e As EventArgs) Handles FromPolylineProjectedToMeshMenuItem.Click
        ShowChildForm(New Forms.LineToFixedDistanceFromDriftFloorForm(myu, CadViewport))
    End Sub

    Private Sub ImportSurveyedHolesButton_Click(sender As Object, e As EventArgs) Handles ImportSurveyedHolesButton.Click
        ShowChildForm(New SurveyedHoles_FileImportForm2(myu))
    End Sub

    Private Sub ManualImport_Click(sender As Object, e As EventArgs) Handles ManualImport.Click
        ' Reads the active ring set with no null checks, so an active project and scenario must
        ' exist.
        ShowChildForm(New SurveyedHoles_ManualImportForm2(myu, myu.ActiveProject.ActiveScenario.ActiveRingSet))
    End Sub

    Private Sub FileImportMenuItem_Click(sender As Object, e As EventArgs) Handles FileImportMenuItem.Click
        ShowChildForm(New SurveyedHoles_FileImportForm2(myu))
    End Sub

    Private Sub SurveyedInfo_ImportedFilesButton_Click(sender As Object, e As EventArgs) Handles SurveyedInfo_ImportedFilesButton.Click
        Dim form As New SurveyedHoles_PropertiesForm(myu)
        form.ShowDialog(Me)
    End Sub

    Private Sub SurveyedInfo_UndrilledHolesButton_Click(sender As Object, e As EventArgs) Handles SurveyedInfo_UndrilledHolesButton.Click
        Dim form As New UnDrilledHolesForm(myu, myu.ActiveProject.ActiveScenario.ActiveRingSet)
        form.ShowDialog(Me)
    End Sub

    Private Sub ShowPlannedHoleOverlayButton_Click(sender As Object, e As EventArgs) Handles ShowPlannedHoleOverlayButton.Click
        ' Checked already holds the post-click state, and that value is written into the theme
        ' setting.
        myu.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay = ShowPlannedHoleOverlayButton.Checked
    End Sub


    Private Sub PlannedHoleOverlaySettings_Click(sender As Object, e As EventArgs) Handles PlannedHoleOverlaySettings.Click
        ShowChildForm(New HoleOverlayOptions(myu, String.Empty, My.Resources.UI_Strings.str_Planned_Hole_Overlay_Settings))
    End Sub

    Private Sub Main_DocumentActivated(sender As Object, e As EventArgs)
        ' The reverse of the click handler above: the button is synced from the theme when a
        ' document is activated.
        ShowPlannedHoleOverlayButton.Checked = myu.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay
    End Sub


#End Region

    ''' <summary>
    ''' Saving, layout storage and unsubscription happen in this order, all before the form is gone.
    ''' </summary>
    Private Sub Main_FormClosing(sender As Object, e As EventArgs) Handles MyBase.FormClosing
        ' The window's size, state and place, which the next start reads back.
        myu.SizeMap(MAIN_FORM_SIZE_KEY) = Tuple.Create(Size, CInt(WindowState), Location)
        SaveDefaultDockManagerLayout()
        RemoveEventHandlers()
    End Sub


    ''' <summary>
    ''' Detaches every handler this form subscribed, so event sources stop calling into the closed
    ''' form. RemoveHandler for a handler that is not attached does nothing, so the guarded blocks
    ''' are harmless either way.
    ''' </summary>
    Sub RemoveEventHandlers()
        RemoveHandler myu.InteractionObject.ActiveRingChanging, AddressOf On_ActiveRingChanging_OrEdit
        RemoveHandler myu.InteractionObject.ActiveRingChanged, AddressOf On_ActiveRingChanging_OrEdit

        If CadViewport IsNot Nothing Then
            RemoveHandler CadViewport.DragEnter, AddressOf CheckforCivilProject
            RemoveHandler CadViewport.DragDrop, AddressOf ProcessCivilProjectData
        End If
        If CadViewport IsNot Nothing Then
            RemoveHandler CadViewport.DragEnter, AddressOf CheckforCivilProject
            RemoveHandler CadViewport.DragDrop, AddressOf ProcessCivilProjectData
        End If
        If HoleLayoutControl IsNot Nothing Then
            RemoveHandler HoleLayoutControl.DragEnter, AddressOf CheckforCivilProject
            RemoveHandler HoleLayoutControl.DragDrop, AddressOf ProcessCivilProjectData
        End If
        If StopeLayoutControl_other IsNot Nothing Then
            RemoveHandler StopeLayoutControl_other.DragEnter, AddressOf CheckforCivilProject
            RemoveHandler StopeLayoutControl_other.DragDrop, AddressOf ProcessCivilProjectData
        End If

        If myReportGallery IsNot Nothing Then
            RemoveHandler myReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
            RemoveHandler myReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked
        End If

        If scenarioReportGallery IsNot Nothing Then
            RemoveHandler scenarioReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
            RemoveHandler scenarioReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked
        End If

        If blastReportGallery IsNot Nothing Then
            RemoveHandler blastReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
            RemoveHandler blastReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked
        End If

        If ringSetReportGallery IsNot Nothing Then
            RemoveHandler ringSetReportGallery.ItemSelected, AddressOf On_ReportGallery_ItemSelected
            RemoveHandler ringSetReportGallery.ReportNewOrEditInvoked, AddressOf On_ReportNewOrEditInvoked
        End If

        If mySlotGallery IsNot Nothing Then
            RemoveHandler mySlotGallery.ItemSelected, AddressOf OnSetActiveSlotPattern
            RemoveHandler mySlotGallery.ItemNewOrEditInvoked, AddressOf OnItemNewOrEditInvoked
        End If

        If myLegendGallery IsNot Nothing Then
            RemoveHandler myLegendGallery.ItemNewOrEditInvoked, AddressOf LegendGallery_PropertiesClicked
            RemoveHandler myLegendGallery.ItemSelected, AddressOf LegendGallery_ItemClicked
        End If

        If myOreComboProvider IsNot Nothing Then
            RemoveHandler myOreComboProvider.ItemSelected, AddressOf _AegisProjectTreeControl_OreChanged
        End If

        If myHostRockComboProvider IsNot Nothing Then
            RemoveHandler myHostRockComboProvider.ItemSelected, AddressOf _AegisProjectTreeControl_HostRockChanged
        End If

        If mySelectedRingSet IsNot Nothing Then
            RemoveHandler mySelectedRingSet.RingEntities.CollectionChanged, AddressOf RingCollectionChanged
            RemoveHandler mySelectedRingSet.RingEntities.ElementPropertyChanged, AddressOf RingEntitiesHandlePropertyChanged
        End If

        If ringsets IsNot Nothing Then
            RemoveHandler ringsets.CollectionChanged, AddressOf UpdateRingSetCombo
            RemoveHandler ringsets.ElementPropertyChanged, AddressOf UpdateRingSetCombo
        End If

        If blasts IsNot Nothing Then
            RemoveHandler blasts.CollectionChanged, AddressOf OnBlastCollectionChanged
        End If

        If scenarios IsNot Nothing Then
            RemoveHandler scenarios.CollectionChanged, AddressOf ActiveProject_ActiveScenario_CollectionChanged
            RemoveHandler scenarios.ElementPropertyChanged, AddressOf ActiveProject_ActiveScenario_CollectionChanged
        End If

        If StateManager IsNot Nothing Then
            ' Covers a form closed while a merge or close-holes selection is still pending, when
            ' its self-removing handler has not yet run.
            RemoveHandler StateManager.StateEnded, AddressOf StateManager_StateEnded
            RemoveHandler StateManager.StateEnded, AddressOf StateManager_StateEnded_ClosedBoundaries
        End If
    End Sub

    ''' <summary>
    ''' Backing field for TabbedDocumentEnabled. It starts False.
    ''' </summary>
    Private m_tabbedDocumentEnabled As Boolean

    Public Property TabbedDocumentEnabled As Boolean
        Get
            Return m_tabbedDocumentEnabled
        End Get
        Set(value As Boolean)
            ' Setting the same value returns early. A real change enables or disables the dock
            ' site, the CAD viewport and the View ribbon tab together.
            If m_tabbedDocumentEnabled = value Then Return
            m_tabbedDocumentEnabled = value
            DockSite9.Enabled = m_tabbedDocumentEnabled
            CadViewport.Enabled = m_tabbedDocumentEnabled
            ViewRibbonTabItem.Enabled = m_tabbedDocumentEnabled
        End Set
    End Property

End Class
