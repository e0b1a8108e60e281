' Handles the main window's laser line, ring marker and ring point exports, its blast ribbon
' commands and combo boxes, batch hole renaming, block model opacity, and the layout and settings
' resets. The two laser line exports take their options from a dialog, and ring points take them
' from an input box and a save prompt. In each case a factory on an exporter base class picks an
' exporter for the entity, which then exports in the active project's unit system. Blast handlers
' act on the active scenario's active blast, and both blast combo boxes write the chosen blast
' back to it. Most handlers read _settings, which ResetApplicationSettings replaces while keeping
' the license.
Imports System.IO
Imports System.ComponentModel
Imports calmeZo.IO
Imports UU_CAD
Imports DevComponents.DotNetBar
Imports CalteNor
Imports UU_CAD.Entities.Collections
Imports System.Windows.Forms.DataVisualization.Charting
Imports calmeZo.GlobalResources
Imports System.Management
Imports Microsoft.Extensions.Configuration
Imports UU_CAD.Display.Parameters
Imports Aegis.Utilities.Network
Imports Aegis.Common
Imports calmeZo.Licensing.Client
Imports UUBase.Common.Algebra.Geometry

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Set only while blockModelOpacitySlider_ValueChanged writes the opacities; a nested
    ''' ValueChanged call that sees it True returns without writing.
    ''' </summary>
    Private _blockModelOpacitySliderChanging As Boolean
    ''' <summary>
    ''' Shared state for the form: the active project, scenario, ring set, license, read-only mode
    ''' and string map all come from here; ResetApplicationSettings swaps the whole object.
    ''' </summary>
    Private _settings As GlobalSettings
    ''' <summary>
    ''' Read here only to enable the add-blast button when a ring set is current.
    ''' </summary>
    Private _currentRingSet As RingSet

    ''' <summary>
    ''' The dialog supplies the file name, both offsets, the dump correction choice, the
    ''' ring-pivot-to-dump-pivot distance and the lowest-elevation choice, and all of them go to the
    ''' exporter factory. A cancelled dialog or a Nothing exporter ends the method without calling
    ''' Export.
    ''' </summary>
    Private Sub ExportLaserLines(ByVal entity As IExportable)
        Dim dlg As ExportLaserLines

        Dim exporter As ExportLaserLineMarkersBaseClass
        If entity Is Nothing Then Exit Sub

        ' Needs an active project, scenario and ring set, because the ring set's ID is passed to
        ' the dialog.
        dlg = New ExportLaserLines(_settings, _settings.ActiveProject.ActiveScenario.ActiveRingSet.ID)
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        exporter = ExportLaserLineMarkersBaseClass.GetExporter(entity, dlg.FileName, dlg.LaserLineHorizontalOffset, dlg.LaserLineVerticalOffset,
                                                                dlg.ApplyDumpCorrectionFactor, dlg.DistanceRingPivotToDumpPivot, dlg.ProjectToLowestElevation)
        If exporter Is Nothing Then Exit Sub
        ' The project's Metric flag tells the exporter which unit system to write in.
        exporter.Export(_settings.ActiveProject.Metric)
    End Sub
    ''' <summary>
    ''' Builds a save prompt for a Surpac string file. The title formats the entity text into the
    ''' laser lines string, and the default file name adds the metric or imperial label before
    ''' MakeSafeFilename is called with '_' as its replacement character.
    ''' </summary>
    Private Function GetPathForExportLaserLines(ByVal strEntities As String) As String
        Dim metric As Boolean
        Dim strFilename As String
        Dim strTitle As String

        metric = _settings.ActiveProject.Metric
        strTitle = String.Format(My.Resources.UI_Strings.str_Laser_Lines_and_Ring_Markers, strEntities)
        strFilename = UUBase.Common.files.Paths.MakeSafeFilename(String.Format(My.Resources.UI_Strings.str_Export_Title_Coord_SYS, strTitle,
                                                                           If(metric, My.Resources.UI_Strings.str_metric1,
                                                                              My.Resources.UI_Strings.str_imperial1)), "_"c)
        Return UserPrompts.SaveFileDialogPrompt(Me, String.Format(My.Resources.UI_Strings.str_Export_to_file, strTitle),
                                                String.Format(My.Resources.UI_Strings.str_File_Description_Surpac, ProjectConstants.Surpac_STRFileExtension),
                                                strFilename)
    End Function
    ''' <summary>
    ''' Follows the same flow as ExportLaserLines, but the dialog is opened for the Surpac extension
    ''' and the exporter comes from ExportLaserLinesAndRingMarkersBaseClass; a Nothing exporter is
    ''' skipped without a message.
    ''' </summary>
    Private Sub ExportLaserLinesAndRingMarkers(ByVal entity As IExportable)
        Dim dlg As ExportLaserLines

        Dim exporter As ExportLaserLinesAndRingMarkersBaseClass
        If entity Is Nothing Then Exit Sub

        dlg = New ExportLaserLines(_settings, _settings.ActiveProject.ActiveScenario.ActiveRingSet.ID, ProjectConstants.SupportedExtensions.Surpac)
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        exporter = ExportLaserLinesAndRingMarkersBaseClass.GetExporter(entity, dlg.FileName, dlg.LaserLineHorizontalOffset, dlg.LaserLineVerticalOffset,
                                                       dlg.ApplyDumpCorrectionFactor, dlg.DistanceRingPivotToDumpPivot, dlg.ProjectToLowestElevation)
        If exporter IsNot Nothing Then
            exporter.Export(_settings.ActiveProject.Metric)
        End If

    End Sub
    ''' <summary>
    ''' Same as GetPathForExportLaserLines except that the title uses the ring points string;
    ''' ExportRingPoints passes the entity's name and stops on a null or empty result.
    ''' </summary>
    Private Function GetPathForExportLaserLinesAndRingMarkers(ByVal strEntities As String) As String

        Dim metric As Boolean
        Dim strFilename As String
        Dim strTitle As String

        metric = _settings.ActiveProject.Metric
        strTitle = String.Format(My.Resources.UI_Strings.str_Ring_Points, strEntities)
        strFilename = UUBase.Common.files.Paths.MakeSafeFilename(String.Format(My.Resources.UI_Strings.str_Export_Title_Coord_SYS, strTitle,
                                                                           If(metric, My.Resources.UI_Strings.str_metric1,
                                                                              My.Resources.UI_Strings.str_imperial1)), "_"c)

        Return UserPrompts.SaveFileDialogPrompt(Me, String.Format(My.Resources.UI_Strings.str_Export_to_file, strTitle),
                                                     String.Format(My.Resources.UI_Strings.str_File_Description_Surpac, ProjectConstants.Surpac_STRFileExtension),
                                                     strFilename)
    End Function
    ''' <summary>
    ''' The order is the distance first (NaN stops), then the save path, then the export. The
    ''' distance is written back to the string map only after Export returns, so the next prompt
    ''' offers the last value used.
    ''' </summary>
    Private Sub ExportRingPoints(ByVal entity As IExportable)
        Dim dblRingPictogramDumpDistance As Double
        Dim strFilename As String

        If entity Is Nothing Then Exit Sub

        dblRingPictogramDumpDistance = GetDistanceRingPivotToPictogramDump()
        If Double.IsNaN(dblRingPictogramDumpDistance) Then Exit Sub

        strFilename = GetPathForExportLaserLinesAndRingMarkers(entity.Name())
        If String.IsNullOrEmpty(strFilename) Then Exit Sub

        Dim exporter = ExportRingPointsBaseClass.GetExporter(entity, strFilename, dblRingPictogramDumpDistance)
        exporter.Export(_settings.ActiveProject.Metric)

        ' Stored under the same key GetDistanceRingPivotToPictogramDump reads. ToString and
        ' Double.TryParse both use the current culture, so entering 2.5 is offered back as the
        ' same text next time.
        _settings.StringMap("") = dblRingPictogramDumpDistance.ToString()

    End Sub


