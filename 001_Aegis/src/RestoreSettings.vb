Imports System.IO
Imports System.IO.Compression
Imports Aegis.My.Resources
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.files
Imports UUBase.Data.Core

''' <summary>
''' Restores what <see cref="BackupSettings"/> saved: the archive is unpacked into a temporary
''' folder (<see cref="ProcessSettingsArchive"/>), which tells what it holds (the Has...
''' properties); then the user settings, the whole database, the report, slot, legend, cost-model
''' and ring-set templates, the gallery images or single database items are restored one kind at
''' a time. Database items are added to the active repository and written by
''' <see cref="SaveDatabaseChanges"/>.
''' </summary>
Public Class RestoreSettings

    Private Const SETTINGS_FILE_NAME As String = "Settings.ars"
    Private Const SLOT_PATTERNS_FOLDER As String = "SlotPatterns"
    Private Const LEGACY_SLOT_TEMPLATES_FOLDER As String = "SlotTemplates"
    Private Const REPORTS_FOLDER As String = "Reports"
    Private Const RINGSET_TEMPLATES_FOLDER As String = "RingsetTemplates"

    Private ReadOnly _settings As GlobalSettings
    Private ReadOnly _archivePath As String
    Private ReadOnly _temporaryPath As String
    Private _processed As Boolean

    ''' <summary>The messages of the items that could not be read or restored, in order.</summary>
    Public ReadOnly Property Errors As New List(Of String)

    ''' <param name="settings">The settings the backup is restored into.</param>
    ''' <param name="archivePath">The backup archive (.zip) written by <see cref="BackupSettings"/>.</param>
    ''' <param name="temporaryPath">An empty folder the archive is unpacked into.</param>
    Public Sub New(settings As GlobalSettings, archivePath As String, temporaryPath As String)
        _settings = settings
        _archivePath = archivePath
        _temporaryPath = temporaryPath
    End Sub

    ''' <summary>Unpacks the archive into the temporary folder; the Has... properties then tell what it holds.</summary>
    Public Sub ProcessSettingsArchive()
        Directory.CreateDirectory(_temporaryPath)
        Using zip = Ionic.Zip.ZipFile.Read(_archivePath)
            zip.ExtractAll(_temporaryPath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
        End Using
        _processed = True
    End Sub

#Region "What the backup holds"

    Private Function Folder(name As String) As String
        If Not _processed Then Throw New InvalidOperationException("ProcessSettingsArchive must run first.")
        Return Path.Combine(_temporaryPath, name)
    End Function

    Private Function HasFiles(name As String) As Boolean
        Dim f = Folder(name)
        Return Directory.Exists(f) AndAlso Directory.EnumerateFiles(f, "*", SearchOption.AllDirectories).Any()
    End Function

    Public ReadOnly Property HasUserSettings As Boolean
        Get
            Return File.Exists(Path.Combine(Folder(UI_Strings.str_Aegis_settings_folder_Settings), SETTINGS_FILE_NAME))
        End Get
    End Property

    Public ReadOnly Property HasFullDatabase As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_RingRepository)
        End Get
    End Property

    Public ReadOnly Property HasReportTemplates As Boolean
        Get
            Return HasFiles(REPORTS_FOLDER)
        End Get
    End Property

    Public ReadOnly Property HasReportGalleryItems As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_ReportImages)
        End Get
    End Property

    Public ReadOnly Property HasSlotTemplates As Boolean
        Get
            Return HasFiles(SLOT_PATTERNS_FOLDER) OrElse HasFiles(LEGACY_SLOT_TEMPLATES_FOLDER)
        End Get
    End Property

    Public ReadOnly Property HasLegendTemplates As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Legend)
        End Get
    End Property

    Public ReadOnly Property HasCostModels As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_CostModels)
        End Get
    End Property

    Public ReadOnly Property HasCreateNewRingSetSettings As Boolean
        Get
            Return HasFiles(RINGSET_TEMPLATES_FOLDER)
        End Get
    End Property

    Public ReadOnly Property HasMines As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Mine)
        End Get
    End Property

    Public ReadOnly Property HasSuppliers As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Supplier)
        End Get
    End Property

    Public ReadOnly Property HasDrillRigs As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_DrillRig)
        End Get
    End Property

    Public ReadOnly Property HasExplosives As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Explosive)
        End Get
    End Property

    Public ReadOnly Property HasRocks As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Rock)
        End Get
    End Property

    Public ReadOnly Property HasPrimers As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Primer)
        End Get
    End Property

    Public ReadOnly Property HasDetonators As Boolean
        Get
            Return HasFiles(UI_Strings.str_Aegis_settings_folder_Detonator)
        End Get
    End Property

#End Region

#Region "Restoring"

    ''' <summary>The user settings and everything else the backup holds, database included.</summary>
    Public Sub RestoreAllSettingsAndDatabases()
        RestoreAllSettings()
        RestoreFullDatabase()
        RestoreAllReportTemplates()
        RestoreReportGalleryItems(True)
        RestoreSlotPatterns()
        RestoreLegacySlotTemplates(True)
        RestoreLegendTemplates(True)
        RestoreCostModels()
        RestoreCreateNewRingSetSettings()
    End Sub

    ''' <summary>The user settings (and the Surpac string-record options saved beside them).</summary>
    Public Sub RestoreAllSettings()
        Dim folderPath = Folder(UI_Strings.str_Aegis_settings_folder_Settings)
        Dim settingsFile = Path.Combine(folderPath, SETTINGS_FILE_NAME)
        If File.Exists(settingsFile) Then _settings.LoadUserSettings(settingsFile)
        Dim surpacOptions = Path.Combine(folderPath, Path.GetFileName(AvailableSurpacStringRecordOptions.SerializationFullPath))
        If File.Exists(surpacOptions) Then Paths.CopyFile(surpacOptions, AvailableSurpacStringRecordOptions.SerializationFullPath, True)
    End Sub

    ''' <summary>The whole database file replaces the settings' one and the active repository is read again.</summary>
    Public Sub RestoreFullDatabase()
        If Not HasFullDatabase Then Return
        Dim source = Directory.GetFiles(Folder(UI_Strings.str_Aegis_settings_folder_RingRepository)).First()
        If File.Exists(_settings.RepositoryPath) Then File.SetAttributes(_settings.RepositoryPath, FileAttributes.Normal)
        Paths.CopyFile(source, _settings.RepositoryPath, True)
        If _settings.ActiveRepository IsNot Nothing Then _settings.ActiveRepository.Load()
    End Sub

    Public Sub RestoreAllReportTemplates()
        CopyFolder(REPORTS_FOLDER, ProjectConstants.ReportPath)
    End Sub

    Public Sub RestoreSlotPatterns()
        CopyFolder(SLOT_PATTERNS_FOLDER, ProjectConstants.SlotPatternPath)
    End Sub

    ''' <summary>Slot templates of older backups go beside the slot patterns.</summary>
    Public Sub RestoreLegacySlotTemplates(overwrite As Boolean)
        If Not HasFiles(LEGACY_SLOT_TEMPLATES_FOLDER) Then Return
        Paths.CopyDirectory(Folder(LEGACY_SLOT_TEMPLATES_FOLDER), ProjectConstants.SlotPatternPath, overwrite)
    End Sub

    Public Sub RestoreCostModels()
        CopyFolder(UI_Strings.str_Aegis_settings_folder_CostModels, ProjectConstants.CostModelsPath)
    End Sub

    Public Sub RestoreCreateNewRingSetSettings()
        CopyFolder(RINGSET_TEMPLATES_FOLDER, ProjectConstants.DefaultCreateRingsetFolderPath)
    End Sub

    Private Sub CopyFolder(name As String, destination As String)
        If Not HasFiles(name) Then Return
        Paths.CopyDirectory(Folder(name), destination, True)
    End Sub

    ''' <summary>
    ''' The backup's legends are added to the settings' legends; a legend of the same id is
    ''' replaced when overwrite is set and kept otherwise.
    ''' </summary>
    Public Sub RestoreLegendTemplates(overwrite As Boolean)
        If Not HasLegendTemplates Then Return
        For Each legendFile In Directory.GetFiles(Folder(UI_Strings.str_Aegis_settings_folder_Legend))
            Dim legend As Legend
            Try
                Using stream As New GZipStream(File.OpenRead(legendFile), CompressionMode.Decompress)
                    legend = New Legend(stream)
                End Using
            Catch ex As Exception
                Errors.Add(String.Format("{0}: {1}", Path.GetFileName(legendFile), ex.Message))
                Continue For
            End Try
            Dim existing = _settings.Legends.FirstOrDefault(Function(l) l.Id = legend.Id)
            If existing IsNot Nothing Then
                If Not overwrite Then Continue For
                _settings.Legends.Remove(existing)
            End If
            _settings.Legends.Add(legend)
        Next
    End Sub

    ''' <summary>
    ''' The backup's report gallery images are added to the settings' gallery; an image of the
    ''' same id is replaced when overwrite is set and kept otherwise.
    ''' </summary>
    Public Sub RestoreReportGalleryItems(overwrite As Boolean)
        If Not HasReportGalleryItems Then Return
        For Each imageFile In Directory.GetFiles(Folder(UI_Strings.str_Aegis_settings_folder_ReportImages))
            Dim image As GalleryImageItem
            Try
                Using stream As New GZipStream(File.OpenRead(imageFile), CompressionMode.Decompress)
                    image = New GalleryImageItem(stream)
                End Using
            Catch ex As Exception
                Errors.Add(String.Format("{0}: {1}", Path.GetFileName(imageFile), ex.Message))
                Continue For
            End Try
            Dim existing = _settings.ReportImageGallery.FirstOrDefault(Function(i) i.ID = image.ID)
            If existing IsNot Nothing Then
                If Not overwrite Then Continue For
                _settings.ReportImageGallery.Remove(existing)
            End If
            _settings.ReportImageGallery.Add(image)
        Next
    End Sub

    Public Sub AddMineItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_Mine, Repository.Mines, overwrite)
    End Sub

    Public Sub AddSupplierItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_Supplier, Repository.Suppliers, overwrite)
    End Sub

    Public Sub AddDrillItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_DrillRig, Repository.DrillRigs, overwrite)
    End Sub

    Public Sub AddExplosiveItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_Explosive, Repository.Explosives, overwrite)
    End Sub

    Public Sub AddRockItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_Rock, Repository.Rocks, overwrite)
    End Sub

    Public Sub AddPrimerItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_Primer, Repository.Primers, overwrite)
    End Sub

    Public Sub AddDetonatorItems(overwrite As Boolean)
        AddItems(UI_Strings.str_Aegis_settings_folder_Detonator, Repository.Detonators, overwrite)
    End Sub

    ''' <summary>Writes the active repository with the items added to it.</summary>
    Public Sub SaveDatabaseChanges()
        Repository.Save()
    End Sub

    Private ReadOnly Property Repository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
        Get
            If _settings.ActiveRepository Is Nothing Then Throw New InvalidOperationException("There is no active database to restore items into.")
            Return _settings.ActiveRepository
        End Get
    End Property

    ''' <summary>
    ''' Each item file of the folder is read and added to the repository. An item whose GUID the
    ''' repository already holds replaces it when overwrite is set and is skipped otherwise; an
    ''' added item whose unique id is taken gets the next free one.
    ''' </summary>
    Private Sub AddItems(Of T As {ICoreEntity, IUnique, IModifyUnique, IStreamable, ICloneable, IDirty, New})(folderName As String, repository As PersistableRepository(Of T), overwrite As Boolean)
        If Not HasFiles(folderName) Then Return
        For Each itemFile In Directory.GetFiles(Folder(folderName))
            Dim item As New T()
            Try
                Using stream As New GZipStream(File.OpenRead(itemFile), CompressionMode.Decompress)
                    item.Read(stream)
                End Using
            Catch ex As Exception
                Errors.Add(String.Format("{0}: {1}", Path.GetFileName(itemFile), ex.Message))
                Continue For
            End Try
            Dim existing = repository.Items.FirstOrDefault(Function(i) i.GUID = item.GUID)
            If existing IsNot Nothing Then
                If Not overwrite Then Continue For
                repository.Remove(existing)
            End If
            If repository.Items.Any(Function(i) i.UniqueID = item.UniqueID) Then item.SetUniqueID(repository.NextUniqueID())
            item.IsDirty = True
            repository.Add(item)
        Next
    End Sub

#End Region

End Class
