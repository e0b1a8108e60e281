/*
 * Finds and stores the encrypted license record in several places: the current user's registry,
 * the directory of a given assembly, a lettered folder under the user's documents folder or at the
 * root of qualifying drives, and a file in the common application data folder. Each Read method
 * takes the current best record by ref and replaces it only when it is null or a decrypted
 * candidate has a higher Serial, so calling them in sequence leaves the record with the highest
 * serial, ties keeping whichever came first. WriteLicense encrypts the record with the shared
 * EncryptionKey and EncryptionIv and pushes it to the same kinds of locations, each in its own try
 * block so one failing store does not stop the rest. All errors are swallowed, so a caller only
 * sees whether license changed.
 */
using System;
using System.ComponentModel;
using System.IO;

using App.Crypto;

using Microsoft.Win32;

namespace Licensing2
{
#pragma warning disable CA1001

    internal partial class LicenseKeyProvider : LicenseProvider
#pragma warning restore CA1001
    {
        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReadFromRegistry(ref LicenseData license, string forceCompanyName, string application)
        {
            try
            {
                // Without a forced name, the key under ConfigKey01 is tried first and ConfigKey03
                // only when that key is absent, so at most one key is ever read.
                string companyName = ConfigKeys.ConfigKey01, companyName2 = ConfigKeys.ConfigKey03;
                // The application name comes before the decrypted suffix, so the subkey path is
                // company name, application and suffix joined with no separator added here;
                // WriteLicense builds its key paths the same way, which is what lets this read
                // find them.
                string applicationRegistrySuffix = application + EmbeddedPayloadDecryptor.DecryptString(96);

                using (RegistryKey myKey = Registry.CurrentUser)
                {
                    RegistryKey appKey = null;
                    if(forceCompanyName == null)
                    {
                        appKey = myKey.OpenSubKey(companyName + applicationRegistrySuffix, false);
                        if(appKey == null)
                        {
                            appKey = myKey.OpenSubKey(companyName2 + applicationRegistrySuffix, false);
                        }
                    }else
                    {
                        appKey = myKey.OpenSubKey(forceCompanyName + applicationRegistrySuffix, false);
                    }
                    if(appKey != null)
                    {
                        var licenseData = new LicenseData();
                        // A missing value passes null to DecryptRecord; anything that or a bad
                        // record throws lands in the outer catch before any assignment, so license
                        // stays unchanged.
                        licenseData.DecryptRecord((string) appKey.GetValue(EmbeddedPayloadDecryptor.DecryptString(104)), EncryptionKey, EncryptionIv);
                        // A null incoming license takes the candidate outright, and the following
                        // comparison then compares it with itself and does nothing. Otherwise the
                        // candidate wins only with a strictly higher Serial: incoming 5 and stored
                        // 7 gives 7, while equal serials keep the incoming record.
                        if(license == null)
                            license = licenseData;
                        if(licenseData.Serial > license.Serial)
                            license = licenseData;
                    }
                }
            }catch
            {
                //Always mask failures, as this is just a background check
            }
        }
        
        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReadFromAssemblyAndDrives(ref LicenseData license, Type assemblyType, string companyName)
        {
            // A non-empty companyName overrides CachedHash; the chosen string names the record
            // file and also picks the starting letter of the drive walk below.
            string companyStringTouse = CachedHash;
            if(companyName != null && companyName.Length > 0)
            {
                companyStringTouse = companyName;
            }
            //try the local suffix attempt
            try
            {
                // The assembly location must be non-empty and point at an existing file before its
                // directory is searched; otherwise this stage is skipped and the drive walk still
                // runs.
                if (EmbeddedPayloadDecryptor.GetAssemblyLocation(assemblyType.Assembly).ToString().Length > 0 &&
                        File.Exists(EmbeddedPayloadDecryptor.GetAssemblyLocation(assemblyType.Assembly).ToString()))
                {
                    var licenseData = new LicenseData();
                    string str = TryReadRecord(Path.GetDirectoryName(EmbeddedPayloadDecryptor.GetAssemblyLocation(assemblyType.Assembly).ToString()), companyStringTouse);
                    if (str != null && str.Length > 0)
                    {
                        licenseData.DecryptRecord(str, EncryptionKey, EncryptionIv);
                        if (license == null)
                            license = licenseData;
                        if (licenseData.Serial > license.Serial)
                            license = licenseData;
                    }
                }
            }
            catch
            {
                //Always mask failures, as this is just a background check
            }

            //try a drive walk where this data may have been relocated
            try
            {
                // Starting letter from the first UTF-8 byte: bytes above 26 keep only their low
                // four bits, then 64 is added, giving 64 to 79 for ordinary text. For 'A' (65): 65
                // & 0xf = 1, plus 64 is 65, and since the walk increments before use it starts at
                // 'B'. An empty or null string throws here and skips the whole drive walk.
                int temp = System.Text.Encoding.UTF8.GetBytes(companyStringTouse)[0];
                temp &= 0xff;
                if(temp > 26) 
                    temp &= 0xf;
                temp += 64;
                // The user's documents folder is searched before any drive, so on equal serials
                // the record found there wins.
                ReadFromDriveFolder((System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)), companyStringTouse, temp, ref license);
                System.IO.DriveInfo[] drives = System.IO.DriveInfo.GetDrives();
                foreach (System.IO.DriveInfo dInfo in drives)
                {
                    try
                    {
                        // Only drives that are ready and whose format and upper-cased type name
                        // match the decrypted strings are searched; IsReady is tested first so
                        // DriveFormat is not read on an unready drive, and any error skips just
                        // that drive.
                        if (dInfo.IsReady && dInfo.DriveFormat == EmbeddedPayloadDecryptor.DecryptString(108) && ((object)dInfo.DriveType).ToString().ToUpper() == EmbeddedPayloadDecryptor.DecryptString(112))
                        {
                            ReadFromDriveFolder(dInfo.Name, companyStringTouse, temp, ref license);
                        }
                    }
                    catch
                    {
                        continue;
                    }
                }
            }
            catch
            {
                //Always mask failures, as this is just a background check
            }
        }

        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void ReadFromDriveFolder(string dintRef, string companyName, int startingLoop, ref LicenseData license)
        {
            try
            {         
                // startingLoop is incremented before its first use, so the first letter tried is
                // the one after it; with the wrap to 'A' after 'Z', the 26 passes visit each
                // letter A to Z exactly once for any start from 64 to 90.
                byte byteToTry = (byte) startingLoop;
                for (int i = 0; i < 26; i++)
                {
                    byteToTry++;
                    if (byteToTry > 'Z')
                        byteToTry = (byte) 'A';
                    // Each letter joined with the decrypted pattern is matched against direct
                    // subdirectories of dintRef only; an exception from this call reaches the
                    // outer catch and ends the walk for the remaining letters.
                    string[] DirectoriesToProcess = System.IO.Directory.GetDirectories(dintRef, System.Text.Encoding.ASCII.GetString(new byte[] { byteToTry }) + EmbeddedPayloadDecryptor.DecryptString(116));
                    if (DirectoriesToProcess != null && DirectoriesToProcess.Length > 0)
                    {
                        try
                        {
                            var licenseData = new LicenseData();
                            // Only the first matching directory is read, and the loop stops after
                            // the first letter that has any match, whether or not a record was
                            // found or decrypted there.
                            string str = TryReadRecord(DirectoriesToProcess[0], companyName);
                            if (str != null && str.Length > 0)
                            {
                                licenseData.DecryptRecord(str, EncryptionKey, EncryptionIv);
                                if (license == null)
                                    license = licenseData;
                                if (licenseData.Serial > license.Serial)
                                    license = licenseData;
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
                //do nothing.  This is just an access exception because of working into C: or similar.
            }
        }

        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReadFromFiles(ref LicenseData license, string forcedCommonAppDataEntryDLL, bool includeAlternate)
        {
            // CachedHash is read first, then the alternate name when requested; under the Serial
            // rule the second file replaces the first only when its serial is higher.
            ReadFromCommonAppData(ref license, forcedCommonAppDataEntryDLL, CachedHash);
            if (includeAlternate)
                ReadFromCommonAppData(ref license, forcedCommonAppDataEntryDLL, AlternateLicenseName);
        }

        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReadFromCommonAppData(ref LicenseData license, string forcedCommonAppDataEntryDLL, string suffix)
        {
            try
            {
                // A non-null forced entry replaces ConfigKey04, even an empty one, since only null
                // is checked.
                string commonAppDataDLLToUse = ConfigKeys.ConfigKey04;
                if (forcedCommonAppDataEntryDLL != null)
                {
                    commonAppDataDLLToUse = forcedCommonAppDataEntryDLL;
                }
                // The path is plain concatenation of the common application data folder, the entry
                // and the suffix, so any separator has to be part of those strings; WriteLicense
                // builds its file path with the same pattern.
                if (File.Exists(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) +
                                commonAppDataDLLToUse + suffix))
                {
                    var licenseData = new LicenseData();
                    // File bytes are decoded as UTF-16 (Encoding.Unicode), matching the encoding
                    // WriteLicense uses when it writes this file.
                    licenseData.DecryptRecord(System.Text.Encoding.Unicode.GetString(
                            ReadAllBytes(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) +
                                    commonAppDataDLLToUse + suffix)), EncryptionKey, EncryptionIv);
                    if (license == null)
                        license = licenseData;
                    if (licenseData.Serial > license.Serial)
                        license = licenseData;
                }
            }
            catch
            {
                //Always mask failures, as this is just a background check
            }
        }
        
        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void WriteLicense(ref LicenseData license, Type assemblyType, bool storeInRegistry, string licenseFileSuffix)
        {
            // An empty or null suffix falls back to CachedHash; the result names the registry key,
            // the record files and the common application data file written below, and seeds the
            // drive-walk letter.
            string companyName = CachedHash;
            if(licenseFileSuffix != null && licenseFileSuffix.Length > 0)
            {
                companyName = licenseFileSuffix;
            }
            // With storeInRegistry, the record is also written under the AlternateLicenseName key,
            // which ReadFromRegistry finds when called with that name as application and no forced
            // company.
            if (storeInRegistry)
            {
                try
                {
                    // Only ConfigKey01 is written here, never ConfigKey03, so the fallback key in
                    // ReadFromRegistry is only ever read.
                    string companyName2 = ConfigKeys.ConfigKey01;
                    string applicationRegistrySuffix = AlternateLicenseName + EmbeddedPayloadDecryptor.DecryptString(96);

                    using (RegistryKey myKey = Registry.CurrentUser)
                    {
                        // The key is opened read-only just to test for it, created when absent,
                        // then reopened writable below, because the read-only handle cannot take
                        // SetValue.
                        bool retDotNeOpen = myKey.OpenSubKey(
                                companyName2 + applicationRegistrySuffix, false) != null;
                        if(!retDotNeOpen)
                        {
                            using(RegistryKey newRegKey = Registry.CurrentUser)
                            {
                                newRegKey.CreateSubKey(companyName2 + applicationRegistrySuffix);
                            }
                        }
                        using (RegistryKey userRoot = Registry.CurrentUser)
                        using (RegistryKey registryKey2 = userRoot.OpenSubKey(
                                companyName2 + applicationRegistrySuffix, true))
                        {
                            if (registryKey2 != null)
                            {
                                // Stored under the same decrypted value name that ReadFromRegistry
                                // reads.
                                string writableVersion = license.EncryptRecord(EncryptionKey, EncryptionIv);
                                registryKey2.SetValue(EmbeddedPayloadDecryptor.DecryptString(104), writableVersion);
                                registryKey2.Close();
                            }
                        }
                    }
                }
                catch
                {
                    // Writing to registry off, mask exception.
                }
            } //  storeInRegistry == true

            // This key is written whether or not storeInRegistry is set, so storeInRegistry only
            // adds the alternate-name copy.
            try
            {
                string registryCompanyName = ConfigKeys.ConfigKey01;
                string applicationRegistrySuffix = companyName + EmbeddedPayloadDecryptor.DecryptString(96);

                using (RegistryKey myKey = Registry.CurrentUser)
                {
                    bool retDotNeOpen = myKey.OpenSubKey(
                            registryCompanyName + applicationRegistrySuffix, false) != null;
                    if(!retDotNeOpen)
                    {
                        using(RegistryKey newRegKey = Registry.CurrentUser)
                        {
                            newRegKey.CreateSubKey(registryCompanyName + applicationRegistrySuffix);
                        }
                    }
                    using (RegistryKey userRoot = Registry.CurrentUser)
                    using (RegistryKey registryKey2 = userRoot.OpenSubKey(registryCompanyName +
                            applicationRegistrySuffix, true))
                    {
                        if (registryKey2 != null)
                        {
                            string writableVersion = license.EncryptRecord(EncryptionKey, EncryptionIv);
                            registryKey2.SetValue(EmbeddedPayloadDecryptor.DecryptString(104), writableVersion);
                            registryKey2.Close();
                        }
                    }
                }
            }
            catch
            {
                // Writing to registry off, mask exception.
            }

            //try a local suffix attempt in the directory of the assembly.
            try
            {
                // Uses the same location guard as the read path, so a record written here is found
                // by ReadFromAssemblyAndDrives given the same companyName.
                if (EmbeddedPayloadDecryptor.GetAssemblyLocation(assemblyType.Assembly).ToString().Length > 0 &&
                        File.Exists(EmbeddedPayloadDecryptor.GetAssemblyLocation(assemblyType.Assembly).ToString()))
                {
                    TryWriteRecord(Path.GetDirectoryName(EmbeddedPayloadDecryptor.GetAssemblyLocation(assemblyType.Assembly).ToString()),
                                companyName, license.EncryptRecord(EncryptionKey, EncryptionIv));
                }
            }
            catch
            {
                //ensure a failure here won't result in removal of cache reference
            }

            // Try to auto detect the drive letter folder and save the file there.
            try
            {
                // Same letter derivation as the read walk, so a read with the same name starts at
                // the same letter; the record is encrypted once and that text is reused for every
                // drive folder.
                int temp = System.Text.Encoding.UTF8.GetBytes(companyName)[0];
                temp &= 0xff;
                if(temp > 26) 
                    temp &= 0xf;
                temp += 64;
                string writableVersion = license.EncryptRecord(EncryptionKey, EncryptionIv);
                WriteToDriveFolder((System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)), companyName, writableVersion, temp);
                System.IO.DriveInfo[] drives = System.IO.DriveInfo.GetDrives();
                foreach (System.IO.DriveInfo dInfo in drives)
                {
                    try
                    {
                        // Same drive filter as the read path; one drive failing does not stop the
                        // others.
                        if (dInfo.IsReady && dInfo.DriveFormat == EmbeddedPayloadDecryptor.DecryptString(108) && ((object)dInfo.DriveType).ToString().ToUpper() == EmbeddedPayloadDecryptor.DecryptString(112))
                        {
                            WriteToDriveFolder(dInfo.Name, companyName, writableVersion, temp);
                        }
                    }
                    catch
                    {
                        continue;
                    }
                }
            }
            catch
            {
                //Always mask failures, as this is just a file caching check
            }

            // Write out license file to common app data.
            try
            {
                // FileMode.Create replaces any existing file, even one holding a higher serial.
                // The path always uses ConfigKey04, so ReadFromCommonAppData finds it only when
                // its forced entry is null or equals ConfigKey04 and its suffix equals
                // companyName.
                var fileOnDisk = new FileStream(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) +
                        ConfigKeys.ConfigKey04 + companyName, FileMode.Create, FileAccess.ReadWrite);
                // GetBytes on Encoding.Unicode gives UTF-16 bytes with no byte-order mark, which
                // is what ReadFromCommonAppData decodes.
                var byteToWrite = System.Text.Encoding.Unicode.GetBytes(license.EncryptRecord(EncryptionKey, EncryptionIv));
                fileOnDisk.Write(byteToWrite, 0, byteToWrite.Length);
                fileOnDisk.Close();
            }
            catch
            {
                //Always mask failures, as this is just a file caching check
            }
        }

        //=================================================================
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void WriteToDriveFolder(string dintRef, string companyName, string dataToWrite, int startingLoop)
        {
            try
            {         
                // Same letter order as ReadFromDriveFolder, but here a failing write moves on to
                // the next letter and only a successful write stops the loop.
                byte byteToTry = (byte) startingLoop;
                for (int i = 0; i < 26; i++)
                {
                    byteToTry++;
                    if (byteToTry > 'Z')
                        byteToTry = (byte) 'A';
                    // An exception from the directory search ends the walk for this location
                    // through the outer catch.
                    string[] DirectoriesToProcess = System.IO.Directory.GetDirectories(dintRef, System.Text.Encoding.ASCII.GetString(new byte[] { byteToTry }) + EmbeddedPayloadDecryptor.DecryptString(116));
                    if (DirectoriesToProcess != null && DirectoriesToProcess.Length > 0)
                    {
                        try
                        {
                            // Writes only into the first matching directory for this letter.
                            TryWriteRecord(DirectoriesToProcess[0], companyName, dataToWrite);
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
                //do nothing.  This is just an access exception because of working into C: or similar.
            }
        }
    }
}