#Region "EventHandlers"
    Private Sub ShowScenarioProperties(sender As Object, e As EventArgs)

        ' Opens the properties form for the active project's active scenario as a child window.
        Me.ShowChildForm(New ScenarioProperties2(_settings, _settings.ActiveProject.ActiveScenario, False))

    End Sub

    Private Sub AddBlast_Click(sender As Object, e As EventArgs) Handles Blast_AddNewBlastButton.Click
        ' Adding a blast runs through the designer command runner, with the command bound to the
        ' scenario active at click time.
        ProjectDesignerActions.ExecuteCommand(Me, New AddNewBlastToScenarioCommand(Me.ActiveScenario))
    End Sub

    Private Sub TimingActiveScenario_Click(sender As Object, e As EventArgs) Handles btn_edit_blast_plan_view_timing.Click
        Dim blastPattern As TimingManager
        ' The timing manager opens only when a scenario is active, and it receives the settings
        ' rather than the scenario.
        If (Me.ActiveScenario IsNot Nothing) Then
            blastPattern = New TimingManager(_settings)
            Me.ShowChildForm(blastPattern)
        End If
    End Sub
    Private Sub EditActiveBlast_Click(sender As Object, e As EventArgs) Handles Blast_EditActiveButton.Click
        Dim createBlastForm As CreateBlastForm2
        ' Opens the blast editor on the active blast whenever a scenario is active.
        If (Me.ActiveScenario IsNot Nothing) Then
            createBlastForm = New CreateBlastForm2(_settings, Me.ActiveScenario.ActiveBlast)
            Me.ShowChildForm(createBlastForm)
        End If

    End Sub

    Private Sub Blast_Management_Click(sender As Object, e As EventArgs) Handles btn_manage_blasts.Click
        Dim blastMgtForm As BlastManagementForm
        Dim prj As Project
        ' Both the settings and an active project must exist before the management form opens on
        ' that project.
        If _settings Is Nothing Then
            Exit Sub
        End If
        prj = _settings.ActiveProject
        If prj Is Nothing Then
            Exit Sub
        End If
        blastMgtForm = New BlastManagementForm(_settings, _settings.ActiveProject)
        Me.ShowChildForm(blastMgtForm)
    End Sub
    ''' <summary>
    ''' Confirmation defaults to No. The blast is deleted and the selection cleared only if the
    ''' scenario still lists it, but Save runs on any Yes answer.
    ''' </summary>
    Private Sub DeleteActiveBlast_Click(sender As Object, e As EventArgs) Handles Blast_DeleteActiveButton.Click
        If Me.ActiveScenario Is Nothing Then Exit Sub
        If (Me.ActiveScenario.ActiveBlast Is Nothing) Then Exit Sub
        ' The question names the blast by its Id, taken through the settings' active scenario.
        Dim question = String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the, _settings.ActiveProject.ActiveScenario.ActiveBlast.Id)
        If MessageBox.Show(Me, question, My.Resources.UI_Strings.str_Aegis_Delete_Active_Blast, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        If Me.ActiveScenario.Blasts.Contains(Me.ActiveScenario.ActiveBlast) Then
            Me.ActiveScenario.DeleteBlast(Me.ActiveScenario.ActiveBlast)
            Me.ActiveScenario.ActiveBlast = Nothing
        End If

        Me.Save()
    End Sub
    Private Sub Blast_IsosurfaceActiveButton_Click(sender As Object, e As EventArgs) Handles Blast_IsosurfaceActiveButton.Click
        If (Me.ActiveScenario Is Nothing) Then Exit Sub
        If (Me.ActiveScenario.ActiveBlast Is Nothing) Then Exit Sub

        ' Copies the scenario's active blast into the form's own ActiveBlast before the isosurface
        ' form opens on the viewport.
        Me.ActiveBlast = Me.ActiveScenario.ActiveBlast

        Dim form As New IsosurfaceForm(_settings, CadViewport, Me.ActiveScenario.ActiveBlast)
        Me.ShowChildForm(form)
    End Sub
    Private Sub ActiveBlastColor_Click(sender As Object, e As EventArgs) Handles Blast_ChangeColorActiveButton.Click
        Dim color As Drawing.Color
        If (Me.ActiveScenario.ActiveBlast Is Nothing) Then Exit Sub
        ' Whatever SelectColor returns is written straight to the active blast.
        color = UserPrompts.SelectColor(Me.ActiveScenario.ActiveBlast.Color)
        Me.ActiveScenario.ActiveBlast.Color = color
    End Sub
    Private Sub ActiveBlast_Combobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ActiveBlastComboBox.SelectedIndexChanged
        ' The item's Tag holds the Blast set by BuildBlastCombobox; any other item type is
        ' ignored.
        If TypeOf (Me.ActiveBlastComboBox.SelectedItem) Is DevComponents.Editors.ComboItem Then
            Dim cItem As DevComponents.Editors.ComboItem = Me.ActiveBlastComboBox.SelectedItem
            Me.ActiveScenario.ActiveBlast = cItem.Tag
        End If
    End Sub
    Private Sub AnalyzerActiveBlast_Combobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_analyzer_active_blast.SelectedIndexChanged
        ' The analyzer combo box does the same, so both boxes drive the one active blast.
        If TypeOf (Me.cbo_analyzer_active_blast.SelectedItem) Is DevComponents.Editors.ComboItem Then
            Dim cItem As DevComponents.Editors.ComboItem = Me.cbo_analyzer_active_blast.SelectedItem
            Me.ActiveScenario.ActiveBlast = cItem.Tag
        End If
    End Sub
    ''' <summary>
    ''' Both boxes are filled from the same scenario so their lists match.
    ''' </summary>
    Private Sub BuildActiveBlastCombobox(ByVal sc As Scenario)
        Me.BuildBlastCombobox(Me.ActiveBlastComboBox, sc)
        Me.BuildBlastCombobox(cbo_analyzer_active_blast, sc)

    End Sub
    ''' <summary>
    ''' Clears the box, adds one item per blast tagged with that Blast, and selects the item whose
    ''' blast is the scenario's active blast by reference. Nothing happens while
    ''' AllowViewListOfBlastsInProject is True, and a Nothing scenario leaves the box empty.
    ''' </summary>
    Private Sub BuildBlastCombobox(ByVal cbo As ComboBoxItem, ByVal sc As Scenario)
        If AllowViewListOfBlastsInProject Then Exit Sub
        cbo.Items.Clear()
        cbo.SelectedItem = Nothing
        If sc IsNot Nothing Then
            For Each bl As Blast In sc.Blasts
                ' The shown text is the blast Id with every occurrence of one character replaced
                ' by another, while the Tag keeps the Blast itself.
                Dim itm As New DevComponents.Editors.ComboItem(bl.Id.Replace(ChrW(28864), ChrW(28868)))
                itm.Tag = bl
                cbo.Items.Add(itm)
                If sc.ActiveBlast IsNot Nothing AndAlso sc.ActiveBlast Is bl Then
                    cbo.SelectedItem = itm
                End If
            Next

            ' An active blast is cleared when the active scenario has no blasts left; after the
            ' last blast is deleted, the buttons below turn off.
            If Me.ActiveScenario.ActiveBlast IsNot Nothing Then
                If Me.ActiveScenario.Blasts.Count = 0 Then Me.ActiveScenario.ActiveBlast = Nothing
            End If

            Me.DisplayActiveBlastOptions(Me.ActiveScenario.ActiveBlast IsNot Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The add button depends only on a current ring set; the other five follow cond, which callers
    ''' pass as whether a blast is active. The third argument is False for all six.
    ''' </summary>
    Private Sub DisplayActiveBlastOptions(ByVal cond As Boolean)
        Me.SetToolbarButtonState(Me.Blast_AddNewBlastButton, _currentRingSet IsNot Nothing, False)
        Me.SetToolbarButtonState(Me.Blast_EditActiveButton, cond, False)
        Me.SetToolbarButtonState(Me.Blast_DeleteActiveButton, cond, False)
        Me.SetToolbarButtonState(Me.Blast_IsosurfaceActiveButton, cond, False)
        Me.SetToolbarButtonState(Me.Blast_ChangeColorActiveButton, cond, False)
        Me.SetToolbarButtonState(Me.Blast_AddReportActiveButton, cond, False)

    End Sub
    Public Property BlastScalarField As ScalarFieldEntity
        Get
            Return _blastScalarField
        End Get
        Set(value As ScalarFieldEntity)
            ' The check is by reference, so assigning the same object again raises no event.
            If _blastScalarField Is value Then Exit Property
            _blastScalarField = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(""))
        End Set
    End Property
    Public Property BlastScalarWhite As Single
        Get
            Return _blastScalarWhite
        End Get
        Set(value As Single)
            ' Compared with =, so an equal value raises no event.
            If _blastScalarWhite = value Then Exit Property
            _blastScalarWhite = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(""))
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Closes every docked window, then reopens the project window docked on the left at the width
    ''' from GetProjectWindowWidth and the viewport in the document area.
    ''' </summary>
    Private Sub ResetLayout()
        Me.DotNetBarManager1.CloseAllDockContainerItems()

        Me.DotNetBarManager1.OpenDockContainerDockSite(Me.ProjectDockableWindow, eDockSide.Left, New System.Drawing.Size(GetProjectWindowWidth(), 0))

        Me.DotNetBarManager1.OpenDockContainerDockSite(Me.myViewportDockItem, eDockSide.Document, New System.Drawing.Size())

    End Sub

    Private Sub ResetApplicationSettings()
        ' On OK a fresh GlobalSettings replaces _settings, and the layout is reset only when no
        ' saved layout file exists. The license is read before the swap and set again afterwards
        ' whatever the answer was.
        Using f As New DeleteAegisSettings(_settings)
            Dim did = f.ShowDialog(Me)
            Dim lic = _settings.License
            If did = Windows.Forms.DialogResult.OK Then

                _settings = New GlobalSettings
                If Not File.Exists(ProjectConstants.DockWindowsLayoutFile) Then
                    Me.ResetLayout()
                End If

            End If

            _settings.SetLicense(lic)
            Me.ResetSplashScreen()
        End Using

    End Sub

    ''' <summary>
    ''' Exits first in read-only mode, for a Nothing set, or for a set with no rings. On OK the
    ''' project keeps a clone of the chosen convention, and each ring entity gets its own clone, has
    ''' its holes renamed and signals a geometry change.
    ''' </summary>
    Private Sub RenameRingSetHoles(ByVal rs As RingSet)
        Dim namingConvention As UUBase.Common.Names.SequentialNamingConvention

        If Not AllowBatchRenameHoles Then Exit Sub
        If rs Is Nothing OrElse rs.RingCount = 0 Then Exit Sub

        namingConvention = Nothing
        If _settings.ActiveProject.HoleNamingConvention Is Nothing Then
            namingConvention = New UUBase.Common.Names.SequentialNamingConvention()
        Else
            ' The dialog works on a copy; the project's convention is replaced only when the user
            ' clicks OK.
            namingConvention = _settings.ActiveProject.HoleNamingConvention.Clone()
        End If

        Using renameForm As New BatchRenameForm(_settings, namingConvention)
            renameForm.WindowTitle = String.Format(My.Resources.UI_Strings.str_Rename_all_Holes_in, rs.ID)
            renameForm.StartPosition = FormStartPosition.CenterParent
            If renameForm.ShowDialog(Me) = DialogResult.OK Then
                _settings.ActiveProject.HoleNamingConvention = renameForm.NamingConvention.Clone()
                For Each re As RingEntity In rs.RingEntities
                    ' Clone is called once per entity, so no two entities share the same
                    ' convention object.
                    re.HoleNamingConvention = _settings.ActiveProject.HoleNamingConvention.Clone()
                    rs.RenameHoles(re)
                    re.notifyGeometryChange()
                Next
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Maps slider values 0–255 to fill opacity value/255 and line opacity 1-(1-value/255)^2, so
    ''' lines are never less opaque than fills. For example, 128 gives a fill of about 0.502 and a
    ''' line of about 0.752, while 0 and 255 give 0 and 1 for both. Without a legend nothing
    ''' changes.
    ''' </summary>
    Private Sub blockModelOpacitySlider_ValueChanged(sender As Object, e As EventArgs) Handles blockModelOpacitySlider.ValueChanged
        If _settings.ActiveProject.Legend Is Nothing Then Exit Sub
        If _blockModelOpacitySliderChanging Then Exit Sub

        _blockModelOpacitySliderChanging = True

        Dim value = Me.blockModelOpacitySlider.Value

        _settings.ActiveProject.BlockModelDisplayParameters.LineOpacity = 1 - (1 - value / 255.0) ^ 2 'First define the ColorMapping s.t. brightness is conserved, then adapt the opacity
        _settings.ActiveProject.BlockModelDisplayParameters.FillOpacity = value / 255.0

        _blockModelOpacitySliderChanging = False
    End Sub

    Private Sub importBlockModelButton_Click(sender As Object, e As EventArgs) Handles importBlockModelButton.Click
        ' Opens the block model import as a child form with the shared settings.
        ShowChildForm(New BlockModelImport(_settings))
    End Sub
    ''' <summary>
    ''' The distance from a ring's pivot to the dump pivot of its pictogram, asked of the user and offered
    ''' as last stored by the ring point export; NaN when the user cancels or gives no number.
    ''' </summary>
    Private Function GetDistanceRingPivotToPictogramDump() As Double
        ' Falls back to 0.0 when nothing has been stored yet, and the input box starts with that
        ' number as its text.
        Dim distance As Double = calmeZo.Utilities.Helpers.DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(_settings.StringMap, "", 0.0)
        Dim input As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Distance_Ring_Pivot_To_Pictogram_Dump, My.Resources.UI_Strings.str_Ring_Points, distance.ToString(), False)
        ' Empty or unparsable input, such as "abc", returns NaN, which ExportRingPoints checks
        ' with Double.IsNaN.
        If String.IsNullOrEmpty(input) OrElse Not Double.TryParse(input, distance) Then Return Double.NaN
        Return distance
    End Function

    ''' <summary>Renaming a ring set's holes edits the project: not in read-only mode.</summary>
    Private ReadOnly Property AllowBatchRenameHoles As Boolean
        Get
            Return Not _settings.ReadOnlyMode
        End Get
    End Property

    ''' <summary>Nothing sets it: while False the blast combo boxes list the active scenario's blasts.</summary>
    Private AllowViewListOfBlastsInProject As Boolean

    ''' <summary>The start's splash screen, if still there, shows no message of an earlier state.</summary>
    Private Sub ResetSplashScreen()
        If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.StatusMessage = String.Empty
    End Sub
End Class
