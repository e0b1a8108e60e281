Imports System.IO

''' <summary>
''' The program's fixed names and the folders it keeps its files in. The data root is the folder
''' the user chose (DefaultPaths), else the samples folder installed beside the program, which
''' holds the default database under Data.
''' </summary>
Public NotInheritable Class ProjectConstants

    Public Const CompanyFolderName As String = "calmeZo"
    Public Const DefaultDatabaseName As String = "Aegis.aegisdata"
    ''' <summary>The folder of the log files, relative to the working folder: the file sink in appsettings.json writes there.</summary>
    Private Const LogsFolderName As String = "Logs"

    Private Shared _rootFolder As String

    Private Sub New()
    End Sub

    ''' <summary>The user's own Aegis folder under the roaming application data.</summary>
    Public Shared ReadOnly Property RoamingCalmeZoAegisFolderPath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), CompanyFolderName, "Aegis")
        End Get
    End Property

    ''' <summary>The culture that stands when no language preference is found.</summary>
    Public Const DefaultCult As String = LocalizationHelper.DEFAULT_CULTURE

    ''' <summary>The user's language preference (LocalizationHelper).</summary>
    Public Shared ReadOnly Property DefaultLanguagePath As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "Language.txt")
        End Get
    End Property

    ''' <summary>The language chosen when the program was installed, beside the program.</summary>
    Public Shared ReadOnly Property InstalledLanguagePath As String
        Get
            Return Path.Combine(AppContext.BaseDirectory, "Language.txt")
        End Get
    End Property

    Public Shared ReadOnly Property AegisLogsFolderPath As String
        Get
            Return Path.GetFullPath(LogsFolderName)
        End Get
    End Property

    ''' <summary>The samples installed with the program; a new root folder gets a copy of them.</summary>
    Public Shared ReadOnly Property InstalledSampleFolder As String
        Get
            Return Path.Combine(AppContext.BaseDirectory, "Samples")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultRootFolder As String
        Get
            If _rootFolder Is Nothing Then _rootFolder = If(New DefaultPaths().DefaultRootFolder, InstalledSampleFolder)
            Return _rootFolder
        End Get
    End Property

    Public Shared ReadOnly Property DefaultDatabasePath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Data", DefaultDatabaseName)
        End Get
    End Property

    ''' <summary>
    ''' Reloads the saved root folder and makes it ready: its Data folder is created and, when it has
    ''' no database, the installed samples are copied into it. A root that can't be written throws
    ''' IOException or UnauthorizedAccessException.
    ''' </summary>
    Public Shared Sub ValidateAndSetupRootFolder()
        _rootFolder = Nothing
        Directory.CreateDirectory(Path.GetDirectoryName(DefaultDatabasePath))
        If Not File.Exists(DefaultDatabasePath) Then UUBase.Common.files.Paths.CopyDirectory(InstalledSampleFolder, DefaultRootFolder, False)
    End Sub


    ' What the project, its settings and their backup read and write (issue 33): extensions, the
    ' data root's folders and the user's settings files.

    Public Const ProjectFileExtension As String = ".aegisp"
    Public Const ReportBinaryExtension As String = ".aegisr"
    Public Const SlotPatternExtension As String = ".aegisslot"
    Public Const MineFileExtension As String = ".aegismine"
    Public Const SupplierFileExtension As String = ".aegissupplier"
    Public Const DrillFileExtension As String = ".aegisdrill"
    Public Const ExplosiveFileExtension As String = ".aegisexplosive"
    Public Const RockFileExtension As String = ".aegisrock"
    Public Const PrimerFileExtension As String = ".aegisprimer"
    Public Const DetonatorFileExtension As String = ".aegisdetonator"
    Public Const ClientServerLicenseSettingsExtension As String = ".aegislicsettings"
    Public Const SupportEmailAddress As String = "support@calmezo.com"

    Public Shared ReadOnly Property DefaultProjectFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Projects")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultWireFrameFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Wireframes")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultDesignerBreakFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Break")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultCreateRingsetFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "RingsetTemplates")
        End Get
    End Property

    Public Shared ReadOnly Property CostModelsPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "CostModels")
        End Get
    End Property

    Public Shared ReadOnly Property SlotPatternPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "SlotPatterns")
        End Get
    End Property

    Public Shared ReadOnly Property ReportPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Reports")
        End Get
    End Property

    Public Shared ReadOnly Property ProjectReportPath As String
        Get
            Return Path.Combine(ReportPath, "Project")
        End Get
    End Property

    Public Shared ReadOnly Property ScenarioReportPath As String
        Get
            Return Path.Combine(ReportPath, "Scenario")
        End Get
    End Property

    Public Shared ReadOnly Property RingsetReportPath As String
        Get
            Return Path.Combine(ReportPath, "Ringset")
        End Get
    End Property

    Public Shared ReadOnly Property BlastReportPath As String
        Get
            Return Path.Combine(ReportPath, "Blast")
        End Get
    End Property

    Public Shared ReadOnly Property LocalUserSettingsFile As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "UserSettings.ars")
        End Get
    End Property

    Public Shared ReadOnly Property LocalMachineSettingsFile As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "MachineSettings.ars")
        End Get
    End Property

    Public Shared ReadOnly Property LocalMRUFile As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "RecentProjects.mru")
        End Get
    End Property

    Public Shared ReadOnly Property LocalMRUCacheFile As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "RecentProjects.cache")
        End Get
    End Property

    Public Shared ReadOnly Property DockWindowsLayoutFile As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "DockLayout.xml")
        End Get
    End Property

    Public Shared ReadOnly Property ClientServerLicenseSettingsDefaultPath As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "LicenseSettings")
        End Get
    End Property

End Class
