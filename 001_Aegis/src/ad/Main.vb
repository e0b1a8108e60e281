' Starts the desktop program: it checks the licence, hooks global exception handlers, allows only
' one running copy through a named mutex, and in release builds checks the root folder. It then
' shows a splash screen while it builds the main form and loads the compressed flat-file
' repository, and finally hands control to the message loop. When the root folder or data file
' fails with an IO or permission error, the user is asked to browse for a new root; a callback
' checks that folder, and it is saved only when the callback succeeds. The main form sits in a
' shared field that the licence properties and both exception handlers read, so before startup
' builds it they fall back to fixed defaults.
Imports Aegis
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities.Logging
Imports Microsoft.Extensions.Configuration
Imports Serilog
Imports UUBase.Common.files
Imports UUBase.Licensing.Entities

Namespace Global.ad
<LicenseProvider(GetType(ApplicationLicenseProvider))>
Friend NotInheritable Class Main
    ''' <summary>
    ''' Set once in Main2 and read by the shared licence properties and by both exception handlers;
    ''' Nothing until the form is built.
    ''' </summary>
    Private Shared _mainForm As Aegis.Main
    ''' <summary>
    ''' The splash screen; it is public, so code elsewhere can update or close it while the main
    ''' form loads.
    ''' </summary>
    Public Shared Main5 As Aegis.SplashScreenForm5
    ''' <summary>
    ''' Filled lazily by the _log property on first use.
    ''' </summary>
    Private Shared _mainLogger As ILogger

    Shared Sub New()
        ' LicenseManager.Validate throws a LicenseException when the class's licence provider
        ' grants no valid licence, so the type fails to initialise before any startup code runs.
        LicenseManager.Validate(GetType(Main))
    End Sub

    Private Sub New()
    End Sub

    ' In a method of its own: NativeMethods' registered message is asked of User32 only when a second copy
    ' starts (Mono, which has no User32, runs that initializer when it compiles the method that reads it).
    Private Shared Sub PostRegisteredMessage()
        ' &HFFFF is the Win32 broadcast handle, so the message goes to every top-level window,
        ' including the copy that is already running.
        NativeMethods.PostMessage(New IntPtr(&HFFFF),
            NativeMethods.RegisteredMessage,
            IntPtr.Zero,
            IntPtr.Zero)
    End Sub

    ' The program's entry point (the project's StartupObject).
    Public Shared Sub Main()
        ' All startup work is in Main2.
        Main2()
    End Sub

    Private Shared ReadOnly Property _log As ILogger
        Get
            ' The first read configures the shared LogManager, so every later _log call reuses the
            ' same logger.
            If _mainLogger Is Nothing Then
                Dim context As String = "MainForm"
                LogManager.DefaultContext = context
                ' The four JSON files are layered in order, and a key in a later file overrides
                ' the same key in an earlier one. None is added as optional, so each must exist in
                ' the application base directory or Build throws.
                LogManager.Configuration = New ConfigurationBuilder() _
                    .SetBasePath(System.AppContext.BaseDirectory) _
                    .AddJsonFile("appsettings.json") _
                    .AddJsonFile("appsettings.host.json") _
                    .AddJsonFile("appsettings.environment.json") _
                    .AddJsonFile("appsettings.environment.host.json") _
                    .Build()

                _mainLogger = LogManager.GetLogger("MainForm")
            End If

            Return _mainLogger
        End Get
    End Property

    <STAThread()>
    Public Shared Sub Main2()

        Dim mtx As Mutex = Nothing
        Dim createdNew As Boolean

        ' Visual styles and text rendering must be set before any form or control is created; the
        ' splash and main form are only built further down.
        Application.VisualStyleState =
            VisualStyles.VisualStyleState.ClientAndNonClientAreasEnabled
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        LicenseManager.Validate(GetType(Main))
        ' Hooked before any form exists, because the unhandled exception mode cannot be changed
        ' once controls have been created.
        ExceptionHandler()
        _log.Debug("Load Application Default Theme")
        _log.Debug($"Vista Scrollbars Enabled: {calmeZo.UI.Controls.DevComponents.VisualStudio2012LightTheme.UseVistaScrollBar}")

        createdNew = False
        ' With initiallyOwned True, the first process both creates and owns the named mutex; a
        ' later process gets createdNew = False because the name already exists.
        mtx = New Mutex(True, "Aegis.SingleInstance", createdNew)
        If Not createdNew Then
            MessageBox.Show(Global.Aegis.My.Resources.UI_Strings.str_Another_instance_of_Aegis_is_already, Global.Aegis.My.Resources.UI_Strings.str_Aegis_Second_Instance_Warning)

            ' Posts the program's registered message to every top-level window before this copy
            ' quits. Nothing after this block runs for a second instance.
            PostRegisteredMessage()
            Application.Exit()
            Return
        End If
        _log.Debug("Single Instance Confirmed")
        _log.Debug("Validate Root Folder")

#If Not DEBUG Then
        ' Release builds only. An IO or permission failure offers the browse dialog, and declining
        ' it ends startup. Any other exception is shown in the exception viewer, and loading then
        ' continues with the current settings.
        Try
            Aegis.ProjectConstants.ValidateAndSetupRootFolder()
        Catch ioEx As Exception When TypeOf ioEx Is System.IO.IOException OrElse TypeOf ioEx Is System.UnauthorizedAccessException
            ' The callback runs only after a folder is picked. It returns Cancel when the sample
            ' copy fails, and then the dialog's result is not Ok.
            If SelectNewRootFolderViaBrowse(Aegis.ProjectConstants.DefaultRootFolder, ioEx.Message,
                    Function(newPath As String) As CustomActionResult
                        'copy initial set of samples files to specified folder
                        Dim sourcePath As String
                        sourcePath = Aegis.ProjectConstants.InstalledSampleFolder

                        Try
                            'copy the sample files to the selected location
                            Paths.CopyDirectory(sourcePath, newPath, False)
                        Catch ex As Exception
                            MessageBox.Show(Nothing,
                                Global.Aegis.My.Resources.UI_Strings.str_Access_to_the_selected_folder,
                                Global.Aegis.My.Resources.UI_Strings.str_Invalid_Folder,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return New CustomActionResult(False, ButtonPressed.Cancel)
                        End Try

                        'now safe to save the root folder, and reload the filepaths
                        Dim defaultPath As New Aegis.DefaultPaths

                        ' The new root is persisted only after the samples were copied, and
                        ' ValidateAndSetupRootFolder then re-runs against it.
                        defaultPath.DefaultRootFolder = newPath
                        defaultPath.Save()

                        Aegis.ProjectConstants.ValidateAndSetupRootFolder()

                        Return New CustomActionResult(True, ButtonPressed.Ok)
                    End Function).Result = ButtonPressed.Ok Then
            Else
                ' The user cancelled, so the main form is never created and the process ends.
                Return
            End If
        Catch ex As Exception
            Dim exHandler As New Aegis.Common.ExceptionHandler(ex, Nothing, Nothing)

            Using errorView As New Aegis.Common.ExceptionViewer(exHandler)
                errorView.ShowDialog()
            End Using
        End Try

#End If

        _log.Debug("New Main Form Process")

        _log.Debug($"Load Main Program: Set Global Settings Obj {Thread.CurrentThread.CurrentUICulture.DisplayName}")
        ' One settings object is shared by the licence setup below and by the main form.
        Dim globalSettings As New Aegis.GlobalSettings()
        ' The licence managers that the main form's licence checks go through, set up before the form.
        Global.Aegis.Licensing.Managers.AegisLicenseManager.Setup(globalSettings)

        _log.Debug("Show Splash Screen and Pass Through GlobalSettings During Form Load")
        _log.Debug($"Set Explicit Culture on Form Instantiation: {Global.Aegis.My.Resources.UI_Strings.Culture.DisplayName}")
        _log.Debug($"Thread Culture When Form Instantiated: {Thread.CurrentThread.CurrentUICulture.DisplayName}")
        ' The splash is created and labelled before the main form, so a status message shows while
        ' the form's constructor runs.
        Main5 = New Aegis.SplashScreenForm5
        Main5.StartPosition = FormStartPosition.CenterScreen
        Main5.TopMost = True
        If Not Main5 Is Nothing Then Main5.StatusMessage = Global.Aegis.My.Resources.UI_Strings.str_Loading_Aegis

        _mainForm = New Aegis.Main(globalSettings)
        _log.Debug($"Set Explicit Culture on Form Instantiation: {Global.Aegis.My.Resources.UI_Strings.Culture.DisplayName}")
        _log.Debug($"Thread Culture When Form Instantiated: {Thread.CurrentThread.CurrentUICulture.DisplayName}")
        _log.Debug("Show Splash Form")
        ' Shown with the main form as owner; DoEvents lets the splash paint before the blocking
        ' repository load.
        Main5.Show(_mainForm)
        Application.DoEvents()
        If Not Main5 Is Nothing Then Main5.StatusMessage = Global.Aegis.My.Resources.UI_Strings.str_Loading_Database

        _log.Debug("Load Sqlite DB")
        ' Falls back to the default database path when the settings point at a file that does not
        ' exist.
        If System.IO.File.Exists(_mainForm.GlobalSettings.RepositoryPath) Then
            _mainForm.FlatFileRepository = New UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(_mainForm.GlobalSettings.RepositoryPath)
        Else
            _mainForm.FlatFileRepository = New UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Aegis.ProjectConstants.DefaultDatabasePath)
        End If

        Try
            _log.Debug("Load the Database")
            'try loading aegis application file at startup

            _mainForm.FlatFileRepository.Load()

            ' Once the repository is loaded, the non-persistable items of each of the four
            ' collections are cleared.
            _mainForm.FlatFileRepository.DrillRigs.NonPersistableItems.ClearItems()
            _mainForm.FlatFileRepository.Explosives.NonPersistableItems.ClearItems()
            _mainForm.FlatFileRepository.Primers.NonPersistableItems.ClearItems()
            _mainForm.FlatFileRepository.Detonators.NonPersistableItems.ClearItems()

        Catch ex As Exception When TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is System.UnauthorizedAccessException

            'catch unauthorized access and io exceptions that may occur
            'these errors relate to previous root folder and aegisdata file caused by invalid security permissions during Aegis upgrade
            If Not Main5 Is Nothing Then Main5.Hide()

            ' Set inside the callback below and read only after it returns Ok, so a cancelled or
            ' failed attempt never replaces the current repository.
            Dim newRepository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService = Nothing

            ' Starts browsing at the failing repository path. The callback tries the new folder
            ' and, only if loading works, saves it as the root.
            If SelectNewRootFolderViaBrowse(_mainForm.FlatFileRepository.RepositoryPath, ex.Message,
                    Function(newPath As String) As CustomActionResult
                        ' The data file is expected under a Data subfolder of the chosen root; for
                        ' example "D:\Work" gives "D:\Work\Data\" plus DefaultDatabaseName.
                        newRepository = New UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Path.Combine(newPath, "Data", Aegis.ProjectConstants.DefaultDatabaseName))

                        Try
                            newRepository.Load()

                            newRepository.DrillRigs.NonPersistableItems.ClearItems()
                            newRepository.Explosives.NonPersistableItems.ClearItems()
                            newRepository.Primers.NonPersistableItems.ClearItems()
                            newRepository.Detonators.NonPersistableItems.ClearItems()
                        Catch loadEx As Exception
                            ' A failed load keeps the dialog's result from being Ok, so the
                            ' settings and repository stay unchanged.
                            MessageBox.Show(_mainForm,
                                Global.Aegis.My.Resources.UI_Strings.str_Access_to_the_selected_folder,
                                Global.Aegis.My.Resources.UI_Strings.str_Invalid_Folder,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return New CustomActionResult(False, ButtonPressed.Cancel)
                        End Try

                        'new location was valid
                        'save the new root folder and reload the default paths
                        Dim newDefaultPath As New Aegis.DefaultPaths
                        newDefaultPath.DefaultRootFolder = newPath
                        newDefaultPath.Save()
                        Aegis.ProjectConstants.ValidateAndSetupRootFolder()
                        Return New CustomActionResult(True, ButtonPressed.Ok)
                    End Function).Result = ButtonPressed.Ok Then
                'path reset loaded the database and set the new path
                _mainForm.GlobalSettings.RootFolder = Aegis.ProjectConstants.DefaultRootFolder
                _mainForm.GlobalSettings.RepositoryPath = Aegis.ProjectConstants.DefaultDatabasePath
                _mainForm.FlatFileRepository = newRepository
                ' Shows the splash again after it was hidden for the browse dialog.
                If Not Main5 Is Nothing Then Main5.Show()

            Else
                'user aborted - exit loading of Aegis
                Return
            End If

        Catch ex As Exception

            'this error should only occur If the Aegisdata file has been corrupted

            Dim exHandler As New Aegis.Common.ExceptionHandler(ex, Nothing, Nothing)

            ' Any other load error is shown, and startup then continues with the repository object
            ' as it is.
            Using errorView As New Aegis.Common.ExceptionViewer(exHandler)
                errorView.ShowDialog()
            End Using
        End Try 'end loading db

        _log.Debug("Set Active Repository")
        ' The repository is published through the settings, whether or not it loaded.
        _mainForm.GlobalSettings.ActiveRepository = _mainForm.FlatFileRepository


        _mainForm.ApplicationReadyToContinue = True

        If Not Main5 Is Nothing Then Main5.StatusMessage = Global.Aegis.My.Resources.UI_Strings.str_Determining_License_Status
        _log.Debug("Show the MainForm")

        _log.Debug($"Set Explicit Culture on Form Instantiation: {Global.Aegis.My.Resources.UI_Strings.Culture.DisplayName}")
        _log.Debug($"Thread Culture When Form Instantiated: {Thread.CurrentThread.CurrentUICulture.DisplayName}")

        ' Blocks until the main form closes; everything below is shutdown.
        Application.Run(_mainForm)

        _log.Debug($"Aegis Shutdown {Global.Aegis.My.Resources.UI_Strings.Culture.DisplayName}")
        _log.Debug($"Thread Culture At Shutdown: {Thread.CurrentThread.CurrentUICulture.DisplayName}")
        _log.Debug("Release Single Instance Mutex")

        ' Keeps the mutex reachable until after the message loop. Without it, the mutex could be
        ' collected early and a second copy could start.
        GC.KeepAlive(mtx)
        If mtx IsNot Nothing Then
            Try
                ' An ArgumentException from the release is swallowed, so Dispose still runs.
                mtx.ReleaseMutex()
            Catch argEx As ArgumentException
            End Try
            mtx.Dispose()
        End If

        Application.Exit()

    End Sub


    Public Shared ReadOnly Property AegisGlobalSettings As Boolean
        Get
            ' VB converts the inner Nothing results to False in this Boolean property, so a
            ' missing form, settings or licence all read as False; otherwise the licence's
            ' AllowComparisons is returned.
            Return If(_mainForm Is Nothing, False, If(_mainForm.GlobalSettings Is Nothing, Nothing, If(_mainForm.GlobalSettings.License Is Nothing, Nothing, _mainForm.GlobalSettings.License.AllowComparisons)))
        End Get
    End Property

    Public Shared ReadOnly Property IsInReadOnlyMode As Boolean
        Get
            ' A licence that allows the block model view forces True. Otherwise the result is the
            ' settings' ReadOnlyMode, or True when there is no form or settings yet.
            Dim license As AegisLicense = If(_mainForm Is Nothing, Nothing, _mainForm.GlobalSettings?.License)

            If license IsNot Nothing Then
                If _mainForm.GlobalSettings.License.AllowBlockModelView Then
                    Return True
                End If
            End If

            Return If(_mainForm?.GlobalSettings IsNot Nothing, _mainForm.GlobalSettings.ReadOnlyMode, True)
        End Get
    End Property

    Public Shared ReadOnly Property DefaultAllowFields As Boolean
        Get
            ' Returns False before the form and settings exist, and True when the licence allows
            ' fields; otherwise it falls back to the settings' ReadOnlyMode.
            If _mainForm Is Nothing OrElse _mainForm.GlobalSettings Is Nothing Then
                Return False
            Else
                If _mainForm.GlobalSettings.License IsNot Nothing AndAlso _mainForm.GlobalSettings.License.AllowFields Then
                    Return True
                End If
            End If
            Return _mainForm.GlobalSettings.ReadOnlyMode
        End Get
    End Property
    Public Shared ReadOnly Property IsInDeveloperMode() As Boolean
        Get
            ' Returns False unless the form, settings, licence and developer licence all exist;
            ' only then is DeveloperMode returned.
            If _mainForm Is Nothing OrElse _mainForm.GlobalSettings Is Nothing OrElse _mainForm.GlobalSettings.License Is Nothing Then Return False

            If _mainForm.GlobalSettings.License.CurrentDeveloperLicense Is Nothing Then Return False

            Return _mainForm.GlobalSettings.License.CurrentDeveloperLicense.DeveloperMode
        End Get
    End Property

    Private Shared Sub ExceptionHandler()
        ' With Automatic mode, UI-thread exceptions go to ThreadException unless the application
        ' configuration says otherwise. Exceptions on other threads reach the AppDomain
        ' UnhandledException handler.
        Application.SetUnhandledExceptionMode(
                UnhandledExceptionMode.Automatic)

        AddHandler Application.ThreadException,
            AddressOf Application_ThreadException

        AddHandler AppDomain.CurrentDomain.UnhandledException,
            AddressOf CurrentDomain_UnhandledException
    End Sub


    Private Shared Sub CurrentDomain_UnhandledException(
            sender As Object, e As UnhandledExceptionEventArgs)

        Dim ex As Exception = TryCast(e.ExceptionObject, Exception)

        ' ExceptionObject can be any object; anything that is not an Exception is ignored.
        If ex Is Nothing Then Return

        Dim activeProject As Aegis.Project = Nothing

        Dim mainForm As Aegis.Main = Nothing

        If Not _mainForm Is Nothing Then
            mainForm = _mainForm
        End If

        ' The active project is attached only when the main form and its settings exist; during
        ' early startup both stay Nothing.
        If mainForm IsNot Nothing AndAlso mainForm.GlobalSettings IsNot Nothing Then activeProject = mainForm.GlobalSettings.ActiveProject
        Dim exHandler As New Aegis.Common.ExceptionHandler(ex, activeProject, mainForm)

        ' The report is written to file before the viewer is shown, so it is kept even if the
        ' modal dialog never closes normally.
        Aegis.Common.ErrorReporting.WriteExceptionToFile(exHandler)


        Using errorView As New Aegis.Common.ExceptionViewer(exHandler)
            errorView.ShowDialog()
        End Using

    End Sub


    Private Shared Sub Application_ThreadException(
             ByVal sender As Object,
             ByVal e As System.Threading.ThreadExceptionEventArgs)
        Dim activeProject As Aegis.Project = Nothing

        Dim mainForm As Aegis.Main = Nothing

        If _mainForm IsNot Nothing Then
            mainForm = _mainForm
        End If

        If mainForm IsNot Nothing AndAlso mainForm.GlobalSettings IsNot Nothing Then activeProject = mainForm.GlobalSettings.ActiveProject
        ' Same report-and-show sequence as the AppDomain handler, but the exception comes straight
        ' from the UI-thread event arguments.
        Dim exHandler As New Aegis.Common.ExceptionHandler(e.Exception, activeProject, mainForm)

        Aegis.Common.ErrorReporting.WriteExceptionToFile(exHandler)

        Using errorView As New Aegis.Common.ExceptionViewer(exHandler)
            errorView.ShowDialog()
        End Using
    End Sub

    Private Shared Function SelectNewRootFolderViaBrowse(root As String, text As String, seletcFolderAction As Func(Of String, CustomActionResult)) As CustomActionResult

        ' Shows a warning with a Browse button and Cancel. Browse opens a folder dialog starting
        ' at root, and callers treat only a result of ButtonPressed.Ok as success.
        Return CustomMessageBox.
            ShowCustomButtonAndCancel(_mainForm,
                            Global.Aegis.My.Resources.UI_Strings.str_Unauthorized_Access_Default_Root,
                            text & vbCrLf & Global.Aegis.My.Resources.UI_Strings.str_Select_a_new_Root_folder,
                            Global.Aegis.My.Resources.UI_Strings.str_Browse1,
                            Function() As CustomActionResult

                                'Return a cancel if no path
                                Dim result As String
                                result = String.Empty

                                Using folder As New FolderBrowserDialog()
                                    With folder
                                        .SelectedPath = root
                                        ' Only existing folders can be chosen; the dialog offers
                                        ' no button to make a new one.
                                        .ShowNewFolderButton = False

                                        .Description = Global.Aegis.My.Resources.UI_Strings.str_Select_a_new_Aegis_Root

                                        If .ShowDialog() = DialogResult.OK Then
                                            result = .SelectedPath
                                        End If

                                    End With
                                End Using

                                ' A cancelled dialog leaves the result empty, which becomes a
                                ' Cancel result without running the callback; otherwise the
                                ' callback's own result is returned.
                                If String.IsNullOrEmpty(result) Then
                                    Return New CustomActionResult(False, ButtonPressed.Cancel)
                                Else
                                    'select the new path(result) and do validation after
                                    Return seletcFolderAction(result)

                                End If

                            End Function,
                            MessageType.Warning)

    End Function

End Class
End Namespace
