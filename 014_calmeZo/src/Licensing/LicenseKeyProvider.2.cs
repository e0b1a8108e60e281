/*
 * Builds machine fingerprint strings for licensing, and also reads assembly metadata, shows
 * messages to the user and finds the running executable's location. Each of the three builders
 * takes CacheLock. It then either slices a stored key of at least 29 characters through
 * ExtractKeySegments, or builds six segments in a fixed order from hardware readings. For each
 * disabled reading, a value derived from the text built so far takes its place. SelectFingerprint
 * picks the secondary or tertiary builder by comparing GetBuildMode with a fixed value, and
 * GetExecutablePath caches its answer in CachedLocation.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Resources;

namespace Licensing
{
    internal partial class LicenseKeyProvider : LicenseProvider
    {
        /// <summary>
        /// Maps a requested type to one piece of assembly metadata. Each of the six attribute types
        /// returns the matching property of the first such attribute, typeof(Version) returns the
        /// version text with two fixed substrings removed, and typeof(AssemblyName) returns the
        /// simple name. Any other type falls through to the final empty string. Only the assembly's
        /// own attributes are read, since inherit is false.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private string GetAssemblyAttribute(Assembly assembly, Type attributeType)
        {
            try
            {
                AssemblyCompanyAttribute companyAttribute;
                if (attributeType == typeof(System.Reflection.AssemblyCompanyAttribute))
                {
                    // If the assembly has no attribute of this type, the [0] index throws and the
                    // catch below turns that into an empty string; the same holds for every
                    // attribute branch.
                    companyAttribute = (AssemblyCompanyAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return companyAttribute.Company.ToString();
                }
                AssemblyCopyrightAttribute copyrightAttribute;
                if (attributeType == typeof(System.Reflection.AssemblyCopyrightAttribute))
                {
                    copyrightAttribute = (AssemblyCopyrightAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return copyrightAttribute.Copyright.ToString();
                }
                AssemblyDescriptionAttribute descriptionAttribute;
                if (attributeType == typeof(System.Reflection.AssemblyDescriptionAttribute))
                {
                    descriptionAttribute = (AssemblyDescriptionAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return descriptionAttribute.Description.ToString();
                }
                AssemblyProductAttribute productAttribute;
                if (attributeType == typeof(System.Reflection.AssemblyProductAttribute))
                {
                    productAttribute = (AssemblyProductAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return productAttribute.Product.ToString();
                }
                AssemblyTitleAttribute titleAttribute;
                if (attributeType == typeof(System.Reflection.AssemblyTitleAttribute))
                {
                    titleAttribute = (AssemblyTitleAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return titleAttribute.Title.ToString();
                }
                AssemblyTrademarkAttribute trademarkAttribute;
                if (attributeType == typeof(System.Reflection.AssemblyTrademarkAttribute))
                {
                    trademarkAttribute = (AssemblyTrademarkAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return trademarkAttribute.Trademark.ToString();
                }
                Version version;
                if (attributeType == typeof(Version))
                {
                    version = assembly.GetName().Version;
                    // Both Replace calls act on the whole dotted version text, so every occurrence
                    // of either substring is dropped, not only one at the end.
                    return version.ToString().Replace(EmbeddedStringReader.ft(116), "").Replace(EmbeddedStringReader.ft(120), "");
                }
                // Reads Name rather than FullName, so the result has no version, culture or public
                // key token.
                if (attributeType == typeof(AssemblyName))
                {
                    return assembly.GetName().Name;
                }
            }
            catch (Exception)
            {
                // Covers a missing attribute, a null property value or a failing GetName, so
                // callers get a string rather than an exception.
                return "";
            }
            return "";
        }

        /// <summary>
        /// Shows a message to the user and never lets an exception escape. It first looks in this
        /// assembly for a type marked with an attribute whose full type name equals a fixed string,
        /// and passes the message to that type's static method named by
        /// EmbeddedStringReader.ft(124). Only the first match is used. If there is no match or the
        /// lookup fails, a message box is shown instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ShowMessage(string message)
        {
            try
            {
                try
                {
                    // GetTypes can throw when some types fail to load; the inner catch then moves
                    // straight on to the message box.
                    Type[] types = typeof(LicenseKeyProvider).Assembly.GetTypes();
                    for (int index = 0; index < types.Length; index++)
                    {
                        foreach (object attribute in types[index].GetCustomAttributes(false))
                        {
                            if (attribute.GetType().FullName != "AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP.AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK")
                            {
                                continue;
                            }
                            // The null target means the named method has to be static. If the call
                            // throws, the catch below runs and the message box is shown as well.
                            types[index].InvokeMember(EmbeddedStringReader.ft(124), BindingFlags.InvokeMethod, null, null, new object[1]
                            {
                            message
                            });
                            return;
                        }
                    }
                }
                catch (Exception)
                {
                }
                try
                {
                    // Reached when no marked type exists, or when the lookup or the call failed.
                    MessageBox.Show(message);
                }
                catch (Exception)
                {
                    // Last step when the message box itself throws; the message is wrapped between
                    // two fixed strings before being passed on.
                    LicenseKeyProvider.LogError(EmbeddedStringReader.ft(128) + message + EmbeddedStringReader.ft(132));
                }
            }
            catch (Exception)
            {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void LogError(string message)
        {
        }

        /// <summary>
        /// Returns the running program's location and stores it in CachedLocation, so later calls
        /// return the first answer without working it out again. If an exception occurs before the
        /// assignment, the empty string is returned and the field stays null, so the next call
        /// tries again.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetExecutablePath()
        {
            try
            {
                if (CachedLocation == null)
                {
                    // GetEntryAssembly returns null when the process was not started from a
                    // managed executable, which is why the else branch asks the native module path
                    // instead.
                    Assembly entryAssembly = Assembly.GetEntryAssembly();
                    if (!(entryAssembly == null))
                    {
                        string escapedCodeBase = entryAssembly.EscapedCodeBase;
                        Uri uri = new Uri(escapedCodeBase);
                        // When the code base URI's scheme equals the fixed value from ft(136), it
                        // is turned into a local path; any other scheme keeps the URI text
                        // unchanged.
                        CachedLocation = ((!(uri.Scheme == EmbeddedStringReader.ft(136))) ? uri.ToString() : LicenseKeyProvider.ToLocalPath(escapedCodeBase));
                    }
                    else
                    {
                        // 260 characters is the classic Windows path limit. Passing IntPtr.Zero to
                        // GetModuleFileName asks for the path of the current process's executable
                        // file.
                        StringBuilder stringBuilder = new StringBuilder(260);
                        LicenseKeyProvider.GetModuleFileName(IntPtr.Zero, stringBuilder, stringBuilder.Capacity);
                        // GetFullPath turns the returned text into an absolute, normalised path.
                        CachedLocation = Path.GetFullPath(stringBuilder.ToString());
                    }
                }
                return CachedLocation;
            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>
        /// Converts a URI into a file system path. Uri treats everything after a '#' as the
        /// fragment, which LocalPath leaves out, so appending Fragment keeps that part of a path
        /// that contains '#'.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ToLocalPath(string codeBase)
        {
            Uri uri = new Uri(codeBase);
            return uri.LocalPath + uri.Fragment;
        }

        /// <summary>
        /// Builds a fingerprint of six segments in the order processor id, CPU, disk, BIOS, device,
        /// firmware, with EmbeddedStringReader.ft(28) after each of the first five. With
        /// useStoredKey set and a PrimaryKey of at least 29 characters, the stored key is sliced
        /// and no hardware is read. Otherwise each enabled flag turns one hardware reading into a
        /// segment, and each disabled flag makes a segment from the text built so far.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildFingerprintWithPrimaryKey(bool includeCpu, bool includeDisk, bool includeBios, bool includeDevice, bool includeProcessorId, bool includeFirmware, bool useStoredKey)
        {
            bool lockTaken = false;
            try
            {
                // CacheLock is shared with the other two builders, so they never run at the same
                // time, and the stored key is checked under the same lock as the rest of the
                // build. lockTaken lets the finally block release the lock only if it was actually
                // acquired.
                Monitor.Enter(CacheLock, ref lockTaken);
                // 29 is the shortest key that ExtractKeySegments can slice: its last
                // four-character slice starts at index 25 and ends at index 28.
                if (useStoredKey && PrimaryKey != null && PrimaryKey.Length >= 29)
                {
                    return LicenseKeyProvider.ExtractKeySegments(PrimaryKey, includeCpu, includeDisk, includeBios, includeDevice, includeProcessorId, includeFirmware);
                }
                string text = "";
                if (includeProcessorId)
                {
                    // Each hardware segment encodes the reading as UTF-16 bytes, passes them
                    // through EmbeddedStringReader.fq, and formats the bytes at indexes 3 and 11
                    // with the format from ft(140). If fq's result has fewer than 12 bytes, the
                    // index throws. That exception is not caught here; it leaves the method after
                    // the finally block releases the lock.
                    byte[] array = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadCpuId()));
                    text = array[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    // With the processor id disabled, the text starts from a fixed value instead.
                    // The first segment then carries no hardware reading, and later filler
                    // segments are derived partly from this value.
                    text = EmbeddedStringReader.ft(144);
                }
                if (includeCpu)
                {
                    byte[] array2 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryCpuId()));
                    text += array2[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array2[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    // Filler segment: the text built so far is encoded and passed through fq, and
                    // the bytes at indexes 6 and 7 are formatted. A disabled flag still yields a
                    // segment, and its value depends on the earlier segments. For example, with
                    // only the CPU flag off, this segment depends on the processor id segment.
                    byte[] array3 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array3[6].ToString(EmbeddedStringReader.ft(140));
                    text = text + array3[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeDisk)
                {
                    byte[] array4 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryDiskSerial()));
                    text += array4[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array4[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    // Same filler rule with byte indexes 15 and 7; index 15 needs fq's output to
                    // have at least 16 bytes.
                    byte[] array5 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array5[15].ToString(EmbeddedStringReader.ft(140));
                    text = text + array5[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeBios)
                {
                    byte[] array6 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryBiosSerial()));
                    text += array6[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array6[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array7 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    // The filler indexes here are 2 and 14. Each disabled flag uses its own pair,
                    // and ExtractKeySegments uses the same pairs, so its fillers are formed the
                    // same way.
                    text += array7[2].ToString(EmbeddedStringReader.ft(140));
                    text = text + array7[14].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeDevice)
                {
                    byte[] array8 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadDeviceName()));
                    text += array8[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array8[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array9 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    // Filler for a disabled device flag, using byte indexes 1 and 9.
                    text += array9[1].ToString(EmbeddedStringReader.ft(140));
                    text = text + array9[9].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeFirmware)
                {
                    // Firmware is the last segment, so no separator follows it. This flag reads
                    // ReadBiosSerial, while the BIOS flag above reads QueryBiosSerial.
                    byte[] array10 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadBiosSerial()));
                    text += array10[3].ToString(EmbeddedStringReader.ft(140));
                    text += array10[11].ToString(EmbeddedStringReader.ft(140));
                }
                else
                {
                    byte[] array11 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    // Filler for a disabled firmware flag, using byte indexes 6 and 8; like the
                    // segment above, it has no trailing separator.
                    text += array11[6].ToString(EmbeddedStringReader.ft(140));
                    text += array11[8].ToString(EmbeddedStringReader.ft(140));
                }
                return text;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(CacheLock);
                }
            }
        }

        /// <summary>
        /// Returns the fixed string that EmbeddedStringReader yields for index 52.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetTagName()
        {
            return EmbeddedStringReader.ft(52);
        }

        /// <summary>
        /// Its value decides which builder SelectFingerprint calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetBuildMode()
        {
            return EmbeddedStringReader.ft(148);
        }

        /// <summary>
        /// Chooses the builder by build mode: when GetBuildMode equals the fixed value from ft(152)
        /// the secondary builder runs, otherwise the tertiary one. Both calls pass useStoredKey as
        /// true, so a stored key of at least 29 characters is sliced rather than the hardware being
        /// read.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string SelectFingerprint(bool includeCpu, bool includeDisk, bool includeBios, bool includeDevice, bool includeProcessorId, bool includeFirmware)
        {
            if (LicenseKeyProvider.GetBuildMode() == EmbeddedStringReader.ft(152))
            {
                return LicenseKeyProvider.BuildFingerprintWithSecondaryKey(includeCpu, includeDisk, includeBios, includeDevice, includeProcessorId, includeFirmware, true);
            }
            return LicenseKeyProvider.BuildFingerprintWithTertiaryKey(includeCpu, includeDisk, includeBios, includeDevice, includeProcessorId, includeFirmware, true);
        }

        /// <summary>
        /// Same steps, lock and segment order as the primary builder, with SecondaryKey as the
        /// stored key. The only difference in hardware readings is that the device flag reads
        /// ReadDiskSerial instead of ReadDeviceName.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildFingerprintWithSecondaryKey(bool includeCpu, bool includeDisk, bool includeBios, bool includeDevice, bool includeProcessorId, bool includeFirmware, bool useStoredKey)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(CacheLock, ref lockTaken);
                if (useStoredKey && SecondaryKey != null && SecondaryKey.Length >= 29)
                {
                    return LicenseKeyProvider.ExtractKeySegments(SecondaryKey, includeCpu, includeDisk, includeBios, includeDevice, includeProcessorId, includeFirmware);
                }
                string text = "";
                if (includeProcessorId)
                {
                    byte[] array = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadCpuId()));
                    text = array[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    text = EmbeddedStringReader.ft(144);
                }
                if (includeCpu)
                {
                    byte[] array2 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryCpuId()));
                    text += array2[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array2[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array3 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array3[6].ToString(EmbeddedStringReader.ft(140));
                    text = text + array3[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeDisk)
                {
                    byte[] array4 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryDiskSerial()));
                    text += array4[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array4[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array5 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array5[15].ToString(EmbeddedStringReader.ft(140));
                    text = text + array5[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeBios)
                {
                    byte[] array6 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryBiosSerial()));
                    text += array6[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array6[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array7 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array7[2].ToString(EmbeddedStringReader.ft(140));
                    text = text + array7[14].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeDevice)
                {
                    // Because this reading differs from the primary builder's, the two builders
                    // can produce different device segments on the same machine.
                    byte[] array8 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadDiskSerial()));
                    text += array8[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array8[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array9 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array9[1].ToString(EmbeddedStringReader.ft(140));
                    text = text + array9[9].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeFirmware)
                {
                    byte[] array10 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadBiosSerial()));
                    text += array10[3].ToString(EmbeddedStringReader.ft(140));
                    text += array10[11].ToString(EmbeddedStringReader.ft(140));
                }
                else
                {
                    byte[] array11 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array11[6].ToString(EmbeddedStringReader.ft(140));
                    text += array11[8].ToString(EmbeddedStringReader.ft(140));
                }
                return text;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(CacheLock);
                }
            }
        }

        /// <summary>
        /// Rebuilds a fingerprint from a stored key laid out as six four-character groups with one
        /// character between them, so 6 × 4 + 5 = 29 characters. Each enabled flag copies its
        /// group. The characters at positions 4, 9, 14, 19 and 24 are skipped, and ft(28) is put in
        /// their place. Disabled flags get fillers computed as in the builders. The key is not
        /// checked here; the builders call this only with keys of at least 29 characters, and a
        /// shorter key makes Substring throw.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ExtractKeySegments(string key, bool includeCpu, bool includeDisk, bool includeBios, bool includeDevice, bool includeProcessorId, bool includeFirmware)
        {
            string text = "";
            if (includeProcessorId)
            {
                // Example: for the key AAAA-BBBB-CCCC-DDDD-EEEE-FFFF with every flag on, the
                // result is AAAA through FFFF, each followed by ft(28) except FFFF.
                text = key.Substring(0, 4) + EmbeddedStringReader.ft(28);
            }
            else
            {
                text = EmbeddedStringReader.ft(144);
            }
            if (includeCpu)
            {
                text = text + key.Substring(5, 4) + EmbeddedStringReader.ft(28);
            }
            else
            {
                // Filler from the text so far, using byte indexes 6 and 7 as the builders' CPU
                // filler does. When the processor id is also off, that text is still the fixed
                // start value.
                byte[] array = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                text += array[6].ToString(EmbeddedStringReader.ft(140));
                text = text + array[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
            }
            if (includeDisk)
            {
                text = text + key.Substring(10, 4) + EmbeddedStringReader.ft(28);
            }
            else
            {
                byte[] array2 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                text += array2[15].ToString(EmbeddedStringReader.ft(140));
                text = text + array2[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
            }
            if (includeBios)
            {
                text = text + key.Substring(15, 4) + EmbeddedStringReader.ft(28);
            }
            else
            {
                byte[] array3 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                text += array3[2].ToString(EmbeddedStringReader.ft(140));
                text = text + array3[14].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
            }
            if (includeDevice)
            {
                text = text + key.Substring(20, 4) + EmbeddedStringReader.ft(28);
            }
            else
            {
                byte[] array4 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                text += array4[1].ToString(EmbeddedStringReader.ft(140));
                text = text + array4[9].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
            }
            if (includeFirmware)
            {
                // The last group spans indexes 25 to 28, which is why keys need 29 characters; no
                // separator follows it.
                text += key.Substring(25, 4);
            }
            else
            {
                byte[] array5 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                text += array5[6].ToString(EmbeddedStringReader.ft(140));
                text += array5[8].ToString(EmbeddedStringReader.ft(140));
            }
            return text;
        }

        /// <summary>
        /// Same steps, lock and segment order as the other builders, with TertiaryKey as the stored
        /// key. Here the disk flag reads QueryMacAddress and the device flag reads ReadDriveSerial.
        /// The result is held in result and returned after the finally block has released the lock.
        /// The stored-key path returns from inside the try, and the finally still runs.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildFingerprintWithTertiaryKey(bool includeCpu, bool includeDisk, bool includeBios, bool includeDevice, bool includeProcessorId, bool includeFirmware, bool useStoredKey)
        {
            string result;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(CacheLock, ref lockTaken);
                if (useStoredKey && TertiaryKey != null && TertiaryKey.Length >= 29)
                {
                    return LicenseKeyProvider.ExtractKeySegments(TertiaryKey, includeCpu, includeDisk, includeBios, includeDevice, includeProcessorId, includeFirmware);
                }
                string text = "";
                if (includeProcessorId)
                {
                    byte[] array = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadCpuId()));
                    text = array[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    text = EmbeddedStringReader.ft(144);
                }
                if (includeCpu)
                {
                    byte[] array2 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryCpuId()));
                    text += array2[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array2[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array3 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array3[6].ToString(EmbeddedStringReader.ft(140));
                    text = text + array3[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeDisk)
                {
                    // Unlike the other builders, this segment comes from QueryMacAddress even
                    // though the flag is includeDisk. The segment follows that reading, not a disk
                    // serial.
                    byte[] array4 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryMacAddress()));
                    text += array4[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array4[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array5 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array5[15].ToString(EmbeddedStringReader.ft(140));
                    text = text + array5[7].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeBios)
                {
                    byte[] array6 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.QueryBiosSerial()));
                    text += array6[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array6[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array7 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array7[2].ToString(EmbeddedStringReader.ft(140));
                    text = text + array7[14].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeDevice)
                {
                    byte[] array8 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadDriveSerial()));
                    text += array8[3].ToString(EmbeddedStringReader.ft(140));
                    text = text + array8[11].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                else
                {
                    byte[] array9 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array9[1].ToString(EmbeddedStringReader.ft(140));
                    text = text + array9[9].ToString(EmbeddedStringReader.ft(140)) + EmbeddedStringReader.ft(28);
                }
                if (includeFirmware)
                {
                    byte[] array10 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(LicenseKeyProvider.ReadBiosSerial()));
                    text += array10[3].ToString(EmbeddedStringReader.ft(140));
                    text += array10[11].ToString(EmbeddedStringReader.ft(140));
                }
                else
                {
                    byte[] array11 = EmbeddedStringReader.fq(Encoding.Unicode.GetBytes(text));
                    text += array11[6].ToString(EmbeddedStringReader.ft(140));
                    text += array11[8].ToString(EmbeddedStringReader.ft(140));
                }
                result = text;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(CacheLock);
                }
            }
            // Reached only when the build finished without an exception.
            return result;
        }
    }
}
