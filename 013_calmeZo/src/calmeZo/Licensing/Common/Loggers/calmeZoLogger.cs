/*
 * Lists, reads, zips and deletes log files. Listing and single-file reads always use the server
 * log folder, while archiving and deleting choose the server or client folder from the machine
 * type. ArchiveLogs compresses old .txt logs into one .zip per file beside them, and
 * DeleteArchives later removes .zip files older than a separate age setting, so archives made by
 * the first become candidates for the second. Both skip their work when the setting is
 * DoNotArchive, and both catch and log every exception instead of rethrowing.
 */
using calmeZo.Licensing.Common.Base;
using calmeZo.Licensing.Common.Services;
using calmeZo.Utilities.Logging;
using Serilog;
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Threading.Tasks;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Resources;

namespace calmeZo.Licensing.Common.Loggers
{
    public class calmeZoLogger
    {
        public static async Task<ICollection<string>> GetServerLogFiles()
        {
            return await GetLogFiles("txt");
        }

        public static async Task<ICollection<string>> GetServerArchivedLogFiles()
        {
            return await GetLogFiles("zip");
        }

        /// <summary>
        /// Matches by bare file name, the form GetLogFiles returns, and returns null when nothing
        /// matches. The content is read from a temporary copy and fully loaded into memory before
        /// being wrapped in the stream.
        /// </summary>
        public static MemoryStream GetServerLogFile(string logFile)
        {
            string tmp = null;
            byte[] bytes = null;
            List<string> files = Directory.GetFiles(FileLocationService.ServerLogsFolder).ToList();
            var file = files.FirstOrDefault(e => Path.GetFileName(e) == logFile);

            if (string.IsNullOrEmpty(file))
                return null;

            // GetTempFileName creates an empty file, so it is deleted first because File.Copy
            // without overwrite would throw on an existing target.
            tmp = Path.GetTempFileName();
            if (File.Exists(tmp))
                File.Delete(tmp);
            File.Copy(file, tmp);
            bytes = File.ReadAllBytes(tmp);
            if (File.Exists(tmp))
            {
                File.Delete(tmp);
            }
            return new MemoryStream(bytes);
        }

        public static void ArchiveLogs()
        {
            if (Settings.Instance.ArchiveLogsOlderThan == ArchiveLogsOlderThan.DoNotArchive)
            {
                return;
            }
            try
            {
                var folder = MachineInformationService.MachineType == Extensions.MachineType.Server ? FileLocationService.ServerLogsFolder : FileLocationService.ClientLogsFolder;
                ArchiveLogsInternal(folder);
            }
            catch (Exception e)
            {
                var logger = LogManager.GetLogger<calmeZoLogger>();
                logger.Error(ErrorStrings.ErrorArchivingLogFiles);
                logger.Error<Exception>(nameof(ArchiveLogs), e);
            }
        }

        public static void DeleteArchives()
        {
            if (Settings.Instance.DeleteArchivesOlderThan == DeleteArchivesOlderThan.DoNotArchive)
            {
                return;
            }
            try
            {
                var folder = MachineInformationService.MachineType == Extensions.MachineType.Server ? FileLocationService.ServerLogsFolder : FileLocationService.ClientLogsFolder;
                DeleteArchivesInternal(folder);
            }
            catch (Exception e)
            {
                var logger = LogManager.GetLogger<calmeZoLogger>();
                logger.Error(ErrorStrings.ErrorArchivingLogFiles);
                logger.Error<Exception>(nameof(ArchiveLogs), e);
            }
        }

        private static void DeleteArchivesInternal(string folder)
        {
            List<string> files = Directory.GetFiles(folder).ToList();
            // The enum value cast to int is a day count: with 30, only archives last written
            // before midnight 30 days ago are removed.
            files = files.Where(e => e.EndsWith(".zip")).Where(e => File.GetLastWriteTime(e) < DateTime.Today.AddDays(-(int)Settings.Instance.DeleteArchivesOlderThan)).ToList();
            foreach (var file in files.Where(File.Exists))
            {
                File.Delete(file);
            }
        }

        private static void ArchiveLogsInternal(string folder)
        {
            List<string> files;
            files = Directory.GetFiles(folder).ToList();
            // Same cutoff rule as DeleteArchivesInternal, but applied to .txt files and driven by
            // the ArchiveLogsOlderThan setting.
            files = files.Where(e => e.EndsWith(".txt")).Where(e => File.GetLastWriteTime(e) < DateTime.Today.AddDays(-(int)Settings.Instance.ArchiveLogsOlderThan)).ToList();
            foreach (var file in files)
            {
                // For example, app.txt becomes app.txt.zip, which no longer ends in .txt and so is
                // not archived again. If that .zip already exists, Create mode throws, and
                // ArchiveLogs logs the error and skips the remaining files.
                var destFile = file + ".zip";
                using (ZipArchive archive = ZipFile.Open(destFile, ZipArchiveMode.Create))
                {
                    archive.CreateEntryFromFile(file, Path.GetFileName(file));
                }
                // The original log is removed only after its archive file exists.
                if (File.Exists(destFile))
                {
                    File.Delete(file);
                }
            }
        }

        /// <summary>
        /// The extension is passed without a dot and matched case-sensitively. Only file names are
        /// returned, not full paths.
        /// </summary>
        private static async Task<ICollection<string>> GetLogFiles(string extension)
        {
            // The blocking directory scan runs on the thread pool so callers can await it.
            var logFiles = await Task.Run(() =>
            {
                var files = Directory.GetFiles(FileLocationService.ServerLogsFolder).ToList();
                files = files.Where(e => e.EndsWith("." + extension))
                    .Select(Path.GetFileName).ToList();
                return files;
            });

            return logFiles;
        }

    }
}
