' Handles the main form's Help menu, the ribbon's parameter and automatic-behaviour controls, and
' the export menu items. Each export method follows the same path. It returns early on a null
' exportable, builds a default file name from the exportable's name and the project's unit system,
' and asks the user for a target path. An empty path means cancel. Otherwise it asks a matching
' exporter class's GetExporter for an exporter and calls Export with the active project's Metric
' flag. The methods share form state through myu (active project, string map, theme),
' mySelectedRing and _blasts.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization
Imports Aegis.Common
Imports Aegis.Common.SlotRule
Imports Aegis.Common.UIComponentS
Imports Aegis.GeomLib
Imports Aegis.Lansaren
Imports Aegis.Validation
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports calmeZo.GlobalResources
Imports calmeZo.GlobalResources.Extensions
Imports calmeZo.IO.Strings
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Exceptions
Imports calmeZo.Utilities.Helpers
Imports Stroma.Grid.Extensions
Imports Stroma.Grid.Functional.Encomium_Grid
Imports UU_CAD
Imports UU_IO
Imports CalteNor
Imports UUBase.Common
Imports UUBase.Common.Colour
Imports UUBase.Common.DataStructures

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged


#Region "Menu: Help/Support"
    ''' <summary>
    ''' Checks that the logs folder exists before zipping, so a missing folder gives a plain message
    ''' instead of an exception. The archive path returned by CompressFilesInFolder becomes the only
    ''' attachment of a support email. includeAll is passed straight through to the compression
    ''' call.
    ''' </summary>
    Private Sub EmailLogs(Optional ByVal includeAll As Boolean = False)
        If Not Directory.Exists(ProjectConstants.AegisLogsFolderPath) Then
            CustomMessageBox.ShowOk(Me, Localizable.Forms.Main.HelpTab.str_Email_Logs,
                                    String.Format(Localizable.Dialogs.str_Logs_Folder_Missing,
                                                  ProjectConstants.AegisLogsFolderPath), MessageType.Info)
            Return
        End If

        Try
            ' The path returned here is what gets attached. Only the three exception types caught
            ' below are turned into messages; any other failure from zipping or email generation
            ' goes on to the caller.
            Dim fileToAttach = ZipHelper.CompressFilesInFolder(ProjectConstants.AegisLogsFolderPath, True, includeAll, 10)
            Dim attachments = New List(Of String)() From {fileToAttach}

            ' Generate an email
            EmailHelper.GenerateEmail(ProjectConstants.SupportEmailAddress, My.Resources.UI_Strings.str_Aegis_Information_Request,
                                      String.Empty, attachments)

        Catch ex As EmptyFolderException
            ' An empty logs folder, an archive too large to attach, and a general email failure
            ' each get their own informational message, and the method then ends without sending
            ' anything.
            CustomMessageBox.ShowOk(Me, Localizable.Dialogs.str_Error_Attaching_Logs,
                                    Localizable.Dialogs.str_No_Log_Files_Found, MessageType.Info)
        Catch ex As FileTooLargeToAttachToEmailException
            CustomMessageBox.ShowOk(Me, Localizable.Dialogs.str_Error_Attaching_Logs,
                                    Localizable.Dialogs.str_Too_Large_Log_Files_To_Attach, MessageType.Info)
        Catch ex As EmailHelperException
            CustomMessageBox.ShowOk(Me, Localizable.Dialogs.str_Error_Attaching_Logs,
                                    String.Format(Localizable.Dialogs.str_Error_Generating_Email, ex.Message),
                                    MessageType.Info)
        End Try
    End Sub

    Private Sub OpenLogsDirectoryButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenLogsDirectoryButton.Click
        ' Uses the same missing-folder message and Email Logs title as EmailLogs, so both Help
        ' actions report a missing folder the same way.
        If (Directory.Exists(ProjectConstants.AegisLogsFolderPath)) Then
            files.Paths.OpenFilePathInExplorer(ProjectConstants.AegisLogsFolderPath)
        Else
            CustomMessageBox.ShowOk(Me, Localizable.Forms.Main.HelpTab.str_Email_Logs,
                                    String.Format(Localizable.Dialogs.str_Logs_Folder_Missing,
                                                  ProjectConstants.AegisLogsFolderPath), MessageType.Info)
        End If
    End Sub

    Private Sub visitUsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles visitUsButton.Click
        ' Process.Start is given the site address directly and leaves it to the shell to open with
        ' the default handler.
        Process.Start(ProjectConstants.calmeZoWebsite)
    End Sub

    Private Sub helpTopicsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles helpTopicsButton.Click
        AegisHelp.ShowHelp()
    End Sub

    Private Sub ReleaseNotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReleaseNotesButton.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RELEASE_NOTES)
    End Sub
