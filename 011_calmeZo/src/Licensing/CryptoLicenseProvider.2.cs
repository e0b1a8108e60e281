/*
 * Loads and saves an encrypted license record across several places: the current user's registry,
 * a file beside the owning assembly, a letter-matched subfolder under the Personal folder and
 * under qualifying drive roots, and a file under the common application data folder. Each loader
 * decrypts what it finds with CipherKey and CipherIv and merges it into a ref LicenseData, keeping
 * the record with the higher Version. Callers can chain loaders over one variable and end with the
 * newest copy. SaveLicense writes the encrypted record to the same kinds of location, and empty
 * catches make any unreachable location a silent skip.
 */
using System;
using System.IO;
using System.Management;
using System.Runtime.CompilerServices;
using System.Text;

using Microsoft.Win32;


using System.ComponentModel;

using App.Crypto;

namespace Licensing
{
    [DesignTimeVisible(false)]
    internal partial class CryptoLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Fetches Key
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        internal static void LoadFromRegistry( ref CryptoLicenseProvider.LicenseData license, string basePath, String keyName )
        {
            // A missing key, a non-string value or a failed decrypt all land in the catch, and
            // license keeps its previous value because the new record is only assigned after
            // Decrypt returns.
            try
            {
                String primaryPath = CryptoLicenseProvider.LicenseLocations.PrimaryRegistryPath;
                String secondaryPath = CryptoLicenseProvider.LicenseLocations.SecondaryRegistryPath;
                // The suffix from ResourceKeyLoader is appended to keyName, and the result is
                // appended to whichever base path is chosen below.
                String subKeyPath = keyName + ResourceKeyLoader.GetString( 260 );
                RegistryKey root = null;
                root = Registry.CurrentUser;
                RegistryKey licenseKey = null;

                // With no basePath, the primary path is tried first and the secondary only when
                // the primary key is absent. A supplied basePath replaces both. All keys are
                // opened read-only under HKCU.
                if ( basePath == null )
                {
                    licenseKey = root.OpenSubKey( primaryPath + subKeyPath, false );
                    if ( licenseKey == null )
                        licenseKey = root.OpenSubKey( secondaryPath + subKeyPath, false );
                }
                else
                    licenseKey = root.OpenSubKey( basePath + subKeyPath, false );

                if ( licenseKey != null )
                {
                    CryptoLicenseProvider.LicenseData loaded = new CryptoLicenseProvider.LicenseData();
                    loaded.Decrypt( ( String )licenseKey.GetValue( ResourceKeyLoader.GetString( 268 ) ), CipherKey, CipherIv );

                    // Merge rule: an empty license takes the loaded record. Otherwise the loaded
                    // record replaces it only on a strictly higher Version, so on a tie the
                    // earlier source wins. Example: license at Version 3 is replaced by a loaded 5
                    // but kept against a loaded 3.
                    if ( license == null )
                        license = loaded;
                    if ( loaded.Version > license.Version )
                        license = loaded;
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Fetches Key
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        internal static void LoadFromFileSystem( ref CryptoLicenseProvider.LicenseData license, System.Type ownerType, String fileName )
        {
            // The file name defaults to LicenseKey, and a non-empty fileName overrides it.
            // SaveLicense uses the same rule so both sides agree on the name.
            String name = LicenseKey;
            if ( fileName != null && fileName.Length > 0 )
                name = fileName;

            try
            {
                // The assembly path must be non-empty and name an existing file. The license file
                // is then read from that file's directory.
                if ( ResourceKeyLoader.GetAssemblyPath( ownerType.Assembly ).ToString().Length > 0 &&
                    File.Exists( ResourceKeyLoader.GetAssemblyPath( ownerType.Assembly ).ToString() ) )
                {
                    CryptoLicenseProvider.LicenseData loaded = new CryptoLicenseProvider.LicenseData();
                    String content = TryReadAsciiFile( Path.GetDirectoryName( ResourceKeyLoader.GetAssemblyPath( ownerType.Assembly ).ToString() ), name );
                    // A null or empty read is ignored, leaving license as it was.
                    if ( content != null && content.Length > 0 )
                    {
                        loaded.Decrypt( content, CipherKey, CipherIv );
                        if ( license == null )
                            license = loaded;
                        if ( loaded.Version > license.Version )
                            license = loaded;
                    }
                }
            }
            catch
            {
            }

            try
            {
                // Derives the letter the folder scan starts after. It takes the first UTF-8 byte
                // of name, keeps only the low four bits when the byte exceeds 26, and adds 64.
                // Example: name starting with 'A' (65) gives 65 & 15 = 1, then 65. An empty name
                // throws here, and the whole scan is skipped.
                int startLetter = Encoding.UTF8.GetBytes( name )[0];
                startLetter &= 255;
                if ( startLetter > 26 )
                    startLetter &= 15;
                startLetter += 64;

                // MyDocuments Folder
                LoadFromMatchingFolder( Environment.GetFolderPath( Environment.SpecialFolder.Personal ), name, startLetter, ref license );

                // Drives
                DriveInfo[] drives = DriveInfo.GetDrives();
                // Each drive has its own try, so an unready or failing drive does not stop the
                // others. Only drives whose format and type text match two ResourceKeyLoader
                // strings are searched, at their root.
                foreach ( DriveInfo drive in drives )
                {
                    try
                    {
                        if ( drive.IsReady && drive.DriveFormat == ResourceKeyLoader.GetString( 272 ) &&
                             ( ( Object )drive.DriveType ).ToString().ToUpper() == ResourceKeyLoader.GetString( 276 ) )
                            LoadFromMatchingFolder( drive.Name, name, startLetter, ref license );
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
        /// Fetches Key Internally
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        private static void LoadFromMatchingFolder( String rootPath, String fileName, int startLetter, ref CryptoLicenseProvider.LicenseData license )
        {
            try
            {
                // The letter advances before each try and wraps from 90 ('Z') to 65 ('A'), so 26
                // attempts cover each uppercase letter once. Example: startLetter 65 tries B
                // through Z, then A.
                byte letter = ( byte )startLetter;

                for ( int attempt = 0; attempt < 26; ++attempt )
                {
                    ++letter;
                    if ( letter > 90 )
                        letter = 65;

                    // The pattern is the letter plus a fixed suffix. GetDirectories with a pattern
                    // matches only immediate subfolders of rootPath.
                    String[] folders = Directory.GetDirectories( rootPath, Encoding.ASCII.GetString( new byte[] { letter } ) + ResourceKeyLoader.GetString( 280 ) );
                    if ( folders != null && folders.Length > 0 )
                    {
                        try
                        {
                            // Only the first matching folder is read.
                            CryptoLicenseProvider.LicenseData loaded = new CryptoLicenseProvider.LicenseData();
                            String content = TryReadAsciiFile( folders[0], fileName );
                            if ( content != null && content.Length > 0 )
                            {
                                loaded.Decrypt( content, CipherKey, CipherIv );
                                if ( license == null )
                                    license = loaded;
                                if ( loaded.Version > license.Version )
                                    license = loaded;
                            }
                            // The scan stops at the first letter that has a matching folder, even
                            // if its file was empty or failed to decrypt. Later letters are never
                            // tried.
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
        /// Fetches Key
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        internal static void LoadFromFileNames( ref CryptoLicenseProvider.LicenseData license, String folder, bool includeMachineCode )
        {
            // The LicenseKey file is always tried, and the MachineCode file only when
            // includeMachineCode is set. Both merge into the same license, so the higher Version
            // wins.
            LoadFromCommonAppData( ref license, folder, LicenseKey );
            if ( includeMachineCode )
                LoadFromCommonAppData( ref license, folder, MachineCode );
        }

        /// <summary>
        /// Fetches Key
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        internal static void LoadFromCommonAppData( ref CryptoLicenseProvider.LicenseData license, String folder, String fileName )
        {
            try
            {
                // A non-null folder replaces CommonDataFolder. The path is built by plain
                // concatenation with no separator inserted, so the pieces must carry their own.
                String subFolder = CryptoLicenseProvider.LicenseLocations.CommonDataFolder;
                if ( folder != null )
                    subFolder = folder;
                if ( File.Exists( Environment.GetFolderPath( Environment.SpecialFolder.CommonApplicationData ) + subFolder + fileName ) )
                {
                    CryptoLicenseProvider.LicenseData loaded = new CryptoLicenseProvider.LicenseData();
                    // The bytes are decoded as UTF-16 (Encoding.Unicode) to match how SaveLicense
                    // writes this file, unlike the ASCII reads used for the other files.
                    loaded.Decrypt( Encoding.Unicode.GetString( ReadAllBytes( Environment.GetFolderPath( Environment.SpecialFolder.CommonApplicationData ) + subFolder + fileName ) ), CipherKey, CipherIv );
                    if ( license == null )
                        license = loaded;
                    if ( loaded.Version > license.Version )
                        license = loaded;
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Writes key
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        internal static void SaveLicense( ref CryptoLicenseProvider.LicenseData license, System.Type ownerType, bool includeMachineCode, String fileName )
        {
            String name = LicenseKey;
            if ( fileName != null && fileName.Length > 0 )
                name = fileName;

            // The machine-code copy goes only under the primary registry path, never the secondary
            // one the loader also checks.
            if ( includeMachineCode )
            {
                try
                {
                    String basePath = LicenseLocations.PrimaryRegistryPath;
                    String subKeyPath = MachineCode + ResourceKeyLoader.GetString( 260 );
                    RegistryKey root = Registry.CurrentUser;
                    // The key is first opened read-only and created if absent, then reopened
                    // writable in every case so SetValue has write access.
                    RegistryKey licenseKey = root.OpenSubKey( basePath + subKeyPath, false );
                    if ( licenseKey == null )
                    {
                        root = Registry.CurrentUser;
                        licenseKey = root.CreateSubKey( basePath + subKeyPath );
                    }
                    root = Registry.CurrentUser;
                    licenseKey = root.OpenSubKey( basePath + subKeyPath, true );

                    if ( licenseKey != null )
                    {
                        // The record is encrypted afresh for each location it is written to.
                        String encrypted = license.Encrypt( CipherKey, CipherIv );
                        licenseKey.SetValue( ResourceKeyLoader.GetString( 268 ), encrypted );
                        licenseKey.Close();
                    }
                }
                catch
                {
                }
            }

            try
            {
                // The copy under name is written whether or not includeMachineCode is set.
                String basePath = LicenseLocations.PrimaryRegistryPath;
                String subKeyPath = name + ResourceKeyLoader.GetString( 260 );
                RegistryKey root = Registry.CurrentUser;
                RegistryKey licenseKey = root.OpenSubKey( basePath + subKeyPath, false );
                if ( licenseKey == null )
                {
                    root = Registry.CurrentUser;
                    licenseKey = root.CreateSubKey( basePath + subKeyPath );
                }
                root = Registry.CurrentUser;
                licenseKey = root.OpenSubKey( basePath + subKeyPath, true );

                if ( licenseKey != null )
                {
                    String encrypted = license.Encrypt( CipherKey, CipherIv );
                    licenseKey.SetValue( ResourceKeyLoader.GetString( 268 ), encrypted );
                    licenseKey.Close();
                }
            }
            catch
            {
            }

            try
            {
                // This mirrors LoadFromFileSystem, writing beside the assembly file only when its
                // path exists.
                if ( ResourceKeyLoader.GetAssemblyPath( ownerType.Assembly ).ToString().Length > 0 &&
                    File.Exists( ResourceKeyLoader.GetAssemblyPath( ownerType.Assembly ).ToString() ) )
                {
                    TryWriteAsciiFile( Path.GetDirectoryName( ResourceKeyLoader.GetAssemblyPath( ownerType.Assembly ).ToString() ), name, license.Encrypt( CipherKey, CipherIv ) );
                }
            }
            catch
            {
            }

            try
            {
                // This uses the same derivation as LoadFromFileSystem, so the save scan visits
                // letters in the same order and picks the folder the loader will look in.
                int startLetter = Encoding.UTF8.GetBytes( name )[0];
                startLetter &= 255;
                if ( startLetter > 26 )
                    startLetter &= 15;
                startLetter += 64;

                // The record is encrypted once here and the same string is reused for every folder
                // in the scan.
                String encrypted = license.Encrypt( CipherKey, CipherIv );

                // MyDocuments Folder
                SaveToMatchingFolder( Environment.GetFolderPath( Environment.SpecialFolder.Personal ), name, encrypted, startLetter );

                // Drives
                DriveInfo[] drives = DriveInfo.GetDrives();
                foreach ( DriveInfo drive in drives )
                {
                    try
                    {
                        if ( drive.IsReady && drive.DriveFormat == ResourceKeyLoader.GetString( 272 ) &&
                             ( ( Object )drive.DriveType ).ToString().ToUpper() == ResourceKeyLoader.GetString( 276 ) )
                            SaveToMatchingFolder( drive.Name, name, encrypted, startLetter );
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
                    try
                    {
                        // FileMode.Create truncates any existing file. The path always uses
                        // CommonDataFolder, so LoadFromCommonAppData finds this copy only when its
                        // folder argument is null. The content is stored as UTF-16 bytes.
                        FileStream stream = new FileStream( Environment.GetFolderPath( Environment.SpecialFolder.CommonApplicationData ) + CryptoLicenseProvider.LicenseLocations.CommonDataFolder + name, FileMode.Create, FileAccess.ReadWrite );
                        byte[] data = Encoding.Unicode.GetBytes( license.Encrypt( CipherKey, CipherIv ) );
                        stream.Write( data, 0, data.Length );
                        stream.Close();
                    }
                    catch
                    {
                    }
                }
            }
        }

        /// <summary>
        /// Writes key
        /// </summary>
        [MethodImplAttribute( MethodImplOptions.NoInlining )]
        private static void SaveToMatchingFolder( String rootPath, String fileName, String content, int startLetter )
        {
            try
            {
                // This uses the same letter cycle as LoadFromMatchingFolder and writes into the
                // first folder found for a letter.
                byte letter = ( byte )startLetter;

                for ( int attempt = 0; attempt < 26; ++attempt )
                {
                    ++letter;
                    if ( letter > 90 )
                        letter = 65;

                    String[] folders = Directory.GetDirectories( rootPath, Encoding.ASCII.GetString( new byte[] { letter } ) + ResourceKeyLoader.GetString( 280 ) );
                    if ( folders != null && folders.Length > 0 )
                    {
                        try
                        {
                            TryWriteAsciiFile( folders[0], fileName, content );
                            // The loop stops only after a successful write. A failed write falls
                            // to the empty catch and the scan moves on to the next letter, unlike
                            // the loader, which stops at the first match.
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
