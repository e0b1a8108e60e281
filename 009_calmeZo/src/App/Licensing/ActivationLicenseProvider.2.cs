/*
 * Finds and stores an encrypted license record in several places, so a copy can be recovered if
 * others are missing. Loading reads candidates from a folder next to a path obtained through
 * StringTable.cf, from folders under the Personal folder and under each ready fixed NTFS drive,
 * and from a file under CommonApplicationData. Each candidate goes through lq with EncryptionKey
 * and EncryptionIv, and a candidate with a larger lj replaces the ref record. SaveLicense writes
 * the lv output to those same file places and to two HKCU registry keys. Load and save derive the
 * same folder letter from the file name, so they probe the same folders in the same order.
 */
using System;
using System.IO;
using System.Text;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Microsoft.Win32;

namespace App.Licensing
{
    internal partial class ActivationLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Merges candidates from the folder next to the StringTable.cf path, then from the drive
        /// folders, into record. A null record takes the first candidate, and later ones win only
        /// with a strictly larger lj, so ties keep the earlier source. Every failure is swallowed,
        /// so the method never throws and an unreadable source leaves record as it was.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadFromAssemblyAndDrives(ref LicenseRecord record, Type type, string fileName)
        {
            string name = DefaultFileName;

            if (fileName != null && fileName.Length > 0)
            {
                name = fileName;
            }

            try
            {
                // The StringTable.cf value is used only when it is non-empty and names an existing
                // file; the license file is looked for in that file's directory.
                if (StringTable.cf(type.Assembly).ToString().Length > 0 && File.Exists(StringTable.cf(type.Assembly).ToString()))
                {
                    LicenseRecord candidate = new LicenseRecord();
                    string content = ReadSharedFileSafe(Path.GetDirectoryName(StringTable.cf(type.Assembly).ToString()), name);

                    if (content != null && content.Length > 0)
                    {                        
                        candidate.lq(content, EncryptionKey, EncryptionIv);

                        if (record == null)
                        {
                            record = candidate;
                        }

                        if (candidate.lj > record.lj)
                        {
                            record = candidate;
                        }
                    }                    
                }
            }
            catch
            {

            }

            try
            {
                // Derives a start letter from the first UTF-8 byte of the name. Bytes above 26
                // keep only their low four bits, then 64 is added, giving 64 to 90. For a name
                // starting with 'L' (76), 76 & 15 = 12 and 12 + 64 = 76, so probing starts at 'M'
                // because the probe loop increments before use. An empty name makes the index
                // throw, and the catch skips the whole drive pass.
                Int32 startLetter = Encoding.UTF8.GetBytes(name)[0];
                startLetter &= 255;
                if (startLetter > 26)
                {
                    startLetter &= 0x0f;
                }
                startLetter += 64;

                // The Personal folder is probed before any drive root, so on an equal lj its
                // candidate is kept over drive candidates.
                TryLoadFromDriveFolder(Environment.GetFolderPath(Environment.SpecialFolder.Personal), name, startLetter, ref record);

                DriveInfo[] drives = DriveInfo.GetDrives();
                foreach (DriveInfo drive in drives)
                {
                    try
                    {
                        // Only drives that are ready, NTFS-formatted and of type Fixed are
                        // searched. A drive that throws while being queried is skipped without
                        // ending the loop.
                        if (drive.IsReady && drive.DriveFormat == "NTFS" && drive.DriveType.ToString().ToUpper() == "FIXED")
                        {
                            TryLoadFromDriveFolder(drive.Name, name, startLetter, ref record);                            
                        }
                    }
                    catch
                    {

                    }
                }                                
            }
            catch
            {
                
            }            
        }

