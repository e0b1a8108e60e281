' Handles main-form menu and ribbon actions: it emails the active project with or without its
' templates, exports templates to a chosen folder, opens display-option dialogs, prints or copies
' a capture of the form, and backs up, emails or restores the settings archive. The project email
' handlers first make sure the project file exists, saving it at the most recent version if it
' does not. They then collect attachment paths and build a one-line-per-field header summary.
' Finally they call EmailHelper under a wait cursor that a Finally block restores. The three
' export functions each write files into a given folder and return the paths they wrote, so the
' same functions feed both the email attachments and the folder export. Settings backups all go
' through ZipSettingsFolder, while a restore unpacks through RestoreSettings into a freshly
' cleared temp folder before showing its form.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.CompilerServices
Imports System.Text
Imports Aegis.Common
Imports Aegis.Common.PrintHelper
Imports Aegis.ErrorHandler
Imports Aegis.Interfaces
Imports Aegis.Licensing.Dongle
Imports Aegis.Licensing.Managers
Imports Aegis.My.Resources
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities
Imports calmeZo.Utilities.DragDropControlHelper
Imports calmeZo.Utilities.Exceptions
Imports calmeZo.Utilities.Helpers
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.enums
Imports UUBase.Common.files
Imports UUBase.Extensions

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements INotifyPropertyChanged, IParentForm

#Region "Moved Managed components from Designer file"
#End Region 'Moved Managed components from Designer file

#Region "Moved Fields from Main file"

#End Region 'Moved Fields from Main file

