/*
 * Packs files into a temporary zip archive on disk, and gzip-compresses or decompresses byte
 * arrays and text held in streams. CompressFilesInFolder lists a folder's top-level files and can
 * keep only those created today. It passes them to the list-based Compress, then checks the
 * archive's size against a megabyte limit. The byte-array and stream overloads work separately
 * from that path and wrap GZipStream around a MemoryStream or a caller's stream. The only thing
 * the calls share is the system temp folder, which the list-based Compress uses for the archive
 * and for per-file copies.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Runtime.CompilerServices;
using ByteSizeLib;
using calmeZo.Utilities.Exceptions;

namespace calmeZo.Utilities.Helpers
{
    public static class ZipHelper
    {
        #region CompressFilesInFolder

        /// <summary>
        /// Compresses the files in the given folder.
        /// Useful for combining several related files into one when passing to file transfer operations.
        /// </summary>
        /// <param name="folder">The folder containing the FTP'd plan files.</param>
        /// <param name="limitZipSizeForEmail">Iff true, then throw an exception if the resulting file exceeds 10MB (~10485760)</param>
        /// <param name="mostRecentOnly">Iff true, then only process the most recent files</param>
        /// <param name="maxEmailAttachmentFileSize">The maximum attachment file size for a single email send.</param>
        /// <exception cref="EmptyFolderException">Source folder is empty: ' + folder</exception>
        /// <remarks>\Common code</remarks>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static String CompressFilesInFolder(string folder, bool limitZipSizeForEmail = false, bool mostRecentOnly = false, int maxEmailAttachmentFileSize = 10)
        {
            List<String> Files;
            List<String> SourceFiles;
            String temp;
            ByteSize size;

            Files = Directory.EnumerateFiles(folder).ToList();
            // The check runs before any archive is made, so an empty folder never leaves a temp
            // file behind.
            if (Files.Any() == false)
            {
                throw new EmptyFolderException();
            }

            SourceFiles = new List<string>();
            if (mostRecentOnly)
            {
                // Only the creation date is compared with today's local date, so a file created
                // late yesterday is dropped. If nothing matches, an archive with no entries is
                // still produced.
                SourceFiles.AddRange(Files.Select(file => new { file, created = File.GetCreationTime(file) })
                                          .Where(f => f.created.Date == DateTime.Now.Date)
                                          .Select(f => f.file));
            }
            else
            {
                SourceFiles.AddRange(Files);
            }

            temp = Compress(SourceFiles);

            size = ByteSize.FromBytes(new FileInfo(temp).Length);
            // The test is strictly greater than, so with the default of 10 an archive of exactly
            // 10 megabytes passes. It is only applied when limitZipSizeForEmail is true.
            if (limitZipSizeForEmail && size.MegaBytes > maxEmailAttachmentFileSize)
            {
                throw new FileTooLargeToAttachToEmailException();
            }

            return temp;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static String Compress(IList<String> files)
        {
            // GetTempFileName creates an empty .tmp file; the returned path is the .zip variant,
            // so the .tmp file itself is removed here.
            String tempFilePath = System.IO.Path.GetTempFileName();
            File.Delete(tempFilePath);
            // The result is a path in the temp folder ending in .zip. The caller receives it and
            // is responsible for the file.
            String archiveFilePath = tempFilePath.Replace(".tmp", ".zip");

            // Delete the zip file if it somehow exists
            if (File.Exists(archiveFilePath))
            {
                File.Delete(archiveFilePath);
            }
            using (ZipArchive archive = ZipFile.Open(archiveFilePath, ZipArchiveMode.Create))
            {
                foreach (String file in files)
                {
                    // Each source file is first copied into the temp folder under its own name,
                    // and any file already there with that name is removed. The entry is then
                    // named by file name alone, with no folder path.
                    String tempFileToCreateArchive = Path.Combine(System.IO.Path.GetTempPath(), Path.GetFileName(file));

                    if (File.Exists(tempFileToCreateArchive))
                    {
                        File.Delete(tempFileToCreateArchive);
                    }

                    File.Copy(file, tempFileToCreateArchive);
                    archive.CreateEntryFromFile(tempFileToCreateArchive, Path.GetFileName(file), CompressionLevel.Optimal);
                    File.Delete(tempFileToCreateArchive);
                }
            }
            return archiveFilePath;
        }
        #endregion

        #region v2 methods

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] Compress(byte[] uncompressedData)
        {
            MemoryStream outputStream;

            // Null or empty input gives null rather than an empty gzip stream, so callers must
            // check the result for null.
            if (uncompressedData == null || uncompressedData.Any() == false)
            {
                return null;
            }

            using (outputStream = new MemoryStream())
            {
                using (GZipStream zipStream = new GZipStream(outputStream, CompressionLevel.Optimal))
                {
                    using (BinaryWriter writer = new BinaryWriter(zipStream))
                    {
                        // BinaryWriter.Write with a byte array writes the raw bytes with no length
                        // prefix, so the output is plain gzip of the input.
                        writer.Write(uncompressedData);
                    }
                }

                // Disposing the gzip stream has already flushed the gzip footer and closed
                // outputStream. ToArray still returns the buffer of a closed MemoryStream.
                return outputStream.ToArray();
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Compress(Stream dataStream, string uncompressedData, Encoding encoding = null)
        {
            byte[] data;

            // A null stream is ignored silently. A null string is not checked and makes GetBytes
            // throw.
            if (dataStream == null) return;

            encoding = encoding == null ? System.Text.Encoding.UTF8 : encoding;

            data = encoding.GetBytes(uncompressedData);

            // GZipStream is built without leaveOpen, so disposing it also closes the caller's
            // dataStream.
            using (GZipStream gzStream = new GZipStream(dataStream, CompressionMode.Compress))
            {
                gzStream.Write(data, 0, data.Length);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static String Decompress(Stream dataStream, Encoding encoding = null)
        {
            string result;

            if (dataStream == null)
            {
                return null;
            }

            encoding = encoding == null ? System.Text.Encoding.UTF8 : encoding;

            // As in the compressing overload, disposal closes dataStream. The whole decompressed
            // text is read into memory.
            using (GZipStream gzStream = new GZipStream(dataStream, CompressionMode.Decompress))
            {
                using (StreamReader sReader = new StreamReader(gzStream, encoding))
                {
                    result = sReader.ReadToEnd();
                }
            }

            return result;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] Decompress(byte[] compressed)
        {
            MemoryStream memoryStream;
            byte[] output;

            if (compressed == null)
            {
                return null;
            }

            using (memoryStream = new MemoryStream(compressed))
            {
                using (GZipStream gzs = new GZipStream(memoryStream, CompressionMode.Decompress))
                {
                    const int BUFFER = 4096;

                    byte[] buffer = new byte[BUFFER];
                    using (MemoryStream outputStream = new MemoryStream())
                    {
                        int count = 0;
                        // Read may return fewer bytes than asked before the end, so chunks are
                        // copied until it returns 0. For example, 10000 bytes arrive as 4096, 4096
                        // and 1808.
                        do
                        {
                            count = gzs.Read(buffer, 0, BUFFER);
                            if (count > 0)
                            {
                                outputStream.Write(buffer, 0, count);
                            }

                        } while (count > 0);

                        output = outputStream.ToArray();
                    }
                }
            }
            return output;
        }

        #endregion
    }
}