        /// <summary>
        /// Walks the 26 uppercase letters once, starting after startLetter, and reads the license
        /// file from the first subfolder of rootPath whose name starts with the current letter.
        /// Only one folder is tried: the loop breaks after it whether the content was empty, merged
        /// or threw. If listing a directory throws, the outer catch ends the whole walk.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void TryLoadFromDriveFolder(string rootPath, string fileName, Int32 startLetter, ref LicenseRecord record)
        {
            try
            {
                Byte letter = (Byte)startLetter;

                for (Int32 attempt = 0; attempt < 26; attempt++)
                {
                    // With startLetter in 64..90, incrementing before use gives 65..91, and 91
                    // wraps to 65, so each letter A to Z is visited exactly once.
                    letter++;
                    if (letter > 90)
                    {
                        letter = 65;
                    }

                    // Only folders[0] of the listing is used; any other matching folders are
                    // ignored.
                    string[] folders = Directory.GetDirectories(rootPath, Encoding.ASCII.GetString(new Byte[1]{letter}) + "*");
                    if (folders != null && folders.Length > 0)
                    {                        
                        try
                        {
                            LicenseRecord candidate = new LicenseRecord();
                            string content = ReadSharedFileSafe(folders[0], fileName);

                            if (content != null && content.Length > 0)
                            {
                                candidate.lq(content, EncryptionKey, EncryptionIv);

                                if (record == null)
                                {
                                    record = candidate;
                                }

                                if (candidate.lj > record.lj)
                                {
                                    record = candidate;
                                }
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
        /// Checks DefaultFileName and then, when includeBackup is set, BackupFileName in the same
        /// CommonApplicationData subfolder, merging both into record by the larger-lj rule.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadFromCommonFolder(ref LicenseRecord record, string folder, bool includeBackup)
        {
            LoadFromCommonAppData(ref record, folder, DefaultFileName);

            if (includeBackup)
            {
                LoadFromCommonAppData(ref record, folder, BackupFileName);
            }            
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LoadFromCommonAppData(ref LicenseRecord record, string folder, string fileName)
        {
            try
            {
                // A null folder falls back to LicenseStorageSettings.js, while an empty string is
                // not null and is used as given. The path is joined by plain concatenation with no
                // separator added, so the subfolder value must carry its own separators.
                string subFolder = LicenseStorageSettings.js;
                if (folder != null)
                {
                    subFolder = folder;
                }
                
                if (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName))
                {
                    LicenseRecord candidate = new LicenseRecord();
                    // The bytes are decoded as UTF-16 (Encoding.Unicode), which matches how
                    // SaveLicense writes the CommonApplicationData copy.
                    candidate.lq(Encoding.Unicode.GetString(ReadAllBytesFromFile(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName)), EncryptionKey, EncryptionIv);

                    if (record == null)
                    {
                        record = candidate;
                    }

                    if (candidate.lj > record.lj)
                    {
                        record = candidate;
                    }
                }
            }
            catch
            {
                
            }            
        }

        /// <summary>
        /// Writes the record's lv output to every location the loaders read, plus the registry.
        /// Each step runs in its own try, so a failing store does not stop the rest. A missing or
        /// empty fileName falls back to DefaultFileName. The ref record is only read here and is
        /// never reassigned. A null record makes each lv call throw inside its try.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void SaveLicense(ref LicenseRecord record, Type type, bool saveBackup, string fileName)
        {
            string name = DefaultFileName;
            if (fileName != null && fileName.Length > 0)
            {
                name = fileName;
            }

            // With saveBackup set, the record is also stored in HKCU under
            // LicenseStorageSettings.jp plus BackupFileName and a trailing '|', as that key's
            // default (unnamed) value.
            if (saveBackup)
            {
                try
                {
                    string keyPath = LicenseStorageSettings.jp;
                    string keyName = BackupFileName + "|";
                    RegistryKey root = Registry.CurrentUser;
                    // The key is opened read-only first and created if missing. It is then opened
                    // again with write access, so SetValue works whether or not the key already
                    // existed.
                    RegistryKey key = root.OpenSubKey(keyPath + keyName, false);
                    if (key == null)
                    {
                        root = Registry.CurrentUser;
                        key = root.CreateSubKey(keyPath + keyName);
                    }

                    root = Registry.CurrentUser;
                    key = root.OpenSubKey(keyPath + keyName, true);
                    if (key != null)
                    {
                        string encoded = record.lv(EncryptionKey, EncryptionIv);

                        key.SetValue("", encoded);
                        key.Close();
                    }
                }
                catch
                {

                }
            }        

            try
            {                
                string basePath = LicenseStorageSettings.jp;
                // The main registry copy uses the same key scheme, built from the license file
                // name.
                string subKeyName = name + "|";
                RegistryKey hive = Registry.CurrentUser;
                RegistryKey subKey = hive.OpenSubKey(basePath + subKeyName, false);
                if (subKey == null)
                {
                    hive = Registry.CurrentUser;
                    subKey = hive.CreateSubKey(basePath + subKeyName);
                }

                hive = Registry.CurrentUser;
                subKey = hive.OpenSubKey(basePath + subKeyName, true);
                if (subKey != null)
                {
                    string encoded = record.lv(EncryptionKey, EncryptionIv);
                    subKey.SetValue("", encoded);
                    subKey.Close();
                }
            }
            catch
            {

            }           

            try
            {
                // Uses the same existence check as the loader, so the file lands in the directory
                // that LoadFromAssemblyAndDrives reads.
                if (StringTable.cf(type.Assembly).ToString().Length > 0 && File.Exists(StringTable.cf(type.Assembly).ToString()))
                {
                    WriteSharedFileSafe(Path.GetDirectoryName(StringTable.cf(type.Assembly).ToString()), name, record.lv(EncryptionKey, EncryptionIv));
                }
            }
            catch
            { 
                
            }

            try
            {
                // Must stay identical to the loader's start-letter derivation; otherwise the drive
                // copies are written to folders the loader never probes.
                Int32 startLetter = Encoding.UTF8.GetBytes(name)[0];
                startLetter &= 255;
                if (startLetter > 26)
                {
                    startLetter &= 0x0f;
                }
                startLetter += 64;

                // Encoded once and reused for the Personal folder and for every drive.
                string encoded = record.lv(EncryptionKey, EncryptionIv);
                WriteToDriveFolder(Environment.GetFolderPath(Environment.SpecialFolder.Personal), name, encoded, startLetter);

                DriveInfo[] drives = DriveInfo.GetDrives();
                foreach (DriveInfo drive in drives)
                {
                    try
                    {
                        if (drive.IsReady && drive.DriveFormat == "NTFS" && drive.DriveType.ToString().ToUpper() == "FIXED")
                        {
                            WriteToDriveFolder(drive.Name, name, encoded, startLetter);
                        }
                    }
                    catch
                    {

                    }
                }            
            }
            catch
            {
                
            }

            {
                {
                    FileStream stream;                   
                    Byte[] bytes;
                    try
                    {
                        // Always targets LicenseStorageSettings.js rather than a caller-supplied
                        // folder. FileMode.Create overwrites any existing file, and the text is
                        // written as UTF-16 to match LoadFromCommonAppData.
                        stream = new FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + LicenseStorageSettings.js + name, FileMode.Create, FileAccess.ReadWrite);
                        bytes = Encoding.Unicode.GetBytes(record.lv(EncryptionKey, EncryptionIv));
                        stream.Write(bytes, 0, bytes.Length);
                        stream.Close();
                    }
                    catch
                    {

                    }                      
                }
            }
        }

        /// <summary>
        /// Probes letters in the same order as TryLoadFromDriveFolder and writes into folders[0] of
        /// the first letter that has any matches. Unlike the loader, a write that throws moves on
        /// to the next letter instead of stopping.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void WriteToDriveFolder(string rootPath, string fileName, string content, Int32 startLetter)
        {
            try
            {
                Byte letter = (Byte)startLetter;

                for (Int32 attempt = 0; attempt < 26; attempt++)
                {
                    letter++;
                    if (letter > 90)
                    {
                        letter = 65;
                    }

                    string[] folders = Directory.GetDirectories(rootPath, Encoding.ASCII.GetString(new Byte[1] { letter }) + "*");
                    if (folders != null && folders.Length > 0)
                    {
                        try
                        {                            
                            WriteSharedFileSafe(folders[0], fileName, content);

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