#End Region

#Region "Ribbon Bar"
    Private Sub slotParameters2Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles slotParameters2Button.Click
        ' Only a selected ring with slot parameters can open the dialog. A ring tied to a blast is
        ' refused with a warning instead of being edited.
        If Not mySelectedRing.SlotParameters Is Nothing Then
            ' The blast check reads the selected ring from the active project's active ring set,
            ' while the dialog below is built from mySelectedRing.
            If RingEntityAccessors.RingAssociatedWithBlast(myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing) = True Then
                MessageBox.Show(Me, My.Resources.UI_Strings.str_Ring_is_locked_due_to_being_associated3, My.Resources.UI_Strings.str_Ring_Locked, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ShowChildForm(New ChangeSlotParameters(Me.myu, mySelectedRing))
            End If
            ' Returning here skips the disabling step, so the button stays usable whenever slot
            ' parameters exist, even if the ring was locked.
            Return
        End If
        ' Reached only when mySelectedRing has no slot parameters. The toolbar button is switched
        ' off so it cannot be clicked again in that state.
        SetToolbarButtonState(slotParameters2Button, False, False)
    End Sub

    Private Sub drillParameters2Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles drillParameters2Button.Click
        ShowChildForm(New ChangeDrillParameters(Me.myu, False))
    End Sub

    Private Sub chargeParameters2Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chargeParameters2Button.Click
        ShowChildForm(New ChangeLoadingParameters(Me.myu, False))
    End Sub

    Private Sub menu_item_auto_reprime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menu_item_auto_reprime.Click
        ' The three auto-behaviour menu items share one pattern. The check mark is flipped first,
        ' and the new check state is then copied into the project's AutomaticBehaviorSettings, so
        ' the menu and the setting hold the same value after each click.
        menu_item_auto_reprime.Checked = Not menu_item_auto_reprime.Checked
        myu.ActiveProject.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges = menu_item_auto_reprime.Checked
    End Sub

    Private Sub primerParameters2Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles primerParameters2Button.Click
        ShowChildForm(New ChangePrimingParameters1(Me.myu, False))
    End Sub

    Private Sub menu_item_auto_reload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menu_item_auto_reload.Click
        menu_item_auto_reload.Checked = Not menu_item_auto_reload.Checked
        myu.ActiveProject.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles = menu_item_auto_reload.Checked
    End Sub

    Private Sub menu_item_auto_redrill_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menu_item_auto_redrill.Click
        menu_item_auto_redrill.Checked = Not menu_item_auto_redrill.Checked
        myu.ActiveProject.DisplaySettings.AutomaticBehaviorSettings.AutoReDrillRings = menu_item_auto_redrill.Checked
    End Sub
#End Region

#Region "Menu Items Exports"
    Private Sub ExportStopeData(ByVal exportable As IExportable, ByVal exportFormat As String)
        Dim defaultFileName As String = Nothing
        If exportable Is Nothing Then Return
        ' The default name is "<name>_<unit suffix>", where the suffix is the metric or the
        ' imperial resource text depending on the project flag.
        defaultFileName = MakeDefaultFileName(exportable.Name(), myu.ActiveProject.Metric)

        Dim fileName = PromptForDelimitedFileName(exportable.Name(), defaultFileName)

        ' An empty result from the save dialog is treated as cancel and nothing is exported.
        If String.IsNullOrEmpty(fileName) Then Return

        ' Unlike the other exports, the stope exporter also receives the form's _blasts collection
        ' along with the chosen format.
        ExportStopeDataBaseClass.GetExporter(exportable, fileName, exportFormat, _blasts).Export(Me.myu.ActiveProject.Metric)
    End Sub

    Private Function PromptForDelimitedFileName(ByVal name As String, ByVal defaultFileName As String) As String
        ' The filter is built from the delimited extension alone. For an extension ext it reads
        ' "Data File (*.ext)|*.ext", so this dialog offers only that one file type.
        Return Common.UserPrompts.SaveFileDialogPrompt(Me, String.Format(My.Resources.UI_Strings.str_Export_to_file, name), String.Format("Data File (*.{0})|*.{0}", ProjectConstants.DelimitedFileExtension), defaultFileName)
    End Function

    Private Sub ExportBacksightPoints(ByVal rings As List(Of RingEntity))
        ' An empty list returns before any prompt is shown.
        If rings?.Count = 0 Then Return
        ' The name used for the file depends on how many rings are exported. With three rings it
        ' is the ID of the first ring's ring set; with a single ring it is that ring's own Id.
        Dim id = If(rings.Count > 1, rings.First().RingSet.ID,
                   rings.First().Id)
        Dim defaultFileName = MakeDefaultFileName(id, myu.ActiveProject.Metric)
        Dim fileName = PromptForBacksightFileName(id, defaultFileName)
        If Not String.IsNullOrEmpty(fileName) Then
            ' Export returns the number of items whose backsight could not be worked out. A
            ' non-zero count is shown in an error box, but the file chosen by the user is still
            ' written by the exporter.
            Dim failedCount = ExportBacksightPointsBaseClass.GetExporter(rings, fileName, Nothing).Export(Me.myu.ActiveProject.Metric)
            If failedCount > 0 Then MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Unable_to_calculate_the_backsight_for, failedCount), My.Resources.UI_Strings.str_Error_exporting_backsight_points, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub ExportBacksightPoints(ByVal ringSets As List(Of RingSet))
        If ringSets?.Count = 0 Then Return
        ' Same naming rule one level up: several ring sets are named after the first set's
        ' scenario, and a single ring set after its own ID.
        Dim id = If(ringSets.Count > 1, ringSets.First().Scenario.ID,
                   ringSets.First().ID)
        Dim defaultFileName = MakeDefaultFileName(id, myu.ActiveProject.Metric)
        Dim fileName = PromptForBacksightFileName(id, defaultFileName)
        If Not String.IsNullOrEmpty(fileName) Then
            Dim failedCount = ExportBacksightPointsBaseClass.GetExporter(ringSets, fileName, Nothing).Export(Me.myu.ActiveProject.Metric)
            If failedCount > 0 Then MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Unable_to_calculate_the_backsight_for, failedCount), My.Resources.UI_Strings.str_Error_exporting_backsight_points, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Function PromptForBacksightFileName(ByVal name As String, ByVal defaultFileName As String) As String
        Dim extensions As List(Of String) = Nothing
        Dim filter As String = Nothing
        Dim allFiles As String = Nothing
        ' Datamine, DXF and delimited extensions are offered in this order. Their order must match
        ' the placeholders in the filter resource string they are formatted into.
        extensions = New List(Of String)(New String() {ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Mesh_DXFFileExtension, ProjectConstants.DelimitedFileExtension})
        filter = String.Format(My.Resources.UI_Strings.str_CSV_files__0_, extensions.ToArray())
        allFiles = My.Resources.UI_Strings.str_All_files
        Return Common.UserPrompts.CachableExtensionPromptForFileName(String.Format(My.Resources.UI_Strings.str_Export_to_file, name), defaultFileName, extensions, allFiles, myu.StringMap, Me, filter, String.Empty, True)
    End Function

    Private Sub ExportHoles(ByVal exportable As IExportable, ByVal exportFormat As String)
        Dim fileName As String = Nothing
        If exportable Is Nothing Then Return
        Dim defaultFileName = MakeDefaultFileName(exportable.Name(), myu.ActiveProject.Metric)
        fileName = PromptForHolesFileName(exportable.Name(), defaultFileName)

        If String.IsNullOrEmpty(fileName) Then Return

        ' Hole export is the only export here that also passes a colour, taken from the current
        ' theme's hole colour.
        ExportHolesBaseClass.GetExporter(exportable, fileName, exportFormat).Export(Me.myu.ActiveProject.Metric, myu.Theme.HoleColor)
    End Sub

    Private Function PromptForHolesFileName(ByVal name As String, ByVal defaultFileName As String) As String
        Dim extensions As List(Of String) = Nothing
        Dim filter As String = Nothing
        Dim allFiles As String = Nothing
        ' Hole exports add the Surpac STR format, so the mesh filter resource expects four
        ' placeholders, filled from this list in order.
        extensions = New List(Of String)(New String() {ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Surpac_STRFileExtension, ProjectConstants.Mesh_DXFFileExtension, ProjectConstants.DelimitedFileExtension})
        filter = String.Format(My.Resources.UI_Strings.str_Mesh_files__0__1__2__3_, extensions.ToArray())
        ' The trailing filter text is put together from three pieces: the CSV label, a CSV pattern
        ' built from the delimited extension, and the all-files entry.
        allFiles = My.Resources.UI_Strings.str_CSV_files & String.Format(My.Resources.UI_Strings.str_CSV_files_CSV, ProjectConstants.DelimitedFileExtension) & My.Resources.UI_Strings.str_All_files
        Return Common.UserPrompts.CachableExtensionPromptForFileName(String.Format(My.Resources.UI_Strings.str_Export_to_file, name), defaultFileName, extensions, allFiles, myu.StringMap, Me, filter, String.Empty, True)
    End Function

    Private Function MakeDefaultFileName(ByVal name As String, ByVal metric As Boolean) As String
        ' The joined name is passed to MakeSafeFilename with '_' as its character argument. For
        ' example, name "R12" on a metric project becomes "R12_" followed by the metric suffix
        ' text.
        Return files.Paths.MakeSafeFilename(String.Format("{0}_{1}", name, If(metric, My.Resources.UI_Strings.str_metric1, My.Resources.UI_Strings.str_imperial1)), "_"c)
    End Function

    Private Sub ExportPivotMarkers(ByVal exportable As IExportable)
        Dim fileName As String = Nothing
        If exportable Is Nothing Then Return
        ' Pivot, collar and toe exports use this fixed CSV filter string rather than the extension
        ' constants.
        Dim filter As String = "csv - *.csv|"
        fileName = FileNameHelpers.SuggestExportPointsFileName(String.Format(My.Resources.UI_Strings.str_hole_pivots, exportable.Name()), filter, Me.myu.ActiveProject.Metric, myu.StringMap, Me)

        If String.IsNullOrEmpty(fileName) Then Return

        ExportHolePivotsBaseClass.GetExporter(exportable, fileName, Nothing).Export(Me.myu.ActiveProject.Metric)
    End Sub

    Private Sub ExportChargePoints(ByVal exportable As IExportable)
        Dim fileName As String = Nothing
        If exportable Is Nothing Then Return
        ' The suggested name is the exportable's name, a space, then the charges resource text.
        fileName = FileNameHelpers.SuggestExportChargePointsFileName(String.Format("{0} {1}", exportable.Name(), My.Resources.UI_Strings.str_Charges2), "csv - *.csv|", Me.myu.ActiveProject.Metric, myu.StringMap, Me)

        If String.IsNullOrEmpty(fileName) Then Return

        ExportChargePointsBaseClass.GetExporter(exportable, fileName, Nothing).Export(Me.myu.ActiveProject.Metric)
    End Sub

    Private Sub ExportHoleCollars(ByVal exportable As IExportable)
        If exportable Is Nothing Then Return
        Dim filter As String = "csv - *.csv|"
        Dim fileName = FileNameHelpers.SuggestExportPointsFileName(String.Format(My.Resources.UI_Strings.str_hole_collars, exportable.Name()), filter, Me.myu.ActiveProject.Metric, myu.StringMap, Me)

        If String.IsNullOrEmpty(fileName) Then Return

        Dim exporter As ExportHoleCollarsBaseClass = Nothing
        exporter = ExportHoleCollarsBaseClass.GetExporter(exportable, fileName, Nothing)

        ' Only this export checks the exporter for Nothing before calling Export; if no exporter
        ' is returned, nothing happens.
        If Not exporter Is Nothing Then exporter.Export(Me.myu.ActiveProject.Metric)
    End Sub

    Private Sub ExportHoleToes(ByVal exportable As IExportable)
        If exportable Is Nothing Then Return
        Dim filter As String = "csv - *.csv|"
        Dim fileName = FileNameHelpers.SuggestExportToePointsFileName(String.Format(My.Resources.UI_Strings.str_hole_toes, exportable.Name()), filter, Me.myu.ActiveProject.Metric, myu.StringMap, Me)

        If String.IsNullOrEmpty(fileName) Then Return

        ExportHoleToesBaseClass.GetExporter(exportable, fileName).Export(Me.myu.ActiveProject.Metric)
    End Sub

    Private Sub ExportRingMarkers(ByVal exportable As IExportable)
        If exportable Is Nothing Then Return
        Dim name = String.Format(My.Resources.UI_Strings.str_Ring_Markers, exportable.Name())
        Dim metric = Me.myu.ActiveProject.Metric

        Dim defaultFileName = MakeDefaultFileName(name, metric)

        ' Ring markers reuse the same four extensions and mesh filter as hole export, but the
        ' trailing filter text here is just the all-files entry.
        Dim extensions = New List(Of String)(New String() {ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Surpac_STRFileExtension, ProjectConstants.Mesh_DXFFileExtension, ProjectConstants.DelimitedFileExtension})
        Dim filter As String = String.Format(My.Resources.UI_Strings.str_Mesh_files__0__1__2__3_, extensions.ToArray())

        Dim title = String.Format(My.Resources.UI_Strings.str_Export_to_file, name)
        Dim allFiles As String = My.Resources.UI_Strings.str_All_files
        Dim fileName = Common.UserPrompts.CachableExtensionPromptForFileName(title, defaultFileName, extensions, allFiles, myu.StringMap, Me, filter, String.Empty, True)

        If String.IsNullOrEmpty(fileName) Then Return

        ExportRingMarkersBaseClass.GetExporter(exportable, fileName).Export(metric)
    End Sub

    ''' <summary>
    ''' Returns the offset the user typed, or Double.NaN when the input is empty or cannot be
    ''' parsed, so callers must test for NaN rather than for zero.
    ''' </summary>
    Private Function PromptForLaserLineOffset() As Double
        Dim metric As Boolean = myu.ActiveProject.Metric

        ' The prefilled value comes from the "LaserLineOffset" key in the string map, falling back
        ' to 0.0. This method never writes the entered value back to the map.
        Dim offset As Double = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(myu.StringMap,
                                    "LaserLineOffset", 0.0)
        ' The unit label in the prompt follows the project's Metric flag, using feet for imperial
        ' projects.
        Dim input As String = DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_the_laser_line_offset_distance, If(metric, My.Resources.UI_Strings.String3436, My.Resources.UI_Strings.str_ft1)), My.Resources.UI_Strings.str_Laser_Line_Offset_Distance, offset.ToString(), False)
        If String.IsNullOrEmpty(input) Then Return Double.NaN
        Dim result As Double = offset
        ' TryParse overwrites result whether it succeeds or not, so the starting value taken from
        ' offset is never what gets returned. For example, typing "2.25" returns 2.25 and typing
        ' "abc" returns NaN.
        If Double.TryParse(input, result) Then Return result
        Return Double.NaN
    End Function

    Private Sub UploadToLansaren(ByVal exportable As IExportable)
        If exportable Is Nothing Then Return
        ' Only ring sets can be uploaded; any other exportable is ignored without a message.
        If Not TypeOf exportable Is RingSet Then Return

        ' The wizard is shown modally over the main form, and the Using block disposes it once the
        ' dialog closes.
        Using wizard As New LansarenUploadWizard(DirectCast(exportable, RingSet))
            wizard.ShowDialog(Me)
        End Using
    End Sub
#End Region
End Class
