' Debug menu handlers that run health checks on the active blast, on slot pattern files and on the
' active project, plus an experimental backup and restore of settings archives and the
' registration of debug buttons. Each check handler clears panel_preview and reuses one lazily
' created BasicDebugOutputControl held in _basicDebugOutputControl. Each check then prepends a
' timestamped header and its result to that control's text, so the newest run sits at the top and
' earlier runs stay below it. Backup and restore each work through a fixed folder under the system
' temp path that is deleted before use. The button-list methods register handlers through qug,
' quc, qud and que.
Imports System.ComponentModel
Imports System.IO
Imports DevComponents
Imports Aegis.Debugging
Imports UUBase.Common.Core

Partial Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Passed to BackupSettings as its FlatFileRepository when BackupHanaroState builds a backup.
    ''' </summary>
    Private _compressedFlatFileRepositoryService As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
    ''' <summary>
    ''' Shared output pane for every health check in this file; it is created on first use and then
    ''' kept, so its text builds up across clicks, even between different kinds of check.
    ''' </summary>
    Private _basicDebugOutputControl As BasicDebugOutputControl

    Private Sub BlastHealthCheckButton_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DotNetBar.ButtonItem))

        ' Detaches whatever preview is showing, including the output control itself, which is
        ' added back below; the control object survives, so its accumulated text is not lost.
        panel_preview.Controls.Clear()

        ' Only the first check of any kind builds the control, and only then is its text cleared;
        ' later clicks keep the existing text.
        If _basicDebugOutputControl Is Nothing Then
            _basicDebugOutputControl = New BasicDebugOutputControl()
            _basicDebugOutputControl.RichTextBox1.Clear()
        End If

        panel_preview.Controls.Add(_basicDebugOutputControl)
        _basicDebugOutputControl.Dock = DockStyle.Fill

        ' The ?. on ActiveScenario sends a missing scenario into this branch instead of throwing;
        ' the message is prepended with no separator, so it runs straight into any earlier text.
        If _global Is Nothing OrElse _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario?.ActiveBlast Is Nothing Then
            _basicDebugOutputControl.RichTextBox1.Text = "No active blast" & _basicDebugOutputControl.RichTextBox1.Text
            Return
        End If

        ' The blast passed here is the scenario's own ActiveBlast, which the guard above has
        ' already confirmed is set.
        Dim result = BlastHealthChecks.CheckForInvalidDelays(_global.ActiveProject.ActiveScenario,
                                                             _global.ActiveProject.ActiveScenario.ActiveBlast)

        ' Prepending keeps the newest run first: after runs A then B the box reads header B,
        ' result B, header A, result A.
        _basicDebugOutputControl.RichTextBox1.Text =
            $"================={Date.Now}=================" & Environment.NewLine &
            result.ToString & Environment.NewLine &
            _basicDebugOutputControl.RichTextBox1.Text

    End Sub

    Private Sub SlotPatternHealthCheckButton_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        ' The interpolation only injects a literal, giving a dialog filter of the form "Slot
        ' Pattern Files|*" followed by the extension constant.
        Dim filter As String = $"{"Slot Pattern Files"}|*{ProjectConstants.SlotPatternExtension}"

        Dim fileNames As String() = Aegis.Common.UserPrompts.OpenFileDialogPrompt(Nothing,
                                                                                  "Select Slot Pattern Files",
                                                                                  filter,
                                                                                  True)

        ' On a Nothing or empty selection the handler returns before the output control is added,
        ' so the preview panel is left empty.
        If fileNames Is Nothing OrElse fileNames.Length = 0 Then
            Return
        End If

        If _basicDebugOutputControl Is Nothing Then
            _basicDebugOutputControl = New BasicDebugOutputControl()
            _basicDebugOutputControl.RichTextBox1.Clear()
        End If

        panel_preview.Controls.Add(_basicDebugOutputControl)

        _basicDebugOutputControl.Dock = DockStyle.Fill

        'go through each file
        For Each fileToLoad As String In fileNames
            ' Each path's extension is compared with the constant ignoring case, so a file whose
            ' extension differs only in letter case is still checked, while any other file is
            ' skipped with no message.
            If String.Equals(Path.GetExtension(fileToLoad), ProjectConstants.SlotPatternExtension, StringComparison.InvariantCultureIgnoreCase) Then
                Dim loadItem = SlotSaveObjectFactory.LoadFromFile(fileToLoad)
                ' A file for which LoadFromFile returns Nothing is also skipped without any
                ' output.
                If loadItem IsNot Nothing Then
                    Dim slotCheckResult = SlotPatternHealthChecks.CheckForInvalidHoleSequences(loadItem)
                    ' Each file gets its own header and result, prepended in turn, so the last
                    ' file in the selection ends up at the top.
                    _basicDebugOutputControl.RichTextBox1.Text = $"================={Date.Now}=================" & Environment.NewLine &
                                                                 slotCheckResult.ToString & Environment.NewLine &
                                                                 _basicDebugOutputControl.RichTextBox1.Text
                End If
            End If
        Next

    End Sub

    Private Sub ProjectHealthCheckButton_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        If _basicDebugOutputControl Is Nothing Then
            _basicDebugOutputControl = New BasicDebugOutputControl()
            _basicDebugOutputControl.RichTextBox1.Clear()
        End If

        panel_preview.Controls.Add(_basicDebugOutputControl)
        _basicDebugOutputControl.Dock = DockStyle.Fill

        ' Only _global is tested here; ActiveProject is handed to the check as it is.
        If _global Is Nothing Then
            _basicDebugOutputControl.RichTextBox1.Text = "No active project" & _basicDebugOutputControl.RichTextBox1.Text
            Return
        End If

        Dim result = ProjectHealthChecks.CheckForNullDatabaseProducts(_global.ActiveProject)

        _basicDebugOutputControl.RichTextBox1.Text =
            $"================={Date.Now}=================" & Environment.NewLine &
            result.ToString & Environment.NewLine &
            _basicDebugOutputControl.RichTextBox1.Text
    End Sub

    Private Sub ProjectHealthCheckButton_Click_1(sender As Object, e As EventArgs)
        qtz(CType(sender, DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        If _basicDebugOutputControl Is Nothing Then
            _basicDebugOutputControl = New BasicDebugOutputControl()
            _basicDebugOutputControl.RichTextBox1.Clear()
        End If

        panel_preview.Controls.Add(_basicDebugOutputControl)
        _basicDebugOutputControl.Dock = DockStyle.Fill

        If _global Is Nothing Then
            _basicDebugOutputControl.RichTextBox1.Text = "No active project" & _basicDebugOutputControl.RichTextBox1.Text
            Return
        End If

        'Shows a list of all objects which have empty collections and also child properties that are null.

        Dim result = ProjectHealthChecks.CheckForEmptyObjectsAndCollections(_global.ActiveProject)

        ' Unlike the earlier checks, the result follows the header with no newline between them,
        ' and a blank line separates it from earlier output.
        _basicDebugOutputControl.RichTextBox1.Text =
            $"================={Date.Now}=================" & result.ToString & Environment.NewLine & Environment.NewLine & _basicDebugOutputControl.RichTextBox1.Text
    End Sub

    Private Sub PCFHealthCheckButton_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        If _basicDebugOutputControl Is Nothing Then
            _basicDebugOutputControl = New BasicDebugOutputControl()
            _basicDebugOutputControl.RichTextBox1.Clear()
        End If

        panel_preview.Controls.Add(_basicDebugOutputControl)
        _basicDebugOutputControl.Dock = DockStyle.Fill

        If _global Is Nothing Then
            _basicDebugOutputControl.RichTextBox1.Text = "No active project" & _basicDebugOutputControl.RichTextBox1.Text
            Return
        End If

        ' The three counts come from three separate calls over the same active project.
        Dim n1 = ProjectHealthChecks.GetNumberOfNullDetonators(_global.ActiveProject)
        Dim n2 = ProjectHealthChecks.GetNumberOfNullPrimers(_global.ActiveProject)
        Dim n3 = ProjectHealthChecks.GetNumberOfNullExplosives(_global.ActiveProject)

        ' {0} is the line break, so n1 = 2, n2 = 0, n3 = 1 gives a new line with "Null Detonators:
        ' 2 ", then "Null Primers: 0", then "Null Explosives: 1", each on its own line.
        Dim msg = String.Format("{0}Null Detonators: {1} {0}Null Primers: {2}{0}Null Explosives: {3}", Environment.NewLine, n1, n2, n3)

        _basicDebugOutputControl.RichTextBox1.Text =
            $"================={Date.Now}=================" & msg & Environment.NewLine & Environment.NewLine & _basicDebugOutputControl.RichTextBox1.Text
    End Sub

    Private Sub CheckForInvalidBlastIDS_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DotNetBar.ButtonItem))

        Dim msg As String = Nothing

        panel_preview.Controls.Clear()

        If _basicDebugOutputControl Is Nothing Then
            _basicDebugOutputControl = New BasicDebugOutputControl()
            _basicDebugOutputControl.RichTextBox1.Clear()
        End If

        panel_preview.Controls.Add(_basicDebugOutputControl)
        _basicDebugOutputControl.Dock = DockStyle.Fill

        If _global Is Nothing Then
            _basicDebugOutputControl.RichTextBox1.Text = "No active project" & _basicDebugOutputControl.RichTextBox1.Text
            Return
        End If

        ' For n = 3 the message is a line break followed by "Invalid Blast ID: 3", which is then
        ' placed after the header.
        Dim n = ProjectHealthChecks.GetNumberOfInvalidBlastIDs(_global.ActiveProject)
        msg = $"{Environment.NewLine}Invalid Blast ID: {n}"

        _basicDebugOutputControl.RichTextBox1.Text =
            $"================={Date.Now}=================" & msg & Environment.NewLine & Environment.NewLine & _basicDebugOutputControl.RichTextBox1.Text

    End Sub

    Private Function GetBackupRestoreDebugButtons() As List(Of DotNetBar.ButtonItem)

        Dim items As New List(Of DotNetBar.ButtonItem)

        ' Both buttons are placed under the same "Hanaro pattern restore" label.
        qug("Hanaro pattern restore", quc("Hanaro Backup Restore", AddressOf RestoreHanaroBackupExperimental_Click, False))

        ' The "Restore Delay Data" button is wired to BackupHanaroState.
        qug("Hanaro pattern restore", quc("Restore Delay Data", AddressOf BackupHanaroState, False))

        Return items

    End Function

    Private Sub RestoreHanaroBackupExperimental_Click(sender As Object, e As EventArgs)
        Dim backupFolder As String

        qtz(CType(sender, DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        ' The folder constant is used directly as the path both to check and to offer as the
        ' dialog's starting folder.
        backupFolder = ProjectConstants.SettingsBackupFolderName

        ' Creating the folder when it is absent gives the dialog an existing folder to open in,
        ' though it will hold no archives yet.
        If Not Directory.Exists(backupFolder) Then
            'No backups
            Directory.CreateDirectory(backupFolder)
        End If

        Dim settingsFile As String = Aegis.Common.UserPrompts.OpenFileDialogPrompt(Me,
                                                                      "Please select your saved project file.",
                                                                      "Aegis Project Archive Files|*.apf",
                                                                      backupFolder)

        ' A cancelled or empty selection ends the handler before any temp folder or restore work
        ' is touched.
        If String.IsNullOrEmpty(settingsFile) Then
            Return
        End If

        'get a temp path
        Dim tempPath As String = IO.Path.Combine(System.IO.Path.GetTempPath(), "AegisTempFolderBackups")

        ' Deleting the folder recursively and then recreating it means RestoreSettings always
        ' starts with an empty working folder, so files left by an earlier restore cannot mix with
        ' this archive's contents.
        If Directory.Exists(tempPath) Then
            Directory.Delete(tempPath, True)
        End If

        Directory.CreateDirectory(tempPath)

        Dim rs As New RestoreSettings(_global,
                                      settingsFile,
                                      tempPath)

        ' Both calls run in this order on one RestoreSettings built from _global, the chosen
        ' archive and the freshly emptied temp folder.
        rs.ProcessSettingsArchive()
        rs.RestoreAllSettingsAndDatabases()

        ' Shown once both calls have returned.
        MessageBox.Show(Me, "Hanaro pattern restore carried out Successfully!", "Hanaro Backups Complete")
        Return

    End Sub

    Private Sub BackupHanaroState(sender As Object, e As EventArgs)

        qtz(CType(sender, DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        Dim nameTemplate As String = "ExperimentalBackup"
        Dim backupFolder As String = ProjectConstants.SettingsBackupFolderName
        ' The "dd-MMMM-yyyy HH-mm" format uses hyphens instead of colons, and the invariant
        ' culture spells the month name in English whatever the user's locale.
        Dim saveName As String = String.Format("ExperimentalBackup_venue_{0}", Date.Now.ToString("dd-MMMM-yyyy HH-mm", System.Globalization.CultureInfo.InvariantCulture))
        ' The proposed name goes through GenerateNewFileName with the backup folder and template
        ' first, and only then through MakeSafeFilename with '_' as its replacement character.
        saveName = UUBase.Common.files.Paths.GenerateNewFileName(backupFolder, saveName, nameTemplate)

        saveName = UUBase.Common.files.Paths.MakeSafeFilename(saveName, "_"c)

        'check that the settings folder path exists
        If Not Directory.Exists(backupFolder) Then
            ' The folder is ensured here so that the save dialog has an existing starting folder.
            Directory.CreateDirectory(backupFolder)
        End If

        'get a file name from the user
        Dim objectName As String = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me,
                                                                           "Save Experimental Backup",
                                                                           "Aegis Project Archive Files|*.apf",
                                                                           saveName,
                                                                           backupFolder)

        ' Cancelling the save dialog ends the handler before any temp folder is touched or any
        ' backup is written.
        If String.IsNullOrEmpty(objectName) Then
            Exit Sub
        End If

        'Make our temp path: Experimental Backup File
        Dim tempPath As String = IO.Path.Combine(System.IO.Path.GetTempPath(), "ExperimentalBackupFolder")

        'If we have a temp path from before, delete any old contents
        If Directory.Exists(tempPath) Then
            ' Unlike the restore path, this folder is only deleted here, not recreated, before
            ' Backup receives it.
            Directory.Delete(tempPath, True)
        End If

        ' The object initializer sets FlatFileRepository before Backup runs.
        Dim backup As New BackupSettings(_global) With {
            .FlatFileRepository = _compressedFlatFileRepositoryService
        }

        ' Backup receives the temp folder path and the archive path the user chose in the save
        ' dialog.
        backup.Backup(tempPath, objectName)

        'Need to display the saved settings file location in the expected way...
        UUBase.Common.files.Paths.OpenFilePathInExplorer(objectName)

    End Sub

    ''' <summary>
    ''' Registers three buttons under a shared "Settings Backup" label, each with its own handler.
    ''' </summary>
    Private Sub RestoreBackupDebugButtons()
        qug("Settings Backup", quc("Settings Backup Action 1", AddressOf SettingsBackupAction1_Click, False))
        qug("Settings Backup", quc("Settings Backup Action 2", AddressOf SettingsBackupAction2_Click, False))
        qug("Settings Backup", quc("Settings Backup Action 3", AddressOf SettingsBackupAction3_Click, False))
    End Sub

    Private Function GetDebugButtons() As List(Of DotNetBar.ButtonItem)
        Const debugLabel As String = "Debugging"

        Dim items As New List(Of DotNetBar.ButtonItem)

        ' Each quc call pairs a caption with a handler and a Boolean that varies between False and
        ' True from button to button; qug places the result under debugLabel.
        qug(debugLabel, quc("Debug Action 1", AddressOf DebugAction01_Click, False))
        qug(debugLabel, quc("Debug Action 2", AddressOf DebugAction02_Click, False))
        qug(debugLabel, quc("Debug Action 3", AddressOf DebugAction03_Click, False))
        qug(debugLabel, quc("Debug Action 4", AddressOf DebugAction04_Click, False))
        qug(debugLabel, quc("Debug Action 5", AddressOf DebugAction05_Click, True))
        qug(debugLabel, quc("Debug Action 6", AddressOf DebugAction06_Click, True))
        qug(debugLabel, quc("Debug Action 7", AddressOf DebugAction07_Click, False))
        qug(debugLabel, quc("Debug Action 8", AddressOf DebugAction08_Click, True))
        qug(debugLabel, quc("Debug Action 9", AddressOf DebugAction09_Click, True))
        qug(debugLabel, quc("Debug Action 10", AddressOf DebugAction10_Click, True))
        qug(debugLabel, quc("Debug Action 11", AddressOf DebugAction11_Click, False))
        qug(debugLabel, quc("Debug Action 12", AddressOf DebugAction12_Click, True))
        qug(debugLabel, quc("Debug Action 13", AddressOf DebugAction13_Click, True))
        qug(debugLabel, quc("Debug Action 14", AddressOf DebugAction14_Click, True))
        qug(debugLabel, quc("Debug Action 15", AddressOf DebugAction15_Click, True))
        qug(debugLabel, quc("Debug Action 16", AddressOf DebugAction16_Click, True))
        qug(debugLabel, quc("Debug Action 17", AddressOf DebugAction17_Click, True))
        qug(debugLabel, quc("Debug Action 18", AddressOf DebugAction18_Click, True))

        ' The grouping pattern: qud builds a parent item, que attaches captioned children with
        ' their handlers, and only then is the parent handed to qug.
        Dim group1 As DotNetBar.ButtonItem = qud("Debug Group 1")
        que(group1, "Debug Action 19", AddressOf DebugAction19_Click, True)
        qug(debugLabel, group1)

        Dim group2 As DotNetBar.ButtonItem = qud("Debug Group 2")
        que(group2, "Debug Action 20", AddressOf DebugAction20_Click, True)
        que(group2, "Debug Action 21", AddressOf DebugAction21_Click, True)
        qug(debugLabel, group2)

        Dim group3 As DotNetBar.ButtonItem = qud("Debug Group 3")
        que(group3, "Debug Action 22", AddressOf DebugAction22_Click, True)
        que(group3, "Debug Action 23", AddressOf DebugAction23_Click, True)
        qug(debugLabel, group3)

        Dim group4 As DotNetBar.ButtonItem = qud("Debug Group 4")
        que(group4, "Debug Action 24", AddressOf DebugAction24_Click, True)
        qug(debugLabel, group4)

        Dim group5 As DotNetBar.ButtonItem = qud("Debug Group 5")
        que(group5, "Debug Action 25", AddressOf DebugAction25_Click, False)
        que(group5, "Debug Action 26", AddressOf DebugAction26_Click, True)
        que(group5, "Debug Action 27", AddressOf DebugAction27_Click, True)
        qug(debugLabel, group5)

        Dim group6 As DotNetBar.ButtonItem = qud("Debug Group 6")
        ' All three options share DebugGroupOption_Click, so the sender passed to that handler is
        ' the only thing that tells them apart.
        que(group6, "Debug Option A", AddressOf DebugGroupOption_Click, True)
        que(group6, "Debug Option B", AddressOf DebugGroupOption_Click, True)
        que(group6, "Debug Option C", AddressOf DebugGroupOption_Click, True)
        qug(debugLabel, group6)

        ' The final four standalone actions are registered after the six groups.
        qug(debugLabel, quc("Debug Action 28", AddressOf DebugAction28_Click, False))
        qug(debugLabel, quc("Debug Action 29", AddressOf DebugAction29_Click, False))
        qug(debugLabel, quc("Debug Action 30", AddressOf DebugAction30_Click, False))
        qug(debugLabel, quc("Debug Action 31", AddressOf DebugAction31_Click, False))

        Return items

    End Function

End Class
