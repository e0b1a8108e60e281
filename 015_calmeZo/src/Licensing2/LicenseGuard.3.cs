/*
 * Stores an encrypted license in several places and reads it back. The copies go to the current
 * user's registry, next to the owning assembly, into one matching folder under the Personal folder
 * and under each qualifying drive, and under CommonApplicationData. On loading, each candidate
 * read from CommonApplicationData or a scanned folder replaces the caller's license only if the
 * caller's license is null or the candidate has a larger UniqueId, so the newest copy wins. Every
 * write or read step swallows its own exceptions, so one failed location does not stop the others.
 */
using System;
using System.Text;
using System.IO;
using System.Runtime.CompilerServices;
using App.Resources2;

namespace Licensing2
{
    internal partial class LicenseGuard : System.ComponentModel.LicenseProvider
    {
        /// <summary>
        /// Scans rootPath for the first subfolder whose name matches one letter followed by a
        /// resource suffix. Letters are tried in order, starting just after startLetter. Reads
        /// fileName from the first match only and stops there whether the read succeeds, is empty
        /// or throws.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void ScanDirectoryForLicense(string rootPath, string fileName, int startLetter, ref LicenseData2 license)
        {
            try
            {
                byte letter = (byte)startLetter;
                for (int index = 0; index < 26; index++)
                {
                    // The letter is incremented before use, so startLetter itself is never tried.
                    // Wrapping from 'Z' (90) back to 'A' (65) lets the 26 passes cover every
                    // capital letter once.
                    letter++;
                    if (letter > 90)
                    {
                        letter = 65;
                    }
                    string[] folders = System.IO.Directory.GetDirectories(rootPath, Encoding.ASCII.GetString(new byte[] { letter }) + EmbeddedResourceDecryptor.GetString(312));
                    if (folders != null && folders.Length > 0)
                    {
                        try
                        {
                            LicenseData2 candidate = new LicenseData2();
                            string content = TryReadFile(folders[0], fileName);
                            if (content != null && content.Length > 0)
                            {
                                // A file that fails to decrypt throws into the catch below, which
                                // also ends the scan with license untouched.
                                candidate.LoadFromCipher(content, KeyMaterial, IvBytes);
                                // When license is null the candidate is taken, and the following
                                // comparison is then against itself, so it changes nothing.
                                if (license == null)
                                    license = candidate;
                                if (candidate.UniqueId > license.UniqueId)
                                    license = candidate;
                            }
                            break;
                        }
                        catch
                        {
                            break;
                        }
                    }
                }
            }
            catch
            {
            }
        }
        /// <summary>
        /// Merges the LastLicense file and, if asked, the CurrentKey file into license, keeping
        /// whichever has the highest UniqueId.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadLicenseFiles(ref LicenseData2 license, string folder, bool includeCurrent)
        {
            LoadLicenseFile(ref license, folder, LastLicense);
            if (includeCurrent)
            {
                LoadLicenseFile(ref license, folder, CurrentKey);
            }
        }
        /// <summary>
        /// Reads one license file from CommonApplicationData. Any missing file or decryption error
        /// leaves license as it was.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadLicenseFile(ref LicenseData2 license, string folder, string fileName)
        {
            try
            {
                // A non-null folder replaces the configured path. Parts are joined by plain
                // concatenation, so basePath must carry its own separators.
                string basePath = ConfigKeys.SettingKey04;
                if (folder != null)
                    basePath = folder;
                if (System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + basePath + fileName))
                {
                    LicenseData2 candidate = new LicenseData2();
                    // The file is decoded as UTF-16, matching the Encoding.Unicode bytes that
                    // SaveLicense writes.
                    candidate.LoadFromCipher(Encoding.Unicode.GetString(ReadFileBytes(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + basePath + fileName)), KeyMaterial, IvBytes);
                    if (license == null)
                        license = candidate;
                    if (candidate.UniqueId > license.UniqueId)
                        license = candidate;
                }
            }
            catch
            {
            }
        }
        /// <summary>
        /// Writes the same encrypted license to every storage location in turn, each inside its own
        /// try block. An empty or null fileName falls back to LastLicense.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void SaveLicense(ref LicenseData2 license, Type ownerType, bool saveCurrent, string fileName)
        {
            string targetName = LastLicense;
            if (fileName != null && fileName.Length > 0)
            {
                targetName = fileName;
            }
            // saveCurrent adds a registry copy under CurrentKey alongside the one under
            // targetName.
            if (saveCurrent)
            {
                try
                {
                    string rootKeyPath = ConfigKeys.SettingKey01;
                    string subKeyPath = CurrentKey + EmbeddedResourceDecryptor.GetString(292);
                    Microsoft.Win32.RegistryKey hive = Microsoft.Win32.Registry.CurrentUser;
                    // The key is first opened read-only and created if absent, then reopened
                    // writable for SetValue.
                    Microsoft.Win32.RegistryKey key = hive.OpenSubKey(rootKeyPath + subKeyPath, false);
                    if (key == null)
                    {
                        hive = Microsoft.Win32.Registry.CurrentUser;
                        key = hive.CreateSubKey(rootKeyPath + subKeyPath);
                    }
                    hive = Microsoft.Win32.Registry.CurrentUser;
                    key = hive.OpenSubKey(rootKeyPath + subKeyPath, true);
                    if (key != null)
                    {
                        string data = license.SerializeEncrypted(KeyMaterial, IvBytes);
                        key.SetValue(EmbeddedResourceDecryptor.GetString(300), data);
                        key.Close();
                    }
                }
                catch
                {
                }
            }
            try
            {
                string rootKeyPath = ConfigKeys.SettingKey01;
                string subKeyPath = targetName + EmbeddedResourceDecryptor.GetString(292);
                Microsoft.Win32.RegistryKey hive = Microsoft.Win32.Registry.CurrentUser;
                Microsoft.Win32.RegistryKey key = hive.OpenSubKey(rootKeyPath + subKeyPath, false);
                if (key == null)
                {
                    hive = Microsoft.Win32.Registry.CurrentUser;
                    key = hive.CreateSubKey(rootKeyPath + subKeyPath);
                }
                hive = Microsoft.Win32.Registry.CurrentUser;
                key = hive.OpenSubKey(rootKeyPath + subKeyPath, true);
                if (key != null)
                {
                    string data = license.SerializeEncrypted(KeyMaterial, IvBytes);
                    key.SetValue(EmbeddedResourceDecryptor.GetString(300), data);
                    key.Close();
                }
            }
            catch
            {
            }
            try
            {
                // Saves only when the owning assembly has a non-empty location that exists as a
                // file; the copy goes into that file's directory.
                if (EmbeddedResourceDecryptor.GetAssemblyLocation(ownerType.Assembly).ToString().Length > 0 && System.IO.File.Exists(EmbeddedResourceDecryptor.GetAssemblyLocation(ownerType.Assembly).ToString()))
                {
                    TrySaveFile(System.IO.Path.GetDirectoryName(EmbeddedResourceDecryptor.GetAssemblyLocation(ownerType.Assembly).ToString()), targetName, license.SerializeEncrypted(KeyMaterial, IvBytes));
                }
            }
            catch
            {
            }
            try
            {
                // Derives the letter just before the first folder tried. With a name starting 'L'
                // (76), 76 > 26 gives 76 & 15 = 12, plus 64 is 76, so the search begins at 'M'.
                // Any first byte above 26 yields 64 to 79, so the search begins between 'A' and
                // 'P'. An empty targetName throws here and skips the folder and drive copies.
                int startLetter = Encoding.UTF8.GetBytes(targetName)[0];
                startLetter &= 255;
                if (startLetter > 26)
                {
                    startLetter &= 15;
                }
                startLetter += 64;
                string data = license.SerializeEncrypted(KeyMaterial, IvBytes);
                WriteLicenseToFolder(Environment.GetFolderPath(Environment.SpecialFolder.Personal), targetName, data, startLetter);
                foreach (DriveInfo drive in System.IO.DriveInfo.GetDrives())
                {
                    try
                    {
                        // Only drives that are ready and whose format and upper-cased drive type
                        // equal the resource strings receive a copy. A failing drive is skipped
                        // without affecting the rest.
                        if (drive.IsReady && drive.DriveFormat == EmbeddedResourceDecryptor.GetString(304) && drive.DriveType.ToString().ToUpper() == EmbeddedResourceDecryptor.GetString(308))
                            WriteLicenseToFolder(drive.Name, targetName, data, startLetter);
                    }
                    catch
                    {
                    }
                }
            }
            catch
            {
            }
            try
            {
                FileStream stream;
                byte[] bytes;
                // FileMode.Create overwrites any earlier file. The path uses the configured
                // SettingKey04, not a caller-supplied folder.
                stream = new FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + ConfigKeys.SettingKey04 + targetName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                bytes = Encoding.Unicode.GetBytes(license.SerializeEncrypted(KeyMaterial, IvBytes));
                stream.Write(bytes, 0, bytes.Length);
                stream.Close();
            }
            catch
            {
            }
        }
        /// <summary>
        /// Write-side counterpart of ScanDirectoryForLicense, using the same letter order and
        /// folder pattern so that the scan finds the copy written here.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void WriteLicenseToFolder(string rootPath, string fileName, string data, int startLetter)
        {
            try
            {
                byte letter = (byte)startLetter;
                for (int index = 0; index < 26; index++)
                {
                    letter++;
                    if (letter > 90)
                    {
                        letter = 65;
                    }
                    string[] folders = System.IO.Directory.GetDirectories(rootPath, Encoding.ASCII.GetString(new byte[] { letter }) + EmbeddedResourceDecryptor.GetString(312));
                    if (folders != null && folders.Length > 0)
                    {
                        try
                        {
                            // Unlike the scan, a failed save does not break out, so the loop moves
                            // on to the next letter's matching folder.
                            TrySaveFile(folders[0], fileName, data);
                            break;
                        }
                        catch
                        {
                        }
                    }
                }
            }
            catch
            {
            }
        }
    }
}
