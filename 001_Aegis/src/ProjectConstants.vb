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


    ' What the project, its settings and their backup read and write: extensions, the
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

    Public Shared ReadOnly Property HatchPatternsPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "HatchPatterns")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultExpansionFactorFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "ExpansionFactors")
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

    ''' <summary>Exception files: those the program keeps of the exceptions it met, and those saved from the exception window.</summary>
    Public Const ExceptionFileExtension As String = ".dat"

    Public Shared ReadOnly Property DefaultExceptionFolderPath As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "Exceptions")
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

    ' What the database window reads and writes: angular convention files, their
    ' folder under the data root, and the module a command asks the licence for.

    Public Const ConverterFileExtension As String = ".aegisconverter"

    Public Enum Paths
        Converters
    End Enum

    Public Shared Function RetrievePath(rootFolder As String, folder As Paths) As String
        Return Path.Combine(rootFolder, folder.ToString())
    End Function

    Public Enum ModuleIds
        AEGIS_DBADMIN
    End Enum

    ' Licensing: the support bundle of the licensing logs, the dongle licence request and its key.
    Public Const InformationEmailAddress As String = "info@calmezo.com"
    Public Const DateFormatNoSpaces As String = "yyyyMMdd"
    Public Const FolderNamesSupport As String = "Support"
    ''' <summary>The ending of the log files the file sink writes.</summary>
    Public Const DbNametext As String = ".log"
    Public Const ZipFileLogsTemplate As String = "Aegis_Logs_{0}.zip"
    Public Const EmailServerLogSubject As String = "Aegis licensing logs"
    Public Const EmailServerLogBody As String = "The licensing server's logs and the Aegis logs of the last days are attached."
    ''' <summary>The clipboard format of text put there as a .NET string.</summary>
    Public Const UnicodeString As String = "System.String"
    ''' <summary>The embedded resource holding the key that signs dongle licences; it is not part of this build.</summary>
    Public Const DatabaseZipPasswordFilename As String = "Aegis.DongleLicenseKey.zip"

    ' Import and export: the file kinds the mesh, string, point and surveyed-hole screens
    ' read and write, and the folders their options and models are kept in.

    Public Const Mesh_DatamineFileExtension As String = ".dm"
    Public Const Mesh_DXFFileExtension As String = ".dxf"
    Public Const Mesh_WaveObjectFileExtension As String = ".obj"
    Public Const Mesh_STLFileExtension As String = ".stl"
    Public Const Mesh_CSVFileExtension As String = ".csv"
    Public Const Surpac_STRFileExtension As String = ".str"
    Public Const DelimitedFileExtension As String = ".csv"
    ''' <summary>A Datamine wireframe is a pair of files: its points ("...pt.dm") and its triangles ("...tr.dm").</summary>
    Public Const Mesh_DatamineFileSuffix As String = "pt.dm"
    Public Const Mesh_DatamineTriangleFileSuffix As String = "tr.dm"
    Public Const Mesh_DatamineFileNamePattern As String = "pt\.dm$"
    Public Const Mesh_DatamineTriangleFilePattern As String = "tr\.dm$"
    ''' <summary>The tab-delimited coordinate list of lines: a header, then line id, point index, x, y, z.</summary>
    Public Const Mesh_LineExtension As String = ".txt"
    Public Const Mesh_LineHeader As String = "ID" & vbTab & "INDEX" & vbTab & "X" & vbTab & "Y" & vbTab & "Z"
    Public Const Mesh_LineFormat As String = "{0}" & vbTab & "{1}" & vbTab & "{2}" & vbTab & "{3}" & vbTab & "{4}"
    Public Const Aegis_SurveyHolesFileEntenstion As String = ".aegissurvey"
    Public Const Iredes_SurveyHolesFileEntenstion As String = ".xml"
    Public Const Csv_SurveyHolesFileEntenstion As String = ".csv"

    ''' <summary>The mesh files the import screen takes (a new list at each call: callers may change it).</summary>
    Public Shared ReadOnly Property Mesh_ValidMeshExtensions As List(Of String)
        Get
            Return New List(Of String) From {Mesh_DatamineFileExtension, Mesh_DXFFileExtension, Mesh_WaveObjectFileExtension, Mesh_STLFileExtension}
        End Get
    End Property

    Public Shared ReadOnly Property Mesh_ValidMeshImportExtensionsFileDialogString As String
        Get
            Return String.Format("Mesh files (*{0};*{1};*{2};*{3})|*{0};*{1};*{2};*{3}|Datamine (*{0})|*{0}|DXF (*{1})|*{1}|Wavefront OBJ (*{2})|*{2}|STL (*{3})|*{3}",
                                 Mesh_DatamineFileExtension, Mesh_DXFFileExtension, Mesh_WaveObjectFileExtension, Mesh_STLFileExtension)
        End Get
    End Property

    Public Shared ReadOnly Property Mesh_ValidMeshExportExtensionsFileDialogString As String
        Get
            Return String.Format("Datamine (*{0})|*{0}|DXF (*{1})|*{1}", Mesh_DatamineFileExtension, Mesh_DXFFileExtension)
        End Get
    End Property

    ''' <summary>The export file kinds a survey-data export offers.</summary>
    <Flags>
    Public Enum SupportedExtensions
        None = 0
        Datamine = 1
        Surpac = 2
        DXF = 4
        CSV = 8
    End Enum

    ''' <summary>A save-dialog filter with one entry a file kind, in the order of the enumeration.</summary>
    Public Shared Function ConstructExtensionFilter(extensions As SupportedExtensions) As String
        Dim filters As New List(Of String)
        If extensions.HasFlag(SupportedExtensions.Datamine) Then filters.Add(String.Format("Datamine (*{0})|*{0}", Mesh_DatamineFileExtension))
        If extensions.HasFlag(SupportedExtensions.Surpac) Then filters.Add(String.Format("Surpac String (*{0})|*{0}", Surpac_STRFileExtension))
        If extensions.HasFlag(SupportedExtensions.DXF) Then filters.Add(String.Format("DXF (*{0})|*{0}", Mesh_DXFFileExtension))
        If extensions.HasFlag(SupportedExtensions.CSV) Then filters.Add(String.Format("CSV (*{0})|*{0}", DelimitedFileExtension))
        Return String.Join("|", filters)
    End Function

    ''' <summary>The user's own settings folder (the Surpac string options the user saved).</summary>
    Public Shared ReadOnly Property LocalUsersFolder As String
        Get
            Return RoamingCalmeZoAegisFolderPath
        End Get
    End Property

    ''' <summary>The settings kept in the data root and shared by its users.</summary>
    Public Shared ReadOnly Property DefaultSettingsFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Settings")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultAttenuationFolderPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "Attenuation")
        End Get
    End Property


    ''' <summary>The folder the settings backups are kept in.</summary>
    Public Shared ReadOnly Property SettingsBackupFolderName As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "SettingsBackups")
        End Get
    End Property

    ''' <summary>The folder the recovery copies of projects are saved in.</summary>
    Public Shared ReadOnly Property DefaultRecoveryFolderPath As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "Recovery")
        End Get
    End Property

    ''' <summary>The maker's web site and knowledge base, opened in the default browser.</summary>
    Public Const calmeZoWebsite As String = "https://www.calmezo.com"
    Public Const calmeZoKnowledgeBase As String = "https://www.calmezo.com/knowledgebase"

    ''' <summary>The folder of the SVG icons the explosive markers are drawn with.</summary>
    Public Shared ReadOnly Property SVGIconsPath As String
        Get
            Return Path.Combine(DefaultRootFolder, "SVGIcons")
        End Get
    End Property

    ' What the cost models, ring-set templates, cost tree and about box read (bucket 1).

    ''' <summary>The extension of a cost model file in the cost models folder.</summary>
    Public Const CostModelExtension As String = ".aegiscostmodel"

    ''' <summary>The name the cost model tree's element styles start from.</summary>
    Public Const UserInterface As String = "UserInterface"

    ''' <summary>The file the create-ring-set window keeps its parameter templates in (JSON).</summary>
    Public Shared ReadOnly Property CreateRingSetParametersFileName2 As String
        Get
            Return Path.Combine(RoamingCalmeZoAegisFolderPath, "CreateRingSetParameters2.json")
        End Get
    End Property

    ''' <summary>The folder the licence settings are kept in (shown in the about box).</summary>
    Public Shared ReadOnly Property LicensePath As String
        Get
            Return ClientServerLicenseSettingsDefaultPath
        End Get
    End Property

    ''' <summary>The settings' string-map key of the folder a Datamine file was last opened from.</summary>
    Public Const MappingKeyDataminePath As String = "DataminePath"

    ''' <summary>The name the debug window gives the dilution shell meshes ("Dilution Shell {mesh}").</summary>
    Public Const DILUTION_SHELL_PREFIX As String = "Dilution Shell"

    ''' <summary>The question the debug window asks before it gives every mesh a new colour.</summary>
    Public Const RANDOMIZE_ALL_MESH_COLORS_TEXT As String = "Give every mesh of the project a new colour?"
    Public Const RANDOMIZE_ALL_MESH_COLORS_CAPTION As String = "Randomize Mesh Colours"

End Class
