' Report-related actions of the main ribbon window: template recovery, CSV table exports, the save
' prompts used on project exit, docking-layout persistence, recovery backups and launchers for the
' ring-set and hole-rotation tools. The export and recovery methods take their report context as
' arguments. The other methods read the active project, scenario and ring set through myu. Each
' launcher first checks that the project has what its tool needs (void wireframes, an active ring
' set with a drill and rotation convention, an active scenario), and only then hands a new form to
' ShowChildForm. The saved docking layout is written as UTF-8 without a byte-order mark and read
' back as UTF-8.
Imports DevComponents.DotNetBar
Imports Aegis.Common
Imports Aegis.Extensions
Imports calmeZo.Aegis.Common
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI.Forms
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Common
Imports calmeZo.Utilities.Helpers
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports UU_CAD
Imports UU_IO
Imports UUBase.Common
Imports UUBase.Common.DataStructures
Imports UUBase.Common.files
Imports UUBase.Extensions
Imports CalteNor

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Key into myu.StringMap for the last folder used by the filter-and-ring-view export; it is
    ''' read before the save dialog opens and rewritten after each export attempt.
    ''' </summary>
    Private mzq As String

    Public Sub RecoverTemplate(sourceReport As Report)

        ' The recovered template is disposed when this block ends; the templates loaded for
        ' comparison are disposed separately below.
        Using updatedReportTemplate = Report.RecoverReportTemplate(sourceReport)
            Dim templateSet As ObservableCollectionWithElementPropertyChanged(Of Report)
            ' Only templates of the recovered report's own type are loaded, so uniqueness is
            ' checked per type; any type not matched here is treated as a ring set report.
            If updatedReportTemplate.Type = Report.ReportType.BlastReport Then
                templateSet = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.BlastReport, "", False)
            ElseIf updatedReportTemplate.Type = Report.ReportType.ScenarioReport Then
                templateSet = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.ScenarioReport, "", False)
            ElseIf updatedReportTemplate.Type = Report.ReportType.ProjectReport Then
                templateSet = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.ProjectReport, "", False)
            Else
                templateSet = ReportBinarySaveFactory.LoadReportTemplatesOfType(Report.ReportType.RingSetReport, "", False)
            End If

            Dim isUnique = True

            Dim duplicates = From reportX In templateSet
                             Where reportX.ID = updatedReportTemplate.ID

            ' An empty ID also forces the rename path, so a template is never saved without a
            ' name.
            If duplicates.Count > 0 OrElse String.IsNullOrEmpty(updatedReportTemplate.ID) Then
                isUnique = False
            End If

            If isUnique Then
                ReportBinarySaveFactory.SaveReportTemplateOfType(updatedReportTemplate, updatedReportTemplate.[Type], False, "")
                MessageBox.Show(Me, My.Resources.UI_Strings.str_Template_recovered, My.Resources.UI_Strings.str_Aegis_Templates)
            Else
                Using renameDialog As New IdAndDescriptionDialog2(My.Resources.UI_Strings.str_Rename_Report_Template_Duplicate)
                    ' Suggests the old ID with a counter, e.g. "Blast A" with one stored match
                    ' becomes "Blast A (2)"; an empty ID with no matches gives " (1)".
                    renameDialog.Id = String.Format("{0} ({1})", updatedReportTemplate.ID, duplicates.Count() + 1)
                    ' Loops until the user enters an ID that no stored template uses, ignoring
                    ' case, or closes the dialog without OK; cancelling saves nothing.
                    While (True)
                        ' Each pass refills the description from the template, which only takes
                        ' the dialog's values once a unique ID is accepted.
                        renameDialog.Description = updatedReportTemplate.Description
                        renameDialog.ShowDialog(Me)
                        If renameDialog.DialogResult = DialogResult.OK Then
                            If templateSet.Where(Function(r) String.Equals(r.ID, renameDialog.Id, StringComparison.OrdinalIgnoreCase)).Count > 0 Then

                                Dim msg = My.Resources.UI_Strings.str_report_template_with_that_name
                                MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Duplicate_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            Else
                                updatedReportTemplate.ID = renameDialog.Id
                                updatedReportTemplate.Description = renameDialog.Description
                                ReportBinarySaveFactory.SaveReportTemplateOfType(updatedReportTemplate, updatedReportTemplate.[Type], False, "")
                                MessageBox.Show(Me, My.Resources.UI_Strings.str_Template_recovered, My.Resources.UI_Strings.str_Aegis_Templates)
                                Exit While
                            End If

                        Else
                            Exit While
                        End If
                    End While
                End Using
            End If
            ' Disposes the loaded comparison templates on every path, whether the template was
            ' saved or not.
            templateSet.DisposeItemsAndClearList()
        End Using


    End Sub
    Private Sub ExportFilterTableCsv(sourceReport As Report,
                                     reportScenario As Scenario,
                                     rs As RingSet,
                                     bl As Blast)
        Dim folder As String = String.Empty

        ' An empty result means the folder dialog was cancelled, and nothing is exported.
        folder = UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Folder_to_Export_to, String.Empty)

        If String.IsNullOrEmpty(folder) Then
            Exit Sub
        End If

        Try
            ' Export failures are reported to the user rather than rethrown. Only access and I/O
            ' errors are caught here.
            sourceReport.ExportTableData(folder, Me.myu.ActiveProject, reportScenario, rs, bl, True, False)
        Catch exUnauthorizedAccessException As UnauthorizedAccessException
            MessageBox.Show(Me,
                            My.Resources.UI_Strings.str_Cannot_export_to_the_specified_path,
                            My.Resources.UI_Strings.str_Unauthorized_Access)
        Catch exIOException As IOException
            MessageBox.Show(Me,
                            String.Format(My.Resources.UI_Strings.str_The_operation_could_not_complete_0, exIOException.Message),
                            My.Resources.UI_Strings.str_Table_Export_Error)
        End Try
    End Sub

    Private Sub ExportFilterAndRingViewTableCsv(sourceReport As Report,
                                               reportScenario As Scenario,
                                               rs As RingSet,
                                               bl As Blast)
        Dim defaultValue As String = String.Empty
        Dim proposedName As String
        ' Starts the save dialog in the folder remembered under mzq, or gives no start folder if
        ' none is stored yet.
        defaultValue = DictionaryHelpers.RetrieveValueFromDictionary(Of String)(myu.StringMap, mzq, String.Empty)

        ' Proposes the ring set's ID as the file name when a ring set is given, otherwise the
        ' report's ID, with any characters rejected by MakeSafeFilename replaced by '_'.
        proposedName = If(rs IsNot Nothing, rs.ID, sourceReport.ID)
        proposedName = Paths.MakeSafeFilename(proposedName, "_"c)

        Dim dataFile As String = UserPrompts.SaveFileDialogPrompt(Me,
                                                    My.Resources.UI_Strings.str_Open1,
                                                    My.Resources.UI_Strings.SPREADSHEET_FILE_FILTER,
                                                    proposedName,
                                                    defaultValue, False)

        If (Not String.IsNullOrEmpty(dataFile)) Then
            Try
                ' A False result means no file was produced, which is reported separately from the
                ' access and I/O errors caught below.
                Dim result As Boolean = sourceReport.ExportHoleTableAndRingViewData(dataFile, Me.myu.ActiveProject, reportScenario, rs, bl, False)

                If Not result Then
                    MessageBox.Show(My.Resources.UI_Strings.str_Aegis_was_unable_to_generate_CSV_file, My.Resources.UI_Strings.str_No_File_Generated)
                End If
            Catch exUnauthorizedAccessException As UnauthorizedAccessException

                MessageBox.Show(Me,
                            My.Resources.UI_Strings.str_Cannot_export_to_the_specified_path,
                            My.Resources.UI_Strings.str_Unauthorized_Access)
            Catch exIOException As IOException

                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_operation_could_not_complete_0, exIOException.Message),
                            My.Resources.UI_Strings.str_Table_Export_Error)
            End Try

            ' Remember the  user-defined report path
            myu.StringMap(mzq) = Path.GetDirectoryName(dataFile)

        End If
    End Sub

    ''' <summary>
    ''' Returns Yes when there is nothing to save or the save succeeded. Otherwise it passes on the
    ''' user's No or Cancel, and callers treat Cancel as a reason to abort the exit.
    ''' </summary>
    Private Function HandlePendingChangesOnProjectExit(ByVal msgtitle As String,
                                               ByVal msg As String) As DialogResult

        ' With no session or no open project there is nothing to lose, so exiting may proceed.
        If (myu Is Nothing) Then
            Return DialogResult.Yes
        End If

        If (myu.ActiveProject Is Nothing) Then
            Return DialogResult.Yes
        End If

        If myu.ActiveProject.IsDirty Then

            Dim answer = HandlePendingChanges(msgtitle, msg)
            If answer = DialogResult.Yes Then
                ' If the project is still dirty after SaveAs, the save did not complete, so Cancel
                ' is returned and the unsaved work is kept.
                Me.SaveAs(False)
                If (myu.ActiveProject.IsDirty) Then
                    Return DialogResult.Cancel
                End If
                Return answer
            Else
                Return answer
            End If
        End If

        Return DialogResult.Yes

    End Function

    ''' <summary>
    ''' Blank arguments fall back to the generic save-changes title and text; Yes is the default
    ''' button.
    ''' </summary>
    Private Function HandlePendingChanges(Optional ByVal msgtitle As String = "",
                                      Optional ByVal msg As String = "") As DialogResult


        If String.IsNullOrEmpty(msgtitle) Then
            msgtitle = My.Resources.UI_Strings.str_Save_Changes_to_the_Current_Project
        End If

        If String.IsNullOrEmpty(msg) Then
            msg = My.Resources.UI_Strings.str_Save_changes1
        End If

        Return MessageBox.Show(Me, msg, msgtitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

    End Function

    Private Sub SaveDefaultDockManagerLayout()

        ' Captures the current dock arrangement as a definition string, which
        ' ApplyDefaultDockManagerLayout later reads back.
        Dim layout As String = DotNetBarManager1.LayoutDefinition

        Dim layoutFile = ProjectConstants.DockWindowsLayoutFile
        Dim dirPath = Path.GetDirectoryName(layoutFile)

        If Not Directory.Exists(dirPath) Then
            Directory.CreateDirectory(dirPath)
        End If

        ' Clearing attributes lets a previously read-only layout file be overwritten, since
        ' File.WriteAllText throws on read-only files.
        If File.Exists(layoutFile) Then
            File.SetAttributes(layoutFile, FileAttributes.Normal)
        End If

        ' Written without a byte-order mark; Encoding.UTF8 on read accepts the file with or
        ' without one.
        Dim utf8 = New UTF8Encoding(False)

        File.WriteAllText(layoutFile, layout, utf8)
    End Sub

    Private Sub ApplyDefaultDockManagerLayout()

        Dim layoutFile = ProjectConstants.DockWindowsLayoutFile
        Dim layout As String

        ' Without a saved file the manager keeps its built-in layout.
        If Not File.Exists(layoutFile) Then
            Exit Sub
        End If

        layout = File.ReadAllText(layoutFile, Encoding.UTF8)

        Try
            ' A layout string the manager rejects makes the window fall back to ResetLayout
            ' instead of failing to load.
            DotNetBarManager1.LayoutDefinition = layout
        Catch ex As Exception
            ResetLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a copy of the active project to the recovery folder under a name generated from its
    ''' ID, then puts back the header Id and Location captured before the save. Any error is
    ''' swallowed, so a failed backup never interrupts the user.
    ''' </summary>
    Private Sub ProjectBackup()

        Try


            Dim recoveryfolder = ProjectConstants.DefaultRecoveryFolderPath

            If Not Directory.Exists(recoveryfolder) Then
                Directory.CreateDirectory(recoveryfolder)
            End If

            Dim projectLocation As String

            projectLocation = myu.ActiveProject.Header.Location

            Dim projid As String = myu.ActiveProject.Header.Id
            Dim fileName = UUBase.Common.files.Paths.GenerateNewFileName(recoveryfolder, myu.ActiveProject.Header.Id, ProjectConstants.ProjectFileExtension)
            fileName = Paths.MakeSafeFilename(fileName, "_"c)

            myu.ActiveProject.saveAs(Path.Combine(recoveryfolder, fileName), calmeZo.Aegis.Base.Version.MostRecent)
            myu.ActiveProject.Header.Id = projid
            myu.ActiveProject.Header.Location = projectLocation

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowCursorDelayTask()
        ' The wait cursor appears only for work lasting longer than 500 ms.
        UUBase.Common.AutomaticCursorWaitState.Delay = New TimeSpan(0, 0, 0, 0, 500)
        UUBase.Common.AutomaticCursorWaitState.MainWindowHandle = Me.Handle
        UUBase.Common.AutomaticCursorWaitState.Cursor = Cursors.WaitCursor
        UUBase.Common.AutomaticCursorWaitState.Start()

    End Sub

    Private Sub CreateRingSetMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles createRingSetButton.Click
        Dim voidMeshList As IEnumerable(Of AegisMesh)

        voidMeshList = myu.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)

        ' Only a list that exists and is empty blocks the tool; the user is sent to the Wireframes
        ' tab to add void wireframes.
        If voidMeshList IsNot Nothing AndAlso voidMeshList.Count = 0 Then
            MessageBox.Show(Me,
                            My.Resources.UI_Strings.str_In_order_to_create_stope_ring_set_the,
                            My.Resources.UI_Strings.str_Aegis_No_Void_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Ribbon1.SelectedRibbonTabItem = Me.WireframesRibbonTabItem
            Exit Sub
        End If

        Dim createRingsetForm As New CreateRingSet5(myu, CadViewport, False)
        ShowChildForm(createRingsetForm)
    End Sub

    Private Sub CreatePillarRingSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreatePillarRingSet.Click
        Dim voidMeshList As IEnumerable(Of AegisMesh)

        voidMeshList = myu.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)

        If voidMeshList IsNot Nothing AndAlso voidMeshList.Count = 0 Then
            MessageBox.Show(Me,
                            My.Resources.UI_Strings.str_In_order_to_create_stope_ring_set_the,
                            My.Resources.UI_Strings.str_Aegis_No_Void_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Me.Ribbon1.SelectedRibbonTabItem = Me.WireframesRibbonTabItem
            Exit Sub
        End If
        Dim createRingsetForm As New CreateRingSet5(myu, CadViewport, False)
        ShowChildForm(createRingsetForm)
    End Sub

    ''' <summary>
    ''' Opens the hole rotation rounding tool only when there is an active ring set whose drill has
    ''' a rotation angular convention, and shows a specific error for each missing piece.
    ''' </summary>
    Private Sub mi_integer_hole_rotation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mi_integer_hole_rotation.Click

        Dim rs As RingSet = myu?.ActiveProject?.ActiveScenario?.ActiveRingSet
        If rs Is Nothing Then
            MessageBox.Show(My.Resources.UI_Strings.str_Please_select_ringset_to_operate_on, My.Resources.UI_Strings.str_Error_Opening_Integer_Rotation, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If myu.ActiveProject.ActiveScenario.ActiveRingSet.Drill Is Nothing Then
            MessageBox.Show(My.Resources.UI_Strings.str_No_drill_detected_Please_assign_drill, My.Resources.UI_Strings.str_Error_Opening_Integer_Rotation, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If myu.ActiveProject.ActiveScenario.ActiveRingSet.Drill.RotationAngularConvention Is Nothing Then
            MessageBox.Show(My.Resources.UI_Strings.str_No_rotation_convention_detected_for, My.Resources.UI_Strings.str_Error_Opening_Integer_Rotation, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim intRotationForm As New Forms.Integer_Hole_Rotation.HoleRotationRoundingForm(myu)

        ' Re-enables the CAD viewport once the rotation form is displayed.
        AddHandler intRotationForm.Shown, AddressOf HandleIntRotationFormShown

        ShowChildForm(intRotationForm)

    End Sub

    Private Sub HandleIntRotationFormShown(sender As Object, e As EventArgs)
        Me.CadViewport.Enabled = True
    End Sub

    Private Sub CreateRingsetByPolygonModeMenuItem_Click(sender As Object, e As EventArgs) Handles CreateRingsetByPolygonModeMenuItem.Click

        ' Both ring set import menu items open the same import form.
        ImportDrillholesByPolygon()

    End Sub

    Private Sub CreateRingsetByFileFormatMenuItem_Click(sender As Object, e As EventArgs) Handles CreateRingsetByFileFormatMenuItem.Click

        ImportDrillholesByPolygon()
    End Sub

    ''' <summary>Rings of a drill-hole file (Datamine or CSV) brought into the active scenario as a new ring set.</summary>
    Private Sub ImportDrillholesByPolygon()
        ' Without an active scenario there is nothing to import into, so the menu action does
        ' nothing; the form is shown modelessly.
        If myu.ActiveProject?.ActiveScenario Is Nothing Then Return
        Call New ImportRings(myu, myu.ActiveProject.ActiveScenario, Me).Show()
    End Sub

End Class
