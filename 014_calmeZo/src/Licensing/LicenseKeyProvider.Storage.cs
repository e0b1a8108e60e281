/*
 * Saves an encrypted license record to several places and, when reading back, keeps whichever copy
 * reports the highest UsageCount. Saving writes the same encrypted string, made with EncryptionKey
 * and EncryptionIv, to current-user registry keys, to a file beside the owning assembly, to a
 * letter-named subfolder under the personal folder and under qualifying drives, and to a file
 * under common application data. Loading reads the common application data files, and the folder
 * search mirrors the folder write by walking the same letter sequence. Every storage step sits in
 * its own try/catch, so one failed location never stops the others.
 */
using Microsoft.Win32;
using Resources;
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Text;

namespace Licensing 
{
    internal partial class LicenseKeyProvider : LicenseProvider 
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void ReadLicenseFromFolders(string rootFolder, string fileName, int letterSeed, ref LicenseData best) {
            try {
                byte letter;
                string[] folders;
                LicenseData candidate;
                string content;
                letter = (byte)letterSeed;
                for (int attempt = 0; attempt < 26; attempt++) {
                    // The letter is incremented before use and wraps from 'Z' (90) to 'A' (65).
                    // For example, seed 90 tries 'A' first, then 'B', and so on for 26 letters.
                    letter += 1;
                    if (letter > 90) {
                        letter = 65;
                    }
                    folders = Directory.GetDirectories(rootFolder, Encoding.ASCII.GetString(new byte[]
                    {
                        letter
                    }) + EmbeddedStringReader.GetString(68));
                    if (folders == null || folders.Length <= 0) {
                        continue;
                    }
                    try {
                        candidate = new LicenseData();
                        content = ReadFromShareSafe(folders[0], fileName);
                        if (content != null && content.Length > 0) {
                            candidate.TryLoad(content, EncryptionKey, EncryptionIv);
                            if (best == null) {
                                best = candidate;
                            }
                            // An equal count keeps the copy already held, so the earlier source
                            // wins ties.
                            if (candidate.UsageCount > best.UsageCount) {
                                best = candidate;
                            }
                        }
                        // The search stops at the first matching folder, even when its content is
                        // empty or fails to load.
                        break;
                    } catch {
                        break;
                    }
                }
            } catch {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadLicense(ref LicenseData license, string folder, bool includeLicenseFile) {
            LoadLicenseFile(ref license, folder, LastProductKey);
            if (includeLicenseFile) {
                LoadLicenseFile(ref license, folder, LicenseFilePath);
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadLicenseFile(ref LicenseData license, string folder, string fileName) {
            try {
                // When folder is null, LicenseFieldNames.BiosIdKey is used as the subfolder, which
                // is the same one SaveLicense writes to.
                string subFolder = LicenseFieldNames.BiosIdKey;
                if (folder != null) {
                    subFolder = folder;
                }
                // The path is built by plain concatenation with no separator added, so subFolder
                // and fileName must carry their own separators.
                if (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName)) {
                    LicenseData candidate = new LicenseData();
                    // The bytes are decoded as UTF-16, matching the Encoding.Unicode write at the
                    // end of SaveLicense.
                    candidate.TryLoad(Encoding.Unicode.GetString(ReadFileBytes(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName)), EncryptionKey, EncryptionIv);
                    if (license == null) {
                        license = candidate;
                    }
                    // For example, a stored count of 3 is replaced by a candidate with 5, but not
                    // by one with 3.
                    if (candidate.UsageCount > license.UsageCount) {
                        license = candidate;
                    }
                }
            } catch {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void SaveLicense(ref LicenseData license, Type ownerType, bool includeLicenseFile, string productKey) {
            string keyName;
            keyName = LastProductKey;
            if (productKey != null && productKey.Length > 0) {
                keyName = productKey;
            }
            if (includeLicenseFile) {
                try {
                    string rootKey;
                    string subKey;
                    RegistryKey registryKey;
                    string saved;
                    rootKey = LicenseFieldNames.RecordIdKey;
                    subKey = LicenseFilePath + EmbeddedStringReader.GetString(48);
                    // The read-only open only checks whether the key exists. The writable handle
                    // used for the write comes from the second open.
                    registryKey = Registry.CurrentUser.OpenSubKey(rootKey + subKey, false);
                    if (registryKey == null) {
                        registryKey = Registry.CurrentUser.CreateSubKey(rootKey + subKey);
                    }
                    registryKey = Registry.CurrentUser.OpenSubKey(rootKey + subKey, true);
                    if (registryKey != null) {
                        saved = license.Save(EncryptionKey, EncryptionIv);
                        // The encrypted text is stored under the value named by embedded string
                        // 56, which replaces any earlier value.
                        registryKey.SetValue(EmbeddedStringReader.GetString(56), (object)saved);
                        registryKey.Close();
                    }
                } catch {
                }
            }
            try {
                string rootKey;
                string subKey;
                RegistryKey registryKey;
                string saved;
                rootKey = LicenseFieldNames.RecordIdKey;
                subKey = keyName + EmbeddedStringReader.GetString(48);
                registryKey = Registry.CurrentUser.OpenSubKey(rootKey + subKey, false);
                if (registryKey == null) {
                    registryKey = Registry.CurrentUser.CreateSubKey(rootKey + subKey);
                }
                registryKey = Registry.CurrentUser.OpenSubKey(rootKey + subKey, true);
                if (registryKey != null) {
                    saved = license.Save(EncryptionKey, EncryptionIv);
                    registryKey.SetValue(EmbeddedStringReader.GetString(56), (object)saved);
                    registryKey.Close();
                }
            } catch {
            }
            try {
                // Writes only when the owner assembly has a non-empty location that exists as a
                // file, putting the copy in that file's directory.
                if (EmbeddedStringReader.GetLocation(ownerType.Assembly).ToString().Length > 0 && File.Exists(EmbeddedStringReader.GetLocation(ownerType.Assembly).ToString())) {
                    WriteToShareSafe(Path.GetDirectoryName(EmbeddedStringReader.GetLocation(ownerType.Assembly).ToString()), keyName, license.Save(EncryptionKey, EncryptionIv));
                }
            } catch {
            }
            try {
                string fileName;
                int letterSeed;
                string saved;
                Environment.SpecialFolder personalFolder;
                DriveInfo[] drives;
                fileName = keyName;
                // The first folder letter comes from the first UTF-8 byte of keyName. A byte above
                // 26 keeps only its low four bits, so 'S' (83) gives 3 and then 67, and the search
                // starts at 'D'. An empty name throws here and skips every folder write.
                letterSeed = Encoding.UTF8.GetBytes(fileName)[0];
                letterSeed &= 255;
                if (letterSeed > 26) {
                    letterSeed &= 15;
                }
                letterSeed += 64;
                saved = license.Save(EncryptionKey, EncryptionIv);
                personalFolder = Environment.SpecialFolder.Personal;
                WriteLicenseToFolders(Environment.GetFolderPath(personalFolder), fileName, saved, letterSeed);
                drives = DriveInfo.GetDrives();
                foreach (DriveInfo drive in drives) {
                    try {
                        // IsReady is tested first because reading DriveFormat on a drive that is
                        // not ready throws.
                        if (drive.IsReady && drive.DriveFormat == EmbeddedStringReader.GetString(60) && drive.DriveType.ToString().ToUpper() == EmbeddedStringReader.GetString(64)) {
                            WriteLicenseToFolders(drive.Name, fileName, saved, letterSeed);
                        }
                    } catch {
                    }
                }
            } catch {
            }
            try {
                FileStream stream;
                byte[] bytes;
                // FileMode.Create truncates an existing file, so each save replaces the previous
                // contents at the path LoadLicenseFile reads.
                stream = new FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + LicenseFieldNames.BiosIdKey + keyName, FileMode.Create, FileAccess.ReadWrite);
                bytes = Encoding.Unicode.GetBytes(license.Save(EncryptionKey, EncryptionIv));
                stream.Write(bytes, 0, bytes.Length);
                stream.Close();
            } catch {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void WriteLicenseToFolders(string rootFolder, string fileName, string content, int letterSeed) {
            try {
                byte letter;
                string[] folders;
                letter = (byte)letterSeed;
                for (int attempt = 0; attempt < 26; attempt++) {
                    letter += 1;
                    if (letter > 90) {
                        letter = 65;
                    }
                    folders = Directory.GetDirectories(rootFolder, Encoding.ASCII.GetString(new byte[]
                    {
                        letter
                    }) + EmbeddedStringReader.GetString(68));
                    if (folders == null || folders.Length <= 0) {
                        continue;
                    }
                    try {
                        WriteToShareSafe(folders[0], fileName, content);
                        // A folder whose write throws is skipped, and the next letter is tried,
                        // while reading stops at the first folder. The loop ends after the first
                        // successful write.
                        break;
                    } catch {
                    }
                }
            } catch {
            }
        }
    }
}
