/*
 * Persists an encrypted license record to several places and reads copies back, keeping whichever
 * copy has the highest serial. SaveLicense writes the same encrypted text to the current-user
 * registry, beside the owner assembly, into a letter-named folder under the Personal folder and on
 * qualifying drives, and into a shared application-data file. LoadLicenseFile and
 * ScanDriveLettersForLicense read copies back through DecryptAndParse. Both merge through a ref
 * record: a null record takes the first copy read, and a later copy replaces it only when its
 * serial is strictly greater. Each store and each read is wrapped in its own empty catch, so a
 * failing location is skipped and the rest still run.
 */
using System;
using System.Security.Cryptography;
using System.Text;
using System.Web;

namespace Licensing
{
    internal partial class HardwareLicenseProvider : System.ComponentModel.LicenseProvider
    {

        #region security methods and variables
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void ScanDriveLettersForLicense(string rootPath, string fileName, int startLetter, ref LicenseRecord bestRecord)
        {
            try
            {
				// Scanning starts one letter after startLetter: for example, 77 ('M') is tried
				// first as 78 ('N'), and after 90 ('Z') it wraps to 65 ('A'). Twenty-six attempts
				// try every letter once.
				byte letter = (byte)startLetter;
				for (int attempt = 0; attempt < 26; attempt++)
				{
					letter = (byte)((int)letter + 1);
					if (letter > Convert.ToByte(90))
						letter = 65;
					// The search pattern is one letter followed by a decrypted suffix, and it only
					// matches folders directly under rootPath. If rootPath is missing, the
					// exception reaches the outer catch and the scan ends.
					string[] directories = System.IO.Directory.GetDirectories(rootPath, System.Text.Encoding.ASCII.GetString(new byte[] { letter }) + EmbeddedResources.ResourceStringLoader.DecryptString(92));
					if (directories != null && directories.Length > 0)
					{
						try
						{
							LicenseRecord candidate = new LicenseRecord();
							string text = ReadLicenseFromDirectory(directories[0], fileName);
							if (text != null && text.Length > 0)
							{
								candidate.DecryptAndParse(text, CipherKey, CipherIv);
								// Once a null record takes the candidate, the serial test compares
								// the candidate with itself and does nothing.
								if (bestRecord == null)
								{
									bestRecord = candidate;
								}
								if (candidate.serial > bestRecord.serial)
								{
									bestRecord = candidate;
								}
							}
							// The first letter with a matching folder ends the scan, whether its
							// file was read, was empty or failed to decrypt, so later letters are
							// never looked at.
							break;
						}
						catch
						{
							break;
						}
					}
				}
			}
            catch { }
        }
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void LoadLicenseFromFiles(ref LicenseRecord record, string folder, bool includeProductFile)
        { 
			// The default-named file is loaded first. The product-code file can replace it only if
			// its serial is strictly higher.
			LoadLicenseFile(ref record, folder, HardwareLicenseProvider.DefaultLicenseName);
            if (includeProductFile) LoadLicenseFile(ref record, folder, HardwareLicenseProvider.ProductCode);
		}
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void LoadLicenseFile(ref LicenseRecord record, string folder, string fileName)
        {
            try
            {
                // A null folder falls back to SettingKey04, the same folder that SaveLicense's
                // last step writes to. The parts are joined without a separator, so folderPath
                // must carry its own separators.
                string folderPath = (folder ?? LicenseConstants.SettingKey04);
                if (System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + folderPath + fileName))
                {
                    LicenseRecord candidate = new LicenseRecord();
                    // The file is decoded as UTF-16, to match the Encoding.Unicode bytes that
                    // SaveLicense writes. A missing file, a read failure or a parse failure leaves
                    // record unchanged.
                    candidate.DecryptAndParse(System.Text.Encoding.Unicode.GetString(ReadFileBytes(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + folderPath + fileName)), CipherKey, CipherIv);
                    if (record == null)
                    {
                        record = candidate;
                    }
                    if (candidate.serial > record.serial)
                    {
                        record = candidate;
                    }
                }
            }
            catch{}
        }
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void SaveLicense(ref LicenseRecord record, Type ownerType, bool saveProductKey, string licenseName)
        {
            // A null or empty licenseName falls back to DefaultLicenseName. That name is used for
            // the registry key, the assembly-side file, the drive copies and the shared file.
            string fileName = HardwareLicenseProvider.DefaultLicenseName;
            if (licenseName != null && licenseName.Length > 0)
                fileName = licenseName;

            try
            {
                if (saveProductKey)
                {
                    string basePath,keyName;
                    basePath = LicenseConstants.SettingKey01 ;
                    keyName = HardwareLicenseProvider.ProductCode + EmbeddedResources.ResourceStringLoader.DecryptString(72);
                    Microsoft.Win32.RegistryKey root;
                    Microsoft.Win32.RegistryKey key;
                    root = Microsoft.Win32.Registry.CurrentUser;
                    // The key is opened read-only and created if it is missing. It is then opened
                    // again as writable, because CreateSubKey's result is discarded and only the
                    // writable handle is used for SetValue.
                    key = root.OpenSubKey(basePath + keyName, false);
                    if (key == null)
                    {
                        root = Microsoft.Win32.Registry.CurrentUser;
                        key = root.CreateSubKey(basePath + keyName);
                    }
                    root = Microsoft.Win32.Registry.CurrentUser;
                    key = root.OpenSubKey(basePath + keyName, true);
                    if (key != null)
                    {
                        string data;
                        data = record.EncryptAndSerialize(CipherKey, CipherIv);
                        key.SetValue(EmbeddedResources.ResourceStringLoader.DecryptString(80), (object)data);
                        key.Close();
                    }
                }
            }
            catch
            { }
            // This block stores the same value under a key named after fileName rather than the
            // product code. It runs even when saveProductKey is false or the first block failed.
            try
            {
                string registryPath,registryKeyName;
                registryPath = LicenseConstants.SettingKey01;
                registryKeyName = (fileName + EmbeddedResources.ResourceStringLoader.DecryptString(72));
                Microsoft.Win32.RegistryKey registryRoot;
                Microsoft.Win32.RegistryKey registryKey;
                registryRoot = Microsoft.Win32.Registry.CurrentUser;
                registryKey = registryRoot.OpenSubKey(registryPath + registryKeyName, false);
                if (registryKey == null)
                {
                    registryRoot = Microsoft.Win32.Registry.CurrentUser;
                    registryKey = registryRoot.CreateSubKey(registryPath + registryKeyName);
                }
                registryRoot = Microsoft.Win32.Registry.CurrentUser;
                registryKey = registryRoot.OpenSubKey(registryPath + registryKeyName, true);
                if (registryKey != null)
                {
                    string registryData;
                    registryData = record.EncryptAndSerialize(CipherKey, CipherIv);
                    registryKey.SetValue(EmbeddedResources.ResourceStringLoader.DecryptString(80), (object)registryData);
                    registryKey.Close();
                }
            }
            catch
            { }
            try
            {
                // This runs only when the owner assembly's path resolves to an existing file. The
                // license is then written into that file's directory.
                if (EmbeddedResources.ResourceStringLoader.GetAssemblyPath(ownerType.Assembly).ToString().Length > 0 && System.IO.File.Exists(EmbeddedResources.ResourceStringLoader.GetAssemblyPath(ownerType.Assembly).ToString()))
                {
                    HardwareLicenseProvider.WriteLicenseToDirectory(System.IO.Path.GetDirectoryName(EmbeddedResources.ResourceStringLoader.GetAssemblyPath(ownerType.Assembly).ToString()), fileName, record.EncryptAndSerialize(HardwareLicenseProvider.CipherKey, HardwareLicenseProvider.CipherIv));
                }
            }
            catch
            { }
            try
            {
                int startLetter;
                // The start letter comes from the first UTF-8 byte of fileName. For example, 'L'
                // is 76, which is over 26, so 76 & 15 = 12, plus 64 gives 76; the letter scan
                // therefore begins at 'M'. A leading 'a' (97) gives 1 + 64 = 65, so the scan
                // begins at 'B'.
                startLetter = System.Text.Encoding.UTF8.GetBytes(fileName)[0];
                startLetter &= 255;
                if (startLetter > 26)
                    startLetter &= 15;
                startLetter += 64;
                string licenseData;
                licenseData = record.EncryptAndSerialize(HardwareLicenseProvider.CipherKey, HardwareLicenseProvider.CipherIv);
                {
                    // The Personal folder is always tried. After that, only drives that are ready,
                    // whose format equals one decrypted string and whose upper-cased drive type
                    // equals another, get a copy.
                    HardwareLicenseProvider.CopyLicenseToDrive(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal), fileName, licenseData, startLetter);
                    System.IO.DriveInfo[] drives = System.IO.DriveInfo.GetDrives();
                    foreach (System.IO.DriveInfo drive in drives)
                    {
                        try
                        {
                            if (drive.IsReady && drive.DriveFormat == EmbeddedResources.ResourceStringLoader.DecryptString(84) && drive.DriveType.ToString().ToUpper() == EmbeddedResources.ResourceStringLoader.DecryptString(88))
                            { HardwareLicenseProvider.CopyLicenseToDrive(drive.Name, fileName, licenseData, startLetter); }
                        }
                        catch
                        { }
                    }
                }
            }
            catch{}
            {
                System.IO.FileStream stream;
                byte[] bytes;
                try
                {
                    // FileMode.Create truncates any existing file, so this copy always holds just
                    // the latest record, encoded as UTF-16 for LoadLicenseFile to read.
                    stream = new System.IO.FileStream(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + LicenseConstants.SettingKey04 + fileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                    bytes = System.Text.Encoding.Unicode.GetBytes(record.EncryptAndSerialize(HardwareLicenseProvider.CipherKey,HardwareLicenseProvider.CipherIv));
                    stream.Write(bytes, 0, bytes.Length);
                    stream.Close();
                }
                catch { }

            }
        }
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static void CopyLicenseToDrive(string rootPath, string fileName, string licenseData, int startLetter)
        {
            try
            {
				byte letter = (byte)startLetter;
				for (int attempt = 0; attempt < 26; attempt++)
				{
					// This uses the same wrapping walk as ScanDriveLettersForLicense, so a save
					// and a later scan that share startLetter try the letters in the same order.
					letter = (byte)((int)letter + 1);
					if (letter > Convert.ToByte(90))
						letter = 65;
					string[] directories = System.IO.Directory.GetDirectories(rootPath, System.Text.Encoding.ASCII.GetString(new byte[] { letter }) + EmbeddedResources.ResourceStringLoader.DecryptString(92));
					if (directories != null && directories.Length > 0)
					{
						try
						{
							// A copy is written only into the first folder that matches. Unlike
							// the scan, a failed write does not stop the loop: the next letter is
							// tried, and the loop stops after the first success.
							HardwareLicenseProvider.WriteLicenseToDirectory(directories[0], fileName, licenseData);
							break;
						}
						catch
						{ }
					}
				}
			}
            catch { }
        }
        #endregion
    }
}
