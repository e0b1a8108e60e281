' Builds a settings backup archive by first gathering files into subfolders of a temporary
' directory and then zipping that whole directory. Backup writes the user settings, an optional
' serialization file and the ring repository file, then the legends and report gallery images,
' then the repository items, and finally copies of several template folders. GetSubFolder supplies
' each target folder, GetNewFileName builds each item's output path, and SaveToZipFile or the
' inline loops write each item through a GZip stream. Settings comes from the constructor, and the
' repository service comes from the write-only property. Backup reads Settings with no null check,
' but skips repository items when no service was assigned.
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.CompilerServices
Imports System.Text
Imports Aegis.My.Resources
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports UUBase.Data.Core
Imports UUBase.Data.Core.Files
Imports UUBase.Common.files
Imports UUBase.Data.Core.Repositories

Public Class BackupSettings
    ''' <summary>
    ''' Settings to backup
    ''' </summary>
    ''' <remarks></remarks>
    Private Settings As GlobalSettings

    ''' <summary>
    ''' Stays Nothing until FlatFileRepository is assigned, and Backup checks it before touching any
    ''' repository collection.
    ''' </summary>
    Private flatFileRepositoryService As CompressedFlatFileRepositoryService

    ''' <summary>
    ''' Repository with data for backup
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property FlatFileRepository As CompressedFlatFileRepositoryService
        <MethodImpl(MethodImplOptions.NoInlining)>
        Set(value As CompressedFlatFileRepositoryService)
            flatFileRepositoryService = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves Settings as Nothing, so Settings must be filled before Backup runs, because Backup
    ''' reads it directly.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>A backup of the given settings (and, once set, of FlatFileRepository's items).</summary>
    Public Sub New(settings As GlobalSettings)
        Me.Settings = settings
    End Sub

    ''' <summary>
    ''' Writes the backup archive: the settings files, database items and template folders are
    ''' gathered in temporary_path (created if missing), then zipped into output_zip_path.
    ''' </summary>
    Public Sub CreateZipFileOfSettingFiles(temporary_path As String, output_zip_path As String)
        ' Delegates to Backup with the same arguments and does nothing else.
        Backup(temporary_path, output_zip_path)
    End Sub

    ''' <summary>
    ''' Backup settings to zip file
    ''' </summary>
    ''' <param name="output_zip_path"></param>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub Backup(temporary_path As String, output_zip_path As String)
        Const setting_file_name As String = "Settings.ars"
        Const setting_legend_directory As String = "Legend"
        Const setting_report_images_directory As String = "ReportImages"

        ' CreateDirectory also creates any missing parent folders, so a nested temporary path
        ' works.
        If Not Directory.Exists(temporary_path) Then
            Directory.CreateDirectory(temporary_path)
        End If

        Dim s As String

        ' The same settings subfolder also receives the serialization file copied just below.
        s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Settings)
        Settings.SaveUserSettings(Path.Combine(s, setting_file_name))

        ' The file is optional: it is copied only if present, and an existing copy in the
        ' temporary folder is overwritten.
        If File.Exists(AvailableSurpacStringRecordOptions.SerializationFullPath) Then
            Paths.CopyFile(AvailableSurpacStringRecordOptions.SerializationFullPath, Path.Combine(s, Path.GetFileName(AvailableSurpacStringRecordOptions.SerializationFullPath)), True)
        End If

        If File.Exists(Settings.RepositoryPath) Then
            Dim folder = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_RingRepository)
            Dim filename = Path.GetFileName(Settings.RepositoryPath)
            Dim outfilename = Path.Combine(folder, filename)
            ' A read-only destination left by an earlier run would make File.Copy with overwrite
            ' fail, so its attributes are reset to Normal first.
            If File.Exists(outfilename) Then
                File.SetAttributes(outfilename, FileAttributes.Normal)
            End If
            File.Copy(Settings.RepositoryPath, outfilename, True)
        End If

        ' This literal is passed as the file_extension argument of GetNewFileName for each legend.
        Dim setting_legend_subfolder = setting_legend_directory

        ' Backup legend
        If Settings.Legends IsNot Nothing AndAlso Settings.Legends.Count > 0 Then
            s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Legend)

            For Each legend In Settings.Legends
                ' Each legend's Id becomes the base name, so legends with distinct Ids get
                ' distinct files in the Legend subfolder.
                Dim new_legend_filename = GetNewFileName(s, legend.Id, setting_legend_subfolder)
                'Save legend
                Using stream = New GZipStream(New FileStream(new_legend_filename, FileMode.Create), CompressionMode.Compress)
                    legend.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
                End Using
            Next
        End If

        Dim setting_report_images_path As String = setting_report_images_directory
        ' Backup gallery images
        If Settings.ReportImageGallery IsNot Nothing AndAlso Settings.ReportImageGallery.Count > 0 Then
            s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_ReportImages)

            For Each image In Settings.ReportImageGallery
                ' Gallery images are named by their ID and written with the same GZip pattern as
                ' the legends above.
                Dim new_report_image_filename = GetNewFileName(s, image.ID, setting_report_images_path)
                'Save image
                Using stream = New GZipStream(New FileStream(new_report_image_filename, FileMode.Create), CompressionMode.Compress)
                    image.WriteToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
                End Using
            Next
        End If

        ' Backup data from repository
        If flatFileRepositoryService IsNot Nothing Then
            ' Mines
            For Each mine In flatFileRepositoryService.Mines.Items()
                ' The subfolder is requested inside the loop, so an empty collection creates no
                ' folder. Repeated calls are harmless because GetSubFolder only creates the folder
                ' when it is missing.
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Mine)
                ' Items are named by Name with a type-specific extension, and GetNewFileName
                ' sanitizes the result for the file system.
                Dim f = GetNewFileName(s, mine.Name, ProjectConstants.MineFileExtension)
                SaveToZipFile(mine, f)
            Next

            ' Suppliers
            For Each sup In flatFileRepositoryService.Suppliers.Items()
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Supplier)
                Dim f = GetNewFileName(s, sup.Name, ProjectConstants.SupplierFileExtension)
                SaveToZipFile(sup, f)
            Next

            ' Drill rigs
            For Each rig In flatFileRepositoryService.DrillRigs.Items()
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_DrillRig)
                Dim f = GetNewFileName(s, rig.Name, ProjectConstants.DrillFileExtension)
                SaveToZipFile(rig, f)
            Next

            ' Explosives
            For Each explosive In flatFileRepositoryService.Explosives.Items()
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Explosive)
                Dim f = GetNewFileName(s, explosive.Name, ProjectConstants.ExplosiveFileExtension)
                SaveToZipFile(explosive, f)
            Next

            ' Rocks
            For Each rock In flatFileRepositoryService.Rocks.Items()
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Rock)
                Dim f = GetNewFileName(s, rock.Name, ProjectConstants.RockFileExtension)
                SaveToZipFile(rock, f)
            Next

            ' Primers
            For Each primer In flatFileRepositoryService.Primers.Items()
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Primer)
                Dim f = GetNewFileName(s, primer.Name, ProjectConstants.PrimerFileExtension)
                SaveToZipFile(primer, f)
            Next

            ' Detonators
            For Each detonator In flatFileRepositoryService.Detonators.Items()
                s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_Detonator)
                Dim f = GetNewFileName(s, detonator.Name, ProjectConstants.DetonatorFileExtension)
                SaveToZipFile(detonator, f)
            Next
        End If

        ' The temporary subfolder is created even when the source directory is absent, so only its
        ' contents depend on the source existing.
        s = GetSubFolder(temporary_path, UI_Strings.str_Aegis_settings_folder_CostModels)
        If Directory.Exists(ProjectConstants.CostModelsPath) Then Paths.CopyDirectory(ProjectConstants.CostModelsPath, s, False)

        ' These three folder names are literals rather than UI_Strings resources, so they stay the
        ' same whatever the resource values are.
        s = GetSubFolder(temporary_path, "SlotPatterns")
        If Directory.Exists(ProjectConstants.SlotPatternPath) Then Paths.CopyDirectory(ProjectConstants.SlotPatternPath, s, False)

        s = GetSubFolder(temporary_path, "Reports")
        If Directory.Exists(ProjectConstants.ReportPath) Then Paths.CopyDirectory(ProjectConstants.ReportPath, s, False)

        s = GetSubFolder(temporary_path, "RingsetTemplates")
        If Directory.Exists(ProjectConstants.DefaultCreateRingsetFolderPath) Then Paths.CopyDirectory(ProjectConstants.DefaultCreateRingsetFolderPath, s, False)

        ' UTF8Encoding(False) encodes entry names as UTF-8 without a byte order mark, which keeps
        ' non-ASCII folder and file names intact.
        Using zip As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile(output_zip_path, New UTF8Encoding(False))
            ' Adds the entire temporary tree, so every subfolder written above appears in the
            ' archive with the same relative layout.
            zip.AddDirectory(temporary_path)
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            zip.CompressionMethod = Ionic.Zip.CompressionMethod.BZip2

            ' The archive comment records the application version and a timestamp. The invariant
            ' culture keeps the timestamp digits and separators fixed regardless of the user's
            ' locale.
            zip.Comment = String.Format(UI_Strings.str_Aegis_settings_backup, My.Application.Info.Version.ToString(), Date.Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
            zip.Save()
        End Using
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub BackupReports(temporary_path As String, report_type As Report.ReportType, reports As ObservableCollectionWithElementPropertyChanged(Of Report),
                                     relative_folder As String)
        Dim output_folder As String = GetSubFolder(temporary_path, relative_folder)
        ReportBinarySaveFactory.SaveReportTemplatesOfType(reports, report_type, False, output_folder)
    End Sub

    ''' <summary>
    ''' Get path to existing folder in settings temporary folder
    ''' </summary>
    ''' <param name="temporary_directory">Settings temporary folder</param>
    ''' <param name="folder_name">Name of settings folder</param>
    ''' <returns>Full path to existing folder</returns>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function GetSubFolder(temporary_directory As String, folder_name As String) As String
        Dim new_folder = Path.Combine(temporary_directory, folder_name)

        ' CreateDirectory does nothing if the folder already exists, so callers may request the
        ' same folder many times.
        Directory.CreateDirectory(new_folder)
        Return new_folder
    End Function

    ''' <summary>
    ''' Create new file name and return full path to output file
    ''' </summary>
    ''' <param name="folder_name">Name of settings folder</param>
    ''' <param name="new_filename">Filename to generate</param>
    ''' <param name="file_extension">File extension of file to generate</param>
    ''' <returns></returns>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function GetNewFileName(folder_name As String, new_filename As String, file_extension As String) As String
        ' The base name and extension go to Paths.GenerateNewFileName together with the target
        ' folder. Only the generated file name is then cleaned with '_' as the replacement
        ' character, and the folder part is left as given.
        Dim generated_filename = Paths.GenerateNewFileName(folder_name, new_filename, file_extension)
        Return Path.Combine(folder_name, Paths.MakeSafeFilename(generated_filename, "_"c))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub SaveToZipFile(item As IStreamable, output_path As String)
        ' A null item or an empty path is skipped silently rather than raising an error, so the
        ' backup continues with the next item.
        If item Is Nothing Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(output_path) Then
            Exit Sub
        End If

        ' Writes in the most recent format version through a GZip stream. Disposing the stream
        ' closes the underlying file.
        Using stream = New GZipStream(New FileStream(output_path, FileMode.Create), CompressionMode.Compress)
            item.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
        End Using
    End Sub
End Class