#Region "Moved Private Methods from Main file"
    ''' <summary>
    ''' Copies the active project's three automatic-behaviour flags onto the menu check marks; it
    ''' only reads the settings, so it has to be called again after they change for the menu to stay
    ''' in step.
    ''' </summary>
    Private Sub UpdateAutomaticMenu()
        Me.menu_item_auto_reprime.Checked = myu.ActiveProject.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges
        Me.menu_item_auto_reload.Checked = myu.ActiveProject.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles
        Me.menu_item_auto_redrill.Checked = myu.ActiveProject.DisplaySettings.AutomaticBehaviorSettings.AutoReDrillRings
    End Sub

    ''' <summary>
    ''' With a ring, project-specific controls are switched on first and the locked-hole check runs
    ''' afterwards, so for a ring with locked holes these four slot and ring editing buttons end
    ''' disabled whatever the general call set; Nothing switches project-specific activation off
    ''' instead.
    ''' </summary>
    Private Sub UpdateEnabledStatesRingButtons(ByVal ringEntity As RingEntity)
        If Not ringEntity Is Nothing Then
            _UpdateProjectSpecificActivation(True)
            If ringEntity.ContainsLockedHoles Then
                SetToolbarButtonState(Me.slotParameters2Button, False, False)
                SetToolbarButtonState(Me.deleteSlotButton, False, False)
                SetToolbarButtonState(Me.slotPatternButton, False, False)
                SetToolbarButtonState(Me.deleteRingButton, False, False)
            End If
        Else
            _UpdateProjectSpecificActivation(False)
        End If
    End Sub
#End Region 'Moved Private Methods from Main file

#Region "Moved Friend Methods from Main file"
    ''' <summary>
    ''' Each options dialog is built around myu and shown through ShowChildForm.
    ''' </summary>
    Private Sub LightTableSettingsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LightTableSettingsMenuItem.Click
        Me.ShowChildForm(New LightTableOptions2(myu))
    End Sub

    ''' <summary>
    ''' The button's checked state after the click is written straight into the theme, so the toggle
    ''' itself decides whether light-table holes are shown.
    ''' </summary>
    Private Sub lightTableButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LightTableButton.Click
        myu.Theme.LightTableProperties.ShowLightTableHoles = Me.LightTableButton.Checked
    End Sub

    ''' <summary>
    ''' Same pattern as the light-table toggle: the checked state after the click becomes the
    ''' theme's adjacent-ring flag.
    ''' </summary>
    Private Sub DisplayAdjacentRingsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisplayAdjacentRingsButton.Click
        myu.Theme.AdjacentRingSettings.ShowAdjacentRings = DisplayAdjacentRingsButton.Checked
    End Sub

    Private Sub AdjacentRingDisplaySettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AdjacentRingDisplaySettingsMenu.Click
        Me.ShowChildForm(New AdjacentRingsDisplayOptions(myu))
    End Sub

    Private Sub EmailProjectMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AppMenu_Send_EmailMenuItem.Click
        Dim AegisProjectPath As String
        Dim msgSB As StringBuilder
        ' The file path is the header's location folder joined with Id plus the project extension,
        ' so a location folder Projects and Id Pit3 give Projects\Pit3 followed by that extension.
        AegisProjectPath = Path.Combine(myu.ActiveProject.Header.Location, myu.ActiveProject.Header.Id & ProjectConstants.ProjectFileExtension)
        ' Only a project with no file on disk is saved before attaching; an existing file is
        ' attached without saving again, so the attachment reflects its last save.
        If Not File.Exists(AegisProjectPath) Then
            myu.ActiveProject.Save(calmeZo.Aegis.Base.Version.MostRecent)
        End If
        msgSB = New StringBuilder()
        ' Each header line below passes a tab and then the field value to its format string and
        ' ends with AppendLine, giving one line per header field.
        msgSB.AppendLine(UI_Strings.str_Project_Details)
        ' Add Project Header info to email message body
        msgSB.AppendFormat(UI_Strings.str_Name3, vbTab, myu.ActiveProject.Header.Id).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Created_By1, vbTab, myu.ActiveProject.Header.CreatedBy).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Created_On, vbTab, myu.ActiveProject.Header.CreateDate).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Last_Modified1, vbTab, myu.ActiveProject.Header.LastModifiedDate).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Keywords, vbTab, myu.ActiveProject.Header.Keywords).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Description1, vbTab, myu.ActiveProject.Header.Description).AppendLine()
        ' The wait cursor is reset in Finally so it returns to normal even when GenerateEmail
        ' throws; only EmailHelperException is caught and shown, and any other exception still
        ' propagates after the reset.
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The subject is formatted from the project Id, and the single saved project file is
            ' the only attachment.
            EmailHelper.GenerateEmail("", String.Format(UI_Strings.str_Aegis_Project, myu.ActiveProject.Header.Id), msgSB.ToString(), AegisProjectPath)
        Catch ex As EmailHelperException
            MessageBox.Show(Me, ex.Message, UI_Strings.str_Aegis_Email_Exception)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Works like the single-project email, but also attaches every report template and slot
    ''' pattern exported into a temp folder; the project file stays first in the attachment list.
    ''' </summary>
    Private Sub EmailProjectAndTemplatesMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EmailProjectAndTemplatesMenuItem.Click
        Dim lstAttachments As List(Of String)
        Dim AegisProjectPath As String
        Dim msgSB As StringBuilder
        Dim AegisTemplateExportFolder As String
        AegisProjectPath = Path.Combine(myu.ActiveProject.Header.Location, myu.ActiveProject.Header.Id & ProjectConstants.ProjectFileExtension)
        If Not File.Exists(AegisProjectPath) Then
            myu.ActiveProject.Save(calmeZo.Aegis.Base.Version.MostRecent)
        End If
        lstAttachments = New List(Of String)()
        lstAttachments.Add(AegisProjectPath)
        ' The folder is created before exporting because both save factories write into it;
        ' CreateDirectory leaves an existing folder as it is.
        AegisTemplateExportFolder = Paths.GetTempFolder()
        Directory.CreateDirectory(AegisTemplateExportFolder)
        Dim lstReportAttachments As List(Of String)
        lstReportAttachments = ExportAllReportsToTempFolder(AegisTemplateExportFolder)
        ' A Nothing or empty report list simply adds no attachments.
        If lstReportAttachments IsNot Nothing AndAlso lstReportAttachments.Count > 0 Then
            lstAttachments.AddRange(lstReportAttachments)
        End If
        Dim lstSlotAttachments As List(Of String)
        lstSlotAttachments = ExportAllSlotPatternsToTempFolder(AegisTemplateExportFolder)
        If lstSlotAttachments IsNot Nothing Then
            If lstSlotAttachments.Count > 0 Then
                lstAttachments.AddRange(lstSlotAttachments)
            End If
        End If
        msgSB = New StringBuilder()
        msgSB.AppendLine(UI_Strings.str_Project_Details)
        ' Add Project Header info to email message body
        msgSB.AppendFormat(UI_Strings.str_Name3, vbTab, myu.ActiveProject.Header.Id).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Created_By1, vbTab, myu.ActiveProject.Header.CreatedBy).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Created_On, vbTab, myu.ActiveProject.Header.CreateDate).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Last_Modified1, vbTab, myu.ActiveProject.Header.LastModifiedDate).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Keywords, vbTab, myu.ActiveProject.Header.Keywords).AppendLine()
        msgSB.AppendFormat(UI_Strings.str_Description1, vbTab, myu.ActiveProject.Header.Description).AppendLine()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The list overload sends every collected path; nothing here deletes the exported
            ' files, so they are still on disk while the email is being composed.
            EmailHelper.GenerateEmail("", String.Format(UI_Strings.str_Aegis_Project, myu.ActiveProject.Header.Id), msgSB.ToString(), lstAttachments)
        Catch ex As EmailHelperException
            MessageBox.Show(Me, ex.Message, UI_Strings.str_Aegis_Email_Exception)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads templates of four report types (ring set, blast, scenario, project) in that order into
    ''' one list, writes each one to tmpFolder and returns the written paths in that same order; a
    ''' type whose load returns Nothing is skipped.
    ''' </summary>
    Private Function ExportAllReportsToTempFolder(ByVal tmpFolder As String) As List(Of String)
        Dim lstAttachments = New List(Of String)()
        Dim slotPatterns As New List(Of Report)()
        For Each rt As Report.ReportType In New Report.ReportType() {Report.ReportType.RingSetReport, Report.ReportType.BlastReport, Report.ReportType.ScenarioReport, Report.ReportType.ProjectReport}
            Dim patterns As ObservableCollectionWithElementPropertyChanged(Of Report) = ReportBinarySaveFactory.LoadReportTemplatesOfType(rt, "", False)
            If IsNothing(patterns) = False Then slotPatterns.AddRange(patterns)
        Next

        If slotPatterns.Count > 0 Then
            ' Export all report templates to temporary folder.
            For Each reportTemplate In slotPatterns
                ' The attachment path is taken from SaveFileToFolder's return value rather than
                ' built here, so the list names the files as they were actually written.
                Dim tmpFileEmail As String = ReportBinarySaveFactory.SaveFileToFolder(reportTemplate, tmpFolder, ProjectConstants.ReportBinaryExtension, False)
                ' Keep track of file attachments for email.
                lstAttachments.Add(tmpFileEmail)
            Next
        End If
        ' Dispose of report templates from memory.
        slotPatterns.DisposeItemsAndClearList()
        ' The loaded reports have already been disposed and the list cleared, so only path strings
        ' leave this function; with no templates an empty list, never Nothing, comes back.
        Return lstAttachments
    End Function

    ''' <summary>
    ''' Loads all slot patterns with their previews and saves each one under the slot-pattern
    ''' extension into tmpFolder; when none load, the returned list is empty rather than Nothing.
    ''' </summary>
    Private Function ExportAllSlotPatternsToTempFolder(ByVal tmpFolder As String) As List(Of String)
        Dim strExtension As String = ProjectConstants.SlotPatternExtension
        Dim lstAttachments = New List(Of String)()
        Dim slotPatterns As ObservableCollectionWithElementPropertyChanged(Of SlotPattern) = ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews()
        If IsNothing(slotPatterns) = False AndAlso slotPatterns.Count > 0 Then
            ' Export all slot patterns to temporary folder.
            For Each pattern In slotPatterns
                Dim tmpFileEmail As String = SlotSaveObjectFactory.SaveFileToFolder(pattern, tmpFolder, strExtension, False)
                ' Keep track of file attachments for email.
                lstAttachments.Add(tmpFileEmail)
            Next
        End If

        Return lstAttachments
    End Function

    Private Function ExportImageGalleryToTempFolder(ByVal tmpFolder As String) As List(Of String)
        ' The extension comes from a UI string resource, not from ProjectConstants like the other
        ' exports.
        Dim extension As String = UI_Strings.str_Aegis_Image
        Dim lstImageGalleryAttachments = New List(Of String)()
        If IsNothing(myu.ReportImageGallery) = False AndAlso myu.ReportImageGallery.Count > 0 Then
            For Each imageItem In myu.ReportImageGallery
                ' The name is generated from the item's ID and extension inside tmpFolder, then
                ' unsafe characters are replaced with an underscore before the full path is built.
                Dim fileName As String = Paths.GenerateNewFileName(tmpFolder, imageItem.ID, extension)
                fileName = Paths.MakeSafeFilename(fileName, "_"c)
                ' The path is recorded before the file is written, so an item whose write throws
                ' has already been listed.
                Dim fileNamePath As String = Path.Combine(tmpFolder, fileName)
                ' Keep track of file attachments for email.
                lstImageGalleryAttachments.Add(fileNamePath)
                ' Save image item to export directory.
                Using sf = New GZipStream(New FileStream(fileNamePath, FileMode.Create), CompressionMode.Compress)
                    ' FileMode.Create overwrites any existing file at that path, and the item is
                    ' written through the GZipStream so the file holds compressed data; disposing
                    ' the GZipStream at the end of Using flushes it and closes the underlying file
                    ' stream.
                    imageItem.WriteToStream(sf, calmeZo.Aegis.Base.Version.MostRecent)
                End Using
            Next
        End If
        Return lstImageGalleryAttachments
    End Function

    Private Sub ExportAllTemplatesMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportAllTemplatesMenuItem.Click
        ExportAllTemplates()
    End Sub

    Private Sub ExportAllTemplates()
        Dim exportDir As String
        ' The folder dialog starts in the project's folder (its location is the folder, not the
        ' file); a project never saved has none, and the prompt falls back to the documents folder.
        ' An empty result means the user cancelled, and nothing is exported. The returned path
        ' lists are not needed here because the files stay in the chosen folder.
        exportDir = UserPrompts.BrowseFolderDialogPrompt(Me, UI_Strings.str_Select_Export_Folder, myu.ActiveProject.Header.Location)
        If Not String.IsNullOrEmpty(exportDir) Then
            ExportAllReportsToTempFolder(exportDir)
            ExportAllSlotPatternsToTempFolder(exportDir)
            ExportImageGalleryToTempFolder(exportDir)
        End If
    End Sub

    ''' <summary>
    ''' The null-conditional read gives the dialog Nothing instead of throwing when no dongle
    ''' license manager exists; Using disposes the dialog once ShowDialog returns.
    ''' </summary>
    Private Sub AboutButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles aboutButton.Click
        Using aboutAegisBox As AboutBox2 = New AboutBox2(myu)
            aboutAegisBox.AegisDongle = AegisLicenseManager.DongleLicenseManager?.AegisDongleKeyState
            aboutAegisBox.ShowDialog(Me)
        End Using
    End Sub

    Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        PrintMainForm()
    End Sub

    ''' <summary>
    ''' Despite its name this handler is wired to the print preview menu item, so both it and the
    ''' print button end in the same PrintMainForm path.
    ''' </summary>
    Private Sub aegisPictureButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintPreviewMenuItem.Click
        PrintMainForm()
    End Sub

    Private Sub CopyToClipboardMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyCapturePictureToClipboard()
    End Sub

    Private Sub PrintMainForm()
        ' The printable document is built from this form together with the project's CreatedBy
        ' value and handed to the preview.
        DisplayPrintPreview(CreatePrintableFormDocument(Me, myu.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyCapturePictureToClipboard()
        ' Passing True to SetDataObject keeps the captured picture on the clipboard after the
        ' application exits.
        Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

    ''' <summary>
    ''' Wired to DeleteUserSettingsButton, not to a menu item as the name suggests.
    ''' </summary>
    Private Sub RestoreDefaultSettingsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteUserSettingsButton.Click
        ResetApplicationSettings()
    End Sub

    Private Sub BackupSettingsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackupSettingsButton.Click
        ' Zips the settings to the default backup path; this call passes False as the second
        ' argument, while the desktop and save-as handlers pass True.
        Dim backupArchiveFilePath As String = Get_default_backup_file_name()
        ZipSettingsFolder(backupArchiveFilePath, False)
    End Sub

    Private Sub SaveToDesktopMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToDesktopMenuItem.Click
        ' The archive gets the standard backup file name but is placed in the user's desktop
        ' folder.
        Dim backupArchiveFilePath As String = Full_backup_file_path(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        ZipSettingsFolder(backupArchiveFilePath, True)
    End Sub

    Private Sub SaveSettingsAsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToMenuItem.Click
        Dim backupArchiveFilePath As String
        Dim savedArchiveFilePath As String
        backupArchiveFilePath = Get_default_backup_file_name()
        ' The save prompt starts in the default backup file's folder; when it returns nothing the
        ' user cancelled and no archive is written.
        savedArchiveFilePath = GetNewFileNameForZipFile(Path.GetDirectoryName(backupArchiveFilePath))
        If Not String.IsNullOrEmpty(savedArchiveFilePath) Then
            ZipSettingsFolder(savedArchiveFilePath, True)
        End If
    End Sub

    Private Sub DisplayBackupFolderMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisplayBackupFolderMenuItem.Click
        Dim settingsBackupFolder As String
        settingsBackupFolder = ProjectConstants.SettingsBackupFolderName
        ' The folder is created first so Explorer always opens an existing folder, even before any
        ' backup has been made.
        If Not Directory.Exists(settingsBackupFolder) Then
            Directory.CreateDirectory(settingsBackupFolder)
        End If
        Paths.OpenFilePathInExplorer(settingsBackupFolder)
    End Sub

    Private Sub EmailSettingsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendtoMenuItem.Click
        Dim backupArchiveFilePath As String
        Dim backupArchiveTempFolder As String
        ' A fixed temp subfolder is deleted recursively and recreated, so no archive left from an
        ' earlier run is lying beside the new one.
        backupArchiveTempFolder = Path.Combine(Path.GetTempPath(), "SettingsEmailTemp")
        If Directory.Exists(backupArchiveTempFolder) Then
            Directory.Delete(backupArchiveTempFolder, True)
        End If
        Directory.CreateDirectory(backupArchiveTempFolder)
        backupArchiveFilePath = Full_backup_file_path(backupArchiveTempFolder)
        ZipSettingsFolder(backupArchiveFilePath, False)
        ' The email is only built when zipping actually produced the archive file; otherwise the
        ' handler ends without a message.
        If File.Exists(backupArchiveFilePath) Then
            Dim subjectEmail As String
            Dim bodyEmail As String
            Me.Cursor = Cursors.WaitCursor
            subjectEmail = UI_Strings.str_Aegis_Settings_Attached
            ' The body carries the application version and the current time, formatted as
            ' yyyy-MM-dd_HH-mm-ss with the invariant culture so the digits and separators don't
            ' depend on the user's locale.
            bodyEmail = String.Format(UI_Strings.str_Aegis_Settings_Generated, My.Application.Info.Version.ToString(), DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss", CultureInfo.InvariantCulture))
            Try
                EmailHelper.GenerateEmail("", subjectEmail, bodyEmail, backupArchiveFilePath)
            Catch ex As EmailHelperException
                MessageBox.Show(Me, ex.Message, UI_Strings.str_Aegis_Email_Exception)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub RestoreSettingsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RestoreSettingsButton.Click
        ' Open archive and import Aegis settings file.
        Dim restoreSettingsInstance As RestoreSettings
        Dim settingsBackupFolder As String
        Dim backupArchiveFilePath As String
        Dim backupArchiveTempFolder As String
        settingsBackupFolder = ProjectConstants.SettingsBackupFolderName
        ' The backup folder is created so the open-file dialog can start in it even before any
        ' backup exists.
        If Not Directory.Exists(settingsBackupFolder) Then
            Directory.CreateDirectory(settingsBackupFolder)
        End If
        backupArchiveFilePath = UserPrompts.OpenFileDialogPrompt(Me, UI_Strings.str_Open, UI_Strings.str_Settings_Backup_File_zip_zip, settingsBackupFolder)
        If Not String.IsNullOrEmpty(backupArchiveFilePath) Then
            ' A separate fixed temp folder is cleared and recreated so files unpacked by an
            ' earlier restore can't mix with this archive's contents.
            backupArchiveTempFolder = Path.Combine(Path.GetTempPath(), "SettingsRestoreTemp")
            If Directory.Exists(backupArchiveTempFolder) Then
                Directory.Delete(backupArchiveTempFolder, True)
            End If
            Directory.CreateDirectory(backupArchiveTempFolder)
            restoreSettingsInstance = New RestoreSettings(myu, backupArchiveFilePath, backupArchiveTempFolder)
            ' ProcessSettingsArchive must run before Errors is read, because the error list is
            ' filled during processing.
            restoreSettingsInstance.ProcessSettingsArchive()
            ' Any errors are shown one per line under a header, but the restore form below still
            ' opens afterwards whether or not errors were reported.
            If restoreSettingsInstance.Errors IsNot Nothing AndAlso restoreSettingsInstance.Errors.Count > 0 Then
                Dim errorHeader As String = UI_Strings.str_The_following_reports_cannot_be
                Dim errorList As String = String.Join(Environment.NewLine, restoreSettingsInstance.Errors)
                MessageBox.Show(String.Format("{0}{1}{2}", errorHeader, Environment.NewLine, errorList), UI_Strings.str_Could_not_Load_the_Following_Reports, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
            Using restoreSettingsFileForm As RestoreSettingsForm = New RestoreSettingsForm(myu, restoreSettingsInstance)
                restoreSettingsFileForm.ShowDialog(Me)
            End Using
        End If
    End Sub

    Private Sub EmailInformationMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles emailButton.Click
        Try
            ' Opens a message to the fixed information address with a set subject, no body and no
            ' attachments, and without changing the cursor.
            EmailHelper.GenerateEmail(ProjectConstants.InformationEmailAddress, UI_Strings.str_Aegis_Information_Request, String.Empty)
        Catch ex As EmailHelperException
            MessageBox.Show(Me, ex.Message, UI_Strings.str_Aegis_Email_Exception)
        End Try
    End Sub

    Private Sub EmailLogsMostRecentMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EmailLogsMostRecentButton.Click
        ' False asks EmailLogs for only the most recent logs; the all-logs handler below passes
        ' True.
        EmailLogs(False)
    End Sub

    Private Sub EmailLogsAllMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EmailLogsAllButton.Click
        EmailLogs(True)
    End Sub

#End Region 'Moved Friend Methods from Main file

#Region "Moved Friend Properties from Main file"

#End Region 'Moved Friend Properties from Main file

End Class
