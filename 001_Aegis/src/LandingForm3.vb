' Start screen that lists the recent projects from the shared settings in a grid and lets the user
' open one, browse for a project file, start a new one or open other tools. Opening from the grid,
' the context menu or the OK button goes through OpenRecentItem and then OpenProjectFromFile,
' which sets the settings' active project. The form closes only when a load succeeds. A hidden
' Ctrl+Shift+E shortcut unpacks a compressed exception file into a folder of report text,
' screenshots, licence bytes and any embedded project. A handler on the settings' PropertyChanged,
' added in the constructor and removed on closing, keeps the Break2D button in step with the
' licence.
Imports System.IO
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities.Serialization.Binary
Imports Serilog
Imports CalteNor
Imports icons = Aegis.My.Resources
Public Class LandingForm3

#Region "Properties"

    ''' <summary>
    ''' Backing field for log, filled on first access rather than at type load.
    ''' </summary>
    Private Shared _log As ILogger

    Private Shared ReadOnly Property log As ILogger
        Get
            If _log Is Nothing Then
                _log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of LandingForm3)()
            End If
            Return _log
        End Get
    End Property

    ''' <summary>
    ''' Grid data source wrapping the settings' recent list; a BindingList built over an IList wraps
    ''' it rather than copying it, so removals here also reach _global.RecentDocuments.
    ''' </summary>
    Private _recentDocuments As System.ComponentModel.BindingList(Of ProjectHeader)

#End Region

#Region "Methods"

    ''' <summary>The start screen over the program's settings: their recent projects listed, their licence followed.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        ' Must run before grid setup, which reads _global.RecentDocuments.
        MyBase.New(globalSettings)
        InitializeComponent()
        SetupRecentDocumentsGrid()
        ' Removed again in LandingForm3_FormClosing, so the settings object does not go on calling
        ' into a closed form.
        AddHandler _global.PropertyChanged, AddressOf OnGlobalSettingsPropertyChanged
    End Sub

    ''' <summary>
    ''' Builds five read-only columns, each bound by DataPropertyName to a ProjectHeader property,
    ''' and wires the row context menu to the same handlers the buttons use.
    ''' </summary>
    Private Sub SetupRecentDocumentsGrid()
        Dim locationColumn = New GridColumn(My.Resources.UI_Strings.str_Location) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .HeaderText = My.Resources.UI_Strings.str_Location,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = "Location",
            .MinimumWidth = 140
        }

        Dim projectColumn = New GridColumn(My.Resources.UI_Strings.str_Project) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .HeaderText = My.Resources.UI_Strings.str_Project,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = "Id",
            .MinimumWidth = 150
        }

        Dim ownerColumn = New GridColumn(My.Resources.UI_Strings.str_Created_By) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .HeaderText = My.Resources.UI_Strings.str_Created_By,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = "CreatedBy",
            .MinimumWidth = 100
        }

        Dim lastModifiedColumn = New GridColumn(My.Resources.UI_Strings.str_Last_Modified) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .HeaderText = My.Resources.UI_Strings.str_Last_Modified,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = "LastModifiedDate",
            .EditorType = GetType(DateTime),
            .MinimumWidth = 140
        }

        Dim createdDateColumn = New GridColumn(My.Resources.UI_Strings.str_Create_Date) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .HeaderText = My.Resources.UI_Strings.str_Create_Date,
            .AllowEdit = False,
            .ReadOnly = True,
            .DataPropertyName = "CreateDate",
            .EditorType = GetType(DateTime),
            .MinimumWidth = 140
        }

        ' Built after the columns are defined but before the grid's data source is set.
        _recentDocuments = New System.ComponentModel.BindingList(Of ProjectHeader)(_global.RecentDocuments)

        With recentDocumentsGrid.PrimaryGrid
            .MultiSelect = True
            .DataSource = _recentDocuments
            .SelectionGranularity = SelectionGranularity.Row
            .InitialSelection = RelativeSelection.First
            ' Turned off so only the five columns added below appear. They show in the order added
            ' (project, owner, modified, created, location), not the order they are declared.
            .AutoGenerateColumns = False
            .ShowRowHeaders = False
            .Columns.Add(projectColumn)
            .Columns.Add(ownerColumn)
            .Columns.Add(lastModifiedColumn)
            .Columns.Add(createdDateColumn)
            .Columns.Add(locationColumn)
        End With

        ' Each menu event is routed to the handler used by the matching toolbar action, so both
        ' paths behave the same.
        Dim fileContextMenu = New FileRowContextMenu
        recentDocumentsGrid.CellContextMenu = fileContextMenu
        AddHandler recentDocumentsGrid.MouseClick, AddressOf recentDocumentsGrid.MouseClickHandler_Click
        AddHandler fileContextMenu.OpenPressed, AddressOf OpenRecentMenuItem_Click
        AddHandler fileContextMenu.OpenFileLocationPressed, AddressOf OpenDirectoryToolStripMenuItem_Click
        AddHandler fileContextMenu.RemoveItemFromListPressed, AddressOf RemoveFromListToolStripMenuItem_Click
    End Sub

    ''' <summary>
    ''' Returns True only when Project.LoadFromFile completes. Known version errors get a specific
    ''' message and return False. Any other exception passes through the inner Finally, so the form
    ''' is already re-enabled when the outer Catch shows its message.
    ''' </summary>
    Private Function OpenProjectFromFile(filepath As String) As Boolean
        Try
            ' Disabled during the load so the user cannot start a second open or close the form
            ' mid-load.
            Me.Enabled = False
            Try
                _global.ActiveProject = Project.LoadFromFile(filepath, Owner, _global)
                ' A project that has just been loaded has no unsaved edits yet, so the flag is
                ' cleared here.
                _global.ActiveProject.IsDirty = False
                Application.DoEvents()
            Catch ex As calmeZo.Aegis.Base.Exceptions.NewerReleaseOfAegisException
                calmeZo.UI.Controls.Dialogs.CustomMessageBox.ShowOk(
                    Me,
                    calmeZo.GlobalResources.Localizable.Common.str_Failed_to_open_project,
                    String.Format(calmeZo.GlobalResources.Localizable.Common.str_Project_saved_in_newer_version_of_Aegis,
                                  ex.ReleaseName),
                    calmeZo.UI.Controls.Modules.MessageType.Error)
                Return False
            Catch ex As VersionReadNotSupportedException
                calmeZo.UI.Controls.Dialogs.CustomMessageBox.ShowOk(
                    Me,
                    calmeZo.GlobalResources.Localizable.Common.str_Failed_to_open_project,
                    String.Format(calmeZo.GlobalResources.Localizable.Common.str_Unsupported_version, ex.ObjectName, ex.VersionRead),
                    calmeZo.UI.Controls.Modules.MessageType.Error)
                Return False
            Finally
                Me.Enabled = True
            End Try
        Catch ex As Exception
            MessageBox.Show(
                Me,
                ex.Message,
                My.Resources.UI_Strings.str_Cannot_Open_Project,
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Does nothing without a selection. The file path is Location joined with Id plus the project
    ''' extension, so a header with Id "Pump" resolves to "&lt;Location&gt;\Pump" plus that
    ''' extension.
    ''' </summary>
    Private Sub OpenRecentItem()
        If recentDocumentsGrid.SuperGridControl1.GetSelectedElements().Count < 1 Then Return

        Dim header As ProjectHeader = GetCurrentSelectedDocument()
        If header Is Nothing Then Return
        Application.DoEvents()
        Dim filePath As String = Path.Combine(header.Location, header.Id & ProjectConstants.ProjectFileExtension)
        If File.Exists(filePath) Then
            ' Closed once the form is enabled again: a disabled form ignores Close under Mono.
            If OpenProjectFromFile(filePath) Then Close()
        Else
            MessageBox.Show(Me, My.Resources.UI_Strings.str_The_selected_file_doesn_exist, My.Resources.UI_Strings.str_File_Not_Found, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' A missing file also drops the entry from the recent list, so it is not offered
            ' again.
            _recentDocuments.Remove(header)
        End If
    End Sub

    ''' <summary>
    ''' Reads the active row but returns Nothing when nothing is selected, or when the row's data
    ''' item is not a ProjectHeader.
    ''' </summary>
    Private Function GetCurrentSelectedDocument() As ProjectHeader
        Dim row = TryCast(recentDocumentsGrid.PrimaryGrid.ActiveRow, GridRow)
        If row Is Nothing OrElse recentDocumentsGrid.SuperGridControl1.GetSelectedElements().Count = 0 Then
            Return Nothing
        Else
            Return TryCast(row.DataItem, ProjectHeader)
        End If
    End Function

    ''' <summary>
    ''' Removes every selected row's header from the bound list and skips rows without a
    ''' ProjectHeader. This path supports multi-selection, unlike opening.
    ''' </summary>
    Private Sub RemoveSelectedDocuments()
        Dim selectedRows = recentDocumentsGrid.PrimaryGrid.GetSelectedRows()
        For Each element In selectedRows
            Dim row As GridRow = TryCast(element, GridRow)
            If Not row Is Nothing Then
                Dim rowHeader = TryCast(row.DataItem, ProjectHeader)
                If Not rowHeader Is Nothing Then
                    _recentDocuments.Remove(rowHeader)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes UserComment.txt. FileMode.Create replaces any earlier copy, and UTF8Encoding(False)
    ''' writes no byte-order mark.
    ''' </summary>
    Private Sub CreateExceptionFile(outputDir As String, handler As Common.ExceptionHandler)
        Using fileStream As New FileStream(Path.Combine(outputDir, "UserComment.txt"), FileMode.Create)
            Dim sb As New Text.StringBuilder
            With sb
                .AppendFormat(My.Resources.UI_Strings.str_Name2, handler.ApplicationName).AppendLine
                .AppendFormat(My.Resources.UI_Strings.str_Version, handler.ApplicationVersion).AppendLine
                .AppendFormat(My.Resources.UI_Strings.str_Time_Occurred, handler.TimeOccurred).AppendLine
                .AppendFormat(My.Resources.UI_Strings.str_Email1, handler.EmailAddress).AppendLine
                .AppendFormat(My.Resources.UI_Strings.str_User_Comment, handler.UserComment).AppendLine
                ' Each section below is a title, a dashed rule, its content, then two blank lines
                ' to separate it from the next.
                .AppendLine
                .AppendLine
                .AppendLine(My.Resources.UI_Strings.str_OS_Information1)
                .AppendLine("-----------------------------")
                .AppendLine(handler.OSVersionInformation)
                .AppendLine
                .AppendLine
                .AppendLine(My.Resources.UI_Strings.str_Exception_Message)
                .AppendLine("-----------------------------")
                .AppendLine(handler.ExceptionMessage)
                .AppendLine
                .AppendLine
                .AppendLine(My.Resources.UI_Strings.str_Exception_Source)
                .AppendLine("-----------------------------")
                .AppendLine(handler.ExceptionSource)
                .AppendLine
                .AppendLine
                .AppendLine(My.Resources.UI_Strings.str_Exception_Type)
                .AppendLine("-----------------------------")
                .AppendLine(handler.ExceptionType)
                .AppendLine
                .AppendLine
                .AppendLine(My.Resources.UI_Strings.str_Stack_Trace1)
                .AppendLine("-----------------------------")
                .AppendLine(handler.StackTrace)
                .AppendLine
                .AppendLine
            End With

            Using writer As New IO.StreamWriter(fileStream, New Text.UTF8Encoding(False))
                writer.Write(sb.ToString())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes nothing when the capture list is null or empty. Otherwise files are numbered from 1,
    ''' for example 1_ScreenCapture.png and 2_ScreenCapture.png, replacing any older file of the
    ''' same name.
    ''' </summary>
    Private Sub CreateScreenCapturesFile(outputDir As String, handler As Common.ExceptionHandler)
        If handler.ScreenCaptures Is Nothing Then
            Return
        End If

        If handler.ScreenCaptures.Count <= 0 Then
            Return
        End If
        Dim count As Integer = 1
        For Each image In handler.ScreenCaptures
            Dim imageFile = Path.Combine(outputDir, String.Format("{0}_{1}", count, "ScreenCapture.png"))

            If File.Exists(imageFile) Then
                File.Delete(imageFile)
            End If
            image.Save(imageFile, System.Drawing.Imaging.ImageFormat.Png)
            count += 1
        Next
    End Sub

    ''' <summary>
    ''' Same numbering scheme as the screenshots, for example 1_License.ascii. Each byte array is
    ''' written unchanged, and a null or empty list writes nothing.
    ''' </summary>
    Private Sub CreateLicensesFile(outputDir As String, handler As Common.ExceptionHandler)
        If handler.Licenses Is Nothing Then
            Return
        End If
        If handler.Licenses.Count <= 0 Then
            Return
        End If
        Dim count As Integer = 1

        For Each license As Byte() In handler.Licenses
            Dim licenseFile = Path.Combine(outputDir, String.Format("{0}_{1}", count, "License.ascii"))

            If File.Exists(licenseFile) Then
                File.Delete(licenseFile)
            End If
            IO.File.WriteAllBytes(licenseFile, license)
            count += 1
        Next
    End Sub

    ''' <summary>
    ''' Unpacks a chosen exception file into a sibling folder, restores any embedded project as the
    ''' active project, shows the folder and closes the form.
    ''' </summary>
    Private Sub OpenExceptionFile()

        Dim handler As Common.ExceptionHandler
        Dim outputDir As String

        Dim exceptionFile = Common.UserPrompts.OpenFileDialogPrompt(Me,
                                        My.Resources.UI_Strings.str_Select_calmeZo_Aegis_exception_File1,
            String.Format(My.Resources.UI_Strings.str_calmeZo_Aegis_Exceptions,
                          ProjectConstants.ExceptionFileExtension),
            ProjectConstants.DefaultExceptionFolderPath)

        ' An empty result means the dialog was cancelled, so nothing happens.
        If Not String.IsNullOrEmpty(exceptionFile) Then
            handler = Nothing

            ' The file is gzip-compressed. ExceptionHandler reads from the decompressing stream,
            ' and the Using block disposes the stream afterwards.
            Using readStream = New System.IO.Compression.GZipStream(
                New FileStream(exceptionFile, FileMode.Open),
                System.IO.Compression.CompressionMode.Decompress)
                handler = New Common.ExceptionHandler(readStream)
            End Using

            ' The output folder sits beside the file and takes its name without the extension, so
            ' reports\crash.ext unpacks into reports\crash.
            outputDir = Path.Combine(Path.GetDirectoryName(exceptionFile), Path.GetFileNameWithoutExtension(exceptionFile))
            If Not Directory.Exists(outputDir) Then
                Directory.CreateDirectory(outputDir)
            End If

            CreateExceptionFile(outputDir, handler)
            CreateScreenCapturesFile(outputDir, handler)
            CreateLicensesFile(outputDir, handler)

            If handler.CurrentProject IsNot Nothing Then
                Dim projectFile As String = Path.Combine(outputDir, handler.CurrentProject.Header.Id & ProjectConstants.ProjectFileExtension)
                If File.Exists(projectFile) Then
                    File.Delete(projectFile)
                End If
                ' The embedded project is re-saved at the most recent format, then loaded back
                ' from disk through the normal load path.
                handler.CurrentProject.saveAs(projectFile, calmeZo.Aegis.Base.Version.MostRecent)
                _global.ActiveProject = Project.LoadFromFile(projectFile, Owner, _global)
            End If

            UUBase.Common.Files.Paths.OpenFilePathInExplorer(outputDir)
            Application.DoEvents()
            Close()
        End If
    End Sub

    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only the exact Ctrl+Shift combination triggers this. With Alt also held, ModifierKeys no
        ' longer equals the mask.
        If e.KeyCode = Keys.E Then
            If Control.ModifierKeys = (Keys.Control Or Keys.Shift) Then
                OpenExceptionFile()
            End If
        End If
    End Sub

    Private Sub LandingForm3_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SIMULATION_PROJECTS_LANDING_PAGE)
    End Sub

    ''' <summary>
    ''' PropertyChanged may come from a thread other than the UI thread, so the button update is
    ''' marshalled with Invoke. Break2D is enabled only when a licence exists and it allows break.
    ''' </summary>
    Protected Overridable Sub OnGlobalSettingsPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "License"
                Me.Invoke(Sub()
                              Break2DButton.Enabled = _global?.License IsNot Nothing AndAlso
                              _global.License.AllowBreak
                          End Sub)
        End Select
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Only the left button opens an entry, so a right-click is left to the context menu.
    ''' </summary>
    Private Sub recentDocumentsGrid_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles recentDocumentsGrid.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            OpenRecentItem()
        End If
    End Sub

    Private Sub recentDocumentsGrid_SelectionChanged(sender As Object, e As EventArgs) Handles recentDocumentsGrid.SelectionChanged
        ' The grid allows multi-select so several rows can be removed at once, but opening needs
        ' exactly one row.
        OKButton.Enabled = recentDocumentsGrid.PrimaryGrid.SelectedRowCount = 1
    End Sub

    Private Sub DatabaseButton_Click(sender As Object, e As EventArgs) Handles DatabaseButton.Click
        Dim adminForm = New DBAdmin.MainForm(_global, _global.ActiveRepository)
        HideAndShowNewChild(adminForm)
        Application.DoEvents()
    End Sub

    Private Sub Break2DButton_Click(sender As Object, e As EventArgs) Handles Break2DButton.Click
        Dim breakForm = New DesignerBreakCalculatorDock(_global)
        HideAndShowNewChild(breakForm)
        Application.DoEvents()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' Exits the whole application rather than just this form, because the landing screen is
        ' the way into the program.
        Application.Exit()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        OpenRecentItem()
    End Sub

    Private Sub NewProjectButton_Click(sender As Object, e As EventArgs) Handles NewProjectButton.Click

        Dim projectForm = New ProjectForm5(_global, True)

        HideAndShowNewChild(projectForm)

        Application.DoEvents()
        ' Makes sure the active project's folder exists. If it cannot be created, the project is
        ' pointed at the default project folder instead.
        Try
            If Not IO.Directory.Exists(_global.ActiveProject.Header.Location) Then
                IO.Directory.CreateDirectory(_global.ActiveProject.Header.Location)
            End If
        Catch ex As Exception
            _global.ActiveProject.Header.Location = ProjectConstants.DefaultProjectFolderPath
        End Try
        ' The landing form closes only when the project form was confirmed.
        If projectForm.DialogResult = DialogResult.OK Then
            Me.Close()
        End If
    End Sub

    Private Sub OpenProjectButton_Click(sender As Object, e As EventArgs) Handles OpenProjectButton.Click

        Dim projectFile As String = ProjectFileDialogs.PromptUserToOpenProject(Me, _global.ActiveProject.Header.Location)

        ' Short-circuit: an empty path from a cancelled dialog never reaches the load.
        If Not String.IsNullOrEmpty(projectFile) AndAlso OpenProjectFromFile(projectFile) Then
            ' The opened project goes to the top of the recent list, and older entries with the
            ' same Id and Location are then removed.
            _global.RecentDocuments.Insert(0, _global.ActiveProject.Header)

            ' Runs backwards so RemoveAt does not shift entries not yet checked, and stops at 1 to
            ' keep the new head. Example: opening A from [X, A, Y] gives [A, X, A, Y]; i=3 keeps
            ' Y, i=2 removes A, i=1 keeps X, leaving [A, X, Y].
            For i As Integer = _global.RecentDocuments.Count - 1 To 1 Step -1
                If _global.RecentDocuments(i).Id = _global.ActiveProject.Header.Id AndAlso _global.RecentDocuments(i).Location = _global.ActiveProject.Header.Location Then _global.RecentDocuments.RemoveAt(i)
            Next
            recentDocumentsGrid.PrimaryGrid.ClearAll()
            Application.DoEvents()
            Close()
        End If
    End Sub

    Private Sub LandingForm3_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler _global.PropertyChanged, AddressOf OnGlobalSettingsPropertyChanged
    End Sub

    ''' <summary>
    ''' Acts on the first selected row only. If the project file no longer exists, nothing happens.
    ''' </summary>
    Private Sub OpenDirectoryToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If recentDocumentsGrid.PrimaryGrid.SelectedRowCount < 1 Then Return

        Dim row = TryCast(recentDocumentsGrid.PrimaryGrid.SelectedRows.Cast(Of Object)()(0), GridRow)
        If row Is Nothing Then Return

        Dim doccument = TryCast(row.DataItem, ProjectHeader)
        If doccument Is Nothing Then Return

        Dim filePath As String = Path.Combine(doccument.Location, doccument.Id & ProjectConstants.ProjectFileExtension)
        If File.Exists(filePath) Then
            UUBase.Common.Files.Paths.OpenFilePathInExplorer(filePath)
        End If
    End Sub

    Private Sub OpenRecentMenuItem_Click(sender As Object, e As EventArgs)
        OpenRecentItem()
    End Sub

    Private Sub RemoveFromListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        RemoveSelectedDocuments()
    End Sub

#End Region

End Class
