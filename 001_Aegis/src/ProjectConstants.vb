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

End Class
